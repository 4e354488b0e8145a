''' <summary>
''' Dialog for entering a target TPN. Each text change enables OK when TextBoxToTPN holds at least
''' one character and disables it when the box is empty. OK and Cancel set the matching DialogResult
''' and close the form for the caller.
''' </summary>
Public Class FormTpnEdit

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub TextBoxToTPN_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxToTPN.TextChanged
        If TextBoxToTPN.Text.Length > 0 Then
            OK_Button.Enabled = True
        Else
            OK_Button.Enabled = False
        End If


    End Sub

End Class
