Public Class frmInformation

    ''' <summary>
    ''' Clicks on the form or on either label close it.
    ''' </summary>
    Private Sub frmInformation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Click, lblInformation.Click, Label1.Click
        '画面をクリックすると画面を閉じます。

        Me.Close()
    End Sub

    Private Sub frmInformation_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        '******************************************************************************
        'メソッド名　　：フォームロード処理
        '
        '機能　　　　　：フォームロード
        '
        'returns　　　 :
        '*******************************************************************************
    End Sub

End Class
