' Loads the data for drilling into lap timing, each from SQLite into its own DataTable: the
' transponders seen in a class, then the sessions of one transponder, then the laps of one
' session. Each query needs a key from the table before it: a TPN from the driver rows, then a
' session_id from the session rows. The three tables are created once, exposed read-only and
' refilled in place, so anything bound to them sees new rows without being rebound. The connection
' comes from the caller and is never opened or closed here.
Imports System.Data.SQLite

Public Class CLapCheck

    Private _connection As SQLiteConnection
    Private _dataTableDriver As New DataTable
    Private _dataTableSession As New DataTable
    Private _dataTableLap As New DataTable

    Public ReadOnly Property DataTableDriver() As DataTable
        Get
            Return _dataTableDriver
        End Get
    End Property

    Public ReadOnly Property DataTableSession() As DataTable
        Get
            Return _dataTableSession
        End Get
    End Property

    Public ReadOnly Property DataTableLap() As DataTable
        Get
            Return _dataTableLap
        End Get
    End Property

    Public Sub New(ByVal pConnection As SQLiteConnection)
        _connection = pConnection
    End Sub

    Public Sub SelectDriverByClassID(ByVal pRaceIdent As CRaceIdentify, ByVal pClassID As Integer)
        Dim _sql As String

        ' The inner group by gives one row per transponder that has any session in this event and
        ' class. The left join keeps a transponder that has no m_entry row, leaving its name, memo
        ' and team null.
        _sql = "select h.tp_no TPN, m.driver_name DriverName, driver_memo DriverMemo, driver_team Team from " _
               & "(select tp_no, event_id, class_id from session_h where event_id = " & pRaceIdent.EventID.ToString _
               & " and class_id = " & pClassID.ToString _
               & " group by tp_no, event_id, class_id) h " _
               & "left join m_entry m on h.event_id = m.event_id and h.class_id = m.class_id and h.tp_no = m.tp_no " _
               & ""

        Dim dat As New SQLiteDataAdapter(_sql, _connection)
        ' Clearing first stops Fill from appending to the previous class's rows; the columns from
        ' the first fill are kept and reused.
        _dataTableDriver.Rows.Clear()
        dat.Fill(_dataTableDriver)
        dat.Dispose()
    End Sub

    Public Sub SelectSessionByTPN(ByVal pRaceIdent As CRaceIdentify, ByVal pClassID As Integer, ByVal pTPN As String)
        Dim _sql As String

        ' session_time is in milliseconds, plus time_adjust seconds. For 83456 ms,
        ' datetime(83,'unixepoch') ends in 00:01:23 and the last three digits give .456, so
        ' RunTime reads '00:01:23.456 (0)'. Laps shows the adjusted count with its adjustment, so
        ' 20 laps with lap_adjust -1 give '19 (-1)'. round_cd 1 with round_num 2 gives 'QF 2'; a
        ' round_cd outside 0 to 2 gives a null Round.
        _sql = "select session_id, round||round_num Round, round_cd, heat Heat, laps||' ('||lap_adjust||')' Laps, substr(datetime(session_time/1000,'unixepoch'), -8,8)|| '.' || substr(substr(session_time, -3,3)||'00', 1,3)||' ('||time_adjust||')' RunTime, cast(best_lap as real)/1000 BestLap, cast(cont_best_lap as real)/1000 C3LBest, R, lap_adjust, time_adjust, delete_flg from " _
                & "(select session_id, case when round_cd = 0 then 'CP ' when round_cd = 1 then 'QF ' when round_cd = 2 then 'Final ' end round, round_cd, round_num, heat, (laps + lap_adjust) laps, lap_adjust, (session_time + time_adjust*1000) session_time, time_adjust, best_lap, cont_best_lap, run_flg R, delete_flg " _
                & "from session_h where tp_no = @tp_no " _
                & "and event_id = " & pRaceIdent.EventID.ToString & " and class_id = " & pClassID.ToString _
                & " order by round_cd, round_num, heat)"
        Dim dat As New SQLiteDataAdapter(_sql, _connection)
        ' Only the transponder number is bound; the integer ids are formatted into the text.
        dat.SelectCommand.Parameters.AddWithValue("@tp_no", pTPN)
        _dataTableSession.Rows.Clear()
        dat.Fill(_dataTableSession)
        dat.Dispose()
    End Sub

    Public Sub SelectLapBySessionID(ByVal pSessionID As Integer)
        Dim _sql As String
        ' Diff is this lap minus the session's best_lap in seconds, so 31250 and 30800 ms give
        ' 0.45. A lap_time of 0 gets a null Diff rather than a negative one, and Stat is OK only
        ' when error_flg is 0.
        _sql = "select substr(datetime(d.pass_time/1000,'unixepoch'), -8,8) PassTime, d.lap Lap, substr(datetime(d.session_time/1000,'unixepoch'), -8,8)|| '.' || substr(substr(d.session_time, -3,3)||'00', 1,3) Time, cast(d.lap_time as real)/1000 LapTime, case when d.lap_time = 0 then null else cast(d.lap_time - h.best_lap as real)/1000 end Diff, d.hit Hit, d.strength Strength, case when d.error_flg=0 then 'OK' else 'NG' end Stat from session_d d, session_h h where d.session_id=h.session_id and d.session_id=" & pSessionID.ToString & " order by lap"
        Dim dat As New SQLiteDataAdapter(_sql, _connection)
        _dataTableLap.Rows.Clear()
        dat.Fill(_dataTableLap)
        dat.Dispose()
    End Sub

End Class
