Imports BPFrame

''' <summary>
''' The xUnit collection "UI" runs these tests one at a time, together with BookmarkTests, which
''' uses the same collection. This matters because all of them share the app's files and settings.
''' </summary>
<Collection("UI")>
Public Class BgmTests

    ''' <summary>
    ''' The keys are ID3v2 frame IDs: TIT2 title, TPE1 artist, TALB album, TRCK track number and
    ''' TYER year.
    ''' </summary>
    Private Function Tags(ByVal strTitle As String, ByVal strTrack As String) As Dictionary(Of String, String)
        Return New Dictionary(Of String, String) From {
            {"TIT2", strTitle}, {"TPE1", "Artist A"}, {"TALB", "Album B"}, {"TRCK", strTrack}, {"TYER", "2009"}}
    End Function

    ''' <summary>
    ''' The first subitem holds the item's own text, so index 0 of the row is the file name.
    ''' </summary>
    Private Function Row(ByVal lvi As ListViewItem) As String()
        Return lvi.SubItems.Cast(Of ListViewItem.ListViewSubItem)().Select(Function(s) s.Text).ToArray()
    End Function

    <Fact>
    Public Sub Mp3ImportShowsTagsAndLength()
        ResetApp()
        Dim strFolder As String = NewFolder()
        WriteMp3(Path.Combine(strFolder, "song.mp3"), 10, Tags("Song One", "7"))
        Dim frm As frmBPFrame = ShowMain()
        Try
            frm.TabControl1.SelectedTab = frm.TabPageBGM
            frm.txbBGMFolder.Text = strFolder
            frm.ckbxMp3.Checked = True
            frm.btnBGMFromFile.PerformClick()
            ' The column order is file name, title, length, artist, album, track, year and folder;
            ' a 10-second file shows "00:00:10".
            Assert.Equal(New String() {"song.mp3", "Song One", "00:00:10", "Artist A", "Album B", "7", "2009", strFolder},
                         Row(frm.lvBGMList.Items(0)))

            ' A file dropped on the list is added too.
            Dim strDropped As String = Path.Combine(NewFolder(), "dropped.mp3")
            ' With no tags the title column is empty; only the first three columns are compared.
            WriteMp3(strDropped, 1, New Dictionary(Of String, String))
            Dim data As New DataObject(DataFormats.FileDrop, New String() {strDropped})
            CallPrivate(frm, "lvBGMList_DragDrop", frm.lvBGMList, New DragEventArgs(data, 0, 0, 0, DragDropEffects.Link, DragDropEffects.Link))
            Assert.Equal(New String() {"dropped.mp3", "", "00:00:01"}, Row(frm.lvBGMList.Items(1)).Take(3).ToArray())
        Finally
            frm.Close()
        End Try
    End Sub

    <Fact>
    Public Sub PlaylistSavedToAPlyFileOrAtCloseOpensAgain()
        ResetApp()
        Dim strFolder As String = NewFolder()
        For Each strName As String In New String() {"a.mp3", "b.mp3"}
            WriteMp3(Path.Combine(strFolder, strName), 1, Tags(strName, "1"))
        Next
        Dim frm As frmBPFrame = ShowMain()
        Try
            ' Registering b before a shows that saving and reloading keep insertion order rather
            ' than sorting by name.
            frm.RegistPlayItem(Path.Combine(strFolder, "b.mp3"))
            frm.RegistPlayItem(Path.Combine(strFolder, "a.mp3"))
            Dim strPly As String = Path.Combine(strFolder, "list.ply")
            CallPrivate(frm, "SaveBGM", strPly)
            ' The list is cleared so the rows checked below can only have come from the .ply file.
            frm.lvBGMList.Items.Clear()
            CallPrivate(frm, "InitBGM", strPly)
            Assert.Equal(New String() {"b.mp3", "a.mp3"}, frm.lvBGMList.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text).ToArray())
        Finally
            frm.Close()
        End Try

        ' The list saved at close comes back at the next start.
        frm = ShowMain()
        Try
            Assert.Equal(New String() {"b.mp3", "a.mp3"}, frm.lvBGMList.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text).ToArray())
        Finally
            frm.Close()
        End Try
    End Sub

    <Fact>
    Public Sub TrackColumnSortsAsNumbersAndSelectedRowsCopyAsText()
        ResetApp()
        Dim strFolder As String = NewFolder()
        WriteMp3(Path.Combine(strFolder, "a.mp3"), 1, Tags("Ten", "10"))
        WriteMp3(Path.Combine(strFolder, "b.mp3"), 1, Tags("Two", "2"))
        Dim frm As frmBPFrame = ShowMain()
        Try
            frm.TabControl1.SelectedTab = frm.TabPageBGM
            frm.RegistPlayItem(Path.Combine(strFolder, "a.mp3"))
            frm.RegistPlayItem(Path.Combine(strFolder, "b.mp3"))
            ' Column 5 is the track number. A text sort would put "10" before "2"; a numeric sort
            ' puts b.mp3 (track 2) first.
            CallPrivate(frm, "lvBGMList_ColumnClick", frm.lvBGMList, New ColumnClickEventArgs(5))
            Assert.Equal("b.mp3", frm.lvBGMList.Items(0).Text)

            CallPrivate(frm, "lvBGMList_KeyDown", frm.lvBGMList, New KeyEventArgs(Keys.Control Or Keys.A))
            frm.tsmiBGMCopy.PerformClick()
            ' Three non-empty lines for two rows means one extra line comes before the rows. That
            ' is why the first sorted row, b.mp3, is lines(1): its full path followed by the
            ' tab-separated columns.
            Dim lines() As String = Clipboard.GetText().Split(New String() {vbCrLf}, StringSplitOptions.RemoveEmptyEntries)
            Assert.Equal(3, lines.Length)
            Assert.Equal(strFolder + "\b.mp3" + vbTab + "Two" + vbTab + "00:00:01" + vbTab + "Artist A" + vbTab + "Album B" + vbTab + "2" + vbTab + "2009", lines(1))

            ' The delete acts on the selection made by Ctrl+A, so both rows go.
            frm.tsmiBGMdelete.PerformClick()
            Assert.Equal(0, frm.lvBGMList.Items.Count)
        Finally
            frm.Close()
        End Try
    End Sub

    ' Plays a list of a 2-second and a 3-second wav file.
    Private Function PlayerWithTwoWavs() As frmBPFrame
        Dim strFolder As String = NewFolder()
        WriteWav(Path.Combine(strFolder, "one.wav"), 2)
        WriteWav(Path.Combine(strFolder, "two.wav"), 3)
        Dim frm As frmBPFrame = ShowMain()
        frm.TabControl1.SelectedTab = frm.TabPageBGM
        frm.RegistPlayItem(Path.Combine(strFolder, "one.wav"))
        frm.RegistPlayItem(Path.Combine(strFolder, "two.wav"))
        Return frm
    End Function

    ''' <summary>
    ''' The handler is called directly, so playback time advances only through these calls. The
    ''' assertions below show each call counting as one second.
    ''' </summary>
    Private Sub Tick(ByVal frm As frmBPFrame, ByVal nTimes As Integer)
        For i As Integer = 1 To nTimes
            CallPrivate(frm, "Timer3_Tick", frm.Timer3, EventArgs.Empty)
        Next
    End Sub

    <Fact>
    Public Sub WavImportShowsTheLengthFromItsHeader()
        ResetApp()
        Dim strFolder As String = NewFolder()
        WriteWav(Path.Combine(strFolder, "three.wav"), 3)
        Dim frm As frmBPFrame = ShowMain()
        Dim captions As New List(Of String)
        Try
            frm.TabControl1.SelectedTab = frm.TabPageBGM
            frm.ckbxWav.Checked = True
            ' A folder that does not exist.
            frm.txbBGMFolder.Text = Path.Combine(strFolder, "missing")
            ' CloseNextMessage collects the caption of the next message box; a folder that does
            ' not exist gives exactly one box, titled エラー.
            CloseNextMessage(captions)
            frm.btnBGMFromFile.PerformClick()
            Assert.Equal(New String() {"エラー"}, captions)

            frm.txbBGMFolder.Text = strFolder
            frm.btnBGMFromFile.PerformClick()
            Assert.Equal("00:00:03", frm.lvBGMList.Items(0).SubItems(2).Text)
        Finally
            frm.Close()
        End Try
    End Sub

    <Fact>
    Public Sub PlayPauseStopAndStepThroughTheList()
        ResetApp()
        Dim frm As frmBPFrame = PlayerWithTwoWavs()
        Try
            frm.btnMusicPlay.PerformClick()
            Assert.Equal("one.wav", frm.lblBGMPlayTitle.Text)
            Tick(frm, 1)
            Assert.Equal("00:00:01 / 00:00:02", frm.lblPlayProgressTime.Text)

            ' Prev from the first item wraps to the last, and Next from the last wraps back to the
            ' first.
            frm.btnBGMPrev.PerformClick()
            Assert.Equal("two.wav", frm.lblBGMPlayTitle.Text)
            frm.btnBGMNext.PerformClick()
            Assert.Equal("one.wav", frm.lblBGMPlayTitle.Text)

            frm.btnBGMPause.PerformClick()
            Assert.False(frm.Timer3.Enabled)
            Assert.True(GetField(frm, "m_bBGMPausing"))
            frm.btnBGMPause.PerformClick()
            Assert.True(frm.Timer3.Enabled)

            frm.btnMusicStop.PerformClick()
            Assert.False(frm.Timer3.Enabled)
            Assert.False(GetField(frm, "m_bBGMPlaying"))
        Finally
            frm.Close()
        End Try
    End Sub

    <Fact>
    Public Sub AFileThatCannotBeOpenedIsSkippedOnTheNextTick()
        ResetApp()
        Dim frm As frmBPFrame = PlayerWithTwoWavs()
        Try
            ' SubItems(7) is the folder column. The file is deleted after it is listed, so only
            ' opening it for playback fails.
            File.Delete(Path.Combine(frm.lvBGMList.Items(0).SubItems(7).Text, "one.wav"))
            frm.btnMusicPlay.PerformClick()
            Assert.False(GetField(frm, "m_bBGMPlaying"))
            Tick(frm, 1)
            Assert.Equal("two.wav", frm.lblBGMPlayTitle.Text)
            Assert.True(GetField(frm, "m_bBGMPlaying"))
        Finally
            frm.Close()
        End Try
    End Sub

    <Fact>
    Public Sub NextTrackStartsWhenTheElapsedTimePassesTheLength()
        ResetApp()
        Dim frm As frmBPFrame = PlayerWithTwoWavs()
        Try
            frm.btnMusicPlay.PerformClick()
            ' one.wav lasts 2 seconds: after two ticks it is still playing, and only the third
            ' tick, when elapsed time passes the length, moves on to row 1 and highlights it.
            Tick(frm, 2)
            Assert.Equal("one.wav", frm.lblBGMPlayTitle.Text)
            Tick(frm, 1)
            Assert.Equal("two.wav", frm.lblBGMPlayTitle.Text)
            Assert.Equal(Color.SkyBlue, frm.lvBGMList.Items(1).BackColor)
        Finally
            frm.Close()
        End Try
    End Sub

    <Fact>
    Public Sub PlayAfterTheTrackPlayedLastIsDeletedStartsTheFirst()
        ResetApp()
        Dim frm As frmBPFrame = PlayerWithTwoWavs()
        Try
            frm.btnMusicPlay.PerformClick()
            ' Next makes two.wav, row 1, the track played last. That row is then deleted, so Play
            ' has to fall back to the first row.
            frm.btnBGMNext.PerformClick()
            frm.btnMusicStop.PerformClick()
            frm.lvBGMList.Items(1).Selected = True
            frm.tsmiBGMdelete.PerformClick()
            frm.btnMusicPlay.PerformClick()
            Assert.Equal("one.wav", frm.lblBGMPlayTitle.Text)
        Finally
            frm.Close()
        End Try
    End Sub

    <Fact>
    Public Sub AnUnreadablePlaylistLeavesTheListAsItIs()
        ResetApp()
        ' A broken saved playlist is written before the form starts, so startup must tolerate it
        ' too.
        File.WriteAllText(SystemConst.GetAppPath() + "/BgmPlaylist.xml", "not a playlist")
        Dim frm As frmBPFrame = PlayerWithTwoWavs()
        Try
            Dim strPly As String = Path.Combine(NewFolder(), "list.ply")
            File.WriteAllText(strPly, "not a playlist")
            CallPrivate(frm, "InitBGM", strPly)
            Assert.Equal(2, frm.lvBGMList.Items.Count)
        Finally
            frm.Close()
        End Try
    End Sub

End Class
