Namespace Jalratia.Multimedia.MP3

    ''' <summary>
    ''' Setting Version11 on a tag cuts its comment to 28 characters.
    ''' </summary>
    Public Enum ID3v1TagVersionEnum As Byte
        Version10
        Version11
    End Enum

End Namespace
