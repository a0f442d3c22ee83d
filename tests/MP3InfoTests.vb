Imports mp3Split.Jalratia.Multimedia.MP3

Public Class MP3InfoTests

    <Fact>
    Public Sub Mpeg1Layer3IsReadPastAnID3v2Tag()
        ' The tag's body holds what looks like a 64 kbit/s header; only the frames after it count.
        Dim bytTag() As Byte = {&H49, &H44, &H33, 3, 0, 0, 0, 0, 0, 4, &HFF, &HFB, &H50, 0}
        Dim strFile As String = WriteFrames(Path.Combine(NewFolder(), "a.mp3"), Mpeg1Layer3At128, 417, 100, bytTag)
        Dim objInfo As New MP3Info
        objInfo.Filename = strFile
        Assert.Equal(128, objInfo.Bitrate)
        Assert.Equal(41714L, objInfo.Filesize)
        Assert.Equal(41714 * 8 / 128000, objInfo.Length, 6)
    End Sub

    <Fact>
    Public Sub Mpeg2Layer3At64IsRead()
        ' MPEG-2 Layer III, 64 kbit/s, 22050 Hz: 208 bytes a frame.
        Dim strFile As String = WriteFrames(Path.Combine(NewFolder(), "b.mp3"), {&HFF, &HF3, &H80, &H0}, 208, 50)
        Dim objInfo As New MP3Info
        objInfo.Filename = strFile
        Assert.Equal(64, objInfo.Bitrate)
        Assert.Equal(1.3, objInfo.Length, 6)
    End Sub

    <Fact>
    Public Sub AFileWithoutFramesHasNoBitrate()
        Dim strFolder As String = NewFolder()
        Dim objInfo As New MP3Info
        File.WriteAllText(Path.Combine(strFolder, "text.mp3"), "just some text, renamed")
        objInfo.Filename = Path.Combine(strFolder, "text.mp3")
        Assert.Equal(0, objInfo.Bitrate)
        ' A header with the bad bitrate index 15 is no frame either.
        WriteFrames(Path.Combine(strFolder, "bad.mp3"), {&HFF, &HFB, &HF0, &H0}, 417, 3)
        objInfo.Filename = Path.Combine(strFolder, "bad.mp3")
        Assert.Equal(0, objInfo.Bitrate)
        File.WriteAllBytes(Path.Combine(strFolder, "empty.mp3"), New Byte() {})
        objInfo.Filename = Path.Combine(strFolder, "empty.mp3")
        Assert.Equal(0, objInfo.Bitrate)
        Assert.Equal(0L, objInfo.Filesize)
    End Sub

End Class
