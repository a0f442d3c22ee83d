' Splits each MP3 file named in the main form's list, either given directly or found under a
' listed folder, into pieces of a chosen number of minutes. Go first runs BuildFileList on every
' grid entry just to count the files. It then rebuilds each entry's list and calls Split on each
' file, which configures SplitMerge. SplitMerge's UpdateProgress events advance the file bar.
' Files and FileCount hold only the current entry's files, and CancelFlag is set by the progress
' window.
Imports mp3Split.Jalratia.Multimedia.MP3

Module modMp3Split

    Public fMain As New frmMain
    Public fProgress As New frmProgress
    Public BaseDir As String
    Public CancelFlag As Boolean
    Public IsDir As Boolean

    Public mp3 As New MP3Info

    ''' <summary>
    ''' WithEvents lets the Handles clause below receive this object's UpdateProgress events.
    ''' </summary>
    Private WithEvents FileSplitMerge As New SplitMerge

    Sub Main()

        Application.DoEvents()
        Application.Run(fMain)

    End Sub


    ''' <summary>
    ''' Resets FileCount to -1, so Files describes only this entry. A file path gives one element
    ''' and sets BaseDir to its folder, so "C:\music\a.mp3" gives BaseDir "C:\music". Any other path
    ''' is searched recursively and becomes BaseDir itself.
    ''' </summary>
    Private Sub BuildFileList(ByVal Path As String)


        FileCount = -1

        If System.IO.File.Exists(Path) Then
            IsDir = False
            FileCount = FileCount + 1
            ReDim Preserve Files(FileCount)
            Files(FileCount) = Path
            Dim p As Integer = InStrRev(Path, "\")
            If p > 0 Then
                BaseDir = Left(Path, p - 1)
            End If

        Else
            RecFileSearch(Path)
            BaseDir = Path
            IsDir = True
        End If

    End Sub

    ''' <summary>
    ''' Appends this folder's files before descending into each subfolder, which gives depth-first
    ''' order. An error is caught at the level where it occurs, so sibling folders are still
    ''' searched.
    ''' </summary>
    Private Sub RecFileSearch(ByVal dir As String)

        Try

            Dim di As New IO.DirectoryInfo(dir)
            ' The extension is matched in any case; Mono's "*.mp3" pattern would miss SONG.MP3.
            Dim aryFi As IO.FileInfo() = Array.FindAll(di.GetFiles(), Function(fi) String.Compare(fi.Extension, ".mp3", True) = 0)

            Dim intI As Integer
            For intI = 0 To aryFi.Length - 1
                FileCount = FileCount + 1
                ReDim Preserve Files(FileCount)
                Files(FileCount) = aryFi(intI).FullName
                Application.DoEvents()

            Next

            Dim aryDi As IO.DirectoryInfo() = di.GetDirectories


            If aryDi.Length > 0 Then


                Dim i As Integer
                For i = 0 To aryDi.Length - 1

                    RecFileSearch(aryDi(i).FullName)

                Next

            End If

        Catch exIO As System.IO.FileNotFoundException
            ' file does not exist

        Catch ex As Exception
            MsgBox("There was an error:" + ex.ToString)

        End Try
    End Sub

    ''' <summary>
    ''' Progress is an increment added to the running total. Value is written only while the total
    ''' is below Maximum, because a ProgressBar throws if Value exceeds Maximum.
    ''' </summary>
    Private Sub FileSplitMerge_UpdateProgress(ByVal Progress As Double) Handles FileSplitMerge.UpdateProgress
        _Progress = _Progress + Progress
        If (_Progress < fProgress.ProgressFile.Maximum) Then fProgress.ProgressFile.Value = CInt(_Progress)
        ' Pumps messages so the bars repaint and a Cancel click can set CancelFlag.
        Application.DoEvents()
    End Sub

    Private _Progress As Double
    Private Sub Split(ByVal Filename As String)

        fProgress.ProgressFile.Value = 0
        _Progress = 0

        Dim p As Integer = InStrRev(Filename, IO.Path.DirectorySeparatorChar)
        Dim outputPath As String = fMain.txtDestination.Text

        ' Pieces go beside the source file when the check box is ticked, else to the destination.
        If p > 0 And fMain.chkDestination.Checked Then
            outputPath = Left(Filename, p - 1)
        End If

        mp3.Filename = Filename
        ' A zero bitrate skips only this file, and the batch goes on with the next one.
        If mp3.Bitrate = 0 Then
            MsgBox("Unable to get mp3 bitrate, can't split " & Filename & ".  Watch for future updates", , "Error")
            Exit Sub
        End If

        ' For example, Filesize 4,800,000 and Length 300 give 16,000, and a duration of 5 then
        ' gives 16,000 × 300 = 4,800,000 bytes per chunk.
        Dim bytesPerSecond As Int32 = mp3.Filesize / mp3.Length
        Dim bytesPerChunk As Int32 = bytesPerSecond * (60 * Val(fMain.cboDuration.Text))

        'Set FileSPlitMerge Parameters
        FileSplitMerge.ChunkSize = bytesPerChunk
        FileSplitMerge.FileName = Filename
        FileSplitMerge.OutputPath = outputPath
        FileSplitMerge.DeleteFileAfterSplit = False ' Optional

        FileSplitMerge.SplitFile()


    End Sub

    Public Sub Go()

        Dim ii As Integer
        Dim iii As Integer

        ' Val returns 0 for non-numeric text, so such input is rejected along with values outside
        ' 1 to 300.
        If Val(fMain.cboDuration.Text) < 1 Or Val(fMain.cboDuration.Text) > 300 Then
            fMain.cboDuration.Focus()
            Beep()
            Exit Sub
        End If

        If fMain.gridFiles.Items.Count = 0 Then Exit Sub

        fProgress.Show()
        fProgress.Text = "Splitting in Progress"
        fProgress.TopMost = True
        fProgress.cmdCancel.Enabled = True
        fProgress.cmdOK.Enabled = False
        fProgress.lblQueue.Text = ""
        fProgress.lblFilename.Text = ""
        CancelFlag = False

        'Init the progress bar
        fProgress.ProgressBatch.Value = 1
        fProgress.ProgressBatch.Minimum = 0

        'first total all the files by looping through the ListView
        Dim BatchCount As Integer = 1
        Dim iTotalFiles As Integer = 0

        Dim i As Integer
        Dim RegFolders() As String 'array that will hold all the top-level folders

        ' This pass only counts files. For example, one file plus a folder holding three MP3s
        ' gives iTotalFiles 4.
        For i = 0 To fMain.gridFiles.Items.Count - 1
            BuildFileList(fMain.gridFiles.Items(i).Text.Trim)
            iTotalFiles = iTotalFiles + FileCount + 1

        Next
        fProgress.ProgressBatch.Maximum = iTotalFiles

        'now load regular files into array
        ReDim RegFolders(fMain.gridFiles.Items.Count - 1)
        For i = 0 To fMain.gridFiles.Items.Count - 1
            RegFolders(i) = fMain.gridFiles.Items(i).Text.Trim
        Next

        'split and remove
        For i = 0 To RegFolders.Length - 1

            BuildFileList(RegFolders(i))
            ' An entry that yields no files is skipped and stays in the grid.
            If FileCount > -1 Then

                For ii = 0 To FileCount

                    fProgress.ProgressBatch.Value = BatchCount
                    fProgress.lblQueue.Text = "File " & BatchCount & " of " & iTotalFiles
                    fProgress.lblFilename.Text = IO.Path.GetFileName(Files(ii))


                    'split here
                    Split(Files(ii))

                    ' The flag is checked only after Split returns, so the file being split
                    ' finishes first. Exit For leaves ii at that file's index.
                    If CancelFlag Then
                        Beep()
                        Exit For
                    End If

                    BatchCount = BatchCount + 1

                Next

                ' A cancelled entry with files left to split stays in the grid.
                If CancelFlag And ii < FileCount Then Exit For

                'next remove reg folder from UI
                For iii = 0 To fMain.gridFiles.Items.Count - 1
                    ' Only the first item whose text matches exactly is removed.
                    If (fMain.gridFiles.Items(iii).Text = RegFolders(i)) Then
                        fMain.gridFiles.Items(iii).Remove()
                        Exit For
                    End If
                Next

                Application.DoEvents()
                ' A cancel that lands on an entry's last file still removes that entry before the
                ' batch stops.
                If CancelFlag Then Exit For

            End If
        Next


        If CancelFlag Then
            fProgress.Text = "Splitting Aborted"
        Else
            fProgress.Text = "Splitting Complete"
            fProgress.ProgressBatch.Value = fProgress.ProgressBatch.Maximum
            fProgress.ProgressFile.Value = fProgress.ProgressFile.Maximum

        End If
        ' Cancel and OK are swapped so that OK can now hide the window.
        fProgress.cmdCancel.Enabled = False
        fProgress.cmdOK.Enabled = True


    End Sub

    ''' <summary>
    ''' FileCount is the index of the last valid element of Files, with -1 meaning none. Any
    ''' elements past it are ignored.
    ''' </summary>
    Private Files() As String
    Private FileCount As Integer

End Module
