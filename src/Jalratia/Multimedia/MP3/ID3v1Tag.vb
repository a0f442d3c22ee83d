' Holds the fields of an ID3v1 MP3 tag (title, artist, album, year, comment, track, genre number
' and tag version) and enforces that format's fixed field widths whenever a value is assigned
' through a property. Oversized strings make the setters throw rather than truncate; the one
' exception is that switching TagVersion to 1.1 shortens an existing comment to 28 characters.
' Because the comment limit depends on the version in force at that moment, TagVersion should be
' set before Comment. GetGenreString turns a genre number into its name from a fixed table and
' reads no instance state, so callers pass it the Genre value themselves.
Namespace Jalratia.Multimedia.MP3

    Public Class ID3v1Tag

        ''' <summary>
        ''' Starts False and is exposed read-only through TagAvailable, so only code in the same
        ''' assembly can change it through this Friend field.
        ''' </summary>
        Friend m_blnTagAvailable As Boolean = False
        ''' <summary>
        ''' The default of 1.0 lets a new tag take a 30-character comment until the version is
        ''' switched to 1.1.
        ''' </summary>
        Friend m_bytTagVersion As ID3v1TagVersionEnum = ID3v1TagVersionEnum.Version10
        ''' <summary>
        ''' The string fields start empty rather than Nothing, so a fresh instance returns "" from
        ''' every getter and the Length check in the TagVersion setter can run. Being Friend, they
        ''' can be written within the assembly without any of the length checks the properties
        ''' apply.
        ''' </summary>
        Friend m_strArtist As String = ""
        Friend m_strTitle As String = ""
        Friend m_strAlbum As String = ""
        Friend m_strYear As String = ""
        Friend m_strComment As String = ""
        ''' <summary>
        ''' Genre 0 is itself a listed name ("Blues" in GetGenreString), so an untouched tag looks
        ''' the same as one explicitly given genre 0.
        ''' </summary>
        Friend m_bytGenre As Byte = 0
        Friend m_strGenreString As String = ""
        ''' <summary>
        ''' Track 0 is the default, and any Byte value 0 to 255 is accepted later.
        ''' </summary>
        Friend m_bytTrack As Byte = 0

        Public ReadOnly Property TagAvailable() As Boolean
            Get
                Return m_blnTagAvailable
            End Get
        End Property

        Public Property TagVersion() As ID3v1TagVersionEnum
            Get
                Return m_bytTagVersion
            End Get
            Set(ByVal Value As ID3v1TagVersionEnum)
                ' The version is stored first so that the Comment assignment below goes through
                ' the Version11 branch of the Comment setter and passes its 28-character check.
                m_bytTagVersion = Value
                ' Example: a 30-character comment becomes its first 28 characters on a switch to
                ' Version11, and switching back to Version10 does not restore the two that were
                ' dropped. With VB's non-short-circuit And, Comment.Length is read even when the
                ' version test is false.
                If m_bytTagVersion = ID3v1TagVersionEnum.Version11 And Comment.Length > 28 Then
                    Comment = Comment.Substring(0, 28)
                End If
            End Set
        End Property

        Public Property Title() As String
            Get
                Return m_strTitle
            End Get
            Set(ByVal Value As String)
                ' Length counts String characters, not encoded bytes, so the limit is 30
                ' characters. Value must not be Nothing, because Length is read before anything is
                ' stored. On a failed check the previous title stays in place.
                If Value.Length() > 30 Then
                    Throw New Exception("The length of the property 'Title' must be equal or less than 30 bytes.")
                Else
                    m_strTitle = Value
                End If
            End Set
        End Property

        Public Property Artist() As String
            Get
                Return m_strArtist
            End Get
            Set(ByVal Value As String)
                ' Same 30-character rule as Title; an oversize value throws and the old artist is
                ' kept.
                If Value.Length() > 30 Then
                    Throw New Exception("The length of the property 'Artist' must be equal or less than 30 bytes.")
                Else
                    m_strArtist = Value
                End If
            End Set
        End Property

        Public Property Album() As String
            Get
                Return m_strAlbum
            End Get
            Set(ByVal Value As String)
                ' Same 30-character rule as Title and Artist, with the old album kept when it
                ' throws.
                If Value.Length() > 30 Then
                    Throw New Exception("The length of the property 'Album' must be equal or less than 30 bytes.")
                Else
                    m_strAlbum = Value
                End If
            End Set
        End Property

        Public Property Year() As String
            Get
                Return m_strYear
            End Get
            Set(ByVal Value As String)
                ' Only the length is checked, so "", "99" or non-digit text up to 4 characters are
                ' all stored as given.
                If Value.Length() > 4 Then
                    Throw New Exception("The length of the property 'Year' must be equal or less than 4 bytes.")
                Else
                    m_strYear = Value
                End If
            End Set
        End Property

        Public Property Track() As Byte
            Get
                Return m_bytTrack
            End Get
            Set(ByVal Value As Byte)
                ' No range check applies; every Byte value is stored, including 0.
                m_bytTrack = Value
            End Set
        End Property

        Public Property Comment() As String
            Get
                Return m_strComment
            End Get
            Set(ByVal Value As String)
                ' The limit depends on the version in force when this setter runs. Example: under
                ' 1.0 a 30-character comment is stored, while under 1.1 the same text throws. A
                ' version value matching neither case stores nothing and raises no error.
                Select Case m_bytTagVersion
                    Case ID3v1TagVersionEnum.Version10
                        If Value.Length() > 30 Then
                            Throw New Exception("The length of the property 'Comment' must be equal or less than 30 bytes for tag version 1.0.")
                        Else
                            m_strComment = Value
                        End If
                    Case ID3v1TagVersionEnum.Version11
                        ' The 28-character limit follows the ID3v1.1 layout, in which the last two
                        ' bytes of the 30-byte comment area hold a zero separator and the track
                        ' number.
                        If Value.Length() > 28 Then
                            Throw New Exception("The length of the property 'Comment' must be equal or less than 28 bytes for tag version 1.1.")
                        Else
                            m_strComment = Value
                        End If
                End Select
            End Set
        End Property

        ''' <summary>
        ''' This has no range check. A value above 146 is stored, and GetGenreString gives it no name.
        ''' </summary>
        Public Property Genre() As Byte
            Get
                Return m_bytGenre
            End Get
            Set(ByVal Value As Byte)
                m_bytGenre = Value
            End Set
        End Property

        ''' <summary>
        ''' The lookup uses the bytGenre argument, not the Genre field, so pass Genre to get the
        ''' current tag's name. The table is rebuilt on every call.
        ''' </summary>
        Public Function GetGenreString(ByVal bytGenre As Byte) As String
            ' A VB array declared with upper bound 146 has 147 elements, indices 0 to 146, and
            ' UBound below returns 146.
            Dim strGenreStrings(146) As String
            strGenreStrings(0) = "Blues"
            strGenreStrings(1) = "Classic Rock"
            strGenreStrings(2) = "Country"
            strGenreStrings(3) = "Dance"
            strGenreStrings(4) = "Disco"
            strGenreStrings(5) = "Funk"
            strGenreStrings(6) = "Grunge"
            strGenreStrings(7) = "Hip - Hop"
            strGenreStrings(8) = "Jazz"
            strGenreStrings(9) = "Metal"
            strGenreStrings(10) = "New Age"
            strGenreStrings(11) = "Oldies"
            strGenreStrings(12) = "Other"
            strGenreStrings(13) = "Pop"
            strGenreStrings(14) = "R&B"
            strGenreStrings(15) = "Rap"
            strGenreStrings(16) = "Reggae"
            strGenreStrings(17) = "Rock"
            strGenreStrings(18) = "Techno"
            strGenreStrings(19) = "Industrial"
            strGenreStrings(20) = "Alternative"
            strGenreStrings(21) = "Ska"
            strGenreStrings(22) = "Death Metal"
            strGenreStrings(23) = "Pranks"
            strGenreStrings(24) = "Soundtrack"
            strGenreStrings(25) = "Euro -Techno"
            strGenreStrings(26) = "Ambient"
            strGenreStrings(27) = "Trip -Hop"
            strGenreStrings(28) = "Vocal"
            strGenreStrings(29) = "Jazz Funk"
            strGenreStrings(30) = "Fusion"
            strGenreStrings(31) = "Trance"
            strGenreStrings(32) = "Classical"
            strGenreStrings(33) = "Instrumental"
            strGenreStrings(34) = "Acid"
            strGenreStrings(35) = "House"
            strGenreStrings(36) = "Game"
            strGenreStrings(37) = "Sound Clip"
            strGenreStrings(38) = "Gospel"
            strGenreStrings(39) = "Noise"
            strGenreStrings(40) = "AlternRock"
            strGenreStrings(41) = "Bass"
            strGenreStrings(42) = "Soul"
            strGenreStrings(43) = "Punk"
            strGenreStrings(44) = "Space"
            strGenreStrings(45) = "Meditative"
            strGenreStrings(46) = "Instrumental Pop"
            strGenreStrings(47) = "Instrumental Rock"
            strGenreStrings(48) = "Ethnic"
            strGenreStrings(49) = "Gothic"
            strGenreStrings(50) = "Darkwave"
            strGenreStrings(51) = "Techno -Industrial"
            strGenreStrings(52) = "Electronic"
            strGenreStrings(53) = "Pop -Folk"
            strGenreStrings(54) = "Eurodance"
            strGenreStrings(55) = "Dream"
            strGenreStrings(56) = "Southern Rock"
            strGenreStrings(57) = "Comedy"
            strGenreStrings(58) = "Cult"
            strGenreStrings(59) = "Gangsta"
            strGenreStrings(60) = "Top 40"
            strGenreStrings(61) = "Christian Rap"
            strGenreStrings(62) = "Pop/Funk"
            strGenreStrings(63) = "Jungle"
            strGenreStrings(64) = "Native American"
            strGenreStrings(65) = "Cabaret"
            strGenreStrings(66) = "New Wave"
            strGenreStrings(67) = "Psychadelic"
            strGenreStrings(68) = "Rave"
            strGenreStrings(69) = "Showtunes"
            strGenreStrings(70) = "Trailer"
            strGenreStrings(71) = "Lo - Fi"
            strGenreStrings(72) = "Tribal"
            strGenreStrings(73) = "Acid Punk"
            strGenreStrings(74) = "Acid Jazz"
            strGenreStrings(75) = "Polka"
            strGenreStrings(76) = "Retro"
            strGenreStrings(77) = "Musical"
            strGenreStrings(78) = "Rock & Roll"
            strGenreStrings(79) = "Hard Rock"
            strGenreStrings(80) = "Folk"
            strGenreStrings(81) = "Folk/Rock"
            strGenreStrings(82) = "National Folk"
            strGenreStrings(83) = "Swing"
            strGenreStrings(84) = "Bebob"
            strGenreStrings(85) = "Latin"
            strGenreStrings(86) = "Revival"
            strGenreStrings(87) = "Celtic"
            strGenreStrings(88) = "Bluegrass"
            strGenreStrings(89) = "Avantgarde"
            strGenreStrings(90) = "Gothic Rock"
            strGenreStrings(91) = "Progressive Rock"
            strGenreStrings(92) = "Psychedelic Rock"
            strGenreStrings(93) = "Symphonic Rock"
            strGenreStrings(94) = "Slow Rock"
            strGenreStrings(95) = "Big Band"
            strGenreStrings(96) = "Chorus"
            strGenreStrings(97) = "Easy Listening"
            strGenreStrings(98) = "Acoustic"
            strGenreStrings(99) = "Humour"
            strGenreStrings(100) = "Speech"
            strGenreStrings(101) = "Chanson"
            strGenreStrings(102) = "Opera"
            strGenreStrings(103) = "Chamber Music"
            strGenreStrings(104) = "Sonata"
            strGenreStrings(105) = "Symphony"
            strGenreStrings(106) = "Booty Bass"
            strGenreStrings(107) = "Primus"
            strGenreStrings(108) = "Porn Groove"
            strGenreStrings(109) = "Satire"
            strGenreStrings(110) = "Slow Jam"
            strGenreStrings(111) = "Club"
            strGenreStrings(112) = "Tango"
            strGenreStrings(113) = "Samba"
            strGenreStrings(114) = "Folklore"
            strGenreStrings(115) = "Ballad"
            strGenreStrings(116) = "Power Ballad"
            strGenreStrings(117) = "Rhythmic Soul"
            strGenreStrings(118) = "Freestyle"
            strGenreStrings(119) = "Duet"
            strGenreStrings(120) = "Punk Rock"
            strGenreStrings(121) = "Drum Solo"
            strGenreStrings(122) = "A Cappella"
            strGenreStrings(123) = "Euro - House"
            strGenreStrings(124) = "Dance Hall"
            strGenreStrings(125) = "Goa"
            strGenreStrings(126) = "Drum & Bass"
            strGenreStrings(127) = "Club - House"
            strGenreStrings(128) = "Hardcore"
            strGenreStrings(129) = "Terror"
            strGenreStrings(130) = "Indie"
            strGenreStrings(131) = "BritPop"
            strGenreStrings(132) = "Negerpunk"
            strGenreStrings(133) = "Polsk Punk"
            strGenreStrings(134) = "Beat"
            strGenreStrings(135) = "Christian Gangsta Rap"
            strGenreStrings(136) = "Heavy Metal"
            strGenreStrings(137) = "Black Metal"
            strGenreStrings(138) = "Crossover"
            strGenreStrings(139) = "Contemporary Christian"
            strGenreStrings(140) = "Christian Rock"
            strGenreStrings(141) = "Merengue"
            strGenreStrings(142) = "Salsa"
            strGenreStrings(143) = "Thrash Metal"
            strGenreStrings(144) = "Anime"
            strGenreStrings(145) = "JPop"
            strGenreStrings(146) = "Synthpop"

            ' A byte above 146 (255 is the usual "no genre") has no name.
            If bytGenre > UBound(strGenreStrings) Then Return ""
            ' A Byte cannot be negative, so the upper-bound test above is the only guard the index
            ' needs. Example: 17 returns "Rock" and 146 returns "Synthpop".
            Return strGenreStrings(bytGenre)
        End Function

    End Class

End Namespace
