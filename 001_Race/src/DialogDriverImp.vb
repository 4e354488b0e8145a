' Lets the user browse for a file and shows the chosen path in a text box; OK and Cancel only set
' the dialog result and close.
Imports System.Windows.Forms

Public Class DialogDriverImp
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub ButtonOpenDlg_Click(sender As Object, e As EventArgs) Handles ButtonOpenDlg.Click
        Dim result As DialogResult

        result = OpenFileDialog1.ShowDialog()
        If result = DialogResult.OK Then
            TextBoxFileName.Text = OpenFileDialog1.FileName
        End If
    End Sub

    Private Sub DialogDriverImp_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Clearing on every Shown stops a previous path from reappearing when the same instance is
        ' reopened.
        OpenFileDialog1.FileName = ""
        TextBoxFileName.Text = ""
    End Sub
End Class
