' Builds race result tables from an SQLite database: a ranking for one round from session_h, a
' best-of-round ranking from result_best, and a points standing kept in result_point. Each query
' method clears one of the three DataTables, refills it and then fills the Pos and gap columns in
' code, so callers read the matching property after the call. PointSummaryResult scores every
' round from session_h and stores the rows through InsertData. It only inserts, so rows from an
' earlier run stay unless PointDeleteResult has removed them, and SelectResultPoint reads the
' stored rows back ranked. Every method uses the one connection passed to the constructor.
Imports System.Data.SQLite

Public Class CResult
    ''' <summary>
    ''' Never opened or closed here. Fill opens and closes a closed connection by itself, but the
    ''' ExecuteNonQuery calls in PointDeleteResult and InsertData need it already open.
    ''' </summary>
    Private _connection As SQLiteConnection
    ''' <summary>
    ''' Each table is created once and reused. The query methods clear only its rows, so the columns
    ''' made by the first Fill remain and later fills match them by name.
    ''' </summary>
    Private _dataTableResult As New DataTable
    Private _dataTableResultTotal As New DataTable
    Private _dataTableResultTotalPoint As New DataTable

    Public Sub New(ByVal pConnection As SQLiteConnection)
        Me._connection = pConnection
    End Sub

    ''' <summary>
    ''' Returns the live table rather than a copy, so anything bound to it sees each refill.
    ''' </summary>
    Public ReadOnly Property DataTableResult As DataTable
        Get
            Return _dataTableResult
        End Get
    End Property

    Public ReadOnly Property DataTableResultTotal As DataTable
        Get
            Return _dataTableResultTotal
        End Get
    End Property
    Public ReadOnly Property DataTableResultTotalPoint As DataTable
        Get
            Return Me._dataTableResultTotalPoint
        End Get
    End Property

    ' \ classid,roundcd,roundno
    Public Sub SummaryResultByRound(ByVal pEventID As Integer,
                                    ByVal pClassID As Integer,
                                    ByVal pRoundCD As Integer,
                                    ByVal pRoundNum As Integer,
                                    ByVal pRaceType As CRaceClass.RaceType)
        ' Lists every entry of the class, with its session in the given round if there is one.
        ' Rows are ordered by heat for a final and then by the race type's key, and Pos is
        ' numbered either per heat or straight through.
        Dim o As String
        Dim od As SQLiteDataAdapter
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim currentHeat As String
        Dim orderbyHeat As String

        ' For a final, rows with a heat come first (heat is null is 0 for them). They are grouped
        ' by heat so that the per-heat numbering below sees each heat as one run of rows.
        orderbyHeat = ""
        If pRoundCD = CDecoder.RoundCdType.rcFinal Then
            orderbyHeat = "heat is null asc, heat, "
        End If
        ' Race types not listed here add no key, leaving heat and entry id as the only order.
        Select Case pRaceType
            Case CRaceClass.RaceType.BestLap
                orderbyHeat = orderbyHeat & "best_lap is null asc, best_lap asc, "
            Case CRaceClass.RaceType.CBest3Lap
                orderbyHeat = orderbyHeat & "cont_best_lap is null asc, cont_best_lap asc, "
            ' More laps come first, then the lower adjusted time; session_time is in milliseconds
            ' and time_adjust is scaled by 1000 to match.
            Case CRaceClass.RaceType.LapAndTime
                orderbyHeat = orderbyHeat & " (laps + lap_adjust) desc, (session_time+(time_adjust * 1000)), "
        End Select

        ' The left join keeps entries that have no session in this round, with null session
        ' columns. Pos, DiffB and DiffC are empty placeholders filled below. Race Time is HH:MM:SS
        ' from the seconds plus the last three digits of the millisecond value, so 83456 gives
        ' 00:01:23.456.
        o = "select '' Pos, " _
            & "e.driver_name Name, " _
            & "e.tp_no TpNo, " _
            & "e.driver_team Team, " _
            & "(laps + lap_adjust) Laps, " _
            & " substr(datetime((session_time + time_adjust * 1000)/1000,'unixepoch'), -8,8)|| '.' || substr(substr((session_time + time_adjust * 1000), -3,3)||'00', 1,3)  ""Race Time"", " _
            & "cast(h.best_lap as real) /1000 ""Best Lap"", " _
            & "'' DiffB, " _
            & "cast(h.cont_best_lap as real) /1000 ""Cont3"", " _
            & "'' DiffC, heat " _
            & "from m_entry e " _
            & "left join (select * from session_h where delete_flg = 0 and round_cd = " & pRoundCD.ToString & " and round_num = " & pRoundNum.ToString & ") h " _
            & "on e.event_id = h.event_id and e.class_id = h.class_id and e.tp_no = h.tp_no " _
            & "where e.event_id = " & pEventID.ToString & " " _
            & "and e.class_id = " & pClassID.ToString & " " _
        & "order by " & orderbyHeat & " e.id"

        od = New SQLiteDataAdapter(o, Me._connection)
        ' Rows are cleared before the fill so a second call does not append to the previous
        ' result.
        Me._dataTableResult.Rows.Clear()
        od.Fill(Me._dataTableResult)
        od.Dispose()
        With Me._dataTableResult

            If pRoundCD = CDecoder.RoundCdType.rcFinal Then

                i = 0
                currentHeat = ""
                ' Numbering relies on the heat ordering above: i restarts at 1 whenever the heat
                ' value changes. Pos is the heat's last character followed by the rank, so a heat
                ' ending in B gives B1, B2, B3. Rows without a heat keep an empty Pos.
                For j = 0 To .Rows.Count - 1
                    If IsDBNull(.Rows(j)("heat")) = False Then
                        'rank per heat
                        If Not .Rows(j)("heat") = currentHeat Then
                            currentHeat = .Rows(j)("heat")
                            i = 0
                        End If
                        i = i + 1
                        .Rows(j)("Pos") = currentHeat.Substring(currentHeat.Length - 1) & i.ToString

                    Else
                        .Rows(j)("Pos") = ""
                    End If
                Next
            Else
                ' Outside finals, Pos is simply the row's place in query order, so entries with no
                ' session still get a number.
                For k = 0 To .Rows.Count - 1
                    .Rows(k)("Pos") = (k + 1).ToString
                Next
            End If

            ' Gaps are measured against row 0, the first row in query order, which keeps its empty
            ' DiffB and DiffC. In a final that row leads the first heat, so later heats are
            ' compared with it too. Best laps of 12.345 and 12.800 give 0.455. Nothing is filled
            ' when row 0 has no value.
            For k = 1 To .Rows.Count - 1
                If IsDBNull(.Rows(k)("Best Lap")) = False And IsDBNull(.Rows(0)("Best Lap")) = False Then
                    .Rows(k)("DiffB") = (CDbl(.Rows(k)("Best Lap")) - CDbl(.Rows(0)("Best Lap"))).ToString("0.000")
                End If

                If IsDBNull(.Rows(k)("Cont3")) = False And IsDBNull(.Rows(0)("Cont3")) = False Then
                    .Rows(k)("DiffC") = (CDbl(.Rows(k)("Cont3")) - CDbl(.Rows(0)("Cont3"))).ToString("0.000")
                End If
            Next

        End With
    End Sub

    ' \simple round (FINAL)
    Public Sub SummaryResultByRoundTotal(ByVal pEventID As Integer,
                                         ByVal pClassID As Integer,
                                         ByVal pRoundCD As Integer,
                                         ByVal pRaceType As CRaceClass.RaceType)

        ' Ranks every entry of the class by its stored best results for the round code, also
        ' returning the round numbers those bests came from (RT, RB, RC). Pos is numbered straight
        ' through, even in a final.
        Dim o As String
        Dim od As SQLiteDataAdapter
        Dim k As Integer
        Dim orderbyHeat As String

        orderbyHeat = ""
        ' There is no null-last key here, so SQLite puts entries without a final_heat ahead of the
        ' others in ascending order.
        If pRoundCD = CDecoder.RoundCdType.rcFinal Then
            orderbyHeat = "final_heat, "
        End If

        Select Case pRaceType
            Case CRaceClass.RaceType.BestLap
                orderbyHeat = orderbyHeat & "best_lap is null asc, best_lap asc, "
            Case CRaceClass.RaceType.CBest3Lap
                orderbyHeat = orderbyHeat & "cont_best_lap is null asc, cont_best_lap asc, "
            ' Uses the stored best laps and best time as they are; no adjust columns are applied
            ' in this query.
            Case CRaceClass.RaceType.LapAndTime
                orderbyHeat = orderbyHeat & "best_time_laps desc, best_time, "
        End Select

        ' Race Time is formatted as in the per-round query, applied to best_time in milliseconds.
        ' The left join again keeps entries with no result_best row.
        o = "select " _
            & "'' Pos, " _
            & "driver_name Name, " _
            & "e.tp_no TpNo, " _
            & "driver_team Team, " _
            & "best_time_laps Laps, " _
            & "substr(datetime(best_time/1000,'unixepoch'), -8,8)|| '.' || substr(substr(best_time, -3,3)||'00', 1,3) ""Race Time"", " _
            & "cast(best_lap as real) /1000 ""Best Lap"", " _
            & "best_time_round_num RT, " _
            & "'' DiffB, " _
            & "best_lap_round_num RB, " _
            & "cast(cont_best_lap as real) /1000 ""Cont3"", " _
            & "'' DiffC, " _
            & "cont_best_lap_round_num RC " _
            & "from m_entry e " _
            & "left join (select * from result_best where event_id = " & pEventID.ToString & " and class_id = " & pClassID.ToString & " and round_cd = " & pRoundCD.ToString & ") r " _
            & "on e.event_id = r.event_id and e.class_id = r.class_id and e.tp_no = r.tp_no " _
            & "where e.event_id = " & pEventID.ToString & " " _
            & "and e.class_id = " & pClassID.ToString & " " _
            & "order by " & orderbyHeat & " e.id"
        od = New SQLiteDataAdapter(o, Me._connection)
        Me._dataTableResultTotal.Rows.Clear()
        od.Fill(Me._dataTableResultTotal)
        od.Dispose()

        With Me._dataTableResultTotal
            For k = 0 To .Rows.Count - 1
                .Rows(k)("Pos") = (k + 1).ToString
            Next

            ' Same gap rule as SummaryResultByRound: differences from row 0, formatted to three
            ' decimals.
            For k = 1 To .Rows.Count - 1
                If IsDBNull(.Rows(k)("Best Lap")) = False And IsDBNull(.Rows(0)("Best Lap")) = False Then
                    .Rows(k)("DiffB") = (CDbl(.Rows(k)("Best Lap")) - CDbl(.Rows(0)("Best Lap"))).ToString("0.000")
                End If

                If IsDBNull(.Rows(k)("Cont3")) = False And IsDBNull(.Rows(0)("Cont3")) = False Then
                    .Rows(k)("DiffC") = (CDbl(.Rows(k)("Cont3")) - CDbl(.Rows(0)("Cont3"))).ToString("0.000")
                End If
            Next
        End With
    End Sub


    Public Sub PointDeleteResult(ByVal pEventId As Integer, _
                          ByVal pClassId As Integer, _
                          ByVal pRoundId As Integer)
        ' Removes every stored point row for the event, class and round id, the key that
        ' InsertData writes from RoundCd.
        Dim qu As SQLiteCommand
        qu = Me._connection.CreateCommand
        qu.CommandText = "delete from result_point where " _
                & " event_id = " & pEventId.ToString _
                & " and class_id = " & pClassId.ToString _
                & " and round_id = " & pRoundId.ToString
        qu.ExecuteNonQuery()
        qu.Dispose()

    End Sub

    ''' <summary>
    ''' Linear search returning the index of the first item whose TpN equals the given number, or -1
    ''' when none does. It runs once per session row, so the work grows with entries times sessions.
    ''' </summary>
    Private Function FindByTpN(ByVal pList As List(Of PointResult), ByVal pTpN As String) As Integer
        Dim k As Integer
        Dim index As Integer
        index = -1
        For k = 0 To pList.Count - 1
            If pList(k).TpN = pTpN Then
                index = k
                Exit For
            End If
        Next
        Return index
    End Function
    ''' <summary>
    ''' Writes one row per PointResult with its own command, sending array indexes 1 to 10 and
    ''' leaving index 0 out. With no transaction around the loop, an exception on one row leaves the
    ''' rows already inserted in place.
    ''' </summary>
    Private Sub InsertData(ByVal pList As List(Of PointResult))
        Dim qu As SQLiteCommand
        Dim l As Integer
        Dim c As PointResult
        For l = 0 To pList.Count - 1
            qu = Me._connection.CreateCommand
            c = pList(l)
            ' Only tp_no is a parameter; every other value is an integer turned into text and
            ' placed straight into the statement.
            qu.CommandText = "insert into result_point ( " _
                    & "event_id, " _
                    & "class_id, " _
                    & "round_id, " _
                    & "tp_no, " _
                    & " point1, point2, point3, point4, point5, point6, point7, point8, point9, point10, " _
                    & "valid_point1, valid_point2, valid_point3, valid_point4, valid_point5, valid_point6, valid_point7, valid_point8, valid_point9, valid_point10, " _
                    & "laps1, laps2, laps3, laps4, laps5, laps6, laps7, laps8, laps9, laps10, " _
                    & "race_time1, race_time2, race_time3, race_time4, race_time5, race_time6, race_time7, race_time8, race_time9, race_time10, " _
                    & "total_point1, total_point2, total_point3, total_point4, total_point5, total_point6, total_point7, total_point8, total_point9, total_point10, " _
                    & "best_round1, best_round2, best_round3, best_round4, best_round5, best_round6, best_round7, best_round8, best_round9, best_round10, " _
                    & " best_time1, best_time2, best_time3, best_time4, best_time5, best_time6, best_time7, best_time8, best_time9, best_time10, " _
                    & " best_laps1, best_laps2, best_laps3, best_laps4, best_laps5, best_laps6, best_laps7, best_laps8, best_laps9, best_laps10" _
                    & ") values (" _
                     & c.EventID.ToString & ", " _
                     & c.ClassID.ToString & ", " _
                     & c.RoundCd.ToString & ", " _
                     & "@tp_no, " _
                             & c.Point(1).ToString & ", " _
                             & c.Point(2).ToString & ", " _
                             & c.Point(3).ToString & ", " _
                             & c.Point(4).ToString & ", " _
                             & c.Point(5).ToString & ", " _
                             & c.Point(6).ToString & ", " _
                             & c.Point(7).ToString & ", " _
                             & c.Point(8).ToString & ", " _
                             & c.Point(9).ToString & ", " _
                             & c.Point(10).ToString & ", " _
                             & c.ValidPoint(1).ToString & ", " _
                             & c.ValidPoint(2).ToString & ", " _
                             & c.ValidPoint(3).ToString & ", " _
                             & c.ValidPoint(4).ToString & ", " _
                             & c.ValidPoint(5).ToString & ", " _
                             & c.ValidPoint(6).ToString & ", " _
                             & c.ValidPoint(7).ToString & ", " _
                             & c.ValidPoint(8).ToString & ", " _
                             & c.ValidPoint(9).ToString & ", " _
                             & c.ValidPoint(10).ToString & ", " _
                               & c.Laps(1).ToString & ", " _
                               & c.Laps(2).ToString & ", " _
                               & c.Laps(3).ToString & ", " _
                               & c.Laps(4).ToString & ", " _
                               & c.Laps(5).ToString & ", " _
                               & c.Laps(6).ToString & ", " _
                               & c.Laps(7).ToString & ", " _
                               & c.Laps(8).ToString & ", " _
                               & c.Laps(9).ToString & ", " _
                               & c.Laps(10).ToString & ", " _
                               & c.RaceTime(1).ToString & ", " _
                               & c.RaceTime(2).ToString & ", " _
                               & c.RaceTime(3).ToString & ", " _
                               & c.RaceTime(4).ToString & ", " _
                               & c.RaceTime(5).ToString & ", " _
                               & c.RaceTime(6).ToString & ", " _
                               & c.RaceTime(7).ToString & ", " _
                               & c.RaceTime(8).ToString & ", " _
                               & c.RaceTime(9).ToString & ", " _
                               & c.RaceTime(10).ToString & ", " _
                               & c.TotalPoint(1).ToString & ", " _
                               & c.TotalPoint(2).ToString & ", " _
                               & c.TotalPoint(3).ToString & ", " _
                               & c.TotalPoint(4).ToString & ", " _
                               & c.TotalPoint(5).ToString & ", " _
                               & c.TotalPoint(6).ToString & ", " _
                               & c.TotalPoint(7).ToString & ", " _
                               & c.TotalPoint(8).ToString & ", " _
                               & c.TotalPoint(9).ToString & ", " _
                               & c.TotalPoint(10).ToString & ", " _
                               & c.BestRound(1).ToString & ", " _
                               & c.BestRound(2).ToString & ", " _
                               & c.BestRound(3).ToString & ", " _
                               & c.BestRound(4).ToString & ", " _
                               & c.BestRound(5).ToString & ", " _
                               & c.BestRound(6).ToString & ", " _
                               & c.BestRound(7).ToString & ", " _
                               & c.BestRound(8).ToString & ", " _
                               & c.BestRound(9).ToString & ", " _
                               & c.BestRound(10).ToString & ", " _
                               & c.BestRaceTime(1).ToString & ", " _
                               & c.BestRaceTime(2).ToString & ", " _
                               & c.BestRaceTime(3).ToString & ", " _
                               & c.BestRaceTime(4).ToString & ", " _
                               & c.BestRaceTime(5).ToString & ", " _
                               & c.BestRaceTime(6).ToString & ", " _
                               & c.BestRaceTime(7).ToString & ", " _
                               & c.BestRaceTime(8).ToString & ", " _
                               & c.BestRaceTime(9).ToString & ", " _
                               & c.BestRaceTime(10).ToString & ", " _
                               & c.BestLaps(1).ToString & ", " _
                               & c.BestLaps(2).ToString & ", " _
                               & c.BestLaps(3).ToString & ", " _
                               & c.BestLaps(4).ToString & ", " _
                               & c.BestLaps(5).ToString & ", " _
                               & c.BestLaps(6).ToString & ", " _
                               & c.BestLaps(7).ToString & ", " _
                               & c.BestLaps(8).ToString & ", " _
                               & c.BestLaps(9).ToString & ", " _
                               & c.BestLaps(10).ToString _
                               & ")"
            qu.Parameters.AddWithValue("@tp_no", c.TpN)
            qu.ExecuteNonQuery()
            qu.Dispose()
        Next
    End Sub
    Public Sub PointSummaryResult(ByVal pEventId As Integer, _
                          ByVal pClassId As Integer, _
                          ByVal pSrcRoundId As Integer, _
                          ByVal pRoundCount As Integer, _
                          ByVal pERoundCount As Integer)

        ' Scores each round from 1 to pRoundCount, totals each entry's best pERoundCount rounds,
        ' marks which rounds count and which are the best by time, then stores everything.
        ' pERoundCount must not exceed pRoundCount, or the lookups into the sorted points and into
        ' listPer run past their ends. Only rounds 1 to 10 reach result_point.
        Dim entryTable As DataTable
        Dim row As Integer
        Dim laps As Integer
        Dim time As Integer
        Dim pointSum As Integer
        Dim i As Integer
        Dim pid As Integer
        Dim p As Integer

        Dim o As String
        Dim od As SQLiteDataAdapter
        Dim sessionTable As DataTable
        Dim list As List(Of PointResult)
        Dim d As Integer
        Dim di As Integer
        Dim dk As Integer
        Dim arr As ArrayList
        Dim prevLaps As Integer
        Dim dt As Integer
        Dim prevTime As Integer
        Dim listPer As List(Of PersonalResult)
        Dim pe As PersonalResult
        Dim entryIndex As Integer
        Dim dl As Integer
        Dim dm As Integer


        entryTable = New DataTable
        ' Ordered by id, and list below keeps the same order as these rows.
        o = "select * from m_entry where " _
          & " event_id = " & pEventId.ToString _
          & " and class_id = " & pClassId.ToString _
          & " order by id"

        od = New SQLiteDataAdapter(o, Me._connection)
        entryTable.Rows.Clear()
        od.Fill(entryTable)
        od.Dispose()

        list = New List(Of PointResult)
        ' Every entry starts with zeroed arrays, so a round it did not run counts as 0 points, 0
        ' laps and 0 time.
        For d = 0 To entryTable.Rows.Count - 1
            list.Add(New PointResult)
            list(d).EventID = pEventId
            list(d).ClassID = pClassId
            list(d).RoundCd = pSrcRoundId
            list(d).TpN = entryTable.Rows(d)("tp_no")
        Next

        sessionTable = New DataTable
        For di = 1 To pRoundCount
            ' This order decides the points: more laps first, then lower time; time_adjust is in
            ' seconds. Deleted sessions score nothing.
            o = "select * from session_h where delete_flg = 0 and " _
                    & " event_id = " & pEventId.ToString _
                    & " and class_id = " & pClassId.ToString _
                    & " and round_cd = " & pSrcRoundId.ToString _
                    & " and round_num = " & di.ToString _
                    & " order by (laps + lap_adjust) desc, (session_time + time_adjust * 1000)"

            od = New SQLiteDataAdapter(o, Me._connection)
            ' sessionTable is reused for every round, so its rows are cleared before each fill.
            sessionTable.Rows.Clear()
            od.Fill(sessionTable)
            od.Dispose()

            ' Tie tracking restarts for every round.
            prevLaps = -1
            prevTime = -1
            pid = 0
            For row = 0 To sessionTable.Rows.Count - 1

                ' A session whose tp_no has no entry is skipped but still takes its row number, so
                ' drivers below it get one point fewer.
                entryIndex = FindByTpN(list, sessionTable.Rows(row)("tp_no"))
                If entryIndex >= 0 Then 'exist
                    With sessionTable.Rows(row)
                        ' Laps and time are adjusted the same way as in the query order, so equal
                        ' values here are ties under that order.
                        laps = .Item("laps") + .Item("lap_adjust")
                        time = .Item("session_time") + .Item("time_adjust") * 1000
                    End With
                    With list(entryIndex)
                        .Laps(di) = laps
                        .RaceTime(di) = time
                        ' The winner gets 155 and each later row 154 minus its row number: 155,
                        ' 153, 152, 151, and so on.
                        Select Case row
                            Case 0
                                .Point(di) = 155
                            Case Else
                                .Point(di) = 154 - row
                        End Select

                        With sessionTable.Rows(row)
                            ' A row equal to the one before adds pid, the count of rows so far in
                            ' the tie, which brings it back to the tie's first points. If rows 1,
                            ' 2 and 3 tie, they score 153, 152+1 and 151+2, all 153, and row 4
                            ' scores 150.
                            If prevLaps = laps And prevTime = time Then  ' same
                                pid = pid + 1
                                list(entryIndex).Point(di) = list(entryIndex).Point(di) + pid
                            Else
                                pid = 0
                                prevLaps = laps
                                prevTime = time
                            End If

                        End With
                    End With
                End If


            Next
        Next

        ' Sorting the round points ascending puts the highest at the end, so TotalPoint(n) is the
        ' sum of the n best rounds. Points 155, 0 and 150 with two counted rounds sort to 0, 150,
        ' 155 and give TotalPoint(1) = 155 and TotalPoint(2) = 305.
        For i = 0 To list.Count - 1
            arr = New ArrayList
            For p = 1 To pRoundCount
                arr.Add(list(i).Point(p))
            Next
            arr.Sort()

            pointSum = 0
            For pid = 1 To pERoundCount
                pointSum = pointSum + arr(pRoundCount - pid)
                list(i).TotalPoint(pid) = pointSum
            Next
        Next

        ' For each entry, one PersonalResult per round is sorted three ways in turn. The first
        ' pERoundCount after PointOrderComparer are flagged as counted, the first pERoundCount
        ' after BestTimeOrderComparer fill the Best arrays, and the default sort then lines the
        ' flags up by round.
        listPer = New List(Of PersonalResult)
        For dl = 0 To list.Count - 1
            For dm = 1 To pRoundCount
                pe = New PersonalResult
                pe.RoundNumber = dm
                pe.Point = list(dl).Point(dm)
                pe.Laps = list(dl).Laps(dm)
                pe.RaceTime = list(dl).RaceTime(dm)
                listPer.Add(pe)
            Next
            listPer.Sort(New PersonalResult.PointOrderComparer)
            For dk = 0 To pERoundCount - 1
                listPer(dk).ValidPoint = 1
            Next

            listPer.Sort(New PersonalResult.BestTimeOrderComparer)
            For dt = 1 To pERoundCount
                list(dl).BestRound(dt) = listPer(dt - 1).RoundNumber
                list(dl).BestLaps(dt) = listPer(dt - 1).Laps
                list(dl).BestRaceTime(dt) = listPer(dt - 1).RaceTime
            Next


            listPer.Sort()
            ' ValidPoint(dt) is taken from position dt-1, so the default comparison of
            ' PersonalResult must order by RoundNumber for each flag to land on its own round.
            For dt = 1 To pRoundCount
                list(dl).ValidPoint(dt) = listPer(dt - 1).ValidPoint
            Next
            ' listPer is reused, so it is emptied before the next entry.
            listPer.Clear()

        Next

        ' Only inserts; rows already stored for this key are not removed here.
        InsertData(list)

    End Sub


    Public Sub SelectResultPoint(ByVal pEventId As Integer, _
                                ByVal pClassId As Integer, _
                                ByVal pRoundCd As Integer, _
                                ByVal pERoundCount As Integer)


        ' Ranks the stored point rows of one round id and numbers Pos in that order. The inner
        ' join leaves out entries that have no result_point row.
        Dim o As String
        Dim od As SQLiteDataAdapter
        Dim strTotalPoint As String
        Dim strTotalPointDesc As String
        Dim i As Integer
        Dim i2 As Integer
        ' The total over all counted rounds sorts first and the smaller totals break ties, then
        ' best_laps1 and best_time1. With pERoundCount = 2 the order is total_point2 desc,
        ' total_point1 desc, total_point2 desc, best_laps1 desc, best_time1.
        strTotalPoint = "total_point" & pERoundCount.ToString & " desc, "

        strTotalPointDesc = ""
        For i2 = 1 To pERoundCount
            strTotalPointDesc = strTotalPointDesc & " total_point" & i2.ToString & " desc,"
        Next

        ' Pos starts as the number 0, so the column is numeric here, unlike the text Pos of the
        ' other two tables. Laps, BestTime and Rnd come from the first best slot, formatted as in
        ' the other queries.
        o = "select 0 Pos, " _
             & " d.id, d.tp_no TPNo, d.driver_name Name, d.driver_team Team, " _
             & " p.total_point1 Total1, p.total_point2 Total2, p.total_point3 Total3, p.total_point4 Total4, p.total_point5 Total5, p.total_point6 Total6, p.total_point7 Total7, p.total_point8 Total8, p.total_point9 Total9, p.total_point10 Total10, " _
             & " p.point1 Point1, p.point2 Point2, p.point3 Point3, p.point4 Point4, p.point5 Point5, p.point6 Point6, p.point7 Point7, p.point8 Point8, p.point9 Point9, p.point10 Point10, " _
             & " p.valid_point1, p.valid_point2, p.valid_point3, p.valid_point4, p.valid_point5, p.valid_point6, p.valid_point7, p.valid_point8, p.valid_point9, p.valid_point10, " _
             & " p.best_laps1 Laps, " _
             & " substr(datetime(p.best_time1/1000,'unixepoch'), -8,8)|| '.' || substr(substr(p.best_time1, -3,3)||'00', 1,3) BestTime, " _
             & " p.best_round1 Rnd" _
             & " from result_point p, m_entry d" _
             & " where(p.tp_no = d.tp_no And p.event_id = d.event_id And p.class_id = d.class_id)" _
             & " and p.event_id = " & pEventId.ToString _
             & " and p.class_id = " & pClassId.ToString _
             & " and p.round_id = " & pRoundCd.ToString _
             & " order by " & strTotalPoint & strTotalPointDesc _
             & " best_laps1 desc, best_time1"

        od = New SQLiteDataAdapter(o, Me._connection)
        Me._dataTableResultTotalPoint.Rows.Clear()
        od.Fill(Me._dataTableResultTotalPoint)
        od.Dispose()

        ' Tied rows still get distinct positions, taken from the order of the query.
        For i = 0 To _dataTableResultTotalPoint.Rows.Count - 1
            _dataTableResultTotalPoint.Rows(i)("Pos") = i + 1
        Next

    End Sub


End Class
