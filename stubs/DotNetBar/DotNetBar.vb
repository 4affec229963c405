' Stand-in for DevComponents DotNetBar, a commercial control library that no registry serves:
' only the members that the program calls, each built on the plain Windows Forms control.
Namespace DevComponents.DotNetBar

    Public Class Office2007RibbonForm
        Inherits Form
    End Class

    Public Class TabControl
        Inherits System.Windows.Forms.TabControl
    End Class

    Public Class TabItem
        Inherits TabPage
    End Class

    Public Class LabelItem
        Inherits ToolStripLabel
    End Class

    Public Class ButtonItem
        Inherits ToolStripButton
    End Class

    Public Class LabelX
        Inherits Label
    End Class

    Public Enum eTaskDialogIcon
        Information
        InformationDescription
    End Enum

    Public Enum eTaskDialogButton
        Ok
        Yes
    End Enum

    Public Enum eTaskDialogBackgroundColor
        Blue
        Green
    End Enum

    Public Class TaskDialog
        ' Shows the text under its title as a modal message and returns when it is answered.
        Public Shared Sub Show(ByVal title As String, ByVal icon As eTaskDialogIcon, ByVal header As String, ByVal text As String, ByVal buttons As eTaskDialogButton, ByVal color As eTaskDialogBackgroundColor)
            MessageBox.Show(text, title)
        End Sub
    End Class
End Namespace

Namespace DevComponents.DotNetBar.Controls

    Public Class DataGridViewX
        Inherits DataGridView
    End Class

    Public Class TextBoxX
        Inherits TextBox
    End Class
End Namespace

Namespace DevComponents.AdvTree

    Public Class AdvTree
        Inherits TreeView
    End Class

    Public Class Node
        Inherits TreeNode

        Public Property Image As System.Drawing.Image
    End Class
End Namespace
