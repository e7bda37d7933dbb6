<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOption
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txbImageFolder = New System.Windows.Forms.TextBox()
        Me.btnImageFolderSelect = New System.Windows.Forms.Button()
        Me.cbxSubFolder = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ckbxJpg = New System.Windows.Forms.CheckBox()
        Me.ckbxGif = New System.Windows.Forms.CheckBox()
        Me.ckbxPng = New System.Windows.Forms.CheckBox()
        Me.ckbxBmp = New System.Windows.Forms.CheckBox()
        Me.ckbxWmf = New System.Windows.Forms.CheckBox()
        Me.ckbxIco = New System.Windows.Forms.CheckBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.rtxbTimer1 = New System.Windows.Forms.RichTextBox()
        Me.ckbxShopContinue = New System.Windows.Forms.CheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cbxMainCategory = New System.Windows.Forms.ComboBox()
        Me.cbxCategory1 = New System.Windows.Forms.ComboBox()
        Me.cbxCategory2 = New System.Windows.Forms.ComboBox()
        Me.ckbxMostFront = New System.Windows.Forms.CheckBox()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(65, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "画像フォルダ"
        '
        'txbImageFolder
        '
        Me.txbImageFolder.Location = New System.Drawing.Point(83, 12)
        Me.txbImageFolder.Name = "txbImageFolder"
        Me.txbImageFolder.Size = New System.Drawing.Size(220, 19)
        Me.txbImageFolder.TabIndex = 1
        '
        'btnImageFolderSelect
        '
        Me.btnImageFolderSelect.Location = New System.Drawing.Point(309, 10)
        Me.btnImageFolderSelect.Name = "btnImageFolderSelect"
        Me.btnImageFolderSelect.Size = New System.Drawing.Size(75, 23)
        Me.btnImageFolderSelect.TabIndex = 2
        Me.btnImageFolderSelect.Text = "フォルダ"
        Me.btnImageFolderSelect.UseVisualStyleBackColor = True
        '
        'cbxSubFolder
        '
        Me.cbxSubFolder.AutoSize = True
        Me.cbxSubFolder.Location = New System.Drawing.Point(83, 37)
        Me.cbxSubFolder.Name = "cbxSubFolder"
        Me.cbxSubFolder.Size = New System.Drawing.Size(150, 16)
        Me.cbxSubFolder.TabIndex = 3
        Me.cbxSubFolder.Text = "サブフォルダを含む"
        Me.cbxSubFolder.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 61)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(41, 12)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "拡張子"
        '
        'ckbxJpg
        '
        Me.ckbxJpg.AutoSize = True
        Me.ckbxJpg.Location = New System.Drawing.Point(83, 59)
        Me.ckbxJpg.Name = "ckbxJpg"
        Me.ckbxJpg.Size = New System.Drawing.Size(40, 16)
        Me.ckbxJpg.TabIndex = 5
        Me.ckbxJpg.Text = "jpg"
        Me.ckbxJpg.UseVisualStyleBackColor = True
        '
        'ckbxGif
        '
        Me.ckbxGif.AutoSize = True
        Me.ckbxGif.Location = New System.Drawing.Point(129, 59)
        Me.ckbxGif.Name = "ckbxGif"
        Me.ckbxGif.Size = New System.Drawing.Size(40, 16)
        Me.ckbxGif.TabIndex = 6
        Me.ckbxGif.Text = "gif"
        Me.ckbxGif.UseVisualStyleBackColor = True
        '
        'ckbxPng
        '
        Me.ckbxPng.AutoSize = True
        Me.ckbxPng.Location = New System.Drawing.Point(175, 59)
        Me.ckbxPng.Name = "ckbxPng"
        Me.ckbxPng.Size = New System.Drawing.Size(40, 16)
        Me.ckbxPng.TabIndex = 7
        Me.ckbxPng.Text = "png"
        Me.ckbxPng.UseVisualStyleBackColor = True
        '
        'ckbxBmp
        '
        Me.ckbxBmp.AutoSize = True
        Me.ckbxBmp.Location = New System.Drawing.Point(221, 59)
        Me.ckbxBmp.Name = "ckbxBmp"
        Me.ckbxBmp.Size = New System.Drawing.Size(40, 16)
        Me.ckbxBmp.TabIndex = 8
        Me.ckbxBmp.Text = "bmp"
        Me.ckbxBmp.UseVisualStyleBackColor = True
        '
        'ckbxWmf
        '
        Me.ckbxWmf.AutoSize = True
        Me.ckbxWmf.Location = New System.Drawing.Point(267, 59)
        Me.ckbxWmf.Name = "ckbxWmf"
        Me.ckbxWmf.Size = New System.Drawing.Size(40, 16)
        Me.ckbxWmf.TabIndex = 9
        Me.ckbxWmf.Text = "wmf"
        Me.ckbxWmf.UseVisualStyleBackColor = True
        '
        'ckbxIco
        '
        Me.ckbxIco.AutoSize = True
        Me.ckbxIco.Location = New System.Drawing.Point(313, 59)
        Me.ckbxIco.Name = "ckbxIco"
        Me.ckbxIco.Size = New System.Drawing.Size(40, 16)
        Me.ckbxIco.TabIndex = 10
        Me.ckbxIco.Text = "ico"
        Me.ckbxIco.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 86)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(65, 12)
        Me.Label3.TabIndex = 11
        Me.Label3.Text = "表示間隔(秒)"
        '
        'rtxbTimer1
        '
        Me.rtxbTimer1.Location = New System.Drawing.Point(83, 83)
        Me.rtxbTimer1.Multiline = False
        Me.rtxbTimer1.Name = "rtxbTimer1"
        Me.rtxbTimer1.Size = New System.Drawing.Size(60, 19)
        Me.rtxbTimer1.TabIndex = 12
        '
        'ckbxShopContinue
        '
        Me.ckbxShopContinue.AutoSize = True
        Me.ckbxShopContinue.Location = New System.Drawing.Point(12, 115)
        Me.ckbxShopContinue.Name = "ckbxShopContinue"
        Me.ckbxShopContinue.Size = New System.Drawing.Size(200, 16)
        Me.ckbxShopContinue.TabIndex = 13
        Me.ckbxShopContinue.Text = "カタログを前回の続きから表示する"
        Me.ckbxShopContinue.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 140)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(53, 12)
        Me.Label4.TabIndex = 14
        Me.Label4.Text = "カテゴリ"
        '
        'cbxMainCategory
        '
        Me.cbxMainCategory.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxMainCategory.FormattingEnabled = True
        Me.cbxMainCategory.Location = New System.Drawing.Point(83, 137)
        Me.cbxMainCategory.Name = "cbxMainCategory"
        Me.cbxMainCategory.Size = New System.Drawing.Size(300, 20)
        Me.cbxMainCategory.TabIndex = 15
        '
        'cbxCategory1
        '
        Me.cbxCategory1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxCategory1.FormattingEnabled = True
        Me.cbxCategory1.Location = New System.Drawing.Point(83, 163)
        Me.cbxCategory1.Name = "cbxCategory1"
        Me.cbxCategory1.Size = New System.Drawing.Size(300, 20)
        Me.cbxCategory1.TabIndex = 16
        '
        'cbxCategory2
        '
        Me.cbxCategory2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxCategory2.FormattingEnabled = True
        Me.cbxCategory2.Location = New System.Drawing.Point(83, 189)
        Me.cbxCategory2.Name = "cbxCategory2"
        Me.cbxCategory2.Size = New System.Drawing.Size(300, 20)
        Me.cbxCategory2.TabIndex = 17
        '
        'ckbxMostFront
        '
        Me.ckbxMostFront.AutoSize = True
        Me.ckbxMostFront.Location = New System.Drawing.Point(12, 222)
        Me.ckbxMostFront.Name = "ckbxMostFront"
        Me.ckbxMostFront.Size = New System.Drawing.Size(100, 16)
        Me.ckbxMostFront.TabIndex = 18
        Me.ckbxMostFront.Text = "常に前面で表示"
        Me.ckbxMostFront.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(228, 252)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 19
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(309, 252)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 20
        Me.btnCancel.Text = "キャンセル"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'frmOption
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(396, 287)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.ckbxMostFront)
        Me.Controls.Add(Me.cbxCategory2)
        Me.Controls.Add(Me.cbxCategory1)
        Me.Controls.Add(Me.cbxMainCategory)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.ckbxShopContinue)
        Me.Controls.Add(Me.rtxbTimer1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.ckbxIco)
        Me.Controls.Add(Me.ckbxWmf)
        Me.Controls.Add(Me.ckbxBmp)
        Me.Controls.Add(Me.ckbxPng)
        Me.Controls.Add(Me.ckbxGif)
        Me.Controls.Add(Me.ckbxJpg)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cbxSubFolder)
        Me.Controls.Add(Me.btnImageFolderSelect)
        Me.Controls.Add(Me.txbImageFolder)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmOption"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "オプション"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txbImageFolder As System.Windows.Forms.TextBox
    Friend WithEvents btnImageFolderSelect As System.Windows.Forms.Button
    Friend WithEvents cbxSubFolder As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ckbxJpg As System.Windows.Forms.CheckBox
    Friend WithEvents ckbxGif As System.Windows.Forms.CheckBox
    Friend WithEvents ckbxPng As System.Windows.Forms.CheckBox
    Friend WithEvents ckbxBmp As System.Windows.Forms.CheckBox
    Friend WithEvents ckbxWmf As System.Windows.Forms.CheckBox
    Friend WithEvents ckbxIco As System.Windows.Forms.CheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents rtxbTimer1 As System.Windows.Forms.RichTextBox
    Friend WithEvents ckbxShopContinue As System.Windows.Forms.CheckBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cbxMainCategory As System.Windows.Forms.ComboBox
    Friend WithEvents cbxCategory1 As System.Windows.Forms.ComboBox
    Friend WithEvents cbxCategory2 As System.Windows.Forms.ComboBox
    Friend WithEvents ckbxMostFront As System.Windows.Forms.CheckBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
