' Drives the real Form1 in this process, and the built program as a process on the X display.
Imports System.Reflection

' Form1 takes the current folder as WorkDir, and that is one for the whole process.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Module FormDriver
    ''' <summary>A new empty working folder.</summary>
    Function NewWorkDir() As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(folder)
        Return folder
    End Function

    ''' <summary>Starts Form1 as the program does, with the folder as the current folder.</summary>
    Function OpenForm(workDir As String) As ScintillaNETSandBox.Form1
        Environment.CurrentDirectory = workDir
        Dim form As New ScintillaNETSandBox.Form1()
        form.Show()
        Return form
    End Function

    Function Find(Of T As Control)(form As Form, name As String) As T
        Return CType(form.Controls(name), T)
    End Function

    Function Editor(form As Form) As ScintillaNET.Scintilla
        Return Find(Of ScintillaNET.Scintilla)(form, "Scintilla1")
    End Function

    Sub Click(form As Form, name As String)
        Find(Of Button)(form, name).PerformClick()
    End Sub

    Sub Choose(form As Form, entry As String)
        Find(Of ComboBox)(form, "ComboBox1").SelectedItem = entry
    End Sub

    ''' <summary>Runs an action that shows a message box, closes the box as a user would and returns its text.</summary>
    Function MessageOf(action As Action) As String
        Dim text As String = Nothing
        Using timer As New Timer() With {.Interval = 100}
            AddHandler timer.Tick,
                Sub()
                    For Each box As Form In Application.OpenForms.OfType(Of Form)().Where(Function(f) f.GetType().Name = "MessageBoxForm").ToArray()
                        text = CStr(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box))
                        box.Close()
                    Next
                End Sub
            timer.Start()
            action()
        End Using
        Return text
    End Function

    ''' <summary>Starts the built program in a folder of its own, as its users start it.</summary>
    Function StartProgram(ParamArray args As String()) As Process
        Dim program As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ScintillaNETSandBox.exe")
        Dim words As String = String.Join(" ", {program}.Concat(args).Select(Function(a) """" & a & """"))
        Return Process.Start(New ProcessStartInfo("mono", words) With {.UseShellExecute = False, .WorkingDirectory = NewWorkDir()})
    End Function

    ''' <summary>Runs xdotool for at most 30 seconds and returns what it printed.</summary>
    Function Xdotool(args As String) As String
        Dim info As New ProcessStartInfo("timeout", "30 xdotool " & args) With {.UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True}
        Using run As Process = Process.Start(info)
            run.BeginErrorReadLine()
            Dim output As String = run.StandardOutput.ReadToEnd()
            run.WaitForExit()
            Return output.Trim()
        End Using
    End Function

    ''' <summary>Clicks a window at a point of Form1's designed 808 by 602 client area, scaled to the window.</summary>
    Sub ClickAt(window As String, x As Integer, y As Integer)
        Dim size As Dictionary(Of String, Integer) = Xdotool("getwindowgeometry --shell " & window).Split({vbLf}, StringSplitOptions.RemoveEmptyEntries).Select(Function(l) l.Split("="c)).ToDictionary(Function(p) p(0), Function(p) CInt(p(1)))
        Xdotool(String.Format("mousemove --window {0} {1} {2} click 1", window, x * size("WIDTH") \ 808, y * size("HEIGHT") \ 602))
    End Sub

    Sub WaitFor(condition As Func(Of Boolean))
        For i As Integer = 1 To 300
            If condition() Then Return
            Threading.Thread.Sleep(100)
        Next
    End Sub
End Module
