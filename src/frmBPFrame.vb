Imports System.IO
Imports System.Globalization
Imports System.Net
Imports System.Drawing.Drawing2D


Public Class frmBPFrame

    ''' <summary>
    ''' Starts at the standard grade constant and is overwritten in the load handler with the value
    ''' returned by SystemConst.SystemGrade.
    ''' </summary>
    Private m_nGrade As Integer = SystemConst.GRADE_STANDARD        ' プログラムのグレード
    ''' <summary>
    ''' Catalog document loaded in Init, where each child element of the root is one product,
    ''' addressed by m_nShopDisplayIndex. It is set to Nothing when the catalog file is absent or
    ''' fails to load, and every catalog path checks for that first.
    ''' </summary>
    Private m_xmlDoc As System.Xml.XmlDocument = New System.Xml.XmlDocument           ' 表示する商品のXMLクラス
    ''' <summary>
    ''' Full image paths gathered by Init for each enabled extension. OptionInit clears this list
    ''' and Init only appends to it, so Init must run after OptionInit or each file would be listed
    ''' twice.
    ''' </summary>
    Private m_listDisplayFiles As New List(Of String)               ' 表示する画像ファイルリスト
    ''' <summary>
    ''' Zero-based position among the catalog root's children. Init resets it to 0 when it points
    ''' past the end, and next/previous wrap it around.
    ''' </summary>
    Private m_nShopDisplayIndex As Integer = 0                      ' カタログタブの現在表示している商品Index
    ''' <summary>
    ''' Zero-based position in m_listDisplayFiles, wrapped and clamped the same way as the catalog
    ''' index.
    ''' </summary>
    Private m_nPicDisplayIndex As Integer = 0                       ' 画像タブの現在表示しているファイルIndex
    Private m_nBgmIndex As Integer = 0                              ' BGM再生Index
    ''' <summary>
    ''' Page produced by MakeHtml and written into the browser by the DocumentCompleted handler. It
    ''' must be assigned before each Navigate("about:blank"), because the completed blank page
    ''' receives whatever this field holds at that moment.
    ''' </summary>
    Private m_htmlText As String = ""                               ' 表示するHTML
    ''' <summary>
    ''' Counts one-second Timer2 ticks and is reset to 0 when it reaches CHECK_TIMES.
    ''' </summary>
    Private m_nCheckTimes As Integer = 0                            ' 入荷チェックカウンタ
    ''' <summary>
    ''' Measured in Timer2 ticks; with the 1000 ms interval set in Init, 3600 ticks give a stock
    ''' check roughly once an hour.
    ''' </summary>
    Const CHECK_TIMES As Integer = 3600                             ' 入荷チェック時間
    ''' <summary>
    ''' Upper limit on ticked rows in the bookmark grid, enforced in DataGridView1_CellContentClick.
    ''' </summary>
    Const MAX_BOOKMARK As Integer = 3                               ' ブックマークの個数


    ' BGM再生関係定義
    Private m_aliasName As String = "MediaFile"                     ' 曲のエイリアス
    ''' <summary>
    ''' Length of the open track in whole seconds, rounded up in PlayMusic; Timer3 moves to the next
    ''' track once the progress counter exceeds it.
    ''' </summary>
    Private m_nPlayTimeAll As Long                                  ' 選曲のトータル秒数格納
    ''' <summary>
    ''' Elapsed seconds counted by Timer3 ticks rather than read from the player, so pausing must
    ''' also stop Timer3 to keep the count in step with the music.
    ''' </summary>
    Private m_nPlayProgressTime As Long                             ' 選曲の現在秒数格納
    ''' <summary>
    ''' Index into lvBGMList.Items of the track to play; PlayMusic resets it to 0 when it is past
    ''' the end of the list.
    ''' </summary>
    Private m_nPlayMusicIndex As Integer                            ' 選曲のインデックス
    Private m_bBGMWithViewer As Boolean = False                     ' 閲覧と同時に再生するか判定
    ''' <summary>
    ''' Item highlighted as the current track; PlayMusic and btnMusicStop restore its background to
    ''' the list colour before another item takes the highlight.
    ''' </summary>
    Private m_lvItemBGMPrev As ListViewItem                         ' 直前に再生されていた曲


    ' BGM再生ファンクション
    Private Declare Auto Function mciSendString Lib "winmm.dll" Alias "mciSendString" _
    (ByVal command As String, ByVal buffer As System.Text.StringBuilder, _
    ByVal bufferSize As Integer, ByVal hwndCallback As IntPtr) As Integer

#Region "オプション関連定義"
    ' オプション関係定義
    Private m_OptImage_StrImagePath As String                       ' 表示する画像フォルダパス
    ''' <summary>
    ''' Copied from My.Settings.Image_SubFolder; Init turns it into a SearchOption for
    ''' Directory.GetFiles.
    ''' </summary>
    Private m_OptImage_BlSubFolder As Boolean                       ' 画像表示時にサブフォルダを含めるか
    ''' <summary>
    ''' Extensions without the dot, e.g. "jpg", which AddImageFiles turns into the search pattern
    ''' "*.jpg".
    ''' </summary>
    Private m_OptImage_listExtentions As New List(Of String)        ' 対象となる拡張子
    ''' <summary>
    ''' Autoplay interval in seconds; Init multiplies it by 1000 for Timer1, so a value of 5 gives a
    ''' 5000 ms interval.
    ''' </summary>
    Private m_OptImage_Timer1 As Integer                            ' 画像のAutoPlay間隔
    ''' <summary>
    ''' When True, the load handler restores the saved catalog index before Init clamps it.
    ''' </summary>
    Private m_OptShopping_Continue As Boolean                       ' ショッピングを前回の続きから始める
    ''' <summary>
    ''' Applied to TopMost at the end of Init.
    ''' </summary>
    Private m_OptGeneral_MostFront As Boolean                       ' 常に前面で表示
#End Region

#Region "ブックマーク画面用定義"
    ' ブックマーク画面用定義
    Private m_bIsMouseDownRight As Boolean = False
    Private m_lvItemTarget As ListViewItem = Nothing
    Private m_bClipFromSelf As Boolean = False
    ''' <summary>
    ''' True from a successful MCI open in PlayMusic until CloseMusic runs; PlayMusic refuses to
    ''' start while it is set, so every track change closes the current track first.
    ''' </summary>
    Private m_bBGMPlaying As Boolean = False
    ''' <summary>
    ''' Meaningful only while m_bBGMPlaying is True; toggled by the pause button and cleared by
    ''' CloseMusic.
    ''' </summary>
    Private m_bBGMPausing As Boolean = False

    ''' <summary>
    ''' Item whose first subitem is currently painted as the drop target during an in-list drag;
    ''' DragOver and DragDrop restore it from m_colorPrevLvItemHighLight.
    ''' </summary>
    Private m_lvItemHighLight As ListViewItem
    ''' <summary>
    ''' Original background of that subitem, saved just before it is painted Aqua.
    ''' </summary>
    Private m_colorPrevLvItemHighLight As Color
#End Region


#Region "フォームイベント"

    '-----------------------------------------------------------
    ' プログラム終了時
    '-----------------------------------------------------------
    Private Sub frmBPFrame_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' 設定情報保存
        My.Settings.BGM_PlayFolder = txbBGMFolder.Text
        My.Settings.BGM_PlaySubFolder = ckbxBGMUseSubfolder.Checked
        My.Settings.BGM_Mp3 = ckbxMp3.Checked
        My.Settings.BGM_Wav = ckbxWav.Checked
        My.Settings.BGM_WithViewer = ckbxBGMWith.Checked
        ' Position and size are saved unconditionally, but the load handler applies only non-zero
        ' values, so a saved 0 (such as Left at the screen edge) is not restored.
        My.Settings.Window_Left = Me.Left
        My.Settings.Window_Top = Me.Top
        My.Settings.Window_Height = Me.Height
        My.Settings.Window_Width = Me.Width
        ' Saved whatever the continue option says; the option only decides whether the load
        ' handler reads it back.
        My.Settings.Shopping_Index = m_nShopDisplayIndex

        My.Settings.Save()

        ' チェック商品情報保存
        DataGridView1.EndEdit()
        ' EndEdit first commits a checkbox that is still being edited, so the value written by
        ' SaveCheckedGoods matches what the user sees.
        SaveCheckedGoods()
        ' BGMプレイリスト保存
        SaveBGM()

        ' 再生中の場合、停止する
        If m_bBGMPlaying Then
            ' Timer3 is stopped before the track is closed so no later tick calls BGM_NextPlay
            ' against a closed alias.
            Timer3.Stop()
            CloseMusic()
        End If

    End Sub

    '-----------------------------------------------------------
    ' フォーム起動時
    '-----------------------------------------------------------
    Private Sub frmBPFrame_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


        m_nGrade = SystemConst.SystemGrade()

        ' 位置情報復元
        If My.Settings.Window_Left Then
            ' In these If tests a setting of 0 converts to False, so zero values leave the
            ' designer's position and size in place.
            Me.Left = My.Settings.Window_Left
        End If
        If My.Settings.Window_Top Then
            Me.Top = My.Settings.Window_Top
        End If
        If My.Settings.Window_Height Then
            Me.Height = My.Settings.Window_Height
        End If
        If My.Settings.Window_Width Then
            Me.Width = My.Settings.Window_Width
        End If

        ' 初期表示
        m_nShopDisplayIndex = 0
        m_nPicDisplayIndex = 0
        m_nCheckTimes = 0
        ' OptionInit loads the image, catalog and window options into fields and clears the image
        ' list; it must run before Init, which reads those fields and refills the list.
        OptionInit()

        ' 最終商品を覚えている場合
        If m_OptShopping_Continue Then
            ' This is only a starting point, because Init resets it to 0 if the catalog now has
            ' fewer products.
            m_nShopDisplayIndex = My.Settings.Shopping_Index
        End If

        ' 画像表示設定
        pbxViewer.SizeMode = PictureBoxSizeMode.Zoom                    ' 縮小表示

        ' DataGridViewテンプレート設定
        DataGridView1.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
        DataGridView1.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllCells
        DataGridView1.AllowUserToAddRows = False                        ' 空行表示なし
        DataGridView1.RowHeadersVisible = False                         ' 各行の左端にある列（ヘッダー）を非表示


        ' DataGridViewカラム生成
        ' チェックボックス
        Dim checkColumn As DataGridViewCheckBoxColumn = New DataGridViewCheckBoxColumn()
        ' The name "check" is read by CheckArrival, SaveCheckedGoods and the click handler, so
        ' renaming it means changing all of them.
        checkColumn.Name = "check"                  ' カラム名称
        checkColumn.HeaderText = "入荷チェック"     ' ヘッダーテキスト
        DataGridView1.Columns.Add(checkColumn)
        ' 在庫状況アイコン
        DataGridView1.Columns.Add("StockStatus", "在庫")
        DataGridView1.Columns("StockStatus").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        DataGridView1.Columns("StockStatus").ReadOnly = True
        ' 商品イメージ
        Dim imageColumn As DataGridViewImageColumn = New DataGridViewImageColumn()
        ' The Tag of cells in this column carries the image code, which SaveCheckedGoods writes
        ' out; the cell Value holds the bitmap itself.
        imageColumn.Name = "Image"                  ' カラム名称
        imageColumn.HeaderText = "イメージ"         ' ヘッダーテキスト
        imageColumn.ValuesAreIcons = False          ' アイコンフラグオフにしないとimageColumn.Tagにカスタムデータが格納されない。。。なぜ？？
        imageColumn.ImageLayout = DataGridViewImageCellLayout.Zoom ' 画像の比により大小する
        imageColumn.Description = "イメージ"
        DataGridView1.Columns.Add(imageColumn)
        ' 商品名
        DataGridView1.Columns.Add("GoodsName", "商品名")
        ' The column names GoodsName, GoodsID and CheckDateTime are the keys used by
        ' AddRowCheckedGoods, SaveCheckedGoods, CheckArrival and the double-click handler.
        DataGridView1.Columns.Add("GoodsID", "商品番号")
        DataGridView1.Columns.Add("CheckDateTime", "チェック日時")

        ' 商品名の書き込み禁止
        DataGridView1.Columns("GoodsName").ReadOnly = True
        ' 商品番号の書き込み禁止
        DataGridView1.Columns("GoodsID").ReadOnly = True
        ' チェック日時の書き込み禁止
        DataGridView1.Columns("CheckDateTime").ReadOnly = True

        ' 行単位選択
        DataGridView1.SelectionMode = DataGridViewSelectionMode.FullRowSelect

        ' BGM用リストビュー設定
        lvBGMList.View = View.Details
        lvBGMList.FullRowSelect = True

        ' These eight columns fix the subitem order used by RegistPlayItem: 0 file name, 1 title,
        ' 2 time, 3 artist, 4 album, 5 track, 6 year, 7 folder.
        lvBGMList.Columns.Add("ファイル")
        lvBGMList.Columns.Add("曲名")
        lvBGMList.Columns.Add("時間")
        lvBGMList.Columns.Add("アーティスト")
        lvBGMList.Columns.Add("アルバム")
        lvBGMList.Columns.Add("トラック")
        lvBGMList.Columns.Add("年")
        lvBGMList.Columns.Add("フォルダ")

        lvBGMList.Columns(0).Width = 100
        lvBGMList.Columns(1).Width = 100
        lvBGMList.Columns(2).Width = 60
        lvBGMList.Columns(2).TextAlign = HorizontalAlignment.Right
        lvBGMList.Columns(3).Width = 100
        lvBGMList.Columns(4).Width = 100
        lvBGMList.Columns(5).Width = 50
        lvBGMList.Columns(5).TextAlign = HorizontalAlignment.Right
        lvBGMList.Columns(6).Width = 50
        lvBGMList.Columns(6).TextAlign = HorizontalAlignment.Right
        lvBGMList.Columns(7).Width = 200

        ' Each column's Tag holds its sort direction; starting at -1 means the first header click
        ' multiplies it to 1, an ascending sort.
        For nCnt As Integer = 0 To 7
            lvBGMList.Columns(nCnt).Tag = -1
        Next

        ' Playback starts from the first track after launch.
        m_nPlayMusicIndex = 0
        txbBGMFolder.Text = My.Settings.BGM_PlayFolder
        ckbxBGMUseSubfolder.Checked = My.Settings.BGM_PlaySubFolder
        ckbxMp3.Checked = My.Settings.BGM_Mp3
        ckbxWav.Checked = My.Settings.BGM_Wav
        ckbxBGMWith.Checked = My.Settings.BGM_WithViewer
        m_bBGMPlaying = False
        m_bBGMPausing = False
        lblBGMPlayTitle.Text = "-・-・-・-・-・-・-"
        lblPlayProgressTime.Text = "00:00:00 / 00:00:00"
        m_lvItemBGMPrev = Nothing


        ' Runs after the grid and playlist columns exist, since Init adds grid rows and playlist
        ' items that fill those columns.
        Init()

        ' 起動時表示タブのセット
        Select Case My.Settings.init_TabPage
            ' The start tab is selected before any tab is removed by the settings below.
            Case TabType.TAB_VIEWER
                TabControl1.SelectedTab = TabPageImage
            Case TabType.TAB_CATALOG
                TabControl1.SelectedTab = TabPageShopping
            Case TabType.TAB_BGM
                TabControl1.SelectedTab = TabPageBGM
            Case Else
                ' Any unknown setting value falls back to the image tab.
                TabControl1.SelectedTab = TabPageImage
        End Select

        ' 機能削除
        If My.Settings.Delete_Viewer Then   ' 閲覧
            ' The button handlers switch on the page text rather than its index, so removing pages
            ' does not shift their behaviour.
            TabControl1.TabPages.Remove(TabPageImage)
        End If

        If My.Settings.Delete_Catalog Then  ' カタログ、ブックマーク
            TabControl1.TabPages.Remove(TabPageShopping)
            TabControl1.TabPages.Remove(TabPageCheckGoods)
        End If

        If My.Settings.Delete_BGM Then      ' BGM
            ' Unchecked so that starting autoplay no longer calls PlayMusic once the BGM page is
            ' gone.
            ckbxBGMWith.Checked = False
            TabControl1.TabPages.Remove(TabPageBGM)
            Me.Panel1.Height = 40
        End If


    End Sub

