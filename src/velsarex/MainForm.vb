' Holds a ribbon form whose grid records five readings per row, in groups of ten rows, and turns
' them into row averages, converted values, group means and a grade for the whole set.
' chongzhicequ builds that layout from the cequ setting: group number in column 0, row number in
' column 1, readings in columns 2 to 6. jisuan then fills column 7 with row averages, column 8
' with converted values and column 9 (on each group's first row) with group means. From those
' group means it writes the summary text boxes and a pass or fail verdict. The random-data button
' fills the readings and then calls jisuan, and the reset buttons rebuild the grid through
' chongzhicequ or chongzhigoujian.
Namespace velsarex
Partial Public Class MainForm
    Inherits DevComponents.DotNetBar.Office2007RibbonForm

    Friend WithEvents TabControl1 As DevComponents.DotNetBar.TabControl
    Friend WithEvents DataGridViewX1 As DevComponents.DotNetBar.Controls.DataGridViewX
    Friend WithEvents TabItem2 As DevComponents.DotNetBar.TabItem
    Friend WithEvents NumericUpDown2 As System.Windows.Forms.NumericUpDown
    ''' <summary>
    ''' NumericUpDown1 is the lower and NumericUpDown2 the upper bound for Button23_Click's random
    ''' readings.
    ''' </summary>
    Friend WithEvents NumericUpDown1 As System.Windows.Forms.NumericUpDown
    ''' <summary>
    ''' ComboBox5 picks the test item, which selects both the conversion formula and the grade
    ''' ladder in jisuan; ComboBox7 holds the class that the grade is checked against.
    ''' </summary>
    Friend WithEvents ComboBox5 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox7 As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' jisuan writes results here: TextBoxX8 the smallest group mean, TextBoxX9 the mean,
    ''' TextBoxX10 the deviation, TextBoxX11 the variation, TextBoxX16 the characteristic value and
    ''' TextBoxX17 the verdict.
    ''' </summary>
    Private WithEvents TextBoxX11 As DevComponents.DotNetBar.Controls.TextBoxX
    Private WithEvents TextBoxX10 As DevComponents.DotNetBar.Controls.TextBoxX
    Private WithEvents TextBoxX8 As DevComponents.DotNetBar.Controls.TextBoxX
    Private WithEvents TextBoxX9 As DevComponents.DotNetBar.Controls.TextBoxX
    Private WithEvents TextBoxX17 As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Private WithEvents TextBoxX16 As DevComponents.DotNetBar.Controls.TextBoxX

    ''' <summary>
    ''' Button1_Click sets danyuange to True and reads RowOffset and SelectedRowLimit to decide
    ''' where the current cell moves.
    ''' </summary>
    Public danyuange As Boolean
    Public RowOffset As Integer
    Public SelectedRowLimit As Integer

    ''' <summary>
    ''' Works in a fixed order: row averages, then converted values, then group means, then mean and
    ''' spread over groups, then the sorted minimum, then the grade and verdict. Each step reads the
    ''' cells or arrays written by the step before it.
    ''' </summary>
    Private Sub jisuan()
        Me.DataGridViewX1.EndEdit()
        shuju()
        ' Switches to the grid page so the user sees the values being written.
        Me.TabControl1.SelectedTab = Me.TabItem2

        Dim danyuangeshu As Integer

        ' Without a test item, no formula applies to column 8, so the method stops after showing
        ' an alert at the bottom right of the screen's working area.
        If Me.ComboBox5.Text = "" Then
            Dim p As New AlertForm
            p.labelX2.Text = "请选择测定数据的测试项目"
            p.BackColor2 = System.Drawing.Color.PaleVioletRed
            Dim r As System.Drawing.Rectangle = Screen.GetWorkingArea(Me)
            p.Location = New System.Drawing.Point(r.Right - p.Width, r.Bottom - p.Height)
            p.Show()
            Exit Sub
        End If
        If Me.DataGridViewX1.Rows.Count = 0 Then Exit Sub

        ' 开始计算
        For j = 0 To Me.DataGridViewX1.Rows.Count - 1
            Dim liangci As Double = 0
            Dim readingSum As Integer = 0
            For k = 2 To 6
                ' Appending "" turns an empty cell into "", which Val reads as 0. CInt rounds, so
                ' a reading of 12.6 counts as 13.
                readingSum += CInt(Val(Me.DataGridViewX1.Rows(j).Cells(k).Value & ""))

            Next
            ' Example: readings 30, 32, 31, 33 and 29 sum to 155, giving an average of 31.0.
            liangci = Math.Round(readingSum / 5, 1)
            Me.DataGridViewX1.Rows(j).Cells(7).Value = liangci.ToString("0.0")

            If Me.ComboBox5.Text = "鸟嘧啶" Then
                ' Example: for an average of 31.0 this gives 19.22 - 13.95 + 1.25 = 6.52, shown as
                ' 6.5.
                Me.DataGridViewX1.Rows(j).Cells(8).Value = Math.Round((0.02 * liangci * liangci - (0.45 * liangci) + 1.25), 1).ToString("0.0")
                'Estimate y=0.02x2 – 0.45x + 1.25
            End If

            If Me.ComboBox5.Text = "尼马隆" Then
                ' Example: for an average of 20, 20^2.48 is about 1685, and 0.0017 times that is
                ' about 2.86, shown as 2.9.
                Me.DataGridViewX1.Rows(j).Cells(8).Value = Math.Round(0.0017 * (liangci ^ 2.48), 1).ToString("0.0")
            End If
        Next
        ' The division produces a Double that is converted to Integer. chongzhicequ adds rows in
        ' tens, so 100 rows give 10 groups.
        danyuangeshu = Me.DataGridViewX1.Rows.Count / 10
        ' The array's indices run from 0 to danyuangeshu. groupNumber is incremented before it is
        ' stored, so means go into indices 1 upward and index 0 stays 0.
        Dim groupMeans(danyuangeshu) As Double
        Dim groupNumber As Integer = 0
        Dim rowsInGroup As Integer
        Dim groupSum As Double
        ' Every tenth row closes a group. That group's mean of column 8 goes into column 9 of the
        ' group's first row (k1 - 9) and into groupMeans.
        For k1 = 0 To Me.DataGridViewX1.Rows.Count - 1
            rowsInGroup += 1
            groupSum += Val(Me.DataGridViewX1.Rows(k1).Cells(8).Value)
            If rowsInGroup = 10 Then
                groupNumber += 1
                ' Example: rows 0 to 9 close at k1 = 9, so the first group's mean lands in row 0.
                Me.DataGridViewX1.Rows(k1 - 9).Cells(9).Value = Math.Round(groupSum / 10, 1).ToString("0.0")
                groupMeans(groupNumber) = Math.Round(groupSum / 10, 1)
                groupSum = 0
                rowsInGroup = 0
            End If

        Next


        ' 计算单元格 均值
        Dim meanSum As Double = 0
        Dim mean As Double
        Dim deviation As Double
        Dim variation As Double
        Dim pingfanghe As Double
        Dim youbiaozhuncha As Boolean
        ' With ten or more groups, only the first ten group means are read (rows 0, 10, ..., 90).
        If danyuangeshu >= 10 Then
            For j1 = 0 To 99 Step 10
                meanSum += Val(Me.DataGridViewX1.Rows(j1).Cells(9).Value & "")
            Next
            mean = Math.Round(meanSum / 10, 1)
            For j4 = 0 To 99 Step 10
                ' Each term is the squared difference between the mean and one group mean;
                ' appending "" and applying Val turns the difference back into a number.
                pingfanghe += Val((mean - Val(Me.DataGridViewX1.Rows(j4).Cells(9).Value)) & "") * Val((mean - Val(Me.DataGridViewX1.Rows(j4).Cells(9).Value)) & "")
            Next
            ' The sample standard deviation divides by n - 1 = 9. variation is the spread relative to
            ' the mean. If mean is 0, the Double division yields Infinity or NaN rather than raising
            ' an error.
            deviation = Math.Round((Math.Sqrt(pingfanghe / 9)), 2)
            variation = Math.Round(deviation / mean, 2)
            youbiaozhuncha = True
        ElseIf danyuangeshu = 6 And Mid(My.Settings.cequ, 1, 1) = "M" Then
            For j1 = 0 To 59 Step 10
                meanSum += Val(Me.DataGridViewX1.Rows(j1).Cells(9).Value & "")
            Next
            mean = Math.Round(meanSum / 6, 1)
            For j4 = 0 To 59 Step 10
                pingfanghe += Val((mean - Val(Me.DataGridViewX1.Rows(j4).Cells(9).Value)) & "") * Val((mean - Val(Me.DataGridViewX1.Rows(j4).Cells(9).Value)) & "")
            Next
            deviation = Math.Round((Math.Sqrt(pingfanghe / 5)), 2)
            variation = Math.Round(deviation / mean, 2)
            youbiaozhuncha = True

        Else
            ' Any other group count gets a mean over all groups but no deviation or variation. In
            ' that case the summary shows "-" for both.
            youbiaozhuncha = False
            For j1 = 0 To Me.DataGridViewX1.Rows.Count - 1 Step 10
                meanSum += Val(Me.DataGridViewX1.Rows(j1).Cells(9).Value & "")
            Next
            mean = Math.Round(meanSum / (danyuangeshu), 1)
        End If
        ' This is an ascending bubble sort over groupMeans(1) to groupMeans(danyuangeshu). Afterwards
        ' groupMeans(1) is the smallest group mean, which the code below relies on.
        For pass = 1 To danyuangeshu
            For n = 1 To danyuangeshu - 1
                If groupMeans(n) > groupMeans(n + 1) Then
                    Dim smaller As Double = groupMeans(n + 1)
                    groupMeans(n + 1) = groupMeans(n)
                    groupMeans(n) = smaller
                End If
            Next
        Next
        Dim characteristic As Double
        Dim grade As Double
        If youbiaozhuncha Then
            If variation <= 0.21 Then
                ' Example: mean 30.0 and deviation 2.50 give a variation of 0.08, which is within
                ' 0.21, so the characteristic is 30.0 - 4.5 = 25.5.
                characteristic = Math.Round(mean - (1.8 * deviation), 1)
                Me.TextBoxX16.Text = characteristic.ToString("0.0")
            Else
                ' When the spread is too wide, the smallest group mean stands in as the
                ' characteristic value.
                Me.TextBoxX16.Text = groupMeans(1).ToString("0.0")
            End If
            Me.TextBoxX9.Text = mean.ToString("0.0")
            Me.TextBoxX10.Text = deviation.ToString("0.00")
            Me.TextBoxX11.Text = variation.ToString("0.00")
        Else
            ' In this branch characteristic stays 0, and the grade ladders below use groupMeans(1)
            ' instead.
            Me.TextBoxX16.Text = groupMeans(1).ToString("0.0")
            Me.TextBoxX9.Text = mean.ToString("0.0")
            Me.TextBoxX10.Text = "-"
            Me.TextBoxX11.Text = "-"
        End If


        ' TextBoxX8 always shows the smallest group mean, whichever branch ran above.
        Me.TextBoxX8.Text = groupMeans(1).ToString("0.0")
        ' Each ladder checks from the highest class downward and keeps the first class whose mean
        ' and characteristic thresholds both hold. If none match, grade stays 0.
        If Me.ComboBox5.Text = "鸟嘧啶" Then
            ' The characteristic ladder is used only when a deviation exists and variation is at
            ' most 0.21. Otherwise the ladder tests the smallest group mean against stricter
            ' thresholds.
            If youbiaozhuncha And variation <= 0.21 Then
                ' Example: mean 22 with characteristic 15 fails the 25 rung because the mean is
                ' below 25, then meets both thresholds of the 20 rung, so grade is 20.
                If mean >= 25 And characteristic >= 18 Then
                    grade = 25
                ElseIf mean >= 20 And characteristic >= 14 Then
                    grade = 20
                ElseIf mean >= 15 And characteristic >= 10 Then
                    grade = 15
                ElseIf mean >= 10 And characteristic >= 6.5 Then
                    grade = 10
                ElseIf mean >= 7.5 And characteristic >= 5 Then
                    grade = 7.5
                End If
            Else
                If mean >= 25 And groupMeans(1) >= 22 Then
                    grade = 25
                ElseIf mean >= 20 And groupMeans(1) >= 16 Then
                    grade = 20
                ElseIf mean >= 15 And groupMeans(1) >= 12 Then
                    grade = 15
                ElseIf mean >= 10 And groupMeans(1) >= 7.5 Then
                    grade = 10
                ElseIf mean >= 7.5 And groupMeans(1) >= 5.5 Then
                    grade = 7.5
                End If
            End If

        ElseIf Me.ComboBox5.Text = "尼马隆" Then
            ' This ladder has the same shape as the one above, but its top class is 30 and it has
            ' no 7.5 class.
            If youbiaozhuncha And variation <= 0.21 Then
                If mean >= 30 And characteristic >= 22 Then
                    grade = 30
                ElseIf mean >= 25 And characteristic >= 18 Then
                    grade = 25
                ElseIf mean >= 20 And characteristic >= 14 Then
                    grade = 20
                ElseIf mean >= 15 And characteristic >= 10 Then
                    grade = 15
                ElseIf mean >= 10 And characteristic >= 6.5 Then
                    grade = 10
                End If
            Else
                If mean >= 30 And groupMeans(1) >= 25 Then
                    grade = 30
                ElseIf mean >= 25 And groupMeans(1) >= 22 Then
                    grade = 25
                ElseIf mean >= 20 And groupMeans(1) >= 16 Then
                    grade = 20
                ElseIf mean >= 15 And groupMeans(1) >= 12 Then
                    grade = 15
                ElseIf mean >= 10 And groupMeans(1) >= 7.5 Then
                    grade = 10
                End If
            End If
        End If
        If Not Me.ComboBox7.Text = "" Then
            ' Mid from position 3 drops the first two characters, and Val reads the number that
            ' follows. The result passes when that number is at most grade. An empty selection
            ' leaves the previous verdict in TextBoxX17.
            If Val(Mid(Me.ComboBox7.Text, 3)) <= grade Then
                Me.TextBoxX17.Text = "合格"
            Else
                Me.TextBoxX17.Text = "不合格"
            End If
        End If

    End Sub
    ''' <summary>
    ''' Clicking this label reruns the whole calculation on the grid as it stands.
    ''' </summary>
    Private Sub ILabel141_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ILabel141.Click
        jisuan()
    End Sub
    Private Sub Button23_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button23.Click
        ' The edit in progress is committed first, so chongzhicequ or the random fill does not
        ' work on stale cell values.
        shuju()

        Dim lowerBound As Integer
        Dim upperBound As Integer

        ' An empty grid is laid out first, so that there are rows to fill.
        If Me.DataGridViewX1.Rows.Count = 0 Then
            chongzhicequ()
        End If
        Me.TabControl1.SelectedTab = Me.TabItem2
        If Me.NumericUpDown1.Text = "" Or Me.NumericUpDown2.Text = "" Then
            Dim p As New AlertForm
            p.labelX2.Text = "请选择随机生产数据的上下限"
            p.BackColor2 = System.Drawing.Color.Yellow
            Dim r As System.Drawing.Rectangle = Screen.GetWorkingArea(Me)
            p.Location = New System.Drawing.Point(r.Right - p.Width, r.Bottom - p.Height)
            p.Show()
            Exit Sub
        End If
        ' The NumericUpDown text is converted to Integer implicitly.
        lowerBound = Me.NumericUpDown1.Text
        upperBound = Me.NumericUpDown2.Text
        ' Reversed bounds only raise an alert. jisuan below still runs on whatever readings the
        ' grid already holds.
        If lowerBound > upperBound Then
            Dim p As New AlertForm
            p.labelX2.Text = "请选择随机生产数据的上限比下限大"
            p.BackColor2 = System.Drawing.Color.PaleVioletRed
            Dim r As System.Drawing.Rectangle = Screen.GetWorkingArea(Me)
            p.Location = New System.Drawing.Point(r.Right - p.Width, r.Bottom - p.Height)
            p.Show()
        Else
            Dim generator As New System.Random
            For i = 0 To Me.DataGridViewX1.Rows.Count - 1
                For j = 2 To 6
                    ' Random.Next excludes its upper bound, so values fall from lowerBound to
                    ' upperBound - 1. When the bounds are equal it returns lowerBound.
                    Me.DataGridViewX1.Rows(i).Cells(j).Value = generator.Next(lowerBound, upperBound)
                Next
            Next
        End If
        ' This runs after both branches above, so the summary always reflects the grid's current
        ' readings.
        jisuan()
    End Sub
    Private Sub Button24_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button24.Click
        Call chongzhigoujian()
    End Sub
    ''' <summary>
    ''' Builds k groups of ten rows each, where k comes from the cequ setting. It also clears the
    ''' test item and ComboBox4.
    ''' </summary>
    Public Sub chongzhicequ()
        Me.TabControl1.SelectedTab = Me.TabItem2
        Dim firstRow As Integer = 0
        Dim groupNumber As Integer = 0
        Me.ComboBox5.Text = ""
        Me.ComboBox4.Text = ""

        ' Rows must start from zero because each new row is addressed as rowInGroup + firstRow.
        Me.DataGridViewX1.Rows.Clear()

        Dim k As Integer
        ' Mid from position 2 is converted to Integer, so "M8" gives 8 groups. A setting like "Mx"
        ' fails the conversion and falls back to 10 groups.
        Try
            If My.Settings.cequ = "篮子法" Then
                k = 10
            ElseIf My.Settings.cequ = "片碟法" Then
                k = 6
            ElseIf Mid(My.Settings.cequ, 1, 1) = "M" Then
                k = Mid(My.Settings.cequ, 2)
            Else
                k = 10
            End If
        Catch ex As Exception
            k = 10
        End Try
        For k1 = 1 To k
            For rowInGroup = 0 To 9
                Me.DataGridViewX1.Rows.Add()
                ' Column 1 numbers the rows within each group from 1 to 10.
                Me.DataGridViewX1.Rows(rowInGroup + firstRow).Cells(1).Value = rowInGroup + 1
                ' Groups 1, 3, 5, 7 and 9 are shaded light yellow. All other groups, including any
                ' from 11 onward, are shaded azure.
                If k1 = 1 Or k1 = 3 Or k1 = 5 Or k1 = 7 Or k1 = 9 Then
                    Me.DataGridViewX1.Rows(rowInGroup + firstRow).Cells(0).Style.BackColor = System.Drawing.Color.LightYellow
                    Me.DataGridViewX1.Rows(rowInGroup + firstRow).Cells(1).Style.BackColor = System.Drawing.Color.LightYellow
                    Me.DataGridViewX1.Rows(rowInGroup + firstRow).Cells(2).Style.BackColor = System.Drawing.Color.LightYellow
                    Me.DataGridViewX1.Rows(rowInGroup + firstRow).Cells(3).Style.BackColor = System.Drawing.Color.LightYellow
                    Me.DataGridViewX1.Rows(rowInGroup + firstRow).Cells(4).Style.BackColor = System.Drawing.Color.LightYellow
                    Me.DataGridViewX1.Rows(rowInGroup + firstRow).Cells(5).Style.BackColor = System.Drawing.Color.LightYellow
                    Me.DataGridViewX1.Rows(rowInGroup + firstRow).Cells(6).Style.BackColor = System.Drawing.Color.LightYellow
                    Me.DataGridViewX1.Rows(rowInGroup + firstRow).Cells(7).Style.BackColor = System.Drawing.Color.LightYellow
                    Me.DataGridViewX1.Rows(rowInGroup + firstRow).Cells(8).Style.BackColor = System.Drawing.Color.LightYellow
                    Me.DataGridViewX1.Rows(rowInGroup + firstRow).Cells(9).Style.BackColor = System.Drawing.Color.LightYellow


                Else
                    Me.DataGridViewX1.Rows(rowInGroup + firstRow).Cells(0).Style.BackColor = System.Drawing.Color.Azure
                    Me.DataGridViewX1.Rows(rowInGroup + firstRow).Cells(1).Style.BackColor = System.Drawing.Color.Azure
                    Me.DataGridViewX1.Rows(rowInGroup + firstRow).Cells(2).Style.BackColor = System.Drawing.Color.Azure
                    Me.DataGridViewX1.Rows(rowInGroup + firstRow).Cells(3).Style.BackColor = System.Drawing.Color.Azure
                    Me.DataGridViewX1.Rows(rowInGroup + firstRow).Cells(4).Style.BackColor = System.Drawing.Color.Azure
                    Me.DataGridViewX1.Rows(rowInGroup + firstRow).Cells(5).Style.BackColor = System.Drawing.Color.Azure
                    Me.DataGridViewX1.Rows(rowInGroup + firstRow).Cells(6).Style.BackColor = System.Drawing.Color.Azure
                    Me.DataGridViewX1.Rows(rowInGroup + firstRow).Cells(7).Style.BackColor = System.Drawing.Color.Azure
                    Me.DataGridViewX1.Rows(rowInGroup + firstRow).Cells(8).Style.BackColor = System.Drawing.Color.Azure
                    Me.DataGridViewX1.Rows(rowInGroup + firstRow).Cells(9).Style.BackColor = System.Drawing.Color.Azure

                End If
            Next
            groupNumber = groupNumber + 1
            firstRow = firstRow + 10
            ' firstRow has already moved on to the next group, so firstRow - 10 is the first row of
            ' the group just built. That row's column 0 gets the group number.
            Me.DataGridViewX1.Rows(firstRow - 10).Cells(0).Value = groupNumber
        Next

    End Sub

    Private Sub Button25_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button25.Click
        chongzhicequ()
    End Sub
    ''' <summary>
    ''' Blanks the reading columns 2 to 6 of the selected cells and leaves the other columns
    ''' untouched.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Try
            Me.TabControl1.SelectedTab = Me.TabItem2
            For Each cell As DataGridViewCell In Me.DataGridViewX1.SelectedCells
                If cell.ColumnIndex = 2 Or cell.ColumnIndex = 3 Or cell.ColumnIndex = 4 Or cell.ColumnIndex = 5 Or cell.ColumnIndex = 6 Then
                    cell.Value = ""

                End If
            Next
            ' SendKeys queues an Enter keystroke for whichever control has focus.
            SendKeys.Send("{ENTER}")
            If Me.SelectedRowLimit >= 6 Then

                ' This moves to column 0 of row RowOffset + 1. If that row does not exist, the
                ' exception is swallowed by the empty Catch.
                Me.DataGridViewX1.CurrentCell = Me.DataGridViewX1.Rows(RowOffset + 1).Cells(0)
            End If

        Catch ex As Exception

        End Try
        ' This runs after the Try block, so danyuange becomes True even when something inside it
        ' threw.
        danyuange = True
    End Sub

    ' 数据: commits what is being typed in the grid, so that the values that follow are the ones on screen.
    Private Sub shuju()
        Me.DataGridViewX1.EndEdit()
    End Sub

    ' 重置构件: lays the test areas out anew and clears the class and the six results.
    Public Sub chongzhigoujian()
        ' The grid is rebuilt first, then the class selection and all six result boxes are
        ' emptied, so that no verdict from an earlier set remains.
        chongzhicequ()
        Me.ComboBox7.Text = ""
        Me.TextBoxX8.Text = ""
        Me.TextBoxX9.Text = ""
        Me.TextBoxX10.Text = ""
        Me.TextBoxX11.Text = ""
        Me.TextBoxX16.Text = ""
        Me.TextBoxX17.Text = ""
    End Sub
End Class
End Namespace
