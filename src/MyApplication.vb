Namespace My
    ' The application framework's start: Form1 is the main form, and the command line reaches
    ' it through My.Application.CommandLineArgs.
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.ScintillaNETSandBox.Form1
        End Sub
    End Class
End Namespace
