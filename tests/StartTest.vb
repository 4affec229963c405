''' <summary>
''' Runs this test assembly under mono as a process of its own, whose Main starts the program, and
''' expects it to exit within a minute after printing MainForm's type and True.
''' </summary>
Public Class StartTest

    <Fact>
    Public Sub TheStartOpensMainFormAsTheMainWindow()
        Dim check As New Diagnostics.ProcessStartInfo("mono", """" & New Uri(GetType(StartTest).Assembly.CodeBase).LocalPath & """") With {
            .UseShellExecute = False, .RedirectStandardOutput = True}
        Using process = Diagnostics.Process.Start(check)
            Dim output = process.StandardOutput.ReadToEnd()
            Assert.True(process.WaitForExit(60000))
            Assert.Equal("velsarex.MainForm True", output.Trim())
        End Using
    End Sub
End Class
