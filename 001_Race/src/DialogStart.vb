''' <summary>
''' Shows the start order for one event, class, round and heat, and checks off drivers as their
''' transponders pass the decoder. SetRaceIdent must run before anything else, because updateList
''' and every database helper read _raceIdent. updateList loads the rows into dataTableStartOrder
''' from SQLite and copies their car numbers into StartOrder. Once the dialog is shown,
''' TimerCheckTpNo drains the decoder's TPCheckQ and marks matching rows. For an unknown transponder
''' it offers, in turn, a heat move, a transponder swap or a new registration, and writes each
''' accepted change through mDB. FormClosing stops both timers.
''' </summary>
Public Class DialogStart
    ''' <summary>
    ''' Filled by updateList and then edited in place by the passing handlers; the Check, Hit and
    ''' Strength columns start as empty strings from the query.
    ''' </summary>
    Public dataTableStartOrder As DataTable = New DataTable
    ''' <summary>
    ''' Car numbers in the grid's row order, rebuilt on every updateList.
    ''' </summary>
    Public StartOrder As List(Of String) = New List(Of String)
    Private _raceIdent As CRaceIdentify
    ''' <summary>
    ''' Set when the dialog is shown; TimerOpenTimeCountUp measures elapsed time from it.
    ''' </summary>
    Private openDlgTime As Date
    '/***************************************************************************
    ' DialogStart.vb
    ' スタートダイアログクラス

    ' 項目     : スタートダイアログクラス
    ' 機能命名 : -

    ' 処理概要 :
    '  なし

    ' 関数仕様 :
    '  なし
    '  */

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' A final round or a first round is ordered by car number; any other round is ordered by the
    ''' previous round's results. _raceIdent is assigned first because changing the radio button
    ''' raises CheckedChanged, which already reloads the list. The explicit call covers the case
    ''' where the checked state does not change.
    ''' </summary>
    Public Sub SetRaceIdent(ByVal pRaceIdent As CRaceIdentify)
        _raceIdent = pRaceIdent
        If pRaceIdent.RoundCD = CDecoder.RoundCdType.rcFinal Then
            RadioButtonCarNo.Checked = True
        ElseIf pRaceIdent.RoundNum = 1 Then
            RadioButtonCarNo.Checked = True
        Else
            RadioButtonLastRound.Checked = True
        End If

        updateList()
    End Sub

    ''' <summary>
    ''' Builds one of two queries. Car number mode joins entries to car numbers for this round and
    ''' heat. Otherwise that same set is left-joined to session_h for round_num - 1, so drivers with
    ''' no earlier result still appear. A missing best lap becomes 99999 and missing laps become 0,
    ''' so such drivers sort last.
    ''' </summary>
    Public Sub updateList()
        Dim sql As String
        Dim adapter As SQLite.SQLiteDataAdapter
        Dim eventId As String = _raceIdent.EventID.ToString
        Dim classId As String = _raceIdent.ClassID.ToString

        ' ソート順変更しても初期状態でのスタートオーダーを常に表示
        Dim roundCd = CInt(_raceIdent.RoundCD).ToString
        Dim roundNum = _raceIdent.RoundNum
        Dim heatName = _raceIdent.HeatName

        sql = ""
        ' 非表示 Car No
        If (RadioButtonCarNo.Checked) Then
            sql = "select c.tp_no tp_no, c.car_no CarNo, e.driver_name Name, e.driver_memo Memo, " _
                & "e.driver_team Team, '' ""Check"", '' ""Hit"", '' ""Strength"" from m_entry e, m_car_no c " _
                & "where e.event_id = c.event_id and e.class_id = c.class_id and e.tp_no = c.tp_no and c.event_id =" _
                & eventId & " and c.class_id=" & classId & " and c.round_cd = " & roundCd & " and round_num = " _
                & roundNum.ToString & " and c.heat = @heat order by c.car_no"
        Else
            ' 非表示 BestLap
            Dim sortPrefix As String = ""
            ' When the race type is none of these three, sortPrefix stays empty and rows are
            ' ordered by CarNo alone. With LapAndTime, a driver on 12 laps comes before one on 11,
            ' and equal laps are ordered by the smaller session_time.
            Select Case FormMain.mEvent.CurrentRaceType
                Case CRaceClass.RaceType.BestLap
                    sortPrefix = "best_lap, "
                Case CRaceClass.RaceType.CBest3Lap
                    sortPrefix = "cont_best_lap, "
                Case CRaceClass.RaceType.LapAndTime
                    sortPrefix = "laps desc, session_time, "
            End Select

            ' Laps include lap_adjust, and time_adjust is multiplied by 1000 before it is added to
            ' session_time.
            sql = "select * from " _
                & "(" _
                & "select m.tp_no tp_no, CarNo CarNo, Name Name, Memo Memo, " _
                & "Team Team, '' ""Check"", '' ""Hit"", '' ""Strength"", " _
                & "m.class_id, " _
                & "case when best_lap is null then 99999 else best_lap end best_lap, " _
                & "case when cont_best_lap is null then 99999 else cont_best_lap end cont_best_lap, " _
                & "case when laps is null then 0 else laps end laps, session_time from " _
                & "(" _
                & "select c.tp_no tp_no, c.car_no CarNo, e.driver_name Name, e.driver_memo Memo, " _
                & "e.driver_team Team, e.class_id  from m_entry e, m_car_no c " _
                & "where e.event_id = c.event_id and e.class_id = c.class_id and e.tp_no = c.tp_no and c.event_id =" _
                & eventId & " and c.class_id=" & classId & " and c.round_cd = " & roundCd & " and round_num = " _
                & roundNum.ToString & " and c.heat = @heat " _
                & ") m left join (select tp_no, class_id, best_lap, cont_best_lap, (laps + lap_adjust) laps, (session_time + (time_adjust * 1000)) session_time from session_h where event_id = " & eventId _
                & " and class_id = " & classId & " and round_cd = " & roundCd & " and round_num = " & (roundNum - 1).ToString _
                & " ) h on h.tp_no = m.tp_no and h.class_id = m.class_id ) order by " & sortPrefix & " CarNo"
        End If

        adapter = New System.Data.SQLite.SQLiteDataAdapter(sql, FormMain.con)
        ' Only the heat is bound as a parameter, and a null heat name is sent as an empty string.
        adapter.SelectCommand.Parameters.AddWithValue("@heat", If(heatName, ""))
        'スタートオーダー
        dataTableStartOrder.Clear()
        adapter.Fill(dataTableStartOrder)
        adapter.Dispose()
        With DataGridViewStartOrder
            ' Rebinding makes the grid take up columns the other query added to the table.
            .DataSource = Nothing
            .DataSource = dataTableStartOrder
            ' By position, column 4 is Team, and 5 to 7 are Check, Hit and Strength.
            .Columns(4).Visible = False
            .Columns(1).Width = 50
            .Columns(2).Width = 200
            .Columns(3).Width = 200
            .Columns(4).Width = 600
            .Columns(5).Width = 50
            .Columns(6).Width = 50
            .Columns(7).Width = 50
            If (RadioButtonCarNo.Checked) Then
            Else
                ' These sorting columns exist only in the previous-results query and are used just
                ' for ordering.
                .Columns("class_id").Visible = False
                .Columns("best_lap").Visible = False
                .Columns("cont_best_lap").Visible = False
                .Columns("laps").Visible = False
                .Columns("session_time").Visible = False
            End If
            For Each c As DataGridViewColumn In .Columns
                ' With sorting disabled, a header click cannot reorder the grid away from the
                ' start order.
                c.SortMode = DataGridViewColumnSortMode.NotSortable
            Next
        End With

        ' 数が多いとバグる対策
        StartOrder.Clear()
        Dim rowIndex As Integer
        ' StartOrder follows the table's row order, which is the query's ORDER BY.
        For rowIndex = 0 To dataTableStartOrder.Rows.Count - 1
            StartOrder.Add(dataTableStartOrder.Rows(rowIndex).Item("CarNo").ToString())
        Next

        dataTableStartOrder.Dispose()

        ' 表示文字列
        LabelRound.Text = FormMain.ComboBoxRound.Text
        ' The labels are copied from the main form's current selections, not from _raceIdent.
        LabelClass.Text = "Class " & FormMain.ComboBoxClass.Text
        LabelHeat.Text = "Heat " & FormMain.ComboBoxHeat.Text
        TextBoxRaceNum.Text = FormMain.TextBoxRaceNum.Text

        FormMain.mDecoder.DirtyFlg = True
    End Sub

    ''' <summary>
    ''' Focusing OK lets Enter confirm the dialog straight away.
    ''' </summary>
    Private Sub DialogStart_Shown(sender As Object, e As System.EventArgs) Handles MyBase.Shown
        ' オープンの音
        FormMain.mDecoder.mMTSound.PlayTrackOpen()

        'フォーカス設定
        OK_Button.Focus()

        'TP未読チェック
        TimerCheckTpNo.Start()

        'オープンからの時間
        openDlgTime = Now
        TimerOpenTimeCountUp.Start()
    End Sub

    Private Sub RadioButtonCarNo_CheckedChanged(sender As Object, e As System.EventArgs) Handles RadioButtonCarNo.CheckedChanged
        updateList()
    End Sub

    ''' <summary>
    ''' F5 or S confirms the dialog exactly as clicking OK does.
    ''' </summary>
    Private Sub DialogStart_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F5, Keys.S
                OK_Button.PerformClick()
        End Select
    End Sub

    Private Sub TimerCheckTpNo_Tick(sender As System.Object, e As System.EventArgs) Handles TimerCheckTpNo.Tick
        ProcessPassData()
    End Sub

    ''' <summary>
    ''' The timer is stopped for the whole run so no tick can re-enter while a message box or
    ''' sub-dialog is open. Every exit path restarts it. Once a transponder matches a row or
    ''' triggers the heat-move offer, the method returns. Any remaining queue entries wait for the
    ''' next tick.
    ''' </summary>
    Private Sub ProcessPassData()
        Dim black_list As List(Of PassingDataForDisplay)

        TimerCheckTpNo.Stop()

        Do While FormMain.mDecoder.TPCheckQ.Count > 0
            Dim pdata As PassingDataMylaps
            pdata = FormMain.mDecoder.TPCheckQ.Dequeue

            Dim i As Integer
            For i = 0 To dataTableStartOrder.Rows.Count - 1
                ' The first row with an equal tp_no wins.
                If dataTableStartOrder.Rows(i)("tp_no") = pdata.TransponderNumber Then
                    ' Only the first pass plays the sound and sets OK; later passes just refresh
                    ' Hit and Strength.
                    If Not dataTableStartOrder.Rows(i)("Check") = "OK" Then
                        FormMain.mDecoder.mMTSound.PlayPassSound()
                        dataTableStartOrder.Rows(i)("Check") = "OK"
                    End If
                    dataTableStartOrder.Rows(i)("Hit") = pdata.NumberOfHit.ToString
                    dataTableStartOrder.Rows(i)("Strength") = pdata.SignalStrength.ToString
                    DataGridViewStartOrder.Update()
                    TimerCheckTpNo.Start()
                    Exit Sub
                End If
            Next

            ' 登録されていないヒート通過？
            ' 他のヒートに参加する予定の登録済みドライバー？
            FormMain.mDecoder.mMTSound.PlayBeepSound()
            ' Nothing here means no single entry exists for this transponder in the event and
            ' class.
            Dim entryInfo = GetEntryInfo(pdata.TransponderNumber)
            If Not IsNothing(entryInfo) Then
                Dim msg As String = pdata.TransponderNumber.ToString & vbCrLf _
                    + "ドライバー'" + entryInfo.driverName + "'は" & vbCrLf _
                    + entryInfo.heatName + "に登録されています。" & vbCrLf _
                    + "このヒートに変更しますか"
                If MsgBox(msg, MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    ' A Yes adds the driver as a new row already marked OK.
                    ChangeHeat(pdata.TransponderNumber, entryInfo.driverName, "")
                End If
                DataGridViewStartOrder.Update()
                TimerCheckTpNo.Start()
                Exit Sub
            End If

            ' Reached only for a transponder with no entry in this event and class.
            black_list = ChkNotPassed()
            If black_list.Count > 0 Then
                ' 未通過ドライバーがいる
                DialogChangeTpNo.ComboBoxNotPassedDriver.Items.Clear()
                DialogChangeTpNo.ComboBoxNotPassedDriver.SelectedItem = "Select Driver"
                Dim pos As Integer
                For pos = 0 To black_list.Count - 1
                    With black_list(pos)
                        DialogChangeTpNo.ComboBoxNotPassedDriver.Items.Add(.tpn.ToString & ": " & .carNum.ToString & " " & .driverName)
                    End With
                Next pos
                DialogChangeTpNo.TextBoxPassedTPN.Text = pdata.TransponderNumber.ToString
                ' The combo item text is "tpn: car name", so splitting on ":" leaves the old
                ' transponder number in element 0. For example, "1234567: 12 Name" gives
                ' "1234567".
                If DialogChangeTpNo.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                    ' 順番修正
                    Dim selectedDriver() As String
                    selectedDriver = DialogChangeTpNo.ComboBoxNotPassedDriver.SelectedItem.ToString.Split(":")
                    Call ChangeTPN(selectedDriver(0), pdata.TransponderNumber)
                    ' After ChangeTPN the chosen row carries the passed number, so it is the row
                    ' that gets OK.
                    For pos = 0 To dataTableStartOrder.Rows.Count - 1
                        If dataTableStartOrder.Rows(pos)("tp_no").ToString = pdata.TransponderNumber.ToString Then
                            dataTableStartOrder.Rows(pos)("Check") = "OK"
                        End If
                    Next
                    DataGridViewStartOrder.Update()
                    TimerCheckTpNo.Start()
                    Exit Sub
                End If
            End If

            ' Reached when no driver is unchecked or the swap dialog was not confirmed. After this
            ' prompt the loop goes on to the next queued passing.
            If MsgBox("未登録のトランスポンダーが通過しました。" & vbCrLf & "登録しますか？", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                ' 登録
                Dim aRaceDriver As New CRaceDriver()
                With aRaceDriver
                    .EventID = _raceIdent.EventID
                    .ClassID = _raceIdent.ClassID
                    .TpNo = pdata.TransponderNumber
                    .DriverName = ""
                    .DriverSub = ""
                    .DriverTeam = ""
                End With
                DialogEventDriver.InitInfo(aRaceDriver)
                ' Read-only keeps the registration tied to the transponder that actually passed.
                DialogEventDriver.TextBoxTpNo.ReadOnly = True
                If DialogEventDriver.ShowDialog() = DialogResult.OK Then
                    ' ドライバーリストに書き込み
                    aRaceDriver.Write(FormMain.con)
                    ' 表示更新
                    ChangeHeat(pdata.TransponderNumber, aRaceDriver.DriverName, aRaceDriver.DriverSub)
                End If
            End If
        Loop

        TimerCheckTpNo.Start()
    End Sub

    ''' <summary>
    ''' Looks up the m_entry row for this transponder in the current event and class. Zero or
    ''' several matches return Nothing. For one match it returns the driver name and the heat column
    ''' for the current round type, with a null heat turned into an empty string.
    ''' </summary>
    Private Function GetEntryInfo(pTpn As String) As PassingDataForDisplay
        GetEntryInfo = New PassingDataForDisplay()

        Dim adapter As SQLite.SQLiteDataAdapter
        Dim strSql As String
        Dim entryTable As DataTable

        entryTable = New DataTable
        Dim heatColumn As String = ""
        Select Case _raceIdent.RoundCD
            Case CDecoder.RoundCdType.rcCP
                heatColumn = "cp_heat"
            Case CDecoder.RoundCdType.rcQF
                heatColumn = "qf_heat"
            Case CDecoder.RoundCdType.rcFinal
                heatColumn = "final_heat"
        End Select

        strSql = "select * from m_entry e " _
            & "where e.event_id =" & _raceIdent.EventID.ToString & " and e.class_id=" & _raceIdent.ClassID.ToString _
            & " and tp_no = @tp_no"
        adapter = New System.Data.SQLite.SQLiteDataAdapter(strSql, FormMain.con)
        adapter.SelectCommand.Parameters.AddWithValue("@tp_no", If(pTpn, ""))
        entryTable.Clear()
        adapter.Fill(entryTable)
        adapter.Dispose()

        If entryTable.Rows.Count = 1 Then
            GetEntryInfo.driverName = entryTable.Rows(0)("driver_name")
            If Not IsDBNull(entryTable.Rows(0)(heatColumn)) Then
                GetEntryInfo.heatName = entryTable.Rows(0)(heatColumn)
            Else
                GetEntryInfo.heatName = ""
            End If
        Else
            Return Nothing
        End If

    End Function
    ''' <summary>
    ''' Collects every row whose Check is not OK, with its transponder, car number and name, for the
    ''' swap dialog.
    ''' </summary>
    Private Function ChkNotPassed() As List(Of PassingDataForDisplay)
        Dim blackList = New List(Of PassingDataForDisplay)
        Dim i As Integer
        For i = 0 To dataTableStartOrder.Rows.Count - 1
            If Not dataTableStartOrder.Rows(i)("Check") = "OK" Then
                ' 未通過
                Dim element As PassingDataForDisplay = New PassingDataForDisplay
                element.tpn = dataTableStartOrder.Rows(i).Item("tp_no")
                element.carNum = dataTableStartOrder.Rows(i).Item("CarNo")
                element.driverName = dataTableStartOrder.Rows(i).Item("Name")
                blackList.Add(element)
            End If
        Next
        Return blackList
    End Function

    ''' <summary>
    ''' Stopping both timers keeps ticks from touching the grid after the dialog closes.
    ''' </summary>
    Private Sub DialogStart_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        TimerCheckTpNo.Stop()
        TimerOpenTimeCountUp.Stop()
    End Sub

    ''' <summary>
    ''' Every row holding pFromTPN is rewritten in the grid, and the same change is then passed to
    ''' mDB for this event and class.
    ''' </summary>
    Private Sub ChangeTPN(pFromTPN As String, pToTPN As String)
        Dim pos As Integer
        For pos = 0 To dataTableStartOrder.Rows.Count - 1
            If dataTableStartOrder.Rows(pos)("tp_no") = pFromTPN Then
                dataTableStartOrder.Rows(pos)("tp_no") = pToTPN
            End If
        Next pos

        ' DBも更新
        FormMain.mDecoder.mDB.ChangeTPN(pFromTPN, pToTPN, _raceIdent.EventID, _raceIdent.ClassID)

    End Sub

    ''' <summary>
    ''' Appends a row for a driver who has just passed. The new row's count becomes its car number:
    ''' a table of 8 rows gets row 9 with CarNo "9". That same count is sent to mDB.ChangeHeat.
    ''' </summary>
    Private Sub ChangeHeat(pTPN As String, pName As String, pNameSub As String)
        dataTableStartOrder.Rows.Add()
        With dataTableStartOrder.Rows(dataTableStartOrder.Rows.Count - 1)
            .Item("tp_no") = CInt(pTPN)
            .Item("CarNo") = dataTableStartOrder.Rows.Count.ToString()
            .Item("Name") = pName
            .Item("Memo") = pNameSub
            .Item("Check") = "OK"
        End With
        ' DBも更新
        FormMain.mDecoder.mDB.ChangeHeat(_raceIdent, pTPN, dataTableStartOrder.Rows.Count)

    End Sub

    Private Sub TimerOpenTimeCountUp_Tick(sender As Object, e As EventArgs) Handles TimerOpenTimeCountUp.Tick
        ' The "mm\:ss" format shows only the minutes and seconds parts, so after an hour the
        ' display starts again from 00:00.
        TextBoxOpenTimeCountUp.Text = (Now - openDlgTime).ToString("mm\:ss")
    End Sub
End Class
