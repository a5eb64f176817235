''' <summary>
''' Calls m001_UpDateModule directly to read file versions and split a 32-bit value into words.
''' </summary>
Public Class VersionTests
    <Fact>
    Sub VersionIsReadFromTheFile()
        Assert.Equal("", m001_UpDateModule.取得檔案版本all("  "))
        Assert.Equal(FileVersionInfo.GetVersionInfo(Exe).FileVersion, m001_UpDateModule.取得檔案版本all(Exe))
    End Sub

    <Fact>
    Sub FileWithoutVersionWarnsAndGivesNothing()
        ' Reading xclock shows exactly one dialog, which CloseDialogs closes, then gives "".
        Assert.Equal(1, CloseDialogs(Sub() Assert.Equal("", m001_UpDateModule.取得檔案版本all("/usr/bin/xclock"))))
    End Sub

    <Fact>
    Sub WordsOfALong()
        ' &H1FFFF has high word &H1 and low word &HFFFF, that is 65535.
        Assert.Equal(1, m001_UpDateModule.HIWORD(&H1FFFF))
        Assert.Equal(65535, m001_UpDateModule.LOWORD(&H1FFFF))
    End Sub
End Class
