Imports BPFrame

<Collection("UI")>
Public Class ViewerTests

    ''' <summary>
    ''' Each image is a solid red shade of i times 60, so img1 is (60,0,0) and img2 is (120,0,0).
    ''' The pixel checks below tell images apart this way. A count above 4 would push the red value
    ''' past the 255 that Color.FromArgb accepts.
    ''' </summary>
    Private Function ImageFolder(ByVal nCount As Integer) As String
        Dim strFolder As String = NewFolder()
        For i As Integer = 1 To nCount
            WriteImage(Path.Combine(strFolder, "img" & i & ".png"), Color.FromArgb(i * 60, 0, 0))
        Next
        Return strFolder
    End Function

    <Fact>
    Public Sub ArrowsStepAndWrapOverTheFolder()
        ResetApp()
        Settings.Image_ImagePath = ImageFolder(3)
        Settings.Image_Png = True
        Dim frm As frmBPFrame = ShowMain()
        Try
            ' Previous from the first of three images wraps to index 2, and the two Next presses
            ' then go from 2 to 0 to 1.
            frm.btnPrevious.PerformClick()
            Assert.Equal(2, GetField(frm, "m_nPicDisplayIndex"))
            frm.btnNext.PerformClick()
            Assert.Equal(0, GetField(frm, "m_nPicDisplayIndex"))
            frm.btnNext.PerformClick()
            Assert.Equal(1, GetField(frm, "m_nPicDisplayIndex"))
            Assert.NotNull(frm.pbxViewer.Image)
        Finally
            frm.Close()
        End Try
    End Sub

    <Fact>
    Public Sub SlideshowStartsAtTheIntervalWithTheBgmAndCopiesThePathWhenStopped()
        ResetApp()
        Settings.Image_ImagePath = ImageFolder(2)
        Settings.Image_Png = True
        ' Timer1 is set in seconds, and the test expects 4 to become a 4000 ms interval.
        Settings.Timer1 = 4
        Settings.BGM_WithViewer = True
        Dim strWav As String = Path.Combine(NewFolder(), "bgm.wav")
        WriteWav(strWav, 1)
        Dim frm As frmBPFrame = ShowMain()
        Try
            ' The WAV is queued so that starting the slideshow with BGM_WithViewer set also starts
            ' playback.
            frm.RegistPlayItem(strWav)
            ' btnStop toggles the slideshow: this press starts it, and the one below stops it.
            frm.btnStop.PerformClick()
            Assert.True(frm.Timer1.Enabled)
            Assert.Equal(4000, frm.Timer1.Interval)
            Assert.True(GetField(frm, "m_bBGMPlaying"))
            ' The tick is called directly instead of waiting four seconds. One tick moves from
            ' index 0 to 1.
            CallPrivate(frm, "Timer1_Tick", frm.Timer1, EventArgs.Empty)
            Assert.Equal(1, GetField(frm, "m_nPicDisplayIndex"))

            frm.btnStop.PerformClick()
            Assert.False(frm.Timer1.Enabled)
            ' After stopping, Copy Path must give the full path of the image at index 1, which is
            ' img2.png.
            frm.tsmiVWCopyPath.PerformClick()
            Assert.Equal(Path.Combine(Settings.Image_ImagePath, "img2.png"), Clipboard.GetText())
        Finally
            frm.Close()
        End Try
    End Sub

    <Fact>
    Public Sub OptionsOkSavesTheSettings()
        ResetApp()
        Dim strFolder As String = ImageFolder(1)
        Dim frm As frmBPFrame = ShowMain()
        Try
            OnNextWindow(Sub(f)
                             Dim opt As frmOption = CType(f, frmOption)
                             opt.txbImageFolder.Text = strFolder
                             opt.ckbxPng.Checked = True
                             ' The interval is typed as text and must be saved as the integer 3.
                             ' OK also loads the new folder, so an image is shown at once.
                             opt.rtxbTimer1.Text = "3"
                             opt.btnOK.PerformClick()
                         End Sub)
            frm.btnOption.PerformClick()
            Assert.Equal(strFolder, Settings.Image_ImagePath)
            Assert.True(Settings.Image_Png)
            Assert.Equal(3, Settings.Timer1)
            Assert.NotNull(frm.pbxViewer.Image)
        Finally
            frm.Close()
        End Try
    End Sub

    <Fact>
    Public Sub OptionsWithAFolderOfFewerImagesShowsItsFirstImage()
        ResetApp()
        Settings.Image_ImagePath = ImageFolder(3)
        Settings.Image_Png = True
        Dim strFolder As String = ImageFolder(1)
        Dim frm As frmBPFrame = ShowMain()
        Try
            ' Leaves the viewer at index 2, which does not exist in the one-image folder chosen
            ' next. The index must therefore reset to 0 and show img1's red.
            frm.btnPrevious.PerformClick()
            OnNextWindow(Sub(f)
                             CType(f, frmOption).txbImageFolder.Text = strFolder
                             CType(f, frmOption).btnOK.PerformClick()
                         End Sub)
            frm.btnOption.PerformClick()
            Assert.Equal(0, GetField(frm, "m_nPicDisplayIndex"))
            Assert.Equal(Color.FromArgb(60, 0, 0), CType(frm.pbxViewer.Image, Bitmap).GetPixel(0, 0))

            ' The same folder after the image shown is deleted.
            WriteImage(Path.Combine(strFolder, "img2.png"), Color.Blue)
            OnNextWindow(Sub(f) CType(f, frmOption).btnOK.PerformClick())
            frm.btnOption.PerformClick()
            frm.btnNext.PerformClick()
            File.Delete(Path.Combine(strFolder, "img2.png"))
            OnNextWindow(Sub(f) CType(f, frmOption).btnOK.PerformClick())
            frm.btnOption.PerformClick()
            Assert.Equal(Color.FromArgb(60, 0, 0), CType(frm.pbxViewer.Image, Bitmap).GetPixel(0, 0))
        Finally
            frm.Close()
        End Try
    End Sub

    <Fact>
    Public Sub OptionsRefuseAnIntervalThatIsNotAWholeNumberOfOneOrMore()
        ResetApp()
        Dim frm As frmBPFrame = ShowMain()
        Dim captions As New List(Of String)
        Dim bStillOpen As Boolean
        Try
            OnNextWindow(Sub(f)
                             Dim opt As frmOption = CType(f, frmOption)
                             ' Both a zero and a fraction must be refused. CloseNextMessage is
                             ' queued before each OK because the error box is modal and the click
                             ' does not return until it closes. Queuing it inside the dialog also
                             ' keeps the dialog itself out of the windows it may answer.
                             For Each strValue As String In New String() {"0", "1.5"}
                                 opt.rtxbTimer1.Text = strValue
                                 CloseNextMessage(captions)
                                 opt.btnOK.PerformClick()
                             Next
                             ' The dialog must stay open after each refusal. Cancel then closes
                             ' it, so Timer1 keeps its default of 10.
                             bStillOpen = opt.Visible
                             opt.btnCancel.PerformClick()
                         End Sub)
            frm.btnOption.PerformClick()
            Assert.Equal(New String() {"エラー", "エラー"}, captions)
            Assert.True(bStillOpen)
            Assert.Equal(10, Settings.Timer1)
        Finally
            frm.Close()
        End Try
    End Sub

End Class
