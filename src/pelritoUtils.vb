''' <summary>
''' Helpers that Form1 calls for files and for the platform it runs on.
''' </summary>
Public Module pelritoUtils
    ''' <summary>
    ''' The system's temp folder, without a trailing separator: callers append "\name".
    ''' </summary>
    Public Function GetTempFolder() As String
        Return IO.Path.GetTempPath().TrimEnd(IO.Path.DirectorySeparatorChar)
    End Function

    ''' <summary>
    ''' False only on a Windows CE device.
    ''' </summary>
    Public Function isPC() As Boolean
        Return (Environment.OSVersion.Platform <> PlatformID.WinCE)
    End Function

    ''' <summary>
    ''' Writes the whole of sText to sFile, replacing what was there.
    ''' </summary>
    Public Sub WriteCompleteFile(ByVal sFile As String, ByVal sText As String)
        Dim sw As New IO.StreamWriter(sFile, False)
        sw.Write(sText)
        sw.Close()
    End Sub
End Module
