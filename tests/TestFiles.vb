' Files the tests make: MPEG audio frames (a header and a zeroed body), with an optional prefix.
Module TestFiles

    ' MPEG-1 Layer III, 128 kbit/s, 44100 Hz: 417 bytes a frame.
    Public ReadOnly Mpeg1Layer3At128() As Byte = {&HFF, &HFB, &H90, &H0}

    Public Function NewFolder() As String
        Dim strPath As String = Path.Combine(Path.GetTempPath(), "mp3SplitTests", Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(strPath)
        Return strPath
    End Function

    Public Function WriteFrames(ByVal strPath As String, ByVal bytHeader() As Byte, ByVal intFrameLength As Integer, ByVal intCount As Integer, Optional ByVal bytPrefix() As Byte = Nothing) As String
        Using objFile As New FileStream(strPath, FileMode.Create)
            If bytPrefix IsNot Nothing Then objFile.Write(bytPrefix, 0, bytPrefix.Length)
            Dim bytFrame(intFrameLength - 1) As Byte
            Array.Copy(bytHeader, bytFrame, bytHeader.Length)
            For i As Integer = 1 To intCount
                objFile.Write(bytFrame, 0, intFrameLength)
            Next
        End Using
        Return strPath
    End Function

End Module
