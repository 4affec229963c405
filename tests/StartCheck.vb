' Runs the program's start as Main runs it, in a process of its own with no argument. When
' MainForm is shown it prints its type and closes it: Main returns only if it was the main window.
Module StartCheck

    <STAThread>
    Sub Main()
        AddHandler My.Application.Startup,
            Sub()
                Dim form As Form = My.Forms.MainForm
                AddHandler form.Shown,
                    Sub()
                        Console.WriteLine(form.GetType().FullName & " " & form.Visible)
                        form.Close()
                    End Sub
            End Sub
        Startup.ApplicationShell.Main(New String() {})
    End Sub
End Module
