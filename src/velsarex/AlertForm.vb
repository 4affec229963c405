Namespace velsarex

    ' A small notice window: labelX2 shows the message, BackColor2 is its colour, and it opens
    ' where the caller puts it.
    Public Class AlertForm
        Inherits Form

        Friend WithEvents labelX2 As New DevComponents.DotNetBar.LabelX With {.Dock = DockStyle.Fill, .TextAlign = System.Drawing.ContentAlignment.MiddleCenter}

        Public Sub New()
            Me.FormBorderStyle = FormBorderStyle.FixedToolWindow
            Me.StartPosition = FormStartPosition.Manual
            Me.ShowInTaskbar = False
            Me.TopMost = True
            Me.ClientSize = New System.Drawing.Size(300, 80)
            Me.Controls.Add(Me.labelX2)
        End Sub

        Public Property BackColor2 As System.Drawing.Color
            Get
                Return Me.BackColor
            End Get
            Set(ByVal value As System.Drawing.Color)
                Me.BackColor = value
            End Set
        End Property
    End Class
End Namespace
