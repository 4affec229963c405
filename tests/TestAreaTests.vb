Imports System.Drawing

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' The test-area page's jobs, clicked on MainForm as the program creates it.
Public Class TestAreaTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit makes a new instance of this class for each test, so every test starts from its own
    ''' new MainForm with an empty grid.
    ''' </summary>
    Private ReadOnly form As New velsarex.MainForm()

    Public Sub New()
        form.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The forms are copied to a list first because closing one removes it from
        ' Application.OpenForms; any AlertForm a test left open is closed here too.
        For Each open As Form In New List(Of Form)(Application.OpenForms.Cast(Of Form)())
            open.Close()
        Next
        ' Restores the default 篮子法 layout after tests that change it, because the other tests
        ' assume its ten groups.
        My.Settings.cequ = "篮子法"
    End Sub

    ' Clicks the control as a user does and answers each modal message that the click opens;
    ' returns the titles of the messages answered.
    Private Function Click(ByVal control As Control) As List(Of String)
        Dim answered As New List(Of String)
        ' The timer ticks only while messages are pumped, so a modal message that the click opens
        ' is closed by a tick; non-modal AlertForms stay open for Alerts to read.
        Using timer As New Timer With {.Interval = 50}
            AddHandler timer.Tick,
                Sub()
                    For Each open As Form In New List(Of Form)(Application.OpenForms.Cast(Of Form)())
                        If open.Modal Then answered.Add(open.Text) : open.Close()
                    Next
                End Sub
            timer.Start()
            If TypeOf control Is Button Then
                DirectCast(control, Button).PerformClick()
            Else
                ' Other controls are clicked by invoking their protected OnClick through
                ' reflection, which raises their Click event.
                GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(control, {EventArgs.Empty})
            End If
        End Using
        Return answered
    End Function

    Private Function Alerts() As List(Of String)
        Return Application.OpenForms.OfType(Of velsarex.AlertForm)().Select(Function(a) a.labelX2.Text).ToList()
    End Function

    ' Lays the test areas out and types each group's reading into its five reading columns.
    Private Sub Type(ByVal ParamArray groups As Integer())
        Click(form.Button25)
        For row = 0 To form.DataGridViewX1.Rows.Count - 1
            For column = 2 To 6
                ' Row \ 10 picks the group: rows 0 to 9 take the first value and rows 10 to 19 the
                ' second.
                form.DataGridViewX1.Rows(row).Cells(column).Value = CStr(groups(row \ 10))
            Next
        Next
    End Sub

    ' The six result boxes, which MainForm keeps private: mean, deviation, spread, characteristic
    ' value, lowest group mean and verdict.
    Private Function Results() As String
        ' Empty boxes still join with spaces, so tests Trim the result before comparing it with an
        ' empty string.
        Return String.Join(" ", From box In {"TextBoxX9", "TextBoxX10", "TextBoxX11", "TextBoxX16", "TextBoxX8", "TextBoxX17"}
                                Select GetType(velsarex.MainForm).GetProperty(box, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(form).Text)
    End Function

    <Fact>
    Public Sub LayingOutGivesTenGroupsOfTenPoints()
        form.ComboBox5.Text = "鸟嘧啶"
        Click(form.Button25)
        Dim rows = form.DataGridViewX1.Rows
        Assert.Equal(100, rows.Count)
        ' Column 1 numbers the points 1 to 10 in each group, and column 0 numbers the group on its
        ' first row.
        Assert.Equal({1, 10, 2, 1}, {rows(0).Cells(1).Value, rows(9).Cells(1).Value, rows(10).Cells(0).Value, rows(10).Cells(1).Value})
        Assert.Null(rows(11).Cells(0).Value)
        Assert.Equal({Color.LightYellow, Color.Azure, Color.LightYellow, Color.Azure}, {rows(9).Cells(9).Style.BackColor, rows(10).Cells(0).Style.BackColor, rows(20).Cells(5).Style.BackColor, rows(99).Cells(2).Style.BackColor})
        Assert.Equal("", form.ComboBox5.Text)
    End Sub

    <Theory>
    <InlineData("片碟法", 60)>
    <InlineData("M3", 30)>
    <InlineData("Mx", 100)>
    Public Sub TheLayoutFollowsTheSetting(ByVal cequ As String, ByVal rows As Integer)
        My.Settings.cequ = cequ
        Click(form.Button25)
        Assert.Equal(rows, form.DataGridViewX1.Rows.Count)
        ' The last group's first row holds the group count, for example 6 in row 50; Mx cannot
        ' convert, so it falls back to 10 groups.
        Assert.Equal(rows \ 10, form.DataGridViewX1.Rows(rows - 10).Cells(0).Value)
    End Sub

    <Fact>
    Public Sub CalculatingGivesTheResultsAndTheVerdict()
        ' A reading of 42 gives 0.02×42² − 0.45×42 + 1.25 = 17.63, so 17.6; 41 gives 16.4 and 39
        ' gives 14.1. The group means average 15.4 with deviation 1.39, so the characteristic
        ' value is 15.4 − 1.8×1.39 = 12.9 and the class is 15.
        Type(42, 41, 41, 41, 41, 39, 39, 39, 39, 39)
        form.ComboBox5.Text = "鸟嘧啶"
        form.ComboBox7.Text = "MU15"
        Assert.Empty(Click(form.ILabel141))
        Dim row = form.DataGridViewX1.Rows(10)
        Assert.Equal({"42", "42.0", "17.6", "17.6"}, {form.DataGridViewX1.Rows(0).Cells(6).Value, form.DataGridViewX1.Rows(9).Cells(7).Value, form.DataGridViewX1.Rows(9).Cells(8).Value, form.DataGridViewX1.Rows(0).Cells(9).Value})
        Assert.Equal({"41.0", "16.4", "16.4"}, {row.Cells(7).Value, row.Cells(8).Value, row.Cells(9).Value})
        Assert.Equal("15.4 1.39 0.09 12.9 14.1 合格", Results())

        form.ComboBox7.Text = "MU20"
        Click(form.ILabel141)
        Assert.EndsWith(" 不合格", Results())
        Assert.Empty(Alerts())
    End Sub

    <Fact>
    Public Sub AWideSpreadTakesTheLowestGroupMean()
        ' With 尼马隆 the group means 16.0, 43.7 and 7.8 average 23.0 with deviation 18.01; the
        ' spread 0.78 exceeds 0.21, so the lowest mean 7.8 decides and the class is 10.
        Type(40, 60, 60, 60, 60, 30, 30, 30, 30, 30)
        form.ComboBox5.Text = "尼马隆"
        form.ComboBox7.Text = "MU10"
        Click(form.ILabel141)
        Assert.Equal({"16.0", "43.7", "7.8"}, {form.DataGridViewX1.Rows(0).Cells(9).Value, form.DataGridViewX1.Rows(10).Cells(9).Value, form.DataGridViewX1.Rows(90).Cells(9).Value})
        Assert.Equal("23.0 18.01 0.78 7.8 7.8 合格", Results())
    End Sub

    <Theory>
    <InlineData("M6", "16.2 4.19 0.26 13.0 13.0 合格")>
    <InlineData("片碟法", "16.2 - - 13.0 13.0 合格")>
    Public Sub SixGroupsHaveASpreadOnlyAfterM6(ByVal cequ As String, ByVal expected As String)
        ' The setting is made before Type, whose layout reads it; both settings give 60 rows, but
        ' only the M setting computes a spread.
        My.Settings.cequ = cequ
        Type(40, 45, 45, 38, 38, 38)
        form.ComboBox5.Text = "鸟嘧啶"
        form.ComboBox7.Text = "MU15"
        Click(form.ILabel141)
        Assert.Equal(expected, Results())
    End Sub

    <Fact>
    Public Sub CalculatingWithoutATestItemOrReadingsDoesNothing()
        form.ComboBox5.Text = "鸟嘧啶"
        ' The grid is still empty, so this click returns without a warning; laying out then clears
        ' the test item, so only the second click warns.
        Click(form.ILabel141)
        Type(40, 40, 40, 40, 40, 40, 40, 40, 40, 40)
        Click(form.ILabel141)
        Assert.Equal({"请选择测定数据的测试项目"}, Alerts())
        Assert.Null(form.DataGridViewX1.Rows(99).Cells(7).Value)
        Assert.Equal("", Results().Trim())
    End Sub

    <Fact>
    Public Sub RandomReadingsStayWithinTheBoundsAndAreCalculated()
        form.NumericUpDown1.Value = 30
        form.NumericUpDown2.Value = 33
        Click(form.Button25)
        form.ComboBox5.Text = "尼马隆"
        Click(form.Button23)
        Dim readings = From row In form.DataGridViewX1.Rows.Cast(Of DataGridViewRow)(), column In {2, 3, 4, 5, 6} Select CInt(row.Cells(column).Value)
        ' Random.Next excludes its upper bound, so all 500 readings lie from 30 to 32.
        Assert.Equal(500, readings.Count(Function(r) r >= 30 And r <= 32))
        Assert.NotNull(form.DataGridViewX1.Rows(99).Cells(8).Value)
    End Sub

    <Fact>
    Public Sub RandomReadingsWarnOfBadBounds()
        form.NumericUpDown1.Text = ""
        ' Button23 lays out the empty grid before it checks the bounds, so row 10 exists but stays
        ' blank.
        Assert.Empty(Click(form.Button23))
        Assert.Equal({"请选择随机生产数据的上下限"}, Alerts())
        Assert.Null(form.DataGridViewX1.Rows(10).Cells(2).Value)

        form.NumericUpDown1.Value = 40
        form.NumericUpDown2.Value = 30
        Click(form.Button23)
        ' Contains is used because the first warning is still open and Button23 then calculates
        ' without a test item, which adds that warning too.
        Assert.Contains("请选择随机生产数据的上限比下限大", Alerts())
    End Sub

    <Fact>
    Public Sub BlankingClearsOnlyTheSelectedReadings()
        Type(40, 41, 41, 41, 41, 39, 39, 39, 39, 39)
        form.DataGridViewX1.ClearSelection()
        form.DataGridViewX1.Rows(10).Cells(3).Selected = True
        form.DataGridViewX1.Rows(10).Cells(1).Selected = True
        ' Only reading column 3 is blanked; the selected point number in column 1 stays 1.
        Click(form.Button1)
        Assert.Equal({"41", "", "41", 1}, {form.DataGridViewX1.Rows(10).Cells(2).Value, form.DataGridViewX1.Rows(10).Cells(3).Value, form.DataGridViewX1.Rows(11).Cells(3).Value, form.DataGridViewX1.Rows(10).Cells(1).Value})
    End Sub

    <Fact>
    Public Sub ResettingTheComponentClearsTheClassAndResults()
        Type(40, 41, 41, 41, 41, 39, 39, 39, 39, 39)
        form.ComboBox5.Text = "鸟嘧啶"
        form.ComboBox7.Text = "MU15"
        Click(form.ILabel141)
        ' Button24 lays the areas out anew, so the typed readings are cleared along with the class
        ' and the results.
        Click(form.Button24)
        Assert.Equal("", form.ComboBox7.Text & Results().Trim())
        Assert.Null(form.DataGridViewX1.Rows(10).Cells(2).Value)
    End Sub
End Class
