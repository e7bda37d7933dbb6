Imports BPFrame

<Collection("UI")>
Public Class CatalogTests

    ''' <summary>
    ''' Opens the main window and switches to the shopping tab, so the catalog is on screen before
    ''' the test reads its HTML.
    ''' </summary>
    Private Function ShowCatalog() As frmBPFrame
        Dim frm As frmBPFrame = ShowMain()
        frm.TabControl1.SelectedTab = frm.TabPageShopping
        Return frm
    End Function

    <Fact>
    Public Sub OptionsCategoryFetchesTheGoodsOfThatCategory()
        ResetApp()
        Dim frm As frmBPFrame = ShowMain()
        Dim categoryNames As New List(Of String)
        Try
            ' The handler is registered before the click because the options dialog is modal.
            ' PerformClick does not return until the dialog closes, and the handler runs on a
            ' timer tick inside that dialog's loop.
            OnNextWindow(Sub(f)
                             Dim opt As frmOption = CType(f, frmOption)
                             For Each item As ComboBoxItem In opt.cbxMainCategory.Items
                                 categoryNames.Add(item.Text)
                             Next
                             ' Index 1 is the first real category, since item 0 is the blank entry
                             ' asserted below. The change handlers are called through reflection
                             ' because setting SelectedIndex in code does not raise
                             ' SelectionChangeCommitted.
                             opt.cbxMainCategory.SelectedIndex = 1
                             CallPrivate(opt, "cbxMainCategory_SelectionChangeCommitted", opt.cbxMainCategory, EventArgs.Empty)
                             opt.cbxCategory1.SelectedIndex = 1
                             CallPrivate(opt, "cbxCategory1_SelectionChangeCommitted", opt.cbxCategory1, EventArgs.Empty)
                             opt.btnOK.PerformClick()
                         End Sub)
            frm.btnOption.PerformClick()
            Assert.Equal(New String() {"", "ファッション", "家電"}, categoryNames)
            ' Choosing item 1 in each list is expected to store "1" as the main category and "11"
            ' as the first subcategory, and to leave the second subcategory empty.
            Assert.Equal("1", Settings.Shopping_MainCategory)
            Assert.Equal("11", Settings.Shopping_Category1)
            Assert.Equal("", Settings.Shopping_Category2)
            Dim goods As New XmlDocument()
            ' Pressing OK rewrites Data.xml with the goods fetched for the chosen category, three
            ' here. The catalog then shows the first of them at 6,000.
            goods.Load(SystemConst.GetAppPath() + "/Data.xml")
            Assert.Equal(3, goods.DocumentElement.ChildNodes.Count)
            Assert.Contains("<strong>6,000</strong>", CStr(GetField(frm, "m_htmlText")))
        Finally
            frm.Close()
        End Try
    End Sub

    <Fact>
    Public Sub CatalogShowsNameAndPricesAndArrowsWrap()
        ResetApp()
        ' MiniPrice 10500 is the tax-included price. The catalog is expected to show 10,000 in
        ' bold (10,500 divided by 1.05) and to keep 10,500 in the tax line. The ampersand in the
        ' name must come out HTML-escaped.
        WriteGoodsData({"1001", "F1001", "Tote & Bag", "10500"}, {"1101", "F1101", "Rucksack", "6300"})
        Dim frm As frmBPFrame = ShowCatalog()
        Try
            Dim strHtml As String = CStr(GetField(frm, "m_htmlText"))
            Assert.Contains("Tote &amp; Bag", strHtml)
            Assert.Contains("<strong>10,000</strong>", strHtml)
            Assert.Contains("（税込 10,500円)", strHtml)
            ' From the first goods, Previous wraps to the last one, Rucksack, and Next from there
            ' wraps back to the first.
            frm.btnPrevious.PerformClick()
            Assert.Contains("Rucksack", CStr(GetField(frm, "m_htmlText")))
            frm.btnNext.PerformClick()
            Assert.Contains("Tote", CStr(GetField(frm, "m_htmlText")))
        Finally
            frm.Close()
        End Try
    End Sub

    <Fact>
    Public Sub CatalogContinuesFromTheLastGoodsShown()
        ResetApp()
        ' With continuation on, the position of the goods shown when the window closes is expected
        ' to carry over to the next window.
        Settings.Shopping_Coninue = True
        WriteGoodsData({"1001", "F1001", "First", "1050"}, {"1101", "F1101", "Second", "2100"}, {"1111", "F1111", "Third", "3150"})
        Dim frm As frmBPFrame = ShowCatalog()
        ' Steps from First to Second before closing, so the new window opened below must start on
        ' Second.
        frm.btnNext.PerformClick()
        frm.Close()
        frm = ShowCatalog()
        Try
            Assert.Contains("Second", CStr(GetField(frm, "m_htmlText")))
        Finally
            frm.Close()
        End Try
    End Sub

    <Fact>
    Public Sub MarkAddsTheGoodsShownOnce()
        ResetApp()
        WriteGoodsData({"1111", "F1111", "Mini", "4200"})
        Dim frm As frmBPFrame = ShowCatalog()
        Try
            ' A second click on the same goods must not add a second row.
            frm.btnCheck.PerformClick()
            frm.btnCheck.PerformClick()
            Assert.Equal(1, frm.DataGridView1.Rows.Count)
            Dim row As DataGridViewRow = frm.DataGridView1.Rows(0)
            ' The stock mark and name in the grid differ from the "0" and "Mini" written to
            ' Data.xml. So the grid is expected to take them from the goods source, not from the
            ' catalog file.
            Assert.Equal("△", row.Cells("StockStatus").Value)
            Assert.Equal("ミニショルダー", row.Cells("GoodsName").Value)
            Assert.IsType(Of Bitmap)(row.Cells("Image").Value)
            Dim saved As New XmlDocument()
            ' The marked goods is also saved to CheckData.xml as a CheckedGoods element keyed by
            ' GoodsID.
            saved.Load(SystemConst.GetAppPath() + "/CheckData.xml")
            Assert.Equal("1111", saved.SelectSingleNode("/DOC/CheckedGoods/@GoodsID").Value)
        Finally
            frm.Close()
        End Try
    End Sub

    <Fact>
    Public Sub WithoutGoodsDataTheCatalogButtonsDoNothing()
        ResetApp()
        Dim frm As frmBPFrame = ShowCatalog()
        Try
            ' With no Data.xml, every catalog button, including two presses of btnStop, must run
            ' without error and mark nothing.
            frm.btnNext.PerformClick()
            frm.btnPrevious.PerformClick()
            frm.btnStop.PerformClick()
            frm.btnStop.PerformClick()
            frm.btnCheck.PerformClick()
            Assert.Equal(0, frm.DataGridView1.Rows.Count)
        Finally
            frm.Close()
        End Try
    End Sub

    <Fact>
    Public Sub GoodsThatCannotBeShownAtStartLeaveTheCatalogWorking()
        ResetApp()
        ' A saved index past the end of the goods list.
        Settings.Shopping_Coninue = True
        ' Index 5 is past both goods, so the catalog is expected to fall back to the first goods
        ' and still step normally.
        Settings.Shopping_Index = 5
        WriteGoodsData({"1001", "F1001", "First", "1050"}, {"1101", "F1101", "Second", "2100"})
        Dim frm As frmBPFrame = ShowCatalog()
        Try
            Assert.Contains("First", CStr(GetField(frm, "m_htmlText")))
            frm.btnNext.PerformClick()
            Assert.Contains("Second", CStr(GetField(frm, "m_htmlText")))
        Finally
            frm.Close()
        End Try

        ' An empty goods list, then the goods of a category chosen in the options.
        WriteGoodsData()
        ' Unlike the first test, only SelectedIndex is set and no change handler is called.
        ' Pressing OK must still fetch that category's goods into the empty catalog.
        frm = ShowCatalog()
        Try
            OnNextWindow(Sub(f)
                             Dim opt As frmOption = CType(f, frmOption)
                             opt.cbxMainCategory.SelectedIndex = 1
                             opt.btnOK.PerformClick()
                         End Sub)
            frm.btnOption.PerformClick()
            Assert.Contains("<strong>10,000</strong>", CStr(GetField(frm, "m_htmlText")))
        Finally
            frm.Close()
        End Try
    End Sub

End Class
