Namespace My

    ' ApplicationShell is the program's application object; My.Application is its one instance.
    <HideModuleName>
    Friend Module MyApplicationProperty
        Private ReadOnly s_application As New Startup.ApplicationShell()

        Friend ReadOnly Property Application As Startup.ApplicationShell
            Get
                Return s_application
            End Get
        End Property
    End Module
End Namespace
