' A confirm-or-cancel dialog whose only logic sets DialogResult and closes, so the caller branches
' on the ShowDialog result.
Imports System.Windows.Forms

Public Class DialogEventEvent

    '------------------------------------------------------
    '　ボタンアクション
    '------------------------------------------------------
    ' [OK]ボタン
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
    ' キャンセルボタン
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
