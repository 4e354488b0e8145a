' Builds the live timing board text file from the main race table, ranks a new result against the
' stored best-results table, and drives the lap-check tab where an operator reviews and corrects
' recorded data. The lap-check grids form a chain: the class combo fills the driver grid, the
' selected driver fills the session grid, and the selected session fills the lap grid. Every edit
' menu writes through mDecoder.mDB, then reloads the grids top-down and re-totals the round with
' SummarizeResult. The remaining handlers paint row numbers, suppress row highlighting and run the
' spoken countdown timers.
Imports System.IO
Imports System.Data
Imports System.Data.SQLite
Imports System.Threading
Imports System.DirectoryServices

Partial Public Class FormMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Finds the grid's vertical scroll bar among its child controls and reports whether it
    ''' currently holds mouse capture, so a caller can tell that the user is dragging it.
    ''' </summary>
    Private Function CheckCapturedViewMain() As Boolean
        ' DataGridViewMainのスクロールバーがマウスにより過去にキャプチャーされたかをチェック
        Dim ctrl As Control
        Dim bar As VScrollBar = Nothing

        For Each ctrl In DataGridViewMain.Controls
            If TypeOf (ctrl) Is VScrollBar Then
                bar = CType(ctrl, VScrollBar)
                Exit For
            End If
        Next

        If Not bar Is Nothing And bar.Capture = True Then
            Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' Expects the "hh:mm:ss.fff" layout and ignores the hour field; for example "00:01:23.456"
    ''' gives 1*60 + 23 + 456/1000 = 83.456 seconds.
    ''' </summary>
    Private Function timeStr2Sec(ByVal pTimeStr As String) As Double
        Return CInt(pTimeStr.Substring(3, 2)) * 60 + _
                CInt(pTimeStr.Substring(6, 2)) + _
                CInt(pTimeStr.Substring(9, 3)) / 1000
    End Function



    ''' <summary>
    ''' Rebuilds the whole board file on each call: one "#" header line, then one tab-separated line
    ''' per row of dataTableMain in table order. Any exception is logged and not rethrown, so a
    ''' failed write leaves the previous file in place.
    ''' </summary>
    Private Sub WriteTimingBoardTxt()
        Try
            ' The header's race time stays "0" unless the decoder is in the start or finish state.
            Dim racetime As String = "0"
            With mEvent.RaceIdentify
                If mDecoder.RaceStatus = CDecoder.RaceStatusType.rsStart Or _
                        mDecoder.RaceStatus = CDecoder.RaceStatusType.rsFinish Then
                    racetime = mEvent.CurrentRaceTime.ToString
                End If
                Dim strLine As String = "#" & mEvent.EventName & vbTab & _
                        TextBoxRaceNum.Text & vbTab & _
                        .RoundName & vbTab & _
                        .ClassName & vbTab & _
                        .HeatName & vbTab & _
                        racetime & vbTab & _
                        mDecoder.StartTime.ToString & vbCrLf

                For rowIndex As Integer = 0 To dataTableMain.Rows.Count - 1
                    Dim mrow As DataRow = dataTableMain.Rows(rowIndex)
                    Dim strCarNo As String

                    ' An empty car number is written as "0", so each line keeps the same number of
                    ' fields.
                    If Not IsDBNull(mrow("Car#")) Then
                        strCarNo = mrow("Car#").ToString
                    Else
                        strCarNo = "0"
                    End If

                    Dim strRaceTime As String
                    If Not IsDBNull(mrow("Race Time")) Then
                        ' Drops the first three characters, which removes the hour part of the
                        ' stored race time.
                        strRaceTime = mrow("Race Time").ToString.Substring(3)
                    Else
                        strRaceTime = ""
                    End If

                    Dim strBestLap As String = ""
                    ' Which result fills the best-lap field depends on the race type: best lap for
                    ' BestLap and LapAndTime, the consecutive-3 value for CBest3Lap, and an empty
                    ' field for any other type.
                    Select Case mEvent.CurrentRaceType
                        Case CRaceClass.RaceType.BestLap, CRaceClass.RaceType.LapAndTime
                            If Not IsDBNull(mrow("Best Lap")) Then
                                strBestLap = CDbl(mrow("Best Lap")).ToString("0.000")
                            End If

                        Case CRaceClass.RaceType.CBest3Lap
                            If Not IsDBNull(mrow("Cont3")) Then
                                strBestLap = CDbl(mrow("Cont3")).ToString("0.000")
                            End If
                    End Select

                    Dim strLastLap As String
                    If Not IsDBNull(mrow("Last Lap")) Then
                        strLastLap = CDbl(mrow("Last Lap")).ToString("0.000")
                    Else
                        strLastLap = ""
                    End If
                    strLine &= strCarNo & vbTab & _
                                mrow("Name").ToString & vbTab & _
                                mrow("Team").ToString & vbTab & _
                                mrow("Laps").ToString & vbTab & _
                                strRaceTime & vbTab & _
                                strBestLap & vbTab & _
                                strLastLap & vbTab & _
                                mrow("Pos").ToString & vbTab & _
                                mrow("NPos").ToString & _
                                vbTab & vbCrLf

                Next

                ' Passing False overwrites the file instead of appending. The path is relative, so
                ' the file lands in the process's current directory.
                Using file_out As New StreamWriter("timingBoard.txt", False)
                    file_out.Write(strLine)
                End Using
            End With
        Catch ex As Exception
            mLogger.PostExceptionLog("WriteTimingBoardTxt", ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the 1-based row position of the matching tp_no in dataTableBestResult, or 0 when the
    ''' TPN is not there.
    ''' </summary>
    Private Function GetPos(ByVal pTPNum As String) As Integer
        For i As Integer = 0 To dataTableBestResult.Rows.Count - 1
            If dataTableBestResult.Rows(i).Item("tp_no").ToString = _
                    pTPNum.ToString Then
                Return i + 1
            End If
        Next
        Return 0
    End Function

    ''' <summary>
    ''' Gives the 1-based rank a new result would take in dataTableBestResult: more laps wins, then
    ''' a shorter time wins. For example, "00:05:12.345" becomes 300 + 12.345 = 312.345 seconds and
    ''' is compared with best_time, which is stored in milliseconds.
    ''' </summary>
    Private Function GetNewPosBestTime(ByVal pLaps As Integer, ByVal pRaceTime As String) As Integer
        Dim RaceTime As Double = CInt(pRaceTime.Substring(0, 2)) * 3600 + _
                                 CInt(pRaceTime.Substring(3, 2)) * 60 + _
                                 CDbl(pRaceTime.Substring(6, 6))
        Dim BTRaceTime As Double
        Dim i As Integer

        For i = 1 To dataTableBestResult.Rows.Count
            ' Rows with no lap count are skipped, so they never push the new entry down.
            If Not IsDBNull(dataTableBestResult.Rows(i - 1).Item("best_time_laps")) Then
                If dataTableBestResult.Rows(i - 1).Item("best_time_laps") < pLaps Then
                    Return i
                ElseIf dataTableBestResult.Rows(i - 1).Item("best_time_laps") = pLaps Then

                    BTRaceTime = CDbl(dataTableBestResult.Rows(i - 1).Item("best_time") / 1000)
                    If BTRaceTime > RaceTime Then
                        Return i
                    ElseIf BTRaceTime = RaceTime Then
                        ' A tie takes the existing row's place, so the new result ranks ahead of
                        ' an equal earlier one.
                        Return i
                    End If

                End If
            End If
        Next
        ' When the loop completes without returning, VB leaves i at Rows.Count + 1, meaning last
        ' place. An empty table gives 1.
        Return i

    End Function

    ''' <summary>
    ''' Same ranking rule as GetNewPosBestTime but on best_lap alone, stored in milliseconds: the
    ''' result goes before the first row whose lap is slower or equal. A lap of 12.300 against rows
    ''' of 12.100 and 12.500 returns 2.
    ''' </summary>
    Private Function GetNewPosBL(ByVal pBestLap As Double) As Integer
        Dim chkBestLap As Double
        Dim i As Integer

        For i = 1 To dataTableBestResult.Rows.Count
            chkBestLap = CDbl(dataTableBestResult.Rows(i - 1).Item("best_lap") / 1000)
            If chkBestLap > pBestLap Then
                Return i
            ElseIf chkBestLap = pBestLap Then
                Return i
            End If
        Next
        Return i

    End Function

    ''' <summary>
    ''' Identical to GetNewPosBL except that it ranks by the consecutive-best value in
    ''' cont_best_lap.
    ''' </summary>
    Private Function GetNewPosCont3(ByVal pBestLap As Double) As Integer
        Dim chkBestLap As Double
        Dim i As Integer

        For i = 1 To dataTableBestResult.Rows.Count
            chkBestLap = CDbl(dataTableBestResult.Rows(i - 1).Item("cont_best_lap") / 1000)
            If chkBestLap > pBestLap Then
                Return i
            ElseIf chkBestLap = pBestLap Then
                Return i
            End If
        Next
        Return i

    End Function

    ''' <summary>
    ''' Appends every start-order driver with no row in dataTableMain, matched by TPN, so entrants
    ''' who never crossed the line still appear. The check is a linear scan for each driver.
    ''' </summary>
    Private Sub AddNotRunDriverList()
        Dim mIsExist As Boolean


        ' ドライバーの取得
        For okCnt As Integer = 0 To DialogStart.dataTableStartOrder.Rows.Count - 1
            mIsExist = False
            For i As Integer = 0 To dataTableMain.Rows.Count - 1
                If dataTableMain.Rows(i).Item("TPNum").ToString = _
                    DialogStart.dataTableStartOrder.Rows(okCnt).Item("tp_no").ToString Then
                    mIsExist = True
                    Exit For
                End If
            Next
            If mIsExist = False Then
                dataTableMain.Rows.Add()
                ' The new row is always the last one, so Rows.Count - 1 addresses it after
                ' Rows.Add.
                dataTableMain.Rows(dataTableMain.Rows.Count - 1).Item("TPNum") = DialogStart.dataTableStartOrder.Rows(okCnt).Item("tp_no")
                dataTableMain.Rows(dataTableMain.Rows.Count - 1).Item("Car#") = DialogStart.dataTableStartOrder.Rows(okCnt).Item("CarNo")
                dataTableMain.Rows(dataTableMain.Rows.Count - 1).Item("Name") = DialogStart.dataTableStartOrder.Rows(okCnt).Item("Name")
                dataTableMain.Rows(dataTableMain.Rows.Count - 1).Item("Memo") = DialogStart.dataTableStartOrder.Rows(okCnt).Item("Memo")
                dataTableMain.Rows(dataTableMain.Rows.Count - 1).Item("Team") = DialogStart.dataTableStartOrder.Rows(okCnt).Item("Team")
                ' A dash in R and G marks these rows as having no result.
                dataTableMain.Rows(dataTableMain.Rows.Count - 1).Item("R") = "-"
                dataTableMain.Rows(dataTableMain.Rows.Count - 1).Item("G") = "-"
            End If
        Next
    End Sub


    ''' <summary>
    ''' Only row-header cells match here (column index -1, real row). The default painting runs
    ''' first, then a 1-based row number is drawn over it.
    ''' </summary>
    Private Sub DataGridViewMain_CellPainting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles DataGridViewMain.CellPainting
        'DataGridViewでの行番号の表示用

        If e.ColumnIndex < 0 And e.RowIndex >= 0 Then
            'デフォルト表示の描画を行う
            e.Paint(e.ClipBounds, DataGridViewPaintParts.All)

            '背景および前景を描く
            Dim rect As New Rectangle(e.CellBounds.X, e.CellBounds.Y, _
                e.CellBounds.Width, e.CellBounds.Height)
            ' Inflate grows the rectangle by the padding on each side rather than shrinking it.
            rect.Inflate(e.CellStyle.Padding.Left, _
                    e.CellStyle.Padding.Top)

            ' Setting Handled below stops the grid from repainting the header over this text.
            TextRenderer.DrawText(e.Graphics, (e.RowIndex + 1).ToString(), e.CellStyle.Font, rect, e.CellStyle.ForeColor, TextFormatFlags.Right Or TextFormatFlags.VerticalCenter)

            '描画が完了したことを知らせる
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Clears the selection as soon as it is made, so the main grid never shows a highlighted row.
    ''' CurrentCell is Nothing when the grid is empty.
    ''' </summary>
    Private Sub DataGridViewMain_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridViewMain.SelectionChanged
        '選択された行の選択を解除
        If DataGridViewMain.CurrentCell Is Nothing Then
            Exit Sub
        End If
        DataGridViewMain.Rows(DataGridViewMain.CurrentCell.RowIndex).Selected = False
    End Sub


    Private Sub TimerSayMinToGo_Tick(sender As System.Object, e As System.EventArgs) Handles TimerSayMinToGo.Tick
        SayMinToGo()
    End Sub

    ''' <summary>
    ''' Announces the current minutes, then sets up the next tick. From 3 it says 3, 2 and 1 at
    ''' 60-second steps; after 1 it switches to 0.5 with a 30-second step. The next tick says 0.5,
    ''' the value drops to -0.5, and the timer stops with its interval reset to 60000 for the next
    ''' race.
    ''' </summary>
    Private Sub SayMinToGo()
        mDecoder.mMTSound.SayMinToGo(minToGo)
        If minToGo = 1 Then
            minToGo = 0.5
            TimerSayMinToGo.Interval = 30000
        Else
            minToGo = minToGo - 1
            TimerSayMinToGo.Interval = 60000
        End If
        If minToGo <= 0 Then
            TimerSayMinToGo.Stop()
            TimerSayMinToGo.Interval = 60000
        End If
    End Sub

    ''' <summary>
    ''' Fires only once: plays the time-up sound and stops its own timer.
    ''' </summary>
    Private Sub TimerSayTimeUp_Tick(sender As System.Object, e As System.EventArgs) Handles TimerSayTimeUp.Tick
        mDecoder.mMTSound.PlayTimeUp()
        TimerSayTimeUp.Stop()
    End Sub

