' Modal password prompt that reports OK or Cancel through DialogResult and leaves the typed text
' in TextBoxPassword.
Option Strict Off
Imports System
Imports System.Data.SQLite

Public Class DialogConfigPasswd
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    ''' <summary>
    ''' Clearing on every activation keeps an earlier password from reappearing when the dialog is
    ''' reused.
    ''' </summary>
    Private Sub DialogConfigPasswd_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        TextBoxPassword.Clear()
        TextBoxPassword.Focus()
    End Sub
End Class
