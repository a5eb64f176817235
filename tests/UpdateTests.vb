''' <summary>
''' Runs the update end to end: a running xclock copy serves as the target and an xeyes copy as the
''' source. The tests check which processes end and whose bytes end up in Target.exe. The last test
''' calls the process module directly.
''' </summary>
Public Class UpdateTests
    <Fact>
    Sub UpdateEndsTheTargetCopiesTheSourceAndStartsItAgain()
        Dim app = CopyTarget("/usr/bin/xclock"), source = CopyTarget("/usr/bin/xeyes")
        ' The target is started before UpdatePrg so a process named Target exists for the update
        ' to end.
        Using target = StartTarget(app), p = Run(source & "/Target.exe," & app & "/Target.exe,Target", app)
            Click("更新")
            Dim said = "", text As String
            ' Every box is answered until AnswerMessage gives "" because p ended or 30 seconds
            ' passed. The texts are joined so the done message can be found among however many
            ' boxes appear.
            Do
                text = AnswerMessage(p)
                said &= text
            Loop Until text = ""
            Assert.True(p.WaitForExit(10000))
            Assert.Contains("更新完畢", said)
            Assert.True(target.HasExited)
            Assert.Equal(File.ReadAllBytes(source & "/Target.exe"), File.ReadAllBytes(app & "/Target.exe"))
            ' Single fails unless exactly one Target process, the restarted one, is running. It is
            ' killed before the assertion so it never outlives a failure.
            Dim again = Process.GetProcessesByName("Target").Single()
            again.Kill()
            Assert.NotEqual(target.Id, again.Id)
            ' Waits until /proc drops the process so a later ShowProcess("Target") does not find
            ' it.
            SpinWait.SpinUntil(Function() Not Directory.Exists("/proc/" & again.Id), 10000)
        End Using
    End Sub

    <Fact>
    Sub MissingSourceLeavesEverythingAsItIs()
        Dim app = CopyTarget("/usr/bin/xclock")
        Using target = StartTarget(app), p = Run(app & "/none.exe," & app & "/Target.exe,Target", app)
            Try
                Click("更新")
                Assert.Contains("來源更新檔不存在", AnswerMessage(p))
                Assert.False(p.HasExited)
                Assert.False(target.HasExited)
                Assert.Equal(File.ReadAllBytes("/usr/bin/xclock"), File.ReadAllBytes(app & "/Target.exe"))
            Finally
                p.Kill()
                target.Kill()
                p.WaitForExit()
                target.WaitForExit()
            End Try
        End Using
    End Sub

    <Fact>
    Sub ShowProcessFindsByNameAndCloseProcessEndsIt()
        Using target = StartTarget(CopyTarget("/usr/bin/xclock"))
            Dim id = Mod關閉執行中程式.ShowProcess("Target")
            Assert.Equal(target.Id, id)
            Mod關閉執行中程式.CloseProcess(id)
            Assert.True(target.HasExited)
            ' 0 stands for no matching process, and CloseProcess(0) shows no dialog.
            Assert.Equal(0, Mod關閉執行中程式.ShowProcess("Target"))
            Assert.Equal(0, CloseDialogs(Sub() Mod關閉執行中程式.CloseProcess(0)))
            ' A process that has ended already is reported, and CloseProcess returns.
            Assert.Equal(1, CloseDialogs(Sub() Mod關閉執行中程式.CloseProcess(id)))
        End Using
    End Sub
End Class