#Region "ラップチェック"

    ''' <summary>
    ''' Combo items take the form "classID:...", so the text before the first colon is the class ID.
    ''' Does nothing when no class is selected.
    ''' </summary>
    Private Sub UpdateDataGridViewLapCheckDriver()
        Dim ctext As String
        If ComboBoxLapCheckClass.SelectedIndex = -1 Then
            Exit Sub
        End If
        ctext = ComboBoxLapCheckClass.SelectedItem.ToString
        ' Assumes the item text starts with a number; a non-numeric prefix makes CInt throw here,
        ' whereas GetClassIDfromComboText returns 0 instead.
        Dim p() As String = ctext.Split(":")
        mLapList.SelectDriverByClassID(mEvent.RaceIdentify, CInt(p(0)))
        With DataGridViewLapCheckDriver
            .DataSource = mLapList.DataTableDriver
            .Columns("TPN").Width = 50
            .Columns("DriverName").Width = 200
            .Columns("DriverMemo").Width = 200
            .Columns("Team").Width = 200
        End With
    End Sub

    ''' <summary>
    ''' Needs a selected driver row and leaves the grid unchanged otherwise. It binds that driver's
    ''' sessions for the current class and hides the internal id, adjustment and flag columns.
    ''' </summary>
    Private Sub UpdateDataGridViewLapCheckSession()
        Dim currentClassID As Integer
        Dim cnt As Integer
        With DataGridViewLapCheckDriver
            If .SelectedRows.Count > 0 Then
                ' 現在選択中のドライバー
                currentClassID = GetClassIDfromComboText(ComboBoxLapCheckClass.SelectedItem)
                ' The session query is keyed by race identity, class ID and the driver's TPN.
                mLapList.SelectSessionByTPN(mEvent.RaceIdentify, currentClassID, .SelectedRows(0).Cells("TPN").Value)

                With DataGridViewLapCheckSession
                    .DataSource = mLapList.DataTableSession
                    .Columns("session_id").Visible = False
                    .Columns("Round").Width = 50
                    .Columns("round_cd").Visible = False
                    .Columns("Heat").Width = 50
                    .Columns("Laps").Width = 50
                    .Columns("Laps").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    .Columns("RunTime").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    .Columns("BestLap").Width = 60
                    .Columns("BestLap").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    .Columns("BestLap").DefaultCellStyle.Format = "##0.000"
                    .Columns("C3LBest").Width = 60
                    .Columns("C3LBest").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    .Columns("C3LBest").DefaultCellStyle.Format = "##0.000"
                    .Columns("R").Visible = False
                    .Columns("lap_adjust").Visible = False
                    .Columns("time_adjust").Visible = False
                    .Columns("delete_flg").Visible = False
                    ' delete_flgの値によって取り消し線を付ける
                    Dim defaultStyle As DataGridViewCellStyle = New DataGridViewCellStyle
                    Dim delCellStyle As New DataGridViewCellStyle
                    delCellStyle.Font = New Font(DataGridViewLapCheckSession.Font, DataGridViewLapCheckSession.Font.Style Or FontStyle.Strikeout)
                    With mLapList.DataTableSession
                        ' The same index addresses the DataTable row and the grid row, which holds
                        ' only while the grid shows the table in its own order. The columns are
                        ' made unsortable below for that reason.
                        For cnt = 0 To .Rows.Count - 1
                            If .Rows(cnt).Item("delete_flg") = "1" Then
                                DataGridViewLapCheckSession("Laps", cnt).Style = delCellStyle
                                DataGridViewLapCheckSession("RunTime", cnt).Style = delCellStyle
                                DataGridViewLapCheckSession("BestLap", cnt).Style = delCellStyle
                                DataGridViewLapCheckSession("C3LBest", cnt).Style = delCellStyle
                            Else
                                DataGridViewLapCheckSession("Laps", cnt).Style = defaultStyle
                                DataGridViewLapCheckSession("RunTime", cnt).Style = defaultStyle
                                DataGridViewLapCheckSession("BestLap", cnt).Style = defaultStyle
                                DataGridViewLapCheckSession("C3LBest", cnt).Style = defaultStyle
                            End If
                        Next
                    End With
                    For Each c As DataGridViewColumn In .Columns
                        c.SortMode = DataGridViewColumnSortMode.NotSortable
                    Next
                End With
            End If
        End With
    End Sub

    ''' <summary>
    ''' Binds the laps of the selected session and strikes through laps whose Stat is "NG". Does
    ''' nothing when no session is selected.
    ''' </summary>
    Private Sub UpdateDataGridViewLapCheckLap()
        With DataGridViewLapCheckSession
            If .SelectedRows.Count > 0 Then
                Dim curSessionID As Integer

                curSessionID = .SelectedRows(0).Cells("session_id").Value
                mLapList.SelectLapBySessionID(curSessionID)

                With DataGridViewLapCheckLap
                    .DataSource = mLapList.DataTableLap
                    .Columns("PassTime").Visible = False
                    .Columns("Lap").Width = 35
                    .Columns("Lap").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    .Columns("Time").Width = 80
                    .Columns("Time").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    .Columns("LapTime").Width = 55
                    .Columns("LapTime").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    .Columns("LapTime").DefaultCellStyle.Format = "##0.000"
                    .Columns("Diff").Visible = False
                    .Columns("Diff").Width = 40
                    .Columns("Diff").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    .Columns("Diff").DefaultCellStyle.Format = "##0.000"
                    .Columns("Hit").Width = 40
                    .Columns("Hit").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    .Columns("Strength").Width = 40
                    .Columns("Strength").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    .Columns("Stat").Visible = False
                    .Columns("Stat").Width = 40
                    .Columns("Stat").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                End With
                ' Statの値によって取り消し線を付ける
                Dim defaultStyle As DataGridViewCellStyle = New DataGridViewCellStyle
                Dim delCellStyle As New DataGridViewCellStyle
                delCellStyle.Font = New Font(DataGridViewLapCheckLap.Font, DataGridViewLapCheckLap.Font.Style Or FontStyle.Strikeout)
                With mLapList.DataTableLap
                    For cnt As Integer = 0 To .Rows.Count - 1
                        If .Rows(cnt).Item("Stat") = "NG" Then
                            DataGridViewLapCheckLap("Lap", cnt).Style = delCellStyle
                            DataGridViewLapCheckLap("Time", cnt).Style = delCellStyle
                            DataGridViewLapCheckLap("LapTime", cnt).Style = delCellStyle
                        Else
                            DataGridViewLapCheckLap("Lap", cnt).Style = defaultStyle
                            DataGridViewLapCheckLap("Time", cnt).Style = defaultStyle
                            DataGridViewLapCheckLap("LapTime", cnt).Style = defaultStyle
                        End If
                    Next
                End With
            End If
        End With
    End Sub

    ''' <summary>
    ''' A class change invalidates the driver, session and lap views, so all three reload in
    ''' dependency order.
    ''' </summary>
    Private Sub ComboBoxLapCheckClass_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxLapCheckClass.SelectedIndexChanged
        UpdateDataGridViewLapCheckDriver()
        UpdateDataGridViewLapCheckSession()
        UpdateDataGridViewLapCheckLap()
    End Sub

    ''' <summary>
    ''' Picking a driver refreshes its sessions first, so the lap grid reads the newly selected
    ''' session.
    ''' </summary>
    Private Sub DataGridViewLapCheckDriver_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridViewLapCheckDriver.CellClick
        UpdateDataGridViewLapCheckSession()
        UpdateDataGridViewLapCheckLap()
    End Sub

    Private Sub DataGridViewLapCheckSession_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridViewLapCheckSession.CellClick
        UpdateDataGridViewLapCheckLap()
    End Sub

    Private Sub ToolStripMenuItemEdit_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenuItemEdit.Click
        Try
            ShowLapEdit()
        Catch ex As Exception
            mLogger.PostExceptionLog("ToolStripMenuItemEdit_Click", ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the lap editor for the selected lap. It refuses when the session's R value is "1" or
    ''' the lap number is 0, and shows a resource message for each case.
    ''' </summary>
    Private Sub ShowLapEdit()
        Dim strTPNum As String

        ' 現在のTPNの取得
        If DataGridViewLapCheckDriver.SelectedRows.Count > 0 Then
            strTPNum = DataGridViewLapCheckDriver.SelectedRows(0).Cells("TPN").Value.ToString
        Else
            strTPNum = ""
        End If


        With DataGridViewLapCheckLap
            If .SelectedRows.Count > 0 Then
                ' Reads the session grid's first selected row without checking that one exists.
                If DataGridViewLapCheckSession.SelectedRows(0).Cells("R").Value = "1" Then
                    MsgBox(My.Resources.MainString11, MsgBoxStyle.Information, "LAP Edit")
                    Exit Sub
                End If
                If .SelectedRows(0).Cells("Lap").Value = "0" Then
                    MsgBox(My.Resources.MainString12, MsgBoxStyle.Information, "LAP Edit")
                    Exit Sub
                End If
                FormLap.SetLap(DataGridViewLapCheckSession.SelectedRows(0).Cells("session_id").Value.ToString, .SelectedRows(0).Cells("Lap").Value.ToString)
                ' The round code is captured before the dialog because the reload afterwards
                ' rebinds the session grid and can change the selected row.
                Dim mRoundCD As Integer = CInt(DataGridViewLapCheckSession.SelectedRows(0).Cells("round_cd").Value)

                ' The grids are reloaded after the dialog so the changed lap and session totals
                ' show, and the round's results are re-totalled.
                FormLap.ShowDialog()
                ' 画面の更新
                UpdateDataGridViewLapCheckSession()
                UpdateDataGridViewLapCheckLap()
                SummarizeResult(mEvent.RaceIdentify.EventID, GetClassIDfromComboText(ComboBoxLapCheckClass.SelectedItem), mRoundCD)
            End If
        End With
    End Sub

    ''' <summary>
    ''' Pre-fills the adjustment dialog with the session's current lap and time adjustments and
    ''' saves them only when the dialog returns OK. Both text boxes must hold integer text for CInt.
    ''' </summary>
    Private Sub ToolStripMenuItemEditSession_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenuItemEditSession.Click
        With DataGridViewLapCheckSession
            If .SelectedRows.Count > 0 Then
                FormSessionEdit.TextBoxLapAdj.Text = .SelectedRows(0).Cells("lap_adjust").Value.ToString
                FormSessionEdit.TextBoxRaceTimeAdj.Text = .SelectedRows(0).Cells("time_adjust").Value.ToString
                If FormSessionEdit.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then
                    Exit Sub
                End If
                mDecoder.mDB.UpdateSessionHAdjust(.SelectedRows(0).Cells("session_id").Value, _
                                                  CInt(FormSessionEdit.TextBoxLapAdj.Text), _
                                                  CInt(FormSessionEdit.TextBoxRaceTimeAdj.Text))
                ' Round code is read before the grids reload, for the same reason as in
                ' ShowLapEdit.
                Dim mRoundCD As Integer = CInt(.SelectedRows(0).Cells("round_cd").Value)
                UpdateDataGridViewLapCheckSession()
                UpdateDataGridViewLapCheckLap()
                SummarizeResult(mEvent.RaceIdentify.EventID, GetClassIDfromComboText(ComboBoxLapCheckClass.SelectedItem), mRoundCD)
            End If
        End With
    End Sub


    ''' <summary>
    ''' Toggles the session's delete flag after confirmation: a flag of 0 offers delete and writes
    ''' 1; any other value offers undelete and writes 0. The round is then re-totalled.
    ''' </summary>
    Private Sub ToolStripMenuItemDeleteSession_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenuItemDeleteSession.Click
        With DataGridViewLapCheckSession
            If .SelectedRows.Count > 0 Then
                Dim delFlg As Integer
                Dim strMsg As String

                If .SelectedRows(0).Cells("delete_flg").Value = 0 Then
                    strMsg = "delete session?"
                    delFlg = 1
                Else
                    strMsg = "undelete session?"
                    delFlg = 0
                End If
                If MessageBox.Show(strMsg, _
                    "delete session", _
                    MessageBoxButtons.OKCancel) <> System.Windows.Forms.DialogResult.OK Then
                    Exit Sub
                End If
                mDecoder.mDB.UpdateSessionHDelete(.SelectedRows(0).Cells("session_id").Value, delFlg)
                Dim mRoundCD As Integer = CInt(.SelectedRows(0).Cells("round_cd").Value)

                UpdateDataGridViewLapCheckSession()
                UpdateDataGridViewLapCheckLap()

                ' 結果集計
                SummarizeResult(mEvent.RaceIdentify.EventID, GetClassIDfromComboText(ComboBoxLapCheckClass.SelectedItem), mRoundCD)
            End If
        End With

    End Sub

    ''' <summary>
    ''' Returns the integer before the first colon of a combo item's text, or 0 when the text is
    ''' Nothing or that part is not numeric.
    ''' </summary>
    Private Function GetClassIDfromComboText(ByVal pText As String) As Integer
        Try
            Dim s() As String = pText.Split(":")
            Return CInt(s(0))
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Renames the selected driver's TPN within the current event and class. A target TPN that
    ''' already exists for the race is refused with a message, and all three grids reload afterwards
    ''' so they show the new TPN.
    ''' </summary>
    Private Sub ToolStripMenuItemChangeTPN_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenuItemChangeTPN.Click
        If DataGridViewLapCheckDriver.SelectedRows.Count > 0 Then
            Dim mCurrentTPN As String = DataGridViewLapCheckDriver.SelectedRows(0).Cells("TPN").Value.ToString
            FormTpnEdit.TextBoxDriverName.Text = DataGridViewLapCheckDriver.SelectedRows(0).Cells("DriverName").Value.ToString
            FormTpnEdit.TextBoxFromTPN.Text = mCurrentTPN
            FormTpnEdit.TextBoxToTPN.Text = ""  ' ToTPNはクリアしてから表示
            If FormTpnEdit.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then
                Exit Sub
            End If
            If mDecoder.mDB.IsExistTPN(FormTpnEdit.TextBoxToTPN.Text, _
                                       mEvent.RaceIdentify) Then
                MsgBox("そのTPNは使われています")
                Exit Sub
            End If
            mDecoder.mDB.ChangeTPN(mCurrentTPN, FormTpnEdit.TextBoxToTPN.Text, _
                                    mEvent.RaceIdentify.EventID, _
                                    GetClassIDfromComboText(ComboBoxLapCheckClass.SelectedItem))
            UpdateDataGridViewLapCheckDriver()
            UpdateDataGridViewLapCheckSession()
            UpdateDataGridViewLapCheckLap()
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Both result combos redraw the same result view, whichever selection changed.
    ''' </summary>
    Private Sub ComboBoxResultClass_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxResultClass.SelectedIndexChanged
        UpdateViewResult()
    End Sub
    Private Sub ComboBoxResultRound_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxResultRound.SelectedIndexChanged
        UpdateViewResult()
    End Sub
End Class
