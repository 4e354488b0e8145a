' Keeps one SQLite database file for each application mode. The file holds practice or race lap
' sessions, driver lists, race entries and summarized results, and the class turns stored rows
' into mail-ready text. The constructor fixes the mode and the file name. OpenDB must run before
' any query and builds the schema the first time the file is created; CloseDB compacts the file
' and closes it. Every method shares the single connection and the Command and DataReader fields,
' so calls on one instance must not overlap. Write methods either wrap themselves in
' TrStart/TrCommit or rely on a transaction the caller has opened, as SummarizeResultBest does for
' its private helpers.
Imports System.Data.SQLite
Imports Race.CDecoder

Public Class CDatabase
    ' for connection
    Private _connection As New SQLiteConnection
    ' for access
    Private Command As SQLiteCommand
    ''' <summary>
    ''' Stays open only between ExecuteReader and Close, inside GetSeq and the two driver-info
    ''' lookups.
    ''' </summary>
    Private DataReader As SQLiteDataReader
    ''' <summary>
    ''' Base name with no extension. ".db" is appended when opening, when checking for the file and
    ''' when making backups.
    ''' </summary>
    Private DBFileName As String
    ' for Readonly
    Private _appMode As Integer = -1


    ' for Readonly
    Public ReadOnly Property Connection As SQLite.SQLiteConnection
        Get
            Return _connection
        End Get
    End Property

    Public ReadOnly Property AppMode As Integer
        Get
            Return _appMode
        End Get
    End Property


    ''' <summary>
    ''' The mode picks the file: Practice uses "lap2" and Race uses "race2". Any other value leaves
    ''' DBFileName unset, so the file name becomes just ".db".
    ''' </summary>
    Public Sub New(pMode As Integer)
        _appMode = pMode
        Select Case AppMode
            Case FormMain.AppModeType.Practice
                DBFileName = "lap2"
            Case FormMain.AppModeType.Race
                DBFileName = "race2"
        End Select
    End Sub


    ' Check Database Condition and Repair
    Public Sub CheckDB()
        ' Opening creates the file and its tables when missing and clears leftover run flags.
        ' Closing then runs VACUUM, so this call both initializes and compacts the database.
        OpenDB()
        CloseDB()
    End Sub


    ' Open Database
    Public Sub OpenDB()
        ' Pooling is on and the journal file is kept between transactions (Persist). The New flag
        ' is appended below depending on whether the file already exists.
        Dim conStr As String = "Version=3;Compress=True;Pooling=True;JournalMode=Persist;" & _
            "Data Source=" & DBFileName & ".db;"

        ' Calling OpenDB while already open skips reconnecting but still falls through to
        ' ClearRunFlg.
        If _connection.State <> ConnectionState.Open Then
            ' Create Lap data DB file if not exist 
            If IO.File.Exists(DBFileName & ".db") Then
                ' Connect to exisiting DB file
                _connection.ConnectionString = conStr & "New=False"
                ' The password has to be set before Open so that the existing file is opened with
                ' that key.
                _connection.SetPassword("YOUR_DB_PASSWORD")
                _connection.Open()
            Else
                ' Create New DB file and Connect
                _connection.ConnectionString = conStr & "New=True"
                ' A new file gets the same password before opening, so it is encrypted from the
                ' start and every later open must supply the same key.
                _connection.SetPassword("YOUR_DB_PASSWORD")
                ' Tables are created only on this branch, so a file that already exists is opened
                ' as it is, whatever it contains.
                _connection.Open()
                ' Create table
                CreateTables()
            End If
        End If

        ' Clear RunFlg
        ClearRunFlg()

    End Sub

    ' Close Database
    Public Sub CloseDB()
        ' VACUUM rebuilds the file to reclaim space left by deleted rows. Any error it raises,
        ' such as running while a transaction is still open, is swallowed so that the connection
        ' is still closed.
        If _connection.State = ConnectionState.Open Then
            Try
                Command = _connection.CreateCommand
                Command.CommandText = "VACUUM"
                Command.ExecuteNonQuery()
                Command.Dispose()
            Catch ex As Exception
            End Try
            _connection.Close()
        End If

    End Sub

    ''' <summary>
    ''' Starts an explicit transaction on the shared connection and silently ignores failures. For
    ''' example, BEGIN while another transaction is open fails quietly, so the statements that
    ''' follow run in the outer transaction, and the matching TrCommit commits whatever transaction
    ''' is open at that moment.
    ''' </summary>
    Public Sub TrStart()
        Try
            Command = _connection.CreateCommand
            Command.CommandText = "BEGIN"
            Command.ExecuteNonQuery()
            Command.Dispose()
        Catch ex As Exception
        End Try
        
    End Sub
    ''' <summary>
    ''' Commits the open transaction. A COMMIT with no transaction open fails silently, so
    ''' TrStart/TrCommit pairs can be called without checking the connection state.
    ''' </summary>
    Public Sub TrCommit()
        Try
            Command = _connection.CreateCommand
            Command.CommandText = "COMMIT"
            Command.ExecuteNonQuery()
            Command.Dispose()
        Catch ex As Exception
        End Try
        
    End Sub

    ''' <summary>
    ''' Called only from OpenDB right after a new file is created, so it assumes none of the tables
    ''' exist yet. The tables common to both modes come first, then the set for the current mode.
    ''' </summary>
    Private Sub CreateTables()

        ' Create Lap Data Table (Detail)
        Command = _connection.CreateCommand
        ' One detail row per recorded lap. The composite key means a second insert of the same lap
        ' number in the same session is rejected.
        Command.CommandText = "create table session_d(rec_time text, session_id integer, " & _
            "pass_time integer, session_time integer, " & _
            "lap integer, lap_time integer, hit integer, strength integer, error_flg integer, " & _
            "primary key(session_id, lap))"
        Command.ExecuteNonQuery()
        Command.Dispose()

        ' Create Lap Data Table (Header)
        Command = _connection.CreateCommand

        ' Column order matters here because WriteSessionH inserts positionally into all 21 columns
        ' in exactly this order. It fills run_flg, delete_flg, goal_flg and both adjustments with
        ' literal values.
        Command.CommandText = "create table session_h(session_id integer primary key,  tp_no text, " & _
         "session_start_time text, " & _
         "session_time integer, laps integer, last_lap integer, best_lap integer, best_lap_at integer, " & _
         "cont_best_lap integer, cont_best_lap_at integer, run_flg integer, delete_flg integer, " & _
         "ave_lap integer, event_id integer, class_id integer, round_cd integer, round_num integer, " & _
         "heat string, goal_flg integer, lap_adjust integer, time_adjust integer ) "

        Command.ExecuteNonQuery()
        Command.Dispose()

        ' Create sequense table
        Command = _connection.CreateCommand
        ' Holds named counters that GetSeq advances and reads. A name gets its row the first time
        ' it is used.
        Command.CommandText = "create table sys_id_seq(id_name text primary key, value integer)"
        Command.ExecuteNonQuery()
        Command.Dispose()

        ' Create Parameter table
        Command = _connection.CreateCommand
        ' Key/value store behind GetParam and SetParam; each key holds at most one row.
        Command.CommandText = "create table m_param(key text primary key, value text)"
        Command.ExecuteNonQuery()
        Command.Dispose()


        ' create table according to appmode
        Select Case AppMode
            Case FormMain.AppModeType.Practice
                ' Create Driver list table
                Command = _connection.CreateCommand
                ' Practice-mode driver list keyed by tp_no, read by GetDriverInfoPractice,
                ' GetMailTo, GetLapHeader and GetClassResult.
                Command.CommandText = "create table m_tp(tp_no text primary key, driver_name text, " & _
                    "driver_name_sub text, team text, class text, mail_add text, password text, " & _
                    "time_read integer, data_hide integer)"
                Command.ExecuteNonQuery()
                Command.Dispose()

            Case FormMain.AppModeType.Race

                Command = Connection.CreateCommand
                ' Each race entry carries its own order, heat and car number for each of the three
                ' round kinds (cp, qf, final). WriteCarNo and ChangeHeat choose the matching pair
                ' of columns from the round code.
                Command.CommandText = "create table m_entry(id integer primary key, " & _
                                    "event_id integer, " & _
                                    "class_id integer, " & _
                                    "tp_no text, " & _
                                    "driver_name text, " & _
                                    "driver_memo text, " & _
                                    "driver_team text, " & _
                                    "mail_add text, " & _
                                    "cp_order real, " & _
                                    "cp_heat text, " & _
                                    "cp_car_no integer, " & _
                                    "qf_order real, " & _
                                    "qf_heat text, " & _
                                    "qf_car_no integer, " & _
                                    "final_order real, " & _
                                    "final_heat text, " & _
                                    "final_car_no integer)"
                Command.ExecuteNonQuery()
                Command.Dispose()

                Command = Connection.CreateCommand
                ' Allows only one entry per tp_no within an event and class, so a duplicate
                ' DriverListInsert, or a ChangeTPN onto a number already entered there, is
                ' rejected.
                Command.CommandText = "create unique index m_entry_uniq on m_entry(event_id, class_id, tp_no)"
                Command.ExecuteNonQuery()
                Command.Dispose()

                Command = Connection.CreateCommand
                ' Per-class race settings, repeated for each round kind, with two extra columns
                ' for the final.
                Command.CommandText = "create table m_class(event_id integer, id integer, " & _
                                            "class_name text, " & _
                                            "cp_race_mode integer, " & _
                                            "cp_race_time integer, " & _
                                            "cp_race_type integer, " & _
                                            "cp_start_type integer, " & _
                                            "cp_heat_max_size integer, " & _
                                            "cp_heat_count integer, " & _
                                            "cp_grid_order integer, " & _
                                            "cp_point_num integer, " & _
                                            "qf_race_mode integer, " & _
                                            "qf_race_time integer, " & _
                                            "qf_race_type integer, " & _
                                            "qf_start_type integer, " & _
                                            "qf_heat_max_size integer, " & _
                                            "qf_heat_count integer, " & _
                                            " qf_grid_order integer, " & _
                                            "qf_point_num integer, " & _
                                            "final_race_mode integer, " & _
                                            "final_race_time integer, " & _
                                            "final_race_type integer, " & _
                                            "final_race_time_a integer, " & _
                                            "final_start_type integer, " & _
                                            "final_heat_max_size integer, " & _
                                            "final_heat_max_size_a integer, " & _
                                            "final_heat_count integer, " & _
                                            " final_grid_order integer, " & _
                                            "final_point_num integer)"

                Command.ExecuteNonQuery()
                Command.Dispose()

                Command = Connection.CreateCommand
                ' Makes each class id unique within its event; GetDriverInfoRace joins on this
                ' pair.
                Command.CommandText = "create unique index m_class_uniq on m_class(event_id, id)"
                Command.ExecuteNonQuery()
                Command.Dispose()

                Command = Connection.CreateCommand
                Command.CommandText = "create table m_event(id integer primary key, " & _
                                        "event_name text, " & _
                                        "first_date text, " & _
                                        "event_dates integer, " & _
                                        "cp_count integer, " & _
                                        "qf_count integer, " & _
                                        "final_count integer)"

                Command.ExecuteNonQuery()
                Command.Dispose()

                Command = Connection.CreateCommand
                ' Snapshot of car numbers for each event, class, round code, round number and
                ' heat. WriteCarNo rebuilds it and GetDriverInfoRace joins it.
                Command.CommandText = "create table m_car_no(event_id integer, " & _
                                                                "class_id integer, " & _
                                                                "round_cd integer, " & _
                                                                "round_num integer, " & _
                                                                "heat string, " & _
                                                                "tp_no text, " & _
                                                                "car_no integer)"
                Command.ExecuteNonQuery()
                Command.Dispose()

                Command = Connection.CreateCommand
                ' One row per driver and round code, holding best lap, best three-lap run and best
                ' total with the round number of each. SummarizeResultBest rewrites it from
                ' session_h.
                Command.CommandText = "create table result_best(event_id integer, " & _
                                                             "class_id integer, " & _
                                                             "round_cd integer, " & _
                                                             "tp_no text, " & _
                                                             "best_lap integer, " & _
                                                             "best_lap_round_num integer, " & _
                                                             "cont_best_lap integer, " & _
                                                             "cont_best_lap_round_num integer, " & _
                                                             "best_time integer, " & _
                                                             "best_time_laps integer, " & _
                                                             "best_time_round_num integer)"

                Command.ExecuteNonQuery()
                Command.Dispose()

                Command = Connection.CreateCommand
                ' Ten numbered slots for each per-driver metric (points, valid and total points,
                ' laps, times, best values), keyed by event, class, round_id and tp_no.
                Command.CommandText = "create table result_point (event_id integer, " & _
                    "class_id integer, " & _
                    "round_id integer, " & _
                    "tp_no text, " & _
                    "point1 integer, " & _
                    "point2 integer, " & _
                    "point3 integer, " & _
                    "point4 integer, " & _
                    "point5 integer, " & _
                    "point6 integer, " & _
                    "point7 integer, " & _
                    "point8 integer, " & _
                    "point9 integer, " & _
                    "point10 integer, " & _
                    "valid_point1 integer, " & _
                    "valid_point2 integer, " & _
                    "valid_point3 integer, " & _
                    "valid_point4 integer, " & _
                    "valid_point5 integer, " & _
                    "valid_point6 integer, " & _
                    "valid_point7 integer, " & _
                    "valid_point8 integer, " & _
                    "valid_point9 integer, " & _
                    "valid_point10 integer, " & _
                    "total_point1 integer, " & _
                    "total_point2 integer, " & _
                    "total_point3 integer, " & _
                    "total_point4 integer, " & _
                    "total_point5 integer, " & _
                    "total_point6 integer, " & _
                    "total_point7 integer, " & _
                    "total_point8 integer, " & _
                    "total_point9 integer, " & _
                    "total_point10 integer, " & _
                    "laps1 integer, " & _
                    "laps2 integer, " & _
                    "laps3 integer, " & _
                    "laps4 integer, " & _
                    "laps5 integer, " & _
                    "laps6 integer, " & _
                    "laps7 integer, " & _
                    "laps8 integer, " & _
                    "laps9 integer, " & _
                    "laps10 integer, " & _
                    "race_time1 integer, " & _
                    "race_time2 integer, " & _
                    "race_time3 integer, " & _
                    "race_time4 integer, " & _
                    "race_time5 integer, " & _
                    "race_time6 integer, " & _
                    "race_time7 integer, " & _
                    "race_time8 integer, " & _
                    "race_time9 integer, " & _
                    "race_time10 integer, " & _
                    "best_round1 integer, " & _
                    "best_round2 integer, " & _
                    "best_round3 integer, " & _
                    "best_round4 integer, " & _
                    "best_round5 integer, " & _
                    "best_round6 integer, " & _
                    "best_round7 integer, " & _
                    "best_round8 integer, " & _
                    "best_round9 integer, " & _
                    "best_round10 integer, " & _
                    "best_time1 integer, " & _
                    "best_time2 integer, " & _
                    "best_time3 integer, " & _
                    "best_time4 integer, " & _
                    "best_time5 integer, " & _
                    "best_time6 integer, " & _
                    "best_time7 integer, " & _
                    "best_time8 integer, " & _
                    "best_time9 integer, " & _
                    "best_time10 integer, " & _
                    "best_laps1 integer, " & _
                    "best_laps2 integer, " & _
                    "best_laps3 integer, " & _
                    "best_laps4 integer, " & _
                    "best_laps5 integer, " & _
                    "best_laps6 integer, " & _
                    "best_laps7 integer, " & _
                    "best_laps8 integer, " & _
                    "best_laps9 integer, " & _
                    "best_laps10 integer)"
                Command.ExecuteNonQuery()
                Command.Dispose()

        End Select

    End Sub


    ' Get Parameter
    Public Function GetParam(pKey As String) As String
        ' Looks up one value by key with a parameterized query. A missing key gives an empty
        ' string.
        Dim sql As String
        Dim dtAdapter As SQLiteDataAdapter
        Dim dt As DataTable

        GetParam = ""

        ' Make DataTable
        dt = New DataTable()

        ' Select
        sql = "select value from m_param where key=@key"
        dtAdapter = New SQLiteDataAdapter(sql, _connection)
        dtAdapter.SelectCommand.Parameters.AddWithValue("@key", pKey)
        dtAdapter.Fill(dt)
        If dt.Rows.Count = 1 Then
            GetParam = CStr(dt.Rows(0)("value"))
        Else
            GetParam = ""
        End If
        dt.Dispose()
    End Function


    ' Set Parameter
    Public Sub SetParam(pKey As String, pValue As String)
        ' Works as an upsert: the update is tried first, and only when it changed no row is the
        ' same command reused for the insert, with both parameters still bound. An existing key
        ' costs one statement and a new key two.
        Command = _connection.CreateCommand
        Command.CommandText = "update m_param set value = @value where key = @key"
        Command.Parameters.AddWithValue("@key", pKey)
        Command.Parameters.AddWithValue("@value", pValue)
        ' ExecuteNonQuery returns the number of rows changed, so 0 means the key is not stored
        ' yet.
        If Command.ExecuteNonQuery = 0 Then
            Command.CommandText = "insert into m_param values(@key, @value)"
            Command.ExecuteNonQuery()
        End If
        Command.Dispose()
    End Sub


    ' Get Sequence Number
    Public Function GetSeq(pSeqKey As String) As Integer
        ' Increments first, then reads: the update bumps the counter in place and the select
        ' returns the new value. For a name never seen, the update matches nothing, the select
        ' finds no row and a row starting at 1 is inserted. The first call therefore returns 1,
        ' the next 2, and so on.
        GetSeq = 0
        Command = _connection.CreateCommand
        Command.CommandText = "update sys_id_seq set value=value+1 where id_name = @idName"
        Command.Parameters.AddWithValue("@idName", pSeqKey)
        Command.ExecuteNonQuery()
        Command.Dispose()

        Command = _connection.CreateCommand
        Command.CommandText = "select * from sys_id_seq where id_name = @idName"
        Command.Parameters.AddWithValue("@idName", pSeqKey)
        ' The reader is moved to its first row with Read before HasRows is tested; the value
        ' column then holds the counter just incremented.
        DataReader = Command.ExecuteReader()
        DataReader.Read()
        If DataReader.HasRows Then
            GetSeq = CInt(DataReader("value").ToString)
        Else
            Command = _connection.CreateCommand
            Command.CommandText = "insert into sys_id_seq values(@idName, 1)"
            Command.Parameters.AddWithValue("@idName", pSeqKey)
            Command.ExecuteNonQuery()
            Command.Dispose()
            GetSeq = 1
        End If

        DataReader.Close()
        Command.Dispose()

    End Function

    ' Write Lap data to session_d table
    Public Sub WriteSessionD(ByVal pTPNum As String, ByVal pSessionId As Integer, ByVal pRecTime As String, _
                             ByVal pPassTime As Integer, ByVal pNumOfHit As Integer, ByVal pSigStrength As Integer, _
                             ByVal pLapTime As Integer, ByVal pLap As Integer, ByRef pSessionTime As Integer, ByVal pErrFlg As Boolean)

        Dim sql As String
        Dim errFlg As Integer

        ' The Boolean is stored as 1 or 0, and GetLapBody later shows 1 as "NG".
        If pErrFlg = True Then
            errFlg = 1
        Else
            errFlg = 0
        End If

        Command = _connection.CreateCommand

        ' The numbers are written as literals in session_d's column order (session, pass time,
        ' session time, lap, lap time, hit, strength, flag); only the record time goes through a
        ' parameter.
        sql = "insert into session_d values(@recTime, " & _
                                                pSessionId.ToString & ", " & _
                                                pPassTime.ToString & ", " & _
                                                pSessionTime.ToString & ", " & _
                                                pLap.ToString & ", " & _
                                                pLapTime.ToString & ", " & _
                                                pNumOfHit.ToString & ", " & _
                                                pSigStrength.ToString & ", " & _
                                                errFlg.ToString & ")"

        Command.CommandText = sql
        Command.Parameters.AddWithValue("@recTime", pRecTime.ToString)
        Command.ExecuteNonQuery()
        Command.Dispose()


    End Sub


    ' Write Lap data to session_H table
    Public Sub WriteSessionH(ByVal pLapData As LapData)

        Dim sql As String

        With pLapData

            ' Creates the header row for a new session with run_flg 1, which ClearRunFlg resets to
            ' 0 on the next OpenDB. Delete, goal and both adjustment columns start at 0, and
            ' UpdateSessionH later rewrites the totals for the same session_id.
            Command = _connection.CreateCommand
            
            sql = "insert into session_h values(" & .sessionID.ToString & ", " & _
                                                    "@tpNo, " & _
                                                    "@startTime, " & _
                                                    .sessionTime.ToString & "," & _
                                                    .laps.ToString & ", " & _
                                                    .lastLapTime.ToString & ", " & _
                                                    .bestLap.ToString & ", " & _
                                                    .bestLapAt.ToString & ", " & _
                                                    .contBestLap.ToString & ", " & _
                                                    .contBestLapAt.ToString & ", " & _
                                                    "1, 0, " & _
                                                    .AveLap.ToString & ", " & _
                                                    .eventID.ToString & ", " & _
                                                    .classID.ToString & ", " & _
                                                    .roundCd.ToString & ", " & _
                                                    .roundNum.ToString & ", " & _
                                                    "@heat, " & _
                                                     "0, 0, 0)"

            Command.CommandText = sql
            Command.Parameters.AddWithValue("@tpNo", .TPNum)
            Command.Parameters.AddWithValue("@startTime", .sessionStartTimeStr.ToString)
            Command.Parameters.AddWithValue("@heat", .heatName)
            Command.ExecuteNonQuery()
            Command.Dispose()

        End With

    End Sub


    ' Update Lap Data to session_H table
    Public Sub UpdateSessionH(ByVal pLapData As LapData)

        Dim sql As String

        With pLapData

            ' Overwrites the running totals and flags for one session_id. Event, class, round,
            ' heat, delete_flg and the adjustments are left unchanged.
            Command = _connection.CreateCommand
            ' The stored lap count is laps minus errorCnt: with laps 12 and errorCnt 2 the column
            ' gets 10, whereas WriteSessionH stored the raw count.
            sql = "update session_h set " & _
                                "tp_no=@tpNo, " & _
                                "session_start_time=@startTime, " & _
                                "session_time=" & .sessionTime.ToString & ", " & _
                                "laps=" & (.laps - .errorCnt).ToString & ", " & _
                                "last_lap=" & .lastLapTime.ToString & ", " & _
                                "best_lap=" & .bestLap.ToString & ", " & _
                                "best_lap_at=" & .bestLapAt.ToString & ", " & _
                                "cont_best_lap=" & .contBestLap.ToString & ", " & _
                                "cont_best_lap_at=" & .contBestLapAt.ToString & ", " & _
                                "ave_lap=" & .AveLap.ToString & ", " & _
                                "run_flg=" & .runFlg.ToString & ", " & _
                                "goal_flg=" & .goalFlg.ToString & " " & _
                            "where session_id=" & .sessionID.ToString

            Command.CommandText = sql
            Command.Parameters.AddWithValue("@tpNo", .TPNum)
            Command.Parameters.AddWithValue("@startTime", .sessionStartTimeStr)
            Command.ExecuteNonQuery()
            Command.Dispose()

        End With

    End Sub

    ''' <summary>
    ''' Corrections are kept in their own columns, so the recorded laps and time are never changed.
    ''' GetBestTime adds them when reading: time_adjust counts seconds and is multiplied by 1000, so
    ''' 3 adds 3000 ms.
    ''' </summary>
    Public Sub UpdateSessionHAdjust(ByVal pSessionID As Integer, ByVal pLapAdj As Integer, ByVal pTimeAdjSec As Integer)

        TrStart()

        Command = _connection.CreateCommand
        Command.CommandText = "update session_h set lap_adjust = " & pLapAdj.ToString & ", time_adjust = " & pTimeAdjSec.ToString & _
            " where session_id=" & pSessionID.ToString
        Command.ExecuteNonQuery()
        Command.Dispose()

        TrCommit()

    End Sub

    ''' <summary>
    ''' Soft delete: the row stays, but GetBestLap, GetContBestLap and GetBestTime skip any header
    ''' whose delete_flg is not 0.
    ''' </summary>
    Public Sub UpdateSessionHDelete(ByVal pSessionID As Integer, ByVal pDelete As Integer)

        TrStart()

        Command = _connection.CreateCommand
        Command.CommandText = "update session_h set delete_flg = " & pDelete.ToString & " where session_id=" & pSessionID.ToString
        Command.ExecuteNonQuery()
        Command.Dispose()

        TrCommit()

    End Sub

    ' Backup Lap Data
    Public Sub BackupLapData()

        ' Copy the database file with a timestamp if it exists
        If IO.File.Exists(DBFileName & ".db") Then
            ' The copy is written next to the original with the current time appended, as
            ' base-yyyy-MM-dd-HH-mm-ss.db. File.Copy does not overwrite, so a second backup within
            ' the same second throws.
            IO.File.Copy(DBFileName & ".db", DBFileName & DateTime.Now.ToString("-yyyy-MM-dd-HH-mm-ss") & ".db")
        End If

    End Sub


    ' Delete Lap Data
    Public Sub DeleteAllLapData()
        ' Start Transaction
        Command = _connection.CreateCommand
        ' In Practice mode both session tables are emptied and the session_id counter is reset to
        ' 0, so the next GetSeq("session_id") returns 1. In Race mode only the empty BEGIN/COMMIT
        ' pair runs.
        Command.CommandText = "BEGIN"
        Command.ExecuteNonQuery()
        Command.Dispose()

        Select Case AppMode
            Case FormMain.AppModeType.Practice

                Command = _connection.CreateCommand
                Command.CommandText = "delete from session_d"
                Command.ExecuteNonQuery()
                Command.Dispose()

                Command = _connection.CreateCommand
                Command.CommandText = "delete from session_h"
                Command.ExecuteNonQuery()
                Command.Dispose()

                Command = _connection.CreateCommand
                ' Only the session_id counter is reset; every other named counter keeps counting.
                Command.CommandText = "update sys_id_seq set value=0 where id_name = 'session_id' "
                Command.ExecuteNonQuery()
                Command.Dispose()

            Case FormMain.AppModeType.Race


        End Select

        ' Commit transaction
        Command = _connection.CreateCommand
        Command.CommandText = "COMMIT"
        Command.ExecuteNonQuery()
        Command.Dispose()

    End Sub

    ' Delete Lap Data earlier than N months before
    Public Sub DeleteLapDataEarlier(pMonth As Integer)

        ' Zero months means keep everything, and nothing is opened or deleted.
        If pMonth = 0 Then
            Exit Sub
        End If

        ' Start Transaction
        Command = _connection.CreateCommand
        Command.CommandText = "BEGIN"
        Command.ExecuteNonQuery()
        Command.Dispose()

        ' Runs inside the transaction just opened. A result of 0 makes both deletes below match
        ' nothing, because GetSeq hands out ids starting at 1.
        Dim lastSessionId = GetLastSessionId(pMonth)

        Select Case AppMode
            Case FormMain.AppModeType.Practice


                Command = _connection.CreateCommand
                ' Details are removed first, then headers, both by id range. Every session with an
                ' id up to the cutoff id is removed, whatever its own start time.
                Command.CommandText = "delete from session_d where session_id <= " & lastSessionId.ToString
                Command.ExecuteNonQuery()
                Command.Dispose()

                Command = _connection.CreateCommand
                Command.CommandText = "delete from session_h where session_id <= " & lastSessionId.ToString
                Command.ExecuteNonQuery()
                Command.Dispose()

            Case FormMain.AppModeType.Race


        End Select

        ' Commit transaction
        Command = _connection.CreateCommand
        Command.CommandText = "COMMIT"
        Command.ExecuteNonQuery()
        Command.Dispose()

    End Sub


    ''' <summary>
    ''' The cutoff is midnight of the same calendar day pMonth months before today; with 3, it is
    ''' that day three months back at 00:00:00. Start times are compared as text, which orders
    ''' correctly only when stored in the same yyyy-MM-dd HH:mm:ss layout. The highest matching
    ''' session_id is returned, or 0 when no header is that old.
    ''' </summary>
    Private Function GetLastSessionId(ByVal pMonth As Integer)

        Dim cutoffDate As DateTime = Microsoft.VisualBasic.Today.AddMonths(-pMonth)

        Dim sql As String
        sql = "select * from session_h  where session_start_time <= '" & cutoffDate.ToString("yyyy-MM-dd 00:00:00") & "' order by session_id desc"

        Dim dt = New DataTable()

        Dim adapter = New SQLiteDataAdapter(sql, FormMain.con)

        dt.Clear()
        adapter.Fill(dt)
        adapter.Dispose()

        Dim ret As Integer
        ret = 0

        ' Data Exist
        If dt.Rows.Count > 0 Then
            ' Set Session ID
            ret = CInt(dt.Rows(0)("session_id"))
        End If

        Return ret

    End Function

    ' Delete Header Table
    Public Sub DeleteHeaderData(ByVal pRaceIdent As CRaceIdentify)

        TrStart()

        ' Removes every header for this exact event, class, round code, round number and heat. The
        ' round code is converted to Integer to match the stored round_cd, and session_d rows for
        ' those sessions are not touched.
        Command = Connection.CreateCommand
        ' Only this event's headers for the class, round, round number and heat are deleted.
        Command.CommandText = "delete from session_h where event_id =" & pRaceIdent.EventID.ToString & _
                                " and class_id =" & pRaceIdent.ClassID.ToString & _
                                " and round_cd =" & CType(pRaceIdent.RoundCD, Integer).ToString & _
                                " and round_num =" & pRaceIdent.RoundNum.ToString & _
                                " and heat =@heat"
        Command.Parameters.AddWithValue("@heat", pRaceIdent.HeatName)

        Command.ExecuteNonQuery()
        Command.Dispose()

        TrCommit()

    End Sub

    ' Check whether this race is restarted(Exist) or not
    Public Function IsRestart(ByVal pRaceIdent As CRaceIdentify) As Boolean

        Dim strGetRaceCnt As String
        ' Counts the headers already stored for this event, class, round code, round number and
        ' heat. Any count above zero means this heat has been recorded before.
        strGetRaceCnt = "select count(*) cnt from session_h where event_id =" & pRaceIdent.EventID.ToString & _
                        " and class_id =" & pRaceIdent.ClassID.ToString & _
                        " and round_cd =" & CType(pRaceIdent.RoundCD, Integer).ToString & _
                        " and round_num =" & pRaceIdent.RoundNum.ToString & _
                        " and heat =@heat"

        Dim dt = New DataTable()

        Dim adapter = New SQLiteDataAdapter(strGetRaceCnt, _connection)
        ' Only the heat name is bound as a parameter; the numeric parts of the identity are
        ' inlined as text.
        adapter.SelectCommand.Parameters.AddWithValue("@heat", pRaceIdent.HeatName)

        dt.Clear()
        adapter.Fill(dt)
        adapter.Dispose()

        If dt.Rows(0)("cnt") > 0 Then
            Return True
        Else
            Return False
        End If

    End Function

    ' Clear RunFlg
    Private Sub ClearRunFlg()
        ' Runs on every OpenDB. Any session still at run_flg 1 from an earlier run therefore reads
        ' as not running after the program starts again.
        Command = _connection.CreateCommand
        Command.CommandText = "update session_h set run_flg=0 where run_flg=1"
        Command.ExecuteNonQuery()
        Command.Dispose()
    End Sub

    ' Get Driver Info, if not found return TPN
    Public Sub GetDriverInfoPractice(ByVal pTPN As String, ByRef pDriverName As String, _
                                     ByRef pClassName As String, ByRef pTeamName As String, ByRef pHide As Boolean)

        ' Results come back through the ByRef arguments. A found row sets all four outputs,
        ' turning NULL text into "". In data_hide, a NULL counts as False. With no row, only the
        ' driver name (set to the tp_no itself) and the hide flag are written, and class and team
        ' keep whatever the caller passed in.
        Command = _connection.CreateCommand
        Command.CommandText = "select driver_name, team, class, data_hide from m_tp where tp_no = @tpNo"
        Command.Parameters.AddWithValue("@tpNo", pTPN)
        DataReader = Command.ExecuteReader()
        DataReader.Read()

        If DataReader.HasRows Then
            If Not IsDBNull(DataReader("driver_name")) Then
                pDriverName = CStr(DataReader("driver_name"))
            Else
                pDriverName = ""
            End If

            If Not IsDBNull(DataReader("class")) Then
                pClassName = CStr(DataReader("class"))
            Else
                pClassName = ""
            End If

            If Not IsDBNull(DataReader("team")) Then
                pTeamName = CStr(DataReader("team"))
            Else
                pTeamName = ""
            End If

            If Not IsDBNull(DataReader("data_hide")) Then
                ' Only a stored 1 hides the driver; 0 or any other number leaves the data visible.
                If DataReader("data_hide") = 1 Then
                    pHide = True
                Else
                    pHide = False
                End If
            Else
                pHide = False
            End If
        Else
            pDriverName = pTPN
            pHide = False
        End If
        DataReader.Close()
        Command.Dispose()

    End Sub


    ' Get Driver Info, if not found return TPN
    Public Sub GetDriverInfoRace(ByVal pEventId As Integer, ByVal pTPN As String, ByVal pClassID As Integer, _
                                   ByVal pHeatName As String, ByVal pRoundCd As Integer, ByVal pRoundNum As Integer, _
                                   ByRef pDriverName As String, ByRef pClassName As String, _
                                   ByRef pTeamName As String, ByRef pCarNo As Integer)

        ' The inner query finds the entry and its class name for this event, class and tp_no. The
        ' left join adds the car number assigned for this round and heat, if there is one, and
        ' only the first row is read.
        Command = _connection.CreateCommand
        Command.CommandText = "select * from (select e.tp_no, e.driver_name, e.driver_team, c.class_name " & _
            "from m_entry e, m_class c " & _
            "where e.class_id = c.id and e.event_id =c.event_id " & _
            "and e.event_id = '" & pEventId.ToString & "' " & _
            "and e.tp_no = @tpNo " & _
            "and e.class_id =" & pClassID.ToString & ") e " & _
            "left join (select tp_no, car_no from m_car_no " & _
            "where event_id = " & pEventId.ToString & " and class_id = " & pClassID.ToString & _
            " and round_cd = " & pRoundCd.ToString & " and round_num = " & pRoundNum.ToString & _
            " and heat =@heat) n on e.tp_no = n.tp_no"
        Command.Parameters.AddWithValue("@tpNo", pTPN)
        Command.Parameters.AddWithValue("@heat", pHeatName)

        DataReader = Command.ExecuteReader()
        DataReader.Read()
        ' Each output is set only when its column is non-NULL, so a missing car number leaves
        ' pCarNo as passed in. With no entry at all, only pDriverName changes, to the tp_no.
        If DataReader.HasRows Then
            If Not IsDBNull(DataReader("driver_name")) Then
                pDriverName = CStr(DataReader("driver_name"))
            End If

            If Not IsDBNull(DataReader("class_name")) Then
                pClassName = CStr(DataReader("class_name"))
            End If

            If Not IsDBNull(DataReader("driver_team")) Then
                pTeamName = CStr(DataReader("driver_team"))
            End If

            If Not IsDBNull(DataReader("car_no")) Then
                pCarNo = CInt(DataReader("car_no"))
            End If
        Else
            pDriverName = pTPN
        End If
        DataReader.Close()
        Command.Dispose()

    End Sub


    ' Get Mail Add(To)
    Public Function GetMailTo(ByVal pSessionID As Integer) As String

        ' Initialize return value
        GetMailTo = ""

        ' Session 0 means no session, so the configured address is returned. Otherwise the
        ' header's tp_no is joined to the driver list; a session with no matching driver row
        ' yields a NULL, which ToString turns into an empty address. Race mode always returns "".
        Select Case AppMode
            Case FormMain.AppModeType.Practice

                ' Send to Driver or from Parameter 
                ' Send to Driver
                If pSessionID = 0 Then
                    ' From Parameter
                    GetMailTo = My.Settings.mailAddress
                    Exit Function
                End If

                Dim sql As String
                Dim dtAdapter As SQLiteDataAdapter
                Dim dt As DataTable

                ' Make DataTable
                dt = New DataTable()

                ' Select
                sql = "select m_tp.mail_add MailAdd from session_h left join m_tp on session_h.tp_no=m_tp.tp_no where session_h.session_id =" & pSessionID.ToString
                dtAdapter = New SQLiteDataAdapter(sql, _connection)
                dtAdapter.Fill(dt)
                If dt.Rows.Count = 1 Then
                    GetMailTo = dt.Rows(0)("MailAdd").ToString
                Else
                    GetMailTo = ""
                End If
                dtAdapter.Dispose()
                dt.Dispose()

            Case FormMain.AppModeType.Race

        End Select

    End Function


    ' Get Lap Header
    Public Function GetLapHeader(ByVal pSessionID As Integer) As String

        ' Builds the text block shown above the lap list. Session 0 gives a fixed placeholder
        ' template. Otherwise one header row joined to the driver list is formatted, followed by
        ' optional forecast lines and the class ranking. One blank line is appended at the end in
        ' every case, so Race mode yields just that line.
        Dim sql As String
        Dim dtAdapter As SQLiteDataAdapter
        Dim dt As DataTable
        GetLapHeader = ""

        ' Make DataTable
        dt = New DataTable()

        Select Case AppMode
            Case FormMain.AppModeType.Practice
                ' Check Session Id
                If pSessionID = 0 Then
                    ' Placeholder layout with X marks where real values would go, used when no
                    ' session is chosen.
                    GetLapHeader = "TP Num: #XXXXXXX" & vbCrLf & _
                        "Class: XXXXXXX" & vbCrLf & _
                        "Driver: XXXX XXXXXX" & vbCrLf & _
                        "Start Time: 2012-10-10 00:00:00" & vbCrLf & _
                        "Best Lap: XXX.XXX (XXX)" & vbCrLf & _
                        "Cont3 Lap: XXX.XXX" & vbCrLf & _
                        "Ave Lap: XXX.XXX" & vbCrLf & _
                        "Forecast Pace:" & vbCrLf & _
                        " 3min: 00L 3:00.0" & vbCrLf & _
                        " 5min: 00L 5:00.0" & vbCrLf & _
                        " 8min: 00L 8:00.0" & vbCrLf & vbCrLf
                Else
                    Dim aveLap As String
                    ' Select
                    sql = "select session_h.tp_no TPNum, m_tp.class Class, m_tp.driver_name Driver, substr(session_h.session_start_time, 0, 20) StartTime, round(cast(session_h.best_lap as real)/1000, 3) BestLap, session_h.best_lap_at BestLapAt, round(cast(session_h.cont_best_lap as real)/1000, 3) Cont3, session_h.cont_best_lap_at Cont3At, round(cast(session_h.ave_lap as real)/1000, 3) AveLap from session_h left join m_tp on session_h.tp_no=m_tp.tp_no where session_h.session_id =" & pSessionID.ToString
                    ' The query converts stored milliseconds to seconds rounded to 3 decimals, so
                    ' best_lap 32456 becomes 32.456. substr(...,0,20) keeps the first 19
                    ' characters of the start time, the date and time to the second.
                    dtAdapter = New SQLiteDataAdapter(sql, _connection)
                    dtAdapter.Fill(dt)
                    ' A session with no header row gives only the closing blank line.
                    If dt.Rows.Count = 0 Then Exit Select

                    aveLap = ""
                    ' With the single expected row, a NULL average leaves the Ave Lap value empty
                    ' and later suppresses the whole forecast block.
                    If dt.Rows.Count = 1 Then
                        ' Check AveLap Null
                        If Not IsDBNull(dt.Rows(0)("AveLap")) Then
                            aveLap = CDbl(dt.Rows(0)("AveLap")).ToString("0.000")
                        End If
                    Else
                        aveLap = "999.999"
                    End If

                    ' The Cont3 line shows the three-lap run as a range starting at
                    ' cont_best_lap_at: a stored 4 reads "(4-6)".
                    GetLapHeader = "TP Num: #" & dt.Rows(0)("TPNum").ToString & vbCrLf & _
                        "Class: " & dt.Rows(0)("Class").ToString & vbCrLf & _
                        "Driver: " & dt.Rows(0)("Driver").ToString & vbCrLf & _
                        "Start Time: " & dt.Rows(0)("StartTime").ToString & vbCrLf & _
                        "Best Lap: " & CDbl(dt.Rows(0)("BestLap")).ToString("0.000") & " (" & _
                            dt.Rows(0)("BestLapAt").ToString & ")" & vbCrLf & _
                        "Cont3 Lap: " & CDbl(dt.Rows(0)("Cont3")).ToString("0.000") & " (" & _
                            dt.Rows(0)("Cont3At").ToString & "-" & _
                            (dt.Rows(0)("Cont3At") + 2).ToString & ")" & vbCrLf & _
                        "Ave Lap: " & aveLap & vbCrLf

                    ' Forecast Pace Time
                    If My.Settings.expectedTime3 Or My.Settings.expectedTime5 Or My.Settings.expectedTime8 Or My.Settings.expectedTime10 Then
                        ' Forecasts need a real average, so with AveLap NULL no forecast line is
                        ' added, not even the heading.
                        If Not TypeOf (dt.Rows(0)("AveLap")) Is DBNull Then
                            ' Add Forecast Pace
                            GetLapHeader = GetLapHeader & "Forecast Pace:" & vbCrLf
                            If My.Settings.expectedTime3 Then
                                ' Each enabled line gives the lap count and finishing time for a
                                ' race of that many minutes at the average pace. See
                                ' CalcExpPaceLap and CalcExpPaceTime for the arithmetic.
                                GetLapHeader = GetLapHeader & "  3min: " & CalcExpPaceLap(3, CDbl(dt.Rows(0)("AveLap"))).ToString & "L " & _
                                    "3:" & CalcExpPaceTime(3, CDbl(dt.Rows(0)("AveLap"))).ToString("00.0") & vbCrLf
                            End If
                            If My.Settings.expectedTime5 Then
                                GetLapHeader = GetLapHeader & "  5min: " & CalcExpPaceLap(5, CDbl(dt.Rows(0)("AveLap"))).ToString & "L " & _
                                    "5:" & CalcExpPaceTime(5, CDbl(dt.Rows(0)("AveLap"))).ToString("00.0") & vbCrLf
                            End If
                            If My.Settings.expectedTime8 Then
                                GetLapHeader = GetLapHeader & "  8min: " & CalcExpPaceLap(8, CDbl(dt.Rows(0)("AveLap"))).ToString & "L " & _
                                "8:" & CalcExpPaceTime(8, CDbl(dt.Rows(0)("AveLap"))).ToString("00.0") & vbCrLf
                            End If
                            If My.Settings.expectedTime10 Then
                                GetLapHeader = GetLapHeader & "  10min: " & CalcExpPaceLap(10, CDbl(dt.Rows(0)("AveLap"))).ToString & "L " & _
                                    "10:" & CalcExpPaceTime(10, CDbl(dt.Rows(0)("AveLap"))).ToString("00.0") & vbCrLf
                            End If
                        End If
                    End If

                    ' if Class Result is added
                    If My.Settings.lapMailClassResult Then
                        ' Appends today's ranking for the driver's class; an empty class name adds
                        ' nothing.
                        GetLapHeader &= GetClassResult(dt.Rows(0)("Class").ToString)
                    End If

                    dtAdapter.Dispose()
                    dt.Dispose()

                End If

            Case FormMain.AppModeType.Race

        End Select

        ' Every path ends with this blank line, including Race mode and the exit taken when no
        ' header row exists.
        GetLapHeader = GetLapHeader & vbCrLf


    End Function

    ''' <summary>
    ''' Counts the laps completed when the race time runs out: the whole laps that fit, plus the one
    ''' in progress at that moment. With 3 minutes and a 32.5 s average, 180 / 32.5 = 5.54, floored
    ''' to 5, plus 1 gives 6. A zero average makes the division infinite, and CInt then throws an
    ''' OverflowException.
    ''' </summary>
    Private Function CalcExpPaceLap(ByVal pRaceTime As Integer, ByVal pAveTime As Double) As Integer
        CalcExpPaceLap = CInt(Math.Floor((pRaceTime * 60 / pAveTime)) + 1)
    End Function


    ''' <summary>
    ''' Measures how far past the race time that last lap ends. With the example above, 6 laps ×
    ''' 32.5 s = 195 s, minus 180 s, gives 15.0, which GetLapHeader prints as "3:15.0". The result
    ''' is always greater than 0 and at most one average lap.
    ''' </summary>
    Private Function CalcExpPaceTime(ByVal pRaceTime As Integer, ByVal pAveTime As Double) As Double
        Dim l As Integer = CInt(Math.Floor((pRaceTime * 60 / pAveTime)) + 1)
        CalcExpPaceTime = l * pAveTime - (pRaceTime * 60)
    End Function

    ' Get Lap Body (Lap Data)
    Public Function GetLapBody(ByVal pSessionID As Integer) As String

        ' Lists one line per lap under a "--- Lap Time ---" heading, followed by a footer. Session
        ' 0 replaces even the heading with a placeholder list, and Race mode returns only the
        ' heading.
        Dim sql As String
        Dim dtAdapter As SQLiteDataAdapter
        Dim dt As DataTable

        GetLapBody = "--- Lap Time ---" & vbCrLf

        Select Case AppMode
            Case FormMain.AppModeType.Practice

                If pSessionID = 0 Then
                    ' Sample output shown when no session is chosen: five zeroed laps and a footer
                    ' line.
                    GetLapBody = "LAP 001  00:00.000   0.000" & vbCrLf & _
                                "LAP 002  00:00.000   0.000" & vbCrLf & _
                                "LAP 003  00:00.000   0.000" & vbCrLf & _
                                "LAP 004  00:00.000   0.000" & vbCrLf & _
                                "LAP 005  00:00.000   0.000" & vbCrLf & vbCr & _
                                "----- Race Management Practice -----"
                Else


                    ' Make DataTable
                    dt = New DataTable()

                    ' Select
                    sql = "select substr(datetime(d.pass_time/1000,'unixepoch'), -8,8) PassTime, d.lap Lap, " & _
                        "substr(datetime(d.session_time/1000,'unixepoch'), -8,8)|| '.' || substr(substr(d.session_time, -3,3)||'00', 1,3) SessionTime, " & _
                        "cast(d.lap_time as real)/1000 LapTime, " & _
                        "case when d.lap_time = 0 then null else cast(d.lap_time - h.best_lap as real)/1000 end Diff, " & _
                        "d.hit Hit, d.strength Strength, " & _
                        "case when d.error_flg=0 then 'OK' else 'NG' end Stat " & _
                        "from session_d d, session_h h " & _
                        "where d.session_id=h.session_id and d.session_id=" & pSessionID.ToString & " order by lap"
                    ' Times come back as text: pass_time and session_time are milliseconds
                    ' rendered through SQLite datetime. For example, session_time 65432 gives
                    ' "00:01:05" plus ".432", and Substring(3) below drops the hours, printing
                    ' "01:05.432". Diff is this lap minus the session's best lap in seconds, NULL
                    ' when the lap time is 0. error_flg becomes OK or NG.
                    dtAdapter = New SQLiteDataAdapter(sql, _connection)
                    dtAdapter.Fill(dt)
                    ' Read All Lap Time except for the First
                    For i As Integer = 1 To dt.Rows.Count - 1
                        ' Rows come ordered by lap number, which is printed padded to three
                        ' digits, followed by elapsed session time and lap time in seconds, as in
                        ' "LAP 004  01:05.432  32.456".
                        GetLapBody = GetLapBody & "LAP " & CInt(dt.Rows(i)("Lap")).ToString("000") & "  " & _
                            dt.Rows(i)("SessionTime").ToString.Substring(3) & "  " & _
                            CDbl(dt.Rows(i)("LapTime")).ToString("0.000")
                        If i <> 0 Then
                            ' A zero difference marks the session's best lap with "-- BL --"; an
                            ' error-flagged lap also gets "-- NG --".
                            If CDbl(dt.Rows(i)("Diff")) = 0 Then
                                GetLapBody = GetLapBody & "  -- BL --"
                            End If
                            If dt.Rows(i)("Stat") = "NG" Then
                                GetLapBody = GetLapBody & "  -- NG --"
                            End If

                        End If
                        GetLapBody = GetLapBody & vbCrLf
                    Next

                    GetLapBody = GetLapBody & vbCrLf & "----- sytenix's Practice -----" & vbCrLf & " http://www.sytenix.com"

                    dtAdapter.Dispose()
                    dt.Dispose()

                End If

            Case FormMain.AppModeType.Race
        End Select

    End Function


    ' Get Class Result
    Public Function GetClassResult(pClassName As String) As String


        ' Make DataTable
        Dim dtAdapter As SQLiteDataAdapter
        Dim dt As DataTable
        dt = New DataTable()

        Dim ret As String
        ret = ""

        ' An empty class name returns an empty string, heading included, before any query runs.
        If pClassName = "" Then
            Return ""
        End If

        ret = vbCrLf & "--- Class Result (" & pClassName & ") ---" & vbCrLf

        ' Select
        Dim sql As String
        ' Takes each tp_no's minimum best_lap over sessions started today. date('now','localtime')
        ' is only the local date, and a start-time text with that date plus a time compares
        ' greater, while earlier days compare smaller. Only drivers in this class with data_hide
        ' exactly 0 are kept, so NULL also hides, and rows are ranked fastest first.
        sql = "select h.best_lap, m.driver_name, m.team from (select tp_no, min(best_lap) best_lap " & _
            "from session_h where session_start_time > date('now','localtime') group by tp_no ) h, " & _
            "m_tp m where h.tp_no=m.tp_no and m.data_hide=0 and m.class=@className order by best_lap"
        dtAdapter = New SQLiteDataAdapter(sql, _connection)
        dtAdapter.SelectCommand.Parameters.AddWithValue("@className", pClassName)
        dtAdapter.Fill(dt)

        For i As Integer = 0 To dt.Rows.Count - 1
            With dt.Rows(i)
                ' Positions count from P1 in that order, and milliseconds become seconds: 32450
                ' prints as "P1 32.450" followed by name and team.
                ret = ret & "P" & (i + 1).ToString & " " & CDbl(.Item("best_lap") / 1000).ToString("0.000") & " " & .Item("driver_name").ToString & " " & .Item("team").ToString & vbCrLf
            End With

        Next

        dtAdapter.Dispose()
        dt.Dispose()

        Return ret

    End Function

    ' Write Heat Result
    Public Sub WriteCarNo(ByVal pRaceIdent As CRaceIdentify)

        ' Rebuilds m_car_no for one heat from the entries, all in one transaction. The round code
        ' picks which heat and car-number columns of m_entry to use. Entries currently in the
        ' named heat are read, the stored snapshot for this exact identity is deleted, and one row
        ' per entry is inserted.
        TrStart()

        Dim dtAdapter As SQLiteDataAdapter
        Dim dt As DataTable
        dt = New DataTable()
        Dim selSQL As String

        Dim sqlCarNo As String = ""
        Dim sqlHeat As String = ""

        ' Set column ID, Heat
        Select Case pRaceIdent.RoundCD
            ' Only these three round codes map to columns; any other value leaves both column
            ' names empty.
            Case CDecoder.RoundCdType.rcCP
                sqlCarNo = "cp_car_no"
                sqlHeat = "cp_heat"
            Case CDecoder.RoundCdType.rcQF
                sqlCarNo = "qf_car_no"
                sqlHeat = "qf_heat"
            Case CDecoder.RoundCdType.rcFinal
                sqlCarNo = "final_car_no"
                sqlHeat = "final_heat"
        End Select

        ' Select
        selSQL = "select * from m_entry " & _
                 "where event_id =" & pRaceIdent.EventID.ToString & _
                 " and class_id =" & pRaceIdent.ClassID.ToString & _
                 " and " & sqlHeat & " =@heat"

        ' The round's heat column is compared with the heat name, so only drivers assigned to this
        ' heat are read. The table is filled before the delete, and the inserts below use it.
        dtAdapter = New SQLiteDataAdapter(selSQL, _connection)
        dtAdapter.SelectCommand.Parameters.AddWithValue("@heat", pRaceIdent.HeatName)
        dt.Clear()
        dtAdapter.Fill(dt)
        dtAdapter.Dispose()

        ' Delete 
        Command = _connection.CreateCommand
        With pRaceIdent
            ' Deleting first means a repeat call for the same heat leaves one row per entry, not
            ' two.
            Command.CommandText = "delete from m_car_no" & _
                " where event_id = " & .EventID.ToString & _
                " and class_id = " & .ClassID.ToString & _
                " and round_cd = " & CType(.RoundCD, Integer).ToString & _
                " and round_num = " & .RoundNum.ToString & _
                " and heat = @heat"
            Command.Parameters.AddWithValue("@heat", .HeatName)


        End With

        Command.ExecuteNonQuery()
        Command.Dispose()

        ' Write to m_car_no
        For i As Integer = 0 To dt.Rows.Count - 1
            Command = _connection.CreateCommand
            With pRaceIdent
                ' The car number is copied as text from the chosen m_entry column straight into
                ' the statement; heat and tp_no go through parameters.
                Command.CommandText = "insert into m_car_no values(" & .EventID.ToString & ", " & _
                                                             .ClassID.ToString & ", " & _
                                                             CType(.RoundCD, Integer).ToString & ", " & _
                                                             .RoundNum.ToString & ", " & _
                                                             "@heat, " & _
                                                             "@tpNo, " & _
                                                             dt.Rows(i)(sqlCarNo).ToString & ")"
                Command.Parameters.AddWithValue("@heat", .HeatName)
                Command.Parameters.AddWithValue("@tpNo", dt.Rows(i)("tp_no").ToString)
            End With

            Command.ExecuteNonQuery()
            Command.Dispose()

        Next

        TrCommit()

    End Sub

    Public Sub ChangeTPN(ByVal pFromTPN As String, ByVal pToTPN As String, ByVal pEventId As Integer, ByVal pClassID As Integer)

        ' Renames a tp_no within one event and class across entries, car numbers, session headers
        ' and best results, in a single transaction. session_d rows are tied to session_id rather
        ' than tp_no, so they need no change.
        TrStart()
        Command = _connection.CreateCommand
        Command.CommandText = "update m_entry set tp_no = @toTPN where tp_no = @fromTPN and event_id = " & pEventId.ToString & " and class_id = " & pClassID.ToString
        Command.Parameters.AddWithValue("@toTPN", pToTPN)
        Command.Parameters.AddWithValue("@fromTPN", pFromTPN)
        Command.ExecuteNonQuery()
        Command.Dispose()

        Command = _connection.CreateCommand
        Command.CommandText = "update m_car_no set tp_no = @toTPN where tp_no = @fromTPN and event_id = " & pEventId.ToString & " and class_id = " & pClassID.ToString
        Command.Parameters.AddWithValue("@toTPN", pToTPN)
        Command.Parameters.AddWithValue("@fromTPN", pFromTPN)
        Command.ExecuteNonQuery()
        Command.Dispose()

        Command = _connection.CreateCommand
        Command.CommandText = "update session_h set tp_no = @toTPN where tp_no = @fromTPN and event_id = " & pEventId.ToString & " and class_id = " & pClassID.ToString
        Command.Parameters.AddWithValue("@toTPN", pToTPN)
        Command.Parameters.AddWithValue("@fromTPN", pFromTPN)
        Command.ExecuteNonQuery()
        Command.Dispose()

        Command = _connection.CreateCommand
        Command.CommandText = "update result_best set tp_no = @toTPN where tp_no = @fromTPN and event_id = " & pEventId.ToString & " and class_id = " & pClassID.ToString
        Command.Parameters.AddWithValue("@toTPN", pToTPN)
        Command.Parameters.AddWithValue("@fromTPN", pFromTPN)
        Command.ExecuteNonQuery()
        Command.Dispose()

        TrCommit()

    End Sub


    ' Change Heat
    Public Sub ChangeHeat(ByVal pRaceIdent As CRaceIdentify, pTPN As String, pCarNo As Integer)

        ' Moves one driver to another heat and car number in the round-specific columns of
        ' m_entry, then rebuilds the car-number snapshot for the new heat. Only that heat's
        ' snapshot is rebuilt, so the heat the driver left keeps its m_car_no rows until
        ' WriteCarNo runs for it.
        TrStart()

        Dim sqlHeat As String = ""
        Dim sqlCarNo As String = ""

        Select Case pRaceIdent.RoundCD
            Case CDecoder.RoundCdType.rcCP
                sqlHeat = "cp_heat"
                sqlCarNo = "cp_car_no"
            Case CDecoder.RoundCdType.rcQF
                sqlHeat = "qf_heat"
                sqlCarNo = "qf_car_no"
            Case CDecoder.RoundCdType.rcFinal
                sqlHeat = "final_heat"
                sqlCarNo = "final_car_no"
        End Select

        Command = _connection.CreateCommand
        With pRaceIdent
            Command.CommandText = "update m_entry set " & sqlHeat & " = @heat, " & _
                sqlCarNo & "= " & pCarNo.ToString & _
                " where tp_no = @tpNo and event_id = " & .EventID.ToString & " and class_id = " & .ClassID.ToString
            Command.Parameters.AddWithValue("@heat", .HeatName)
            Command.Parameters.AddWithValue("@tpNo", pTPN)
        End With

        Command.ExecuteNonQuery()
        Command.Dispose()

        TrCommit()

        ' The commit above must come first because WriteCarNo opens its own transaction and reads
        ' m_entry. After the commit, it sees the new heat and car number.
        WriteCarNo(pRaceIdent)

    End Sub

    ' Check if TPN exist or not
    Public Function IsExistTPN(ByVal pTPN As String, ByVal pRaceIdent As CRaceIdentify) As Boolean

        Dim strSelectTPN As String
        ' Returns True when the tp_no has an entry anywhere in the event, whatever its class or
        ' heat.
        strSelectTPN = "select * from m_entry e where e.event_id =" & pRaceIdent.EventID.ToString & _
            " and  tp_no =@tpNo"


        ' Make DataTable
        Dim dtAdapter As SQLiteDataAdapter
        Dim dt As DataTable
        dt = New DataTable()

        IsExistTPN = False

        ' Select
        dtAdapter = New SQLiteDataAdapter(strSelectTPN, FormMain.con)
        dtAdapter.SelectCommand.Parameters.AddWithValue("@tpNo", pTPN)
        dt.Clear()
        dtAdapter.Fill(dt)
        dtAdapter.Dispose()

        ' if tpn with heat exist
        If dt.Rows.Count > 0 Then
            IsExistTPN = True
        End If

        dt.Dispose()

    End Function

    ' Summarize Best Time by driver
    Public Sub SummarizeResultBest(ByVal pEventID As Integer, ByVal pClassID As Integer, ByVal pRoundCD As Integer)

        ' For each entry of the class, in tp_no order, three helpers scan that driver's
        ' non-deleted headers for this round code, and one result_best row is written per driver.
        ' Old rows for this event, class and round code are deleted first, so reruns replace
        ' rather than add. Everything runs inside one transaction, and the helpers open none of
        ' their own.
        Dim dtAdapter As SQLiteDataAdapter
        Dim dt As DataTable
        dt = New DataTable()
        Dim sql As String
        Dim bestLap As Integer
        Dim roundNumAtBestLap As Integer
        Dim bestTime As Integer
        Dim roundNumAtBestTime As Integer
        Dim bestTimeLaps As Integer
        Dim bestContLap As Integer
        Dim roundNumAtBestContLap As Integer

        ' Update Database
        TrStart()

        ' Delete Result Best table for the Race
        DeleteResultBest(pEventID, pClassID, pRoundCD)

        ' Split By Driver
        sql = "select * from m_entry where event_id = " & pEventID.ToString & " and class_id = " & pClassID.ToString & " order by tp_no"
        dtAdapter = New SQLiteDataAdapter(sql, _connection)
        ' Every entry in the class is visited, including drivers with no sessions; those are
        ' dropped at the write step.
        dtAdapter.Fill(dt)
        For iRowCnt As Integer = 0 To dt.Rows.Count - 1
            Dim TPN As String
            TPN = CStr(dt.Rows(iRowCnt)("tp_no"))

            ' Read Best Lap Data
            GetBestLap(pEventID, pClassID, pRoundCD, TPN, bestLap, roundNumAtBestLap)

            ' Read ContBest Lap Data
            GetContBestLap(pEventID, pClassID, pRoundCD, TPN, bestContLap, roundNumAtBestContLap)

            ' Read Best Time Data
            GetBestTime(pEventID, pClassID, pRoundCD, TPN, bestTimeLaps, bestTime, roundNumAtBestTime)

            ' Write to result_best table
            If roundNumAtBestLap <> 0 Then
                ' A driver is skipped when GetBestLap reports round 0, the value it sets when no
                ' header was found. The shared locals carry no stale values between drivers,
                ' because each helper assigns all its outputs on both branches.
                WriteResultBest(pEventID, pClassID, pRoundCD, TPN, bestLap, roundNumAtBestLap, bestContLap, roundNumAtBestContLap, bestTime, bestTimeLaps, roundNumAtBestTime)
            End If

        Next

        ' Update Database
        TrCommit()

    End Sub

    ' Get Min Lap Time by Driver
    Private Sub GetBestLap(ByVal pEventID As Integer, ByVal pClassID As Integer, ByVal pRoundCD As Integer, ByVal pTPN As String, ByRef pBestLap As Integer, ByRef pRoundNum As Integer)

        Dim sql As String
        ' Sorting ascending puts the smallest best_lap first, together with its round number. With
        ' no header, the sentinel 999999 and round 0 are returned.
        sql = "select best_lap, round_num from session_h where delete_flg = 0 and event_id =" & pEventID.ToString & _
            " and class_id = " & pClassID.ToString & " and round_cd = " & pRoundCD.ToString & _
            " and tp_no =@tpNo order by best_lap"

        Dim dt As DataTable
        dt = New DataTable()

        ' Select
        Dim dtAdapter As SQLiteDataAdapter
        Dim blnExist As Boolean
        blnExist = False
        dtAdapter = New SQLiteDataAdapter(sql, _connection)
        dtAdapter.SelectCommand.Parameters.AddWithValue("@tpNo", pTPN)
        dt.Clear()
        dtAdapter.Fill(dt)
        dtAdapter.Dispose()

        If dt.Rows.Count > 0 Then
            pBestLap = CInt(dt.Rows(0)("best_lap"))
            pRoundNum = CInt(dt.Rows(0)("round_num"))
        Else
            pBestLap = 999999
            pRoundNum = 0
        End If

        dt.Dispose()

    End Sub


    ' Get ContBestLap by Driver
    Private Sub GetContBestLap(ByVal pEventID As Integer, ByVal pClassID As Integer, ByVal pRoundCD As Integer, ByVal pTPN As String, ByRef pContBestLap As Integer, ByRef pRoundNum As Integer)

        Dim sql As String
        ' Same search as GetBestLap but on cont_best_lap, with the same 999999 and round 0 when no
        ' header exists.
        sql = "select cont_best_lap, round_num from session_h where delete_flg = 0 and event_id =" & pEventID.ToString & _
            " and class_id = " & pClassID.ToString & " and round_cd = " & pRoundCD.ToString & _
            " and tp_no =@tpNo order by cont_best_lap"

        Dim dt As DataTable
        dt = New DataTable()

        ' Select
        Dim dtAdapter As SQLiteDataAdapter
        Dim blnExist As Boolean
        blnExist = False
        dtAdapter = New SQLiteDataAdapter(sql, _connection)
        dtAdapter.SelectCommand.Parameters.AddWithValue("@tpNo", pTPN)
        dt.Clear()
        dtAdapter.Fill(dt)
        dtAdapter.Dispose()

        If dt.Rows.Count > 0 Then
            pContBestLap = CInt(dt.Rows(0)("cont_best_lap"))
            pRoundNum = CInt(dt.Rows(0)("round_num"))
        Else
            pContBestLap = 999999
            pRoundNum = 0
        End If

        dt.Dispose()

    End Sub

    ' Get Best Time (by Driver)
    Private Sub GetBestTime(ByVal pEventID As Integer, ByVal pClassID As Integer, ByVal pRoundCD As Integer, ByVal pTPN As String, ByRef pBestTimeLaps As Integer, ByRef pBestTime As Integer, ByRef pRoundNum As Integer)

        Dim sql As String
        ' Adjustments are applied before ranking. time_adjust counts seconds, so it is multiplied
        ' by 1000 to match session_time in milliseconds, and lap_adjust is added to laps. ORDER BY
        ' uses these adjusted output columns, so most laps wins and the shorter time breaks ties:
        ' 20 laps in 299800 beats 20 laps in 300500, and 21 laps beats both.
        sql = "select (session_time + (time_adjust*1000)) session_time, (laps + lap_adjust) laps , round_num from session_h where delete_flg = 0 and event_id =" & pEventID.ToString & _
            " and class_id = " & pClassID.ToString & " and round_cd = " & pRoundCD.ToString & _
            " and tp_no =@tpNo order by laps desc, session_time"

        Dim dt As DataTable
        dt = New DataTable()

        ' Select
        Dim dtAdapter As SQLiteDataAdapter
        Dim blnExist As Boolean
        blnExist = False
        dtAdapter = New SQLiteDataAdapter(sql, _connection)
        dtAdapter.SelectCommand.Parameters.AddWithValue("@tpNo", pTPN)
        dt.Clear()
        dtAdapter.Fill(dt)
        dtAdapter.Dispose()

        If dt.Rows.Count > 0 Then
            pBestTime = CInt(dt.Rows(0)("session_time"))
            pBestTimeLaps = CInt(dt.Rows(0)("laps"))
            pRoundNum = CInt(dt.Rows(0)("round_num"))
        Else
            ' With no header, time, laps and round all come back as 0.
            pBestTime = 0
            pBestTimeLaps = 0
            pRoundNum = 0
        End If

        dt.Dispose()

    End Sub


    ' Write Result Best by Driver to table
    Private Sub WriteResultBest(ByVal pEventID As Integer, ByVal pClassID As Integer, ByVal pRoundCD As Integer, ByVal pTPN As String, ByVal pBestLap As Integer, ByVal pBestLapRoundNum As Integer, ByVal pContBestLap As Integer, ByVal pContBestLapRoundNum As Integer, ByVal pBestTime As Integer, ByVal pBestTimeLaps As Integer, ByVal pBestTimeRoundNum As Integer)

        Command = _connection.CreateCommand
        ' Values follow result_best's column order; only tp_no goes through a parameter.
        Command.CommandText = "insert into result_best values(" & pEventID.ToString & ", " & pClassID.ToString & ", " & _
            pRoundCD.ToString & ", @tpNo, " & pBestLap.ToString & "," & pBestLapRoundNum.ToString & ", " & _
            pContBestLap.ToString & ", " & pContBestLapRoundNum.ToString & ", " & pBestTime.ToString & ", " & _
            pBestTimeLaps.ToString & ", " & pBestTimeRoundNum.ToString & ")"
        Command.Parameters.AddWithValue("@tpNo", pTPN)

        Command.ExecuteNonQuery()
        Command.Dispose()

    End Sub


    ' Delete All Data from result_best(summarized data) table
    Private Sub DeleteResultBest(ByVal pEventID As Integer, ByVal pClassID As Integer, ByVal pRoundCD As Integer)

        ' Delete heat data based on Class and Round
        Command = _connection.CreateCommand
        ' Scoped to event, class and round code, exactly the set of rows SummarizeResultBest
        ' writes again.
        Command.CommandText = "delete from result_best where event_id =" & pEventID.ToString & _
            " and class_id = " & pClassID.ToString & " and round_cd =" & pRoundCD.ToString
        Command.ExecuteNonQuery()
        Command.Dispose()

    End Sub


    ' Add Driver
    Private Sub DriverListInsert(ByVal pEventId As Integer, ByVal pClassID As Integer, ByVal pTpNo As String, ByVal pDriverName As String, ByVal pDriverMemo As String, ByVal pTeamName As String)

        ' Get new Data Id
        Dim Id As Integer
        ' Entry ids come from the EntryId counter, so the very first entry gets 1, and the counter
        ' advances even if the insert below is rejected by the unique index.
        Id = GetSeq("EntryId")

        Command = _connection.CreateCommand
        ' New entries start with an empty mail address, order 999, heat 'Heat 99' and car number
        ' 99 for each of the three round kinds.
        Command.CommandText = "insert into m_entry(id, event_id, class_id, tp_no, driver_name, driver_memo, driver_team, mail_add, " & _
            "cp_order, cp_heat, cp_car_no, qf_order, qf_heat, qf_car_no, final_order, final_heat, final_car_no) " & _
            " values(" & Id.ToString & ", " & _
            pEventId.ToString & ", " & _
            pClassID.ToString & ", " & _
            "@tpNo, " & _
            "@driverName, " & _
            "@driverMemo, " & _
            "@teamName, '', 999, 'Heat 99', 99, 999, 'Heat 99', 99, 999, 'Heat 99', 99" & _
             " )"
        Command.Parameters.AddWithValue("@tpNo", pTpNo)
        Command.Parameters.AddWithValue("@driverName", pDriverName)
        Command.Parameters.AddWithValue("@driverMemo", pDriverMemo)
        Command.Parameters.AddWithValue("@teamName", pTeamName)
        Command.ExecuteNonQuery()
        Command.Dispose()

    End Sub


    ''' <summary>
    ''' Shaped as a MatchEvaluator for Regex.Replace: each match is returned with full-width
    ''' characters converted to half-width by StrConv with VbStrConv.Narrow, and locale 0 uses the
    ''' default.
    ''' </summary>
    Public Shared Function myReplacer(ByVal m As System.Text.RegularExpressions.Match) As String
        Return StrConv(m.Value, VbStrConv.Narrow, 0)
    End Function


End Class
