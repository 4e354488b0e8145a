' Exports a heat's results as tab-separated text, writes a ranked result board file, and steps the
' round, class and heat selectors. It also confirms and runs shutdown, blocks some keys in the
' lap-check grids, refreshes views when tabs change, and fills the best-lap and noise charts from
' SQLite. The heat export reads its header values from dataTableMain and its per-car lap times
' from session_d through con. GetMaxLaps must run before the lap array is sized. The charts read
' through mDecoder's lap and noise connections and reuse the form-level tables dataTableBL0,
' dataTableBL1, dataTableBL2 and dataTableNoise.
Imports System.Data.SQLite
Imports System.Reflection
Imports System.IO
Imports System.DateTime
Imports System.Windows.Forms.DataVisualization.Charting


Partial Public Class FormMain
    Inherits System.Windows.Forms.Form

#Region "CSV Export - Best"
    ''' <summary>
    ''' Lays the heat out with one column per row of dataTableMain, in grid order: six header rows
    ''' (car, name, team, laps, race time, best lap), then one row per lap number. Each cell in a
    ''' lap row holds that car's lap time in seconds. Any exception is logged, and no file is
    ''' written.
    ''' </summary>
    Private Sub ExportTextDataHeat()
        Try
            Dim da As SQLiteDataAdapter
            Dim dt As DataTable
            Dim sqlstr As String, dirName As String
            Dim resultText As String
            Dim maxLaps As Integer
            Dim lapDetails() As String


            resultText = "Run detail" & vbTab & "v1" & vbCrLf
            '1行目　ヘッダー
            resultText &= "Car #" & vbTab
            For i = 0 To dataTableMain.Rows.Count - 1
                resultText &= dataTableMain.Rows(i)("Car#").ToString & vbTab
            Next
            resultText &= vbCrLf

            resultText &= "Name" & vbTab
            For i = 0 To dataTableMain.Rows.Count - 1
                resultText &= dataTableMain.Rows(i)("Name").ToString & vbTab
            Next
            resultText &= vbCrLf

            resultText &= "Team" & vbTab
            For i = 0 To dataTableMain.Rows.Count - 1
                resultText &= dataTableMain.Rows(i)("team").ToString & vbTab
            Next
            resultText &= vbCrLf

            resultText &= "Laps" & vbTab
            For i = 0 To dataTableMain.Rows.Count - 1
                ' A null cell still writes a tab, so each car's column stays lined up with the Car
                ' # row.
                If Not IsDBNull(dataTableMain.Rows(i)("Laps")) Then
                    resultText &= dataTableMain.Rows(i)("Laps").ToString & vbTab
                Else
                    resultText &= vbTab
                End If
            Next
            resultText &= vbCrLf

            resultText &= "Race Time" & vbTab
            For i = 0 To dataTableMain.Rows.Count - 1
                If Not IsDBNull(dataTableMain.Rows(i)("Race Time")) Then
                    resultText &= dataTableMain.Rows(i)("Race Time").ToString & vbTab
                Else
                    resultText &= vbTab
                End If
            Next
            resultText &= vbCrLf

            resultText &= "Best Lap" & vbTab
            For i = 0 To dataTableMain.Rows.Count - 1
                If Not IsDBNull(dataTableMain.Rows(i)("Best Lap")) Then
                    ' No unit conversion is done here, only formatting; for example, 41.2 becomes
                    ' "41.200".
                    resultText &= CType(dataTableMain.Rows(i)("Best Lap"), Double).ToString("0.000") & vbTab
                Else
                    resultText &= vbTab
                End If
            Next
            resultText &= vbCrLf

            '最大ラップを取得
            maxLaps = 0
            ' maxLaps is the highest lap number over all sessions of the selected heat. ReDim
            ' gives indices 0..maxLaps, and only 1..maxLaps are written, so a maximum of 12 gives
            ' 13 slots and 12 output lines.
            maxLaps = GetMaxLaps( _
                mEvent.EventID, mEvent.RaceIdentify.ClassID, mEvent.RaceIdentify.RoundCD, mEvent.RaceIdentify.RoundNum, mEvent.RaceIdentify.HeatName)
            ReDim lapDetails(maxLaps)

            dt = New DataTable

            For ii = 0 To dataTableMain.Rows.Count - 1

                ' A car with no session_id falls back to 0 instead of failing the cast.
                Dim sessionId As Integer = 0
                If Not IsDBNull(dataTableMain.Rows(ii)("session_id")) Then
                    sessionId = CType(dataTableMain.Rows(ii)("session_id"), Integer)
                End If

                sqlstr = "select * from session_d where session_id = " & sessionId.ToString & " order by lap"
                da = New SQLiteDataAdapter(sqlstr, con)
                ' dt is reused for every car, so the previous car's rows are cleared before the
                ' new fill.
                dt.Clear()
                da.Fill(dt)
                da.Dispose()

                ' Row jj of the lap-ordered result goes to output line jj, and row 0 is skipped.
                ' lap_time is in milliseconds, so 41234 is written as "41.234".
                For jj = 1 To dt.Rows.Count - 1
                    lapDetails(jj) &= CType(dt.Rows(jj)("lap_time") / 1000, Double).ToString("0.000") & vbTab
                Next

                For jj = dt.Rows.Count To lapDetails.Count - 1
                    lapDetails(jj) &= vbTab
                Next

            Next

            ' Each lap line starts with the lap number, followed by one cell per car.
            For jj = 1 To lapDetails.Count - 1
                resultText &= (jj).ToString & vbTab & lapDetails(jj) & vbCrLf
            Next

            ' Builds <exe folder>\csv\<EventID as 4 digits>\<ClassID>, so event 7, class 3 gives
            ' csv\0007\3. CreateDirectory does nothing if the folder already exists.
            dirName = Path.GetDirectoryName(Assembly.GetExecutingAssembly.Location) & "\csv\" _
                    & mEvent.RaceIdentify.EventID.ToString("0000") & "\" _
                    & mEvent.RaceIdentify.ClassID.ToString
            Directory.CreateDirectory(dirName)
            ' The file name comes from the round and heat texts with spaces removed, so "Round 1"
            ' and "Heat A" give Round1_HeatA.csv. False overwrites any earlier export, and the
            ' content is tab-separated despite the extension.
            My.Computer.FileSystem.WriteAllText(dirName & "\" _
                    & ComboBoxRound.SelectedItem.ToString.Replace(" ", "") & "_" _
                    & ComboBoxHeat.SelectedItem.ToString.Replace(" ", "") & ".csv", resultText & vbCrLf, False)

        Catch ex As Exception
            mLogger.PostExceptionLog("ExportTextData ", ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Joins session_d to session_h and takes the highest lap number over every session of the
    ''' given event, class, round, round number and heat. MAX returns null when nothing matches,
    ''' which maps to 0. The column is read by its unaliased expression name.
    ''' </summary>
    Private Function GetMaxLaps( _
        ByVal pEventID As Integer, ByVal pClassID As Integer, ByVal pRoundCd As Integer, ByVal pRoundNum As Integer, ByVal pHeat As String _
        ) As Integer

        Dim da As SQLiteDataAdapter
        Dim dt As New DataTable
        Dim sqlstr As String

        sqlstr = "select max(d.lap) " & _
                  "from session_d d, session_h h " & _
                  "where h.session_id = d.session_id " & _
                  "and h.event_id =" & pEventID.ToString & " " & _
                  "and h.class_id = " & pClassID.ToString & " " & _
                  "and h.round_cd =" & pRoundCd.ToString & " " & _
                  "and h.round_num =" & pRoundNum.ToString & " " & _
                  "and h.heat =@heat"
        da = New SQLiteDataAdapter(sqlstr, con)
        da.SelectCommand.Parameters.AddWithValue("@heat", pHeat)
        dt.Clear()
        da.Fill(dt)
        da.Dispose()
        If Not IsDBNull(dt.Rows(0)("max(d.lap)")) Then
            Return CType(dt.Rows(0)("max(d.lap)"), Integer)
        Else
            Return 0
        End If

    End Function

#End Region


    ''' <summary>
    ''' Only sets the dirty flag, so the redraw that shows the toggled options happens wherever that
    ''' flag is checked.
    ''' </summary>
    Private Sub CheckBoxDisp_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
     Handles _
        CheckBoxTPNum.CheckedChanged, _
        CheckBoxTeam.CheckedChanged, _
        CheckBoxMemo.CheckedChanged
        '描画更新フラグを設定
        mDecoder.DirtyFlg = True
    End Sub

    ''' <summary>
    ''' Writes resultBoard.txt to the current working directory, overwriting it. The file holds a
    ''' header line, then one line per row of dataTableBestResult, with the position taken from the
    ''' row order. Errors are logged.
    ''' </summary>
    Private Sub WriteResultBoardTxt()

        Try
            Dim lapTime As String
            Dim rowText, driverName As String
            Dim lapType As String
            Dim tmpTime As Double

            lapTime = "0"
            If mDecoder.RaceStatus = CDecoder.RaceStatusType.rsStart Then
                lapTime = mDecoder.RaceTime.ToString
            End If

            ' Any race type not listed falls back to the "Best LAP" label.
            Select Case mEvent.CurrentRaceType
                Case CRaceClass.RaceType.BestLap
                    lapType = "Best LAP"
                Case CRaceClass.RaceType.CBest3Lap
                    lapType = "Cont. 3L"
                Case CRaceClass.RaceType.LapAndTime
                    lapType = "Best Time"
                Case Else
                    lapType = "Best LAP"
            End Select

            rowText = "#" & mEvent.EventName & vbTab & mEvent.RaceIdentify.ClassName & vbTab & lapType & vbTab & vbCrLf
            For ii = 0 To dataTableBestResult.Rows.Count - 1

                If Not IsDBNull(dataTableBestResult.Rows(ii)("best_time")) Then
                    ' best_time is in milliseconds. A null value becomes 0 and prints as 0:00.000.
                    tmpTime = dataTableBestResult.Rows(ii)("best_time") / 1000
                Else
                    tmpTime = 0
                End If

                driverName = dataTableBestResult.Rows(ii)("driver_name").ToString
                ' An empty driver name falls back to the tp_no value.
                If driverName = "" Then
                    driverName = dataTableBestResult.Rows(ii)("tp_no").ToString
                End If

                ' Formats the time as m:ss.fff. For example, 125.678 s gives 125 whole seconds, so
                ' 2 minutes and 125-120=5 seconds ("05"), and a fraction of ".678", which together
                ' make 2:05.678.
                rowText &= "P" & (ii + 1).ToString & vbTab & _
                    driverName & vbTab & _
                    dataTableBestResult.Rows(ii)("driver_team").ToString & vbTab & _
                    dataTableBestResult.Rows(ii)("best_time_laps").ToString & vbTab & _
                    Fix(Fix(tmpTime) / 60).ToString & ":" & _
                    (Fix(tmpTime) - Fix(Fix(tmpTime) / 60) * 60).ToString("00") & _
                    (tmpTime - Fix(tmpTime)).ToString(".000") & vbTab


                ' The last column is cont_best_lap for Cont. 3L races and best_lap for all others,
                ' in both cases converted from milliseconds to seconds.
                Select Case mEvent.CurrentRaceType
                    Case CRaceClass.RaceType.CBest3Lap
                        rowText &= CType(dataTableBestResult.Rows(ii)("cont_best_lap") / 1000, Double).ToString("0.000") & vbTab & vbCrLf
                    Case Else
                        rowText &= CType(dataTableBestResult.Rows(ii)("best_lap") / 1000, Double).ToString("0.000") & vbTab & vbCrLf
                End Select
            Next
            Using sw As New System.IO.StreamWriter("resultBoard.txt", False)
                '書き込む
                sw.Write(rowText)
            End Using

        Catch ex As Exception
            mLogger.PostExceptionLog("WriteResultBoardTxt ", ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Works like an odometer: moves to the next heat, and at the last heat goes back to the first
    ''' heat and moves to the next class. At the last class it goes back to the first class and
    ''' moves to the next round. After the last round it shows the finish message and returns the
    ''' round to the first one. Example: last heat of class 0 of 2 becomes heat 0 of class 1.
    ''' </summary>
    Private Sub ButtonNextRace_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonNextRace.Click
        With ComboBoxHeat
            If .SelectedIndex = .Items.Count - 1 Then
                '最終ヒート
                With ComboBoxClass
                    If .SelectedIndex = .Items.Count - 1 Then
                        '最終クラス
                        With ComboBoxRound
                            If .SelectedIndex = .Items.Count - 1 Then
                                MsgBox("Race Finish!")
                                .SelectedIndex = 0
                            Else
                                .SelectedIndex = .SelectedIndex + 1
                            End If
                        End With
                        .SelectedIndex = 0
                    Else
                        .SelectedIndex = .SelectedIndex + 1
                    End If
                End With
                .SelectedIndex = 0
            Else
                .SelectedIndex = .SelectedIndex + 1
            End If
        End With

    End Sub

    ''' <summary>
    ''' Answering No cancels the close. Otherwise it runs the shutdown steps in order while the
    ''' splash label shows progress. The database is closed only after the logging and last-use
    ''' steps.
    ''' </summary>
    Private Sub FormMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        If MessageBox.Show(My.Resources.MainString2, "Confirm", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
            e.Cancel = True
        Else
            FormSplash.Show()
            FormSplash.LabelStat.Text = "save setting..."
            My.Settings.Save()

            FormSplash.LabelStat.Text = "close port..."
            mDecoder.SerialClose()
            mDecoder.ChkTimeOutForce()

            FormSplash.LabelStat.Text = "save data..."
            mLogger.PostPGStatus("PG", "END")

            '最終使用日時を保存
            mLicense.SetLastUse()
            FormSplash.LabelStat.Text = "close db..."
            mDecoder.DBClose()

            FormSplash.Close()

        End If
    End Sub

    Private Sub ButtonAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonAbout.Click
        DialogAbout.ShowDialog()
    End Sub

#Region "event disable in datagrid"
    ''' <summary>
    ''' Marks Return, Up and Down as handled, so the grid's own handling of those keys is skipped.
    ''' The two handlers below do the same for the other lap-check grids.
    ''' </summary>
    Private Sub DataGridViewLapCheckDriver_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataGridViewLapCheckDriver.KeyDown
        If e.KeyCode = Keys.Return Or e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Then
            e.Handled = True
        End If
    End Sub
    Private Sub DataGridViewLapCheckSession_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataGridViewLapCheckSession.KeyDown
        If e.KeyCode = Keys.Return Or e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Then
            e.Handled = True
        End If
    End Sub
    Private Sub DataGridViewLapCheckLap_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataGridViewLapCheckLap.KeyDown
        If e.KeyCode = Keys.Return Or e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Then
            e.Handled = True
        End If
    End Sub
#End Region

#Region "update grid after selecting tab"


    ''' <summary>
    ''' Tab 0 refreshes the main view, and tab 3 refreshes the three lap-check grids. Other tabs
    ''' trigger no refresh.
    ''' </summary>
    Private Sub TabControlMain_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControlMain.SelectedIndexChanged

        Select Case TabControlMain.SelectedIndex
            Case 0
                UpdateViewMain()
            Case 3
                UpdateDataGridViewLapCheckDriver()
                UpdateDataGridViewLapCheckSession()
                UpdateDataGridViewLapCheckLap()
        End Select

    End Sub

#End Region

#Region "best lap chart"
    ''' <summary>
    ''' Counts sessions per day whose start date is strictly later than today minus chartRange days.
    ''' For example, 30 gives date('now','localtime','-30 days'). Results go into dataTableBL0,
    ''' which is also used by the class list.
    ''' </summary>
    Private Sub ComboBoxBestLapDateSelect_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        Dim da As SQLiteDataAdapter
        Dim sql As String
        Try

            sql = "select date(session_start_time) s_date, count(*) " & _
                  "from session_h where date(session_start_time) > date('now','localtime', '-" & My.Settings.chartRange.ToString & " days') " & _
                  "group by date(session_start_time)"

            da = New SQLiteDataAdapter(sql, mDecoder.DBConnectionLap)
            dataTableBL0.Clear()
            da.Fill(dataTableBL0)
            da.Dispose()


        Catch ex As Exception
            mLogger.PostExceptionLog("ComboBoxBestLapDateSelect_MouseDown", ex.Message)

        End Try

    End Sub

    ''' <summary>
    ''' An empty selection is reset to "&lt; ALL &gt;".
    ''' </summary>
    Private Sub ComboBoxBestLapClassSelect_MouseCaptureChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxBestLapClassSelect.MouseCaptureChanged
        If ComboBoxBestLapClassSelect.SelectedItem = "" Then
            ComboBoxBestLapClassSelect.SelectedItem = "< ALL >"
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the class list on every mouse down from the classes that have sessions in the
    ''' current event. "&lt; ALL &gt;" is always first, and blank class names are skipped.
    ''' </summary>
    Private Sub ComboBoxBestLapClassSelect_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ComboBoxBestLapClassSelect.MouseDown

        Dim da As SQLiteDataAdapter
        Dim sql As String
        Try

            sql = "select c.class_name class " & _
                  "from session_h h, m_entry e, m_class c " & _
                  "where h.tp_no = e.tp_no And h.event_id = e.event_id and e.class_id = c.id and e.event_id = c.event_id " & _
                  " and h.event_id = " & mEvent.EventID.ToString & _
                  " group by c.class_name order by class_name"
            da = New SQLiteDataAdapter(sql, mDecoder.DBConnectionLap)
            dataTableBL0.Clear()
            da.Fill(dataTableBL0)
            da.Dispose()

            ComboBoxBestLapClassSelect.Items.Clear()
            ComboBoxBestLapClassSelect.Items.Add("< ALL >")
            For ii = 0 To dataTableBL0.Rows.Count - 1
                If dataTableBL0.Rows(ii)("class").ToString <> "" Then
                    ComboBoxBestLapClassSelect.Items.Add(dataTableBL0.Rows(ii)("class"))
                End If
            Next

        Catch ex As Exception
            mLogger.PostExceptionLog("ComboBoxBestLapClassSelect_MouseDown", ex.Message)

        End Try

    End Sub
    ''' <summary>
    ''' Adds one point series per transponder. Each point is the session start time against its best
    ''' lap in seconds.
    ''' </summary>
    Private Sub ButtonBLChartUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonBLChartUpdate.Click
        Dim da As SQLiteDataAdapter
        Dim sql As String, clsCriteria As String, hideCriteria As String
        Try

            If ComboBoxBestLapClassSelect.Text = "< ALL >" Then
                clsCriteria = ""
            Else
                clsCriteria = " and c.class_name=@className "
            End If
            hideCriteria = ""
            ' In secret mode, rows whose data_hide is 0 or null are the only ones kept.
            If My.Settings.secretMode = True Then
                hideCriteria = " and (m_tp.data_hide = 0 or m_tp.data_hide is null)"
            End If
            ' Returns one row per tp_no, ordered by its smallest best_lap, so series 0 is the
            ' fastest transponder.
            sql = "select h.tp_no TPNum, c.class_name Class, e.driver_name Driver " & _
                  "from session_h h, m_entry e, m_class c  " & _
                  "where h.tp_no = e.tp_no And h.event_id = e.event_id and e.class_id = c.id and e.event_id = c.event_id " & _
                  " and h.event_id = " & mEvent.EventID.ToString & _
                  clsCriteria & _
                  hideCriteria & _
                  " group by h.tp_no order by min(best_lap)"

            da = New SQLiteDataAdapter(sql, mDecoder.DBConnectionLap)
            If clsCriteria <> "" Then
                da.SelectCommand.Parameters.AddWithValue("@className", ComboBoxBestLapClassSelect.Text)
            End If
            dataTableBL1.Rows.Clear()
            da.Fill(dataTableBL1)
            da.Dispose()

            ChartBestLap.Series.Clear()

            For ii = 0 To dataTableBL1.Rows.Count - 1
                ' SQLite's substr from 0 with length 20 yields the first 19 characters, which
                ' matches the "yyyy-MM-dd HH:mm:ss" format used by ParseExact below.
                sql = "select substr(session_start_time, 0, 20) StartTime, cast(best_lap as real)/1000 BestLap, best_lap_at at, round(cast(session_time as real)/1000/laps, 3) AveLap " & _
                      "from session_h " & _
                      "where tp_no=@tpNo and session_h.event_id = " & mEvent.EventID.ToString & " order by session_id"
                da = New SQLiteDataAdapter(sql, mDecoder.DBConnectionLap)
                da.SelectCommand.Parameters.AddWithValue("@tpNo", dataTableBL1.Rows(ii)("TPNum").ToString)
                dataTableBL2.Clear()
                da.Fill(dataTableBL2)
                da.Dispose()

                ' Series are named by index. The legend shows the driver name, or the TPNum when
                ' the name is null or empty.
                ChartBestLap.Series.Add(ii)
                ChartBestLap.Series(ii).ChartType = DataVisualization.Charting.SeriesChartType.Point
                If TypeOf (dataTableBL1.Rows(ii)("Driver")) Is DBNull Then
                    ChartBestLap.Series(ii).LegendText = dataTableBL1.Rows(ii)("TPNum").ToString
                ElseIf dataTableBL1.Rows(ii)("Driver") = "" Then
                    ChartBestLap.Series(ii).LegendText = dataTableBL1.Rows(ii)("TPNum").ToString
                Else
                    ChartBestLap.Series(ii).LegendText = dataTableBL1.Rows(ii)("Driver").ToString
                End If

                For jj = 0 To dataTableBL2.Rows.Count - 1
                    ' Sessions whose best lap is not above 0 are left off the chart.
                    If dataTableBL2.Rows(jj)("BestLap") > 0 Then
                        ChartBestLap.Series(ii).Points.AddXY(DateTime.ParseExact(CType(dataTableBL2.Rows(jj)("StartTime"), String), "yyyy-MM-dd HH:mm:ss", Nothing), dataTableBL2.Rows(jj)("BestLap"))
                    End If
                Next

            Next

            ' The Y axis starts at lapMin and spans the number in the range combo, so lapMin 20
            ' and range 10 give 20..30. Non-numeric text makes CInt throw, and the exception is
            ' logged.
            ChartBestLap.ChartAreas(0).AxisY.Minimum = My.Settings.lapMin
            ChartBestLap.ChartAreas(0).AxisY.Maximum = ChartBestLap.ChartAreas(0).AxisY.Minimum + CInt(ComboBoxBestLapChartRange.Text)


        Catch ex As Exception
            mLogger.PostExceptionLog("ButtonBLChart_Click", ex.Message)

        End Try
    End Sub

#End Region

#Region "noise chart"
    ''' <summary>
    ''' Plots the max, min and average noise, then signal strength and hit count, for either today
    ''' or the date typed in the combo. The date text is passed as a parameter and compared with
    ''' date(log_time) or date(rec_time).
    ''' </summary>
    Private Sub ButtonNoiseChartUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonNoiseChartUpdate.Click

        Dim da As SQLiteDataAdapter
        Dim selCriteria As String
        Try
            'noise_dataの取得
            If ComboBoxNoiseDateSelect.Text = "< Today >" Then
                ' log_time is compared as text with today's 'YYYY-MM-DD', so any time from today
                ' onward matches.
                selCriteria = "select log_time, max, min, ave, cnt from noise_data where log_time > date('now', 'localtime') order by log_time"
            Else
                selCriteria = "select log_time, max, min, ave, cnt from noise_data where date(log_time) = @logDate order by log_time"
            End If

            da = New SQLiteDataAdapter(selCriteria, mDecoder.DBConnectionNoise)
            If ComboBoxNoiseDateSelect.Text <> "< Today >" Then
                da.SelectCommand.Parameters.AddWithValue("@logDate", ComboBoxNoiseDateSelect.Text)
            End If
            dataTableNoise.Rows.Clear()
            da.Fill(dataTableNoise)
            da.Dispose()

            ChartNoise.Series("Noise Max").Points.Clear()
            ChartNoise.Series("Noise Min").Points.Clear()
            ChartNoise.Series("Noise Ave").Points.Clear()
            For ii = 0 To dataTableNoise.Rows.Count - 1
                ' A log_time that does not match the exact format throws, which stops plotting and
                ' is logged. Points already added stay on the chart.
                ChartNoise.Series("Noise Max").Points.AddXY _
                (DateTime.ParseExact(CType(dataTableNoise.Rows(ii)("log_time"), String), "yyyy-MM-dd HH:mm:ss", Nothing), dataTableNoise.Rows(ii)("Max"))
                ChartNoise.Series("Noise Min").Points.AddXY _
                (DateTime.ParseExact(CType(dataTableNoise.Rows(ii)("log_time"), String), "yyyy-MM-dd HH:mm:ss", Nothing), dataTableNoise.Rows(ii)("Min"))
                ChartNoise.Series("Noise Ave").Points.AddXY _
                (DateTime.ParseExact(CType(dataTableNoise.Rows(ii)("log_time"), String), "yyyy-MM-dd HH:mm:ss", Nothing), dataTableNoise.Rows(ii)("Ave"))
            Next

            'session_dataの取得
            If ComboBoxNoiseDateSelect.Text = "< Today >" Then
                ' substr keeps the first 19 characters, so the times match the ParseExact format.
                selCriteria = "select strength, hit, substr(rec_time, 0, 20) rec_time from session_d where rec_time > date('now', 'localtime') order by rec_time"
            Else
                selCriteria = "select strength, hit, substr(rec_time, 0, 20) rec_time from session_d where date(rec_time) = @recDate order by rec_time"
            End If

            da = New SQLiteDataAdapter(selCriteria, mDecoder.DBConnectionLap)
            If ComboBoxNoiseDateSelect.Text <> "< Today >" Then
                da.SelectCommand.Parameters.AddWithValue("@recDate", ComboBoxNoiseDateSelect.Text)
            End If
            ' Clearing the rows keeps the noise columns, so after this fill the table also holds
            ' the session_d columns. Only those new columns are read below.
            dataTableNoise.Rows.Clear()
            da.Fill(dataTableNoise)
            da.Dispose()

            ChartNoise.Series("Signal Strength").Points.Clear()
            ChartNoise.Series("Signal Hit").Points.Clear()
            For ii = 0 To dataTableNoise.Rows.Count - 1
                ChartNoise.Series("Signal Strength").Points.AddXY _
                (DateTime.ParseExact(CType(dataTableNoise.Rows(ii)("rec_time"), String), "yyyy-MM-dd HH:mm:ss", Nothing), dataTableNoise.Rows(ii)("strength"))
                ChartNoise.Series("Signal Hit").Points.AddXY _
                (DateTime.ParseExact(CType(dataTableNoise.Rows(ii)("rec_time"), String), "yyyy-MM-dd HH:mm:ss", Nothing), dataTableNoise.Rows(ii)("hit"))
            Next
        Catch ex As Exception
            mLogger.PostExceptionLog("ButtonNoiseChartUpdate_Click", ex.Message)

        End Try
    End Sub
#End Region

End Class
