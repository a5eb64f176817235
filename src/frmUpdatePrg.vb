Imports System.Security.AccessControl
Imports System.IO

Public Class frmUpdatePrg
    Dim P1 As String
    Dim P2 As String
    ''' <summary>
    ''' Replaced in Form1_Load by the comma-split command line: index 0 is the source file, 1 the
    ''' destination path, 2 the program name used for the process check and relaunch.
    ''' </summary>
    Dim pathD(2) As String
    Dim ExeName As String = ""

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' With no command line the form shows an error and the process ends at once, so nothing
        ' below runs.
        If Command() = "" Then
            MsgBox("參數錯誤")
            Me.Dispose()
            End
        End If

        ' A limit of -1 keeps every part, and at least three comma-separated parts are needed for
        ' the indexing below, e.g. "a.new,b.exe,b" gives three.
        pathD = Split(Command(), ",", -1, CompareMethod.Text)

        Dim myFileVersionInfo As System.Diagnostics.FileVersionInfo = System.Diagnostics.FileVersionInfo.GetVersionInfo(Application.ExecutablePath)
        Label2.Text = "Ver : " & myFileVersionInfo.FileVersion

        Label5.Text = pathD(0)
        Label6.Text = pathD(1)
        ExeName = pathD(2)

        System.Windows.Forms.Application.DoEvents()

    End Sub

    Sub 更新檔案()
        Dim iResult As Integer

        If My.Computer.FileSystem.FileExists(pathD(0)) = False Then
            MsgBox("來源更新檔不存在")
            Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor

' Loops until ShowProcess returns 0; any other result is passed to CloseProcess, and then the
' check repeats.
QQQ:

        iResult = Mod關閉執行中程式.ShowProcess(ExeName)
        If iResult = 0 Then
            GoTo OKOK
        End If

        MsgBox("更新管理員偵測到有一個旭麗管理系統正在執行中，請先儲存您的工作並結束旭麗管理系統" & vbCrLf & _
               "直接按下確定鍵，由系統直接關閉並更新到新版本。")

        Mod關閉執行中程式.CloseProcess(iResult)

        System.Windows.Forms.Application.DoEvents()

        GoTo QQQ

' Permissions on the destination are set first, then the file is copied over it.
OKOK:

        設定目錄權限(pathD(1))

        Try
            ' The True argument overwrites an existing destination file.
            File.Copy(pathD(0), pathD(1), True)

            MsgBox("更新完畢, 按確定啟動程式")

            If My.Computer.FileSystem.FileExists(pathD(1)) = True Then
                ' The program is started by name plus ".exe", relative to the working directory,
                ' not through pathD(1); with Wait False, the 10000 timeout has no effect.
                Shell(ExeName & ".exe", AppWinStyle.NormalFocus, False, 10000)
            End If

            Me.Cursor = Cursors.Default

            Me.Close()
            Me.Dispose()
            System.Windows.Forms.Application.Exit()
        Catch ex As Exception

            Me.Cursor = Cursors.Default

            MsgBox(ex.Message)
            Me.Close()
            Me.Dispose()
            System.Windows.Forms.Application.Exit()

        End Try
    End Sub

    ''' <summary>
    ''' Adds a FullControl Allow rule for the current Windows user to the path's ACL; errors are
    ''' only shown, so the copy still runs afterwards.
    ''' </summary>
    Sub 設定目錄權限(ByVal Path As String)
        Try
            Dim theDir As New System.IO.DirectoryInfo(Path)
            Dim theDirSecy As System.Security.AccessControl.DirectorySecurity = theDir.GetAccessControl()
            Dim filerule As New System.Security.AccessControl.FileSystemAccessRule(System.Security.Principal.WindowsIdentity.GetCurrent().Name, FileSystemRights.FullControl, _
                                               AccessControlType.Allow)
            theDirSecy.AddAccessRule(filerule)
            theDir.SetAccessControl(theDirSecy)
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & "設定目錄權限")

        End Try

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        更新檔案()
    End Sub

    ''' <summary>
    ''' Leaves without updating.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
        System.Windows.Forms.Application.Exit()
        Me.Dispose()
    End Sub
End Class
