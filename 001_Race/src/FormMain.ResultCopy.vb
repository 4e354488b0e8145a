' Copies result tables to the clipboard and prepares point regrouping. Each copy handler reads one
' of mResult's result tables and writes every row as Pos, TPNo, Name and Team, separated by tabs
' and ending in CRLF. Choosing a class clears the point totals and presets both round combo boxes
' from mEvent. The regroup button then reads the effective-round selection back.
Partial Public Class FormMain
    Inherits System.Windows.Forms.Form

    Private Sub ButtonPonitResultTotalCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonPonitResultTotalCopy.Click
        Dim buffer As String = ""

        ' Each row yields one line of four tab-separated fields: a row 1, 12, Name, Team becomes
        ' "1", tab, "12", tab, "Name", tab, "Team", then CRLF.
        For i As Integer = 0 To mResult.DataTableResultTotalPoint.Rows.Count - 1
            Dim myRow As DataRow = mResult.DataTableResultTotalPoint.Rows(i)
            buffer += myRow.Item("Pos").ToString + vbTab
            buffer += myRow.Item("TPNo").ToString + vbTab
            buffer += myRow.Item("Name").ToString + vbTab
            buffer += myRow.Item("Team").ToString
            buffer += vbCrLf
        Next

        ' Only an empty table leaves buffer empty, and skipping the call then leaves the clipboard
        ' unchanged, since Clipboard.SetText rejects an empty string.
        If buffer.Length > 0 Then
            Clipboard.SetText(buffer)
        End If

    End Sub

    Private Sub ButtonResultTotalCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonResultTotalCopy.Click
        Dim buffer As String = ""

        For i As Integer = 0 To mResult.DataTableResultTotal.Rows.Count - 1
            Dim myRow As DataRow = mResult.DataTableResultTotal.Rows(i)
            buffer += myRow.Item("Pos").ToString + vbTab
            buffer += myRow.Item("TPNo").ToString + vbTab
            buffer += myRow.Item("Name").ToString + vbTab
            buffer += myRow.Item("Team").ToString
            buffer += vbCrLf
        Next

        If buffer.Length > 0 Then
            Clipboard.SetText(buffer)
        End If

    End Sub

    Private Sub ButtonResultCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonResultCopy.Click
        Dim buffer As String = ""

        ' Same row format as the two total copies, so pasted tables line up column for column.
        For i As Integer = 0 To mResult.DataTableResult.Rows.Count - 1
            Dim myRow As DataRow = mResult.DataTableResult.Rows(i)
            buffer += myRow.Item("Pos").ToString + vbTab
            buffer += myRow.Item("TPNo").ToString + vbTab
            buffer += myRow.Item("Name").ToString + vbTab
            buffer += myRow.Item("Team").ToString
            buffer += vbCrLf
        Next

        If buffer.Length > 0 Then
            Clipboard.SetText(buffer)
        End If
    End Sub

    Private Sub ComboBoxPointResultTotalClass_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxPointResultTotalClass.SelectedIndexChanged
        ' Totals from the previously chosen class are dropped, so copying the point totals yields
        ' nothing until the table is refilled.
        mResult.DataTableResultTotalPoint.Clear()
        ' The round count is 1-based and the index 0-based: with QFRaceCount 4, index 3 (the
        ' fourth entry) is selected.
        ComboBoxPointRound.SelectedIndex = mEvent.QFRaceCount - 1

        Dim cid As Integer
        mEvent.ComboIndexToClassId(ComboBoxPointResultTotalClass.SelectedIndex, cid)
        ' ClassList is indexed by class id minus one, so class id 2 reads element 1, and
        ' FinalPointNumber becomes an index the same way.
        ComboBoxPointRoundEffective.SelectedIndex = mEvent.ClassList(cid - 1).FinalPointNumber - 1

    End Sub

    Private Sub ButtonPointReGrouping_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonPointReGrouping.Click
        Dim classId As Integer

        mEvent.ComboIndexToClassId(ComboBoxPointResultTotalClass.SelectedIndex, classId)
        ' Converts the index back to a 1-based round count; with no selection nothing is regrouped.
        If ComboBoxPointRoundEffective.SelectedIndex = -1 Then Exit Sub
        ' The point order is set before heats and car numbers are rebuilt, which uses the class's
        ' QFHeatMaxSize.
        Call FormEvent.SetOrderPoint(1, classId, ComboBoxPointRoundEffective.SelectedIndex + 1, 0)

        Call FormEvent.GroupingQFUpdateHeatAndCarNo(mEvent.ClassList(classId - 1).QFHeatMaxSize, classId)


    End Sub

End Class
