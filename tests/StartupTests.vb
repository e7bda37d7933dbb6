Imports BPFrame

<Collection("UI")>
Public Class StartupTests

    <Fact>
    Public Sub GradeCheckCreatesEnvironmentAndAnswersStandardForBlankOrWrongPassword()
        ResetApp()
        Dim strINIPath As String = SystemConst.GetAppPath() + "/Environment.xml"

        ' On a clean folder, asking for the grade creates Environment.xml with an empty PASSWORD
        ' value and answers the standard grade.
        Assert.Equal(SystemConst.GRADE_STANDARD, SystemConst.SystemGrade())
        Dim xmlDoc As New XmlDocument()
        xmlDoc.Load(strINIPath)
        Assert.Equal("", xmlDoc.SelectSingleNode("/DOC/PASSWORD/@Value").Value)

        ' A password that does not match also yields the standard grade rather than an error.
        xmlDoc.SelectSingleNode("/DOC/PASSWORD/@Value").Value = "wrong"
        xmlDoc.Save(strINIPath)
        Assert.Equal(SystemConst.GRADE_STANDARD, SystemConst.SystemGrade())

        ' A file without the tag is repaired.
        File.WriteAllText(strINIPath, "<DOC/>")
        ' The grade check must also rewrite a file whose DOC element lacks PASSWORD, restoring the
        ' empty value.
        Assert.Equal(SystemConst.GRADE_STANDARD, SystemConst.SystemGrade())
        xmlDoc.Load(strINIPath)
        Assert.Equal("", xmlDoc.SelectSingleNode("/DOC/PASSWORD/@Value").Value)
    End Sub

    <Fact>
    Public Sub MainWindowLoadsWithStartTabAndClock()
        ResetApp()
        Settings.init_TabPage = TabType.TAB_BGM
        Settings.Window_Width = 600
        Dim frm As frmBPFrame = ShowMain()
        Try
            Assert.Same(frm.TabPageBGM, frm.TabControl1.SelectedTab)
            Assert.Equal(600, frm.Width)
            ' Right after loading, the clock shows hours and minutes, and the play progress label
            ' shows zero for both elapsed and total time.
            Assert.Equal(Format(Now(), "HH:mm"), frm.txbTime.Text)
            Assert.Equal("00:00:00 / 00:00:00", frm.lblPlayProgressTime.Text)
            Assert.True(File.Exists(SystemConst.GetAppPath() + "/Environment.xml"))
        Finally
            frm.Close()
        End Try
    End Sub

    <Fact>
    Public Sub DeletedFeaturesLoseTheirTabs()
        ResetApp()
        ' Removing the catalog and BGM features leaves the image tab as the only page.
        Settings.Delete_Catalog = True
        Settings.Delete_BGM = True
        Dim frm As frmBPFrame = ShowMain()
        Try
            Assert.Equal(1, frm.TabControl1.TabPages.Count)
            Assert.Same(frm.TabPageImage, frm.TabControl1.TabPages(0))
        Finally
            frm.Close()
        End Try
    End Sub

    <Fact>
    Public Sub AboutShowsProductAndVersion()
        ' No ResetApp here, since the test touches neither the settings nor the per-user folder.
        Dim frm As New frmBPFrameAbout()
        frm.Show()
        Try
            Assert.Equal("BPFrame", frm.LabelProductName.Text)
            Assert.Equal("バージョン 1.0.0.0", frm.LabelVersion.Text)
        Finally
            frm.Close()
        End Try
    End Sub

End Class
