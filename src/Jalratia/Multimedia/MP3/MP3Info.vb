Namespace Jalratia.Multimedia.MP3

    ''' <summary>
    ''' This class reads the size of an MP3 file and the bitrate of its first MPEG audio frame, and
    ''' works out the playing time from the two.
    ''' </summary>
    Public Class MP3Info

        Private m_strFilename As String = ""
        Private m_lngFilesize As Long = 0
        Private m_intBitrate As Integer = 0

        ' kbit/s by bitrate index 1 to 14: MPEG-1 layers I, II, III, then MPEG-2 and 2.5 layer I,
        ' and MPEG-2 and 2.5 layers II and III.
        Private Shared ReadOnly m_intBitrates()() As Integer = {
            New Integer() {32, 64, 96, 128, 160, 192, 224, 256, 288, 320, 352, 384, 416, 448},
            New Integer() {32, 48, 56, 64, 80, 96, 112, 128, 160, 192, 224, 256, 320, 384},
            New Integer() {32, 40, 48, 56, 64, 80, 96, 112, 128, 160, 192, 224, 256, 320},
            New Integer() {32, 48, 56, 64, 80, 96, 112, 128, 144, 160, 176, 192, 224, 256},
            New Integer() {8, 16, 24, 32, 40, 48, 56, 64, 80, 96, 112, 128, 144, 160}}

        ''' <summary>
        ''' Setting the name reads the file at once.
        ''' </summary>
        Public Property Filename() As String
            Get
                Return m_strFilename
            End Get
            Set(ByVal Value As String)
                m_strFilename = Value
                m_intBitrate = 0

                Using objFile As New System.IO.FileStream(Value, System.IO.FileMode.Open, System.IO.FileAccess.Read)
                    m_lngFilesize = objFile.Length

                    ' An ID3v2 tag at the start holds its size in 4 bytes of 7 bits each, after a
                    ' 10 byte header, and is followed by a 10 byte footer when flag bit 4 is set.
                    Dim bytTag(9) As Byte
                    If objFile.Read(bytTag, 0, 10) = 10 AndAlso bytTag(0) = &H49 AndAlso bytTag(1) = &H44 AndAlso bytTag(2) = &H33 Then
                        objFile.Position = 10 + (CInt(bytTag(6) And &H7F) << 21) + (CInt(bytTag(7) And &H7F) << 14) + (CInt(bytTag(8) And &H7F) << 7) + (bytTag(9) And &H7F)
                        If (bytTag(5) And &H10) <> 0 Then objFile.Position = objFile.Position + 10
                    Else
                        objFile.Position = 0
                    End If

                    ' A frame header: 11 sync bits, version (0 = 2.5, 1 reserved, 2 = 2, 3 = 1), layer
                    ' (1 = III, 2 = II, 3 = I, 0 reserved), protection bit, then bitrate index (0 free
                    ' and 15 bad) and sample rate index (3 reserved). The last 4 bytes read are kept.
                    Dim bytData(3) As Byte
                    Dim intCount As Integer = 0
                    Dim intByte As Integer = objFile.ReadByte()
                    Do While intByte >= 0
                        Array.Copy(bytData, 1, bytData, 0, 3)
                        bytData(3) = CByte(intByte)
                        intCount = intCount + 1
                        Dim intVersion As Integer = (bytData(1) >> 3) And 3
                        Dim intLayer As Integer = (bytData(1) >> 1) And 3
                        Dim intIndex As Integer = bytData(2) >> 4
                        If intCount >= 4 AndAlso bytData(0) = &HFF AndAlso (bytData(1) And &HE0) = &HE0 AndAlso intVersion <> 1 AndAlso intLayer <> 0 _
                            AndAlso intIndex > 0 AndAlso intIndex < 15 AndAlso ((bytData(2) >> 2) And 3) <> 3 Then
                            If intVersion = 3 Then
                                m_intBitrate = m_intBitrates(3 - intLayer)(intIndex - 1)
                            Else
                                m_intBitrate = m_intBitrates(If(intLayer = 3, 3, 4))(intIndex - 1)
                            End If
                            Exit Do
                        End If
                        intByte = objFile.ReadByte()
                    Loop
                End Using
            End Set
        End Property

        ''' <summary>
        ''' The size of the file in bytes.
        ''' </summary>
        Public ReadOnly Property Filesize() As Long
            Get
                Return m_lngFilesize
            End Get
        End Property

        ''' <summary>
        ''' In kbit/s; 0 when no MPEG audio frame header was found.
        ''' </summary>
        Public ReadOnly Property Bitrate() As Integer
            Get
                Return m_intBitrate
            End Get
        End Property

        ''' <summary>
        ''' The playing time in seconds, with its fraction, so that it is never 0 for a file that
        ''' has a bitrate; 0 when it has none.
        ''' </summary>
        Public ReadOnly Property Length() As Double
            Get
                If m_intBitrate = 0 Then Return 0
                Return m_lngFilesize * 8 / (m_intBitrate * 1000)
            End Get
        End Property

    End Class

End Namespace
