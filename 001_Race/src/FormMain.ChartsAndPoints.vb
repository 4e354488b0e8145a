' Event handlers on the main form that list recent noise-log dates, draw lap-time and gap charts
' for the current race, recompute and show the points summary, and print that summary page by
' page. Both chart handlers first read one session_h row per session for the selected event,
' class, round and heat, ranked by race type, then read that session's valid laps from session_d
' and plot them as one series. The points path runs the mResult delete and summary calls, then
' UpdateViewPoint rebinds the grid to mResult.DataTableResultTotalPoint. Printing reads that same
' table and combo selections. The print button must set curPageNumber and maxPageNumber before
' Print, and the PrintPage handler advances curPageNumber after each page.
Partial Public Class FormMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds the date list each time the combo is pressed, so it reflects rows logged since the
    ''' last press. Only dates strictly later than today minus chartRange days are listed, one entry
    ''' per distinct day.
    ''' </summary>
    Private Sub ComboBoxNoiseDateSelect_MouseDown(sender As Object, e As MouseEventArgs) Handles ComboBoxNoiseDateSelect.MouseDown
        Try

            Dim da As SQLite.SQLiteDataAdapter
            Dim sqlString As String

            ' RecvData日付一覧を取得してコンボボックスに設定
            sqlString = "select date(log_time) l_date, count(*) from noise_data where date(log_time) > date('now','localtime', @range)  group by date(log_time)"
            da = New SQLite.SQLiteDataAdapter(sqlString, mDecoder.DBConnectionNoise)
            ' SQLite's date() takes the modifier as text, so the range is passed as a string such
            ' as "-7 days" when chartRange is 7.
            da.SelectCommand.Parameters.AddWithValue("@range", "-" + My.Settings.chartRange.ToString() + " days")

            ' Fill appends to a table with existing rows, so the shared table is emptied first to
            ' keep dates from being listed twice.
            dataTableNoise0.Clear()
            da.Fill(dataTableNoise0)
            da.Dispose()

            ' "< Today >" is always item 0, so a date at combo index k comes from row k-1 of
            ' dataTableNoise0.
            ComboBoxNoiseDateSelect.Items.Clear()
            ComboBoxNoiseDateSelect.Items.Add("< Today >")
            For i = 0 To dataTableNoise0.Rows.Count - 1
                ComboBoxNoiseDateSelect.Items.Add(dataTableNoise0.Rows(i)("l_date"))
            Next

        Catch ex As Exception
            ' A failure is only logged, so the combo can be left empty or with just "< Today >".
            mLogger.PostExceptionLog("ComboBoxNoiseDateSelect_MouseDown", ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Draws one line per session, with lap number on X and lap time in seconds on Y, in the
    ''' ranking order chosen below, and fits the Y axis to the fastest plotted lap of all sessions.
    ''' </summary>
    Private Sub ButtonLapChartUpdate_Click(sender As Object, e As EventArgs) Handles ButtonLapChartUpdate.Click
        Dim myStr As String

        Dim daH As SQLite.SQLiteDataAdapter
        Dim dataTableH As DataTable
        Dim dataTableD As DataTable

        dataTableH = New DataTable
        dataTableD = New DataTable

        Dim orderByStr As String = ""
        Dim legendStr As String

        Try
            With mEvent.RaceIdentify
                Select Case mEvent.CurrentRaceType

                    Case CRaceClass.RaceType.BestLap                ' BestLapレース
                        ' orderByStr is spliced into ORDER BY ahead of cn.car_no, so each fragment
                        ' must end with ", ". Case Else leaves it empty and sorts by car number
                        ' only. The series index, and the gap chart's reference row, follow this
                        ' order.
                        orderByStr = " h.best_lap, "
                    Case CRaceClass.RaceType.CBest3Lap              ' Cont.BestLapレース
                        orderByStr = " h.cont_best_lap, "
                    Case CRaceClass.RaceType.LapAndTime             ' ラップ＆タイムレース
                        ' Most adjusted laps first, then the shorter adjusted session time breaks
                        ' ties: 20 laps in 600 s ranks ahead of 20 laps in 610 s, and both rank
                        ' ahead of 19 laps.
                        orderByStr = " (h.laps + h.lap_adjust) desc, (h.session_time + h.time_adjust), "
                    Case Else
                End Select

            End With

            With ChartLap
                ' ラップデータの読み込み

                ' ヘッダーレコードの読み込み  
                myStr = "select h.tp_no TPNum, e.driver_name Driver, cn.car_no CarNo, " _
                              + " h.session_id session_id" _
                              + " from session_h h " _
                              + " left join m_car_no cn on (h.tp_no = cn.tp_no and h.event_id = cn.event_id and h.class_id = cn.class_id and h.round_cd = cn.round_cd and h.round_num = cn.round_num and h.heat = cn.heat) " _
                              + " left join m_entry e on (h.tp_no = e.tp_no and h.event_id = e.event_id and h.class_id = e.class_id)" _
                              + " left join m_class c on (h.class_id = c.id and h.event_id = c.event_id)" _
                              + " where " _
                              + "     h.event_id = @event_id" _
                              + " and h.class_id = @class_id" _
                              + " and h.round_cd = @round_cd" _
                              + " and h.round_num = @round_num" _
                              + " and h.heat = @heat" _
                              + " order by " + orderByStr + "cn.car_no"

                ' The left joins keep a session that has no car-number or entry row, so CarNo and
                ' Driver can come back as DBNull and the legend code below handles that.
                daH = New SQLite.SQLiteDataAdapter(myStr, mDecoder.DBConnectionLap)
                daH.SelectCommand.Parameters.AddWithValue("@event_id", mEvent.EventID)
                daH.SelectCommand.Parameters.AddWithValue("@class_id", mEvent.RaceIdentify.ClassID)
                ' The round code is bound as an integer.
                daH.SelectCommand.Parameters.AddWithValue("@round_cd", CInt(mEvent.RaceIdentify.RoundCD))
                daH.SelectCommand.Parameters.AddWithValue("@round_num", mEvent.RaceIdentify.RoundNum)
                daH.SelectCommand.Parameters.AddWithValue("@heat", mEvent.RaceIdentify.HeatName)
                dataTableH.Rows.Clear()
                daH.Fill(dataTableH)
                daH.Dispose()

                ' Clearing is needed so each new series lands at index loop1 and its name, the
                ' loop number as text, cannot clash with a series left from an earlier click.
                .Series.Clear()

                ' 999 seconds works as a start value above any real lap. If no lap gets plotted it
                ' stays 999, and the axis becomes 998 to 1498.
                Dim minBestLap As Double
                minBestLap = 999
                For loop1 = 0 To dataTableH.Rows.Count - 1
                    ' ラップデータの読み込み
                    myStr = "select cast(lap_time as real)/1000 lap_time, lap " _
                                 + " from session_d " _
                                 + " where session_id = @session_id" _
                                 + " and error_flg = 0 order by lap"
                    ' lap_time is stored in milliseconds and converted to seconds as a real, so
                    ' 83456 becomes 83.456. Rows with a nonzero error_flg are left out.
                    daH = New SQLite.SQLiteDataAdapter(myStr, mDecoder.DBConnectionLap)
                    daH.SelectCommand.Parameters.AddWithValue("@session_id", dataTableH.Rows(loop1).Item("session_id"))
                    ' One detail table is reused for every session, so it is cleared before each
                    ' fill.
                    dataTableD.Clear()
                    daH.Fill(dataTableD)
                    daH.Dispose()

                    .Series.Add(loop1)
                    .Series(loop1).ChartType = DataVisualization.Charting.SeriesChartType.Point

                    legendStr = ""
                    ' The legend becomes "#<car> " followed by the driver name. With CarNo 7 and
                    ' no entry row it is "#7 " plus the TPNum value, and with no car number the
                    ' "#" part is left out.
                    If Not (dataTableH.Rows(loop1)("CarNo") Is System.DBNull.Value) Then
                        legendStr = "#" + dataTableH.Rows(loop1)("CarNo").ToString() + " "
                    End If
                    If dataTableH.Rows(loop1)("Driver") Is System.DBNull.Value Then
                        legendStr = legendStr + dataTableH.Rows(loop1)("TPNum").ToString()
                    ElseIf dataTableH.Rows(loop1)("Driver") = "" Then
                        legendStr = legendStr + dataTableH.Rows(loop1)("TPNum").ToString()
                    Else
                        legendStr = legendStr + dataTableH.Rows(loop1)("Driver").ToString()
                    End If

                    .Series(loop1).LegendText = legendStr
                    .Series(loop1).ChartType = DataVisualization.Charting.SeriesChartType.Line
                    .Series(loop1).BorderWidth = 3

                    ' Starting at 1 leaves out row 0, the lowest-numbered valid lap, both from the
                    ' plot and from the minimum search.
                    For loop2 = 1 To dataTableD.Rows.Count - 1
                        .Series(loop1).Points.AddXY(dataTableD.Rows(loop2)("lap"), dataTableD.Rows(loop2)("lap_time"))
                        If dataTableD.Rows(loop2)("lap_time") < minBestLap Then
                            minBestLap = dataTableD.Rows(loop2)("lap_time")
                        End If
                    Next


                Next

                ' CInt rounds to whole seconds: a fastest lap of 42.3 gives an axis of 41 to 63,
                ' and laps slower than about 1.5 times the best fall outside the visible range.
                .ChartAreas(0).AxisY.Minimum = CInt(minBestLap - 1)
                .ChartAreas(0).AxisY.Maximum = CInt(minBestLap * 1.5)

                dataTableH.Dispose()
                dataTableD.Dispose()
            End With

        Catch ex As Exception
            mLogger.PostExceptionLog("ButtonLapChartUpdate_Click", ex.Message)

        End Try

    End Sub

    ''' <summary>
    ''' Plots each session's running gap to a steady pace equal to the first-ranked session's
    ''' average lap. The gap is cumulative lap time minus aveLap times the lap number, so a positive
    ''' value is behind that pace.
    ''' </summary>
    Private Sub ButtonGapChartUpdate_Click(sender As Object, e As EventArgs) Handles ButtonGapChartUpdate.Click
        Dim myStr As String

        Dim daH As SQLite.SQLiteDataAdapter
        Dim dataTableH As DataTable
        Dim dataTableD As DataTable

        dataTableH = New DataTable
        dataTableD = New DataTable

        Dim orderByStr As String = ""
        Dim legendStr As String

        Try
            With mEvent.RaceIdentify
                Select Case mEvent.CurrentRaceType

                    Case CRaceClass.RaceType.BestLap                ' BestLapレース
                        orderByStr = " h.best_lap, "
                    Case CRaceClass.RaceType.CBest3Lap              ' Cont.BestLapレース
                        orderByStr = " h.cont_best_lap, "
                    Case CRaceClass.RaceType.LapAndTime             ' ラップ＆タイムレース
                        orderByStr = " (h.laps + h.lap_adjust) desc, (h.session_time + h.time_adjust), "
                    Case Else
                End Select

            End With

            With ChartChartGap
                ' ヘッダーレコードの読み込み
                myStr = "select h.tp_no TPNum, e.driver_name Driver, cn.car_no CarNo, h.session_id session_id, cast(ave_lap as real)/1000 ave_lap, laps" _
                              + " from session_h h " _
                              + " left join m_car_no cn on (h.tp_no = cn.tp_no and h.event_id = cn.event_id and h.class_id = cn.class_id and h.round_cd = cn.round_cd and h.round_num = cn.round_num and h.heat = cn.heat) " _
                              + " left join m_entry e on (h.tp_no = e.tp_no and h.event_id = e.event_id and h.class_id = e.class_id)" _
                              + " left join m_class c on (h.class_id = c.id and h.event_id = c.event_id)" _
                              + " where " _
                              + "     h.event_id = @event_id" _
                              + " and h.class_id = @class_id" _
                              + " and h.round_cd = @round_cd" _
                              + " and h.round_num = @round_num" _
                              + " and h.heat = @heat" _
                              + " order by " + orderByStr + "cn.car_no"

                daH = New SQLite.SQLiteDataAdapter(myStr, mDecoder.DBConnectionLap)
                daH.SelectCommand.Parameters.AddWithValue("@event_id", mEvent.EventID)
                daH.SelectCommand.Parameters.AddWithValue("@class_id", mEvent.RaceIdentify.ClassID)
                daH.SelectCommand.Parameters.AddWithValue("@round_cd", CInt(mEvent.RaceIdentify.RoundCD))
                daH.SelectCommand.Parameters.AddWithValue("@round_num", mEvent.RaceIdentify.RoundNum)
                daH.SelectCommand.Parameters.AddWithValue("@heat", mEvent.RaceIdentify.HeatName)
                dataTableH.Rows.Clear()
                daH.Fill(dataTableH)
                daH.Dispose()

                .Series.Clear()

                Dim aveLap As Double
                Dim maxGap As Double
                Dim totalTime As Double
                ' Both values are overwritten inside the loop. With no header rows nothing is
                ' plotted and the axis maximum ends up 0.
                aveLap = 10
                maxGap = 0
                For loop1 = 0 To dataTableH.Rows.Count - 1
                    ' ラップデータの読み込み
                    myStr = "select cast(lap_time as real)/1000 lap_time, lap " _
                                 + " from session_d " _
                                 + " where session_id = @session_id" _
                                 + " and error_flg = 0 order by lap"
                    daH = New SQLite.SQLiteDataAdapter(myStr, mDecoder.DBConnectionLap)
                    daH.SelectCommand.Parameters.AddWithValue("@session_id", dataTableH.Rows(loop1).Item("session_id"))
                    dataTableD.Clear()
                    daH.Fill(dataTableD)
                    daH.Dispose()

                    .Series.Add(loop1)
                    .Series(loop1).ChartType = DataVisualization.Charting.SeriesChartType.Point

                    legendStr = ""
                    If Not (dataTableH.Rows(loop1)("CarNo") Is System.DBNull.Value) Then
                        legendStr = "#" + dataTableH.Rows(loop1)("CarNo").ToString() + " "
                    End If
                    If dataTableH.Rows(loop1)("Driver") Is System.DBNull.Value Then
                        legendStr = legendStr + dataTableH.Rows(loop1)("TPNum").ToString()
                    ElseIf dataTableH.Rows(loop1)("Driver") = "" Then
                        legendStr = legendStr + dataTableH.Rows(loop1)("TPNum").ToString()
                    Else
                        legendStr = legendStr + dataTableH.Rows(loop1)("Driver").ToString()
                    End If

                    .Series(loop1).LegendText = legendStr
                    .Series(loop1).ChartType = DataVisualization.Charting.SeriesChartType.Line
                    .Series(loop1).BorderWidth = 5

                    ' 1行目の平均ラップを基準にする
                    totalTime = 0
                    ' ave_lap is in milliseconds and converted to seconds by the query. A DBNull
                    ' here cannot be turned into a Double, so the whole chart stops in the Catch.
                    aveLap = dataTableH.Rows(0)("ave_lap")
                    maxGap = aveLap * 0.2 * dataTableH.Rows(0)("laps")
                    ' Example: with aveLap 40.0, a plotted lap 1 of 41.0 s gives point (1, 1.0),
                    ' and a following lap 2 of 39.5 s gives total 80.5 and point (2, 0.5).
                    For loop2 = 1 To dataTableD.Rows.Count - 1
                        totalTime = totalTime + dataTableD.Rows(loop2)("lap_time")
                        .Series(loop1).Points.AddXY(dataTableD.Rows(loop2)("lap"), totalTime - aveLap * dataTableD.Rows(loop2)("lap"))
                    Next

                Next

                ' Only the maximum is fixed, at 20% of the reference lap times its lap count: 40 s
                ' and 30 laps give 240. The minimum is left to the chart.
                .ChartAreas(0).AxisY.Maximum = CInt(maxGap)

                dataTableH.Dispose()
                dataTableD.Dispose()
            End With

        Catch ex As Exception
            mLogger.PostExceptionLog("ButtonGapChartUpdate_Click", ex.Message)

        End Try

    End Sub

    ''' <summary>
    ''' Recomputes point totals for the class picked in ComboBoxPointResultTotalClass, using the
    ''' rounds held and the effective round count from the two round combos, then redraws the grid.
    ''' </summary>
    Private Sub ButtonPointSummary_Click(sender As Object, e As EventArgs) Handles ButtonPointSummary.Click
        Cursor.Current = Cursors.WaitCursor

        Dim intClassId As Integer
        Dim intRoundCnt As Integer
        Dim intVRoundCnt As Integer

        ' Both round combos need a selection. An index of -1 gives 0, and then nothing is deleted
        ' or summed, as UpdateViewPoint has no Total0 column to show.
        intRoundCnt = ComboBoxPointRound.SelectedIndex + 1
        intVRoundCnt = ComboBoxPointRoundEffective.SelectedIndex + 1
        If intRoundCnt = 0 Or intVRoundCnt = 0 Then Exit Sub
        ' intClassId is set only by this call, from the class combo's index.
        mEvent.ComboIndexToClassId(ComboBoxPointResultTotalClass.SelectedIndex, intClassId)

        ' The delete runs before the summary for the same event, class and literal 1, so the
        ' summary is built each time rather than added to an earlier result.
        mResult.PointDeleteResult(mEvent.EventID, intClassId, 1)
        mResult.PointSummaryResult(mEvent.EventID, intClassId, 1, intRoundCnt, intVRoundCnt)
        ' Argument order differs from PointSummaryResult: here the effective count comes before
        ' the rounds-held count.
        UpdateViewPoint(intClassId, intVRoundCnt, intRoundCnt)

        Cursor.Current = Cursors.Default

    End Sub
    ''' <summary>
    ''' Reloads DataTableResultTotalPoint through SelectResultPoint and formats the grid. It shows
    ''' the one Total column for the effective count, the Point columns for rounds held, and hides
    ''' id, TPNo and every valid_point flag. Columns are looked up by name, so the table must carry
    ''' Total1 to Total10, Point1 to Point10 and valid_point1 to valid_point10. Both counts must
    ''' stay within 1 to 10, or a lookup finds no column and the call throws.
    ''' </summary>
    Private Sub UpdateViewPoint(ByVal pClassId As Integer, ByVal pVRoundCnt As Integer, ByVal pRoundCnt As Integer)
        Dim loop1 As Integer

        mResult.SelectResultPoint(mEvent.EventID, pClassId, 1, pVRoundCnt)

        With DataGridViewResultTotalPoint

            ' The grid columns configured below exist only after the table is bound, so binding
            ' has to come first.
            .DataSource = mResult.DataTableResultTotalPoint
            With .Columns("Pos")
                .Width = 50
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End With
            .Columns("Name").Width = 200
            .Columns("id").Visible = False
            .Columns("TPNo").Visible = False
            .Columns("Team").Width = 150
            With .Columns("Total1")
                .Width = 50
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Visible = False
            End With
            With .Columns("Total2")
                .Width = 50
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Visible = False
            End With
            With .Columns("Total3")
                .Width = 50
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Visible = False
            End With
            With .Columns("Total4")
                .Width = 50
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Visible = False
            End With
            With .Columns("Total5")
                .Width = 50
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Visible = False
            End With
            With .Columns("Total6")
                .Width = 50
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Visible = False
            End With
            With .Columns("Total7")
                .Width = 50
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Visible = False
            End With
            With .Columns("Total8")
                .Width = 50
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Visible = False
            End With
            With .Columns("Total9")
                .Width = 50
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Visible = False
            End With
            With .Columns("Total10")
                .Width = 50
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Visible = False
            End With

            ' All ten totals were just hidden, so exactly one stays visible: pVRoundCnt 3 shows
            ' only Total3.
            .Columns("Total" + pVRoundCnt.ToString()).Visible = True

            ' 有効ラウンド数設定分を表示
            With .Columns("Point1")
                .Width = 50
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End With
            With .Columns("Point2")
                .Width = 50
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End With
            With .Columns("Point3")
                .Width = 50
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End With
            With .Columns("Point4")
                .Width = 50
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End With
            With .Columns("Point5")
                .Width = 50
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End With
            With .Columns("Point6")
                .Width = 50
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End With
            With .Columns("Point7")
                .Width = 50
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End With
            With .Columns("Point8")
                .Width = 50
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End With
            With .Columns("Point9")
                .Width = 50
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End With
            With .Columns("Point10")
                .Width = 50
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End With

            ' 実施ラウンド数の表示設定
            For loop1 = 1 To pRoundCnt
                .Columns("Point" + loop1.ToString()).Visible = True
            Next

            ' With pRoundCnt 4, Point1 to Point4 stay visible and Point5 to Point10 are hidden.
            For loop1 = pRoundCnt + 1 To 10
                .Columns("Point" + loop1.ToString()).Visible = False
            Next

            ' 有効フラグは非表示
            For loop1 = 1 To 10
                .Columns("valid_point" + loop1.ToString()).Visible = False
            Next

            With .Columns("Laps")
                .Width = 40
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            End With
            With .Columns("BestTime")
                .Width = 80
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End With
            With .Columns("Rnd")
                .Width = 30
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End With
        End With

    End Sub

    ''' <summary>
    ''' Draws one page, then decides whether another follows. The check uses the page number before
    ''' it is incremented: with maxPageNumber 3, pages 1 and 2 ask for more and page 3 stops.
    ''' </summary>
    Private Sub PrintDocumentResultTotalPoint_PrintPage(sender As Object, e As Drawing.Printing.PrintPageEventArgs) Handles PrintDocumentResultTotalPoint.PrintPage
        PrintPagePoint(e)

        If curPageNumber >= maxPageNumber Then
            ' 最終ページの印刷終了
            e.HasMorePages = False
        Else
            ' 印刷継続
            e.HasMorePages = True
        End If
        curPageNumber = curPageNumber + 1

    End Sub
    ''' <summary>
    ''' Draws one page of the points table: event name, class title, a header row, up to
    ''' printLineCount driver rows from the slice for curPageNumber, grid lines and a footer. Column
    ''' counts come from the combos at print time, not from the values last passed to
    ''' UpdateViewPoint.
    ''' </summary>
    Private Sub PrintPagePoint(ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        ' 印刷範囲を取得
        Dim roundCnt As Integer
        Dim vRoundCnt As Integer
        Dim posy1 As Integer

        ' Here roundCnt is the rounds held (ComboBoxPointRound) and vRoundCnt is the effective count.
        roundCnt = ComboBoxPointRound.SelectedIndex + 1
        vRoundCnt = ComboBoxPointRoundEffective.SelectedIndex + 1

        ' 描画位置とサイズの設定
        Dim tmpStr As String
        Dim loop1, loop2 As Integer
        Dim aryString() As String
        Dim sf As New System.Drawing.StringFormat
        Dim sfRight As New System.Drawing.StringFormat
        Dim tmpDataRow As DataRow
        Dim printTop As Single = e.MarginBounds.Top
        Dim printLeft As Single = e.MarginBounds.Left
        Dim printBottom As Single = e.MarginBounds.Bottom
        Dim printRight As Single = e.MarginBounds.Right


        ' page setup
        Dim PrintFontHL As Font = New Font("Arial", 18)
        Dim PrintFontM As Font = New Font("Arial", 8)
        Dim PrintFontL As Font = New Font("Arial", 10)
        Dim lineHeightAfterTitle As Integer
        Dim lineSpace As Integer


        Dim hei1 As Integer

        sfRight.Alignment = StringAlignment.Far
        sf.Alignment = StringAlignment.Center

        ' イベント名 
        hei1 = printTop

        e.Graphics.DrawString(mEvent.EventName, PrintFontM,
            Brushes.Black, printLeft, hei1)

        ' The title is the part of the class combo text after the first ":", so that text must
        ' contain a colon.
        aryString = ComboBoxPointResultTotalClass.Text.Split(":")
        e.Graphics.DrawString(aryString(1).Trim() + "  -  POINT", PrintFontHL,
            Brushes.Black, printLeft, hei1 + PrintFontM.Height)

        Const posOfTotalWidth As Integer = 100

        Dim posOfPointWidth As Integer
        Dim lineHeightAfterHeader As Integer
        Dim lineHeightPerDriver As Integer

        ' The space right of the driver column, less 300 for the best-time area and 100 more, is
        ' split evenly over the total column and one column per round. With printRight 800 and
        ' roundCnt 4, each column is Truncate(400 / 5) = 80 wide.
        posOfPointWidth = Math.Truncate((printRight - 300 - posOfTotalWidth) / (roundCnt + 1))

        ' タイトル行
        lineHeightAfterHeader = hei1 + PrintFontM.Height + PrintFontHL.Height + 3
        ' The header rule sits 3 units below the event name and title lines.
        e.Graphics.DrawLine(System.Drawing.Pens.Black, printLeft, lineHeightAfterHeader, printRight, lineHeightAfterHeader)

        e.Graphics.DrawString("POS", PrintFontM, Brushes.Black,
                            printLeft + 25, lineHeightAfterHeader, sf)
        e.Graphics.DrawString("DRIVER", PrintFontM, Brushes.Black,
                            printLeft + 113, lineHeightAfterHeader, sf)
        e.Graphics.DrawString("T-" + vRoundCnt.ToString(), PrintFontM, Brushes.Black,
                            printLeft + 175 + posOfPointWidth * (0.5), lineHeightAfterHeader, sf)
        For loop1 = 0 To roundCnt - 1
            e.Graphics.DrawString("R-" + (loop1 + 1).ToString(), PrintFontM, Brushes.Black,
                            printLeft + 175 + posOfPointWidth * (loop1 + 1.5), lineHeightAfterHeader, sf)
        Next
        e.Graphics.DrawString("Best Time", PrintFontM, Brushes.Black,
                                                 printRight - 62, lineHeightAfterHeader, sf)

        lineHeightAfterTitle = lineHeightAfterHeader + PrintFontM.Height
        e.Graphics.DrawLine(System.Drawing.Pens.Black, printLeft, lineHeightAfterTitle, printRight, lineHeightAfterTitle)

        lineSpace = 5
        ' Each driver row is the body font height plus Truncate(5 / 2) = 2.
        lineHeightPerDriver = PrintFontL.Height + Math.Truncate(lineSpace / 2)

        For loop1 = 0 To Me.printLineCount - 1
            ' 最後のレコードを通過してしまった時
            Dim driverCnt As Integer

            ' Rows are sliced by page: on page 2 with printLineCount 30, the first row drawn is
            ' table row 30. The loop stops early on the last page once the table runs out.
            driverCnt = (Me.curPageNumber - 1) * printLineCount + loop1
            If driverCnt > mResult.DataTableResultTotalPoint.Rows.Count - 1 Then
                Exit For
            End If

            tmpDataRow = mResult.DataTableResultTotalPoint.Rows(driverCnt)

            ' posy1 keeps the last drawn row's top, and the vertical grid lines below end there.
            posy1 = lineHeightAfterTitle + loop1 * lineHeightPerDriver

            ' The printed position is the row's place in the table plus one, not the Pos column.
            e.Graphics.DrawString((driverCnt + 1).ToString(), PrintFontL, Brushes.Black,
                                printLeft + 25, posy1, sf)

            e.Graphics.DrawString(tmpDataRow("Name").ToString(), PrintFontL, Brushes.Black,
                                printLeft + 113, posy1, sf)
            e.Graphics.DrawString(tmpDataRow("Total" + vRoundCnt.ToString()).ToString(), PrintFontL, Brushes.Black,
                                printLeft + 175 + posOfPointWidth * (0.5), posy1, sf)
            For loop2 = 0 To roundCnt - 1
                tmpStr = tmpDataRow("Point" + (loop2 + 1).ToString()).ToString()
                ' A cell is shaded grey when valid_point is 0 or above vRoundCnt. Only values 1 to vRoundCnt
                ' stay white.
                If tmpDataRow("valid_point" + (loop2 + 1).ToString()) > vRoundCnt _
                Or tmpDataRow("valid_point" + (loop2 + 1).ToString()) = 0 Then
                    ' The grey box spans the full row height, ending where the row's underline is
                    ' drawn. It is filled before the number so the text stays on top.
                    e.Graphics.FillRectangle(Brushes.Gray, printLeft + 175 + posOfPointWidth * (loop2 + 1), posy1 + PrintFontL.Height - lineHeightPerDriver, posOfPointWidth, lineHeightPerDriver)
                End If
                e.Graphics.DrawString(tmpStr, PrintFontL, Brushes.Black,
                                    printLeft + 175 + posOfPointWidth * (loop2 + 1.5), posy1, sf)

            Next

            tmpStr = tmpDataRow("BestTime").ToString()
            ' This strips a leading zero hour, so "00:01:23.456" prints as "01:23.456". An empty
            ' or null BestTime prints as it is.
            If tmpStr.StartsWith("00:") Then
                tmpStr = tmpStr.Substring(3)
            End If
            ' Prints as laps, best time and round, e.g. "12L 01:23.456 (3)".
            tmpStr = tmpDataRow("Laps").ToString() + "L " +
                        tmpStr + " (" + tmpDataRow("Rnd").ToString() + ")"
            e.Graphics.DrawString(tmpStr, PrintFontL, Brushes.Black,
                                    printRight - 62, posy1, sf)

            e.Graphics.DrawLine(System.Drawing.Pens.Black, printLeft, posy1 + PrintFontL.Height, printRight, posy1 + PrintFontL.Height)

        Next


        ' These lines close the table on the left and right, and after the POS and DRIVER columns,
        ' at offsets 50 and 175.
        e.Graphics.DrawLine(System.Drawing.Pens.Black, printLeft, lineHeightAfterHeader, printLeft, posy1 + PrintFontL.Height)
        e.Graphics.DrawLine(System.Drawing.Pens.Black, printRight, lineHeightAfterHeader, printRight, posy1 + PrintFontL.Height)
        e.Graphics.DrawLine(System.Drawing.Pens.Black, printLeft + 50, lineHeightAfterHeader, printLeft + 50, posy1 + PrintFontL.Height)
        e.Graphics.DrawLine(System.Drawing.Pens.Black, printLeft + 175, lineHeightAfterHeader, printLeft + 175, posy1 + PrintFontL.Height)
        ' This draws roundCnt + 1 dividers: one after the total and one after each round.
        For loop2 = 0 To roundCnt
            e.Graphics.DrawLine(System.Drawing.Pens.Black, printLeft + 175 + posOfPointWidth * (loop2 + 1), lineHeightAfterHeader, printLeft + 175 + posOfPointWidth * (loop2 + 1), posy1 + PrintFontL.Height)
        Next


        '表の下に日付を表示する
        e.Graphics.DrawString("Printed by " + Me.Text, PrintFontL, Brushes.Black, printLeft, printBottom)
        e.Graphics.DrawString(Now.ToString(), PrintFontL, Brushes.Black, printRight, printBottom, sfRight)

        ' Fonts and formats are created on each page and released at its end.
        PrintFontHL.Dispose()
        PrintFontM.Dispose()
        PrintFontL.Dispose()
        sf.Dispose()
        sfRight.Dispose()
    End Sub

    ''' <summary>
    ''' Asks for copies and printer first; Cancel stops before any print setting changes.
    ''' </summary>
    Private Sub ButtonPrintResultTotalPoint_Click(sender As Object, e As EventArgs) Handles ButtonPrintResultTotalPoint.Click
        ' 出力部数の入力
        If My.Forms.DialogCopies.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
            Return
        End If

        With Me.PrintDocumentResultTotalPoint
            ' The job name combines the class and both round combo texts, e.g. "<class> (4-3)
            ' Result Total Point".
            .DocumentName = ComboBoxPointResultTotalClass.Text + " (" + ComboBoxPointRound.Text + "-" + Me.ComboBoxPointRoundEffective.Text + ") Result Total Point"
            .PrinterSettings.Copies = My.Forms.DialogCopies.GetCopies()
            .PrinterSettings.PrinterName = My.Forms.DialogCopies.GetPrinterName()
        End With

        ' PrintPage increments curPageNumber, so it must restart at 1 before each print run.
        curPageNumber = 1

        ' 25 rows with printLineCount 10 give 1 + Truncate(24 / 10) = 3 pages. An empty table
        ' gives 1 + Truncate(-0.1) = 1 page with headers only.
        maxPageNumber = 1 + Math.Truncate((mResult.DataTableResultTotalPoint.Rows.Count - 1) / printLineCount)
        ' Print raises PrintPage page after page until HasMorePages is False, and only then is the
        ' completion message shown.
        Me.PrintDocumentResultTotalPoint.Print()

        MsgBox("印刷完了")


    End Sub
End Class