#End Region

#Region "初期化"

    '-----------------------------------------------------------
    ' 初期化
    '-----------------------------------------------------------
    Public Sub Init()

        ' 画像表示インターバル設定
        Timer1.Interval = m_OptImage_Timer1 * 1000
        ' 入荷チェック・時間表示インターバル設定
        Timer2.Interval = 1000

        ' 画像リスト生成
        Dim nIcludeSubFolder As Integer
        ' The SearchOption is carried as an Integer here and cast back to SearchOption inside
        ' AddImageFiles.
        If m_OptImage_BlSubFolder Then
            nIcludeSubFolder = SearchOption.AllDirectories
        Else
            nIcludeSubFolder = SearchOption.TopDirectoryOnly
        End If
        Dim strExtention As String
        ' Nothing is added when the folder does not exist, which leaves the list empty and the
        ' viewer image unchanged.
        If Directory.Exists(m_OptImage_StrImagePath) Then
            ' 拡張子
            For Each strExtention In m_OptImage_listExtentions
                ' Each extension gets its own GetFiles call, so files come out grouped by
                ' extension in the order OptionInit enabled them.
                Call AddImageFiles(strExtention, nIcludeSubFolder)
            Next
        End If
        ' 初期表示
        If m_listDisplayFiles.Count > 0 Then
            ' 画像数より先の画像は先頭から表示
            If m_nPicDisplayIndex > m_listDisplayFiles.Count - 1 Then
                ' For example, after the folder shrinks from 10 files to 4, a remembered index of
                ' 7 falls back to 0.
                m_nPicDisplayIndex = 0
            End If
            ' Image.FromFile keeps the file open until the image is disposed, so the old image is
            ' disposed before the new one replaces it.
            If Not pbxViewer.Image Is Nothing Then pbxViewer.Image.Dispose()
            pbxViewer.Image = Image.FromFile(m_listDisplayFiles(m_nPicDisplayIndex))
        End If

        Dim strAppPath As String = SystemConst.GetAppPath()
        ' ショッピングXMLファイルの読み込み・初期表示設定
        Dim strGoodsDataFile As String = strAppPath + SystemConst.GOODS_DATA_FILE
        If File.Exists(strGoodsDataFile) Then
            Try
                ' A fresh document is created on each reload so nothing from the previous catalog
                ' survives.
                m_xmlDoc = New System.Xml.XmlDocument
                m_xmlDoc.Load(strGoodsDataFile)
                ' 商品数より先の商品は先頭から表示
                If m_nShopDisplayIndex > m_xmlDoc.DocumentElement.ChildNodes.Count - 1 Then
                    m_nShopDisplayIndex = 0
                End If
                ' The page is built before navigating because DocumentCompleted writes whatever
                ' m_htmlText holds once about:blank has loaded.
                m_htmlText = MakeHtml(m_nShopDisplayIndex)
                WebBrowser1.Navigate("about:blank")
            Catch ex As Exception
                ' Any load or parse error ends here. An empty catalog does too: the index check
                ' leaves 0, MakeHtml(0) finds no element and throws, and m_xmlDoc becomes Nothing.
                m_xmlDoc = Nothing
            End Try
        Else
            m_xmlDoc = Nothing
        End If

        ' チェックした商品記録XMLファイルの読み込み
        Dim strGoodsMarkData As String = strAppPath + SystemConst.GOODS_MARKDATA_FILE
        ' The grid is cleared only when the bookmark file exists, so a missing file keeps any rows
        ' already shown.
        If File.Exists(strGoodsMarkData) Then
            ' Datagridviewの全行削除
            DataGridView1.Rows.Clear()
            ' 行追加
            Try
                ' Rows are restored in file order; if parsing fails partway through, the rows
                ' added so far stay in the grid.
                Dim xmlDoc As New System.Xml.XmlDocument
                xmlDoc.Load(strGoodsMarkData)
                Dim xmlItem As System.Xml.XmlElement
                Dim xmlElm As System.Xml.XmlElement = xmlDoc.DocumentElement
                For Each xmlItem In xmlElm.ChildNodes
                    ' Each restored row downloads its thumbnail synchronously, so start-up time
                    ' grows with the number of bookmarks.
                    AddRowCheckedGoodsInit(xmlItem)
                Next
            Catch ex As Exception

            End Try

        End If

        ' 起動時の時間表示
        Call DisplayDateTime()
        ' 入荷チェックと時間表示スタート
        Timer2.Start()

        ' BGMプレイリスト読み込み
        Dim strBGMPlaylistFile As String = strAppPath + SystemConst.BGM_PLAYLIST_FILE
        ' InitBGM leaves the current playlist unchanged when this file is missing or unreadable.
        InitBGM(strBGMPlaylistFile)

        ' 常に前面で表示
        Me.TopMost = m_OptGeneral_MostFront

    End Sub


    '-----------------------------------------------------------
    ' 画像リスト追加 
    '  1. 任意の拡張子の画像をリストへ追加（１つの拡張子）
    '  2. オプションの拡張子分ループ
    '-----------------------------------------------------------
    Private Sub AddImageFiles(ByVal strExtention As Object, ByVal nIcludeSubFolder As Object)

        ' Both parameters are Object. The extension is concatenated into a pattern, e.g. "png"
        ' becomes "*.png", and the Integer is cast back to a SearchOption.
        Dim files() As String = System.IO.Directory.GetFiles(m_OptImage_StrImagePath, "*." & strExtention, CType(nIcludeSubFolder, System.IO.SearchOption))
        Dim strPath As String
        For Each strPath In files
            ' Appends without a duplicate check, relying on OptionInit having cleared the list
            ' beforehand.
            m_listDisplayFiles.Add(strPath)
        Next

    End Sub

    '-----------------------------------------------------------
    ' 現在の日付時刻を表示
    '-----------------------------------------------------------
    Public Sub DisplayDateTime()

        ' 時間情報取得
        Dim thisDateTime As Date = Now

        ' 元号情報取得
        Dim nowYear As String
        ' JapaneseCalendar.GetEra numbers the listed eras from 1 upward, so GetEra minus 1 is the
        ' index into japaneseEraPeriods.
        Dim jpCalendar As JapaneseCalendar = New JapaneseCalendar()

        ' 元号の表示期間表（和暦が使われていた最初の時期 - 現代までの期間）
        Dim japaneseEraPeriods() As String = New String() {"明治", "大正", "昭和", "平成", "令和"}
        ' Braces and digits are not date specifiers, so ToString copies "{0}{1}" literally and
        ' fills in only month and day. The result is then used as a String.Format template, where
        ' {0} receives the era name and {1} the year within the era.
        nowYear = Now.ToString("{0}{1}年M月d日")

        ' 日付
        txbDate.Text = Format(Now(), "yyyy/MM/dd") + "  (" + System.String.Format(nowYear, japaneseEraPeriods(jpCalendar.GetEra(thisDateTime) - 1), jpCalendar.GetYear(thisDateTime)) + ")  " + WeekdayName(Weekday(thisDateTime), False, FirstDayOfWeek.System)
        ' 時間
        txbTime.Text = Format(Now(), "HH:mm")


    End Sub

    '-----------------------------------------------------------
    ' BGMの初期化（プレイリストの表示など
    '-----------------------------------------------------------
    Private Function InitBGM(strBGMPlaylistFile As String)

        ' プレイリストがなければ処理を抜ける
        If Not File.Exists(strBGMPlaylistFile) Then
            ' A missing file counts as success, and the list is left as it is.
            Return True
        End If

        ' 読めないプレイリストなら処理を抜ける
        Dim xmlDoc As New System.Xml.XmlDocument
        ' The list is cleared only after the document parses, so an unreadable file returns False
        ' and keeps the current playlist intact.
        Try
            xmlDoc.Load(strBGMPlaylistFile)
        Catch ex As Exception
            Return False
        End Try

        ' 既存のプレイリスト削除
        lvBGMList.Items.Clear()

        Dim xmlItem As System.Xml.XmlElement
        Dim xmlElm As System.Xml.XmlElement = xmlDoc.DocumentElement
        Dim strFile As String
        ' Each child element is expected to carry a full path in its "Value" attribute, which is
        ' the form MakeBGMXml writes.
        For Each xmlItem In xmlElm.ChildNodes
            strFile = xmlItem.GetAttribute("Value")
            ' Paths that no longer exist, or that are neither mp3 nor wav, are skipped inside
            ' RegistPlayItem.
            RegistPlayItem(strFile)
        Next


        Return True
    End Function


    '-----------------------------------------------------------
    ' Option再初期化
    '-----------------------------------------------------------
    Public Sub OptionInit()

        ' Image関係の設定を取得
        Me.m_listDisplayFiles.Clear()
        ' Both lists are cleared here; Init and the lines below refill them, so calling Init
        ' without this step would duplicate image entries.
        Me.m_OptImage_listExtentions.Clear()

        Me.m_OptImage_StrImagePath = My.Settings.Image_ImagePath
        Me.m_OptImage_BlSubFolder = My.Settings.Image_SubFolder
        ' The order of these checks becomes the grouping order of the image list.
        If My.Settings.Image_Jpg Then
            Me.m_OptImage_listExtentions.Add("jpg")
        End If
        If My.Settings.Image_Gif Then
            Me.m_OptImage_listExtentions.Add("gif")
        End If
        If My.Settings.Image_Png Then
            Me.m_OptImage_listExtentions.Add("png")
        End If
        If My.Settings.Image_Bmp Then
            Me.m_OptImage_listExtentions.Add("bmp")
        End If
        If My.Settings.Image_Wmf Then
            Me.m_OptImage_listExtentions.Add("wmf")
        End If
        If My.Settings.Image_Ico Then
            Me.m_OptImage_listExtentions.Add("ico")
        End If


        ' Stored in seconds; Init scales it to milliseconds for Timer1.
        Me.m_OptImage_Timer1 = My.Settings.Timer1
        Me.m_OptShopping_Continue = My.Settings.Shopping_Coninue
        Me.m_OptGeneral_MostFront = My.Settings.General_MostFront

    End Sub

