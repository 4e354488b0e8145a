' Represents one m_entry row, a driver's entry in an event class, and moves it to and from SQLite.
' Load reads a row by id, Write inserts a row with a new id, and Update and Delete act on the row
' with the current ID. Write takes its id from the sys_id_seq counter, and it, Update and Delete
' wrap their work in raw BEGIN/COMMIT statements. DriverListImport replaces a class's entries from
' a tab-separated file by setting this instance's fields row by row and calling Write. The two
' Sugest overloads look up earlier entries by transponder number or by name prefixes, to prefill
' or to offer driver details.
Imports System.Data.SQLite
Imports Microsoft.VisualBasic.FileIO
Imports System.Text
Imports System.Text.RegularExpressions

Public Class CRaceDriver

    Public ID As Integer = 0
    Public EventID As Integer = 0
    Public ClassID As Integer = 0
    ''' <summary>
    ''' These placeholder values remain whenever Load does not find exactly one row, and Write and
    ''' Update store whatever the fields hold.
    ''' </summary>
    Public TpNo As String = "0000000"
    Public DriverName As String = "Driver Name"
    Public DriverSub As String = "Driver Sub"
    Public DriverTeam As String = "Team Name"

    ''' <summary>
    ''' 999 for an order and 99 for a car number stand for an unset round, and Load keeps them when
    ''' the column is NULL.
    ''' </summary>
    Public CPOrder As Integer = 999
    Public CPHeat As String = "Heat 99"
    Public CPCarNo As Integer = 99
    Public QFOrder As Integer = 999
    Public QFHeat As String = "Heat 99"
    Public QFCarNo As Integer = 99
    Public FinalOrder As Integer = 999
    Public FinalHeat As String = "Heat 99"
    Public FinalCarNo As Integer = 99

    ''' <summary>
    ''' Fills the fields from m_entry by id; the id is an Integer, so it is written straight into
    ''' the query text.
    ''' </summary>
    Public Sub Load(ByVal pConnection As SQLiteConnection, ByVal pID As Integer)

        Dim _sql As String = "select * from m_entry where id = " & pID.ToString
        Dim _dataTable As New DataTable
        Dim dat As New SQLiteDataAdapter(_sql, pConnection)
        _dataTable.Rows.Clear()
        dat.Fill(_dataTable)
        dat.Dispose()

        ' Any row count other than one leaves every field as it was, ID included.
        If _dataTable.Rows.Count = 1 Then
            With _dataTable.Rows(0)
                ID = pID
                EventID = .Item("event_id")
                ClassID = .Item("class_id")
                TpNo = .Item("tp_no").ToString
                DriverName = .Item("driver_name").ToString
                DriverSub = .Item("driver_memo").ToString
                DriverTeam = .Item("driver_team").ToString

                ' Order and car-number columns may be NULL, and then the current value (999 or 99
                ' on a new object) is kept instead of converting DBNull.
                If IsDBNull(.Item("cp_order")) = False Then CPOrder = .Item("cp_order")
                ' A NULL heat becomes an empty string, not the 'Heat 99' default.
                CPHeat = .Item("cp_heat").ToString
                If IsDBNull(.Item("cp_car_no")) = False Then CPCarNo = .Item("cp_car_no")

                If IsDBNull(.Item("qf_order")) = False Then QFOrder = .Item("qf_order")
                QFHeat = .Item("qf_heat").ToString
                If IsDBNull(.Item("qf_car_no")) = False Then QFCarNo = .Item("qf_car_no")

                If IsDBNull(.Item("final_order")) = False Then FinalOrder = .Item("final_order")
                FinalHeat = .Item("final_heat").ToString
                If IsDBNull(.Item("final_car_no")) = False Then FinalCarNo = .Item("final_car_no")
            End With
        End If

        _dataTable.Dispose()

    End Sub

    ''' <summary>
    ''' Inserts this entry as a new row. ID is overwritten with the next sequence value, so calling
    ''' Write twice creates two rows.
    ''' </summary>
    Public Sub Write(ByVal pConnection As SQLiteConnection)

        TrStart(pConnection)
        ' The counter is bumped after BEGIN, so it is committed together with the insert that uses
        ' it.
        Me.ID = GetNewDriverId(pConnection)

        ' An empty TpNo is replaced by E plus the last six digits of the zero-padded ID: ID 123
        ' gives '0000123' and then 'E000123', and ID 12345678 gives 'E345678'.
        If Me.TpNo = "" Then
            Dim _tpStr As String = Me.ID.ToString("0000000")
            Me.TpNo = "E" & _tpStr.Substring(_tpStr.Length - 6)
        End If

        Dim cmd As SQLiteCommand = pConnection.CreateCommand()
        cmd.CommandText = "insert into m_entry(id, event_id, class_id, tp_no, driver_name, driver_memo, driver_team, mail_add, cp_order, cp_heat, cp_car_no, qf_order, qf_heat, qf_car_no, final_order, final_heat, final_car_no) " _
                          & " values(" & Me.ID.ToString & ", " & Me.EventID.ToString & ", " & Me.ClassID.ToString & ", " _
                          & "@tp_no, " _
                          & "@driver_name, " _
                          & "@driver_memo, " _
                          & "@driver_team, '', " _
                          & "" & Me.CPOrder.ToString & ", @cp_heat, " & Me.CPCarNo.ToString & ", " _
                          & "" & Me.QFOrder.ToString & ", @qf_heat, " & Me.QFCarNo.ToString & ", " _
                          & "" & Me.FinalOrder.ToString & ", @final_heat, " & Me.FinalCarNo.ToString & ")"
        cmd.Parameters.AddWithValue("@tp_no", Me.TpNo)
        cmd.Parameters.AddWithValue("@driver_name", Me.DriverName)
        cmd.Parameters.AddWithValue("@driver_memo", Me.DriverSub)
        cmd.Parameters.AddWithValue("@driver_team", Me.DriverTeam)
        cmd.Parameters.AddWithValue("@cp_heat", Me.CPHeat)
        cmd.Parameters.AddWithValue("@qf_heat", Me.QFHeat)
        cmd.Parameters.AddWithValue("@final_heat", Me.FinalHeat)

        Try
            cmd.ExecuteNonQuery()
            TrCommit(pConnection)
        Catch ex As SQLiteException
            ' if duplicate tp_no is occured ...
            Dim _newTpNo As String
            ' Any SQLiteException from the first insert leads here, and the insert is retried with
            ' the number an empty TpNo would get, 'E000057' for ID 57.
            Dim _tpStr As String = Me.ID.ToString("0000000")
            _newTpNo = "E" & _tpStr.Substring(_tpStr.Length - 6)

            cmd.CommandText = "insert into m_entry(id, event_id, class_id, tp_no, driver_name, driver_memo, driver_team, mail_add, cp_order, cp_heat, cp_car_no, qf_order, qf_heat, qf_car_no, final_order, final_heat, final_car_no) " _
                              & " values(" & Me.ID.ToString & ", " & Me.EventID.ToString & ", " & Me.ClassID.ToString & ", " _
                              & "@tp_no, " _
                              & "@driver_name, " _
                              & "@driver_memo, " _
                              & "@driver_team, '', " _
                              & "" & Me.CPOrder.ToString & ", @cp_heat, " & Me.CPCarNo.ToString & ", " _
                              & "" & Me.QFOrder.ToString & ", @qf_heat, " & Me.QFCarNo.ToString & ", " _
                              & "" & Me.FinalOrder.ToString & ", @final_heat, " & Me.FinalCarNo.ToString & ")"
            ' Only the @tp_no value changes; the other parameters stay bound, and Me.TpNo keeps
            ' the rejected value.
            cmd.Parameters("@tp_no").Value = _newTpNo

            cmd.ExecuteNonQuery()
            TrCommit(pConnection)
        Catch ex As Exception
        Finally
            cmd.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when no m_entry row in this EventID and ClassID already uses TpNo; the same
    ''' number in another class or event does not count.
    ''' </summary>
    Public Function ChkTpNumUnused(ByVal pConnection As SQLiteConnection) As Boolean

        Dim _sql As String = "select * from m_entry where event_id = " & Me.EventID.ToString _
                             & " and class_id = " & Me.ClassID.ToString _
                             & " and tp_no = @tp_no"
        Dim _dataTable As New DataTable
        Dim dat As New SQLiteDataAdapter(_sql, pConnection)
        dat.SelectCommand.Parameters.AddWithValue("@tp_no", Me.TpNo)
        _dataTable.Rows.Clear()
        dat.Fill(_dataTable)
        dat.Dispose()

        ChkTpNumUnused = False
        If _dataTable.Rows.Count = 0 Then
            ChkTpNumUnused = True
        End If

    End Function

    ''' <summary>
    ''' Rewrites every column of the row whose id equals ID from the current fields, always setting
    ''' mail_add to ''. An ID with no row matches nothing and changes nothing.
    ''' </summary>
    Public Sub Update(ByVal pConnection As SQLiteConnection)

        TrStart(pConnection)
        Dim cmd As SQLiteCommand = pConnection.CreateCommand()
        cmd.CommandText = "update m_entry set event_id = " & Me.EventID.ToString _
                          & ", class_id = " & Me.ClassID.ToString _
                          & ", tp_no = @tp_no" _
                          & ", driver_name = @driver_name" _
                          & ", driver_memo = @driver_memo" _
                          & ", driver_team = @driver_team" _
                          & ", mail_add = ''" _
                          & ", cp_order = " & Me.CPOrder.ToString _
                          & ", cp_heat = @cp_heat" _
                          & ", cp_car_no = '" & Me.CPCarNo.ToString & "'" _
                          & ", qf_order = " & Me.QFOrder.ToString _
                          & ", qf_heat = @qf_heat" _
                          & ", qf_car_no = '" & Me.QFCarNo.ToString & "'" _
                          & ", final_order = " & Me.FinalOrder.ToString _
                          & ", final_heat = @final_heat" _
                          & ", final_car_no = " & Me.FinalCarNo.ToString _
                          & " where id = " & Me.ID.ToString
        cmd.Parameters.AddWithValue("@tp_no", Me.TpNo)
        cmd.Parameters.AddWithValue("@driver_name", Me.DriverName)
        cmd.Parameters.AddWithValue("@driver_memo", Me.DriverSub)
        cmd.Parameters.AddWithValue("@driver_team", Me.DriverTeam)
        cmd.Parameters.AddWithValue("@cp_heat", Me.CPHeat)
        cmd.Parameters.AddWithValue("@qf_heat", Me.QFHeat)
        cmd.Parameters.AddWithValue("@final_heat", Me.FinalHeat)
        cmd.ExecuteNonQuery()
        cmd.Dispose()
        TrCommit(pConnection)

    End Sub

    ''' <summary>
    ''' Removes only the row with the current ID; other rows with the same transponder remain.
    ''' </summary>
    Public Sub Delete(ByVal pConnection As SQLiteConnection)

        TrStart(pConnection)
        Dim cmd As SQLiteCommand = pConnection.CreateCommand()
        cmd.CommandText = "delete from m_entry where id = " & Me.ID.ToString
        cmd.ExecuteNonQuery()
        cmd.Dispose()
        TrCommit(pConnection)

    End Sub

    ''' <summary>
    ''' Returns the next EntryId from sys_id_seq by adding one and then reading the result, so a
    ''' stored 41 becomes 42 and 42 is returned.
    ''' </summary>
    Private Function GetNewDriverId(ByVal pConnection As SQLiteConnection) As Integer

        GetNewDriverId = 0
        Dim _idName As String = "EntryId"

        ' increment -------------------------------

        Dim cmd As SQLiteCommand
        cmd = pConnection.CreateCommand()
        ' Incrementing before reading means the read sees this call's value; when the EntryId row
        ' is absent, the update touches nothing.
        cmd.CommandText = "update sys_id_seq set value = value+1 where id_name = '" & _idName & "'"
        cmd.ExecuteNonQuery()
        cmd.Dispose()

        ' read ---------------------------------
        cmd = pConnection.CreateCommand()
        cmd.CommandText = "select * from sys_id_seq where id_name = '" & _idName & "'"
        Dim rdr As SQLiteDataReader = cmd.ExecuteReader()
        rdr.Read()
        ' No row means the counter does not exist yet, so it is seeded with 1 and 1 is used as the
        ' id.
        If rdr.HasRows Then
            GetNewDriverId = rdr("value").ToString
        Else
            ' if not id, insert it
            cmd = pConnection.CreateCommand()
            cmd.CommandText = "insert into sys_id_seq values('" & _idName & "', 1)"
            cmd.ExecuteNonQuery()
            cmd.Dispose()
            GetNewDriverId = 1
        End If

        rdr.Close()
        cmd.Dispose()
    End Function

    ''' <summary>
    ''' Opens a transaction with a raw BEGIN. Any error, such as SQLite refusing BEGIN while a
    ''' transaction is already open, is discarded, so the statements that follow run in whatever
    ''' transaction exists.
    ''' </summary>
    Private Sub TrStart(ByVal pConnection As SQLiteConnection)
        Try
            Dim cmd As SQLiteCommand = pConnection.CreateCommand()
            cmd.CommandText = "BEGIN"
            cmd.ExecuteNonQuery()
            cmd.Dispose()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Ends the transaction with COMMIT and discards any error, such as there being no open
    ''' transaction.
    ''' </summary>
    Private Sub TrCommit(ByVal pConnection As SQLiteConnection)
        Try
            Dim cmd As SQLiteCommand = pConnection.CreateCommand()
            cmd.CommandText = "COMMIT"
            cmd.ExecuteNonQuery()
            cmd.Dispose()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Replaces all entries of one event class with the rows of a UTF-8 tab-separated file: field 1
    ''' is the transponder number, field 2 the name, and the optional fields 3 and 4 the memo and
    ''' team.
    ''' </summary>
    Public Sub DriverListImport(ByVal pConnection As SQLiteConnection, ByVal pEventId As Integer, _
                                ByVal pClassID As Integer, ByVal pFileName As String)

        ' An empty file name returns before anything is deleted.
        If pFileName = "" Then Exit Sub

        TrStart(pConnection)
        ' The class's entries are deleted and committed before the file is opened, so they are
        ' already gone if the file then cannot be read.
        Call DriverAllDelete(pConnection, pEventId, pClassID)
        TrCommit(pConnection)

        Using parser As New TextFieldParser(pFileName, Encoding.GetEncoding("UTF-8"))
            Dim currentRow As String()

            Try
                parser.TextFieldType = FieldType.Delimited
                parser.SetDelimiters(vbTab)

                ' These two fields, and the round fields already on this instance, carry over to
                ' every row, because each row is written through this same object.
                EventID = pEventId
                ClassID = pClassID

                While Not parser.EndOfData

                    currentRow = parser.ReadFields()

                    Try
                        ' Lines with fewer than two fields are skipped; a line whose first field
                        ' is empty gets a generated E number in Write.
                        If currentRow.Length >= 2 Then
                            TpNo = currentRow(0)
                            DriverName = NameStrFormtting(currentRow(1))
                            DriverSub = ""
                            DriverTeam = ""
                            If currentRow.Length >= 3 Then
                                ' The memo is normalized like the name and then converted to
                                ' katakana.
                                DriverSub = StrConv(NameStrFormtting(currentRow(2)), VbStrConv.Katakana)
                            End If
                            If currentRow.Length >= 4 Then
                                DriverTeam = NameStrFormtting(currentRow(3))
                            End If
                            ' Each row gets its own new ID and its own BEGIN/COMMIT.
                            Write(pConnection)
                        End If
                    Catch ex As Exception
                        ' A row that fails is reported and skipped, and later rows still import.
                        MsgBox(ex.Message)
                    End Try

                End While


            Catch ex As Exception
                ' A line the parser cannot read ends the import; the rows before it stay.
                MsgBox(ex.Message)
            End Try

        End Using

    End Sub

    ''' <summary>
    ''' Deletes every m_entry row of the event and class. It opens no transaction of its own, so the
    ''' caller brackets it.
    ''' </summary>
    Private Sub DriverAllDelete(ByVal pConnection As SQLiteConnection, ByVal pEventId As Integer, ByVal pClassID As Integer)

        Dim cmd As SQLiteCommand = pConnection.CreateCommand()
        cmd.CommandText = "delete from m_entry where event_id =" & pEventId.ToString & " and class_id = " & pClassID.ToString
        cmd.ExecuteNonQuery()
        cmd.Dispose()

    End Sub

    ''' <summary>
    ''' Ideographic spaces become ASCII spaces, the whole string is widened, and then full-width
    ''' letters, digits, colon, comma, hyphen and space are narrowed back. Half-width katakana
    ''' therefore end up full width, while 'Abc 12' comes out unchanged. Characters outside that set
    ''' stay full width, so 'A.B' becomes 'A．B'.
    ''' </summary>
    Private Function NameStrFormtting(ByVal pNameStr As String) As String

        Dim _str As String
        _str = pNameStr.Replace("　", " ")
        _str = StrConv(_str, VbStrConv.Wide)
        _str = abc123ToHankaku(_str) ' 全角英数字を半角にする
        NameStrFormtting = _str

    End Function

    Public Shared Function abc123ToHankaku(ByVal s As String) As String
        ' Matches runs of the listed full-width characters, so a run such as 'ＡＢ１２' is narrowed in
        ' one replacement; all other characters are left as they are.
        Dim reg As Regex = New Regex("[０-９Ａ-Ｚａ-ｚ：，－　]+")
        abc123ToHankaku = reg.Replace(s, AddressOf myReplacer)
    End Function

    ''' <summary>
    ''' Match evaluator for abc123ToHankaku: returns the matched run in narrow form.
    ''' </summary>
    Public Shared Function myReplacer(ByVal m As Match) As String
        myReplacer = StrConv(m.Value, VbStrConv.Narrow)
    End Function

    ''' <summary>
    ''' Finds distinct earlier entries that match the given filters across all events, one
    ''' CRaceDriver per combination of name, memo, team and transponder, ordered by memo and then by
    ''' name. Only those four fields are set on the results, and this instance is not changed.
    ''' </summary>
    Public Function Sugest(ByVal pConnection As SQLiteConnection, ByVal pTpNo As String, ByVal pDriverName As String, ByVal pDriverSub As String, ByVal pDriverTeam As String) As List(Of CRaceDriver)

        Dim _sugestList As New List(Of CRaceDriver)
        Dim _dataTable As New DataTable

        ' create where
        Dim _where As String = ""
        ' Each non-empty argument adds one condition: the transponder must match exactly, and the
        ' three text fields match as prefixes. With every argument empty, all entries are
        ' returned.
        If pTpNo <> "" Then _where = " and e.tp_no=@tp_no "
        If pDriverName <> "" Then _where &= " and e.driver_name like @driver_name "
        If pDriverSub <> "" Then _where &= " and e.driver_memo like @driver_memo "
        If pDriverTeam <> "" Then _where &= " and e.driver_team like @driver_team "

        ' The join to m_class drops entries whose class row is missing, and the group by folds
        ' repeats of the same driver across events into one row.
        Dim _sql As String = "select e.driver_name, e.driver_memo, e.driver_team, e.tp_no " _
         & "from m_entry e, m_class c " _
         & "where e.event_id = c.event_id " _
         & "and e.class_id = c.id" _
         & "" & _where & "" _
         & " group by e.driver_name, e.driver_memo, e.driver_team, e.tp_no order by e.driver_memo, e.driver_name" _
         & ";"

        Dim dat As New SQLiteDataAdapter(_sql, pConnection)
        If pTpNo <> "" Then dat.SelectCommand.Parameters.AddWithValue("@tp_no", pTpNo)
        ' Appending '%' makes LIKE a prefix match, so 'Ab' finds 'Abc'; SQLite's LIKE also ignores
        ' ASCII case by default.
        If pDriverName <> "" Then dat.SelectCommand.Parameters.AddWithValue("@driver_name", pDriverName & "%")
        If pDriverSub <> "" Then dat.SelectCommand.Parameters.AddWithValue("@driver_memo", pDriverSub & "%")
        If pDriverTeam <> "" Then dat.SelectCommand.Parameters.AddWithValue("@driver_team", pDriverTeam & "%")
        _dataTable.Rows.Clear()
        dat.Fill(_dataTable)
        dat.Dispose()

        If _dataTable.Rows.Count > 0 Then
            For i = 0 To _dataTable.Rows.Count - 1 Step 1
                With _dataTable.Rows(i)
                    Dim _raceDriver As New CRaceDriver
                    _raceDriver.TpNo = .Item("tp_no").ToString
                    _raceDriver.DriverName = .Item("driver_name").ToString
                    _raceDriver.DriverSub = .Item("driver_memo").ToString
                    _raceDriver.DriverTeam = .Item("driver_team").ToString
                    _sugestList.Add(_raceDriver)
                End With
            Next
        End If

        Return _sugestList

    End Function

    ''' <summary>
    ''' Fills DriverName, DriverSub and DriverTeam from the latest entry with this TpNo. It first
    ''' looks in classes with the same name as this entry's class in any event, then in any class.
    ''' It returns False and leaves the fields untouched when no entry has this TpNo.
    ''' </summary>
    Public Function Sugest(ByVal pConnection As SQLiteConnection) As Boolean

        Sugest = True
        Dim _dataTable As New DataTable
        ' Matching by class name instead of id lets same-named classes of other events qualify.
        Dim _dateClassName As String = GetClassName(pConnection)

        Dim _sql As String
        ' Ordering by id descending makes row 0 the most recently inserted entry, because Write
        ' takes ids from an increasing counter.
        _sql = "select e.driver_name, e.driver_memo, e.driver_team, c.class_name, e.tp_no, e.id " _
         & "from m_entry e, m_class c " _
         & "where e.event_id = c.event_id " _
         & "and e.class_id = c.id " _
         & "and e.tp_no=@tp_no " _
         & "and c.class_name = @class_name " _
         & "order by e.id desc" _
         & ";"

        Dim dat As New SQLiteDataAdapter(_sql, pConnection)
        dat.SelectCommand.Parameters.AddWithValue("@tp_no", Me.TpNo)
        dat.SelectCommand.Parameters.AddWithValue("@class_name", _dateClassName)
        _dataTable.Rows.Clear()
        dat.Fill(_dataTable)
        dat.Dispose()

        If _dataTable.Rows.Count > 0 Then
            With _dataTable.Rows(0)
                Me.DriverName = .Item("driver_name").ToString
                Me.DriverSub = .Item("driver_memo").ToString
                Me.DriverTeam = .Item("driver_team").ToString
            End With
        Else
            ' 同じclassに入っていないが、同車番の選手がいるか
            _sql = "select * from m_entry where tp_no=@tp_no order by id desc" & ";"
            ' This query ignores the class and likewise takes the highest id.
            dat = New SQLiteDataAdapter(_sql, pConnection)
            dat.SelectCommand.Parameters.AddWithValue("@tp_no", Me.TpNo)
            _dataTable.Rows.Clear()
            dat.Fill(_dataTable)
            dat.Dispose()

            If _dataTable.Rows.Count > 0 Then
                With _dataTable.Rows(0)
                    Me.DriverName = .Item("driver_name").ToString
                    Me.DriverSub = .Item("driver_memo").ToString
                    Me.DriverTeam = .Item("driver_team").ToString
                End With
            Else
                Sugest = False
            End If
        End If

        _dataTable.Dispose()

    End Function

    ''' <summary>
    ''' Looks up the name of the class given by EventID and ClassID, and returns '' when there is no
    ''' such class; the first Sugest query then searches for a class named ''.
    ''' </summary>
    Private Function GetClassName(ByVal pConnection As SQLiteConnection) As String

        GetClassName = ""
        Dim _classDataTable As New DataTable
        Dim _sqlClass As String

        _sqlClass = "select class_name from m_class where event_id = " & Me.EventID.ToString _
        & " and id = " & Me.ClassID.ToString
        Dim datClass As New SQLiteDataAdapter(_sqlClass, pConnection)
        _classDataTable.Rows.Clear()
        datClass.Fill(_classDataTable)
        datClass.Dispose()

        If _classDataTable.Rows.Count > 0 Then GetClassName = _classDataTable.Rows(0).Item("class_name").ToString

        _classDataTable.Dispose()

    End Function


End Class
