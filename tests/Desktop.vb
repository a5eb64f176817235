<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>

' Runs UpdatePrg.exe as its users do and works its window through xdotool and xclip.
Module Desktop
    Public ReadOnly Exe As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "UpdatePrg.exe")

    Function Run(argument As String, Optional folder As String = Nothing) As Process
        Dim info As New ProcessStartInfo("mono", """" & Exe & """" & If(argument = "", "", " """ & argument & """")) With {.UseShellExecute = False}
        If folder IsNot Nothing Then info.WorkingDirectory = folder
        Return Process.Start(info)
    End Function

    Function Output(file As String, arguments As String) As String
        Dim info As New ProcessStartInfo(file, arguments) With {.UseShellExecute = False, .RedirectStandardOutput = True, .StandardOutputEncoding = Text.Encoding.UTF8}
        Using p = Process.Start(info)
            Dim text = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Return text.TrimEnd(ChrW(10))
        End Using
    End Function

    ' The X window of a control or form whose text is name, waited for; Nothing when none comes.
    Function FindWindow(name As String) As String
        For i = 1 To 100
            For Each id In Output("xdotool", "search --onlyvisible --name .").Split({ChrW(10)}, StringSplitOptions.RemoveEmptyEntries)
                If Output("xdotool", "getwindowname " & id) = name Then Return id
            Next
            Thread.Sleep(200)
        Next
        Return Nothing
    End Function

    Sub Click(name As String)
        Output("xdotool", "mousemove --window " & FindWindow(name) & " 5 5 click 1")
    End Sub

    Private lastText As String = ""

    ' Waits for a message box, copies its text as a user would with Ctrl+C, and presses Enter.
    ' Gives "" when owner ends first or nothing comes within 30 seconds. Ctrl+C is pressed again
    ' while the clipboard still holds the text of the message box before, until 5 seconds pass.
    Function AnswerMessage(Optional owner As Process = Nothing) As String
        For i = 1 To 150
            Dim ok = Output("xdotool", "search --onlyvisible --name ^OK$").Split(ChrW(10))(0)
            If ok <> "" Then
                Output("xdotool", "mousemove --window " & ok & " 5 5")
                Dim text = ""
                For j = 1 To 20
                    Output("xdotool", "key ctrl+c")
                    Thread.Sleep(250)
                    text = Output("xclip", "-o -selection clipboard")
                    If text <> "" AndAlso text <> lastText Then Exit For
                Next
                lastText = text
                Output("xdotool", "key Return")
                SpinWait.SpinUntil(Function() Not Output("xdotool", "search --onlyvisible --name ^OK$").Contains(ok), 10000)
                Return text
            End If
            If owner IsNot Nothing AndAlso owner.HasExited Then Exit For
            Thread.Sleep(200)
        Next
        Return ""
    End Function

    ' Runs action on this thread and closes each modal dialog that it shows; gives how many it closed.
    Function CloseDialogs(action As Action) As Integer
        Dim closed = 0
        Using timer As New Windows.Forms.Timer With {.Interval = 200, .Enabled = True}
            AddHandler timer.Tick, Sub()
                                       For Each dialog In Windows.Forms.Application.OpenForms.Cast(Of Windows.Forms.Form)().Where(Function(f) f.Modal).ToList()
                                           dialog.Close()
                                           closed += 1
                                       Next
                                   End Sub
            action()
        End Using
        Return closed
    End Function

    ' A copy of a native program that runs until it is ended, as Target.exe, the program being updated.
    Function CopyTarget(program As String) As String
        Dim folder = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(folder)
        File.Copy(program, Path.Combine(folder, "Target.exe"))
        Return folder
    End Function

    Function StartTarget(folder As String) As Process
        Return Process.Start(New ProcessStartInfo(Path.Combine(folder, "Target.exe")) With {.UseShellExecute = False, .WorkingDirectory = folder})
    End Function
End Module
