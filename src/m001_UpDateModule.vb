''' <summary>
''' Reads a file's version resource through version.dll and returns its file version as four dotted
''' 16-bit parts. 取得檔案版本all gets the block size, copies the block into a buffer, reads the two
''' version words and splits each with HIWORD and LOWORD.
''' </summary>
Module m001_UpDateModule

    #Region "取得檔案版本和所有資訊"
    '取得檔案全部版本和說明
    Public Declare Function apiGetFileVersionInfoSize Lib "version.dll" Alias "GetFileVersionInfoSizeA" (ByVal lptstrFilename As String, ByVal lpdwHandle As Long) As Long
    Public Declare Function apiGetFileVersionInfo Lib "version.dll" Alias "GetFileVersionInfoA" (ByVal lptstrFilename As String, ByVal dwHandle As Long, ByVal dwLen As Long, ByVal lpData As Byte()) As Long

    Public Structure VS_FIXEDFILEINFO
        Dim dwSignature As Long
        Dim dwStrucVersion As Long
        Dim dwFileVersionMS As Long
        Dim dwFileVersionLS As Long
        Dim dwProductVersionMS As Long
        Dim dwProductVersionLS As Long
        Dim dwFileFlagsMask As Long
        Dim dwFileFlags As Long
        Dim dwFileOS As Long
        Dim dwFileType As Long
        Dim dwFileSubtype As Long
        Dim dwFileDateMS As Long
        Dim dwFileDateLS As Long
    End Structure

    ''' <summary>
    ''' Keeps the lower 16 bits, so 0x00020003 gives 3.
    ''' </summary>
    Public Function LOWORD(ByVal x As Long) As Int32
        LOWORD = x And 65535
    End Function

    ''' <summary>
    ''' Integer division by 65536 drops the low 16 bits, so 0x00020003 gives 2.
    ''' </summary>
    Public Function HIWORD(ByVal x As Long) As Int32
        HIWORD = x \ 65536
    End Function

    Public Function 取得檔案版本all(ByVal FileName As String) As String
        Dim Data(1024) As Byte
        Dim Length As Long

        Dim Info As VS_FIXEDFILEINFO

        If Trim(FileName) = "" Then
            Return ""
        End If

        ' Get the Length
        Length = apiGetFileVersionInfoSize(FileName, 0)
        ' Zero means no version resource or a failed call, so an empty string follows the message.
        If Length = 0 Then
            MsgBox("Not a 32-bit executable!")
            Return ""
        End If
        ' Get the version information
        apiGetFileVersionInfo(FileName, &H0, 1024, Data)
        ' VS_FIXEDFILEINFO stands at offset 40 of the version block.
        Info.dwFileVersionMS = BitConverter.ToUInt32(Data, 48)
        ' Offset 52 is 40 plus 12, the fourth structure field, just after the MS word read at 48.
        Info.dwFileVersionLS = BitConverter.ToUInt32(Data, 52)

        Return HIWORD(Info.dwFileVersionMS) & "." & LOWORD(Info.dwFileVersionMS) & "." & HIWORD(Info.dwFileVersionLS) & "." & LOWORD(Info.dwFileVersionLS)
    End Function

#End Region

End Module
