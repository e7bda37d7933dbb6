<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBPFrame
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBPFrame))
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.btnStop = New System.Windows.Forms.Button()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPageImage = New System.Windows.Forms.TabPage()
        Me.pbxViewer = New System.Windows.Forms.PictureBox()
        Me.TabPageShopping = New System.Windows.Forms.TabPage()
        Me.WebBrowser1 = New System.Windows.Forms.WebBrowser()
        Me.TabPageCheckGoods = New System.Windows.Forms.TabPage()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.TabPageBGM = New System.Windows.Forms.TabPage()
        Me.btnOpenPlaylist = New System.Windows.Forms.Button()
        Me.btnSavePlaylist = New System.Windows.Forms.Button()
        Me.btnBGMFromFile = New System.Windows.Forms.Button()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.ckbxWav = New System.Windows.Forms.CheckBox()
        Me.ckbxMp3 = New System.Windows.Forms.CheckBox()
        Me.ckbxBGMWith = New System.Windows.Forms.CheckBox()
        Me.btnBGMFolderSelect = New System.Windows.Forms.Button()
        Me.lvBGMList = New System.Windows.Forms.ListView()
        Me.ckbxBGMUseSubfolder = New System.Windows.Forms.CheckBox()
        Me.txbBGMFolder = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnMusicStop = New System.Windows.Forms.Button()
        Me.btnMusicPlay = New System.Windows.Forms.Button()
        Me.btnOption = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblBGMPlayTitle = New System.Windows.Forms.Label()
        Me.lblPlayProgressTime = New System.Windows.Forms.Label()
        Me.btnBGMPause = New System.Windows.Forms.Button()
        Me.btnBGMNext = New System.Windows.Forms.Button()
        Me.btnBGMPrev = New System.Windows.Forms.Button()
        Me.btnAbout = New System.Windows.Forms.Button()
        Me.btnNext = New System.Windows.Forms.Button()
        Me.btnPrevious = New System.Windows.Forms.Button()
        Me.btnCheck = New System.Windows.Forms.Button()
        Me.ToolStripContainer1 = New System.Windows.Forms.ToolStripContainer()
        Me.cmsCheckGoods = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiFromCB = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.cmsLauncher = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiLauncherUpdate = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiLauncherDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiLauncherProperty = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsViewer = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiVWCopyImage = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiVWCopyPath = New System.Windows.Forms.ToolStripMenuItem()
        Me.Timer3 = New System.Windows.Forms.Timer(Me.components)
        Me.cmsBGM = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiBGMdelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiBGMSelectAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiBGMCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.txbTime = New System.Windows.Forms.TextBox()
        Me.txbDate = New System.Windows.Forms.TextBox()
        Me.TabControl1.SuspendLayout()
        Me.TabPageImage.SuspendLayout()
        CType(Me.pbxViewer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPageShopping.SuspendLayout()
        Me.TabPageCheckGoods.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPageBGM.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.ToolStripContainer1.ContentPanel.SuspendLayout()
        Me.ToolStripContainer1.SuspendLayout()
        Me.cmsCheckGoods.SuspendLayout()
        Me.cmsLauncher.SuspendLayout()
        Me.cmsViewer.SuspendLayout()
        Me.cmsBGM.SuspendLayout()
        Me.SuspendLayout()
        '
        'Timer1
        '
        '
        'btnStop
        '
        Me.btnStop.Location = New System.Drawing.Point(8, 7)
        Me.btnStop.Name = "btnStop"
        Me.btnStop.Size = New System.Drawing.Size(55, 23)
        Me.btnStop.TabIndex = 1
        Me.btnStop.Text = "Start"
        Me.btnStop.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPageImage)
        Me.TabControl1.Controls.Add(Me.TabPageShopping)
        Me.TabControl1.Controls.Add(Me.TabPageCheckGoods)
        Me.TabControl1.Controls.Add(Me.TabPageBGM)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(439, 285)
        Me.TabControl1.TabIndex = 0
        '
        'TabPageImage
        '
        Me.TabPageImage.Controls.Add(Me.pbxViewer)
        Me.TabPageImage.Location = New System.Drawing.Point(4, 22)
        Me.TabPageImage.Name = "TabPageImage"
        Me.TabPageImage.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageImage.Size = New System.Drawing.Size(431, 259)
        Me.TabPageImage.TabIndex = 0
        Me.TabPageImage.Text = "画像"
        Me.TabPageImage.UseVisualStyleBackColor = True
        '
        'pbxViewer
        '
        Me.pbxViewer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pbxViewer.Location = New System.Drawing.Point(3, 3)
        Me.pbxViewer.Name = "pbxViewer"
        Me.pbxViewer.Size = New System.Drawing.Size(425, 253)
        Me.pbxViewer.TabIndex = 0
        Me.pbxViewer.TabStop = False
        '
        'TabPageShopping
        '
        Me.TabPageShopping.Controls.Add(Me.WebBrowser1)
        Me.TabPageShopping.Location = New System.Drawing.Point(4, 22)
        Me.TabPageShopping.Name = "TabPageShopping"
        Me.TabPageShopping.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageShopping.Size = New System.Drawing.Size(431, 259)
        Me.TabPageShopping.TabIndex = 1
        Me.TabPageShopping.Text = "カタログ"
        Me.TabPageShopping.UseVisualStyleBackColor = True
        '
        'WebBrowser1
        '
        Me.WebBrowser1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WebBrowser1.Location = New System.Drawing.Point(3, 3)
        Me.WebBrowser1.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser1.Name = "WebBrowser1"
        Me.WebBrowser1.Size = New System.Drawing.Size(425, 253)
        Me.WebBrowser1.TabIndex = 0
        Me.WebBrowser1.Url = New System.Uri("", System.UriKind.Relative)
        '
        'TabPageCheckGoods
        '
        Me.TabPageCheckGoods.Controls.Add(Me.txbTime)
        Me.TabPageCheckGoods.Controls.Add(Me.txbDate)
        Me.TabPageCheckGoods.Controls.Add(Me.DataGridView1)
        Me.TabPageCheckGoods.Location = New System.Drawing.Point(4, 22)
        Me.TabPageCheckGoods.Name = "TabPageCheckGoods"
        Me.TabPageCheckGoods.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageCheckGoods.Size = New System.Drawing.Size(431, 259)
        Me.TabPageCheckGoods.TabIndex = 2
        Me.TabPageCheckGoods.Text = "ブックマーク"
        Me.TabPageCheckGoods.UseVisualStyleBackColor = True
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowDrop = True
        Me.DataGridView1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Location = New System.Drawing.Point(3, 24)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.RowTemplate.Height = 21
        Me.DataGridView1.Size = New System.Drawing.Size(425, 232)
        Me.DataGridView1.TabIndex = 0
        '
        'TabPageBGM
        '
        Me.TabPageBGM.Controls.Add(Me.btnOpenPlaylist)
        Me.TabPageBGM.Controls.Add(Me.btnSavePlaylist)
        Me.TabPageBGM.Controls.Add(Me.btnBGMFromFile)
        Me.TabPageBGM.Controls.Add(Me.Label12)
        Me.TabPageBGM.Controls.Add(Me.Label11)
        Me.TabPageBGM.Controls.Add(Me.Label10)
        Me.TabPageBGM.Controls.Add(Me.ckbxWav)
        Me.TabPageBGM.Controls.Add(Me.ckbxMp3)
        Me.TabPageBGM.Controls.Add(Me.ckbxBGMWith)
        Me.TabPageBGM.Controls.Add(Me.btnBGMFolderSelect)
        Me.TabPageBGM.Controls.Add(Me.lvBGMList)
        Me.TabPageBGM.Controls.Add(Me.ckbxBGMUseSubfolder)
        Me.TabPageBGM.Controls.Add(Me.txbBGMFolder)
        Me.TabPageBGM.Controls.Add(Me.Label8)
        Me.TabPageBGM.Location = New System.Drawing.Point(4, 22)
        Me.TabPageBGM.Name = "TabPageBGM"
        Me.TabPageBGM.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageBGM.Size = New System.Drawing.Size(431, 259)
        Me.TabPageBGM.TabIndex = 6
        Me.TabPageBGM.Text = "BGM"
        Me.TabPageBGM.UseVisualStyleBackColor = True
        '
        'btnOpenPlaylist
        '
        Me.btnOpenPlaylist.Image = CType(resources.GetObject("btnOpenPlaylist.Image"), System.Drawing.Image)
        Me.btnOpenPlaylist.Location = New System.Drawing.Point(75, 91)
        Me.btnOpenPlaylist.Name = "btnOpenPlaylist"
        Me.btnOpenPlaylist.Size = New System.Drawing.Size(24, 24)
        Me.btnOpenPlaylist.TabIndex = 17
        Me.btnOpenPlaylist.UseVisualStyleBackColor = True
        '
        'btnSavePlaylist
        '
        Me.btnSavePlaylist.Image = CType(resources.GetObject("btnSavePlaylist.Image"), System.Drawing.Image)
        Me.btnSavePlaylist.Location = New System.Drawing.Point(105, 91)
        Me.btnSavePlaylist.Name = "btnSavePlaylist"
        Me.btnSavePlaylist.Size = New System.Drawing.Size(24, 24)
        Me.btnSavePlaylist.TabIndex = 16
        Me.btnSavePlaylist.UseVisualStyleBackColor = True
        '
        'btnBGMFromFile
        '
        Me.btnBGMFromFile.Location = New System.Drawing.Point(348, 67)
        Me.btnBGMFromFile.Name = "btnBGMFromFile"
        Me.btnBGMFromFile.Size = New System.Drawing.Size(75, 23)
        Me.btnBGMFromFile.TabIndex = 15
        Me.btnBGMFromFile.Text = "取込"
        Me.btnBGMFromFile.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(11, 103)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(56, 12)
        Me.Label12.TabIndex = 14
        Me.Label12.Text = "プレイリスト"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(11, 16)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(115, 12)
        Me.Label11.TabIndex = 13
        Me.Label11.Text = "フォルダからリストを作成"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(207, 16)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(29, 12)
        Me.Label10.TabIndex = 11
        Me.Label10.Text = "対象"
        '
        'ckbxWav
        '
        Me.ckbxWav.AutoSize = True
        Me.ckbxWav.Location = New System.Drawing.Point(300, 15)
        Me.ckbxWav.Name = "ckbxWav"
        Me.ckbxWav.Size = New System.Drawing.Size(44, 16)
        Me.ckbxWav.TabIndex = 10
        Me.ckbxWav.Text = "wav"
        Me.ckbxWav.UseVisualStyleBackColor = True
        '
        'ckbxMp3
        '
        Me.ckbxMp3.AutoSize = True
        Me.ckbxMp3.Location = New System.Drawing.Point(252, 15)
        Me.ckbxMp3.Name = "ckbxMp3"
        Me.ckbxMp3.Size = New System.Drawing.Size(45, 16)
        Me.ckbxMp3.TabIndex = 9
        Me.ckbxMp3.Text = "mp3"
        Me.ckbxMp3.UseVisualStyleBackColor = True
        '
        'ckbxBGMWith
        '
        Me.ckbxBGMWith.AutoSize = True
        Me.ckbxBGMWith.Location = New System.Drawing.Point(184, 64)
        Me.ckbxBGMWith.Name = "ckbxBGMWith"
        Me.ckbxBGMWith.Size = New System.Drawing.Size(147, 16)
        Me.ckbxBGMWith.TabIndex = 7
        Me.ckbxBGMWith.Text = "画像と同時にBGMを再生"
        Me.ckbxBGMWith.UseVisualStyleBackColor = True
        '
        'btnBGMFolderSelect
        '
        Me.btnBGMFolderSelect.Location = New System.Drawing.Point(348, 38)
        Me.btnBGMFolderSelect.Name = "btnBGMFolderSelect"
        Me.btnBGMFolderSelect.Size = New System.Drawing.Size(75, 23)
        Me.btnBGMFolderSelect.TabIndex = 8
        Me.btnBGMFolderSelect.Text = "参照..."
        Me.btnBGMFolderSelect.UseVisualStyleBackColor = True
        '
        'lvBGMList
        '
        Me.lvBGMList.AllowDrop = True
        Me.lvBGMList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvBGMList.Location = New System.Drawing.Point(3, 121)
        Me.lvBGMList.Name = "lvBGMList"
        Me.lvBGMList.Size = New System.Drawing.Size(425, 135)
        Me.lvBGMList.TabIndex = 7
        Me.lvBGMList.UseCompatibleStateImageBehavior = False
        '
        'ckbxBGMUseSubfolder
        '
        Me.ckbxBGMUseSubfolder.AutoSize = True
        Me.ckbxBGMUseSubfolder.Location = New System.Drawing.Point(57, 64)
        Me.ckbxBGMUseSubfolder.Name = "ckbxBGMUseSubfolder"
        Me.ckbxBGMUseSubfolder.Size = New System.Drawing.Size(111, 16)
        Me.ckbxBGMUseSubfolder.TabIndex = 6
        Me.ckbxBGMUseSubfolder.Text = "サブフォルダも対象"
        Me.ckbxBGMUseSubfolder.UseVisualStyleBackColor = True
        '
        'txbBGMFolder
        '
        Me.txbBGMFolder.Location = New System.Drawing.Point(57, 40)
        Me.txbBGMFolder.Name = "txbBGMFolder"
        Me.txbBGMFolder.Size = New System.Drawing.Size(287, 19)
        Me.txbBGMFolder.TabIndex = 5
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(11, 43)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(40, 12)
        Me.Label8.TabIndex = 4
        Me.Label8.Text = "フォルダ"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "NoImage")
        Me.ImageList1.Images.SetKeyName(1, "Folder")
        '
        'btnMusicStop
        '
        Me.btnMusicStop.Image = CType(resources.GetObject("btnMusicStop.Image"), System.Drawing.Image)
        Me.btnMusicStop.Location = New System.Drawing.Point(74, 42)
        Me.btnMusicStop.Name = "btnMusicStop"
        Me.btnMusicStop.Size = New System.Drawing.Size(32, 32)
        Me.btnMusicStop.TabIndex = 1
        Me.btnMusicStop.UseVisualStyleBackColor = True
        '
        'btnMusicPlay
        '
        Me.btnMusicPlay.Image = CType(resources.GetObject("btnMusicPlay.Image"), System.Drawing.Image)
        Me.btnMusicPlay.Location = New System.Drawing.Point(41, 42)
        Me.btnMusicPlay.Name = "btnMusicPlay"
        Me.btnMusicPlay.Size = New System.Drawing.Size(32, 32)
        Me.btnMusicPlay.TabIndex = 0
        Me.btnMusicPlay.UseVisualStyleBackColor = True
        '
        'btnOption
        '
        Me.btnOption.Location = New System.Drawing.Point(273, 7)
        Me.btnOption.Name = "btnOption"
        Me.btnOption.Size = New System.Drawing.Size(75, 23)
        Me.btnOption.TabIndex = 2
        Me.btnOption.Text = "オプション"
        Me.btnOption.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.lblBGMPlayTitle)
        Me.Panel1.Controls.Add(Me.lblPlayProgressTime)
        Me.Panel1.Controls.Add(Me.btnBGMPause)
        Me.Panel1.Controls.Add(Me.btnBGMNext)
        Me.Panel1.Controls.Add(Me.btnBGMPrev)
        Me.Panel1.Controls.Add(Me.btnAbout)
        Me.Panel1.Controls.Add(Me.btnNext)
        Me.Panel1.Controls.Add(Me.btnPrevious)
        Me.Panel1.Controls.Add(Me.btnCheck)
        Me.Panel1.Controls.Add(Me.btnOption)
        Me.Panel1.Controls.Add(Me.btnStop)
        Me.Panel1.Controls.Add(Me.btnMusicPlay)
        Me.Panel1.Controls.Add(Me.btnMusicStop)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 285)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(439, 77)
        Me.Panel1.TabIndex = 1
        '
        'lblBGMPlayTitle
        '
        Me.lblBGMPlayTitle.AutoSize = True
        Me.lblBGMPlayTitle.Location = New System.Drawing.Point(186, 42)
        Me.lblBGMPlayTitle.Name = "lblBGMPlayTitle"
        Me.lblBGMPlayTitle.Size = New System.Drawing.Size(44, 12)
        Me.lblBGMPlayTitle.TabIndex = 12
        Me.lblBGMPlayTitle.Text = "Label13"
        '
        'lblPlayProgressTime
        '
        Me.lblPlayProgressTime.AutoSize = True
        Me.lblPlayProgressTime.Location = New System.Drawing.Point(186, 60)
        Me.lblPlayProgressTime.Name = "lblPlayProgressTime"
        Me.lblPlayProgressTime.Size = New System.Drawing.Size(44, 12)
        Me.lblPlayProgressTime.TabIndex = 11
        Me.lblPlayProgressTime.Text = "Label13"
        '
        'btnBGMPause
        '
        Me.btnBGMPause.Image = CType(resources.GetObject("btnBGMPause.Image"), System.Drawing.Image)
        Me.btnBGMPause.Location = New System.Drawing.Point(107, 42)
        Me.btnBGMPause.Name = "btnBGMPause"
        Me.btnBGMPause.Size = New System.Drawing.Size(32, 32)
        Me.btnBGMPause.TabIndex = 10
        Me.btnBGMPause.UseVisualStyleBackColor = True
        '
        'btnBGMNext
        '
        Me.btnBGMNext.Image = CType(resources.GetObject("btnBGMNext.Image"), System.Drawing.Image)
        Me.btnBGMNext.Location = New System.Drawing.Point(139, 42)
        Me.btnBGMNext.Name = "btnBGMNext"
        Me.btnBGMNext.Size = New System.Drawing.Size(32, 32)
        Me.btnBGMNext.TabIndex = 9
        Me.btnBGMNext.UseVisualStyleBackColor = True
        '
        'btnBGMPrev
        '
        Me.btnBGMPrev.Image = CType(resources.GetObject("btnBGMPrev.Image"), System.Drawing.Image)
        Me.btnBGMPrev.Location = New System.Drawing.Point(8, 42)
        Me.btnBGMPrev.Name = "btnBGMPrev"
        Me.btnBGMPrev.Size = New System.Drawing.Size(32, 32)
        Me.btnBGMPrev.TabIndex = 8
        Me.btnBGMPrev.UseVisualStyleBackColor = True
        '
        'btnAbout
        '
        Me.btnAbout.Location = New System.Drawing.Point(354, 7)
        Me.btnAbout.Name = "btnAbout"
        Me.btnAbout.Size = New System.Drawing.Size(75, 23)
        Me.btnAbout.TabIndex = 6
        Me.btnAbout.Text = "About"
        Me.btnAbout.UseVisualStyleBackColor = True
        '
        'btnNext
        '
        Me.btnNext.Location = New System.Drawing.Point(104, 7)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(29, 23)
        Me.btnNext.TabIndex = 5
        Me.btnNext.Text = "→"
        Me.btnNext.UseVisualStyleBackColor = True
        '
        'btnPrevious
        '
        Me.btnPrevious.Location = New System.Drawing.Point(69, 7)
        Me.btnPrevious.Name = "btnPrevious"
        Me.btnPrevious.Size = New System.Drawing.Size(29, 23)
        Me.btnPrevious.TabIndex = 4
        Me.btnPrevious.Text = "←"
        Me.btnPrevious.UseVisualStyleBackColor = True
        '
        'btnCheck
        '
        Me.btnCheck.Location = New System.Drawing.Point(139, 7)
        Me.btnCheck.Name = "btnCheck"
        Me.btnCheck.Size = New System.Drawing.Size(50, 23)
        Me.btnCheck.TabIndex = 3
        Me.btnCheck.Text = "マーク"
        Me.btnCheck.UseVisualStyleBackColor = True
        '
        'ToolStripContainer1
        '
        '
        'ToolStripContainer1.ContentPanel
        '
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.TabControl1)
        Me.ToolStripContainer1.ContentPanel.Size = New System.Drawing.Size(439, 285)
        Me.ToolStripContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ToolStripContainer1.LeftToolStripPanelVisible = False
        Me.ToolStripContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripContainer1.Name = "ToolStripContainer1"
        Me.ToolStripContainer1.RightToolStripPanelVisible = False
        Me.ToolStripContainer1.Size = New System.Drawing.Size(439, 285)
        Me.ToolStripContainer1.TabIndex = 3
        Me.ToolStripContainer1.Text = "ToolStripContainer1"
        Me.ToolStripContainer1.TopToolStripPanelVisible = False
        '
        'cmsCheckGoods
        '
        Me.cmsCheckGoods.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiFromCB, Me.tsmiDelete})
        Me.cmsCheckGoods.Name = "cmsCheckGoods"
        Me.cmsCheckGoods.Size = New System.Drawing.Size(209, 48)
        '
        'tsmiFromCB
        '
        Me.tsmiFromCB.Name = "tsmiFromCB"
        Me.tsmiFromCB.Size = New System.Drawing.Size(208, 22)
        Me.tsmiFromCB.Text = "クリップボードから追加"
        '
        'tsmiDelete
        '
        Me.tsmiDelete.Name = "tsmiDelete"
        Me.tsmiDelete.Size = New System.Drawing.Size(208, 22)
        Me.tsmiDelete.Text = "選択行を削除"
        '
        'Timer2
        '
        '
        'cmsLauncher
        '
        Me.cmsLauncher.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiLauncherUpdate, Me.tsmiLauncherDelete, Me.tsmiLauncherProperty})
        Me.cmsLauncher.Name = "cmsLauncher"
        Me.cmsLauncher.Size = New System.Drawing.Size(137, 70)
        '
        'tsmiLauncherUpdate
        '
        Me.tsmiLauncherUpdate.Name = "tsmiLauncherUpdate"
        Me.tsmiLauncherUpdate.Size = New System.Drawing.Size(136, 22)
        Me.tsmiLauncherUpdate.Text = "名前の変更"
        '
        'tsmiLauncherDelete
        '
        Me.tsmiLauncherDelete.Name = "tsmiLauncherDelete"
        Me.tsmiLauncherDelete.Size = New System.Drawing.Size(136, 22)
        Me.tsmiLauncherDelete.Text = "削除"
        '
        'tsmiLauncherProperty
        '
        Me.tsmiLauncherProperty.Name = "tsmiLauncherProperty"
        Me.tsmiLauncherProperty.Size = New System.Drawing.Size(136, 22)
        Me.tsmiLauncherProperty.Text = "プロパティ"
        '
        'cmsViewer
        '
        Me.cmsViewer.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiVWCopyImage, Me.tsmiVWCopyPath})
        Me.cmsViewer.Name = "cmsViewer"
        Me.cmsViewer.Size = New System.Drawing.Size(197, 48)
        '
        'tsmiVWCopyImage
        '
        Me.tsmiVWCopyImage.Name = "tsmiVWCopyImage"
        Me.tsmiVWCopyImage.Size = New System.Drawing.Size(196, 22)
        Me.tsmiVWCopyImage.Text = "画像をコピー"
        '
        'tsmiVWCopyPath
        '
        Me.tsmiVWCopyPath.Name = "tsmiVWCopyPath"
        Me.tsmiVWCopyPath.Size = New System.Drawing.Size(196, 22)
        Me.tsmiVWCopyPath.Text = "ファイルパスをコピー"
        '
        'Timer3
        '
        '
        'cmsBGM
        '
        Me.cmsBGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiBGMdelete, Me.tsmiBGMSelectAll, Me.tsmiBGMCopy})
        Me.cmsBGM.Name = "cmsBGM"
        Me.cmsBGM.Size = New System.Drawing.Size(137, 70)
        '
        'tsmiBGMdelete
        '
        Me.tsmiBGMdelete.Name = "tsmiBGMdelete"
        Me.tsmiBGMdelete.Size = New System.Drawing.Size(136, 22)
        Me.tsmiBGMdelete.Text = "削除"
        '
        'tsmiBGMSelectAll
        '
        Me.tsmiBGMSelectAll.Name = "tsmiBGMSelectAll"
        Me.tsmiBGMSelectAll.Size = New System.Drawing.Size(136, 22)
        Me.tsmiBGMSelectAll.Text = "全て選択"
        '
        'tsmiBGMCopy
        '
        Me.tsmiBGMCopy.Name = "tsmiBGMCopy"
        Me.tsmiBGMCopy.Size = New System.Drawing.Size(136, 22)
        Me.tsmiBGMCopy.Text = "曲名コピー"
        '
        'txbTime
        '
        Me.txbTime.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txbTime.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txbTime.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txbTime.Location = New System.Drawing.Point(219, 6)
        Me.txbTime.Name = "txbTime"
        Me.txbTime.Size = New System.Drawing.Size(70, 12)
        Me.txbTime.TabIndex = 6
        Me.txbTime.Text = "時刻"
        '
        'txbDate
        '
        Me.txbDate.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txbDate.Location = New System.Drawing.Point(3, 6)
        Me.txbDate.Name = "txbDate"
        Me.txbDate.Size = New System.Drawing.Size(210, 12)
        Me.txbDate.TabIndex = 5
        Me.txbDate.Text = "日付"
        '
        'frmBPFrame
        '
        Me.AcceptButton = Me.btnAbout
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(439, 362)
        Me.Controls.Add(Me.ToolStripContainer1)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmBPFrame"
        Me.Text = "BPFrame"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPageImage.ResumeLayout(False)
        CType(Me.pbxViewer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPageShopping.ResumeLayout(False)
        Me.TabPageCheckGoods.ResumeLayout(False)
        Me.TabPageCheckGoods.PerformLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPageBGM.ResumeLayout(False)
        Me.TabPageBGM.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ToolStripContainer1.ContentPanel.ResumeLayout(False)
        Me.ToolStripContainer1.ResumeLayout(False)
        Me.ToolStripContainer1.PerformLayout()
        Me.cmsCheckGoods.ResumeLayout(False)
        Me.cmsLauncher.ResumeLayout(False)
        Me.cmsViewer.ResumeLayout(False)
        Me.cmsBGM.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents btnStop As System.Windows.Forms.Button
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPageImage As System.Windows.Forms.TabPage
    Friend WithEvents pbxViewer As System.Windows.Forms.PictureBox
    Friend WithEvents TabPageShopping As System.Windows.Forms.TabPage
    Friend WithEvents WebBrowser1 As System.Windows.Forms.WebBrowser
    Friend WithEvents btnOption As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents ToolStripContainer1 As System.Windows.Forms.ToolStripContainer
    Friend WithEvents TabPageCheckGoods As System.Windows.Forms.TabPage
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents btnCheck As System.Windows.Forms.Button
    Friend WithEvents cmsCheckGoods As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmiFromCB As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents btnPrevious As System.Windows.Forms.Button
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnAbout As System.Windows.Forms.Button
    Friend WithEvents cmsLauncher As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmiLauncherUpdate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiLauncherDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiLauncherProperty As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsViewer As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmiVWCopyImage As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiVWCopyPath As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TabPageBGM As System.Windows.Forms.TabPage
    Friend WithEvents btnMusicStop As System.Windows.Forms.Button
    Friend WithEvents btnMusicPlay As System.Windows.Forms.Button
    Friend WithEvents Timer3 As System.Windows.Forms.Timer
    Friend WithEvents lvBGMList As System.Windows.Forms.ListView
    Friend WithEvents ckbxBGMUseSubfolder As System.Windows.Forms.CheckBox
    Friend WithEvents txbBGMFolder As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents ckbxBGMWith As System.Windows.Forms.CheckBox
    Friend WithEvents btnBGMFolderSelect As System.Windows.Forms.Button
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents ckbxWav As System.Windows.Forms.CheckBox
    Friend WithEvents ckbxMp3 As System.Windows.Forms.CheckBox
    Friend WithEvents btnBGMPause As System.Windows.Forms.Button
    Friend WithEvents btnBGMNext As System.Windows.Forms.Button
    Friend WithEvents btnBGMPrev As System.Windows.Forms.Button
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents btnBGMFromFile As System.Windows.Forms.Button
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents lblPlayProgressTime As System.Windows.Forms.Label
    Friend WithEvents btnOpenPlaylist As System.Windows.Forms.Button
    Friend WithEvents btnSavePlaylist As System.Windows.Forms.Button
    Friend WithEvents lblBGMPlayTitle As System.Windows.Forms.Label
    Friend WithEvents cmsBGM As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmiBGMdelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiBGMCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiBGMSelectAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents txbTime As System.Windows.Forms.TextBox
    Friend WithEvents txbDate As System.Windows.Forms.TextBox
End Class
