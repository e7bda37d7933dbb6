Public Class frmInformation

    ''' <summary>
    ''' Only clicks on the bare form reach here; clicks on either label raise that label's event
    ''' instead.
    ''' </summary>
    Private Sub frmInformation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Click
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
