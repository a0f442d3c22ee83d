Imports mp3Split.Jalratia.Multimedia.MP3

''' <summary>
''' The tests check field widths, the 1.1 comment cut and genre names, all on a fresh tag with no
''' file.
''' </summary>
Public Class ID3v1TagTests

    <Fact>
    Public Sub FieldsKeepTheirWidths()
        Dim objTag As New ID3v1Tag
        objTag.Title = New String("t"c, 30)
        objTag.Artist = New String("a"c, 30)
        objTag.Album = New String("b"c, 30)
        objTag.Year = "1999"
        objTag.Comment = New String("c"c, 30)
        ' xUnit's Throws matches the exact type, so each setter must throw a plain Exception for a
        ' value one character too long.
        Assert.Throws(Of Exception)(Sub() objTag.Title = New String("t"c, 31))
        Assert.Throws(Of Exception)(Sub() objTag.Artist = New String("a"c, 31))
        Assert.Throws(Of Exception)(Sub() objTag.Album = New String("b"c, 31))
        Assert.Throws(Of Exception)(Sub() objTag.Year = "19999")
        Assert.Throws(Of Exception)(Sub() objTag.Comment = New String("c"c, 31))
        ' A refused value leaves the previous one in place.
        Assert.Equal(New String("t"c, 30), objTag.Title)
        Assert.Equal("1999", objTag.Year)
    End Sub

    <Fact>
    Public Sub Version11CutsTheCommentTo28()
        Dim objTag As New ID3v1Tag
        objTag.Comment = "123456789012345678901234567890"
        ' Switching to 1.1 cuts a comment already set, not just later ones.
        objTag.TagVersion = ID3v1TagVersionEnum.Version11
        Assert.Equal("1234567890123456789012345678", objTag.Comment)
        Assert.Throws(Of Exception)(Sub() objTag.Comment = New String("c"c, 29))
        objTag.TagVersion = ID3v1TagVersionEnum.Version10
        ' Going back to 1.0 does not bring the cut characters back.
        Assert.Equal(28, objTag.Comment.Length)
    End Sub

    <Fact>
    Public Sub GenresAreNamedFrom0To146()
        Dim objTag As New ID3v1Tag
        Assert.Equal("Blues", objTag.GetGenreString(0))
        Assert.Equal("Rock", objTag.GetGenreString(17))
        Assert.Equal("Synthpop", objTag.GetGenreString(146))
        ' Numbers past 146, up to 255, give an empty name instead of an error.
        Assert.Equal("", objTag.GetGenreString(147))
        Assert.Equal("", objTag.GetGenreString(255))
    End Sub

End Class
