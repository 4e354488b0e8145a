' Reads and writes one entry in the m_tp table, keyed by the entry number tp_no, and bulk-loads
' entries from a tab-separated text file. getTPinfo fills the fields and sets noRecord, and
' saveTPInfo uses that flag to choose between insert and update, so a load must come before each
' save. Import runs that load, overwrite and save cycle once per line of the file. TrStart and
' TrCommit issue BEGIN and COMMIT on the caller's connection so that a batch such as an import can
' run as one transaction; the class offers no rollback.
Imports System.Data.SQLite
Imports Microsoft.VisualBasic.FileIO


Public Class TPInfo

  ' #############################################################################################################################
  ' 　　メンバー
  ' #############################################################################################################################
  Private _connection As New SQLiteConnection
  Private Command As SQLiteCommand
  Private DataReader As SQLiteDataReader

  Private _noRecord As Boolean
  Private _TPNum As String
  Private _ClassName As String
  Private _DriverName As String
  Private _DriverNameSub As String
  Private _TeamName As String
  Private _MailAddress As String
  Private _HideData As Integer

  ' #############################################################################################################################
  ' 　　コンストラクタ
  ' #############################################################################################################################
  Public Sub New(pConnection As SQLiteConnection)
    _connection = pConnection
  End Sub

  ' #############################################################################################################################
  ' 　　public 関数
  ' #############################################################################################################################

  ' 更新用トランザクションの開始
  Public Sub TrStart()
    Command = _connection.CreateCommand
    Command.CommandText = "BEGIN"
    Command.ExecuteNonQuery()
    Command.Dispose()
  End Sub

  ' 更新用トランサクションの終了
  Public Sub TrCommit()
    Command = _connection.CreateCommand
    Command.CommandText = "COMMIT"
    Command.ExecuteNonQuery()
    Command.Dispose()
  End Sub

  ' 指定されたエントリー番号のデータを読み込む
  Public Sub getTPinfo(pTPNum As String)
    _TPNum = pTPNum

    Command = _connection.CreateCommand
    Command.CommandText = "select * from m_tp where tp_no = @tp_no"
    ' A Nothing entry number is sent as an empty string, and every text parameter below is handled
    ' the same way.
    Command.Parameters.AddWithValue("@tp_no", If(_TPNum, ""))
    DataReader = Command.ExecuteReader
    DataReader.Read()
    If (DataReader.HasRows) Then
      ' データがあった場合
      _ClassName = DataReader("class").ToString
      _DriverName = DataReader("driver_name").ToString
      _DriverNameSub = DataReader("driver_name_sub").ToString
      _TeamName = DataReader("team").ToString
      _MailAddress = DataReader("mail_add").ToString
      _HideData = DataReader("data_hide")
      ' noRecord records whether the number exists, which decides between insert and update on the
      ' next save.
      noRecord = False
    Else
      '' データがなかった場合
      _ClassName = ""
      _DriverName = ""
      _DriverNameSub = ""
      _TeamName = ""
      _MailAddress = ""
      _HideData = 0
      ' All fields are blanked, so values from an earlier load never carry over into a new entry.
      noRecord = True
    End If
    DataReader.Close()
    Command.Dispose()
  End Sub

  ' メンバーのデータを保存する
  Public Sub saveTPInfo()
    If (noRecord) Then
      ' データがなかった場合はインサート
      Command = _connection.CreateCommand
      ' The insert is positional, so the values must follow the table's column order, with an
      ' empty text and a 0 filling the two columns this class does not manage.
      Command.CommandText = "insert into m_tp values(@tp_no, @driver_name, @driver_name_sub, @team, @class, @mail_add, '', 0, @data_hide )"
      Command.Parameters.AddWithValue("@tp_no", If(_TPNum, ""))
      Command.Parameters.AddWithValue("@driver_name", If(_DriverName, ""))
      Command.Parameters.AddWithValue("@driver_name_sub", If(_DriverNameSub, ""))
      Command.Parameters.AddWithValue("@team", If(_TeamName, ""))
      Command.Parameters.AddWithValue("@class", If(_ClassName, ""))
      Command.Parameters.AddWithValue("@mail_add", If(_MailAddress, ""))
      Command.Parameters.AddWithValue("@data_hide", _HideData)
      Command.ExecuteNonQuery()
      Command.Dispose()
    Else
      Command = _connection.CreateCommand
      Command.CommandText = "update m_tp set driver_name = @driver_name, driver_name_sub = @driver_name_sub, team = @team, class = @class, mail_add = @mail_add, data_hide = @data_hide where tp_no = @tp_no"
      Command.Parameters.AddWithValue("@driver_name", If(_DriverName, ""))
      Command.Parameters.AddWithValue("@driver_name_sub", If(_DriverNameSub, ""))
      Command.Parameters.AddWithValue("@team", If(_TeamName, ""))
      Command.Parameters.AddWithValue("@class", If(_ClassName, ""))
      Command.Parameters.AddWithValue("@mail_add", If(_MailAddress, ""))
      Command.Parameters.AddWithValue("@data_hide", _HideData)
      Command.Parameters.AddWithValue("@tp_no", If(_TPNum, ""))
      Command.ExecuteNonQuery()
      Command.Dispose()

    End If

  End Sub
  ''' <summary>
  ''' Returns True, or False when reading or parsing the file fails, and the log line then records
  ''' the time and the file name. A missing file throws to the caller, since the parser is created
  ''' outside the Try.
  ''' </summary>
  Public Function Import(pFileName As String)
    ' ファイルの読み込みは UTF-8
    Dim retVal As Boolean = True

    Using MyReader As New TextFieldParser( _
    pFileName, System.Text.Encoding.GetEncoding("UTF-8"))

      Try
        '読み込むファイルの項目がフィールドの時を指定
        MyReader.TextFieldType = FieldType.Delimited
        MyReader.SetDelimiters(vbTab)
        '項目が終わりでない間繰り返す
        While Not MyReader.EndOfData
          '1行読み込む
          Dim txt() As String = MyReader.ReadFields
          Try
            ' Loading first keeps the stored values of any optional field left blank in the file.
            ' HideData is never read from the file, so it keeps its stored value, or 0 for a new
            ' entry.
            getTPinfo(txt(0))
            ' Each line needs at least number, class and driver name; a shorter line throws on the
            ' field reads below and is skipped silently by the inner Catch, so one bad line does
            ' not stop the import.
            TPNum = txt(0)
            ClassName = txt(1)
            DriverName = txt(2)
            ' Fields 3 to 5 are optional (sub name, team and mail address), and empty values are
            ' ignored.
            If (txt.Count > 3) AndAlso (txt(3) <> "") Then
              DriverNameSub = txt(3)
            End If
            If (txt.Count > 4) AndAlso (txt(4) <> "") Then
              TeamName = txt(4)
            End If
            If (txt.Count > 5) AndAlso (txt(5) <> "") Then
              MailAddress = txt(5)
            End If
            ' Without an enclosing TrStart and TrCommit, each save runs as its own write.
            saveTPInfo()
          Catch ex As Exception

          End Try


        End While
      Catch ex As Exception
        ' Appends an ASCII line to Exception.log in the working directory.
        My.Computer.FileSystem.WriteAllText( _
        "Exception.log", Now.ToString + " Import " + pFileName + vbCrLf, True, System.Text.Encoding.ASCII)
        retVal = False
      End Try

    End Using
    Return retVal

  End Function

  ' #############################################################################################################################
  ' 　　public プロパティ
  ' #############################################################################################################################

  '  noRecord
  Public Property noRecord() As Boolean
    Get
      Return _noRecord
    End Get
    Set(value As Boolean)
      _noRecord = value
    End Set
  End Property

  '  TPNum
  Public Property TPNum() As String
    Get
      Return _TPNum
    End Get
    Set(value As String)
      _TPNum = value
    End Set
  End Property

  '  ClassName
  Public Property ClassName() As String
    Get
      Return _ClassName
    End Get
    Set(value As String)
      _ClassName = value
    End Set
  End Property

  '  DriverName
  Public Property DriverName() As String
    Get
      Return _DriverName
    End Get
    Set(value As String)
      _DriverName = value
    End Set
  End Property

  '  DriverNameSub
  Public Property DriverNameSub() As String
    Get
      Return _DriverNameSub
    End Get
    Set(value As String)
      _DriverNameSub = value
    End Set
  End Property

  '  TeamName
  Public Property TeamName() As String
    Get
      Return _TeamName
    End Get
    Set(value As String)
      _TeamName = value
    End Set
  End Property

  '  MailAddress
  Public Property MailAddress() As String
    Get
      Return _MailAddress
    End Get
    Set(value As String)
      _MailAddress = value
    End Set
  End Property

  '  HideData
  Public Property HideData() As Integer
    Get
      Return _HideData
    End Get
    Set(value As Integer)
      _HideData = value
    End Set
  End Property


End Class
