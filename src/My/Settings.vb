Namespace My

    Partial Friend NotInheritable Class MySettings
        Inherits System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        ' The test-area layout: "篮子法" (10 groups), "片碟法" (6), or "M" and the number of groups.
        <System.Configuration.UserScopedSetting(), System.Configuration.DefaultSettingValue("篮子法")>
        Public Property cequ() As String
            Get
                Return CType(Me("cequ"), String)
            End Get
            Set(ByVal value As String)
                Me("cequ") = value
            End Set
        End Property

        ' The OLE DB connection string of the working copy that the table adapters fill from.
        <System.Configuration.ApplicationScopedSetting(), System.Configuration.DefaultSettingValue("")>
        Public ReadOnly Property BbkConnectionString() As String
            Get
                Return CType(Me("BbkConnectionString"), String)
            End Get
        End Property
    End Class

    <HideModuleName>
    Friend Module MySettingsProperty

        Friend ReadOnly Property Settings() As MySettings
            Get
                Return MySettings.Default
            End Get
        End Property
    End Module
End Namespace
