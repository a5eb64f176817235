Imports System.Diagnostics
Imports System.Windows.Forms
Imports Xunit
Imports UpdatePrg

Public Class VersionTests
    <Fact>
    Sub VersionIsReadFromTheFile()
        Assert.Equal("", m001_UpDateModule.取得檔案版本all("  "))
        Assert.Equal(FileVersionInfo.GetVersionInfo(Exe).FileVersion, m001_UpDateModule.取得檔案版本all(Exe))
    End Sub

    <Fact>
    Sub FileWithoutVersionWarnsAndGivesNothing()
        Dim warnings = 0
        Using timer As New Timer With {.Interval = 200, .Enabled = True}
            AddHandler timer.Tick, Sub()
                                       For Each dialog In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal).ToList()
                                           dialog.Close()
                                           warnings += 1
                                       Next
                                   End Sub
            Assert.Equal("", m001_UpDateModule.取得檔案版本all("/usr/bin/xclock"))
        End Using
        Assert.Equal(1, warnings)
    End Sub

    <Fact>
    Sub WordsOfALong()
        Assert.Equal(1, m001_UpDateModule.HIWORD(&H1FFFF))
        Assert.Equal(65535, m001_UpDateModule.LOWORD(&H1FFFF))
    End Sub
End Class
