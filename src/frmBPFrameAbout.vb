' About dialog that fills its caption and labels from the running assembly's metadata on load,
' closes on OK, and hands the text of two link labels to the shell to open. If opening a link
' throws, a message box appears instead.
Imports System
Imports System.Windows.Forms
Imports System.IO

Public Class frmBPFrameAbout

    Private Sub frmBPFrameAbout_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        '' このフォームを初期化します。

        '文字列 TitleAssembly に、アセンブリのタイトルを取得します。
        Dim TitleAssembly As String
        ' An empty Title falls back to the assembly name cut at its last dot, so "Tools.Viewer"
        ' gives "Tools".
        If My.Application.Info.Title <> "" Then
            TitleAssembly = My.Application.Info.Title
        Else
            TitleAssembly = System.IO.Path.GetFileNameWithoutExtension(My.Application.Info.AssemblyName)
        End If

        ' フォームのタイトルに タイトル を設定します。
        Me.Text = String.Format("バージョン情報 {0}", TitleAssembly)
        ' ダイアログの上部に表示されるラベルに、アプリケーション タイトルを設定します。
        Me.LabelProductName.Text = My.Application.Info.ProductName
        ' ラベル LabelVersion に バージョン情報を設定します。
        Me.LabelVersion.Text = String.Format("バージョン {0}", My.Application.Info.Version.ToString)
        ' ラベル LabelCopyright に、アセンブリから著作権を取得します。
        Me.LabelCopyright.Text = My.Application.Info.Copyright
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' OK ボタンをクリックすると、このフォームを閉じます。
        Me.Close()
    End Sub

    Private Sub lblURL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblURL.Click
        ' 'HP'をクリックすると指定リンク先へ移動します。

        Try
            ' The label's own text is the target, so it must hold something the shell can open.
            System.Diagnostics.Process.Start(lblURL.Text)
        Catch ex As Exception
            ' The message shows SystemConst.WebServer, not the label text that failed.
            MsgBox("起動に失敗しました。" & vbCrLf & SystemConst.WebServer)
        End Try
    End Sub

    Private Sub lblURLHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblURLHelp.Click
        ' 'ヘルプ'をクリックすると指定リンク先へ移動します。

        Try
            ' Same handling as the other link.
            System.Diagnostics.Process.Start(lblURLHelp.Text)
        Catch ex As Exception
            MsgBox("起動に失敗しました。" & vbCrLf & SystemConst.WebServer)
        End Try
    End Sub
End Class
