Module Mod關閉執行中程式
    Public Function ShowProcess(ByVal ExeName As String) As Integer
        Dim GetProcess As Process
        Dim ProcessList() As Process = Process.GetProcesses

        For Each GetProcess In ProcessList
            ' ProcessName carries no extension and the match is case-sensitive, so the first match
            ' wins.
            ' A process that ends after the list is taken has no name to read any more: it is skipped.
            Try
                If GetProcess.ProcessName = ExeName Then
                    Return GetProcess.Id
                End If
            Catch ex As InvalidOperationException
            End Try
        Next

        GetProcess = Nothing
        ProcessList = Nothing

        Return 0
    End Function

    Public Sub CloseProcess(ByVal ProcessID As Integer)
        ' ShowProcess returns 0 when nothing matched, so there is nothing to close.
        If ProcessID = 0 Then
            Exit Sub
        End If
        Dim GetProcess As Process
        Try
            GetProcess = Process.GetProcessById(ProcessID)

            GetProcess.Kill()
            ' Blocks until the process has ended before returning.
            GetProcess.WaitForExit()

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub
End Module
