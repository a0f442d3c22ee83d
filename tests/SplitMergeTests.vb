''' <summary>
''' Checks SplitFile on plain byte files: the pieces must join back to the source byte for byte, be
''' numbered from 1 in OutputPath, sum their progress events to 100, and remove the source only when
''' asked. A chunk larger than the file must still give one piece of the file's length.
''' </summary>
Public Class SplitMergeTests

    <Fact>
    Public Sub PiecesHoldEveryByteAndProgressAddsUpTo100()
        Dim strFolder As String = NewFolder()
        Dim strOut As String = NewFolder()
        Dim bytSource(2499) As Byte
        ' A fixed seed keeps the random source the same on every run.
        Call New Random(7).NextBytes(bytSource)
        File.WriteAllBytes(Path.Combine(strFolder, "song.mp3"), bytSource)

        Dim objSplit As New SplitMerge
        Dim dblTotal As Double = 0
        AddHandler objSplit.UpdateProgress, Sub(dblProgress) dblTotal = dblTotal + dblProgress
        objSplit.ChunkSize = 1000
        objSplit.FileName = Path.Combine(strFolder, "song.mp3")
        objSplit.OutputPath = strOut
        objSplit.DeleteFileAfterSplit = True
        objSplit.SplitFile()

        Assert.Equal({"song_1.mp3", "song_2.mp3", "song_3.mp3"}, Directory.GetFiles(strOut).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f))
        ' 2500 bytes in chunks of 1000 give 1000, 1000 and 500, so progress is 40 + 40 + 20.
        Assert.Equal(500L, New FileInfo(Path.Combine(strOut, "song_3.mp3")).Length)
        Dim bytJoined() As Byte = Enumerable.Range(1, 3).SelectMany(Function(n) File.ReadAllBytes(Path.Combine(strOut, "song_" & n & ".mp3"))).ToArray()
        Assert.Equal(bytSource, bytJoined)
        Assert.Equal(100.0, dblTotal, 6)
        Assert.False(File.Exists(Path.Combine(strFolder, "song.mp3")))
    End Sub

    <Fact>
    Public Sub AFileSmallerThanAChunkGivesOnePiece()
        Dim strFolder As String = NewFolder()
        File.WriteAllBytes(Path.Combine(strFolder, "short.mp3"), {1, 2, 3})
        Dim objSplit As New SplitMerge
        ' The buffer is sized as the smaller of chunk and file, here 3 bytes, not
        ' Integer.MaxValue.
        objSplit.ChunkSize = Integer.MaxValue
        objSplit.FileName = Path.Combine(strFolder, "short.mp3")
        objSplit.OutputPath = strFolder
        objSplit.SplitFile()
        Assert.Equal({1, 2, 3}, File.ReadAllBytes(Path.Combine(strFolder, "short_1.mp3")).Select(Function(b) CInt(b)))
        ' DeleteFileAfterSplit was left False, so the source stays.
        Assert.True(File.Exists(Path.Combine(strFolder, "short.mp3")))
    End Sub

End Class
