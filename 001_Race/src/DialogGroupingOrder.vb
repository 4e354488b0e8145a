''' <summary>
''' Dialog whose OK and Cancel buttons set the matching DialogResult and close the form for the
''' caller to read; each time the form is shown, the order combo box resets to its second entry.
''' </summary>
Public Class DialogGroupingOrder

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub DialogGroupingOrder_Shown(sender As Object, e As System.EventArgs) Handles MyBase.Shown
        Me.ComboBoxOrder.SelectedIndex = 1  ' ランダム
    End Sub
End Class