#End Region

#Region "ボタンイベント"

    '-----------------------------------------------------------
    ' タブを切り替えた場合
    '-----------------------------------------------------------
    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged

        ' Autoplay停止
        If btnStop.Text = "Stop" Then
            ' While autoplay runs, the button reads "Stop". That text is the only record of the
            ' autoplay state, so every handler tests it.
            Timer1.Stop()
        End If

        ' 画像タブ、もしくはカタログタブ時の処理
        Dim strTabPageText As String = TabControl1.TabPages(TabControl1.SelectedIndex).Text
        ' The timer restarts only on the image and catalog tabs, so autoplay pauses on the
        ' bookmark and BGM tabs and resumes when one of those two tabs is shown again.
        If strTabPageText = "画像" OrElse strTabPageText = "カタログ" Then
            ' 再生中の場合
            If btnStop.Text = "Stop" Then
                ' Autoplay開始
                Timer1.Start()
            End If
        End If


        ' タブ毎のボタン使用可／不可
        Select Case TabControl1.TabPages(TabControl1.SelectedIndex).Text
            ' Page texts must match these literals exactly; a page with any other text falls
            ' through and leaves the buttons as they were.
            Case "画像"
                btnStop.Enabled = True
                btnPrevious.Enabled = True
                btnNext.Enabled = True
                btnCheck.Enabled = False
            Case "カタログ"
                btnStop.Enabled = True
                btnPrevious.Enabled = True
                btnNext.Enabled = True
                btnCheck.Enabled = True
            Case "ブックマーク"
                btnStop.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnCheck.Enabled = False
            Case "BGM"
                btnStop.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnCheck.Enabled = False

        End Select

    End Sub

    '-----------------------------------------------------------
    ' Autoplayボタン押下
    '-----------------------------------------------------------
    Private Sub btnStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStop.Click

        ' 再生中の場合
        If btnStop.Text = "Stop" Then
            ' Stopping only halts Timer1; music started together with autoplay keeps playing.
            Timer1.Stop()
            btnStop.Text = "Start"  ' ボタン表示を再生に
            Return
        Else
            ' Starting shows the current item at once, before the first tick, and Timer1 then
            ' advances from it.
            btnStop.Text = "Stop"   ' 停止ボタン表示に
            ' 停止中の場合
            If TabControl1.TabPages(TabControl1.SelectedIndex).Text = "画像" Then
                ' 画像
                If m_listDisplayFiles.Count > 0 Then
                    If Not pbxViewer.Image Is Nothing Then pbxViewer.Image.Dispose()
                    pbxViewer.Image = Image.FromFile(m_listDisplayFiles(m_nPicDisplayIndex))
                End If
            Else
                ' カタログ
                If Not m_xmlDoc Is Nothing Then
                    ' Without products there is no page to rebuild, so only the timer starts.
                    If m_xmlDoc.DocumentElement.ChildNodes.Count > 0 Then
                        m_htmlText = MakeHtml(m_nShopDisplayIndex)
                        WebBrowser1.Navigate("about:blank")
                    End If
                End If
            End If

            Timer1.Start()    ' 再生開始
            ' 画像と同時にBGMを再生する場合、再生開始
            If ckbxBGMWith.Checked Then
                ' PlayMusic returns immediately if a track is already open, so repeated starts do
                ' not reopen the music.
                PlayMusic()
            End If

        End If

    End Sub

    '-----------------------------------------------------------
    ' ←ボタン押下
    '-----------------------------------------------------------
    Private Sub btnPrevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrevious.Click

        ' 再生中の場合、停止する
        If btnStop.Text = "Stop" Then
            ' Manual stepping always leaves autoplay stopped, with the button set back to "Start".
            Timer1.Stop()
            btnStop.Text = "Start"
        End If

        DisplayPrevious()
    End Sub

    '-----------------------------------------------------------
    ' →ボタン押下
    '-----------------------------------------------------------
    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click

        ' 再生中の場合、停止する
        If btnStop.Text = "Stop" Then
            Timer1.Stop()
            btnStop.Text = "Start"
        End If

        DisplayNext()
    End Sub

    '-----------------------------------------------------------
    ' 入荷チェックボタン押下
    '-----------------------------------------------------------
    Private Sub btnCheck_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCheck.Click

        ' 商品データがない場合
        If m_xmlDoc Is Nothing Then
            ' Without a loaded catalog there is no current product to look up.
            Return
        End If

        ' 再生中ならとめる
        If btnStop.Text = "Stop" Then
            ' Timer1 is paused around the synchronous request, and it is restarted afterwards only
            ' if the button still reads "Stop".
            Timer1.Stop()
        End If

        Dim strGoodsID As String
        Dim xmlDoc As New System.Xml.XmlDocument
        ' いまの商品の商品番号取得
        Dim xmlElm As System.Xml.XmlElement = m_xmlDoc.DocumentElement
        Dim xmlItem As System.Xml.XmlElement = xmlElm.ChildNodes(m_nShopDisplayIndex)
        ' The ID is trimmed before it is appended to the query string of the status request.
        strGoodsID = xmlItem.GetAttribute("GoodsID").Trim()

        ' ステータスの確認XML読込
        Try
            ' The status service is expected to return a document whose first child element
            ' describes the product; only that first child is used.
            xmlDoc.Load(SystemConst.WebServer + "/api/apiGoodsStatus.aspx?gi=" + strGoodsID)
        Catch ex As Exception
            MsgBox("通信エラーが発生しました。サーバーが動作していな可能性があります。", MsgBoxStyle.Critical, "エラー")
            Return
        End Try
        xmlElm = xmlDoc.DocumentElement

        ' An empty answer adds nothing and shows no message.
        If xmlElm.ChildNodes.Count > 0 Then
            xmlItem = xmlElm.ChildNodes(0)

            ' XMLからDatagridviewへの追加
            AddRowCheckedGoods(xmlItem)

        End If

        ' 再生中なら戻す
        If btnStop.Text = "Stop" Then
            Timer1.Start()
        End If

    End Sub

    '-----------------------------------------------------------
    ' DatagridviewにXMLから1行追加（ボタンからの追加）
    '-----------------------------------------------------------
    Public Function AddRowCheckedGoods(ByVal xmlElm As System.Xml.XmlElement) As Boolean

        ' Duplicates are detected by GoodsID: a product already in the grid returns False before
        ' any image download or save.
        Dim strGoodsID As String = xmlElm.GetAttribute("GoodsID").Trim()

        ' 重複チェック
        For Each row As DataGridViewRow In DataGridView1.Rows
            If row.Cells("GoodsID").Value = strGoodsID Then
                ' 重複がある場合
                Return False
            End If
        Next

        Dim strImageCode As String = xmlElm.GetAttribute("ImageCode").Trim()
        ' The thumbnail address is built from the image code with the small "s.jpg" suffix, while
        ' the catalog page uses the same path ending in "r.jpg".
        Dim strCommonUrl As String = "http://image.moshimo.com/item_image/" + strImageCode + "/1/s.jpg"
        ' 画像が取得できない場合はイメージなしで追加
        Dim bit As System.Drawing.Bitmap = LoadThumbnail(strCommonUrl)
        ' 行追加
        Dim nIndex As Integer = DataGridView1.Rows.Add()
        ' チェックボックス
        DataGridView1("check", nIndex).Value = False
        ' 在庫情報
        Dim strStockStatus As String
        ' Status codes map to symbols as follows: "0" gives "×", "1" gives "△", "2" gives "○" and
        ' "3" gives "◎". Anything else, including a missing attribute, gives "－".
        strStockStatus = xmlElm.GetAttribute("StockStatus")
        Select Case strStockStatus
            Case "0"
                strStockStatus = "×"
            Case "1"
                strStockStatus = "△"
            Case "2"
                strStockStatus = "○"
            Case "3"
                strStockStatus = "◎"
            Case Else
                strStockStatus = "－"
        End Select

        ' The cell stores the symbol, not the numeric code, and SaveCheckedGoods writes that
        ' symbol to the file, which is why AddRowCheckedGoodsInit copies it back without mapping.
        DataGridView1("StockStatus", nIndex).Value = strStockStatus

        ' イメージ
        DataGridView1("Image", nIndex).Value = bit
        ' イメージコードタグ（イメージコードセル）
        DataGridView1("Image", nIndex).Tag = strImageCode
        ' 商品名
        DataGridView1("GoodsName", nIndex).Value = xmlElm.GetAttribute("GoodsName").Trim()
        ' 商品番号
        DataGridView1("GoodsID", nIndex).Value = xmlElm.GetAttribute("GoodsID").Trim()
        ' 最終チェック日時
        DataGridView1("CheckDateTime", nIndex).Value = Format(Now(), "yy/MM/dd HH:mm")
        ' XMLへの保存
        SaveCheckedGoods()

        Return True

    End Function

    '-----------------------------------------------------------
    ' 商品の画像取得（取得できない場合はNothing）
    '-----------------------------------------------------------
    Private Function LoadThumbnail(ByVal strUrl As String) As System.Drawing.Bitmap

        ' Any exception from the download or from decoding the image is swallowed and reported as
        ' Nothing.
        Try
            Using wc As System.Net.WebClient = New System.Net.WebClient
                Using imgStream As System.IO.Stream = wc.OpenRead(strUrl)
                    ' The bitmap is constructed from the stream while it is open, and the Using
                    ' blocks dispose the stream and the client as Return leaves them.
                    Return New System.Drawing.Bitmap(imgStream)
                End Using
            End Using
        Catch ex As Exception
            Return Nothing
        End Try

    End Function

    '-----------------------------------------------------------
    ' DatagridviewにXMLから1行追加（起動時からの復元）
    '-----------------------------------------------------------
    Public Function AddRowCheckedGoodsInit(ByVal xmlElm As System.Xml.XmlElement) As Boolean

        ' Unlike AddRowCheckedGoods, this has no duplicate check and does not save, since the rows
        ' come straight from the saved file.
        Dim strImageCode As String = xmlElm.GetAttribute("ImageCode").Trim()
        Dim strCommonUrl As String = "http://image.moshimo.com/item_image/" + strImageCode + "/1/s.jpg"
        ' 画像が取得できない場合はイメージなしで追加
        Dim bit As System.Drawing.Bitmap = LoadThumbnail(strCommonUrl)

        ' 行追加
        Dim nIndex As Integer = DataGridView1.Rows.Add()
        ' チェックボックス
        If xmlElm.GetAttribute("Check").Trim() = "True" Then
            DataGridView1("check", nIndex).Value = True
        Else
            DataGridView1("check", nIndex).Value = False
        End If
        ' 在庫状況
        DataGridView1("StockStatus", nIndex).Value = xmlElm.GetAttribute("StockStatus")
        ' イメージ
        DataGridView1("Image", nIndex).Value = bit

        ' イメージコードタグ（イメージコードセル）
        DataGridView1("Image", nIndex).Tag = strImageCode
        ' 商品名
        DataGridView1("GoodsName", nIndex).Value = xmlElm.GetAttribute("GoodsName").Trim()
        ' 商品番号
        DataGridView1("GoodsID", nIndex).Value = xmlElm.GetAttribute("GoodsID").Trim()
        ' 最終チェック日時
        DataGridView1("CheckDateTime", nIndex).Value = xmlElm.GetAttribute("CheckDateTime").Trim()

        Return True

    End Function


    '-----------------------------------------------------------
    ' オプションボタン押下
    '-----------------------------------------------------------
    Private Sub btnOption_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOption.Click
        ' 再生中の場合止める
        If btnStop.Text = "Stop" Then
            ' Autoplay pauses while the modal dialog is open and restarts afterwards if the button
            ' still reads "Stop".
            Timer1.Stop()
        End If

        Dim frm As New frmOption
        Dim bBtn As DialogResult = frm.ShowDialog(Me)
        ' オプション画面から戻ってきた場合
        If bBtn = Windows.Forms.DialogResult.OK Then

            ' 設定情報保存
            My.Settings.Image_ImagePath = frm.txbImageFolder.Text
            My.Settings.Image_SubFolder = frm.cbxSubFolder.Checked
            My.Settings.Image_Jpg = frm.ckbxJpg.Checked
            My.Settings.Image_Gif = frm.ckbxGif.Checked
            My.Settings.Image_Png = frm.ckbxPng.Checked
            My.Settings.Image_Bmp = frm.ckbxBmp.Checked
            My.Settings.Image_Wmf = frm.ckbxWmf.Checked
            My.Settings.Image_Ico = frm.ckbxIco.Checked
            ' The dialog's interval text is stored as whole seconds, which Init later multiplies
            ' by 1000.
            My.Settings.Timer1 = CType(frm.rtxbTimer1.Text, Integer)
            My.Settings.Shopping_Coninue = frm.ckbxShopContinue.Checked
            My.Settings.Shopping_MainCategory = frm.MainCategory
            My.Settings.Shopping_Category1 = frm.Category1
            My.Settings.Shopping_Category2 = frm.Category2
            My.Settings.General_MostFront = frm.ckbxMostFront.Checked
            My.Settings.Save()
            ' 再初期化
            If frm.PictureDataChanged Then
                m_nPicDisplayIndex = 0
            End If
            If frm.GoodsDataChanged Then
                m_nShopDisplayIndex = 0
            End If
            ' As at load, OptionInit must come before Init here, because it clears the image list
            ' that Init refills.
            OptionInit()
            Init()

        End If
        ' Disposed on both the OK and the cancel path, after its values have been read.
        frm.Dispose()

        ' 再生中の場合再生開始
        If btnStop.Text = "Stop" Then
            Timer1.Start()
        End If

    End Sub

    '-----------------------------------------------------------
    ' XMLへのチェック商品保存
    '-----------------------------------------------------------
    Public Function SaveCheckedGoods() As Boolean

        ' 保存先ディレクトリの取得
        Dim strAppPath As String = SystemConst.GetAppPath()
        ' Rewrites the whole bookmark file from the grid on every call; earlier file contents are
        ' not merged in.
        Dim strGoodsDataFile As String = strAppPath + SystemConst.GOODS_MARKDATA_FILE
        ' XMLファイルの作成
        Dim newXMLDoc As New System.Xml.XmlDocument()
        ' XML宣言（後付のため使用）の作成
        Dim xmlDec As System.Xml.XmlDeclaration = newXMLDoc.CreateXmlDeclaration("1.0", "UTF-8", Nothing)
        ' 宣言をXML文書の最後の子ノードとして追加
        newXMLDoc.AppendChild(xmlDec)
        ' ルート要素を作成する
        Dim newElement As System.Xml.XmlElement = newXMLDoc.CreateElement("DOC")
        ' 作成した要素をルート要素として追加する
        newXMLDoc.AppendChild(newElement)

        Dim xmlAttr As System.Xml.XmlAttribute

        ' Writes one CheckedGoods element per grid row, in display order, with the attributes that
        ' AddRowCheckedGoodsInit reads back.
        For Each row As DataGridViewRow In DataGridView1.Rows
            ' 属性テンプレート作成（共同化・・なのかなぁ・・）
            Dim xmlItem As System.Xml.XmlElement = newXMLDoc.CreateElement("CheckedGoods")
            ' チェック
            xmlAttr = newXMLDoc.CreateAttribute("Check")
            ' A cell that never received a value does not compare as True, so it is written as
            ' "False".
            If row.Cells("check").Value = True Then
                xmlAttr.Value = "True"
            Else
                xmlAttr.Value = "False"
            End If
            xmlItem.Attributes.Append(xmlAttr)
            ' 画像
            xmlAttr = newXMLDoc.CreateAttribute("ImageCode")
            ' The image code lives in the cell's Tag rather than its Value, because the Value
            ' holds the bitmap.
            xmlAttr.Value = CType(row.Cells("Image").Tag, String)
            xmlItem.Attributes.Append(xmlAttr)
            ' 在庫状況
            xmlAttr = newXMLDoc.CreateAttribute("StockStatus")
            ' Writes the displayed stock symbol, not the numeric status code.
            xmlAttr.Value = CType(row.Cells("StockStatus").Value, String)
            xmlItem.Attributes.Append(xmlAttr)

            ' 商品名
            xmlAttr = newXMLDoc.CreateAttribute("GoodsName")
            xmlAttr.Value = CType(row.Cells("GoodsName").Value, String)
            xmlItem.Attributes.Append(xmlAttr)
            ' 商品番号
            xmlAttr = newXMLDoc.CreateAttribute("GoodsID")
            xmlAttr.Value = CType(row.Cells("GoodsID").Value, String)
            xmlItem.Attributes.Append(xmlAttr)
            ' 最終チェック日時
            xmlAttr = newXMLDoc.CreateAttribute("CheckDateTime")
            xmlAttr.Value = CType(row.Cells("CheckDateTime").Value, String)
            xmlItem.Attributes.Append(xmlAttr)

            newElement.AppendChild(xmlItem)

        Next
        ' Save replaces the file at that path, and any exception it throws propagates to the
        ' caller.
        newXMLDoc.Save(strGoodsDataFile)

        Return True

    End Function

    '-----------------------------------------------------------
    ' チェックボタン押下時　各セルでチェックボックスオンオフイベント
    '-----------------------------------------------------------
    Private Sub DataGridView1_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

        ' チェック済み商品数
        Dim nCheckCnt As Integer = 0

        ' EditedFormattedValue includes the tick being made right now, before it is committed, so
        ' the count already contains the new click.
        For Each row As DataGridViewRow In DataGridView1.Rows
            If Me.DataGridView1("check", row.Index).EditedFormattedValue = True Then
                nCheckCnt = nCheckCnt + 1
            End If
        Next

        ' 指定数を超える場合
        ' 今回のチェックをはずす。
        If nCheckCnt > MAX_BOOKMARK Then
            ' For example, with three rows ticked, ticking a fourth gives a count of 4, which
            ' exceeds 3, so the new tick is undone.
            MsgBox("最大チェック可能数は" + CType(MAX_BOOKMARK, String) + "です。", MsgBoxStyle.Critical, "警告")
            ' The pending edit is committed first so that the flip below works on the committed
            ' value.
            If DataGridView1.IsCurrentCellDirty Then
                DataGridView1.CommitEdit(DataGridViewDataErrorContexts.Commit)
            End If
            ' Inverting the committed value and forcing the editing value to False reverts the
            ' click, and EndEdit then closes the edit.
            DataGridView1("check", e.RowIndex).Value = Not DataGridView1("check", e.RowIndex).Value
            CType(DataGridView1("check", e.RowIndex), DataGridViewCheckBoxCell).EditingCellFormattedValue = False
            DataGridView1.EndEdit()
        End If


    End Sub


    '-----------------------------------------------------------
    ' DatagridviewのCellをダブルクリックした場合
    '-----------------------------------------------------------
    Private Sub DataGridView1_CellMouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DataGridView1.CellMouseDoubleClick

        ' ヘッダーの場合は処理しない
        If e.RowIndex < 0 Then
            ' Header clicks have a RowIndex of -1 and no product behind them.
            Return
        End If

        ' 商品リンクURL設定
        Dim strGoodsID As String = CType(DataGridView1("GoodsID", e.RowIndex).Value, String)
        ' The product page address takes the GoodsID as its query value;
        ' LauncherFunc.LaunchProgram is given it with an empty second argument.
        Dim strGoodsLink As String = "http://www.shop.example/WebForm.aspx?c=" + strGoodsID
        ' 商品リンクでブラウザ起動
        LauncherFunc.LaunchProgram(strGoodsLink, "")

    End Sub

    '-----------------------------------------------------------
    ' DatagridviewのCellを右クリックした場合
    '-----------------------------------------------------------
    Private Sub DataGridView1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseDown

        ' Records whether the current press is the right button. The same field is also written by
        ' the image viewer and playlist handlers.
        If e.Button = Windows.Forms.MouseButtons.Right Then
            m_bIsMouseDownRight = True
        Else
            m_bIsMouseDownRight = False
        End If

    End Sub

    '-----------------------------------------------------------
    ' DatagridviewのCellを右クリックした場合
    '-----------------------------------------------------------
    Private Sub DataGridView1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseUp


        ' 右クリックの場合
        If e.Button = System.Windows.Forms.MouseButtons.Right Then


            ' クリップボードからの取得を試行する
            Dim clip As String = System.Windows.Forms.Clipboard.GetText()
            ' The clipboard entry starts disabled and is enabled only when the text passes the
            ' checks below.
            tsmiFromCB.Enabled = False

            If clip <> String.Empty Then
                ' For example, "page?BPFrame=ABC123" splits into "page" and "BPFrame=ABC123", then
                ' into "BPFrame" and "ABC123", which enables the entry. Text with two "?" or
                ' without "=" leaves it disabled.
                Dim split() As String = clip.Split("?")
                If split.Length = 2 Then
                    Dim split2() As String = split(1).Split("=")
                    If split2.Length = 2 AndAlso split2(0) = "BPFrame" Then
                        tsmiFromCB.Enabled = True
                    End If
                End If
            End If

            ' 選択行削除メニューの使用可／不可
            If Me.DataGridView1.SelectedRows.Count = 0 Then
                ' Delete is offered only when at least one row is selected.
                tsmiDelete.Enabled = False
            Else
                tsmiDelete.Enabled = True
            End If

            ' ポップアップメニュー表示
            cmsCheckGoods.Show(DataGridView1, New Point(e.X, e.Y))

        End If

    End Sub


    '-----------------------------------------------------------
    ' ブックマークメニュー「クリップボードから追加」選択時
    '-----------------------------------------------------------
    Private Sub tsmiFromCB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiFromCB.Click

        ' The clipboard is read again and split the same way as in DataGridView1_MouseUp; indexing
        ' split(1) and split2(1) relies on the text still having the shape checked there.
        Dim clip As String = System.Windows.Forms.Clipboard.GetText()
        Dim split() As String = clip.Split("?")
        Dim split2() As String = split(1).Split("=")
        ' The part after "=" is used as the goods ID, e.g. "ABC123".
        Dim goodsId As String = split2(1)

        ' ステータスの確認XML読込
        Dim xmlDoc As New System.Xml.XmlDocument
        Try
            xmlDoc.Load(SystemConst.WebServer + "/api/apiGoodsStatus.aspx?gi=" + goodsId)
        Catch ex As Exception
            MsgBox("通信エラーが発生しました。サーバーが動作していな可能性があります。", MsgBoxStyle.Critical, "エラー")
            Return
        End Try
        Dim xmlElm As System.Xml.XmlElement = xmlDoc.DocumentElement

        ' The row is added through AddRowCheckedGoods, so duplicates are refused and the file is
        ' saved.
        If xmlElm.ChildNodes.Count > 0 Then
            Dim xmlItem As System.Xml.XmlElement = xmlElm.ChildNodes(0)

            ' XMLからDatagridviewへの追加
            AddRowCheckedGoods(xmlItem)
        End If
    End Sub

    '-----------------------------------------------------------
    ' ブックマークメニュー「選択行を削除」
    '-----------------------------------------------------------
    Private Sub tsmiDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiDelete.Click

        ' Removed rows are not written out here; the removal reaches the file at the next
        ' SaveCheckedGoods, such as on closing or after an add.
        For Each row As DataGridViewRow In Me.DataGridView1.SelectedRows
            Me.DataGridView1.Rows.Remove(row)
        Next

    End Sub


    '-----------------------------------------------------------
    ' カタログの商品情報をHTMLに変換
    '-----------------------------------------------------------
    Public Function MakeHtml(ByVal nDisplayIndex As Integer) As String

        ' 表示html初期化
        Dim html As String = ""

        Dim lngMiniPrice As Long
        Dim decMiniPrice As Decimal

        ' 商品データの取得
        Dim xmlElm As System.Xml.XmlElement = m_xmlDoc.DocumentElement
        ' The caller must have a loaded m_xmlDoc and an index within range; an index past the end
        ' yields Nothing here, and the attribute reads below then throw.
        Dim xmlItem As System.Xml.XmlElement = xmlElm.ChildNodes(nDisplayIndex)

        ' HTML作成
        html = html + "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" + vbCrLf
        html = html + "<html xmlns=""http://www.w3.org/1999/xhtml"">" + vbCrLf
        html = html + "<head>"
        html = html + "<meta http-equiv=""Content-Type"" content=""application/xhtml+xml; charset=shift_jis"" />" + vbCrLf
        html = html + "<meta http-equiv=""pragma"" content=""no-cache"" />" + vbCrLf
        html = html + "<meta http-equiv=""cache-control"" content=""no-cache"" />" + vbCrLf
        html = html + "<meta content=""ブランド,財布,バック,激安,食品,ファッション,美容,ダイエット,生活用品,家電,デジモノ,スポーツ,ホビー,フリーソフト"" name=""Keywords"" />" + vbCrLf
        html = html + "<meta content=""日用品から高級ブランドまで15万品目を揃えたデパート形式の店舗です。特設ブランド会場では、コーチ、ビビアン、グッチ、ブルガリ、シャネル等の人気ブランドの商品を取り揃えています。"" name=""Description"" />" + vbCrLf
        html = html + "<title>" + vbCrLf
        html = html + "総合通販 Sample Mall" + vbCrLf
        html = html + "</title>" + vbCrLf
        html = html + "<style type=""text/css""> " + vbCrLf
        html = html + "    a:link{color:#975032;}" + vbCrLf
        html = html + "    a:visited{color:#975032;}" + vbCrLf
        html = html + "</style>" + vbCrLf
        html = html + "</head>" + vbCrLf
        html = html + "<body>" + vbCrLf

        ' 商品名のみ用意されているタグ
        html = html + "<div style=""text-align:center;color:#ffffff;font-size:small;background-color:#412b1c;"">" + WebUtility.HtmlEncode(xmlItem.GetAttribute("GoodsName")) + "</div>" + vbCrLf

        ' テーブル開始
        html = html + "<table>" + vbCrLf
        html = html + "<tr>" + vbCrLf

        ' １行目左セル
        html = html + "<td valign=""top"">" + vbCrLf
        ' 画像をタグで囲みます
        html = html + "<a href=""http://www.shop.example/WebForm.aspx?c=" + WebUtility.HtmlEncode(xmlItem.GetAttribute("GoodsID").ToString().Trim()) + """ target=""_blank""><img src=""http://image.moshimo.com/item_image/" + WebUtility.HtmlEncode(xmlItem.GetAttribute("ImageCode").Trim()) + "/1/r.jpg"" border=""0"" /></a>" + vbCrLf
        html = html + "</td>" + vbCrLf

        ' １行目右セル
        html = html + "<td valign=""top"">" + vbCrLf
        html = html + "<div style=""font-size:x-small;padding:3px;""></div>" + vbCrLf
        html = html + "<div style=""text-align:center;color:#ffffff;font-size:small;background-color:#412b1c;"">商品説明</div>" + vbCrLf
        ' The explanation is inserted without encoding, so markup inside the attribute is rendered
        ' as HTML. The goods name above is encoded and shown as plain text.
        html = html + "<div style=""font-size:x-small;padding:3px;"">" + xmlItem.GetAttribute("GoodsExplanation") + "</div>" + vbCrLf
        ' 商品説明の後にモール毎の商品リンクタグ群を入れることが可能です
        html = html + "<div style=""text-align:center;color:#ffffff;font-size:small;background-color:#412b1c;"">商品ｽﾍﾟｯｸ</div>" + vbCrLf
        ' The spec text is inserted without encoding, the same way as the explanation.
        html = html + "<div style=""font-size:x-small;padding:3px;"">" + xmlItem.GetAttribute("Spec") + "</div>" + vbCrLf
        ' MiniPrice must be numeric text; the conversion throws on anything else, including an
        ' empty attribute.
        lngMiniPrice = CType(xmlItem.GetAttribute("MiniPrice"), Long)
        ' For example, 1050 becomes 1000 once tax is removed, so the page shows "1,000" large with
        ' "（税込 1,050円)" below it. The "#" placeholders print nothing for a zero, so a price of 0
        ' shows an empty figure.
        decMiniPrice = TaxExcludedPrice(lngMiniPrice)
        ' 最安値は大きく表示
        html = html + "<div style=""color:red;text-align:center;font-size:x-large;""><strong>" + Format(decMiniPrice, "###,###,###") + "</strong>円</div>" + vbCrLf
        ' 参考価格を表示
        html = html + "<div style=""text-align:center;font-size:x-small;"">（税込 " + Format(lngMiniPrice, "###,###,###") + "円)</div>" + vbCrLf
        html = html + "</td>" + vbCrLf

        html = html + "</tr>" + vbCrLf
        html = html + "</table>" + vbCrLf
        html = html + "</body>" + vbCrLf
        html = html + "</html>" + vbCrLf

        Return html

    End Function

    '-----------------------------------------------------------
    ' 読み込み完了時にHTMLを出力
    '-----------------------------------------------------------
    Private Sub WebBrowser1_DocumentCompleted(ByVal sender As System.Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles WebBrowser1.DocumentCompleted

        ' Every completed navigation writes m_htmlText, so setting that field and then calling
        ' Navigate("about:blank") is how each product page is shown.
        WebBrowser1.Document.Write(m_htmlText)     ' HTML出力

    End Sub

    '-----------------------------------------------------------
    ' 税抜価格を返す
    '-----------------------------------------------------------
    Private Function TaxExcludedPrice(ByVal dnPrice As Decimal) As Long

        ' The arithmetic runs in Double and the result is truncated toward zero, e.g. 1000 / 1.05
        ' = 952.38… gives 952.
        Dim lnPrice As Long

        '消費税除外（１．０５で割る）
        dnPrice = Convert.ToDouble(dnPrice) / 1.05
        '小数点いか表示させない
        lnPrice = Convert.ToInt64(Fix(dnPrice))

        Return lnPrice

    End Function

#End Region

#Region "定期実行関連"


    '-----------------------------------------------------------
    ' 定期実行　次へ
    '-----------------------------------------------------------
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Each tick advances whichever tab is shown; the tab handler stops this timer on tabs
        ' other than image and catalog.
        DisplayNext()
    End Sub

    ''' <summary>
    ''' Every tab other than "画像" takes the catalog branch; the buttons that call this method are
    ''' disabled on the bookmark and BGM tabs.
    ''' </summary>
    Public Sub DisplayNext()
        ' 画像タブの場合
        If TabControl1.TabPages(TabControl1.SelectedIndex).Text = "画像" Then
            If m_listDisplayFiles.Count > 0 Then
                m_nPicDisplayIndex = m_nPicDisplayIndex + 1
                ' Wraps past the end, e.g. with 4 files, index 3 goes to 4 and back to 0.
                If m_nPicDisplayIndex > m_listDisplayFiles.Count - 1 Then
                    m_nPicDisplayIndex = 0
                End If
                If Not pbxViewer.Image Is Nothing Then pbxViewer.Image.Dispose()
                pbxViewer.Image = Image.FromFile(m_listDisplayFiles(m_nPicDisplayIndex))
            End If
        Else
            If Not m_xmlDoc Is Nothing Then
                If m_xmlDoc.DocumentElement.ChildNodes.Count > 0 Then
                    m_nShopDisplayIndex = m_nShopDisplayIndex + 1
                    Dim xmlElm As System.Xml.XmlElement = m_xmlDoc.DocumentElement
                    ' Products wrap the same way, so stepping past the last product returns to the
                    ' first.
                    If m_nShopDisplayIndex > xmlElm.ChildNodes.Count - 1 Then
                        m_nShopDisplayIndex = 0
                    End If
                    m_htmlText = MakeHtml(m_nShopDisplayIndex)
                    WebBrowser1.Navigate("about:blank")

                End If
            End If
        End If
    End Sub


    '-----------------------------------------------------------
    ' 前へ
    '-----------------------------------------------------------
    Public Sub DisplayPrevious()
        ' 画像タブの場合
        If TabControl1.TabPages(TabControl1.SelectedIndex).Text = "画像" Then
            If m_listDisplayFiles.Count > 0 Then
                m_nPicDisplayIndex = m_nPicDisplayIndex - 1
                ' Wraps below zero, e.g. with 4 files, index 0 goes to -1 and then to 3; products
                ' wrap the same way below.
                If m_nPicDisplayIndex < 0 Then
                    m_nPicDisplayIndex = m_listDisplayFiles.Count - 1
                End If
                If Not pbxViewer.Image Is Nothing Then pbxViewer.Image.Dispose()
                pbxViewer.Image = Image.FromFile(m_listDisplayFiles(m_nPicDisplayIndex))
            End If
        Else
            If Not m_xmlDoc Is Nothing Then
                If m_xmlDoc.DocumentElement.ChildNodes.Count > 0 Then
                    m_nShopDisplayIndex = m_nShopDisplayIndex - 1
                    Dim xmlElm As System.Xml.XmlElement = m_xmlDoc.DocumentElement
                    If m_nShopDisplayIndex < 0 Then
                        m_nShopDisplayIndex = xmlElm.ChildNodes.Count - 1
                    End If
                    m_htmlText = MakeHtml(m_nShopDisplayIndex)
                    WebBrowser1.Navigate("about:blank")
                End If
            End If
        End If
    End Sub



    '-----------------------------------------------------------
    ' 閲覧画像を右クリックした場合
    '-----------------------------------------------------------
    Private Sub pbxViewer_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbxViewer.MouseDown
        ' Sets the right-button field, which is also written by the grid and playlist handlers.
        If e.Button = Windows.Forms.MouseButtons.Right Then
            m_bIsMouseDownRight = True
        Else
            m_bIsMouseDownRight = False
        End If
        ' Only right-button presses go on, and the field is reset to False before the menu is
        ' considered. The menu appears only while autoplay is stopped on a tab where btnStop is
        ' enabled.
        If Not m_bIsMouseDownRight Then
            Return
        End If
        ' 一応フラグ設定
        m_bIsMouseDownRight = False

        ' Stop状態かつStartボタン表示中の場合
        If e.Button = Windows.Forms.MouseButtons.Right AndAlso btnStop.Enabled AndAlso btnStop.Text = "Start" Then
            ' ポップアップメニュー表示
            cmsViewer.Show(pbxViewer, New Point(e.X, e.Y))

        End If
    End Sub

    '-----------------------------------------------------------
    ' 表示中の画像をコピー
    '-----------------------------------------------------------
    Private Sub tsmiVWCopyImage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiVWCopyImage.Click
        ' Copies the Image object currently displayed in the picture box.
        System.Windows.Forms.Clipboard.SetImage(pbxViewer.Image)
    End Sub

    '-----------------------------------------------------------
    ' 表示中の画像のファイルパスをコピー
    '-----------------------------------------------------------
    Private Sub tsmiVWCopyPath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiVWCopyPath.Click
        ' Uses the same index as the displayed picture, so the copied path matches the picture
        ' unless the list has been rebuilt since.
        Dim strFilePath As String = m_listDisplayFiles(m_nPicDisplayIndex)
        System.Windows.Forms.Clipboard.SetText(strFilePath)
    End Sub


    '-----------------------------------------------------------
    ' 時間表示・入荷チェックタイマー
    '-----------------------------------------------------------
    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick

        ' 時間表示実行
        Call DisplayDateTime()

        ' 入荷チェックインターバル判定
        m_nCheckTimes = m_nCheckTimes + 1
        ' Returns on 3599 of every 3600 ticks; on the 3600th tick the counter resets and
        ' CheckArrival runs.
        If m_nCheckTimes < CHECK_TIMES Then
            Return
        End If
        ' 入荷チェックカウンタリセット
        m_nCheckTimes = 0

        ' 入荷チェック実行
        CheckArrival()

    End Sub

    '-----------------------------------------------------------
    ' 入荷チェック処理
    '-----------------------------------------------------------
    Private Sub CheckArrival()

        ' Set when at least one polled product comes back in stock.
        Dim bArrival As Boolean = False

        For Each row As DataGridViewRow In DataGridView1.Rows

            ' Only ticked rows are polled. UpdateRowCheckedGoods unticks a product once it is in
            ' stock, so it drops out of later polls.
            If row.Cells("check").Value = True Then
                ' 商品番号取得
                Dim strGoodsID As String = CType(row.Cells("GoodsID").Value, String)

                Dim xmlDoc As New System.Xml.XmlDocument()
                Try
                    ' Makes one synchronous request per ticked row, on the UI thread.
                    xmlDoc.Load(SystemConst.WebServer + "/api/apiGoodsStatus.aspx?gi=" + strGoodsID)
                Catch ex As Exception
                    MsgBox("通信エラーが発生しました。サーバーが動作していな可能性があります。", MsgBoxStyle.Critical, "エラー")
                    ' A failed request ends the pass at once, skipping the remaining rows and the
                    ' save at the end; rows updated earlier in the pass stay only in the grid
                    ' until the next save.
                    Return
                End Try
                Dim xmlElm As System.Xml.XmlElement = xmlDoc.DocumentElement

                Dim xmlItem As System.Xml.XmlElement
                If xmlElm.ChildNodes.Count > 0 Then
                    xmlItem = xmlElm.ChildNodes(0)
                    ' 在庫状況に応じてヒット色を変更する
                    If UpdateRowCheckedGoods(row, xmlItem) Then
                        bArrival = True
                    End If

                End If
            End If

        Next

        ' 入荷した商品がある場合
        If bArrival Then

            ' 選択セルのクリア
            Me.DataGridView1.CurrentCell = Nothing

            ' ポップアップ生成
            Dim infoDialog As New frmInformation()
            ' A modeless notice owned by this form, so it is not closed by the loop ending and
            ' stays associated with the main window.
            infoDialog.lblInformation.Text = "入荷した商品があります。"
            infoDialog.BackColor = System.Drawing.Color.Cyan
            infoDialog.Owner = Me
            ' Centred over the main form: for example, a form 800 px wide at Left 100 with a 300
            ' px dialog gives 100 + (800 - 300) \ 2 = 350.
            infoDialog.Left = Me.Left + (Me.Width - infoDialog.Width) \ 2
            infoDialog.Top = Me.Top + (Me.Height - infoDialog.Height) \ 2

            ' ポップアップ表示
            infoDialog.Show()
        End If

        ' XMLへの保存
        SaveCheckedGoods()

    End Sub

    '-----------------------------------------------------------
    ' DatagridviewにXMLから1行更新（定期チェックからの更新）
    '-----------------------------------------------------------
    Public Function UpdateRowCheckedGoods(ByVal row As System.Windows.Forms.DataGridViewRow, ByVal xmlElm As System.Xml.XmlElement) As Boolean

        ' 行番号
        Dim intRow As Integer = row.Index
        ' 在庫状況
        Dim strStockStatus As String
        ' Uses the same code-to-symbol mapping as AddRowCheckedGoods.
        strStockStatus = xmlElm.GetAttribute("StockStatus")

        Dim strStockAttr As String = "－"
        Select Case strStockStatus
            Case "0"
                strStockAttr = "×"
            Case "1"
                strStockAttr = "△"
            Case "2"
                strStockAttr = "○"
            Case "3"
                strStockAttr = "◎"
            Case Else
                strStockAttr = "－"
        End Select

        ' The symbol and check time are updated for every polled row, whether or not it is in
        ' stock.
        DataGridView1("StockStatus", intRow).Value = strStockAttr

        ' 最終チェック日時
        DataGridView1("CheckDateTime", intRow).Value = Format(Now(), "yy/MM/dd HH:mm")
        ' 在庫アリの場合
        If strStockStatus = "1" OrElse strStockStatus = "2" OrElse strStockStatus = "3" Then
            ' Statuses "1" to "3" count as arrived: the row turns pink, is unticked, and True
            ' tells CheckArrival to show the notice. "0" or an unknown code returns False and the
            ' row stays ticked.
            row.DefaultCellStyle.BackColor = Color.Pink
            ' チェック解除
            DataGridView1("check", intRow).Value = False
            Return True
        End If
        Return False

    End Function

#End Region

#Region "BGM"

    '-----------------------------------------------------------
    ' BGM再生経過時間表示用タイマー
    '-----------------------------------------------------------
    Private Sub Timer3_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer3.Tick

        ' Counts one second per tick. For example, with a 184-second track, the 185th tick exceeds
        ' the total and moves on; until then the label shows elapsed / total.
        m_nPlayProgressTime += 1
        If m_nPlayProgressTime > m_nPlayTimeAll Then
            BGM_NextPlay()
        Else
            ' A TimeSpan built from seconds prints as hh:mm:ss, e.g. 75 prints as "00:01:15".
            Dim span As TimeSpan = New TimeSpan(0, 0, m_nPlayProgressTime)
            Dim spanAll As TimeSpan = New TimeSpan(0, 0, m_nPlayTimeAll)
            Me.lblPlayProgressTime.Text = span.ToString + " / " + spanAll.ToString
        End If

    End Sub

    '-----------------------------------------------------------
    ' 再生ボタン押下
    '-----------------------------------------------------------
    Private Sub btnMusicPlay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMusicPlay.Click

        ' Clearing the remembered item means PlayMusic does not reset any earlier highlight before
        ' highlighting the track it opens.
        m_lvItemBGMPrev = Nothing
        Call PlayMusic()

    End Sub

    '-----------------------------------------------------------
    ' 次へボタン押下
    '-----------------------------------------------------------
    Private Sub btnBGMNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBGMNext.Click

        Call BGM_NextPlay()

    End Sub

    '-----------------------------------------------------------
    ' 前へボタン押下
    '-----------------------------------------------------------
    Private Sub btnBGMPrev_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBGMPrev.Click

        ' Timer3 stops and the track closes first, because PlayMusic refuses to start while
        ' m_bBGMPlaying is set.
        Timer3.Stop()
        Call CloseMusic()
        m_nPlayMusicIndex = m_nPlayMusicIndex - 1
        If m_nPlayMusicIndex < 0 Then
            ' Wraps from the first track to the last, e.g. index 0 in a 5-track list becomes 4.
            m_nPlayMusicIndex = Me.lvBGMList.Items.Count - 1
        End If
        Call PlayMusic()
    End Sub

    '-----------------------------------------------------------
    ' 次の曲を再生
    '-----------------------------------------------------------
    Private Sub BGM_NextPlay()

        ' Shared by the next button and by Timer3 when a track's time runs out.
        Timer3.Stop()
        Call CloseMusic()
        m_nPlayMusicIndex = m_nPlayMusicIndex + 1
        If m_nPlayMusicIndex >= Me.lvBGMList.Items.Count Then
            ' Wraps past the end, e.g. index 4 in a 5-track list goes to 5 and back to 0.
            m_nPlayMusicIndex = 0
        End If
        Call PlayMusic()
    End Sub

    '-----------------------------------------------------------
    ' 一時停止ボタン押下
    '-----------------------------------------------------------
    Private Sub btnBGMPause_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBGMPause.Click

        ' Pause has no effect unless a track was opened successfully.
        If m_bBGMPlaying = False Then
            Return
        End If

        If m_bBGMPausing = False Then
            ' Timer3 stops with the music so the elapsed counter stays in step when playback
            ' resumes.
            Timer3.Stop()
            PauseMusic()
        Else
            ResumeMusic()
            Timer3.Start()
        End If

        m_bBGMPausing = Not m_bBGMPausing

    End Sub

    '-----------------------------------------------------------
    ' 停止ボタン押下
    '-----------------------------------------------------------
    Private Sub btnMusicStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMusicStop.Click

        ' Stops the counter and closes the alias while keeping the index, so the next play starts
        ' the same track again.
        Timer3.Stop()

        If Not m_lvItemBGMPrev Is Nothing Then
            m_lvItemBGMPrev.BackColor = Me.lvBGMList.BackColor
        End If

        Call CloseMusic()

    End Sub

    '-----------------------------------------------------------
    ' リストカラムクリック
    '-----------------------------------------------------------
    Private Sub lvBGMList_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lvBGMList.ColumnClick

        ' Flips the column's stored direction on each click: -1 becomes 1 (ascending), then -1
        ' (descending), and so on.
        Dim sort As Integer = CType(Me.lvBGMList.Columns(e.Column).Tag, Integer) * -1
        Me.lvBGMList.Columns(e.Column).Tag = sort
        ' リストのソーターに新しいクラスを指定する
        Me.lvBGMList.ListViewItemSorter = New ListViewBGMComparer(e.Column, sort)

    End Sub

    '-----------------------------------------------------------
    ' プレイリストのアイテムをダブルクリック
    '-----------------------------------------------------------
    Private Sub lvBGMList_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvBGMList.DoubleClick

        ' タイマーストップ
        Timer3.Stop()
        ' The current track is closed first, because PlayMusic returns without doing anything
        ' while a track is open.
        CloseMusic()
        ' Uses the first selected item, which the double-click has just selected under the cursor.
        m_nPlayMusicIndex = Me.lvBGMList.SelectedItems.Item(0).Index
        PlayMusic()

        ' 全てのアイテムの選択を解除
        For Each lvi As ListViewItem In Me.lvBGMList.SelectedItems
            lvi.Selected = False
        Next

    End Sub

    '-----------------------------------------------------------
    ' 再生
    '-----------------------------------------------------------
    Private Sub PlayMusic()

        ' 再生・一時停止中なら処理せず戻す
        If m_bBGMPlaying Then
            ' Also returns while paused, since pausing leaves m_bBGMPlaying True.
            Return
        End If

        ' 1.プレイリストが存在する
        If Me.lvBGMList.Items.Count = 0 Then
            MsgBox("再生するファイルがありません。", MsgBoxStyle.Exclamation, "警告")
            Return
        End If

        ' 前の曲のバックカラーを戻す
        If Not m_lvItemBGMPrev Is Nothing Then
            ' The previous track's highlight is cleared before the highlight moves to the new
            ' item.
            m_lvItemBGMPrev.BackColor = Me.lvBGMList.BackColor
        End If

        ' 曲数より先の曲は先頭から再生
        If m_nPlayMusicIndex >= Me.lvBGMList.Items.Count Then
            ' Covers a list that shrank after the index was set.
            m_nPlayMusicIndex = 0
        End If
        m_lvItemBGMPrev = Me.lvBGMList.Items(Me.m_nPlayMusicIndex)
        ' 再生曲情報表示
        m_lvItemBGMPrev.BackColor = Color.SkyBlue
        ' ハードコードで・・・ごめんさい！
        Dim strFilePath As String = m_lvItemBGMPrev.SubItems(7).Text + "\" + m_lvItemBGMPrev.Text
        ' The title falls back to the file name when the track has no title, and " / artist" is
        ' appended when an artist is known.
        If m_lvItemBGMPrev.SubItems(1).Text.Length = 0 Then
            Me.lblBGMPlayTitle.Text = m_lvItemBGMPrev.Text
        Else
            Me.lblBGMPlayTitle.Text = m_lvItemBGMPrev.SubItems(1).Text
        End If
        If m_lvItemBGMPrev.SubItems(3).Text.Length > 0 Then
            Me.lblBGMPlayTitle.Text = Me.lblBGMPlayTitle.Text + " / " + m_lvItemBGMPrev.SubItems(3).Text
        End If

        ' A one-second interval matches the one-second-per-tick counting in Timer3_Tick.
        Me.Timer3.Interval = 1000

        ' 再生曲を開く
        Dim mciCommand As String

        ' コマンド列の作成
        mciCommand = "open """ & strFilePath & """ alias " & m_aliasName
        ' コマンドの発行
        If mciSendString(mciCommand, Nothing, 0, IntPtr.Zero) <> 0 Then
            ' mciSendStringにエラーが発生した場合は、即座に、関数を抜ける。
            m_nPlayTimeAll = 0
            ' On a failed open, the total and progress are both 0 and the timer still starts. The
            ' first tick makes progress 1, which exceeds 0, so BGM_NextPlay skips to the next
            ' track about a second later.
            m_nPlayProgressTime = m_nPlayTimeAll
            Timer3.Start()
            Return
        End If

        ' Marks the alias as open, so later calls to PlayMusic refuse to start until CloseMusic
        ' clears the flag.
        m_bBGMPlaying = True

        ' 再生時間を取得
        m_nPlayProgressTime = 0
        ' GetMusicTime returns the MCI "length" reply, which is read as milliseconds.
        m_nPlayTimeAll = GetMusicTime()
        ' Milliseconds are rounded up to whole seconds: for example, 183500 ms gives 183 + 1 =
        ' 184, while 184000 ms stays 184.
        m_nPlayTimeAll = m_nPlayTimeAll \ 1000 + IIf(m_nPlayTimeAll Mod 1000 > 0, 1, 0)
        ' メーター初期化
        Timer3.Start()

        ' 再生コマンド送信
        mciCommand = "play " & m_aliasName
        ' コマンドの発行
        mciSendString(mciCommand, Nothing, 0, IntPtr.Zero)

    End Sub

    '-----------------------------------------------------------
    ' 再生時間取得（ミリ秒
    '-----------------------------------------------------------
    Private Function GetMusicTime() As Double

        ' A 255-character buffer receives the text of the status reply.
        Dim sLen As New System.Text.StringBuilder(255)
        Dim NowsMusicTime As Double

        ' 曲の長さを取得
        mciSendString("status " & m_aliasName & " length", sLen, sLen.Capacity, IntPtr.Zero)

        ' 文字列を数値に変換(ミリ秒)
        NowsMusicTime = Val(sLen.ToString())

        ' Val reads the leading number of the reply, and an empty reply gives 0.
        Return NowsMusicTime

    End Function

    '-----------------------------------------------------------
    ' 一時停止
    '-----------------------------------------------------------
    Private Sub PauseMusic()

        ' Pause and resume act on the shared alias, so they affect only the track that PlayMusic
        ' opened.
        Dim mciCommand As String

        ' 一時停止コマンド送信
        mciCommand = "pause " + m_aliasName
        mciSendString(mciCommand, Nothing, 0, IntPtr.Zero)

    End Sub

    '-----------------------------------------------------------
    ' 一時停止より再開
    '-----------------------------------------------------------
    Private Sub ResumeMusic()

        Dim mciCommand As String

        ' 再開コマンド送信
        mciCommand = "resume " + m_aliasName
        mciSendString(mciCommand, Nothing, 0, IntPtr.Zero)

    End Sub


    '-----------------------------------------------------------
    ' 停止
    '-----------------------------------------------------------
    Private Sub CloseMusic()

        Dim mciCommand As String

        ' The flags are cleared before the commands so PlayMusic can run right afterwards; stop
        ' and close are sent even when nothing is open.
        m_bBGMPlaying = False
        m_bBGMPausing = False

        ' 停止コマンド送信
        mciCommand = "stop " + m_aliasName
        mciSendString(mciCommand, Nothing, 0, IntPtr.Zero)
        ' クローズ
        mciCommand = "close " + m_aliasName
        ' Close releases the alias name so the next "open … alias" in PlayMusic can reuse it.
        mciSendString(mciCommand, Nothing, 0, IntPtr.Zero)

    End Sub

    '-----------------------------------------------------------
    ' フォルダボタン押下
    '-----------------------------------------------------------
    Private Sub btnBGMFolderSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBGMFolderSelect.Click

        ' フォルダ選択ダイアログボックス
        Dim folderDlg As New FolderBrowserDialog
        ' ダイアログの説明文を指定する
        folderDlg.Description = "音楽を保存したフォルダを指定してください。"
        ' 最初に選択するルートフォルダを指定する
        folderDlg.RootFolder = System.Environment.SpecialFolder.Desktop
        ' 最初に選択するフォルダを指定する
        folderDlg.SelectedPath = _
           System.Environment.GetFolderPath(Environment.SpecialFolder.Personal)
        ' ユーザーが新しいフォルダを作成できるようにする
        folderDlg.ShowNewFolderButton = True
        ' ダイアログを表示する
        If folderDlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            ' 選択されたフォルダ名を表示する
            Me.txbBGMFolder.Text = folderDlg.SelectedPath
        End If

    End Sub

    '-----------------------------------------------------------
    ' 取り込みボタン押下
    '-----------------------------------------------------------
    Private Sub btnBGMFromFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBGMFromFile.Click

        ' 1.フォルダの選択確認
        If Not Directory.Exists(Me.txbBGMFolder.Text) Then
            MsgBox("再生ファイルのあるフォルダを指定してください。", MsgBoxStyle.Exclamation, "エラー")
            Return
        End If
        ' 2.スキャン対象の選択確認
        If Me.ckbxMp3.Checked = False AndAlso Me.ckbxWav.Checked = False Then
            ' With neither extension chosen there is nothing to scan.
            MsgBox("対象がチェックされていません。", MsgBoxStyle.Exclamation, "エラー")
            Return
        End If

        ' スキャン対象取得
        Dim listExtentions As New List(Of String)
        If Me.ckbxMp3.Checked Then
            listExtentions.Add("mp3")
        End If
        If Me.ckbxWav.Checked Then
            listExtentions.Add("wav")
        End If

        Dim nIcludeSubFolder As Integer
        ' Uses the same SearchOption-as-Integer pattern as Init, cast back in the GetFiles call.
        If Me.ckbxBGMUseSubfolder.Checked Then
            nIcludeSubFolder = SearchOption.AllDirectories
        Else
            nIcludeSubFolder = SearchOption.TopDirectoryOnly
        End If

        ' 既存のプレイリスト削除
        Me.lvBGMList.Items.Clear()

        ' スキャン実行
        Dim strExtention As String
        Dim files() As String
        Dim strFile As String
        ' The old playlist was cleared above, so this scan replaces it rather than appending.
        ' Files are grouped by extension, mp3 first when both are chosen.
        For Each strExtention In listExtentions

            ' Scans with a pattern such as "*.mp3", including subfolders when the checkbox is set.
            files = System.IO.Directory.GetFiles(Me.txbBGMFolder.Text, "*." + strExtention, CType(nIcludeSubFolder, System.IO.SearchOption))
            For Each strFile In files
                RegistPlayItem(strFile)
            Next

        Next
    End Sub

    '-----------------------------------------------------------
    ' 再生リストへ登録
    '-----------------------------------------------------------
    Public Sub RegistPlayItem(ByVal strFilePath As String)

        ' ファイル存在チェック
        If Not File.Exists(strFilePath) Then
            ' Missing paths are ignored silently; InitBGM and file drops rely on this.
            Return
        End If

        ' 拡張子で場合分け
        Dim lvItem As ListViewItem
        ' The extension is compared in lower case, so ".MP3" and ".Wav" are accepted; anything
        ' else returns without adding an item.
        Select Case Path.GetExtension(strFilePath).ToLower
            Case ".wav"
                lvItem = New ListViewItem()
                ' For wav files only the name, time and folder are filled. The title, artist,
                ' album, track and year subitems are added empty so that later columns keep their
                ' positions.
                Dim mciInfo As MCI = New MCI()
                lvItem.Text = System.IO.Path.GetFileName(strFilePath)
                lvItem.SubItems.Add("")
                ' GetTime's result is used as the seconds argument of the TimeSpan, e.g. 125 shows
                ' as "00:02:05".
                Dim span As TimeSpan = New TimeSpan(0, 0, mciInfo.GetTime(strFilePath))
                lvItem.SubItems.Add(span.ToString)
                lvItem.SubItems.Add("")
                lvItem.SubItems.Add("")
                lvItem.SubItems.Add("")
                lvItem.SubItems.Add("")
                ' The folder in subitem 7, combined with the file name in Text, rebuilds the full
                ' path in PlayMusic, MakeBGMXml and the copy menu.
                lvItem.SubItems.Add(Path.GetDirectoryName(strFilePath))
            Case ".mp3"
                lvItem = New ListViewItem()
                ' After GetInfo, its properties fill subitems 1 to 6 in column order: title, time,
                ' artist, album, track and year.
                Dim mp3Info As MP3 = New MP3()
                mp3Info.GetInfo(strFilePath)
                lvItem.Text = System.IO.Path.GetFileName(strFilePath)
                lvItem.SubItems.Add(mp3Info.Title)
                lvItem.SubItems.Add(mp3Info.PlayTime)
                lvItem.SubItems.Add(mp3Info.Artist)
                lvItem.SubItems.Add(mp3Info.AlbumTitle)
                lvItem.SubItems.Add(mp3Info.TrackNo)
                lvItem.SubItems.Add(mp3Info.SaleYear)
                lvItem.SubItems.Add(Path.GetDirectoryName(strFilePath))

            Case Else
                Return
        End Select

        ' 追加
        Me.lvBGMList.Items.Add(lvItem)

    End Sub

    '-----------------------------------------------------------
    ' ドラッグ開始（アイテム移動用）
    '-----------------------------------------------------------
    Private Sub lvBGMList_ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles lvBGMList.ItemDrag

        ' Clears the remembered drop highlight so a new drag starts without an earlier target to
        ' restore.
        m_lvItemHighLight = Nothing
        ' The selected-items collection is the drag payload; DragOver and DragDrop recognise it by
        ' type to tell an internal move from a file drop.
        Me.lvBGMList.DoDragDrop(Me.lvBGMList.SelectedItems, DragDropEffects.Move)

    End Sub

    '-----------------------------------------------------------
    ' ドラッグ中
    '-----------------------------------------------------------
    Private Sub lvBGMList_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lvBGMList.DragOver
        'ドラッグされているものがファイルかどうか調べる
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            ' ファイル追加処理
            e.Effect = DragDropEffects.Link
        Else
            ' アイテム移動処理
            e.Effect = DragDropEffects.Move
            ' Only a drag carrying this list's selection counts as a move; any other data gets no
            ' effect.
            If e.Data.GetDataPresent(GetType(System.Windows.Forms.ListView.SelectedListViewItemCollection)) Then
                If e.Effect <> DragDropEffects.None Then
                    ' マウスカーソルの下にアイテムがあるか調べる
                    Dim targetItem As ListViewItem
                    Dim ptCursor As New Point(e.X, e.Y)
                    ptCursor = Me.lvBGMList.PointToClient(ptCursor)
                    ' The cursor position arrives in screen coordinates and is converted to list
                    ' coordinates before hit-testing.
                    targetItem = Me.lvBGMList.GetItemAt(ptCursor.X, ptCursor.Y)
                    If Not targetItem Is Nothing Then
                        ' 選択中アイテムと同アイテムの場合なにもしない
                        For Each targetSourceItem As ListViewItem In Me.lvBGMList.SelectedItems
                            ' Hovering over one of the dragged items shows no-drop.
                            If targetItem Is targetSourceItem Then
                                e.Effect = DragDropEffects.None
                                Exit For
                            End If
                        Next
                        ' アイテムの下に移動する
                        If e.Effect <> DragDropEffects.None Then
                            ' ハイライトの解除
                            If Not m_lvItemHighLight Is Nothing Then
                                ' Only one item is highlighted at a time: the previous target gets
                                ' its saved colour back before the new one turns Aqua.
                                m_lvItemHighLight.SubItems(0).BackColor = m_colorPrevLvItemHighLight
                            End If

                            m_colorPrevLvItemHighLight = targetItem.SubItems(0).BackColor
                            targetItem.SubItems(0).BackColor = Color.Aqua
                            m_lvItemHighLight = targetItem
                        End If
                    End If
                Else
                    ' マウスカーソルをNoDropにする
                    e.Effect = DragDropEffects.None
                End If
            Else
                e.Effect = DragDropEffects.None
            End If
        End If
    End Sub

    '-----------------------------------------------------------
    ' ドロップ
    '-----------------------------------------------------------
    Private Sub lvBGMList_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lvBGMList.DragDrop

        ' Anything that is neither files nor a list selection is ignored.
        If e.Data.GetDataPresent(DataFormats.FileDrop) = False _
            AndAlso e.Data.GetDataPresent(GetType(System.Windows.Forms.ListView.SelectedListViewItemCollection)) = False Then
            Return
        End If

        Dim targetItem As ListViewItem = Nothing

        ' Dropped files go through RegistPlayItem, which skips missing paths and types other than
        ' mp3 and wav, and appends at the end.
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            ' ファイル追加
            ' ドロップ操作を行われているファイルを調べる
            Dim files() As String = CType(e.Data.GetData(DataFormats.FileDrop), String())
            ' ファイルを再生リストへ登録
            Dim s As String
            For Each s In files
                RegistPlayItem(s)
            Next
        End If

        ' ドラッグされているものがこのコントロールから移動操作でドロップされたかを調べる
        If e.Data.GetDataPresent(GetType(System.Windows.Forms.ListView.SelectedListViewItemCollection)) Then
            ' ハイライトの解除
            If Not m_lvItemHighLight Is Nothing Then
                ' Removes the Aqua highlight left by DragOver.
                m_lvItemHighLight.SubItems(0).BackColor = m_colorPrevLvItemHighLight
            End If
            m_lvItemHighLight = Nothing

            ' 移動するアイテムを取り出す
            Dim selectedListViewItemCollection As _
               System.Windows.Forms.ListView.SelectedListViewItemCollection
            selectedListViewItemCollection = CType(e.Data.GetData(GetType(System.Windows.Forms.ListView.SelectedListViewItemCollection)), _
              System.Windows.Forms.ListView.SelectedListViewItemCollection)
            ' 移動先アイテムを取り出す
            Dim targetPoint As Point
            ' The drop point is converted from screen to list coordinates to find the target item.
            targetPoint = Me.lvBGMList.PointToClient(New Point(e.X, e.Y))
            targetItem = Me.lvBGMList.GetItemAt(targetPoint.X, targetPoint.Y)
            ' アイテムを移動する
            For Each sourceLvItem As ListViewItem In selectedListViewItemCollection
                ' ドロップするアイテムをコピーしてクローン作成
                Dim targetLvItem As ListViewItem = CType(sourceLvItem.Clone, ListViewItem)
                ' Dropping below the last item appends the clones. Dropping on an item inserts
                ' clones before it and then removes the originals, which keeps the dragged order:
                ' A B C D with A and B dropped on D becomes B C A' D, then C A' B' D.
                If targetItem Is Nothing Then
                    ' リストの一番最後にコピーを追加
                    Me.lvBGMList.Items.Add(targetLvItem)
                Else
                    ' ドロップされるアイテムの位置にコピーを挿入
                    Me.lvBGMList.Items.Insert(targetItem.Index, targetLvItem)
                End If
                ' 元アイテムを削除
                sourceLvItem.Remove()
            Next
        End If


    End Sub

    '-----------------------------------------------------------
    ' プレイリスト保存
    '  アプリケーションパスへ保存
    '-----------------------------------------------------------
    Private Function SaveBGM()

        ' 保存先ディレクトリの取得
        Dim strAppPath As String = SystemConst.GetAppPath()
        ' Writes the playlist next to the application, where InitBGM reads it at start-up; called
        ' when the form closes.
        Dim strBGMPlaylistFile As String = strAppPath + SystemConst.BGM_PLAYLIST_FILE
        Dim xmlDoc As System.Xml.XmlDocument = Me.MakeBGMXml()
        xmlDoc.Save(strBGMPlaylistFile)

        Return True

    End Function

    '-----------------------------------------------------------
    ' プレイリスト保存
    '  指定パスへ保存
    '-----------------------------------------------------------
    Private Function SaveBGM(ByVal strBGMPlaylistFile As String)

        ' Produces the same XML as the default playlist, so a saved .ply file can be loaded back
        ' through btnOpenPlaylist and InitBGM.
        Dim xmlDoc As System.Xml.XmlDocument = Me.MakeBGMXml()
        xmlDoc.Save(strBGMPlaylistFile)

        Return True

    End Function

    '-----------------------------------------------------------
    ' XMLの作成（プレイリスト）
    '-----------------------------------------------------------
    Private Function MakeBGMXml() As System.Xml.XmlDocument

        Dim lvi As ListViewItem
        Dim strTarget As String = ""

        ' XMLファイルの作成
        Dim newXMLDoc As New System.Xml.XmlDocument()

        ' XML宣言の作成と追加
        Dim newElement As System.Xml.XmlElement = _
            XmlFunc.NewXml(newXMLDoc)

        Dim xmlAttr As System.Xml.XmlAttribute
        Dim xmlItem As System.Xml.XmlElement

        ' Writes one "File" element per list item in the current display order, so sorting and
        ' drag moves are kept in the saved playlist.
        For Each lvi In Me.lvBGMList.Items

            ' 属性テンプレート作成（共同化・・なのかなぁ・・）
            xmlItem = newXMLDoc.CreateElement("File")
            ' ファイルパス
            xmlAttr = newXMLDoc.CreateAttribute("Value")
            ' The full path is the folder subitem, then "\", then the file name, which is the form
            ' InitBGM passes back to RegistPlayItem.
            strTarget = lvi.SubItems(7).Text + "\" + lvi.Text
            xmlAttr.Value = strTarget
            xmlItem.Attributes.Append(xmlAttr)

            newElement.AppendChild(xmlItem)
        Next

        Return newXMLDoc

    End Function

    '-----------------------------------------------------------
    ' プレイリスト外部保存ボタン押下
    '-----------------------------------------------------------
    Private Sub btnSavePlaylist_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSavePlaylist.Click

        Dim saveDlg As New SaveFileDialog()
        saveDlg.FileName = ""
        saveDlg.Filter = "playファイル(*.ply)|*.ply|すべてのファイル(*.*)|*.*"
        ' FilterIndex 2 selects the all-files filter by default, and DefaultExt adds ".ply" when
        ' the typed name has no extension.
        saveDlg.FilterIndex = 2
        saveDlg.Title = "プレイリストを外部保存します"
        saveDlg.RestoreDirectory = True
        saveDlg.OverwritePrompt = True
        saveDlg.CheckPathExists = True
        saveDlg.DefaultExt = "ply"
        ' ダイアログを表示する
        If saveDlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
            SaveBGM(saveDlg.FileName)
        End If

    End Sub

    '-----------------------------------------------------------
    ' プレイリスト読込ボタン押下
    '-----------------------------------------------------------
    Private Sub btnOpenPlaylist_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpenPlaylist.Click

        Dim openDlg As New OpenFileDialog()
        openDlg.FileName = ""
        openDlg.Filter = "playファイル(*.ply)|*.ply|すべてのファイル(*.*)|*.*"
        ' Opens with the .ply filter selected.
        openDlg.FilterIndex = 1
        openDlg.Title = "プレイリストを選択してください"
        openDlg.RestoreDirectory = True
        openDlg.CheckFileExists = True
        openDlg.CheckPathExists = True
        ' ダイアログを表示する
        If openDlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' InitBGM replaces the playlist only when the chosen file parses.
            InitBGM(openDlg.FileName)
        End If

    End Sub

    '-----------------------------------------------------------
    ' プレイリストでマウスボタン押下
    '-----------------------------------------------------------
    Private Sub lvBGMList_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lvBGMList.MouseDown

        ' Records whether the current press is the right button.
        If e.Button = Windows.Forms.MouseButtons.Right Then
            m_bIsMouseDownRight = True
        Else
            m_bIsMouseDownRight = False
        End If

    End Sub

    '-----------------------------------------------------------
    ' プレイリストを右クリックした場合
    '-----------------------------------------------------------
    Private Sub lvBGMList_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lvBGMList.MouseUp

        ' The menu needs a right press recorded by MouseDown on this list and a right release. The
        ' field is cleared after it is read, so each press opens at most one menu.
        If Not m_bIsMouseDownRight Then
            Return
        End If
        m_bIsMouseDownRight = False

        If e.Button = Windows.Forms.MouseButtons.Right Then
            Dim targetItem As ListViewItem = Nothing
            ' The menu appears only when the release is over an item.
            targetItem = Me.lvBGMList.GetItemAt(e.X, e.Y)
            ' アイテム上の場合、ポップアップメニュー表示
            If Not targetItem Is Nothing Then
                cmsBGM.Show(lvBGMList, New Point(e.X, e.Y))
            End If
        End If

    End Sub

    '-----------------------------------------------------------
    ' プレイリストメニュー「削除」
    '-----------------------------------------------------------
    Private Sub tsmiBGMdelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiBGMdelete.Click

        ' The stored play index is not adjusted, so next and previous count from the same position
        ' in the shortened list.
        For Each lvi As ListViewItem In Me.lvBGMList.SelectedItems
            lvi.Remove()
        Next

    End Sub

    '-----------------------------------------------------------
    ' プレイリストメニュー「全て選択」
    '-----------------------------------------------------------
    Private Sub tsmiBGMSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiBGMSelectAll.Click

        BGMSelectAll()

    End Sub

    '-----------------------------------------------------------
    ' プレイリストでキー押下（Ctrl+Aで全て選択）
    '-----------------------------------------------------------
    Private Sub lvBGMList_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lvBGMList.KeyDown

        ' Ctrl+A selects every playlist item.
        If e.KeyCode = Keys.A AndAlso e.Control Then
            BGMSelectAll()
        End If

    End Sub

    '-----------------------------------------------------------
    ' プレイリストの全アイテムを選択
    '-----------------------------------------------------------
    Private Sub BGMSelectAll()

        For Each lvi As ListViewItem In Me.lvBGMList.Items
            lvi.Selected = True
        Next

    End Sub

    '-----------------------------------------------------------
    ' プレイリストメニュー「曲名コピー」
    '-----------------------------------------------------------
    Private Sub tsmiBGMCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiBGMCopy.Click

        Dim nCol As Integer
        Dim lvi As ListViewItem
        Dim strLine As String
        ' The header names seven columns. Each line starts with the full path and then adds
        ' subitems 1 to Columns.Count - 2.
        Dim strAll As String = "ファイル名" & vbTab & "曲名" & vbTab & "時間" & vbTab & "アーティスト" & vbTab & "アルバム" & vbTab & "トラック" & vbTab & "年" & vbCrLf
        strLine = ""

        For Each lvi In Me.lvBGMList.SelectedItems
            strLine = lvi.SubItems(7).Text + "\" + lvi.Text
            ' With the eight playlist columns this runs from 1 to 6, title through year, leaving
            ' out the folder because it is already part of the path.
            For nCol = 1 To Me.lvBGMList.Columns.Count - 2
                strLine = strLine + vbTab + lvi.SubItems(nCol).Text
            Next
            strAll = strAll + strLine + vbCrLf
        Next

        If strAll.Length = 0 Then
            Return
        End If

        System.Windows.Forms.Clipboard.SetText(strAll)

    End Sub

    '-----------------------------------------------------------
    ' Aboutボタン押下
    '-----------------------------------------------------------
    Private Sub btnAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAbout.Click

        Dim frm As New frmBPFrameAbout()
        frm.ShowDialog(Me)
        frm.Dispose()

    End Sub


    '-----------------------------------------------------------
    ' リストビューの比較関数定義クラス
    '-----------------------------------------------------------
    Private Class ListViewLauncherComparer
        Implements IComparer

        '-----------------------------------------------------------
        ' コンストラクター
        '-----------------------------------------------------------
        Public Sub New()
        End Sub

        '-----------------------------------------------------------
        ' xがyより大きい場合は正、小さい場合は負、等しい場合は0を返す
        ' IcomparerインターフェースのComapreメソッドの実装
        '-----------------------------------------------------------
        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare

            ' Orders items by their current Index, so sorting with this comparer keeps the
            ' existing order.
            Return CType(x, ListViewItem).Index - CType(y, ListViewItem).Index

        End Function

    End Class

    '-----------------------------------------------------------
    ' リストビューの比較関数定義クラス
    '-----------------------------------------------------------
    Private Class ListViewBGMComparer
        Implements IComparer

        ''' <summary>
        ''' Index into SubItems of the column being sorted, 0 to 7.
        ''' </summary>
        Private m_nColumn As Integer
        ''' <summary>
        ''' 1 for ascending or -1 for descending; multiplying each comparison by it reverses the
        ''' order.
        ''' </summary>
        Private m_nSort As Integer

        '-----------------------------------------------------------
        ' コンストラクター
        '-----------------------------------------------------------
        Public Sub New(ByVal nColumn As Integer, ByVal nSort As Integer)
            m_nColumn = nColumn
            m_nSort = nSort
        End Sub

        '-----------------------------------------------------------
        ' xがyより大きい場合は正、小さい場合は負、等しい場合は0を返す
        ' IcomparerインターフェースのComapreメソッドの実装
        '-----------------------------------------------------------
        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
            Dim sx As String = CType(x, ListViewItem).SubItems(m_nColumn).Text
            Dim sy As String = CType(y, ListViewItem).SubItems(m_nColumn).Text
            Dim nCol As Integer = 0
            ' The track column is compared as numbers, with empty or non-numeric text counted as
            ' -1 so it sorts first when ascending. For example, "2" against "10" gives (2 - 10) *
            ' 1 = -8, putting 2 first where a text compare would put "10" first.
            If m_nColumn = 5 Then
                ' トラックの場合は数値見て比較かな
                ' 若干抽象化失敗の感ガ。。
                Dim tx As Integer = -1
                Dim ty As Integer = -1
                If sx.Length > 0 AndAlso IsNumeric(sx) Then
                    tx = CType(sx, Integer)
                End If
                If sy.Length > 0 AndAlso IsNumeric(sy) Then
                    ty = CType(sy, Integer)
                End If
                nCol = (tx - ty) * m_nSort

                Return nCol
            End If

            ' All other columns use String.Compare on the text. The fixed-width "hh:mm:ss" time
            ' strings therefore order by duration, and years order as text.
            nCol = String.Compare(sx, sy) * m_nSort

            Return nCol
        End Function

    End Class

#End Region

End Class
