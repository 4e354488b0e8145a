' Edits the lap rows of one session in session_d through a connection the caller supplies and
' keeps open, since the class never opens or closes it. getLapData loads one row into the fields,
' and DeleteLap or UnDeleteLap then flag or unflag that same session and lap, so the row must be
' loaded (or sessionID and lap set) first. Each flag change recomputes the matching session_h row:
' lap count, best lap and where it fell, session time, average lap, and the best three-lap average
' with its position. Flagging keeps the row, so undoing a delete only clears error_flg.
Imports System.Data.SQLite
Public Class CSessionEdit
  ' セッションに含まれるラップデータを編集するためのクラス
  ' ラップタイムの削除（アンドゥ可能）
  ' 時間削除（1周分単位）
  ' 周回の追加または削除

  ' #############################################################################################################################
  ' 　　メンバー
  ' #############################################################################################################################
  Private Connection As SQLiteConnection
  Private Command As SQLiteCommand
  Private DataReader As SQLiteDataReader
  Private _sessionID As Integer
  Private _lap As Integer
  Private _lapTime As Double
  Private _errFlg As Integer

  ' #############################################################################################################################
  ' 　　Public プロパティ
  ' #############################################################################################################################

  ' シーッションID
  Public Property sessionID() As Integer
    Get
      Return _sessionID
    End Get
    Set(value As Integer)
      _sessionID = value
    End Set
  End Property

  ' ラップ数
  Public Property lap() As Integer
    Get
      Return _lap
    End Get
    Set(value As Integer)
      _lap = value
    End Set
  End Property

  ' ラップタイム
  Public Property lapTime() As Double
    Get
      Return _lapTime
    End Get
    Set(value As Double)
      _lapTime = value
    End Set
  End Property

  ' エラーフラグ
  Public Property errFlg() As Integer
    Get
      Return _errFlg
    End Get
    Set(value As Integer)
      _errFlg = value
    End Set
  End Property

  ' #############################################################################################################################
  ' 　　Public 関数
  ' #############################################################################################################################

  Public Sub New(pConnection As SQLiteConnection)
    ''' <summary>
    '''   コンストラクタ
    ''' </summary>
    ''' <param name="pConnection">DB接続のコネクション</param>
    Connection = pConnection
  End Sub

  Public Sub getLapData(ByVal pSessionID As Integer, ByVal pLap As Integer)
    ''' <summary>
    '''   DB から指定されたセッションID、ラップ数のデータを読み込む
    ''' </summary>
    ''' <param name="pSessionID"></param>
    ''' <param name="pLap"></param>
    Command = Connection.CreateCommand
    Command.CommandText = "select * from session_d where session_id = " + pSessionID.ToString + " and lap =" + pLap.ToString
    DataReader = Command.ExecuteReader
    DataReader.Read()
    ' When no row matches, every field is zeroed, so a later DeleteLap would target session 0, lap
    ' 0.
    If (DataReader.HasRows) Then
      '     データがあった場合
      _sessionID = DataReader("session_id")
      _lap = DataReader("lap")
      ' lapTime is the stored lap_time divided by 1000, so 65432 becomes 65.432.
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
    Command = Connection.CreateCommand
    Command.CommandText = "update session_d set error_flg = 1 where session_id =" + _sessionID.ToString + " and lap = " + _lap.ToString
    Command.ExecuteNonQuery()
    Command.Dispose()
    ' The header is rebuilt from all rows after the flag changes, so it reflects the new state
    ' instead of adjusting stored totals.
    UpdateSession_h()

  End Sub

  Public Sub UnDeleteLap()

    Command = Connection.CreateCommand
    Command.CommandText = "update session_d set error_flg = 0 where session_id =" + _sessionID.ToString + " and lap = " + _lap.ToString
    Command.ExecuteNonQuery()
    Command.Dispose()

    UpdateSession_h()
  End Sub

  Private Sub UpdateSession_h()
    ''' <summary>
    '''   セッションヘッダーテーブルレコードの更新
    ''' </summary>
    '''
    Dim ContBest As Integer
    Dim ContBestAt As Integer
    ' The three-lap figure is computed before the reader below is opened, and it uses every row of
    ' the session, flagged ones included.
    GetCont3(sessionID, ContBest, ContBestAt)

    Command = Connection.CreateCommand
    ' Laps is the unflagged row count minus one, so 11 rows give 10 laps; with every row flagged,
    ' laps and session time are 0. A lap_time of 0 is ignored for the best lap. This aggregate
    ' always returns exactly one row.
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

      ' With no unflagged lap of nonzero time, 999999 stands in for both best and average lap, and
      ' the best lap position is 0.
      If IsDBNull(DataReader("best_lap")) Then
        BestLap = 999999
        BestLapAt = 0
        AvgLap = 999999
      Else
        BestLap = DataReader("best_lap")
        DataReader.Close()
        Command = Connection.CreateCommand
        ' If several unflagged laps share the best time, the lap number comes from whichever
        ' matching row SQLite returns first.
        Command.CommandText = "select lap from session_d where error_flg=0 and session_id = " + _sessionID.ToString + " and lap_time = " + BestLap.ToString
        DataReader = Command.ExecuteReader
        DataReader.Read()
        Command.Dispose()
        BestLapAt = DataReader("lap")
        ' The average is the session time over the lap count, truncated: 600000 over 10 laps gives
        ' 60000.
        AvgLap = Math.Truncate(SessionTime / Laps)
      End If
      DataReader.Close()

      Command = Connection.CreateCommand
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
    ''' <summary>
    '''   コンスタント３を求める
    ''' </summary>
    ''' <param name="pSessionID">対象のセッションID</param>
    ''' <param name="pCont3">[OUT]コンスタント3のタイム</param>
    ''' <param name="pCont3At">[OUT]延タイムの最終ラップの番号(１～)</param>
    Dim DB As SQLiteDataAdapter
    Dim DTResult As New DataTable
    Dim SQL As String

    Dim Time1 As Integer
    Dim Time2 As Integer
    Dim Time3 As Integer

    SQL = "select * from session_d where session_id = " + pSessionID.ToString + " order by lap"
    DB = New SQLiteDataAdapter(SQL, Connection)
    DB.Fill(DTResult)

    Time1 = 999999
    Time2 = 999999
    Time3 = 999999
    pCont3 = 999999
    pCont3At = 0

    ' Row index 0 is skipped, so the first row in lap order never enters a window; each later row
    ' shifts its lap time into a three-slot window.
    For i As Integer = 1 To DTResult.Rows.Count - 1
      Dim dr As DataRow = DTResult.Rows(i)

      Time3 = Time2
      Time2 = Time1
      Time1 = dr("lap_time")

      ' Any window that holds a flagged lap therefore loses to a window of clean laps.
      If dr("error_flg") = 1 Then
        ' エラーラップは走行時間に999999秒を追加する
        Time1 += 999999
      End If

      ' Slots start at 999999, so the first rows already compete: with 60000 in every row, index 1
      ' gives 686666 at position -1, index 2 gives 373333 at 0, and index 3 gives 60000 at 1. The
      ' stored position is i - 2, the row index of the window's oldest lap, and only a strictly
      ' lower average replaces it, so ties keep the earlier window. With fewer than two rows the
      ' outputs stay 999999 and 0.
      If pCont3 > Math.Truncate((Time1 + Time2 + Time3) / 3) Then
        pCont3 = Math.Truncate((Time1 + Time2 + Time3) / 3)
        pCont3At = i - 2
      End If

      dr = Nothing
    Next
    DTResult.Dispose()

    DB.Dispose()

  End Sub

  Public Sub AddLaps(ByVal pAddLap As Integer)

  End Sub

  Public Sub AddTime(ByVal pTime As Integer)

  End Sub

End Class
