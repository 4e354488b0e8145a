' Gives every entry of the current event a grid order for a session, then splits each class's
' ordered entries into heats whose sizes differ by at most one, writing the heat label and car
' number back to m_entry. GroupingQF and GroupingCP read each class row's grid order setting and
' call a SetXXOrder wrapper. Each wrapper fixes the session type and calls one generic SetOrder
' routine, which fills the matching order column. The grouping routines then reread the entries
' sorted by that column, so ordering must finish before the split. All work uses the shared
' connection FormMain.con and the event id FormMain.mEvent.EventID.
Imports System.Data.SQLite
Imports System.Text

Partial Public Class FormEvent
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Handles the QF session for every class of the event in id order. For each class it sets
    ''' qf_order with the strategy in qf_grid_order, stores the heat count in m_class, then walks
    ''' the ordered entries and writes qf_heat and qf_car_no for each. A class with no entries is
    ''' skipped after its ordering step, so its qf_heat_count is left as it was.
    ''' </summary>
    Private Sub GroupingQF()
        Dim lCom As SQLiteCommand
        Dim lSql As String
        Dim lTable As DataTable
        Dim lAdapter As SQLiteDataAdapter
        Dim lHeatSize As Integer

        Dim lEntryClassId As Integer
        Dim lGridOrder As CRaceClass.GridOrder
        Dim lPointNum As Integer

        ' All ordering and heat writes for every class run between TrStart and TrCommit; an
        ' exception part way through leaves TrCommit unreached.
        TrStart()

        'CLASS selection
        lSql = "select * from m_class where event_id = " & FormMain.mEvent.EventID.ToString & " order by id"
        lTable = New DataTable
        lAdapter = New SQLiteDataAdapter(lSql, FormMain.con)
        lTable.Clear()
        lAdapter.Fill(lTable)
        lAdapter.Dispose()
        ' The class table is filled once before the loop, so the class settings read here are
        ' fixed for the whole pass.
        For i As Integer = 0 To lTable.Rows.Count - 1
            'target class
            lEntryClassId = lTable.Rows(i).Item("id")
            ' The stored integer is converted to the CRaceClass.GridOrder enum, and qf_point_num
            ' is read for every class even though only the Point strategy uses it.
            lGridOrder = lTable.Rows(i).Item("qf_grid_order")
            lPointNum = lTable.Rows(i).Item("qf_point_num")
            ' There is no Case Else, so an unmatched grid order value writes nothing and the
            ' entries keep whatever qf_order they already had.
            Select Case lGridOrder
                Case CRaceClass.GridOrder.Input
                    Call SetQFOrderInput(lEntryClassId)
                Case CRaceClass.GridOrder.Random
                    Call SetQFOrderRnd(lEntryClassId)
                Case CRaceClass.GridOrder.Untouched
                    Call SetQFOrderUntouched(lEntryClassId)
                Case CRaceClass.GridOrder.BestLap
                    Call SetQFOrderBestLap(lEntryClassId)
                Case CRaceClass.GridOrder.CBest3Lap
                    Call SetQFOrderContBestLap(lEntryClassId)
                Case CRaceClass.GridOrder.LapAndTime
                    Call SetQFOrderBestTime(lEntryClassId)
                Case CRaceClass.GridOrder.Point
                    Call SetQfOrderPoint(lEntryClassId, lPointNum)
            End Select

            'qf_orderカラムの順にTPを抽出する
            lSql = "select * from m_entry where event_id = " & FormMain.mEvent.EventID.ToString & " and class_id ='" & lTable.Rows(i).Item("id").ToString & "' order by qf_order asc, id"
            ' The entries are reread after ordering and sorted by qf_order with id as tiebreaker.
            ' Duplicate order values, which the random strategy can produce, are therefore grouped
            ' in a stable, repeatable order.
            Dim lEntryTable As New DataTable
            Dim lEntryAdapter As New SQLiteDataAdapter(lSql, FormMain.con)
            lEntryTable.Clear()
            lEntryAdapter.Fill(lEntryTable)
            lEntryAdapter.Dispose()
            ' Heat sizing only happens when the class has entries, which also keeps the division
            ' by the heat count below from seeing zero.
            If lEntryTable.Rows.Count > 0 Then
                Dim lTPCount As Integer = lEntryTable.Rows.Count
                ' qf_heat_max_size is the upper bound per heat. A value of zero makes the division
                ' infinite, and the conversion of Math.Ceiling's Double result to Integer then
                ' throws.
                lHeatSize = lTable.Rows(i).Item("qf_heat_max_size")
                ' Example: 10 entries with a max size of 4 gives Ceiling(2.5) = 3 heats.
                Dim lHeatCount As Integer = Math.Ceiling(lTPCount / lHeatSize) 'ヒート数
                'カウント更新
                lCom = FormMain.con.CreateCommand
                ' This count is stored before any entry is written, matching the number of
                ' distinct Heat labels the loop below produces.
                lCom.CommandText = "update m_class set qf_heat_count=" & lHeatCount.ToString & " where event_id = " & FormMain.mEvent.EventID.ToString & " and id = " & lTable.Rows(i).Item("id").ToString
                lCom.ExecuteNonQuery()
                lCom.Dispose()
                '各ヒート上限数算出
                Dim arHeatLimit(lHeatCount - 1) As Integer
                ' Per-heat capacity is spread as evenly as possible. With 10 entries and 3 heats,
                ' lBase = Truncate(3.33) = 3 and lAdj = 10 Mod 3 = 1, so one heat gets one extra
                ' car.
                Dim lBase As Integer = Math.Truncate(lTPCount / lHeatCount) '各ヒートの最小数
                Dim lAdj As Integer = lTPCount Mod lHeatCount '最小１台ずつ多くなるヒート数
                ' Filling runs from the last index down, so extra cars go to the highest-numbered
                ' heats. In the 10/3 example the limits become (3, 3, 4).
                For iII = lHeatCount - 1 To 0 Step -1
                    arHeatLimit(iII) = lBase
                    If lAdj > 0 Then
                        arHeatLimit(iII) = arHeatLimit(iII) + 1
                        lAdj -= 1
                    End If
                Next iII
                'ヒート分配
                Dim lHeatNum As Integer = lHeatCount
                ' Distribution starts at the highest-numbered heat, so the entries with the lowest
                ' order values land in the highest heat. In the 10/3 example, entries 1 to 4 go to
                ' Heat 3, 5 to 7 to Heat 2, and 8 to 10 to Heat 1.
                Dim lEntryNum As Integer = 1
                For iEntry As Integer = 0 To lEntryTable.Rows.Count - 1
                    lCom = FormMain.con.CreateCommand
                    ' The heat is stored as the text "Heat n", and the car number restarts at 1 in
                    ' each heat.
                    lCom.CommandText = "update m_entry set qf_heat = 'Heat " & lHeatNum.ToString & "', qf_car_no=" & lEntryNum.ToString & " where id='" & lEntryTable.Rows(iEntry).Item("id").ToString & "'"
                    lCom.ExecuteNonQuery()
                    lCom.Dispose()
                    lEntryNum += 1
                    ' The heat moves down once its limit is passed. The limits add up exactly to
                    ' the entry count, so lHeatNum reaches 0 only after the last entry and
                    ' arHeatLimit is never read at index -1.
                    If lEntryNum > arHeatLimit(lHeatNum - 1) Then
                        lHeatNum -= 1
                        lEntryNum = 1
                    End If
                Next
            End If

        Next

        ' The commit comes after every class has been ordered and grouped.
        TrCommit()
    End Sub

    ''' <summary>
    ''' Regroups the QF heats of one class using a caller-supplied maximum heat size. It does not
    ''' reorder: it uses the existing qf_order and id order, then rewrites qf_heat_count, qf_heat
    ''' and qf_car_no with the same spread-and-fill rule as GroupingQF. It calls no TrStart or
    ''' TrCommit itself, so transaction handling is left to the caller.
    ''' </summary>
    Public Sub GroupingQFUpdateHeatAndCarNo(ByVal pCarNoMax As Integer, ByVal pClassId As Integer)
        Dim lSql As String = "select * from m_entry where event_id = " & FormMain.mEvent.EventID.ToString & " and class_id ='" & pClassId.ToString & "' order by qf_order asc, id"
        Dim lEntryTable As New DataTable
        Dim lEntryAdapter As New SQLiteDataAdapter(lSql, FormMain.con)
        lEntryTable.Clear()
        lEntryAdapter.Fill(lEntryTable)
        lEntryAdapter.Dispose()
        ' With no entries it returns before touching m_class, leaving the stored heat count
        ' unchanged.
        If lEntryTable.Rows.Count <= 0 Then
            Exit Sub
        End If


        Dim lTPCount As Integer = lEntryTable.Rows.Count
        ' pCarNoMax plays the role of qf_heat_max_size. Zero throws on the Integer conversion, and
        ' a larger value gives fewer, fuller heats; for example, 7 entries with max 3 gives 3
        ' heats.
        Dim lHeatCount As Integer = Math.Ceiling(lTPCount / pCarNoMax)
        'カウント更新
        Dim lCom As SQLiteCommand = FormMain.con.CreateCommand
        lCom.CommandText = "update m_class set qf_heat_count=" & lHeatCount.ToString & " where event_id = " & FormMain.mEvent.EventID.ToString & " and id = " & pClassId.ToString
        lCom.ExecuteNonQuery()
        lCom.Dispose()
        '各ヒート上限数算出
        Dim arHeatLimit(lHeatCount - 1) As Integer
        Dim lBase As Integer = Math.Truncate(lTPCount / lHeatCount) '各ヒートの最小数
        Dim lAdj As Integer = lTPCount Mod lHeatCount '最小１台ずつ多くなるヒート数
        ' For 7 entries in 3 heats, base 2 and remainder 1 give limits (2, 2, 3), so Heat 3 takes
        ' the first three cars.
        For iII = lHeatCount - 1 To 0 Step -1
            arHeatLimit(iII) = lBase
            If lAdj > 0 Then
                arHeatLimit(iII) = arHeatLimit(iII) + 1
                lAdj -= 1
            End If
        Next iII
        'ヒート分配
        Dim lHeatNum As Integer = lHeatCount
        Dim lEntryNum As Integer = 1
        ' The same descending fill as GroupingQF: Heat 3 gets car numbers 1 to 3, then Heat 2 and
        ' Heat 1 get 1 to 2 each.
        For iEntry As Integer = 0 To lEntryTable.Rows.Count - 1
            lCom = FormMain.con.CreateCommand
            lCom.CommandText = "update m_entry set qf_heat = 'Heat " & lHeatNum.ToString & "', qf_car_no=" & lEntryNum.ToString & " where id='" & lEntryTable.Rows(iEntry).Item("id").ToString & "'"
            lCom.ExecuteNonQuery()
            lCom.Dispose()
            lEntryNum += 1
            If lEntryNum > arHeatLimit(lHeatNum - 1) Then
                lHeatNum -= 1
                lEntryNum = 1
            End If
        Next
    End Sub

    ''' <summary>
    ''' Handles the CP session the same way as GroupingQF, reading the cp_ grid order, point count
    ''' and max size columns and writing cp_order, cp_heat_count, cp_heat and cp_car_no. The
    ''' transaction brackets and the descending heat fill are identical.
    ''' </summary>
    Private Sub GroupingCP()
        Dim lCom As SQLiteCommand
        Dim lSql As String
        Dim lTable As DataTable
        Dim lAdapter As SQLiteDataAdapter
        Dim lHeatSize As Integer

        Dim lEntryClassId As Integer
        Dim lGridOrder As CRaceClass.GridOrder
        Dim lPointNum As Integer

        TrStart()

        'CLASS selection
        lSql = "select * from m_class where event_id = " & FormMain.mEvent.EventID.ToString & " order by id"
        lTable = New DataTable
        lAdapter = New SQLiteDataAdapter(lSql, FormMain.con)
        lTable.Clear()
        lAdapter.Fill(lTable)
        lAdapter.Dispose()
        For i As Integer = 0 To lTable.Rows.Count - 1
            'target class
            lEntryClassId = lTable.Rows(i).Item("id")
            ' The cp_ settings are read per class here, so QF and CP can use different ordering
            ' strategies for the same class.
            lGridOrder = lTable.Rows(i).Item("cp_grid_order")
            lPointNum = lTable.Rows(i).Item("cp_point_num")
            Select Case lGridOrder
                Case CRaceClass.GridOrder.Input
                    Call SetCPOrderInput(lEntryClassId)
                Case CRaceClass.GridOrder.Random
                    Call SetCPOrderRnd(lEntryClassId)
                Case CRaceClass.GridOrder.Untouched
                    Call SetCPOrderUntouched(lEntryClassId)
                Case CRaceClass.GridOrder.BestLap
                    Call SetCPOrderBestLap(lEntryClassId)
                Case CRaceClass.GridOrder.CBest3Lap
                    Call SetCPOrderContBestLap(lEntryClassId)
                Case CRaceClass.GridOrder.LapAndTime
                    Call SetCPOrderBestTime(lEntryClassId)
                Case CRaceClass.GridOrder.Point
                    Call SetCPOrderPoint(lEntryClassId, lPointNum)
            End Select

            'cp_orderカラムの順にTPを抽出する
            lSql = "select * from m_entry where event_id = " & FormMain.mEvent.EventID.ToString & " and class_id ='" & lTable.Rows(i).Item("id").ToString & "' order by cp_order asc, id"
            Dim lEntryTable As New DataTable
            Dim lEntryAdapter As New SQLiteDataAdapter(lSql, FormMain.con)
            lEntryTable.Clear()
            lEntryAdapter.Fill(lEntryTable)
            lEntryAdapter.Dispose()
            If lEntryTable.Rows.Count > 0 Then
                Dim lTPCount As Integer = lEntryTable.Rows.Count
                lHeatSize = lTable.Rows(i).Item("cp_heat_max_size")
                Dim lHeatCount As Integer = Math.Ceiling(lTPCount / lHeatSize) 'ヒート数
                'カウント更新
                lCom = FormMain.con.CreateCommand
                ' This update matches on class_name rather than id, so every class row of the
                ' event sharing that name receives this class's heat count. The name is bound as a
                ' parameter instead of being concatenated.
                lCom.CommandText = "update m_class set cp_heat_count=" & lHeatCount.ToString & " where event_id = " & FormMain.mEvent.EventID.ToString & " and class_name=@class_name"
                lCom.Parameters.AddWithValue("@class_name", lTable.Rows(i).Item("class_name").ToString)
                lCom.ExecuteNonQuery()
                lCom.Dispose()
                '各ヒート上限数算出
                Dim arHeatLimit(lHeatCount - 1) As Integer
                Dim lBase As Integer = Math.Truncate(lTPCount / lHeatCount) '各ヒートの最小数
                Dim lAdj As Integer = lTPCount Mod lHeatCount '最小１台ずつ多くなるヒート数
                ' The limits are spread the same way as in the QF pass, with the extra cars given
                ' to the highest-numbered heats.
                For iII = lHeatCount - 1 To 0 Step -1
                    arHeatLimit(iII) = lBase
                    If lAdj > 0 Then
                        arHeatLimit(iII) = arHeatLimit(iII) + 1
                        lAdj -= 1
                    End If
                Next iII
                'ヒート分配
                Dim lHeatNum As Integer = lHeatCount
                Dim lEntryNum As Integer = 1
                ' Entries with the lowest cp_order fill the highest-numbered heat first, with car
                ' numbers restarting at 1 in each heat.
                For iEntry As Integer = 0 To lEntryTable.Rows.Count - 1
                    lCom = FormMain.con.CreateCommand
                    lCom.CommandText = "update m_entry set cp_heat = 'Heat " & lHeatNum.ToString & "', cp_car_no=" & lEntryNum.ToString & " where id='" & lEntryTable.Rows(iEntry).Item("id").ToString & "'"
                    lCom.ExecuteNonQuery()
                    lCom.Dispose()
                    lEntryNum += 1
                    If lEntryNum > arHeatLimit(lHeatNum - 1) Then
                        lHeatNum -= 1
                        lEntryNum = 1
                    End If
                Next
            End If

        Next

        TrCommit()
    End Sub

    ''' <summary>
    ''' Each wrapper below only fixes the session (CP, QF or final) for a generic ordering routine,
    ''' so the grouping Select Case can call by strategy alone.
    ''' </summary>
    Private Sub SetCPOrderInput(ByVal pClassId As Integer)
        Call SetOrderInput(CHeatType.HeatTypeCP, pClassId)
    End Sub

    Private Sub SetQFOrderInput(ByVal pClassId As Integer)
        Call SetOrderInput(CHeatType.HeatTypeQF, pClassId)
    End Sub

    ''' <summary>
    ''' The final wrappers target final_order; their data comes from the same generic routines as
    ''' the CP and QF ones.
    ''' </summary>
    Private Sub SetFinalOrderInput(ByVal pClassId As Integer)
        Call SetOrderInput(CHeatType.HeatTypeFinal, pClassId)
    End Sub

    Private Sub SetCPOrderUntouched(ByVal pClassId As Integer)
        Call SetOrderUntouched(CHeatType.HeatTypeCP, pClassId)
    End Sub

    Private Sub SetQFOrderUntouched(ByVal pClassId As Integer)
        Call SetOrderUntouched(CHeatType.HeatTypeQF, pClassId)
    End Sub

    Private Sub SetFinalOrderUntouched(ByVal pClassId As Integer)
        Call SetOrderUntouched(CHeatType.HeatTypeFinal, pClassId)
    End Sub

    Private Sub SetCPOrderRnd(ByVal pClassId As Integer)
        Call SetOrderRnd(CHeatType.HeatTypeCP, pClassId)
    End Sub

    Private Sub SetQFOrderRnd(ByVal pClassId As Integer)
        Call SetOrderRnd(CHeatType.HeatTypeQF, pClassId)
    End Sub

    Private Sub SetFinalOrderRnd(ByVal pClassId As Integer)
        Call SetOrderRnd(CHeatType.HeatTypeFinal, pClassId)
    End Sub

    Private Sub SetCPOrderBestLap(ByVal pClassId As Integer)
        Call SetOrderBestLap(CHeatType.HeatTypeCP, pClassId)
    End Sub

    Private Sub SetQFOrderBestLap(ByVal pClassId As Integer)
        Call SetOrderBestLap(CHeatType.HeatTypeQF, pClassId)
    End Sub

    Private Sub SetFinalOrderBestLap(ByVal pClassId As Integer)
        Call SetOrderBestLap(CHeatType.HeatTypeFinal, pClassId)
    End Sub

    ''' <summary>
    ''' The Re variants pass a source offset of 0, so the result_best round read equals the target's
    ''' own CHeatType value instead of the value one below it.
    ''' </summary>
    Private Sub SetCPOrderBestLapRe(ByVal pClassId As Integer)
        Call SetOrderBestLap(CHeatType.HeatTypeCP, pClassId, 0)
    End Sub

    Private Sub SetQFOrderBestLapRe(ByVal pClassId As Integer)
        Call SetOrderBestLap(CHeatType.HeatTypeQF, pClassId, 0)
    End Sub

    Private Sub SetFinalOrderBestLapRe(ByVal pClassId As Integer)
        Call SetOrderBestLap(CHeatType.HeatTypeFinal, pClassId, 0)
    End Sub

    Private Sub SetCPOrderContBestLap(ByVal pClassId As Integer)
        Call SetOrderContBestLap(CHeatType.HeatTypeCP, pClassId)
    End Sub

    Private Sub SetQFOrderContBestLap(ByVal pClassId As Integer)
        Call SetOrderContBestLap(CHeatType.HeatTypeQF, pClassId)
    End Sub

    Private Sub SetFinalOrderContBestLap(ByVal pClassId As Integer)
        Call SetOrderContBestLap(CHeatType.HeatTypeFinal, pClassId)
    End Sub

    Private Sub SetCPOrderContBestLapRe(ByVal pClassId As Integer)
        Call SetOrderContBestLap(CHeatType.HeatTypeCP, pClassId, 0)
    End Sub

    Private Sub SetQFOrderContBestLapRe(ByVal pClassId As Integer)
        Call SetOrderContBestLap(CHeatType.HeatTypeQF, pClassId, 0)
    End Sub

    Private Sub SetFinalOrderContBestLapRe(ByVal pClassId As Integer)
        Call SetOrderContBestLap(CHeatType.HeatTypeFinal, pClassId, 0)
    End Sub

    Private Sub SetCPOrderBestTime(ByVal pClassId As Integer)
        Call SetOrderBestTime(CHeatType.HeatTypeCP, pClassId)
    End Sub

    Private Sub SetQFOrderBestTime(ByVal pClassId As Integer)
        Call SetOrderBestTime(CHeatType.HeatTypeQF, pClassId)
    End Sub

    Private Sub SetFinalOrderBestTime(ByVal pClassId As Integer)
        Call SetOrderBestTime(CHeatType.HeatTypeFinal, pClassId)
    End Sub
    Private Sub SetCPOrderBestTimeRe(ByVal pClassId As Integer)
        Call SetOrderBestTime(CHeatType.HeatTypeCP, pClassId, 0)
    End Sub

    Private Sub SetQFOrderBestTimeRe(ByVal pClassId As Integer)
        Call SetOrderBestTime(CHeatType.HeatTypeQF, pClassId, 0)
    End Sub

    Private Sub SetFinalOrderBestTimeRe(ByVal pClassId As Integer)
        Call SetOrderBestTime(CHeatType.HeatTypeFinal, pClassId, 0)
    End Sub

    ''' <summary>
    ''' pERound comes from the class row's cp_point_num (or qf_point_num) and is passed through
    ''' unchanged to SetOrderPoint.
    ''' </summary>
    Private Sub SetCPOrderPoint(ByVal pClassId As Integer, ByVal pERound As Integer)
        Call SetOrderPoint(CHeatType.HeatTypeCP, pClassId, pERound)
    End Sub

    Private Sub SetQfOrderPoint(ByVal pClassId As Integer, ByVal pERound As Integer)
        Call SetOrderPoint(CHeatType.HeatTypeQF, pClassId, pERound)
    End Sub

    Private Sub SetFinalOrderPoint(ByVal pClassId As Integer, ByVal pERound As Integer)
        Call SetOrderPoint(CHeatType.HeatTypeFinal, pClassId, pERound)
    End Sub

    Private Sub SetCPOrderPointRe(ByVal pClassId As Integer, ByVal pERound As Integer)
        Call SetOrderPoint(CHeatType.HeatTypeCP, pClassId, pERound, 0)
    End Sub

    Private Sub SetQfOrderPointRe(ByVal pClassId As Integer, ByVal pERound As Integer)
        Call SetOrderPoint(CHeatType.HeatTypeQF, pClassId, pERound, 0)
    End Sub

    Private Sub SetFinalOrderPointRe(ByVal pClassId As Integer, ByVal pERound As Integer)
        Call SetOrderPoint(CHeatType.HeatTypeFinal, pClassId, pERound, 0)
    End Sub


    ''' <summary>
    ''' Input order: each entry's own id is copied into the chosen order column, so entries start in
    ''' id order. pTarget must be one of the three CHeatType values handled below to select that
    ''' column.
    ''' </summary>
    Private Sub SetOrderInput(ByVal pTarget As Integer, ByVal pClassId As Integer)
        Dim lCom As SQLiteCommand
        Dim lSql As String
        Dim lTable As DataTable
        Dim lAdapter As SQLiteDataAdapter
        Dim lRand As Random
        Dim iRow As Integer
        ' The source column is always id, so this strategy ignores any previous session's results.
        Dim strSource As String = "id"

        Dim strTarget As String = ""
        Select Case pTarget
            Case CHeatType.HeatTypeCP
                strTarget = "cp_order"
            Case CHeatType.HeatTypeQF
                strTarget = "qf_order"
            Case CHeatType.HeatTypeFinal
                strTarget = "final_order"
        End Select

        lSql = "select * from m_entry where event_id = " & FormMain.mEvent.EventID.ToString & " and class_id = " & pClassId.ToString() & " order by id"
        lTable = New DataTable
        lAdapter = New SQLiteDataAdapter(lSql, FormMain.con)
        lTable.Clear()
        lAdapter.Fill(lTable)
        lAdapter.Dispose()
        lRand = New Random
        ' Each entry is updated with its own command, inside whatever transaction the caller
        ' opened.
        For iRow = 0 To lTable.Rows.Count - 1
            lCom = FormMain.con.CreateCommand
            lCom.CommandText = "update m_entry set " & strTarget & " = " & lTable.Rows(iRow).Item(strSource).ToString & " where id = " & lTable.Rows(iRow).Item("id").ToString
            lCom.ExecuteNonQuery()
            lCom.Dispose()
        Next
    End Sub

    ''' <summary>
    ''' Untouched order carries an earlier session's order forward. CP keeps cp_order as it is, QF
    ''' copies cp_order, and final copies qf_order. The value is written back per entry as read, so
    ''' ties and gaps from the source column are kept.
    ''' </summary>
    Private Sub SetOrderUntouched(ByVal pTarget As Integer, ByVal pClassId As Integer)
        Dim lCom As SQLiteCommand
        Dim lSql As String
        Dim lTable As DataTable
        Dim lAdapter As SQLiteDataAdapter
        Dim iRow As Integer

        Dim strSource As String = ""
        Dim strTarget As String = ""
        ' The source column depends on the target. The CP case reads and writes the same column,
        ' which leaves the values unchanged.
        Select Case pTarget
            Case CHeatType.HeatTypeCP
                strSource = "cp_order"
                strTarget = "cp_order"
            Case CHeatType.HeatTypeQF
                strSource = "cp_order"
                strTarget = "qf_order"
            Case CHeatType.HeatTypeFinal
                strSource = "qf_order"
                strTarget = "final_order"
        End Select

        lSql = "select * from m_entry " & _
               " where event_id = " & FormMain.mEvent.EventID.ToString & " and class_id = " & pClassId.ToString() & _
               " order by id"
        lTable = New DataTable
        lAdapter = New SQLiteDataAdapter(lSql, FormMain.con)
        lTable.Clear()
        lAdapter.Fill(lTable)
        lAdapter.Dispose()
        For iRow = 0 To lTable.Rows.Count - 1
            lCom = FormMain.con.CreateCommand
            lCom.CommandText = "update m_entry set " & strTarget & " = " & lTable.Rows(iRow).Item(strSource).ToString & " where id = " & lTable.Rows(iRow).Item("id").ToString
            lCom.ExecuteNonQuery()
            lCom.Dispose()
        Next
    End Sub

    ''' <summary>
    ''' Random order: each entry gets an independent random value from 0 to 199. Values can repeat,
    ''' and the grouping reader's secondary sort on id then decides the order among equal values.
    ''' </summary>
    Private Sub SetOrderRnd(ByVal pTarget As Integer, ByVal pClassId As Integer)
        Dim strTarget As String = ""
        Select Case pTarget
            Case CHeatType.HeatTypeCP
                strTarget = "cp_order"
            Case CHeatType.HeatTypeQF
                strTarget = "qf_order"
            Case CHeatType.HeatTypeFinal
                strTarget = "final_order"
        End Select

        Dim lCom As SQLiteCommand
        Dim lSql As String = "select * from m_entry where event_id = " & FormMain.mEvent.EventID.ToString & " and class_id = " & pClassId.ToString() & " order by id"
        Dim lTable As New DataTable
        Dim lAdapter As New SQLiteDataAdapter(lSql, FormMain.con)
        lTable.Clear()
        lAdapter.Fill(lTable)
        lAdapter.Dispose()
        ' One Random instance is created per call and shared across all entries of the class.
        Dim lRand As New Random
        For iRow As Integer = 0 To lTable.Rows.Count - 1
            lCom = FormMain.con.CreateCommand
            ' Next(200) returns 0 through 199, so classes with more than 200 entries are sure to
            ' have duplicate order values.
            lCom.CommandText = "update m_entry set " & strTarget & "=" & lRand.Next(200).ToString & " where id = " & lTable.Rows(iRow).Item("id").ToString
            lCom.ExecuteNonQuery()
            lCom.Dispose()
        Next
    End Sub

    ''' <summary>
    ''' Ranks entries by best lap from result_best for the round code pTarget - pSrcOffset, which is
    ''' the value one below the target by default. It writes ranks 1, 2, 3 and so on into the order
    ''' column. Example: id 5 at 12.3, id 7 with no result, and id 9 at 11.8 give id 9 → 1, id 5 →
    ''' 2, id 7 → 3.
    ''' </summary>
    Private Sub SetOrderBestLap(ByVal pTarget As Integer, ByVal pClassId As Integer, Optional ByVal pSrcOffset As Integer = 1)
        Dim lCom As SQLiteCommand
        Dim lSql As String
        Dim lTable As DataTable
        Dim lAdapter As SQLiteDataAdapter
        Dim iRow As Integer

        Dim strTarget As String = ""
        Select Case pTarget
            Case CHeatType.HeatTypeCP
                strTarget = "cp_order"
            Case CHeatType.HeatTypeQF
                strTarget = "qf_order"
            Case CHeatType.HeatTypeFinal
                strTarget = "final_order"
        End Select

        Dim sql As New StringBuilder
        sql.Append("select * from (")
        ' The left join keeps entries with no result row, and the case turns their missing lap
        ' into 999999. That places them after any faster real lap, with id breaking ties.
        sql.Append("select id, m.tp_no, case when best_lap is null then 999999 else best_lap end best_lap from")
        ' The join is on tp_no. If result_best holds several rows for one tp_no in that round, the
        ' entry appears more than once and ends with the rank of its last row.
        sql.Append(" (select id, tp_no from m_entry where event_id = " & FormMain.mEvent.EventID.ToString & " and class_id = " & pClassId.ToString & ")" & _
                   " as m left join" & _
                   " (select * from result_best" & _
                   " where event_id = " & FormMain.mEvent.EventID.ToString & " and class_id = " & pClassId.ToString & " and round_cd = " & (pTarget - pSrcOffset).ToString & " )" & _
                   "as bl" & _
                   " on m.tp_no=bl.tp_no" & _
                   ")" & _
                   "order by best_lap is null asc, best_lap asc, id")
        lSql = sql.ToString

        lTable = New DataTable
        lAdapter = New SQLiteDataAdapter(lSql, FormMain.con)
        lTable.Clear()
        lAdapter.Fill(lTable)
        lAdapter.Dispose()

        ' The rank written is the row position plus one, so the order values are always dense from
        ' 1.
        For iRow = 0 To lTable.Rows.Count - 1
            lCom = FormMain.con.CreateCommand
            lCom.CommandText = "update m_entry set " & strTarget & "=" & (iRow + 1).ToString & " where id = " & lTable.Rows(iRow).Item("id").ToString
            lCom.ExecuteNonQuery()
            lCom.Dispose()
        Next
    End Sub

    ''' <summary>
    ''' The same ranking as SetOrderBestLap but on cont_best_lap. Entries with no result row get
    ''' 999999 and sort last, and ties fall back to id.
    ''' </summary>
    Private Sub SetOrderContBestLap(ByVal pTarget As Integer, ByVal pClassId As Integer, Optional ByVal pSrcOffset As Integer = 1)
        Dim lCom As SQLiteCommand
        Dim lSql As String
        Dim lTable As DataTable
        Dim lAdapter As SQLiteDataAdapter
        Dim iRow As Integer

        Dim strTarget As String = ""
        Select Case pTarget
            Case CHeatType.HeatTypeCP
                strTarget = "cp_order"
            Case CHeatType.HeatTypeQF
                strTarget = "qf_order"
            Case CHeatType.HeatTypeFinal
                strTarget = "final_order"
        End Select

        Dim sql As New StringBuilder
        sql.Append("select * from (")
        ' The computed column keeps the name cont_best_lap, so the outer order by sorts the
        ' substituted values.
        sql.Append("select id, m.tp_no, case when cont_best_lap is null then 999999 else cont_best_lap end cont_best_lap from")
        sql.Append(" (select id, tp_no from m_entry where event_id = " & FormMain.mEvent.EventID.ToString & " and class_id = " & pClassId.ToString & ")" & _
                   " as m left join" & _
                   " (select * from result_best" & _
                   " where event_id = " & FormMain.mEvent.EventID.ToString & " and class_id = " & pClassId.ToString & " and round_cd = " & (pTarget - pSrcOffset).ToString & " )" & _
                   " as bl" & _
                   " on m.tp_no=bl.tp_no" & _
                   ")" & _
                   "order by cont_best_lap is null asc, cont_best_lap asc, id")
        lSql = sql.ToString

        lTable = New DataTable
        lAdapter = New SQLiteDataAdapter(lSql, FormMain.con)
        lTable.Clear()
        lAdapter.Fill(lTable)
        lAdapter.Dispose()

        For iRow = 0 To lTable.Rows.Count - 1
            lCom = FormMain.con.CreateCommand
            lCom.CommandText = "update m_entry set " & strTarget & "=" & (iRow + 1).ToString & " where id = " & lTable.Rows(iRow).Item("id").ToString
            lCom.ExecuteNonQuery()
            lCom.Dispose()
        Next
    End Sub

    ''' <summary>
    ''' Ranks entries by laps completed, most first, then by best_time, lowest first, then by id,
    ''' from result_best for round pTarget - pSrcOffset. Example: A with 10 laps in 300.5, B with 10
    ''' laps in 298.0, and C with 9 laps give B → 1, A → 2, C → 3.
    ''' </summary>
    Private Sub SetOrderBestTime(ByVal pTarget As Integer, ByVal pClassId As Integer, Optional ByVal pSrcOffset As Integer = 1)
        Dim lCom As SQLiteCommand
        Dim lSql As String
        Dim lTable As DataTable
        Dim lAdapter As SQLiteDataAdapter
        Dim iRow As Integer

        Dim strTarget As String = ""
        Select Case pTarget
            Case CHeatType.HeatTypeCP
                strTarget = "cp_order"
            Case CHeatType.HeatTypeQF
                strTarget = "qf_order"
            Case CHeatType.HeatTypeFinal
                strTarget = "final_order"
        End Select

        Dim sql As New StringBuilder
        sql.Append("select * from (")
        ' An entry with no result gets laps -1 and time 0, so it sorts after every entry with zero
        ' or more laps. Among such entries, id decides the order.
        sql.Append("select id, m.tp_no, case when laps is null then -1 else laps end laps, case when best_time is null then 0 else best_time end session_time from")
        sql.Append(" (select id, tp_no from m_entry where event_id = " & FormMain.mEvent.EventID.ToString & " and class_id = " & pClassId.ToString & ")" & _
                   "as m left join" & _
                   " (select tp_no, best_time_laps laps, best_time from result_best" & _
                   " where event_id = " & FormMain.mEvent.EventID.ToString & " and class_id = " & pClassId.ToString & " and round_cd = " & (pTarget - pSrcOffset).ToString & " )" & _
                   " as br" & _
                   " on m.tp_no=br.tp_no" & _
                   ") " & _
                   "order by laps desc, session_time, id")
        lSql = sql.ToString

        lTable = New DataTable
        lAdapter = New SQLiteDataAdapter(lSql, FormMain.con)
        lTable.Clear()
        lAdapter.Fill(lTable)
        lAdapter.Dispose()

        ' The ranks are written as 1 to n in query order, overwriting any earlier value in the
        ' target order column.
        For iRow = 0 To lTable.Rows.Count - 1
            lCom = FormMain.con.CreateCommand
            lCom.CommandText = "update m_entry set " & strTarget & "=" & (iRow + 1).ToString & " where id = " & lTable.Rows(iRow).Item("id").ToString
            lCom.ExecuteNonQuery()
            lCom.Dispose()
        Next
    End Sub
End Class
