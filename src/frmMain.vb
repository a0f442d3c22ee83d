' Builds the main window for queuing MP3 files and folders to split and for starting the split.
' Paths come from the command line at load, from drag and drop, and from the add-file and
' add-folder dialogs. Every path goes through AddFile, which rejects missing paths, duplicates and
' files without .mp3 in the name. After paths are added or removed, ToggleButtons enables or
' disables Remove and Go by the item count. The Go handler requires a destination folder, or the
' checkbox ticked, before it calls Go.
Imports System.IO

Public Class frmMain
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' A single column with no header text spans the list reached through fMain, 16 pixels
        ' narrower than the list itself.
        Dim NewColumn As New ColumnHeader()

        NewColumn.Text = ""
        NewColumn.Width = fMain.gridFiles.Width - 16

        fMain.gridFiles.Columns.Add(NewColumn)


        cboDuration.Items.Add("1")
        cboDuration.Items.Add("2")
        cboDuration.Items.Add("3")
        cboDuration.Items.Add("4")
        cboDuration.Items.Add("5")
        cboDuration.Items.Add("10")
        cboDuration.Items.Add("15")
        cboDuration.Items.Add("30")
        cboDuration.Items.Add("60")
        ' Index 4 selects "5" as the default duration.
        cboDuration.SelectedIndex = 4

        ' Command-line paths are queued before ToggleButtons runs, so Remove and Go start enabled
        ' when any path was accepted.
        ProcessCommandLine()

        ToggleButtons()


    End Sub

    Private Sub cmdGo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGo.Click
        ' Begin splitting
        If txtDestination.Text = "" And chkDestination.Checked <> True Then
            ' With no destination typed and the checkbox clear, the folder dialog is offered. If
            ' it is cancelled and the box stays empty, nothing is started.
            cmdBrowseDestination_Click(sender, e)
            If txtDestination.Text = "" Then Exit Sub
        End If

        Go()

    End Sub

    Private Sub gridFiles_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles gridFiles.DragEnter

        ' Only file-drop data is accepted; anything else gets the no-drop effect.
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.All

        Else
            e.Effect = DragDropEffects.None
        End If

    End Sub

    Private Sub gridFiles_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles gridFiles.DragDrop

        Try
            Dim strFiles() As String
            Dim x As Integer

            ' Each dropped path goes through AddFile, so drops are checked the same way as dialog
            ' picks. Any exception in this handler is swallowed.
            strFiles = e.Data.GetData(DataFormats.FileDrop, True)

            For x = 0 To strFiles.Length - 1
                AddFile(strFiles(x))
            Next

            Me.Focus()
            Application.DoEvents()

        Catch ex As Exception
            ' Ignore
        End Try

    End Sub

    Private Sub AddFile(ByVal FileName As String)

        Dim x As Integer

        ' Determine if file exists or not (example: you could drag a file or folder)
        Dim FileType As Integer = -1   ' -1 = not found, 0 = directory, 1 = file
        ' FileType doubles as the image index passed to Items.Add below, so a folder shows image 0
        ' and a file shows image 1.
        If System.IO.File.Exists(FileName) Then FileType = 1
        If System.IO.Directory.Exists(FileName) Then FileType = 0
        If FileType = -1 Then
            Beep()
            Exit Sub
        End If

        ' Check for duplicate item
        If fMain.gridFiles.Items.Count > 0 Then
            For x = 0 To fMain.gridFiles.Items.Count - 1
                ' The comparison is exact and case-sensitive against the untrimmed name, so
                ' C:\A.mp3 and c:\a.mp3 are both queued.
                If fMain.gridFiles.Items(x).Text.Trim = FileName Then
                    Beep()
                    Exit Sub
                End If
            Next
        End If

        ' Add file to box
        If System.IO.File.Exists(FileName) Then
            ' Only files must contain ".mp3" in the name, in any case; folders are queued without this check.
            If InStr(1, FileName.Trim, ".mp3", CompareMethod.Text) = 0 Then
                ' InStr returns 0 only when the text is absent; a name like song.mp3.bak still
                ' passes, because the match can fall anywhere in the name.
                Beep()
                Exit Sub
            End If
        End If

        fMain.gridFiles.Items.Add(FileName, FileType)

        Application.DoEvents()

        ToggleButtons()

    End Sub

    Private Sub cmdAddFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddFolder.Click

        Dim objBrowse As New FolderBrowserDialog
        objBrowse.RootFolder = Environment.SpecialFolder.Desktop
        objBrowse.ShowNewFolderButton = False

        objBrowse.ShowDialog()

        ' A cancelled dialog leaves SelectedPath empty, so nothing is added.
        If objBrowse.SelectedPath = "" Then Exit Sub

        AddFile(objBrowse.SelectedPath)


    End Sub

    Private Sub cmdAddFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddFile.Click

        Dim objBrowse As New OpenFileDialog
        Dim x As Integer

        objBrowse.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Desktop)
        objBrowse.Filter = "All MP3s (*.mp3)|*.mp3"
        objBrowse.Multiselect = True
        objBrowse.ShowDialog()

        ' Cancelling returns no names, so the loop never runs.
        If objBrowse.FileNames.Length = 0 Then Exit Sub

        For x = 0 To objBrowse.FileNames.Length - 1

            AddFile(objBrowse.FileNames(x))

        Next

    End Sub

    Private Sub gridFiles_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles gridFiles.KeyUp

        If e.KeyCode = Keys.Delete Then
            ' Delete reuses the Remove button handler, including its beep when nothing is
            ' selected.
            cmdRemove_Click(sender, e)
        End If

    End Sub

    Private Sub cmdRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemove.Click

        If gridFiles.SelectedItems.Count = 0 Then
            Beep()
            Exit Sub
        End If
        Dim x As Integer
        ' Removal runs from the last selected item down, because each Remove shrinks
        ' SelectedItems. Going upward would shift the indexes and run past the end.
        For x = gridFiles.SelectedItems.Count - 1 To 0 Step -1
            gridFiles.SelectedItems(x).Remove()
        Next

        ToggleButtons()
    End Sub

    Private Sub chkDestination_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDestination.CheckedChanged
        ' Ticking the box disables the manual destination. Clearing it with an empty box prompts
        ' for a folder straight away.
        If chkDestination.Checked = True Then
            cmdBrowseDestination.Enabled = False
            txtDestination.Enabled = False
        Else
            cmdBrowseDestination.Enabled = True
            txtDestination.Enabled = True

            If txtDestination.Text = "" Then
                cmdBrowseDestination_Click(sender, e)
            End If

        End If

    End Sub

    Private Sub cmdBrowseDestination_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBrowseDestination.Click
        Dim objBrowse As New FolderBrowserDialog
        objBrowse.RootFolder = Environment.SpecialFolder.Desktop
        objBrowse.Description = "Select or create a folder to save your split MP3s to:"
        objBrowse.ShowNewFolderButton = True
        objBrowse.ShowDialog()

        ' Cancelling keeps the previous destination.
        If objBrowse.SelectedPath = "" Then Exit Sub

        txtDestination.Text = objBrowse.SelectedPath

    End Sub

    Private Sub ToggleButtons()

        If gridFiles.Items.Count = 0 Then
            cmdRemove.Enabled = False
            cmdGo.Enabled = False
        Else
            cmdRemove.Enabled = True
            cmdGo.Enabled = True
        End If

        ' The hint label is only hidden here; it is not shown again when the list empties.
        If gridFiles.Items.Count > 0 Then
            lblMessage.Visible = False
        End If

    End Sub

    Private Sub txtDestination_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDestination.GotFocus
        ' Focus is pushed to the list, so the destination box cannot be typed into; its text comes
        ' from the browse dialog.
        gridFiles.Focus()
    End Sub

    Private Sub mnuVisitWebsite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuVisitWebsite.Click
        Try
            ' Any failure to launch is ignored.
            System.Diagnostics.Process.Start("http://www.softwarehouse.example/free.htm")
        Catch ex As Exception

        End Try
    End Sub

    Public Sub ProcessCommandLine()

        ' Element 0 is the program's own path, so only the later arguments are queued, each
        ' through AddFile.
        If System.Environment.GetCommandLineArgs().Length() = 1 Then
            Exit Sub
        Else
            Dim x As Integer
            For x = 1 To System.Environment.GetCommandLineArgs().Length() - 1
                AddFile(System.Environment.GetCommandLineArgs()(x))
            Next
        End If

    End Sub


End Class
