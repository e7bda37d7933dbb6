Imports System.IO
Imports System.Xml

''' <summary>
''' Options dialog: Load shows the saved settings and builds three linked category combos from the
''' catalog. OK validates the interval and compares the form against My.Settings to set the two
''' change flags. If the category chain changed, OK also fetches and saves the goods list for the
''' deepest chosen category. The caller reads the category IDs and flags after the dialog returns
''' OK.
''' </summary>
Public Class frmOption

    ''' <summary>
    ''' These three IDs are filled only when OK gets all the way through, so they stay "" if the
    ''' dialog is closed any other way.
    ''' </summary>
    Private m_strMainCategory As String = ""                        ' 選択したメインカテゴリID
    Private m_strCategory1 As String = ""                           ' 選択したカテゴリ1のID
    Private m_strCategory2 As String = ""                           ' 選択したカテゴリ2のID
    ''' <summary>
    ''' Both flags are set only in btnOK_Click and are meant to be read after the dialog has
    ''' returned OK.
    ''' </summary>
    Private m_bPictureDataChanged As Boolean = False                ' 画像の設定が変更されたか
    Private m_bGoodsDataChanged As Boolean = False                  ' 商品データを取り直したか

    Public ReadOnly Property MainCategory() As String
        Get
            Return m_strMainCategory
        End Get
    End Property

    Public ReadOnly Property Category1() As String
        Get
            Return m_strCategory1
        End Get
    End Property

    Public ReadOnly Property Category2() As String
        Get
            Return m_strCategory2
        End Get
    End Property

    Public ReadOnly Property PictureDataChanged() As Boolean
        Get
            Return m_bPictureDataChanged
        End Get
    End Property

    Public ReadOnly Property GoodsDataChanged() As Boolean
        Get
            Return m_bGoodsDataChanged
        End Get
    End Property

    '-----------------------------------------------------------
    ' フォーム起動時
    '-----------------------------------------------------------
    Private Sub frmOption_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' 現在の設定を表示
        txbImageFolder.Text = My.Settings.Image_ImagePath
        cbxSubFolder.Checked = My.Settings.Image_SubFolder
        ckbxJpg.Checked = My.Settings.Image_Jpg
        ckbxGif.Checked = My.Settings.Image_Gif
        ckbxPng.Checked = My.Settings.Image_Png
        ckbxBmp.Checked = My.Settings.Image_Bmp
        ckbxWmf.Checked = My.Settings.Image_Wmf
        ckbxIco.Checked = My.Settings.Image_Ico
        rtxbTimer1.Text = CType(My.Settings.Timer1, String)
        ckbxShopContinue.Checked = My.Settings.Shopping_Coninue
        ckbxMostFront.Checked = My.Settings.General_MostFront

        ' カテゴリ一覧の取得（取得できない場合は保存済みのファイル）
        Dim strCatalogFile As String = SystemConst.GetAppPath() + SystemConst.GOODS_CATALOG_FILE
        Dim xmlDoc As New XmlDocument
        ' The server is tried first, and a good answer is cached in the catalog file. If the fetch
        ' or the save throws, the cached file is loaded instead. If that also fails or is absent,
        ' DocumentElement stays Nothing and every combo gets only its blank entry.
        Try
            xmlDoc.Load(SystemConst.WebServer + "/api/apiCatalog.aspx")
            xmlDoc.Save(strCatalogFile)
        Catch ex As Exception
            Try
                If File.Exists(strCatalogFile) Then xmlDoc.Load(strCatalogFile)
            Catch ex2 As Exception
            End Try
        End Try

        ' The order matters because each combo is filled from the element selected in the one
        ' before. If a saved ID is not found at one level, that level stays blank, gets Nothing as
        ' its element, and every level below it is left empty.
        MakeCategory(cbxMainCategory, xmlDoc.DocumentElement, My.Settings.Shopping_MainCategory)
        MakeCategory(cbxCategory1, SelectedElement(cbxMainCategory), My.Settings.Shopping_Category1)
        MakeCategory(cbxCategory2, SelectedElement(cbxCategory1), My.Settings.Shopping_Category2)

    End Sub

    '-----------------------------------------------------------
    ' カテゴリのコンボボックス作成（先頭は未選択）
    '-----------------------------------------------------------
    Private Sub MakeCategory(ByVal cbx As ComboBox, ByVal xmlElmParent As XmlElement, ByVal strSelectID As String)

        ' Clearing and adding a blank item first gives every combo a "not selected" entry at index
        ' 0. It is selected before the early return, so a Nothing parent still leaves a valid
        ' selection.
        cbx.Items.Clear()
        cbx.DisplayMember = "Text"
        cbx.Items.Add(New ComboBoxItem("", "", Nothing))
        cbx.SelectedIndex = 0
        If xmlElmParent Is Nothing Then
            Return
        End If

        Dim idx As Integer
        ' The relative path "Category" matches only direct children, so each combo lists exactly
        ' one tier of the tree.
        For Each xmlElm As XmlElement In xmlElmParent.SelectNodes("Category")
            idx = cbx.Items.Add(New ComboBoxItem(xmlElm.GetAttribute("Name"), xmlElm.GetAttribute("ID"), xmlElm))
            ' The length check stops an empty saved ID from matching a Category without an ID
            ' attribute, since GetAttribute returns "" for a missing attribute. If two IDs match,
            ' the later one stays selected.
            If strSelectID.Length > 0 AndAlso strSelectID = xmlElm.GetAttribute("ID") Then cbx.SelectedIndex = idx
        Next

    End Sub

    '-----------------------------------------------------------
    ' 選択中のカテゴリ要素（未選択ならNothing）
    '-----------------------------------------------------------
    Private Function SelectedElement(ByVal cbx As ComboBox) As XmlElement
        ' The blank entry carries Nothing as its element, so an unselected combo also yields
        ' Nothing here, which MakeCategory treats as having no children.
        If cbx.SelectedItem Is Nothing Then Return Nothing
        Return CType(cbx.SelectedItem, ComboBoxItem).xmlElm
    End Function

    Private Function SelectedID(ByVal cbx As ComboBox) As String
        If cbx.SelectedItem Is Nothing Then Return ""
        Return CType(cbx.SelectedItem, ComboBoxItem).Value
    End Function

    '-----------------------------------------------------------
    ' メインカテゴリ選択時、カテゴリ1を作り直す
    '-----------------------------------------------------------
    Private Sub cbxMainCategory_SelectionChangeCommitted(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxMainCategory.SelectionChangeCommitted
        ' SelectionChangeCommitted fires only on a user's change, not on the SelectedIndex
        ' assignments in MakeCategory, so filling the combos during Load does not trigger these
        ' handlers.
        MakeCategory(cbxCategory1, SelectedElement(cbxMainCategory), "")
        ' Category 2 is emptied because its parent, category 1, has just been reset to blank.
        MakeCategory(cbxCategory2, Nothing, "")
    End Sub

    '-----------------------------------------------------------
    ' カテゴリ1選択時、カテゴリ2を作り直す
    '-----------------------------------------------------------
    Private Sub cbxCategory1_SelectionChangeCommitted(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxCategory1.SelectionChangeCommitted
        MakeCategory(cbxCategory2, SelectedElement(cbxCategory1), "")
    End Sub

    '-----------------------------------------------------------
    ' フォルダボタン押下
    '-----------------------------------------------------------
    Private Sub btnImageFolderSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImageFolderSelect.Click

        ' フォルダ選択ダイアログボックス
        Dim folderDlg As New FolderBrowserDialog
        folderDlg.Description = "画像を保存したフォルダを指定してください。"
        folderDlg.RootFolder = System.Environment.SpecialFolder.Desktop
        folderDlg.SelectedPath = Me.txbImageFolder.Text
        folderDlg.ShowNewFolderButton = True
        If folderDlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            Me.txbImageFolder.Text = folderDlg.SelectedPath
        End If

    End Sub

    '-----------------------------------------------------------
    ' OKボタン押下
    '-----------------------------------------------------------
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        ' 表示間隔は1以上の整数
        Dim nTimer As Integer
        ' Trim lets " 5 " pass as 5. Input such as "0", "abc" or "1.5" shows the message and
        ' leaves the dialog open with nothing changed.
        If Not Integer.TryParse(rtxbTimer1.Text.Trim(), nTimer) OrElse nTimer < 1 Then
            MsgBox("表示間隔には1以上の整数を入力してください。", MsgBoxStyle.Exclamation, "エラー")
            Return
        End If

        ' 画像の設定が変更されたか
        m_bPictureDataChanged = txbImageFolder.Text <> My.Settings.Image_ImagePath _
            OrElse cbxSubFolder.Checked <> My.Settings.Image_SubFolder _
            OrElse ckbxJpg.Checked <> My.Settings.Image_Jpg _
            OrElse ckbxGif.Checked <> My.Settings.Image_Gif _
            OrElse ckbxPng.Checked <> My.Settings.Image_Png _
            OrElse ckbxBmp.Checked <> My.Settings.Image_Bmp _
            OrElse ckbxWmf.Checked <> My.Settings.Image_Wmf _
            OrElse ckbxIco.Checked <> My.Settings.Image_Ico

        Dim strMainCategory As String = SelectedID(cbxMainCategory)
        Dim strCategory1 As String = SelectedID(cbxCategory1)
        Dim strCategory2 As String = SelectedID(cbxCategory2)

        ' カテゴリが変更された場合、商品データを取り直す
        If strMainCategory <> My.Settings.Shopping_MainCategory _
            OrElse strCategory1 <> My.Settings.Shopping_Category1 _
            OrElse strCategory2 <> My.Settings.Shopping_Category2 Then

            ' 一番下の階層のカテゴリ
            Dim strCategory As String = strMainCategory
            If strCategory1.Length > 0 Then strCategory = strCategory1
            If strCategory2.Length > 0 Then strCategory = strCategory2

            ' When all three combos are blank, nothing is fetched and GoodsDataChanged stays
            ' False, but the blank IDs are still returned below.
            If strCategory.Length > 0 Then
                Dim xmlDoc As New XmlDocument
                Try
                    xmlDoc.Load(SystemConst.WebServer + "/api/apiGoodsList.aspx?c=" + strCategory)
                Catch ex As Exception
                    MsgBox("通信エラーが発生しました。サーバーが動作していな可能性があります。", MsgBoxStyle.Critical, "エラー")
                    ' Returning here keeps the dialog open and leaves the properties and the goods
                    ' file untouched, so the user can retry or cancel.
                    Return
                End Try
                ' The goods file is overwritten only after a successful load, so a failed fetch
                ' keeps the previous list.
                xmlDoc.Save(SystemConst.GetAppPath() + SystemConst.GOODS_DATA_FILE)
                m_bGoodsDataChanged = True
            End If
        End If

        m_strMainCategory = strMainCategory
        m_strCategory1 = strCategory1
        m_strCategory2 = strCategory2

        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

End Class
