''' <summary>
''' Password prompt whose OK and Cancel buttons set the matching DialogResult and close the form;
''' each activation clears and focuses the password box, so switching back to the window discards
''' any text already typed.
''' </summary>
Public Class DialogLicensePassCode

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub DialogLicensePassCode_Activated(sender As Object, e As System.EventArgs) Handles MyBase.Activated
        Me.TextBoxPassword.Clear()
        Me.TextBoxPassword.Focus()
    End Sub
End Class
