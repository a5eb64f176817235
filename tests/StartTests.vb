''' <summary>
''' Starts UpdatePrg.exe with one comma-separated argument, or none, and checks the texts its window
''' shows, its message when no argument is given, and its exit button.
''' </summary>
Public Class StartTests
    <Fact>
    Sub WindowShowsBothPathsAndTheVersion()
        ' The argument holds the source path, the target path and a process name, the same layout
        ' UpdateTests uses.
        Using p = Run("/tmp/from/Target.exe,/tmp/to/Target.exe,Target")
            Try
                Assert.NotNull(FindWindow("/tmp/from/Target.exe"))
                Assert.NotNull(FindWindow("/tmp/to/Target.exe"))
                Assert.NotNull(FindWindow("Ver : " & FileVersionInfo.GetVersionInfo(Exe).FileVersion))
            Finally
                ' Kill runs in Finally so a failed assertion never leaves the window open for the
                ' next test.
                p.Kill()
                p.WaitForExit()
            End Try
        End Using
    End Sub

    <Fact>
    Sub NoArgumentSaysSoAndEnds()
        Using p = Run("")
            Assert.Contains("參數錯誤", AnswerMessage(p))
            Assert.True(p.WaitForExit(10000))
        End Using
    End Sub

    <Fact>
    Sub ExitButtonEndsTheProgram()
        Using p = Run("a,b,c")
            Click("離開")
            Assert.True(p.WaitForExit(10000))
        End Using
    End Sub
End Class
