Imports BPFrame

<Collection("UI")>
Public Class BookmarkTests

    ' Bookmarks as the program saves them at close.
    Private Sub WriteBookmarks(ByVal ParamArray goodsIDs() As String)
        Dim xmlDoc As New XmlDocument()
        Dim root As XmlElement = xmlDoc.AppendChild(xmlDoc.CreateElement("DOC"))
        For Each strGoodsID As String In goodsIDs
            Dim elm As XmlElement = root.AppendChild(xmlDoc.CreateElement("CheckedGoods"))
            elm.SetAttribute("Check", "True")
            elm.SetAttribute("ImageCode", "F" + strGoodsID)
            elm.SetAttribute("StockStatus", "×")
            elm.SetAttribute("GoodsName", "Goods " + strGoodsID)
            elm.SetAttribute("GoodsID", strGoodsID)
            elm.SetAttribute("CheckDateTime", "09/01/01 10:00")
        Next
        xmlDoc.Save(SystemConst.GetAppPath() + "/CheckData.xml")
    End Sub

    Private Function Cell(ByVal frm As frmBPFrame, ByVal strColumn As String, ByVal nRow As Integer) As Object
        Return frm.DataGridView1(strColumn, nRow).Value
    End Function

    ' A click on a row's box, through the grid's own mouse handling.
    Private Sub ClickCheck(ByVal frm As frmBPFrame, ByVal nRow As Integer)
        ' The tab is selected first so the grid is on screen and the cell has a display rectangle
        ' to aim at.
        frm.TabControl1.SelectedTab = frm.TabPageCheckGoods
        Dim rect As Rectangle = frm.DataGridView1.GetCellDisplayRectangle(0, nRow, False)
        Dim click As New MouseEventArgs(MouseButtons.Left, 1, rect.X + rect.Width \ 2, rect.Y + rect.Height \ 2, 0)
        ' Down, up and click are sent in the order a real click produces, through the grid's
        ' protected handlers.
        CallPrivate(frm.DataGridView1, "OnMouseDown", click)
        CallPrivate(frm.DataGridView1, "OnMouseUp", click)
        CallPrivate(frm.DataGridView1, "OnMouseClick", click)
    End Sub

    <Fact>
    Public Sub ACheckClickedLastIsSavedAtClose()
        ResetApp()
        WriteBookmarks("1101")
        Dim frm As frmBPFrame = ShowMain()
        ' The box is unchecked first so the click turns it back on. The saved "True" therefore
        ' proves that the click's value reached the file at close.
        frm.DataGridView1("check", 0).Value = False
        ClickCheck(frm, 0)
        frm.Close()
        Dim xmlDoc As New XmlDocument()
        xmlDoc.Load(SystemConst.GetAppPath() + "/CheckData.xml")
        Assert.Equal("True", xmlDoc.SelectSingleNode("/DOC/CheckedGoods/@Check").Value)
    End Sub

    <Fact>
    Public Sub BookmarksAreRestoredAtStartWithThumbnails()
        ResetApp()
        WriteBookmarks("1101", "1211")
        Dim frm As frmBPFrame = ShowMain()
        Try
            Assert.Equal(2, frm.DataGridView1.Rows.Count)
            Assert.Equal("1211", Cell(frm, "GoodsID", 1))
            Assert.Equal(True, Cell(frm, "check", 0))
            Assert.IsType(Of Bitmap)(Cell(frm, "Image", 1))
        Finally
            frm.Close()
        End Try
    End Sub

    <Fact>
    Public Sub SelectedRowsAreDeleted()
        ResetApp()
        WriteBookmarks("1101", "1211")
        Dim frm As frmBPFrame = ShowMain()
        Try
            frm.DataGridView1.ClearSelection()
            frm.DataGridView1.Rows(0).Selected = True
            ' ClearSelection first, because the grid may start with a row selected, and only the
            ' selected row should be deleted.
            frm.tsmiDelete.PerformClick()
            Assert.Equal(1, frm.DataGridView1.Rows.Count)
            Assert.Equal("1211", Cell(frm, "GoodsID", 0))
        Finally
            frm.Close()
        End Try
    End Sub

    <Fact>
    Public Sub CopiedLinkAddsItsGoods()
        ResetApp()
        Dim frm As frmBPFrame = ShowMain()
        Try
            ' Only the BPFrame query value, 2112, identifies the goods; the name comes from the
            ' server's answer.
            Clipboard.SetText("http://www.shop.example/WebForm.aspx?BPFrame=2112")
            frm.tsmiFromCB.PerformClick()
            Assert.Equal("全自動コーヒーメーカー", Cell(frm, "GoodsName", 0))
        Finally
            frm.Close()
        End Try
    End Sub

    <Fact>
    Public Sub AFourthCheckedRowIsRefused()
        ResetApp()
        WriteBookmarks("1001", "1101", "1111", "1112")
        Dim frm As frmBPFrame = ShowMain()
        Dim captions As New List(Of String)
        Try
            ' With rows 0 to 2 still checked, re-checking row 3 would make a fourth checked row,
            ' so a warning is shown.
            frm.DataGridView1("check", 3).Value = False
            CloseNextMessage(captions)
            ClickCheck(frm, 3)
            Assert.Equal(New String() {"警告"}, captions)
            ' EditedFormattedValue shows the pending edit was reverted. After moving the current
            ' cell, the committed value is also False, and row 2 is unchanged.
            Assert.Equal(False, frm.DataGridView1("check", 3).EditedFormattedValue)
            ' A click elsewhere afterwards.
            frm.DataGridView1.CurrentCell = frm.DataGridView1("GoodsName", 0)
            Assert.Equal(False, Cell(frm, "check", 3))
            Assert.Equal(True, Cell(frm, "check", 2))
        Finally
            frm.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ArrivalCheckMarksGoodsNowInStock()
        ResetApp()
        WriteBookmarks("1101", "1211")
        Dim frm As frmBPFrame = ShowMain()
        ' The stock is changed only after the form has loaded the bookmarks as out of stock, and
        ' Finally restores "0" for later tests.
        SetStock("1101", "2")
        Try
            ' The counter is preset so that this single tick performs the stock check.
            SetField(frm, "m_nCheckTimes", 3599)
            CallPrivate(frm, "Timer2_Tick", frm.Timer2, EventArgs.Empty)
            Dim arrived As DataGridViewRow = frm.DataGridView1.Rows(0)
            Assert.Equal(Color.Pink, arrived.DefaultCellStyle.BackColor)
            Assert.Equal(False, Cell(frm, "check", 0))
            Assert.Equal("○", Cell(frm, "StockStatus", 0))
            Assert.Equal(True, Cell(frm, "check", 1))
            Assert.Equal("×", Cell(frm, "StockStatus", 1))
            Dim info As frmInformation = Application.OpenForms.OfType(Of frmInformation)().Single()
            Assert.Equal("入荷した商品があります。", info.lblInformation.Text)
            info.Close()
        Finally
            SetStock("1101", "0")
            frm.Close()
        End Try
    End Sub

    <Fact>
    Public Sub GoodsWhoseThumbnailCannotBeFetchedStayBookmarked()
        ResetApp()
        ' The server knows no goods 9999, so that row gets no thumbnail. Its middle position shows
        ' the rows after it keep their order.
        WriteBookmarks("1101", "9999", "1211")
        Dim frm As frmBPFrame = ShowMain()
        Try
            Assert.Equal(3, frm.DataGridView1.Rows.Count)
            Assert.Null(Cell(frm, "Image", 1))
            Assert.Equal("1211", Cell(frm, "GoodsID", 2))
            ' Goods as the status API answers them, with a picture the image server does not have.
            Dim xmlDoc As New XmlDocument()
            xmlDoc.LoadXml("<Goods GoodsID=""9998"" ImageCode=""F9998"" GoodsName=""No picture"" StockStatus=""1"" />")
            Assert.True(frm.AddRowCheckedGoods(xmlDoc.DocumentElement))
            Assert.Equal("No picture", Cell(frm, "GoodsName", 3))
        Finally
            frm.Close()
        End Try
        Dim saved As New XmlDocument()
        saved.Load(SystemConst.GetAppPath() + "/CheckData.xml")
        ' All four rows are saved at close, including the two without pictures.
        Assert.Equal(4, saved.DocumentElement.ChildNodes.Count)
    End Sub

End Class
