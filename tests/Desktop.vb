Imports System.Diagnostics
Imports System.IO
Imports System.Threading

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

    ' Waits for a message box, copies its text as a user would with Ctrl+C, and presses Enter.
    ' Gives "" when owner ends first or nothing comes within 30 seconds.
    Function AnswerMessage(Optional owner As Process = Nothing) As String
        For i = 1 To 150
            Dim ok = Output("xdotool", "search --onlyvisible --name ^OK$").Split(ChrW(10))(0)
            If ok <> "" Then
                Output("xdotool", "key ctrl+c")
                Thread.Sleep(500)
                Dim text = Output("xclip", "-o -selection clipboard")
                Output("xdotool", "key Return")
                SpinWait.SpinUntil(Function() Not Output("xdotool", "search --onlyvisible --name ^OK$").Contains(ok), 10000)
                Return text
            End If
            If owner IsNot Nothing AndAlso owner.HasExited Then Exit For
            Thread.Sleep(200)
        Next
        Return ""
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
