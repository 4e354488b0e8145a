' Loads one lap row of a session from session_d, flags or unflags it as an error, and after each
' change rebuilds that session's session_h summary. It works through a connection passed in by the
' caller and left open. DeleteLap and UnDeleteLap act on the sessionID and lap held in the fields,
' so getLapData, or setting those properties, has to come first. The summary combines SQL
' aggregates over unflagged rows with a three-lap rolling average computed in code over all rows.
Imports System.Data.SQLite

Public Class LapEdit

  ''' <summary>
  ''' The instance made here is replaced by the one passed to the constructor.
  ''' </summary>
  Private _connection As New SQLiteConnection
  Private Command As SQLiteCommand
  Private DataReader As SQLiteDataReader
  Private _sessionID As Integer
  Private _lap As Integer
  Private _lapTime As Double
  Private _errFlg As Integer
  Public Property sessionID() As Integer
    Get
      Return _sessionID
    End Get
    Set(value As Integer)
      _sessionID = value
    End Set
  End Property

  Public Property lap() As Integer
    Get
      Return _lap
    End Get
    Set(value As Integer)
      _lap = value
    End Set
  End Property

  Public Property lapTime() As Double
    Get
      Return _lapTime
    End Get
    Set(value As Double)
      _lapTime = value
    End Set
  End Property

  Public Property errFlg() As Integer
    Get
      Return _errFlg
    End Get
    Set(value As Integer)
      _errFlg = value
    End Set
  End Property

  Public Sub New(pConnection As SQLiteConnection)
    _connection = pConnection
  End Sub

  Public Sub getLapData(ByVal pSessionID As Integer, ByVal pLap As Integer)
    Command = _connection.CreateCommand
    Command.CommandText = "select * from session_d where session_id = " + pSessionID.ToString + " and lap =" + pLap.ToString
    DataReader = Command.ExecuteReader
    DataReader.Read()
    If (DataReader.HasRows) Then
      '     データがあった場合
      _sessionID = DataReader("session_id")
      _lap = DataReader("lap")
      ' The stored lap_time is divided by 1000 for lapTime, so 72150 becomes 72.15.
      _lapTime = DataReader("lap_time") / 1000
      _errFlg = DataReader("error_flg")
    Else
      '     データがなかった場合
      _sessionID = 0
      _lap = 0
      _lapTime = 0
      _errFlg = 0
    End If
    DataReader.Close()
    Command.Dispose()

  End Sub

  Public Sub DeleteLap()

    '   削除する
    Command = _connection.CreateCommand
    Command.CommandText = "update session_d set error_flg = 1 where session_id =" + _sessionID.ToString + " and lap = " + _lap.ToString
    Command.ExecuteNonQuery()
    Command.Dispose()
    UpdateSession_h()

  End Sub

  Public Sub UnDeleteLap()

    Command = _connection.CreateCommand
    Command.CommandText = "update session_d set error_flg = 0 where session_id =" + _sessionID.ToString + " and lap = " + _lap.ToString
    Command.ExecuteNonQuery()
    Command.Dispose()

    UpdateSession_h()
  End Sub

  Private Sub UpdateSession_h()
    Dim ContBest As Integer
    Dim ContBestAt As Integer
    ' The rolling average is taken from all rows, flagged ones included, before the aggregate
    ' reader is opened.
    GetCont3(sessionID, ContBest, ContBestAt)

    Command = _connection.CreateCommand
    ' Laps is unflagged rows minus one, so 11 rows give 10; with every row flagged, laps and
    ' session time are 0. Zero lap times are ignored for the best lap. The aggregate always
    ' returns one row.
    Command.CommandText = "select max(count(*) - 1, 0) laps, min(case when lap_time = 0 then null else lap_time end) best_lap, ifnull(max(session_time), 0) as session_time from session_d where error_flg=0 and session_id = " + _sessionID.ToString
    DataReader = Command.ExecuteReader
    DataReader.Read()
    Command.Dispose()

    If (DataReader.HasRows) Then
      Dim Laps As Integer
      Dim SessionTime As Integer = DataReader("session_time")
      Laps = DataReader("laps")
      Dim BestLap As Integer
      Dim BestLapAt As Integer
      Dim AvgLap As Integer

      ' With no usable best lap, 999999 is stored as both best and average, with position 0.
      If IsDBNull(DataReader("best_lap")) Then
        BestLap = 999999
        BestLapAt = 0
        AvgLap = 999999
      Else
        BestLap = DataReader("best_lap")
        DataReader.Close()
        Command = _connection.CreateCommand
        Command.CommandText = "select lap from session_d where error_flg=0 and session_id = " + _sessionID.ToString + " and lap_time = " + BestLap.ToString
        DataReader = Command.ExecuteReader
        DataReader.Read()
        Command.Dispose()
        BestLapAt = DataReader("lap")
        ' The average is truncated: a session time of 450000 over 6 laps gives 75000.
        AvgLap = Math.Truncate(SessionTime / Laps)
      End If
      DataReader.Close()

      Command = _connection.CreateCommand
      Command.CommandText = "update session_h set laps = " + Laps.ToString _
        + ", best_lap = " + BestLap.ToString _
        + ", best_lap_at = " + BestLapAt.ToString _
        + ", session_time = " + SessionTime.ToString _
        + ", ave_lap = " + AvgLap.ToString _
        + ", cont_best_lap = " + ContBest.ToString _
        + ", cont_best_lap_at = " + ContBestAt.ToString _
        + " where session_id =" + _sessionID.ToString
      Command.ExecuteNonQuery()
      Command.Dispose()

    End If

  End Sub

  Private Sub GetCont3(pSessionID As Integer, ByRef pCont3 As Integer, ByRef pCont3At As Integer)
    Dim DB As SQLiteDataAdapter
    Dim DTResult As New DataTable
    Dim SQL As String

    Dim Time1 As Integer
    Dim Time2 As Integer
    Dim Time3 As Integer

    SQL = "select * from session_d where session_id = " + pSessionID.ToString + " order by lap"
    DB = New SQLiteDataAdapter(SQL, _connection)
    DB.Fill(DTResult)

    Time1 = 999999
    Time2 = 999999
    Time3 = 999999
    pCont3 = 999999
    pCont3At = 0

    ' The loop starts at row 1, so the session's first row by lap never counts; each step shifts
    ' the latest lap time into a three-slot window.
    For i As Integer = 1 To DTResult.Rows.Count - 1
      Dim dr As DataRow = DTResult.Rows(i)

      Time3 = Time2
      Time2 = Time1
      Time1 = dr("lap_time")

      ' A flagged lap carries an extra 999999, which keeps every window containing it out of the
      ' minimum.
      If dr("error_flg") = 1 Then
        ' エラーラップは走行時間に999999秒を追加する
        Time1 += 999999
      End If

      ' Only a strictly smaller average wins, so ties keep the earliest window. The position is i
      ' - 2, the row index of the window's oldest lap, and it can be -1 because the empty slots
      ' start at 999999 and a single fast lap can already beat the initial 999999.
      If pCont3 > Math.Truncate((Time1 + Time2 + Time3) / 3) Then
        pCont3 = Math.Truncate((Time1 + Time2 + Time3) / 3)
        pCont3At = i - 2
      End If

      dr = Nothing
    Next
    DTResult.Dispose()

    DB.Dispose()

  End Sub

End Class
