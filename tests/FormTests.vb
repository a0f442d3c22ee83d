Imports System.Reflection
Imports System.Threading

' The program's own windows, fMain and fProgress, as Sub Main joins them: Main runs on a thread of
' its own and each test acts on the windows through it. They are shared, so these tests run one at
' a time (see the assembly attribute below).
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Each test builds a new instance, so the constructor below resets the shared windows before every
''' test. The files dropped come from TestFiles, and parts are checked by byte counts worked out
''' from the frame size.
''' </summary>
Public Class FormTests

    ' 2400 frames at 128 kbit/s: 1,000,800 bytes, or 62.55 seconds.
    Private Const FileSize As Integer = 2400 * 417
    ''' <summary>
    ''' At 128 kbit/s a second is 16000 bytes, so a one minute part holds 960,000 bytes and the
    ''' 1,000,800 byte test file splits into 960,000 and 40,800.
    ''' </summary>
    Private Const MinuteSize As Integer = 16000 * 60

    ' Minutes per part as the window first showed them.
    Private Shared ReadOnly MinutesAtStart As String = StartProgram()

    ''' <summary>
    ''' This runs as the shared field's initializer, before any constructor sets the minutes to 1,
    ''' so it captures what the window chose on its own.
    ''' </summary>
    Private Shared Function StartProgram() As String
        Dim objLoaded As New ManualResetEvent(False)
        Dim objThread As New Thread(Sub()
                                        ' The Load handler is attached before Main runs, so the
                                        ' signal cannot fire unheard.
                                        AddHandler fMain.Load, Sub() objLoaded.Set()
                                        Main()
                                    End Sub)
        ' As a background thread it does not keep the test process alive after the last test.
        objThread.IsBackground = True
        objThread.Start()
        ' This waits until the window has loaded, so Invoke below has a window thread to run on.
        objLoaded.WaitOne()
        Return fMain.Invoke(New Func(Of String)(Function() fMain.cboDuration.Text))
    End Function

    ''' <summary>
    ''' Invoke runs the action on the window's thread and waits for it, so a failed assert inside is
    ''' rethrown here and fails the test.
    ''' </summary>
    Private Shared Sub OnMain(ByVal objAction As Action)
        fMain.Invoke(objAction)
    End Sub

    Public Sub New()
        OnMain(Sub()
            fMain.gridFiles.Items.Clear()
            ' Each test gets its own empty destination, so exact file counts there hold.
            fMain.txtDestination.Text = NewFolder()
            fMain.chkDestination.Checked = False
            ' With one minute parts, every test mp3 splits into exactly two parts.
            fMain.cboDuration.Text = "1"
        End Sub)
    End Sub

    Private Shared Function NewMp3(ByVal strFolder As String, ByVal strName As String) As String
        ' This writes 2400 frames of 417 bytes, matching FileSize.
        Return WriteFrames(Path.Combine(strFolder, strName), Mpeg1Layer3At128, 417, 2400)
    End Function

    ''' <summary>
    ''' The grid's protected OnDragDrop is called through reflection, which raises its DragDrop
    ''' event as a real drop would, with no mouse needed.
    ''' </summary>
    Private Shared Sub Drop(ByVal ParamArray strPaths() As String)
        Dim objData As New DataObject(DataFormats.FileDrop, strPaths)
        Dim objArgs As New DragEventArgs(objData, 0, 0, 0, DragDropEffects.All, DragDropEffects.All)
        GetType(Control).GetMethod("OnDragDrop", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(fMain.gridFiles, {objArgs})
    End Sub

    Private Shared Function Queue() As String()
        ' Entries come back in queue order as their texts, which the tests compare with full
        ' paths.
        Return fMain.gridFiles.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text).ToArray()
    End Function

    <Fact>
    Public Sub StartOffersTheMinutesWith5Chosen()
        OnMain(Sub()
            Assert.Equal({"1", "2", "3", "4", "5", "10", "15", "30", "60"}, fMain.cboDuration.Items.Cast(Of String)())
            ' The constructor has already set "1" by now; only the value captured at start shows
            ' the window's own choice.
            Assert.Equal("5", MinutesAtStart)
        End Sub)
    End Sub

    <Fact>
    Public Sub DropQueuesOnlyExistingNewMp3sInAnyCaseAndFolders()
        OnMain(Sub()
            Dim strFolder As String = NewFolder()
            Dim strSong As String = NewMp3(strFolder, "song.mp3")
            Dim strUpper As String = NewMp3(strFolder, "LOUD.MP3")
            File.WriteAllText(Path.Combine(strFolder, "notes.txt"), "x")
            ' The second drop of song.mp3, the text file and the missing file are expected to be
            ' left out, while the folder and the upper case name are kept.
            Drop(strSong, strFolder, Path.Combine(strFolder, "notes.txt"), Path.Combine(strFolder, "missing.mp3"), strSong, strUpper)

            Assert.Equal({strSong, strFolder, strUpper}, Queue())
            Assert.True(fMain.cmdGo.Enabled)
            Assert.True(fMain.cmdRemove.Enabled)
            Assert.False(fMain.lblMessage.Visible)
        End Sub)
    End Sub

    <Fact>
    Public Sub RemoveTakesTheSelectedEntries()
        OnMain(Sub()
            Dim strFolder As String = NewFolder()
            Drop(NewMp3(strFolder, "a.mp3"), NewMp3(strFolder, "b.mp3"))

            ' With nothing selected, Remove leaves both entries.
            fMain.cmdRemove.PerformClick()
            Assert.Equal(2, Queue().Length)
            fMain.gridFiles.Items(0).Selected = True
            fMain.cmdRemove.PerformClick()
            Assert.Equal({Path.Combine(strFolder, "b.mp3")}, Queue())
            fMain.gridFiles.Items(0).Selected = True
            fMain.cmdRemove.PerformClick()
            ' Emptying the queue turns Remove and Go off again.
            Assert.False(fMain.cmdRemove.Enabled)
            Assert.False(fMain.cmdGo.Enabled)
        End Sub)
    End Sub

    <Fact>
    Public Sub SameFoldersBoxDisablesTheDestination()
        OnMain(Sub()
            fMain.chkDestination.Checked = True
            Assert.False(fMain.txtDestination.Enabled)
            Assert.False(fMain.cmdBrowseDestination.Enabled)
            fMain.chkDestination.Checked = False
            Assert.True(fMain.txtDestination.Enabled)
            Assert.True(fMain.cmdBrowseDestination.Enabled)
        End Sub)
    End Sub

    <Fact>
    Public Sub SplitWritesThePartsToTheDestinationOrBesideTheSources()
        OnMain(Sub()
            Dim strFolder As String = NewFolder()
            Dim strAlbum As String = Path.Combine(strFolder, "album")
            Directory.CreateDirectory(Path.Combine(strAlbum, "cd2"))
            Dim strSong As String = NewMp3(strFolder, "song.mp3")
            NewMp3(strAlbum, "one.mp3")
            NewMp3(strAlbum, "LOUD.MP3")
            NewMp3(Path.Combine(strAlbum, "cd2"), "two.mp3")
            Dim strOut As String = fMain.txtDestination.Text
            ' The folder's own files and those in its cd2 subfolder are all split; two.mp3 comes
            ' last, as the filename label shows.
            Drop(strSong, strAlbum)

            fMain.cmdGo.PerformClick()

            Assert.Equal("Splitting Complete", fProgress.Text)
            Assert.Equal("two.mp3", fProgress.lblFilename.Text)
            Assert.Empty(Queue())
            For Each strName As String In {"song", "one", "two"}
                ' Both parts are checked per song: 960,000 bytes, then the remaining 40,800.
                Assert.Equal(CLng(MinuteSize), New FileInfo(Path.Combine(strOut, strName & "_1.mp3")).Length)
                Assert.Equal(CLng(FileSize - MinuteSize), New FileInfo(Path.Combine(strOut, strName & "_2.mp3")).Length)
            Next
            ' The upper case extension is kept in the part names.
            Assert.True(File.Exists(Path.Combine(strOut, "LOUD_2.MP3")))
            ' Four sources of two parts each give eight files, all directly in the destination
            ' with no cd2 folder made there.
            Assert.Equal(8, Directory.GetFiles(strOut).Length)
            fProgress.cmdOK.PerformClick()
            Assert.False(fProgress.Visible)

            ' With the box checked, parts go beside each source, subfolders included.
            fMain.chkDestination.Checked = True
            Drop(strAlbum)
            fMain.cmdGo.PerformClick()
            Assert.True(File.Exists(Path.Combine(strAlbum, "one_2.mp3")))
            Assert.True(File.Exists(Path.Combine(strAlbum, "cd2", "two_2.mp3")))
        End Sub)
    End Sub

    <Fact>
    Public Sub MinutesOutsideTheRangeAreRefused()
        OnMain(Sub()
            Dim strFolder As String = NewFolder()
            fMain.chkDestination.Checked = True
            Drop(NewMp3(strFolder, "song.mp3"))
            ' 0 and 301 fall outside the accepted minutes and "abc" is no number; each is refused
            ' with the queue kept.
            For Each strMinutes As String In {"0", "301", "abc"}
                fMain.cboDuration.Text = strMinutes
                fMain.cmdGo.PerformClick()
                Assert.Single(Queue())
            Next
            ' Only the source remains, so no part was written.
            Assert.Single(Directory.GetFiles(strFolder))
        End Sub)
    End Sub

    <Fact>
    Public Sub CancelStopsAfterTheFileBeingSplitAndKeepsWhatIsLeft()
        OnMain(Sub()
            Dim strFolder As String = NewFolder()
            Dim strAlbum As String = Path.Combine(strFolder, "album")
            Directory.CreateDirectory(strAlbum)
            NewMp3(strAlbum, "one.mp3")
            NewMp3(strAlbum, "two.mp3")
            Dim strSong As String = NewMp3(strFolder, "song.mp3")
            fMain.chkDestination.Checked = True
            Drop(strAlbum, strSong)

            ' Once the first part is written, the click is queued as a message, as a user's is.
            Dim objClick As PaintEventHandler = Sub()
                                                    If Directory.GetFiles(strAlbum, "*_1.mp3").Length = 0 Then Exit Sub
                                                    RemoveHandler fProgress.ProgressFile.Paint, objClick
                                                    fProgress.BeginInvoke(New Action(AddressOf fProgress.cmdCancel.PerformClick))
                                                End Sub
            AddHandler fProgress.ProgressFile.Paint, objClick
            fMain.cmdGo.PerformClick()

            Assert.Equal("Splitting Aborted", fProgress.Text)
            ' one.mp3 finished its two parts and two.mp3 was never split: two sources plus two
            ' parts.
            Assert.Equal(4, Directory.GetFiles(strAlbum).Length)
            Assert.Equal({strAlbum, strSong}, Queue())
            ' song.mp3, queued after the album, was never started.
            Assert.False(File.Exists(Path.Combine(strFolder, "song_1.mp3")))
        End Sub)
    End Sub

    <Fact>
    Public Sub VisitWebsiteIsOnTheWindowsMenuAndIgnoresErrors()
        OnMain(Sub()
            ' The click must not throw, since Invoke would rethrow it and fail the test.
            Assert.Same(fMain.mnuVisitWebsite, fMain.ContextMenu.MenuItems(0))
            fMain.mnuVisitWebsite.PerformClick()
        End Sub)
    End Sub

End Class
