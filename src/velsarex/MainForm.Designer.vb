Namespace velsarex
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class MainForm

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.Bar1 = New System.Windows.Forms.ToolStrip()
        Me.LabelItem5 = New DevComponents.DotNetBar.LabelItem()
        Me.ButtonItem80 = New DevComponents.DotNetBar.ButtonItem()
        Me.TabControl1 = New DevComponents.DotNetBar.TabControl()
        Me.TabItem2 = New DevComponents.DotNetBar.TabItem()
        Me.TabItem1 = New DevComponents.DotNetBar.TabItem()
        Me.DataGridViewX1 = New DevComponents.DotNetBar.Controls.DataGridViewX()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.ComboBox5 = New System.Windows.Forms.ComboBox()
        Me.ComboBox7 = New System.Windows.Forms.ComboBox()
        Me.ComboBox4 = New System.Windows.Forms.ComboBox()
        Me.NumericUpDown1 = New System.Windows.Forms.NumericUpDown()
        Me.NumericUpDown2 = New System.Windows.Forms.NumericUpDown()
        Me.Button25 = New System.Windows.Forms.Button()
        Me.ILabel141 = New System.Windows.Forms.Label()
        Me.Button23 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button24 = New System.Windows.Forms.Button()
        Me.TextBoxX9 = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.TextBoxX10 = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.TextBoxX11 = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.TextBoxX16 = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.TextBoxX8 = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.TextBoxX17 = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.AdvTree4 = New DevComponents.AdvTree.AdvTree()
        Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel()
        Me.DataGridViewX2 = New DevComponents.DotNetBar.Controls.DataGridViewX()
        Me.DataGridViewX4 = New DevComponents.DotNetBar.Controls.DataGridViewX()
        Me.TextBox20 = New System.Windows.Forms.TextBox()
        Me.TextBox21 = New System.Windows.Forms.TextBox()
        Me.TextBox22 = New System.Windows.Forms.TextBox()
        Me.TextBox23 = New System.Windows.Forms.TextBox()
        Me.TextBox24 = New System.Windows.Forms.TextBox()
        Me.TextBox25 = New System.Windows.Forms.TextBox()
        Me.TextBox26 = New System.Windows.Forms.TextBox()
        Me.TextBox27 = New System.Windows.Forms.TextBox()
        Me.TextBox28 = New System.Windows.Forms.TextBox()
        Me.TextBox29 = New System.Windows.Forms.TextBox()
        Me.TextBox30 = New System.Windows.Forms.TextBox()
        Me.TextBox31 = New System.Windows.Forms.TextBox()
        Me.TextBox32 = New System.Windows.Forms.TextBox()
        Me.TextBox33 = New System.Windows.Forms.TextBox()
        Me.TextBox34 = New System.Windows.Forms.TextBox()
        Me.TextBox35 = New System.Windows.Forms.TextBox()
        Me.TextBox36 = New System.Windows.Forms.TextBox()
        Me.TextBox37 = New System.Windows.Forms.TextBox()
        Me.TextBox38 = New System.Windows.Forms.TextBox()
        Me.BbkDataSet = New BbkDataSet()
        Me.构件总表TableAdapter = New BbkDataSetTableAdapters.TableAdapter()
        Me.设置TableAdapter = New BbkDataSetTableAdapters.TableAdapter()
        Me.修正状态TableAdapter = New BbkDataSetTableAdapters.TableAdapter()
        Me.报表TableAdapter = New BbkDataSetTableAdapters.TableAdapter()
        '
        'Bar1
        '
        Me.ButtonItem80.Enabled = False
        Me.Bar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LabelItem5, Me.ButtonItem80})
        '
        'TabControl1
        '
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Controls.Add(Me.TabItem2)
        Me.TabControl1.Controls.Add(Me.TabItem1)
        '
        'TabItem2: the test areas
        '
        Me.TabItem2.Text = "测区"
        Me.DataGridViewX1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridViewX1.AllowUserToAddRows = False
        Me.DataGridViewX1.ColumnCount = 10
        Me.ComboBox5.Items.AddRange(New Object() {"鸟嘧啶", "尼马隆"})
        Me.ComboBox7.Items.AddRange(New Object() {"MU7.5", "MU10", "MU15", "MU20", "MU25", "MU30"})
        Me.Button25.Text = "重置测区"
        Me.ILabel141.Text = "计算"
        Me.ILabel141.AutoSize = True
        Me.ILabel141.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Button23.Text = "随机数据"
        Me.Button1.Text = "清除所选"
        Me.Button24.Text = "重置构件"
        Me.FlowLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.FlowLayoutPanel1.AutoSize = True
        Me.FlowLayoutPanel1.Controls.AddRange(New System.Windows.Forms.Control() {Me.ComboBox5, Me.ComboBox7, Me.ComboBox4, Me.NumericUpDown1, Me.NumericUpDown2, Me.Button25, Me.ILabel141, Me.Button23, Me.Button1, Me.Button24, Me.TextBoxX9, Me.TextBoxX10, Me.TextBoxX11, Me.TextBoxX16, Me.TextBoxX8, Me.TextBoxX17})
        Me.TabItem2.Controls.Add(Me.DataGridViewX1)
        Me.TabItem2.Controls.Add(Me.FlowLayoutPanel1)
        '
        'TabItem1: the project
        '
        Me.TabItem1.Text = "工程"
        Me.AdvTree4.Dock = System.Windows.Forms.DockStyle.Left
        Me.AdvTree4.Width = 200
        Me.DataGridViewX2.AllowUserToAddRows = False
        Me.DataGridViewX2.ColumnCount = 15
        Me.DataGridViewX2.Size = New System.Drawing.Size(600, 200)
        Me.DataGridViewX4.AllowUserToAddRows = False
        Me.DataGridViewX4.ColumnCount = 5
        Me.DataGridViewX4.Size = New System.Drawing.Size(400, 200)
        Me.FlowLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutPanel2.AutoScroll = True
        Me.FlowLayoutPanel2.Controls.AddRange(New System.Windows.Forms.Control() {Me.DataGridViewX2, Me.DataGridViewX4, Me.TextBox20, Me.TextBox21, Me.TextBox22, Me.TextBox23, Me.TextBox24, Me.TextBox25, Me.TextBox26, Me.TextBox27, Me.TextBox28, Me.TextBox29, Me.TextBox30, Me.TextBox31, Me.TextBox32, Me.TextBox33, Me.TextBox34, Me.TextBox35, Me.TextBox36, Me.TextBox37, Me.TextBox38})
        Me.TabItem1.Controls.Add(Me.FlowLayoutPanel2)
        Me.TabItem1.Controls.Add(Me.AdvTree4)
        '
        'MainForm
        '
        Me.ClientSize = New System.Drawing.Size(1000, 650)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.Bar1)
        Me.Text = "MainForm"
    End Sub

    Friend WithEvents Bar1 As System.Windows.Forms.ToolStrip
    Friend WithEvents LabelItem5 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents ButtonItem80 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents TabItem1 As DevComponents.DotNetBar.TabItem
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button23 As System.Windows.Forms.Button
    Friend WithEvents Button24 As System.Windows.Forms.Button
    Friend WithEvents Button25 As System.Windows.Forms.Button
    Friend WithEvents ILabel141 As System.Windows.Forms.Label
    Friend WithEvents AdvTree4 As DevComponents.AdvTree.AdvTree
    Friend WithEvents FlowLayoutPanel2 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents DataGridViewX2 As DevComponents.DotNetBar.Controls.DataGridViewX
    Friend WithEvents DataGridViewX4 As DevComponents.DotNetBar.Controls.DataGridViewX
    Friend WithEvents TextBox20 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox21 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox22 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox23 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox24 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox25 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox26 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox27 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox28 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox29 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox30 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox31 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox32 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox33 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox34 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox35 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox36 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox37 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox38 As System.Windows.Forms.TextBox
    Friend WithEvents BbkDataSet As BbkDataSet
    Friend WithEvents 构件总表TableAdapter As BbkDataSetTableAdapters.TableAdapter
    Friend WithEvents 设置TableAdapter As BbkDataSetTableAdapters.TableAdapter
    Friend WithEvents 修正状态TableAdapter As BbkDataSetTableAdapters.TableAdapter
    Friend WithEvents 报表TableAdapter As BbkDataSetTableAdapters.TableAdapter
End Class
End Namespace
