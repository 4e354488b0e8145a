' A dialog for changing the TpNo of the CRaceDriver in tmpDriverInfo, which the caller must set
' before showing it. On Shown, the current number fills the old box and the new box is cleared. OK
' writes the entry into that same object only after it passes the length check and ChkTpNumUnused
' against FormMain.con, so after an OK result the caller sees the new TpNo there.
Imports System.Windows.Forms

Public Class DialogEventDriverChangeTPN

    '------------------------------------------------------
    '　メンバ変数
    '------------------------------------------------------
    Public tmpDriverInfo As CRaceDriver


    '------------------------------------------------------
    '　ボタンアクション
    '------------------------------------------------------
    ' [OK]ボタン
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        '　変更字のチェック
        If (Me.TextBoxTpNoNew.Text.Length <> 7) Then
            MessageBox.Show("ポンダー番号は7桁で入力してください")
            Me.TextBoxTpNoNew.Focus()
            Me.TextBoxTpNoNew.SelectAll()
            Return
        End If
        '　重複チェック
        tmpDriverInfo.TpNo = Me.TextBoxTpNoNew.Text
        If tmpDriverInfo.ChkTpNumUnused(FormMain.con) = False Then
            MessageBox.Show("ポンダー番号が重複しています")
            Me.TextBoxTpNoNew.Focus()
            Me.TextBoxTpNoNew.SelectAll()
            ' Puts back the original number shown in the old box, so a rejected entry is not left
            ' on the caller's object.
            tmpDriverInfo.TpNo = Me.TextBoxTpNoOld.Text
            Return
        End If
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
    ' キャンセルボタン
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        ' Cancel needs no rollback, because TpNo is changed only on the OK path and is reverted
        ' there when the check fails.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    '------------------------------------------------------
    '　フォーム制御
    '------------------------------------------------------
    Private Sub DialogEventDriverChangeTPN_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Me.TextBoxTpNoOld.Text = tmpDriverInfo.TpNo
        Me.TextBoxTpNoNew.Text = ""
    End Sub
End Class
