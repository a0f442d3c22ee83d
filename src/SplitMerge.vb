''' <summary>
''' Cuts a file into pieces of ChunkSize bytes, named after it with their number from 1
''' (song.mp3 gives song_1.mp3, song_2.mp3, ...), in OutputPath.
''' </summary>
Public Class SplitMerge

    Public ChunkSize As Integer
    Public FileName As String
    Public OutputPath As String
    Public DeleteFileAfterSplit As Boolean

    ''' <summary>
    ''' Raised after each piece with that piece's share of the file in percent.
    ''' </summary>
    Public Event UpdateProgress(ByVal Progress As Double)

    Public Sub SplitFile()

        Dim strBase As String = IO.Path.Combine(OutputPath, IO.Path.GetFileNameWithoutExtension(FileName))
        Dim strExtension As String = IO.Path.GetExtension(FileName)
        Dim intPiece As Integer = 0

        Using objSource As New IO.FileStream(FileName, IO.FileMode.Open, IO.FileAccess.Read)
            Dim lngTotal As Long = objSource.Length
            Dim bytBuffer(CInt(Math.Min(ChunkSize, lngTotal)) - 1) As Byte
            Do While objSource.Position < lngTotal
                Dim intRead As Integer = objSource.Read(bytBuffer, 0, bytBuffer.Length)
                intPiece = intPiece + 1
                Using objPiece As New IO.FileStream(strBase & "_" & intPiece & strExtension, IO.FileMode.Create)
                    objPiece.Write(bytBuffer, 0, intRead)
                End Using
                RaiseEvent UpdateProgress(intRead * 100 / lngTotal)
            Loop
        End Using

        If DeleteFileAfterSplit Then IO.File.Delete(FileName)

    End Sub

End Class
