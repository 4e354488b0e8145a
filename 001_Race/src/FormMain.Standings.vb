' Rebuilds the main standings grid for the current event, class, round and heat on each call. A
' single SQLite query reads that heat's session rows, attaches car numbers and entry details,
' projects a finishing lap count and time from each car's average lap and the race length, and
' orders the rows by the ranking key of the race type. The method then fills leader and interval
' differences and current and corrected positions, colours cells, and sets column layout and
' visibility. It compares the new order with posList from the previous call to mark cars that
' moved, then rewrites posList for the next call. Finally it may end the race through RaceEnd and
' writes the timing board text when its box is ticked.
Imports System.Data.SQLite
Imports System.DirectoryServices
Imports System.Drawing

Partial Public Class FormMain
    Inherits System.Windows.Forms.Form

    '
    'データグリッドビューの表示内容を更新
    '
    Private Sub UpdateViewMain()
        ' The whole update runs inside one Try, so an exception at any step, for example CDbl on a
        ' NULL lap column, is only logged. Every later step of this call is then skipped,
        ' including the posList rewrite, the RaceEnd check and the timing board write.
        Try
            'データグリッド表示中であれば更新する

            '今の実況を読込んでから更新
            If CheckCapturedViewMain() Then Exit Sub

            'データグリッドビューの表示更新

            Dim sda As SQLiteDataAdapter
            Dim sqlMain As String
            Dim orderByStr As String
            Dim CurrentEventID As String
            Dim CurrentClassID As String

            Dim CurrentHeatName As String
            Dim CurrentRaceTime As Integer
            Dim Pos As Integer
            Dim NewPosBL As Integer
            Dim NewPosA As Integer
            Dim NewPosB As Integer
            Dim NewPos As Integer
            Dim PassStrTime As String

            Dim wDouble As Double
            Dim wColumn As DataGridViewColumn

            Dim cnt As Integer
            Dim rcnt As Integer
            Dim Gcnt As Integer
            Dim Rcnt1 As Integer
            Dim heatCnt As Integer

            '現在のイベントＩＤとクラスＩＤ取得
            CurrentEventID = mEvent.RaceIdentify.EventID.ToString
            ' The event, class and round values are kept as text because they are concatenated
            ' straight into the SQL below; only the heat name is passed, as the @heat parameter.
            CurrentClassID = mEvent.RaceIdentify.ClassID.ToString

            'ラウンドとヒート名を取得

            Dim sCurrentRoundCD As String
            Dim wRoundCD As Int32
            ' The round code goes through Int32 to text; that text is compared with 0 and 1 below
            ' by implicit conversion and is also spliced into both WHERE clauses.
            wRoundCD = mEvent.RaceIdentify.RoundCD
            sCurrentRoundCD = wRoundCD.ToString
            Dim sCurrentRoundNum As String = mEvent.RaceIdentify.RoundNum.ToString
            CurrentHeatName = mEvent.RaceIdentify.HeatName
            ' The query multiplies this value by 60 and divides it by average laps stored in
            ' milliseconds, so there it acts as a race length in minutes.
            CurrentRaceTime = mDecoder.RaceTime


            '並び順をあらかじめ決めておく
            'Prem:キョリ、Semi:Best Lap、Final:合算時間
            'デフォルトは合算時間
            If (sCurrentRoundCD = 0) Or (sCurrentRoundCD = 1) Then
                '予選
                Select Case TextBoxRaceType.Text
                    ' Rounds with code 0 or 1 rank by the race type shown in TextBoxRaceType, and
                    ' the same text picks the corrected-position helper further down, so ordering
                    ' and helper follow one key. All other round codes rank by actual laps
                    ' descending, then by the RunTime text.
                    Case "Best Lap"
                        ' Ascending, so the smallest best lap is listed first and becomes row 0,
                        ' the reference for DiffB.
                        orderByStr = "h.BestLap"
                    Case "Cont. 3Lap Best"
                        ' Same rule for the best three consecutive laps, which makes row 0 the
                        ' reference for DiffC.
                        orderByStr = "h.Cont3"
                    Case Else
                        ' Projected laps descending, then projected time. FRunTime is HH:MM:SS.mmm
                        ' text, so the tie-break is a string comparison, which follows time order
                        ' because every non-null value has the same fixed width.
                        orderByStr = "h.FLaps desc, h.FRunTime"
                End Select
            Else
                '決勝、チャレンジ予選１
                orderByStr = "h.Laps desc, h.RunTime"
            End If

            '状況に応じてSQL文を発行
            '順位の出力
            sqlMain = "select h.TPNum TPNum, car_no ""Car#"", h.G G, h.R R, m.driver_name Name, m.driver_memo Memo, m.driver_team Team, " _
                      & "h.Laps Laps, h.RunTime ""Race Time"", '' Diff, '' Gap, h.LastLap ""Last Lap"", h.BestLap ""Best Lap"", '' DiffB, '' GapB, h.Cont3 Cont3, '' DiffC, '' GapC, h.Heat Heat, h.AveLap AveLap," _
                      & " h.FLaps FLaps, h.FRunTime FRunTime, '' Pos, '' PosA, '' NPosB, '' NPosA, '' NPos, " _
                      & "session_id, h.event_id, lap_adjust, time_adjust, best_lap_at, cont_best_lap_at, pass_time " _
                      & " from(select TPNum, Laps, RunTime, LastLap, BestLap, Cont3, AveLap, case when R='R' then FLaps else Laps end FLaps, case when R='R' then FRunTime else RunTime end FRunTime, R, G, Heat, session_id, class_id, event_id, " _
                      & "car_no, lap_adjust, time_adjust, best_lap_at, cont_best_lap_at, pass_time from" _
                      & " (select TPNum, Laps, RunTime, LastLap, BestLap, Cont3, AveLap, " _
                      & " FLaps, substr(datetime(FTime/1000,'unixepoch'), -8,8)|| '.' || substr(substr(FTime, -3,3)||'00', 1,3) FRunTime, R, G, heat Heat, session_id, " _
                      & "class_id, event_id, tp_no, car_no, lap_adjust, time_adjust, best_lap_at, cont_best_lap_at, pass_time from(" _
                      & " select h.tp_no TPNum, (h.laps + h.lap_adjust) Laps, substr(datetime((h.session_time/1000 + h.time_adjust),'unixepoch'), -8,8)|| '.' " _
                      & "|| substr(substr((h.session_time + h.time_adjust/1000), -3,3)||'00', 1,3) RunTime," _
                      & " cast(h.last_lap as real) /1000 LastLap, cast(h.best_lap as real) /1000 BestLap, cast(h.cont_best_lap as real) /1000 Cont3, " _
                      & "cast(h.ave_lap as real) /1000 AveLap, " _
                      & "case when h.run_flg=1 then 'R' else '' end R, case when h.goal_flg=1 then 'G' else '' end G, cast(" _
                      & CurrentRaceTime.ToString _
                      & "*60/ cast(h.ave_lap as real) *1000+1 as int) FLaps, " _
                      & " cast(cast(" _
                      & CurrentRaceTime.ToString _
                      & "*60/ cast(h.ave_lap as real) *1000+1 as int) * cast(h.ave_lap as real) as int) FTime, " _
                      & "heat, session_id, class_id, event_id, cast(h.lap_adjust as int) lap_adjust, cast(h.time_adjust as int) time_adjust, " _
                      & "best_lap_at, cont_best_lap_at, substr(session_start_time, 12, 2) * 3600 + " _
                      & "substr(session_start_time, 15, 2) * 60 + substr(session_start_time, 18, 2) + (cast(substr(session_start_time, 21, 4) as real ) / 1000) " _
                      & "+ (cast(session_time as real ) / 1000) pass_time" _
                      & " from session_h h where delete_flg = 0 and event_id = " _
                      & CurrentEventID _
                      & " and class_id = " _
                      & CurrentClassID _
                      & " and round_cd = " _
                      & sCurrentRoundCD _
                      & " and round_num = " _
                      & sCurrentRoundNum _
                      & " and heat = @heat" _
                      & " order by h.ave_lap asc, h.laps desc, h.session_time asc " _
                      & ")h left join (select tp_no, car_no from m_car_no where event_id = " _
                      & CurrentEventID _
                      & " and class_id = " _
                      & CurrentClassID _
                      & " and round_cd = " _
                      & sCurrentRoundCD _
                      & " and round_num = " _
                      & sCurrentRoundNum _
                      & " and heat = @heat" _
                      & ") n on h.TPNum = n.tp_no " _
                      & ")) h left join m_entry m on h.event_id = m.event_id and h.TPNum = m.tp_no and h.class_id = m.class_id order by " _
                      & orderByStr

            '順位表、ラップ数、ベストタイム、コースアウト時間も合わせて出力
            'データグリッド表示分に反映
            sda = New SQLiteDataAdapter(sqlMain, con)
            ' The query builds from the inside out. The innermost select takes undeleted session_h
            ' rows of this heat, adds lap_adjust to laps, formats session_time plus time_adjust as
            ' HH:MM:SS.mmm (an integer session_time of 125430 with no adjustment gives
            ' 00:02:05.430), turns millisecond laps into seconds, maps run_flg and goal_flg to R
            ' and G, and computes FLaps, FTime and pass_time. It also joins car_no from m_car_no.
            ' The next level formats FTime. The level above keeps the projection only for R rows
            ' and copies actual Laps and RunTime otherwise. The outer join then adds driver name,
            ' memo and team from m_entry.
            sda.SelectCommand.Parameters.AddWithValue("@heat", CurrentHeatName)
            ' Only the rows are cleared, so the columns of the table already bound to
            ' DataGridViewMain remain and Fill appends this query's rows into them. The
            ' empty-string columns such as Diff, Gap, Pos and NPos are placeholders that the loops
            ' below overwrite.
            dataTableMain.Rows.Clear()
            sda.Fill(dataTableMain)
            sda.Dispose()

            ' The loop starts at 1 because row 0 is the reference and keeps its blank Diff and
            ' Gap. Diff compares each row with row 0. With equal lap counts the value is the
            ' difference of the Race Time texts converted by timeStr2Sec; otherwise the lap
            ' deficit is written. Example: with the leader on 10 laps in 00:05:00.000, row 1 on 10
            ' laps in 00:05:01.250 gets Diff 1.250, and row 2 on 9 laps gets Diff 1 LAP.
            For cnt = 1 To dataTableMain.Rows.Count - 1

                'ラップレースのとき
                If dataTableMain.Rows(0)("Laps") = dataTableMain.Rows(cnt)("Laps") Then
                    '同じ周数はdiff計算
                    dataTableMain.Rows(cnt)("Diff") = (timeStr2Sec(dataTableMain.Rows(cnt)("Race Time")) - timeStr2Sec(dataTableMain.Rows(0)("Race Time"))) _
                    .ToString("0.000")

                Else
                    '周数の異なるものはLAP数で表示
                    dataTableMain.Rows(cnt)("Diff") = (dataTableMain.Rows(0)("Laps") - dataTableMain.Rows(cnt)("Laps")) _
                    .ToString + " LAP"
                End If

                ' Gap uses the row directly above, so a row behind a car on more laps shows that
                ' lap deficit even when it heads its own lap group.
                If dataTableMain.Rows(cnt - 1)("Laps") = dataTableMain.Rows(cnt)("Laps") Then
                    '同じ周数はgap計算
                    dataTableMain.Rows(cnt)("Gap") = (timeStr2Sec(dataTableMain.Rows(cnt)("Race Time")) - timeStr2Sec(dataTableMain.Rows(cnt - 1)("Race Time"))) _
                    .ToString("0.000")
                Else
                    '周数の異なるものはLAP数で表示
                    dataTableMain.Rows(cnt)("Gap") = (dataTableMain.Rows(cnt - 1)("Laps") - dataTableMain.Rows(cnt)("Laps")) _
                    .ToString + " LAP"
                End If

                '以下ベストタイムレース
                dataTableMain.Rows(cnt)("DiffB") = (CDbl(dataTableMain.Rows(cnt)("Best Lap")) - CDbl(dataTableMain.Rows(0)("Best Lap"))) _
                    .ToString("0.000")
                ' DiffB and GapB, and DiffC and GapC below, are filled for every race type; only
                ' the columns chosen by CurrentRaceType are shown later. CDbl of a NULL Best Lap
                ' or Cont3 raises an exception, which ends the update in the Catch.
                dataTableMain.Rows(cnt)("GapB") = (CDbl(dataTableMain.Rows(cnt)("Best Lap")) - CDbl(dataTableMain.Rows(cnt - 1)("Best Lap"))) _
                .ToString("0.000")

                dataTableMain.Rows(cnt)("DiffC") = (CDbl(dataTableMain.Rows(cnt)("Cont3")) - CDbl(dataTableMain.Rows(0)("Cont3"))) _
                    .ToString("0.000")
                dataTableMain.Rows(cnt)("GapC") = (CDbl(dataTableMain.Rows(cnt)("Cont3")) - CDbl(dataTableMain.Rows(cnt - 1)("Cont3"))) _
                .ToString("0.000")
            Next

            'ゴール台数

            Gcnt = 0
            ' Rcnt1 counts rows with neither R nor G, so Gcnt + Rcnt1 equals the row count exactly
            ' when no row has R without G. With rsStart or rsFinish (a flag-start LAP race after its
            ' leader's last lap) and at least one row, that calls RaceEnd.
            Rcnt1 = 0
            rcnt = 0
            heatCnt = 0
            ' This pass includes row 0 and counts goal rows and rows with neither flag from the G
            ' and R values as the query returned them. The rewrite of G to R for running cars
            ' happens later, after the counting.
            For cnt = 0 To dataTableMain.Rows.Count - 1
                '今の順位を求める
                dataTableMain.Rows(cnt)("Pos") = GetPos(dataTableMain.Rows(cnt)("TPNum")).ToString

                ' GetPos returning 0 is taken as no current position. 999 places such a car behind
                ' any real position in the comparisons below and in the NPos colouring.
                If dataTableMain.Rows(cnt)("Pos") = 0 Then
                    dataTableMain.Rows(cnt)("Pos") = 999
                End If

                '新しい順位を求める
                Select Case TextBoxRaceType.Text
                    ' The helper result is stored as text in NPosB and read back with CInt in the
                    ' corrected-position step.
                    Case "Best Lap"
                        dataTableMain.Rows(cnt)("NPosB") = GetNewPosBL(dataTableMain.Rows(cnt)("Best Lap")).ToString
                    Case "Cont. 3Lap Best"
                        dataTableMain.Rows(cnt)("NPosB") = GetNewPosCont3(dataTableMain.Rows(cnt)("Cont3")).ToString
                    Case Else
                        ' When FRunTime is NULL (an ave_lap of 0 gives no projection), the actual
                        ' Laps and Race Time are used, as for a car that is not running.
                        If Not IsDBNull(dataTableMain.Rows(cnt)("FRunTime")) Then
                            ' Example: a 5 minute race with ave_lap 20000 ms gives FLaps = int(300
                            ' / 20000 * 1000 + 1) = 16 and FTime 16 × 20000 = 320000 ms, shown as
                            ' FRunTime 00:05:20.000. For rows not marked R, the query already
                            ' copied actual Laps and RunTime into these columns.
                            dataTableMain.Rows(cnt)("NPosB") = GetNewPosBestTime(dataTableMain.Rows(cnt)("FLaps"), _
                                                                                 dataTableMain.Rows(cnt)("FRunTime")).ToString
                        Else
                            dataTableMain.Rows(cnt)("NPosB") = GetNewPosBestTime(dataTableMain.Rows(cnt)("Laps"), _
                                                                                 dataTableMain.Rows(cnt)("Race Time")).ToString
                        End If
                End Select

                'New Posの計算

                '新しい順位を出す
                'ただし練習走行、アタック中は補正順位は出さない(旧versionはそうだったので）
                If Not (mDecoder.RaceStatus = CDecoder.RaceStatusType.rsStop) Then

                    '新しい順位の計算
                    '一つ前の人の旧順位を見て新順位と同じか、大きかったら
                    '後ろの新順位は一つ大きくしていく
                    '小さかったら計算しない

                    If mEvent.RaceIdentify.RoundNum > 1 Then
                        ' From the second round on, when NPosB is equal to or better than the
                        ' current Pos, NPos is NPosB plus the number of rows above whose NPosB is
                        ' at or ahead of this Pos and whose Pos is at or behind this NPosB.
                        ' Example: a row with Pos 5 and NPosB 3, below rows (Pos 1, NPosB 1) and
                        ' (Pos 4, NPosB 2), counts only the second of these and gets NPos 4.
                        If CInt(dataTableMain.Rows(cnt)("NPosB")) <= CInt(dataTableMain.Rows(cnt)("Pos")) Then
                            NewPosA = 0
                            For rcnt = 0 To cnt - 1
                                If (CInt(dataTableMain.Rows(rcnt)("NPosB")) <= CInt(dataTableMain.Rows(cnt)("Pos"))) And _
                                (dataTableMain.Rows(rcnt)("Pos") >= CInt(dataTableMain.Rows(cnt)("NPosB"))) Then
                                    NewPosA = NewPosA + 1
                                End If
                            Next
                            dataTableMain.Rows(cnt)("NPosA") = NewPosA.ToString
                            dataTableMain.Rows(cnt)("NPos") = CInt(dataTableMain.Rows(cnt)("NPosB")) + NewPosA

                        Else
                            ' Otherwise NPos starts from Pos and adds the rows above whose NPosB
                            ' is at or ahead of this Pos and whose Pos is behind it; that count
                            ' goes into PosA, not NPosA. Example: Pos 2 with NPosB 4, below one
                            ' row at Pos 3 with NPosB 1, gives NPos 3.
                            NewPosB = 0
                            For rcnt = 0 To cnt - 1
                                If (CInt(dataTableMain.Rows(rcnt)("NPosB")) <= CInt(dataTableMain.Rows(cnt)("Pos"))) And _
                                (dataTableMain.Rows(rcnt)("Pos") > CInt(dataTableMain.Rows(cnt)("Pos"))) Then
                                    NewPosB = NewPosB + 1
                                End If
                            Next
                            dataTableMain.Rows(cnt)("PosA") = NewPosB.ToString
                            dataTableMain.Rows(cnt)("NPos") = CInt(dataTableMain.Rows(cnt)("Pos")) + NewPosB
                        End If
                    Else
                        ' In round 1 or below, NPos is NPosB plus the row index, so the third row
                        ' with NPosB 1 gets NPos 3.
                        dataTableMain.Rows(cnt)("NPosA") = cnt.ToString
                        dataTableMain.Rows(cnt)("NPos") = CInt(dataTableMain.Rows(cnt)("NPosB")) + cnt
                    End If
                Else
                    '練習走行ならば順位は補正順位無しとする
                    dataTableMain.Rows(cnt)("NPos") = dataTableMain.Rows(cnt)("Pos")
                End If

                '名前がなければTPNoを出力する
                If IsDBNull(dataTableMain.Rows(cnt)("Name")) Then
                    ' A car without an m_entry match has a NULL Name and shows its TPNum instead.
                    dataTableMain.Rows(cnt)("Name") = dataTableMain.Rows(cnt)("TPNum")
                End If

                'ゴール台数
                If dataTableMain.Rows(cnt)("G").ToString() = "G" Then
                    Gcnt = Gcnt + 1
                End If

                '走行中台数
                If Not (dataTableMain.Rows(cnt)("R").ToString() = "R") And Not (dataTableMain.Rows(cnt)("G").ToString() = "G") Then
                    Rcnt1 = Rcnt1 + 1
                End If

                '今の組の台数
                If dataTableMain.Rows(cnt)("Heat").ToString = ComboBoxHeat.Text Then
                    ' heatCnt counts rows whose Heat matches the heat selected in ComboBoxHeat,
                    ' while the query itself filters by mEvent's heat name.
                    heatCnt = heatCnt + 1
                End If
            Next

            'データグリッドの表示更新

            With DataGridViewMain
                ' The same dataTableMain is rebound on each call before styling. The colour loops
                ' address cells as DataGridViewMain(column, row) using the table row index, which
                ' relies on grid rows following table order.
                .DataSource = dataTableMain

                'ベストラップを更新したらイエローにする
                For cnt = 0 To dataTableMain.Rows.Count - 1
                    ' Lap colouring needs more than one lap; Laps here already includes
                    ' lap_adjust.
                    If dataTableMain.Rows(cnt)("Laps") > 1 Then

                        ' Equal best and last laps mean the last lap just set the car's best, so
                        ' Best Lap turns yellow; otherwise its colour is cleared.
                        If dataTableMain.Rows(cnt)("Best Lap") = dataTableMain.Rows(cnt)("Last Lap") Then
                            DataGridViewMain("Best Lap", cnt).Style.BackColor = Color.Yellow
                        Else
                            DataGridViewMain("Best Lap", cnt).Style.BackColor = Color.Empty
                        End If

                        'アベラップより速ければ色付け
                        DataGridViewMain("Last Lap", cnt).Style.BackColor = Color.Empty
                        ' Last Lap is reset first. A lap faster than average then gives
                        ' PapayaWhip, and a lap slower than 110% of average gives Red. With AveLap
                        ' 20.000, a 19.500 lap is PapayaWhip, 22.500 is Red (the limit is 22.000)
                        ' and 21.000 stays plain.
                        If dataTableMain.Rows(cnt)("AveLap") > dataTableMain.Rows(cnt)("Last Lap") Then
                            DataGridViewMain("Last Lap", cnt).Style.BackColor = Color.PapayaWhip
                        End If

                        'アベラップの110%を超える遅いラップは赤
                        If dataTableMain.Rows(cnt)("AveLap") * 1.1 < dataTableMain.Rows(cnt)("Last Lap") Then
                            DataGridViewMain("Last Lap", cnt).Style.BackColor = Color.Red
                        End If

                    End If

                    '前の人との差が1秒以下の時は背景を色付け
                    If Not (IsDBNull(dataTableMain.Rows(cnt)("Gap"))) And Not (dataTableMain.Rows(cnt)("Gap") = "") Then
                        ' The leader's blank Gap is skipped, and lap-deficit text such as 1 LAP
                        ' fails TryParse, so only numeric gaps are coloured; a gap under one
                        ' second gives MistyRose.
                        If Double.TryParse(dataTableMain.Rows(cnt)("Gap"), wDouble) Then
                            If wDouble < 1 Then
                                DataGridViewMain("Gap", cnt).Style.BackColor = Color.MistyRose
                            Else
                                DataGridViewMain("Gap", cnt).Style.BackColor = Color.Empty
                            End If
                        End If
                    End If

                    '順位と補正順位の比較
                    Dim POS1, NPOS1 As Integer
                    ' Pos and NPos fall back to 999 when NULL or a dash, and NPos also when blank.
                    ' A corrected position better than the current one is highlighted PapayaWhip.
                    If Not (IsDBNull(dataTableMain.Rows(cnt)("Pos"))) And Not (dataTableMain.Rows(cnt)("Pos").ToString = "-") Then
                        POS1 = dataTableMain.Rows(cnt)("Pos")
                    Else
                        POS1 = 999
                    End If
                    If Not (IsDBNull(dataTableMain.Rows(cnt)("NPos"))) And Not (dataTableMain.Rows(cnt)("NPos").ToString = "-") And Not (dataTableMain.Rows(cnt)("NPos").ToString = "") Then
                        NPOS1 = dataTableMain.Rows(cnt)("NPos")
                    Else
                        NPOS1 = 999
                    End If
                    If NPOS1 < POS1 Then
                        DataGridViewMain("NPos", cnt).Style.BackColor = Color.PapayaWhip
                    Else
                        DataGridViewMain("NPos", cnt).Style.BackColor = Color.Empty
                    End If

                    '走行中とゴールの色付け
                    If dataTableMain.Rows(cnt)("R") = "R" Then dataTableMain.Rows(cnt)("G") = "R"

                    ' Running rows had R copied into G just above, after the counters were taken.
                    ' G is therefore green for a goal, plain for a running car and red for a car
                    ' with neither flag.
                    If dataTableMain.Rows(cnt)("G") = "G" Then
                        DataGridViewMain("G", cnt).Style.BackColor = Color.LightGreen

                    ElseIf dataTableMain.Rows(cnt)("G") = "R" Then
                        DataGridViewMain("G", cnt).Style.BackColor = Color.Empty
                    Else
                        DataGridViewMain("G", cnt).Style.BackColor = Color.Red
                    End If

                Next

                ' Width, alignment and visibility are reapplied on every call, so the option check
                ' boxes take effect at the next update.
                .Columns("TPNum").Width = 100
                If CheckBoxTPNum.Checked Then
                    .Columns("TPNum").Visible = True
                Else
                    .Columns("TPNum").Visible = False
                End If

                .Columns("Car#").Width = 45
                .Columns("Car#").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                .Columns("G").Width = 30
                .Columns("G").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                .Columns("R").Width = 30
                .Columns("R").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                ' R stays hidden because running state is shown through the colour of the G
                ' column.
                .Columns("R").Visible = False

                .Columns("Name").Width = 200
                .Columns("Memo").Width = 200
                ' Name and Memo share one slot: ticking CheckBoxMemo shows Memo in place of Name.
                If CheckBoxMemo.Checked Then
                    .Columns("Name").Visible = False
                    .Columns("Memo").Visible = True
                Else
                    .Columns("Name").Visible = True
                    .Columns("Memo").Visible = False
                End If

                .Columns("Team").Width = 300
                If CheckBoxTeam.Checked Then
                    .Columns("Team").Visible = True
                Else
                    .Columns("Team").Visible = False
                End If

                .Columns("Laps").Width = 65
                .Columns("Laps").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                .Columns("Race Time").Width = 150
                .Columns("Race Time").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                .Columns("Diff").Width = 90
                .Columns("Diff").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                ' Diff and Gap hold strings already formatted to three decimals or a LAP count.
                ' The format string only changes numeric cell values such as Last Lap and Best
                ' Lap.
                .Columns("Diff").DefaultCellStyle.Format = "##0.000"

                .Columns("Gap").Width = 90
                .Columns("Gap").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns("Gap").DefaultCellStyle.Format = "##0.000"

                .Columns("Last Lap").Width = 90
                .Columns("Last Lap").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns("Last Lap").DefaultCellStyle.Format = "##0.000"

                .Columns("Best Lap").Width = 90
                .Columns("Best Lap").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns("Best Lap").DefaultCellStyle.Format = "##0.000"

                .Columns("DiffB").Width = 90
                .Columns("DiffB").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns("DiffB").DefaultCellStyle.Format = "##0.000"

                .Columns("GapB").Width = 90
                .Columns("GapB").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns("GapB").DefaultCellStyle.Format = "##0.000"

                .Columns("Cont3").Width = 90
                .Columns("Cont3").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns("Cont3").DefaultCellStyle.Format = "##0.000"

                .Columns("DiffC").Width = 90
                .Columns("DiffC").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns("DiffC").DefaultCellStyle.Format = "##0.000"

                .Columns("GapC").Width = 90
                .Columns("GapC").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns("GapC").DefaultCellStyle.Format = "##0.000"

                .Columns("Heat").Width = 40
                .Columns("Heat").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns("Heat").Visible = False

                .Columns("AveLap").Width = 90
                .Columns("AveLap").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns("AveLap").DefaultCellStyle.Format = "##0.000"

                ' Mono's DataGridView finds columns by name with regard to case, so the name is
                ' written as the SQL gives it.
                .Columns("FLaps").Width = 50
                .Columns("FLaps").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                .Columns("FRunTime").Width = 150
                .Columns("FRunTime").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                .Columns("Pos").Width = 50
                .Columns("Pos").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns("NPos").Width = 50
                .Columns("NPos").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                'アタック中は順位表示
                If mDecoder.RaceStatus = CDecoder.RaceStatusType.rsStop Then
                    ' When the decoder is stopped, only the current position is shown; otherwise
                    ' both position columns are shown.
                    .Columns("NPos").Visible = False
                    .Columns("Pos").Visible = True
                Else
                    .Columns("NPos").Visible = True
                    .Columns("Pos").Visible = True
                End If

                '決勝だけ走行時には順位非表示。走行終了データをインポートしたら順位表示する
                If mEvent.RaceIdentify.RoundCD = CDecoder.RoundCdType.rcFinal Then
                    ' This runs after the block above, so in the final round both position columns
                    ' are hidden whatever the race status.
                    .Columns("Pos").Visible = False
                    .Columns("NPos").Visible = False
                End If


                '現在は意味無し（デバック表示用）
                .Columns("PosA").Visible = False
                ' The working columns used for the position calculation and the pass-time
                ' comparison stay hidden.
                .Columns("NPosB").Visible = False
                .Columns("NPosA").Visible = False
                .Columns("session_id").Visible = False
                .Columns("event_id").Visible = False
                .Columns("lap_adjust").Visible = False
                .Columns("time_adjust").Visible = False
                .Columns("best_lap_at").Visible = False
                .Columns("cont_best_lap_at").Visible = False
                .Columns("pass_time").Visible = False
                .Columns("pass_time").Width = 150

                'レース種別に応じた列の表示非表示

                'AVEラップはデータが無いものは表示しない
                If (mEvent.CurrentRaceMode = CDecoder.RaceModeType.Endurance) And _
                 (mEvent.CurrentStartMode = CDecoder.StartModeType.smStagger) And _
                 (mDecoder.RaceStatus = CDecoder.RaceStatusType.rsStart) And _
                 (mEvent.CurrentRaceType = CRaceClass.RaceType.LapAndTime) Then
                    ' The projection columns appear only when all four conditions hold: Endurance
                    ' mode, stagger start, race started and the LapAndTime type.
                    .Columns("AveLap").Visible = True
                    .Columns("FLaps").Visible = True
                    .Columns("FRunTime").Visible = True
                Else
                    .Columns("AveLap").Visible = False
                    .Columns("FLaps").Visible = False
                    .Columns("FRunTime").Visible = False

                End If

                ' Race types other than these three leave these columns as they already were,
                ' since there is no Case Else.
                Select Case mEvent.CurrentRaceType
                    Case CRaceClass.RaceType.BestLap
                        .Columns("Diff").Visible = False
                        .Columns("Gap").Visible = False
                        .Columns("Best Lap").Visible = True
                        .Columns("DiffB").Visible = True
                        .Columns("GapB").Visible = True
                        .Columns("Cont3").Visible = False
                        .Columns("DiffC").Visible = False
                        .Columns("GapC").Visible = False

                    Case CRaceClass.RaceType.CBest3Lap
                        .Columns("Diff").Visible = False
                        .Columns("Gap").Visible = False
                        .Columns("Best Lap").Visible = False
                        .Columns("DiffB").Visible = False
                        .Columns("GapB").Visible = False
                        .Columns("Cont3").Visible = True
                        .Columns("DiffC").Visible = True
                        .Columns("GapC").Visible = True

                    Case CRaceClass.RaceType.LapAndTime
                        .Columns("Diff").Visible = True
                        .Columns("Gap").Visible = True
                        .Columns("Best Lap").Visible = True
                        .Columns("DiffB").Visible = False
                        .Columns("GapB").Visible = False
                        .Columns("Cont3").Visible = False
                        .Columns("DiffC").Visible = False
                        .Columns("GapC").Visible = False

                End Select

                '各列のソート禁止
                For Each wColumn In .Columns
                    ' Disabling sorting keeps grid row n on table row n. The style loops, the
                    ' posList comparison and the pass-time check all index by that.
                    wColumn.SortMode = DataGridViewColumnSortMode.NotSortable
                Next

            End With

            '途中追加参戦者の参戦途中及び全台未参戦の時で
            '順位リストに入っていない人が参戦している時の対処
            'データグリット表示・更新後に処理する必要があり
            AddNotRunDriverList()


            '終了してたらクリア
            If mDecoder.RaceStatus = CDecoder.RaceStatusType.rsStop Then
                ' When stopped, the previous order is dropped, so the loop below finds no earlier
                ' index and sets no movement colour.
                posList.Clear()
            End If

            '前回の順位リストと比べて順位の変わった人を色付けする
            For cnt = 0 To DataGridViewMain.Rows.Count - 1
                ' posList holds TPNum values in the previous call's order. A car now higher than
                ' its previous index gets yellow Name and Memo, the same index clears them, and a
                ' lower index gives dark gray. Example: a car previously at index 3 and now at
                ' index 1 turns yellow.
                For Pos = 0 To posList.Count - 1
                    If posList(Pos) = dataTableMain.Rows(cnt)("TPNum") Then

                        If Pos > cnt Then
                            DataGridViewMain("Name", cnt).Style.BackColor = Color.Yellow
                            DataGridViewMain("Memo", cnt).Style.BackColor = Color.Yellow
                            Exit For
                        ElseIf Pos = cnt Then
                            DataGridViewMain("Name", cnt).Style.BackColor = Color.Empty
                            DataGridViewMain("Memo", cnt).Style.BackColor = Color.Empty
                            Exit For
                        ElseIf Pos < cnt Then
                            '順位が下がったらグレー
                            DataGridViewMain("Name", cnt).Style.BackColor = Color.DarkGray
                            DataGridViewMain("Memo", cnt).Style.BackColor = Color.DarkGray
                            Exit For
                        End If
                    End If
                Next
            Next

            'データグリッドの順位リストを更新
            posList.Clear()
            ' The current order is saved for the next call's comparison.
            For cnt = 0 To DataGridViewMain.Rows.Count - 1
                posList.Add(dataTableMain.Rows(cnt)("TPNum"))
            Next

            'Pass Timeが0.5以下の速い奴のカーソルを青にする
            For cnt = 0 To DataGridViewMain.Rows.Count - 1
                ' For every pair with row Pos above row cnt, if the higher-placed car's pass_time
                ' is later but by less than 0.5 s, the lower car's Car# turns light blue and the
                ' upper car's turns PapayaWhip. pass_time is the start time of day in seconds plus
                ' session_time in seconds. Example: an upper car at 36065.2 and a lower car at
                ' 36064.9 differ by 0.3, so both are coloured.
                For Pos = 0 To cnt - 1
                    If Not (IsDBNull(dataTableMain.Rows(Pos)("pass_time"))) And Not (IsDBNull(dataTableMain.Rows(cnt)("pass_time"))) Then
                        If (dataTableMain.Rows(Pos)("pass_time") - dataTableMain.Rows(cnt)("pass_time") < 0.5) And _
                        (dataTableMain.Rows(Pos)("pass_time") > dataTableMain.Rows(cnt)("pass_time")) Then
                            DataGridViewMain("Car#", cnt).Style.BackColor = Color.LightBlue
                            DataGridViewMain("Car#", Pos).Style.BackColor = Color.PapayaWhip
                        End If
                    End If
                Next
            Next

            'レースが終了したら終了処理ヲ行う
            '終了台数とレース中台数、全体台数プラスして全体と同じレコード件数であれば終了
            If (mDecoder.RaceStatus = CDecoder.RaceStatusType.rsStart Or mDecoder.RaceStatus = CDecoder.RaceStatusType.rsFinish) And Gcnt + Rcnt1 = dataTableMain.Rows.Count And dataTableMain.Rows.Count > 0 Then
                '全員終了しているので終了処理をcall
                RaceEnd()

            End If

            'タイミングボードに書き込む
            If CheckBoxTimingBoard.Checked = True Then
                ' This runs last, after any RaceEnd call, on every update while
                ' CheckBoxTimingBoard is ticked.
                WriteTimingBoardTxt()

            End If



        Catch ex As Exception
            ' Only the method name and the exception message are logged; the stack trace is not
            ' passed.
            mLogger.PostExceptionLog("UpdateViewMain", ex.Message)
        End Try
    End Sub


End Class
