''' <summary>
''' Fills a grid with the event list loaded through FormMain.mEvent and hands the selected row's ID
''' and name back to the caller. Each Shown reloads the list and clears earlier results. OK, a cell
''' double-click and Copy all close with OK only when a row is selected, and CopyFlg records whether
''' Copy was used.
''' </summary>
Public Class DialogEventList
    Public SelectedID As Integer = -1
    Public SelectedName As String = ""
    Public CopyFlg As Boolean = False

    Private Sub CloseSub()
        ' With no row selected nothing is stored and the dialog stays open.
        If Me.DataGridViewEventList.SelectedRows.Count = 0 Then Exit Sub
        ' Column 0 holds the ID and column 2 the name, following the value order of Rows.Add in
        ' the Shown handler.
        SelectedID = CInt(DataGridViewEventList.SelectedRows(0).Cells(0).Value)
        SelectedName = CStr(DataGridViewEventList.SelectedRows(0).Cells(2).Value)
        DialogResult = Windows.Forms.DialogResult.OK
        Close()
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click, DataGridViewEventList.CellDoubleClick
        CopyFlg = False
        CloseSub()
    End Sub

    Private Sub ButtonCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCopy.Click
        CopyFlg = True
        CloseSub()
    End Sub
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub DialogEventList_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        'リストクリア
        Me.DataGridViewEventList.Rows.Clear()
        ' Reset on every Shown so a reused dialog does not report the previous selection.
        SelectedID = -1
        SelectedName = ""
        CopyFlg = False

        Dim i As Integer

        FormMain.mEvent.GetEventNameList()

        For i = 0 To FormMain.mEvent.EventNameList.Count - 1
            With FormMain.mEvent.EventNameList.Item(i)
                Me.DataGridViewEventList.Rows.Add(.EventID.ToString, .EventFirstDate.ToString("yyyy/MM/dd"), .EventName)
            End With
        Next


        ' OK stays disabled until a cell click enables it.
        OK_Button.Enabled = False

    End Sub


    Private Sub DataGridViewEventList_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridViewEventList.CellClick
        OK_Button.Enabled = True
    End Sub
End Class
