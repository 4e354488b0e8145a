' A dialog that lists drivers in a grid for the user to pick one, closing with OK on the OK button
' or a double-click on cell content.
Imports System.Windows.Forms

Public Class DialogEventDriverSuggest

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


    Public Sub SetData(ByVal pDriverList As List(Of CRaceDriver))
        ' Clearing first means repeated SetData calls replace the rows rather than append to them.
        Me.DataGridViewDriverList.Rows.Clear()
        For i As Integer = 0 To pDriverList.Count - 1
            With pDriverList(i)
                ' The first column holds the position in pDriverList, so a chosen row maps back to
                ' its list element: row with 2 means pDriverList(2).
                Me.DataGridViewDriverList.Rows.Add(i, .TpNo, .DriverName, .DriverSub, .DriverTeam)
            End With
        Next
    End Sub

    Private Sub DataGridViewDriverList_CellContentDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridViewDriverList.CellContentDoubleClick

        DialogResult = DialogResult.OK
        Close()

    End Sub
End Class
