''' <summary>
''' Lets the user rearrange which heat and car number each driver of one event class has in one
''' round, then saves the result. Shown loads the entries through SetDriver into DriverList and
''' Panel1 as UserControlDriver controls, then calls CleanUP to renumber them without gaps or
''' clashes. CleanUP is public and works only on DriverList, and every cleanup step reads and writes
''' the Heat, CarNo and MovedFlg values of those same controls. OK writes each driver's heat label
''' and car number to m_entry, then the highest heat number to m_class. Both writes use the shared
''' FormMain.con connection.
''' </summary>
Public Class FormHeatEdit

    Public EventID As Integer
    Public ClassID As Integer
    Public RoundType As Race.CDecoder.RoundCdType

    ''' <summary>
    ''' Holds the driver controls in the order they were loaded, and every lookup below returns an
    ''' index into this list.
    ''' </summary>
    Private DriverList As New List(Of Race.UserControlDriver)

    Private heatMax As Integer = 99 'Maximum heat numbers to be allowed
    Private carNoMax As Integer = 20 'Maximum group size to be allowed


    Public ReadOnly Property AutoScrollPos As System.Drawing.Point
        Get
            Return Me.Panel1.AutoScrollPosition
        End Get
    End Property

    ''' <summary>
    ''' Gives the column prefix that the UPDATE statements use, matching the column pairs that
    ''' SetDriver reads for the same round.
    ''' </summary>
    Public ReadOnly Property RoundStr As String
        Get
            Dim result As String = ""

            Select Case Me.RoundType
                Case Race.CDecoder.RoundCdType.rcCP
                    result = "cp"
                Case Race.CDecoder.RoundCdType.rcQF
                    result = "qf"
                Case Race.CDecoder.RoundCdType.rcFinal
                    result = "final"
            End Select

            Return result
        End Get
    End Property
#Region "Main Form Stuffs"
    Private Sub SetDriver()

        ClearDriver()

        Dim sqlF As String = ""
        Dim sqlH As String = ""
        Select Case Me.RoundType
            Case Race.CDecoder.RoundCdType.rcCP
                sqlF = "cp_car_no car_no, cp_heat heat"
                sqlH = "cp_heat, cp_car_no"
            Case Race.CDecoder.RoundCdType.rcQF
                sqlF = "qf_car_no car_no, qf_heat heat"
                sqlH = "qf_heat, qf_car_no"
            Case Race.CDecoder.RoundCdType.rcFinal
                sqlF = "final_car_no car_no, final_heat heat"
                sqlH = "final_heat, final_car_no"
        End Select

        ' Sorting by heat, car number and then id fixes the load order, and Fix99 later numbers
        ' unplaced drivers in this order.
        Dim sql As String = "select id, driver_name, tp_no, " + sqlF + " from m_entry where event_id = " + Me.EventID.ToString() + " and class_id = " + Me.ClassID.ToString() + " order by " + sqlH + ", id"
        Dim da As New System.Data.SQLite.SQLiteDataAdapter(sql, Race.FormMain.con)
        Dim dt As New DataTable

        da.Fill(dt)
        da.Dispose()

        For i As Integer = 0 To dt.Rows.Count - 1
            With dt.Rows(i)
                AddDriver(CInt(.Item("id")), CStr(.Item("driver_name")), CStr(.Item("tp_no")), CStr(.Item("heat")), CInt(.Item("car_no")))
            End With
        Next

        dt.Dispose()

        Fix99()

    End Sub

    Private Sub UpdateDriver()

        TrStart(FormMain.con)

        Dim cmd As System.Data.SQLite.SQLiteCommand
        Dim heatText As String

        cmd = FormMain.con.CreateCommand

        For i As Integer = 0 To DriverList.Count - 1
            With DriverList.Item(i)
                If Me.RoundType = CDecoder.RoundCdType.rcFinal Then
                    ' Finals store a letter, so heat 1 becomes "Main A" and heat 2 becomes "Main
                    ' B"; AddDriver turns the letter back into the same number.
                    heatText = "Main " + Chr(.Heat + 64)
                Else
                    heatText = "Heat " + .Heat.ToString
                End If

                ' Each entry is updated by its id inside the one transaction opened above, so the
                ' rows are committed together.
                cmd.CommandText = "update m_entry set " + Me.RoundStr + "_heat = '" + heatText + "', " + Me.RoundStr + "_car_no = " + .CarNo.ToString + " where id = " + .ID.ToString
                cmd.ExecuteNonQuery()
            End With
        Next

        cmd.Dispose()

        TrCommit(FormMain.con)

    End Sub

    Private Sub UpdateClass()

        TrStart(FormMain.con)

        Dim cmd As System.Data.SQLite.SQLiteCommand
        cmd = FormMain.con.CreateCommand
        ' The stored heat count is the highest heat in DriverList. GetHeatMax returns at least 1,
        ' even when the list is empty.
        cmd.CommandText = "update m_class set " + Me.RoundStr + "_heat_count = " + Me.GetHeatMax.ToString + " where event_id = " + Me.EventID.ToString + " and id = " + Me.ClassID.ToString
        cmd.ExecuteNonQuery()

        TrCommit(FormMain.con)

    End Sub

#End Region

#Region "DB object"
    Private Sub TrStart(ByVal pConnection As System.Data.SQLite.SQLiteConnection)
        ' Any error from BEGIN is caught here and not passed on, so the updates that follow still
        ' run.
        Try
            Dim cmd As System.Data.SQLite.SQLiteCommand = pConnection.CreateCommand
            cmd.CommandText = "BEGIN"
            cmd.ExecuteNonQuery()
            cmd.Dispose()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>A failed COMMIT is passed on, so OK does not close the form as saved.</summary>
    Private Sub TrCommit(ByVal pConnection As System.Data.SQLite.SQLiteConnection)
        Try
            Dim cmd As System.Data.SQLite.SQLiteCommand = pConnection.CreateCommand
            cmd.CommandText = "COMMIT"
            cmd.ExecuteNonQuery()
            cmd.Dispose()
        Catch ex As Exception
            Throw
        End Try

    End Sub
    Private Function GetClassName(ByVal pEventID As Integer, ByVal pClassID As Integer) As String

        Dim sql As String = "select class_name from m_class where event_id =" + pEventID.ToString + " and id =" + pClassID.ToString
        Dim da As New System.Data.SQLite.SQLiteDataAdapter(sql, Race.FormMain.con)
        Dim dt As New DataTable
        Dim result As String

        da.Fill(dt)
        da.Dispose()
        ' Expects exactly one class row for the pair and reads the first row returned.
        result = CStr(dt.Rows(0).Item("class_name"))

        dt.Dispose()

        Return result

    End Function

#End Region

    Private Function GetHeatMax() As Integer
        Dim result As Integer = 1

        For i As Integer = 0 To DriverList.Count - 1
            If result < DriverList.Item(i).Heat Then
                result = DriverList.Item(i).Heat
            End If
        Next

        Return result

    End Function

    ''' <summary>
    ''' Makes one control for a database row, adds it to both DriverList and Panel1, and turns the
    ''' stored heat text into a number.
    ''' </summary>
    Private Sub AddDriver(ByVal pId As Integer, ByVal pDriverName As String, ByVal pTPN As String, ByVal pHeat As String, ByVal pCarNo As Integer)
        Dim userControlDriver As New Race.UserControlDriver
        Dim heat As Integer

        DriverList.Add(userControlDriver)
        Me.Panel1.Controls.Add(userControlDriver)

        userControlDriver.DriverName = pDriverName
        userControlDriver.TPN = pTPN


        ' "Heat 7" gives 7, "Main C" gives 3 and any other prefix gives 0. The text must be at
        ' least four characters long.
        heat = 0
        If pHeat.Substring(0, 4) = "Heat" Then
            heat = CInt(pHeat.Substring(4))
        End If

        If pHeat.Substring(0, 4) = "Main" Then
            heat = Asc(pHeat.Substring(5, 1)) - 64
        End If

        userControlDriver.ID = pId
        userControlDriver.Heat = heat
        userControlDriver.CarNo = pCarNo

        userControlDriver.BringToFront()

    End Sub

    Private Sub ClearDriver()

        For i As Integer = 0 To DriverList.Count - 1
            DriverList.Item(i).Dispose()
        Next

        DriverList.Clear()


    End Sub

    Public Sub CleanUP()

        Dim curPos As System.Drawing.Point

        ' AutoScrollPosition reads back as negative offsets but takes positive ones when set, so
        ' the saved values are negated when the scroll is restored below.
        curPos = Me.Panel1.AutoScrollPosition
        Me.Panel1.AutoScrollPosition = New System.Drawing.Point(0, 0)

        ' Car gaps are closed first and heat gaps second. Overlaps are resolved after that, and
        ' MovedFlg is cleared only once eliminateOverlap has used it.
        CleanUpUe()
        CleanUpHidari()
        eliminateOverlap()
        ClearMovedFlg()

        Me.Panel1.AutoScrollPosition = New Point(0 - curPos.X, 0 - curPos.Y)

    End Sub

    Private Sub CleanUpUe()

        ' Within each heat, heatCarNo counts the empty car numbers found so far, and each driver
        ' found moves down by that count. For example, cars 2 and 4 in heat 1 become 1 and 2.
        Dim count As Integer = 1
        Dim heatCarNo As Integer = 0
        Dim idx As Integer = 0

        ' Only heats 1 to heatMax and cars 1 to carNoMax are scanned, so a driver outside those
        ' ranges is never renumbered.
        For i As Integer = 1 To heatMax
            heatCarNo = 0
            For j As Integer = 1 To carNoMax

                ' idxは共通使用
                idx = findDriverIndex(i, j)
                If idx = -1 Then
                    heatCarNo += 1
                Else
                    ' 対象が存在したらheatCarNoをオフセット分減算する
                    DriverList.Item(idx).CarNo -= heatCarNo

                    ' A second driver with the same heat and car number, if one is found at a
                    ' later index, gets the same shift.
                    idx = findDriverIndex(i, j)

                    If idx > 0 Then
                        DriverList.Item(idx).CarNo -= heatCarNo
                    End If

                End If

            Next
        Next


    End Sub

    'Parameter:  heat
    '       carNo
    'Returns the index number of datalist
    Public Function findDriverIndex(ByVal pHeat As Integer, ByVal pCarNo As Integer) As Integer
        ' Returns the first match only, so when several drivers share a spot the later ones are
        ' not reported.
        For i As Integer = 0 To Me.DriverList.Count - 1
            If (Me.DriverList.Item(i).Heat = pHeat) And (Me.DriverList.Item(i).CarNo = pCarNo) Then
                Return i
            End If
        Next

        Return -1

    End Function

    Private Sub CleanUpHidari()
        'If no driver set in heat numbers, shift
        Dim offset As Integer = 0
        ' Heats are visited in ascending order, and offset counts the empty heats seen so far. If
        ' heats 1 and 3 are used, heat 3 moves to 2. Each move goes to an already visited heat, so
        ' no driver is moved twice.
        For i As Integer = 1 To heatMax
            If isDriverinHeat(i) = False Then
                offset += 1
            End If
            Me.MoveDrivers(i, offset)
        Next

    End Sub

    Public Function isDriverinHeat(ByVal pHeat As Integer) As Boolean

        For i As Integer = 0 To DriverList.Count - 1
            If DriverList.Item(i).Heat = pHeat Then
                Return True
            End If
        Next
        Return False
    End Function

    Private Sub MoveDrivers(ByVal pHeat As Integer, ByVal pOffset As Integer)

        For i As Integer = 0 To DriverList.Count - 1
            If DriverList.Item(i).Heat = pHeat Then
                DriverList.Item(i).Heat = DriverList.Item(i).Heat - pOffset
            End If
        Next
    End Sub

    Private Sub eliminateOverlap()

        For i As Integer = 1 To Me.heatMax
            For j As Integer = 1 To Me.carNoMax

                ' Runs only where two or more drivers share the same heat and car number.
                If Not (CheckNoDuplicate(i, j)) Then
                    OffsetDrivers(i, j)
                End If

            Next

        Next
    End Sub

    Private Function CheckNoDuplicate(ByVal pHeat As Integer, ByVal pCarNo As Integer) As Boolean
        Dim count As Integer = 0
        For i As Integer = 0 To DriverList.Count - 1
            If DriverList.Item(i).Heat = pHeat And DriverList.Item(i).CarNo = pCarNo Then
                count += 1
            End If
        Next
        If count < 2 Then
            Return True
        End If
        Return False
    End Function

    Private Sub OffsetDrivers(ByVal pHeat As Integer, ByVal pCarNo As Integer)
        Dim idx As Integer = 0
        ' Cars above the clash move up by one, starting from the top, so each step moves into the
        ' slot that was just freed. A driver at carNoMax moves to carNoMax + 1.
        For i As Integer = carNoMax To pCarNo + 1 Step -1
            idx = findDriverIndex(pHeat, i)
            If idx > -1 Then
                DriverList.Item(idx).CarNo += 1
            End If
        Next

        ' At the clashing number, drivers with MovedFlg set keep their spot and the others move up
        ' by one. For example, cars 1, 2, 2 (moved) and 3 become 1, 2 (moved), 3 and 4.
        For i As Integer = 0 To DriverList.Count - 1
            If DriverList.Item(i).Heat = pHeat And DriverList.Item(i).CarNo = pCarNo Then
                If DriverList.Item(i).MovedFlg = False Then
                    DriverList.Item(i).CarNo += 1
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Resets the flag after a cleanup pass, so the next pass treats every driver as unmoved.
    ''' </summary>
    Private Sub ClearMovedFlg()
        For i As Integer = 0 To DriverList.Count - 1
            DriverList.Item(i).MovedFlg = False
        Next
    End Sub

    Public Sub ClearBackColor()
        For i As Integer = 0 To DriverList.Count - 1
            DriverList.Item(i).BackColor = System.Drawing.SystemColors.ButtonHighlight
        Next
    End Sub

    ''' <summary>
    ''' Drivers loaded with heat 99 and car 99 get car numbers 1, 2, 3 and so on in heat 99, in
    ''' DriverList order. CleanUpHidari then moves that heat down to follow the last used heat.
    ''' </summary>
    Private Sub Fix99()

        Dim unplacedIdx As New List(Of Integer)

        For i As Integer = 0 To DriverList.Count - 1
            If (DriverList.Item(i).Heat = 99) And (DriverList.Item(i).CarNo = 99) Then
                unplacedIdx.Add(i)
            End If
        Next

        For i As Integer = 0 To unplacedIdx.Count - 1
            DriverList.Item(unplacedIdx.Item(i)).CarNo = i + 1
        Next

    End Sub

    Private Sub FormHeatEdit_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Shown

        'Panel1に選手を表示　CarNo, Heatが 99 の場合はLeftTop隅に表示
        SetDriver()
        ' Cleanup must follow SetDriver, because Fix99 has already left unplaced drivers in heat
        ' 99 with car numbers that CleanUP can scan.
        Me.CleanUP()

        LabelClass.Text = "Class Name: " + GetClassName(EventID, ClassID)

    End Sub

    Private Sub ButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
        ' Cancel writes nothing to the database, so any rearranging done in the form is discarded.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub ButtonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOK.Click
        'Update m_entry, m_class table
        'Close

        ' Entries are saved before the class heat count, because GetHeatMax reads the same
        ' DriverList. OK is the result only once both are saved.
        UpdateDriver()
        UpdateClass()

        ' This line is reached only when both updates returned without an exception.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

End Class
