' Asks the user to pick a driver from ComboBoxNotPassedDriver and reports OK or Cancel through
' DialogResult.
Option Strict On
Imports System
Imports System.Data.SQLite

Public Class DialogChangeTpNo

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' OK is disabled on every showing and re-enabled only when the selection changes to a real
    ''' item (index above -1).
    ''' </summary>
    Private Sub DialogChangeTpNo_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        OK_Button.Enabled = False
    End Sub

    Private Sub ComboBoxNotPassedDriver_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxNotPassedDriver.SelectedIndexChanged
        If ComboBoxNotPassedDriver.SelectedIndex > -1 Then
            OK_Button.Enabled = True
        End If
    End Sub
End Class
