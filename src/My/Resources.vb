Namespace My.Resources

    ' The images of the project tree's nodes. Their art is missing: each is a blank 24×24 placeholder.
    <HideModuleName>
    Friend Module Resources

        Friend ReadOnly Property _24_工程 As System.Drawing.Bitmap
            Get
                Return New System.Drawing.Bitmap(24, 24)
            End Get
        End Property

        Friend ReadOnly Property OpenExistingPlace As System.Drawing.Bitmap
            Get
                Return New System.Drawing.Bitmap(24, 24)
            End Get
        End Property

        Friend ReadOnly Property 最后24_构件 As System.Drawing.Bitmap
            Get
                Return New System.Drawing.Bitmap(24, 24)
            End Get
        End Property
    End Module
End Namespace
