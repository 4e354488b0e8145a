' Accumulates integer noise readings into a running count, minimum, maximum, sum, last value and
' average. Every 120 readings it writes one summary row to the noise_data table of the
' password-protected SQLite file noise.db, then starts a new batch. OpenDB must have opened the
' connection before the 120th SetData call, because the save path writes through it without
' opening it. CheckDB, BackupNoiseData and DeleteAllNoiseData work on the file through the
' relative path noise.db, so the working directory decides which file is used.
Imports System.Data.SQLite
Public Class CNoiseData
  Private _DataCont As Integer
  Private _DataMax As Integer
  Private _DataMin As Integer
  Private _DataSum As Integer
  Private _DataLast As Integer
  Private _DataAve As Integer
  ''' <summary>
  ''' Created empty and given its connection string only in OpenDB; the Connection property hands
  ''' this same object to other code.
  ''' </summary>
  Private _connection As New SQLiteConnection
  Private Command As SQLiteCommand

  Public Property DataCont As Integer
    Get
      Return _DataCont
    End Get
    Set(value As Integer)
      _DataCont = value
    End Set
  End Property

  Public Property DataMax As Integer
    Get
      Return _DataMax
    End Get
    Set(value As Integer)
      _DataMax = value
    End Set
  End Property

  Public Property DataMin As Integer
    Get
      Return _DataMin
    End Get
    Set(value As Integer)
      _DataMin = value
    End Set
  End Property

  Public Property DataSum As Integer
    Get
      Return _DataSum
    End Get
    Set(value As Integer)
      _DataSum = value
    End Set
  End Property

  Public Property DataLast As Integer
    Get
      Return _DataLast
    End Get
    Set(value As Integer)
      _DataLast = value
    End Set
  End Property


  Public Property DataAve As Integer
    Get
      Return _DataAve
    End Get
    Set(value As Integer)
      _DataAve = value
    End Set
  End Property

  Public Sub New()
    Clear()
  End Sub

  Public ReadOnly Property Connection() As SQLiteConnection
    Get
      Return _connection
    End Get
  End Property

  Public Sub Dispose()
    _connection.Dispose()

  End Sub

  Public Sub Save()
    WriteData()
  End Sub

  ''' <summary>
  ''' A missing file is created with New=True and given the noise_data table, while an existing file
  ''' is opened as it is, so its table is assumed to exist.
  ''' </summary>
  Public Sub OpenDB()
    If (System.IO.File.Exists("noise.db")) Then
      _connection.ConnectionString = "Version=3;Data Source=noise.db;New=False;Compress=True;Pooling=True"
      _connection.SetPassword("<db-password>")
      _connection.Open()
    Else
      _connection.ConnectionString = "Version=3;Data Source=noise.db;New=True;Compress=True;Pooling=True"
      _connection.SetPassword("<db-password>")
      _connection.Open()
      CreateTables()
    End If

  End Sub

  Public Sub CloseDB()
    _connection.Close()

  End Sub

  Public Sub CheckDB()
    OpenDB()
    CloseDB()
  End Sub

  Private Sub CreateTables()

    Command = _connection.CreateCommand
    Command.CommandText = "create table noise_data(log_time text, ave integer, min integer, max integer, cnt integer)"
    Command.ExecuteNonQuery()
    Command.Dispose()

  End Sub

  Private Sub WriteData()
    Dim DT As DateTime = Now
    Dim Str As String = DT.ToString("yyyy-MM-dd HH:mm:ss")
    Command = _connection.CreateCommand
    ' Values follow the column order of CreateTables: time text, average, minimum, maximum, count.
    Command.CommandText = "insert into noise_data values('" + Str + "', " + DataAve.ToString + "," + DataMin.ToString + "," + DataMax.ToString + "," + DataCont.ToString + ")"
    Command.ExecuteNonQuery()
    Command.Dispose()

  End Sub

    ''' <summary>
    ''' DataLast is not reset, so it still shows the newest reading after a batch is saved.
    ''' </summary>
    Public Sub Clear()
        DataCont = 0
        DataMax = 0
        DataMin = 0
        DataSum = 0
        DataAve = 0
    End Sub

    Public Sub SetData(ByRef pValue As Integer)
        ' The first reading of a batch seeds minimum and maximum, so the zeros left by Clear never
        ' count as readings.
        If (DataCont = 0) Then
            DataMax = pValue
            DataMin = pValue
        End If
        DataCont += 1
        DataSum = DataSum + pValue
        DataLast = pValue
        If (pValue > DataMax) Then
            DataMax = pValue
        End If
        If (pValue < DataMin) Then
            DataMin = pValue
        End If
        ' The division yields a Double that is rounded to the nearest even integer on assignment:
        ' a sum of 5 over 2 readings gives 2, and a sum of 7 over 2 gives 4.
        DataAve = DataSum / DataCont
        If (DataCont >= 120) Then
            Save()
            Clear()
        End If

    End Sub

    Public Sub BackupNoiseData()
        If (System.IO.File.Exists("noise.db")) Then
            ' File.Copy does not overwrite, so a second backup within the same second throws.
            System.IO.File.Copy("noise.db", "noise" + DateTime.Now.ToString("yyyy-MM-dd-HH-mm-ss") + ".db")
        End If
    End Sub

    Public Sub DeleteAllNoiseData()
        OpenDB()
        Try
            Command = _connection.CreateCommand
            Command.CommandText = "delete from noise_data"
            Command.ExecuteNonQuery()
            Command.Dispose()

            Command = _connection.CreateCommand
            ' VACUUM rebuilds the file so the space freed by the delete is released; the Finally
            ' closes the connection even if either step fails.
            Command.CommandText = "VACUUM"
            Command.ExecuteNonQuery()
            Command.Dispose()
        Finally
            CloseDB()
        End Try
    End Sub
End Class
