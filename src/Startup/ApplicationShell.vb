Imports System.Data.OleDb
Imports DevComponents.AdvTree
Imports DevComponents.DotNetBar

Namespace Startup

    ''' <summary>
    ''' Hosts the Visual Basic application framework for the program: Main hands control to Run, Run
    ''' raises Startup, and only after Startup returns does the framework ask OnCreateMainForm for
    ''' the form to show.
    ''' </summary>
    Friend Class ApplicationShell
        Inherits Global.Microsoft.VisualBasic.ApplicationServices.WindowsFormsApplicationBase

        ''' <summary>
        ''' The nine PendingRefresh flags are public so other code can reach them through the
        ''' application object; within this class, Startup sets them all to False, and only after
        ''' the file copies and the four table fills all succeed.
        ''' </summary>
        Public PendingRefresh1 As Boolean
        Public PendingRefresh2 As Boolean
        Public PendingRefresh3 As Boolean
        Public PendingRefresh4 As Boolean
        Public PendingRefresh5 As Boolean
        Public PendingRefresh6 As Boolean
        Public PendingRefresh7 As Boolean
        Public PendingRefresh8 As Boolean
        Public PendingRefresh9 As Boolean
        Public ReservedFlag1 As Boolean
        Public ReservedFlag2 As Boolean
        Public ReservedFlag3 As Boolean

        ''' <summary>
        ''' Windows Forms needs a single-threaded apartment on the UI thread for COM-based features
        ''' such as the clipboard and common dialogs.
        ''' </summary>
        <STAThread>
        Friend Shared Sub Main(ByVal args As String())
            ' This has to run before any window is created, which is why it comes before Run;
            ' UseCompatibleTextRendering is the shared setting inherited from the framework base
            ' class.
            System.Windows.Forms.Application.SetCompatibleTextRenderingDefault(UseCompatibleTextRendering)
            ' Run raises Startup, then creates and shows the main form, and returns only once the
            ' application shuts down.
            My.Application.Run(args)
        End Sub

        ''' <summary>
        ''' Does nothing unless there is command-line text; the whole argument string returned by
        ''' Command() is used as the database path, so a second argument would become part of the
        ''' path.
        ''' </summary>
        Private Sub ApplicationShell_Startup(ByVal sender As Object, ByVal e As Global.Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup
            ' Position of the current group node under the project root; it starts at 0 and grows
            ' by one per group row, matching the order in which groups are appended.
            Dim nodeIndex As Integer
            If Command() <> "" Then
                Dim databasePath As String = Command()
                My.Forms.MainForm.TabControl1.SelectedTab = My.Forms.MainForm.TabItem2
                My.Forms.MainForm.LabelItem5.Text = Command()
                Dim fullPath As String = My.Forms.MainForm.LabelItem5.Text
                ' The project name is the text after the last occurrence of separator string 0,
                ' cut at the first occurrence of string 6. If string 0 does not occur, parts holds
                ' just the whole path; if string 6 does not occur, the whole last piece is kept.
                Dim parts As String() = Split(fullPath, AppResources.Messages.GetString(0))
                Dim projectName As String = parts(parts.Length - 1)
                parts = Split(projectName, AppResources.Messages.GetString(6))
                projectName = parts(0)
                My.Forms.MainForm.TextBox20.Text = projectName

                ' The connection string is the path wrapped between two fixed fragments. Open sits
                ' outside the Try, so an exception from it is not handled here and leaves Startup
                ' before any grid is touched.
                Dim connection As New OleDbConnection(AppResources.Messages.GetString(12) & Command() & AppResources.Messages.GetString(114))
                connection.Open()
                ' If the member query fails, a dialog is shown, the connection is closed and
                ' Startup returns early. Settings and the tree are not loaded, but the main form
                ' still opens because the startup is not cancelled.
                Try
                    ' Only DataGridViewX2 is cleared; DataGridViewX4 keeps any rows it already has
                    ' and gets new ones appended.
                    My.Forms.MainForm.DataGridViewX2.Rows.Clear()
                    Dim memberSql As String = AppResources.Messages.GetString(202)
                    Dim memberCommand As New OleDbCommand(memberSql, connection)
                    Dim memberReader As OleDbDataReader = memberCommand.ExecuteReader()
                    Dim memberNames As String() = {}
                    Dim memberCount As Integer = 0
                    ' Each reader row adds one row to each of the two grids and fills it through
                    ' the last row's index. Reader columns are not mapped in order (grid cell 5
                    ' takes reader column 1, and cell 7 takes column 12), column 0 of both grids
                    ' is left empty, and the row must have at least 21 columns, since index 20 is
                    ' read.
                    While memberReader.Read()
                        My.Forms.MainForm.DataGridViewX2.Rows.Add()
                        My.Forms.MainForm.DataGridViewX2.Rows(My.Forms.MainForm.DataGridViewX2.Rows.Count - 1).Cells(1).Value = memberReader(0).ToString()
                        My.Forms.MainForm.DataGridViewX2.Rows(My.Forms.MainForm.DataGridViewX2.Rows.Count - 1).Cells(2).Value = memberReader(2).ToString()
                        My.Forms.MainForm.DataGridViewX2.Rows(My.Forms.MainForm.DataGridViewX2.Rows.Count - 1).Cells(3).Value = memberReader(3).ToString()
                        My.Forms.MainForm.DataGridViewX2.Rows(My.Forms.MainForm.DataGridViewX2.Rows.Count - 1).Cells(4).Value = memberReader(4).ToString()
                        My.Forms.MainForm.DataGridViewX2.Rows(My.Forms.MainForm.DataGridViewX2.Rows.Count - 1).Cells(5).Value = memberReader(1).ToString()
                        My.Forms.MainForm.DataGridViewX2.Rows(My.Forms.MainForm.DataGridViewX2.Rows.Count - 1).Cells(6).Value = memberReader(8).ToString()
                        My.Forms.MainForm.DataGridViewX2.Rows(My.Forms.MainForm.DataGridViewX2.Rows.Count - 1).Cells(7).Value = memberReader(12).ToString()
                        My.Forms.MainForm.DataGridViewX2.Rows(My.Forms.MainForm.DataGridViewX2.Rows.Count - 1).Cells(8).Value = memberReader(9).ToString()
                        My.Forms.MainForm.DataGridViewX2.Rows(My.Forms.MainForm.DataGridViewX2.Rows.Count - 1).Cells(9).Value = memberReader(10).ToString()
                        My.Forms.MainForm.DataGridViewX2.Rows(My.Forms.MainForm.DataGridViewX2.Rows.Count - 1).Cells(10).Value = memberReader(14).ToString()
                        My.Forms.MainForm.DataGridViewX2.Rows(My.Forms.MainForm.DataGridViewX2.Rows.Count - 1).Cells(11).Value = memberReader(15).ToString()
                        My.Forms.MainForm.DataGridViewX2.Rows(My.Forms.MainForm.DataGridViewX2.Rows.Count - 1).Cells(12).Value = memberReader(16).ToString()
                        My.Forms.MainForm.DataGridViewX2.Rows(My.Forms.MainForm.DataGridViewX2.Rows.Count - 1).Cells(13).Value = memberReader(17).ToString()
                        My.Forms.MainForm.DataGridViewX2.Rows(My.Forms.MainForm.DataGridViewX2.Rows.Count - 1).Cells(14).Value = memberReader(20).ToString()
                        My.Forms.MainForm.DataGridViewX4.Rows.Add()
                        My.Forms.MainForm.DataGridViewX4.Rows(My.Forms.MainForm.DataGridViewX4.Rows.Count - 1).Cells(1).Value = memberReader(0).ToString()
                        My.Forms.MainForm.DataGridViewX4.Rows(My.Forms.MainForm.DataGridViewX4.Rows.Count - 1).Cells(2).Value = memberReader(1).ToString()
                        My.Forms.MainForm.DataGridViewX4.Rows(My.Forms.MainForm.DataGridViewX4.Rows.Count - 1).Cells(3).Value = memberReader(20).ToString()
                        My.Forms.MainForm.DataGridViewX4.Rows(My.Forms.MainForm.DataGridViewX4.Rows.Count - 1).Cells(4).Value = memberReader(4).ToString()
                        ' The array grows by one slot per row, so after n rows it holds n names at
                        ' indexes 0 to n-1 in reader order.
                        ReDim Preserve memberNames(memberCount)
                        memberNames(memberCount) = memberReader(0).ToString()
                        memberCount += 1
                    End While
                    memberReader.Close()
                Catch ex As Exception
                    TaskDialog.Show(AppResources.Messages.GetString(310), eTaskDialogIcon.Information, AppResources.Messages.GetString(326), AppResources.Messages.GetString(336), eTaskDialogButton.Yes, eTaskDialogBackgroundColor.Blue)
                    connection.Close()
                    Exit Sub
                End Try

                ' Each settings row overwrites the same eighteen text boxes, so with several rows
                ' the last one wins and with none they keep their old text. Fields are looked up
                ' by column name, and this part has no Try, so a missing column throws out of
                ' Startup.
                Dim settingsSql As String = AppResources.Messages.GetString(432)
                Dim settingsCommand As New OleDbCommand(settingsSql, connection)
                Dim settingsReader As OleDbDataReader = settingsCommand.ExecuteReader()
                While settingsReader.Read()
                    My.Forms.MainForm.TextBox38.Text = settingsReader(AppResources.Messages.GetString(468)).ToString()
                    My.Forms.MainForm.TextBox21.Text = settingsReader(AppResources.Messages.GetString(476)).ToString()
                    My.Forms.MainForm.TextBox22.Text = settingsReader(AppResources.Messages.GetString(490)).ToString()
                    My.Forms.MainForm.TextBox23.Text = settingsReader(AppResources.Messages.GetString(504)).ToString()
                    My.Forms.MainForm.TextBox24.Text = settingsReader(AppResources.Messages.GetString(518)).ToString()
                    My.Forms.MainForm.TextBox25.Text = settingsReader(AppResources.Messages.GetString(532)).ToString()
                    My.Forms.MainForm.TextBox26.Text = settingsReader(AppResources.Messages.GetString(546)).ToString()
                    My.Forms.MainForm.TextBox27.Text = settingsReader(AppResources.Messages.GetString(562)).ToString()
                    My.Forms.MainForm.TextBox28.Text = settingsReader(AppResources.Messages.GetString(576)).ToString()
                    My.Forms.MainForm.TextBox29.Text = settingsReader(AppResources.Messages.GetString(590)).ToString()
                    My.Forms.MainForm.TextBox30.Text = settingsReader(AppResources.Messages.GetString(608)).ToString()
                    My.Forms.MainForm.TextBox31.Text = settingsReader(AppResources.Messages.GetString(620)).ToString()
                    My.Forms.MainForm.TextBox32.Text = settingsReader(AppResources.Messages.GetString(632)).ToString()
                    My.Forms.MainForm.TextBox33.Text = settingsReader(AppResources.Messages.GetString(644)).ToString()
                    My.Forms.MainForm.TextBox34.Text = settingsReader(AppResources.Messages.GetString(656)).ToString()
                    My.Forms.MainForm.TextBox35.Text = settingsReader(AppResources.Messages.GetString(668)).ToString()
                    My.Forms.MainForm.TextBox36.Text = settingsReader(AppResources.Messages.GetString(680)).ToString()
                    My.Forms.MainForm.TextBox37.Text = settingsReader(AppResources.Messages.GetString(692)).ToString()
                End While
                settingsReader.Close()

                ' Later code addresses this node as AdvTree4.Nodes(0), which is this node only if
                ' the tree had no nodes before; the tree is not cleared here.
                Dim projectNode As New Node()
                projectNode.Text = projectName
                projectNode.Image = My.Resources._24_工程
                projectNode.Name = AppResources.Messages.GetString(704) & projectNode.Text
                My.Forms.MainForm.AdvTree4.Nodes.Add(projectNode)

                ' For each group row a node is added under the root, and a second query built from
                ' the group's text lists its children. The children are added through
                ' Nodes(nodeIndex), which equals the group just added because groups are appended
                ' in read order before any loose nodes; for example, the third group row uses
                ' nodeIndex 2.
                Dim groupSql As String = AppResources.Messages.GetString(712)
                Dim groupCommand As New OleDbCommand(groupSql, connection)
                Dim groupReader As OleDbDataReader = groupCommand.ExecuteReader()
                While groupReader.Read()
                    Dim groupNode As New Node()
                    groupNode.Text = groupReader(0).ToString()
                    groupNode.Image = My.Resources.OpenExistingPlace
                    groupNode.Name = AppResources.Messages.GetString(818) & groupNode.Text
                    My.Forms.MainForm.AdvTree4.Nodes(0).Nodes.Add(groupNode)
                    Dim childSql As String = AppResources.Messages.GetString(826) & groupReader(0).ToString() & AppResources.Messages.GetString(892)
                    Dim childCommand As New OleDbCommand(childSql, connection)
                    Dim childReader As OleDbDataReader = childCommand.ExecuteReader()
                    While childReader.Read()
                        Dim childNode As New Node()
                        childNode.Text = childReader(0).ToString()
                        childNode.Image = My.Resources.最后24_构件
                        childNode.Name = AppResources.Messages.GetString(926) & childNode.Text
                        My.Forms.MainForm.AdvTree4.Nodes(0).Nodes(nodeIndex).Nodes.Add(childNode)
                    End While
                    ' The child reader is closed before the next group row is read, so at most one
                    ' child reader is open alongside the group reader.
                    childReader.Close()
                    nodeIndex += 1
                End While
                groupReader.Close()

                ' Loose nodes go directly under the root after all the groups, so the groups keep
                ' indexes 0 to nodeIndex-1.
                Dim looseSql As String = AppResources.Messages.GetString(934)
                Dim looseCommand As New OleDbCommand(looseSql, connection)
                Dim looseReader As OleDbDataReader = looseCommand.ExecuteReader()
                While looseReader.Read()
                    Dim looseNode As New Node()
                    looseNode.Text = looseReader(0).ToString()
                    looseNode.Image = My.Resources.最后24_构件
                    looseNode.Name = AppResources.Messages.GetString(1030) & looseNode.Text
                    My.Forms.MainForm.AdvTree4.Nodes(0).Nodes.Add(looseNode)
                End While
                looseReader.Close()
                ' The connection is closed before the file copies below, which read the same
                ' database file.
                connection.Close()
                connection.Dispose()

                My.Forms.MainForm.ButtonItem80.Enabled = True
                Try
                    ' Selects the first entry under the root. If there are neither groups nor
                    ' loose nodes, the index throws and the empty Catch leaves nothing selected.
                    My.Forms.MainForm.AdvTree4.SelectedNode = My.Forms.MainForm.AdvTree4.Nodes(0).Nodes(0)
                Catch ex As Exception
                End Try
                Try
                    ' Copies the opened database to its path plus suffix 1038, then copies one
                    ' file derived from the path onto another, overwriting both. After that the
                    ' four dataset tables are refilled. Any failure silently skips every later
                    ' step in this block, including the flag resets.
                    My.Computer.FileSystem.CopyFile(My.Forms.MainForm.LabelItem5.Text, databasePath & AppResources.Messages.GetString(1038), True)
                    My.Computer.FileSystem.CopyFile(databasePath & AppResources.Messages.GetString(1078), databasePath & AppResources.Messages.GetString(1096), True)
                    My.Forms.MainForm.构件总表TableAdapter.Fill(My.Forms.MainForm.BbkDataSet.构件总表)
                    My.Forms.MainForm.设置TableAdapter.Fill(My.Forms.MainForm.BbkDataSet.设置)
                    My.Forms.MainForm.修正状态TableAdapter.Fill(My.Forms.MainForm.BbkDataSet.修正状态)
                    My.Forms.MainForm.报表TableAdapter.Fill(My.Forms.MainForm.BbkDataSet.报表)
                    PendingRefresh1 = False
                    PendingRefresh2 = False
                    PendingRefresh3 = False
                    PendingRefresh4 = False
                    PendingRefresh5 = False
                    PendingRefresh6 = False
                    PendingRefresh7 = False
                    PendingRefresh8 = False
                    PendingRefresh9 = False
                Catch ex As Exception
                End Try
            End If
        End Sub

        ''' <summary>
        ''' Sets up Windows authentication, allows several instances to run at once, saves
        ''' My.Settings on exit and ends the application when the main form closes.
        ''' </summary>
        <DebuggerStepThrough>
        Public Sub New()
            MyBase.New(Global.Microsoft.VisualBasic.ApplicationServices.AuthenticationMode.Windows)
            Me.IsSingleInstance = False
            Me.EnableVisualStyles = True
            Me.SaveMySettingsOnExit = True
            Me.ShutdownStyle = Global.Microsoft.VisualBasic.ApplicationServices.ShutdownMode.AfterMainFormCloses
        End Sub

        <DebuggerStepThrough>
        Protected Overrides Sub OnCreateMainForm()
            ' Returns the default MainForm instance, the same one Startup has already filled, so
            ' the loaded grids, text boxes and tree appear in the form that is shown.
            Me.MainForm = My.Forms.MainForm
        End Sub
    End Class
End Namespace
