' Loads one race event and its classes from an SQLite database, edits and stores them, and turns
' the round, class and heat combo selections into race settings. FindByID is the entry point: it
' clears all state, reads the m_event row and the m_class rows into the public fields and
' ClassList, and then builds the combo text lists. RaceIdentifySetFromCombo and the ComboIndexTo
' helpers parse those list strings back into codes, so they depend on the exact text that
' SetCmbList writes. Update, Write and Delete change m_event inside BEGIN/COMMIT on the shared
' connection. The four Update*DriverList methods refill DataTables that stay the same objects for
' the life of the instance.
Imports System.Data.SQLite
Public Class CEvent

    ''' <summary>
    ''' The connection passed to the constructor replaces this initial instance, and every query
    ''' here runs on it.
    ''' </summary>
    Private _connection As New SQLiteConnection
    'イベント１行*************************
    Public EventNameList As New List(Of EventInfoBasic)
    Public EventID As Integer = 0
    Public EventName As String = ""
    Public Firstdate As Date = Today
    Public EventDates As Integer = 1
    Public CPRaceCount As Integer = 0
    ''' <summary>
    ''' These starting counts apply only until the first FindByID, because ClearEvent sets all three
    ''' round counts to zero before the row is read.
    ''' </summary>
    Public QFRaceCount As Integer = 2
    Public FinalRaceCount As Integer = 1
    ''' <summary>
    ''' Kept in m_class id order, with one entry per line of CmbClassList. A class combo index
    ''' therefore also indexes this list.
    ''' </summary>
    Public ClassList As New List(Of CRaceClass)
    Public CmbRoundList As New List(Of String)
    Public CmbClassList As New List(Of String)
    ''' <summary>
    ''' Filled only by RaceIdentifySetFromCombo, from the heat count of the chosen class and round.
    ''' </summary>
    Public CmbHeatList As New List(Of String)

    ''' <summary>
    ''' Rewritten field by field on each RaceIdentifySetFromCombo call. The same instance is always
    ''' returned.
    ''' </summary>
    Private _raceIdentify As New CRaceIdentify
    Public ReadOnly Property RaceIdentify As CRaceIdentify
        Get
            Return _raceIdentify
        End Get
    End Property


    Private _currentRaceMode As CDecoder.RaceModeType
    Public ReadOnly Property CurrentRaceMode As CDecoder.RaceModeType
        Get
            Return _currentRaceMode
        End Get
    End Property
    Private _currentStartMode As CDecoder.StartModeType
    Public ReadOnly Property CurrentStartMode As CDecoder.StartModeType
        Get
            Return _currentStartMode
        End Get
    End Property
    Private _currentRaceType As CRaceClass.RaceType
    Public ReadOnly Property CurrentRaceType As CRaceClass.RaceType
        Get
            Return _currentRaceType
        End Get
    End Property
    Private _currentRaceTime As Integer
    Public ReadOnly Property CurrentRaceTime As Integer
        Get
            Return _currentRaceTime
        End Get
    End Property
    Private _currentRaceLap As Integer
    Public ReadOnly Property CurrentRaceLap As Integer
        Get
            Return _currentRaceLap
        End Get
    End Property
    Private _currentRaceCount As Integer
    Public ReadOnly Property CurrentRaceCount As Integer
        Get
            Return _currentRaceCount
        End Get
    End Property
    Private _currentRaceNum As Integer
    Public ReadOnly Property RaceNum As Integer
        Get
            Return _currentRaceNum
        End Get
    End Property

    ''' <summary>
    ''' No data is read here. The fields keep their starting values until FindByID is called.
    ''' </summary>
    Public Sub New(ByVal pConnection As SQLiteConnection)
        _connection = pConnection
    End Sub

    ''' <summary>
    ''' The order matters. ClearEvent empties ClassList because GetClassInfo only appends to it, and
    ''' SetCmbList needs the round counts and classes already loaded.
    ''' </summary>
    Public Sub FindByID(ByVal pId As Integer)

        ClearEvent()

        EventID = pId

        GetEventInfo(pId)
        GetClassInfo(pId)
        SetCmbList()

    End Sub

    ''' <summary>
    ''' Reads the same ID again from the database, which drops any unsaved changes to the fields.
    ''' </summary>
    Public Sub ReLoad()

        FindByID(EventID)

    End Sub

    ''' <summary>
    ''' Any exception from BEGIN is caught and ignored, so the statements that follow still run,
    ''' outside an explicit transaction.
    ''' </summary>
    Private Sub TrStart()

        Try
            Dim cmd As SQLiteCommand
            cmd = _connection.CreateCommand
            cmd.CommandText = "BEGIN"
            cmd.ExecuteNonQuery()
            cmd.Dispose()

        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Like TrStart, a failing COMMIT is swallowed, so callers cannot tell whether the change was
    ''' committed.
    ''' </summary>
    Private Sub TrCommit()
        Try
            Dim cmd As SQLiteCommand
            cmd = _connection.CreateCommand
            cmd.CommandText = "COMMIT"
            cmd.ExecuteNonQuery()
            cmd.Dispose()

        Catch ex As Exception

        End Try


    End Sub

    ''' <summary>
    ''' Takes the next ID from the sys_id_seq counter row named EventId. It increments first and
    ''' then reads, so a stored value of 4 becomes 5 and 5 is returned.
    ''' </summary>
    Public Function GetNewEventId() As Integer

        Dim cmd As SQLiteCommand
        Dim nIdVal As Integer = 0
        Dim sIdName As String = "EventId"

        cmd = _connection.CreateCommand
        cmd.CommandText = "update sys_id_seq set value = value+1 where id_name = '" + sIdName + "'"
        cmd.ExecuteNonQuery()
        cmd.Dispose()

        cmd = _connection.CreateCommand
        cmd.CommandText = "select * from sys_id_seq where id_name = '" + sIdName + "'"
        Dim dr As SQLiteDataReader
        dr = cmd.ExecuteReader
        ' Read is called before HasRows. HasRows only reports whether the query matched a row, so
        ' the result does not depend on what Read returned.
        dr.Read()

        If dr.HasRows() Then
            nIdVal = dr("value").ToString()

        Else
            cmd = _connection.CreateCommand
            cmd.CommandText = "insert into sys_id_seq values('" + sIdName + "', 1)"
            cmd.ExecuteNonQuery()
            cmd.Dispose()

            nIdVal = 1


        End If


        dr.Close()
        cmd.Dispose()


        Return nIdVal


    End Function
    ''' <summary>
    ''' Gives the loaded event a new ID and a " copy" name suffix, and writes every class under that
    ''' ID. Copy stores only class rows; Write inserts the m_event row for the current EventID.
    ''' </summary>
    Public Sub Copy()
        EventID = GetNewEventId()
        EventName = EventName + " copy"

        For i As Integer = 0 To ClassList.Count - 1
            ClassList(i).EventId = EventID
            ' The class rows are written through FormMain.con, not through the connection this
            ' instance was built with.
            ClassList(i).Write(FormMain.con)

        Next


    End Sub
    ''' <summary>
    ''' Overwrites the m_event row that matches EventID with all current field values. The combo
    ''' lists are rebuilt afterwards because the round counts may have changed.
    ''' </summary>
    Public Sub Update()


        TrStart()

        Dim cmd As SQLiteCommand
        cmd = _connection.CreateCommand
        ' The event name goes through a parameter, while the numbers and the date are placed in
        ' the SQL text. The date is written as yyyy/MM/dd.
        cmd.CommandText = "update m_event set id = " + EventID.ToString() + ", event_name = @event_name, first_date = '" + Firstdate.ToString("yyyy/MM/dd") + "', event_dates = " + EventDates.ToString() + ", " + " cp_count = " + CPRaceCount.ToString() + ", " + "qf_count = '" + QFRaceCount.ToString() + "', " + "final_count = " + FinalRaceCount.ToString() + " where id = " + EventID.ToString()
        cmd.Parameters.AddWithValue("@event_name", EventName)
        cmd.ExecuteNonQuery()
        cmd.Dispose()
        TrCommit()



        SetCmbList()
    End Sub

    ''' <summary>
    ''' Inserts a new m_event row with the current EventID, so EventID must not already exist in the
    ''' table, for example a value from GetNewEventId.
    ''' </summary>
    Public Sub Write()
        TrStart()
        Dim cmd As SQLiteCommand
        cmd = _connection.CreateCommand
        cmd.CommandText = "insert into m_event(id, event_name, first_date, event_dates, cp_count, qf_count, final_count) " + " values(" + EventID.ToString + ", @event_name, '" + Firstdate.ToString("yyyy/MM/dd") + "', " + EventDates.ToString + ", " + CPRaceCount.ToString + ", " + QFRaceCount.ToString + ", " + FinalRaceCount.ToString + ")"
        cmd.Parameters.AddWithValue("@event_name", EventName)
        cmd.ExecuteNonQuery()
        cmd.Dispose()
        TrCommit()

        SetCmbList()
    End Sub

    ''' <summary>
    ''' Deleting keeps the row and negates its id, so event 7 is stored as -7. GetEventNameList
    ''' lists only ids above zero, which hides the event.
    ''' </summary>
    Public Sub Delete()

        TrStart()

        Dim cmd As SQLiteCommand

        cmd = _connection.CreateCommand
        ' Deleting an event whose negated id already exists would give two rows with that id.
        cmd.CommandText = "update m_event set id = " + (EventID * -1).ToString() + " where id = " + EventID.ToString()
        cmd.ExecuteNonQuery()
        cmd.Dispose()
        TrCommit()

        ClearEvent()

    End Sub
    ''' <summary>
    ''' Copies the fields only when exactly one row matches. With no match, the values that
    ''' ClearEvent set stay in place.
    ''' </summary>
    Private Sub GetEventInfo(ByVal pEventId As Integer)

        Dim dt As New DataTable
        Dim sql As String
        Dim da As SQLiteDataAdapter

        sql = "select * from m_event where id='" + pEventId.ToString + "'"
        da = New SQLiteDataAdapter(sql, _connection)
        da.Fill(dt)

        If dt.Rows.Count = 1 Then
            EventName = dt.Rows(0).Item("event_name")
            ' The stored date text is converted back to a Date when it is assigned to Firstdate.
            Firstdate = dt.Rows(0).Item("first_date").ToString()
            EventDates = dt.Rows(0).Item("event_dates")
            CPRaceCount = dt.Rows(0).Item("cp_count")
            QFRaceCount = dt.Rows(0).Item("qf_count")
            FinalRaceCount = dt.Rows(0).Item("final_count")

        End If
        dt.Dispose()


    End Sub

    ''' <summary>
    ''' Builds one CRaceClass per m_class row of the event, for the CP, QF and Final rounds.
    ''' </summary>
    Private Sub GetClassInfo(ByVal pEventId As Integer)
        Dim dt As New DataTable
        Dim sql As String
        Dim da As SQLiteDataAdapter

        ' Sorting by id fixes the order that SetCmbList, RaceIdentifySetFromCombo and the
        ' race-number sum all rely on.
        sql = "select * from m_class where event_id='" + pEventId.ToString + "' order by id"
        da = New SQLiteDataAdapter(sql, _connection)

        da.Fill(dt)

        Dim oRaceClass As CRaceClass
        For i As Integer = 0 To dt.Rows.Count - 1
            oRaceClass = New CRaceClass

            With oRaceClass
                .ID = dt.Rows(i).Item("id")
                .EventId = pEventId
                .ClassName = dt.Rows(i).Item("class_name").ToString()
                .CPRaceMode = dt.Rows(i).Item("cp_race_mode")
                .CPRaceTime = dt.Rows(i).Item("cp_race_time")
                .CPRaceType = dt.Rows(i).Item("cp_race_type")
                .CPStartType = dt.Rows(i).Item("cp_start_type")
                .CPHeatMaxSize = dt.Rows(i).Item("cp_heat_max_size")
                .CPHeatCount = dt.Rows(i).Item("cp_heat_count")
                .CPGridOrder = dt.Rows(i).Item("cp_grid_order")
                .CPPointNumber = dt.Rows(i).Item("cp_point_num")

                .QFRaceMode = dt.Rows(i).Item("qf_race_mode")
                .QFRaceTime = dt.Rows(i).Item("qf_race_time")
                .QFRaceType = dt.Rows(i).Item("qf_race_type")
                .QFStartType = dt.Rows(i).Item("qf_start_type")
                .QFHeatMaxSize = dt.Rows(i).Item("qf_heat_max_size")
                .QFHeatCount = dt.Rows(i).Item("qf_heat_count")
                .QFGridOrder = dt.Rows(i).Item("qf_grid_order")
                .QFPointNumber = dt.Rows(i).Item("qf_point_num")

                .FinalRaceMode = dt.Rows(i).Item("final_race_mode")
                .FinalRaceTime = dt.Rows(i).Item("final_race_time")
                .FinalRaceType = dt.Rows(i).Item("final_race_type")
                ' Finals keep a separate time and heat size for the A main.
                ' RaceIdentifySetFromCombo picks FinalRaceTimeA when the heat named "Main A" is
                ' chosen.
                .FinalRaceTimeA = dt.Rows(i).Item("final_race_time_a")
                .FinalStartType = dt.Rows(i).Item("final_start_type")
                .FinalHeatMaxSize = dt.Rows(i).Item("final_heat_max_size")
                .FinalHeatMaxSizeA = dt.Rows(i).Item("final_heat_max_size_a")
                .FinalHeatCount = dt.Rows(i).Item("final_heat_count")
                .FinalGridOrder = dt.Rows(i).Item("final_grid_order")
                .FinalPointNumber = dt.Rows(i).Item("final_point_num")
            End With

            ClassList.Add(oRaceClass)


        Next

        dt.Dispose()

    End Sub

    ''' <summary>
    ''' With counts CP=1, QF=2 and Final=1 the round list is "CP 1", "QF 1", "QF 2", "Final 1". The
    ''' parsers read the first two characters as the round code and the number from index 3, or from
    ''' index 6 for "Final ".
    ''' </summary>
    Private Sub SetCmbList()

        CmbRoundList.Clear()

        For nCp As Integer = 1 To CPRaceCount
            CmbRoundList.Add("CP " + nCp.ToString())
        Next

        For nQF As Integer = 1 To QFRaceCount
            CmbRoundList.Add("QF " + nQF.ToString())
        Next

        For nFi As Integer = 1 To FinalRaceCount
            CmbRoundList.Add("Final " + nFi.ToString())
        Next

        CmbClassList.Clear()
        For nClass As Integer = 0 To ClassList.Count - 1
            ' Each class entry has the form "ID: Name", and the parsers split it at the colon.
            CmbClassList.Add(ClassList(nClass).ID.ToString + ": " + ClassList(nClass).ClassName)
        Next


    End Sub

    Public Function AddClassInfo() As Integer
        Return 0
    End Function

    ''' <summary>
    ''' EventDates is not reset here and keeps its last value.
    ''' </summary>
    Private Sub ClearEvent()

        EventID = 0
        EventName = ""
        Firstdate = Today
        CPRaceCount = 0
        QFRaceCount = 0
        FinalRaceCount = 0
        CmbRoundList.Clear()
        CmbClassList.Clear()
        CmbHeatList.Clear()
        ClassList.Clear()

    End Sub

    ''' <summary>
    ''' Reloads the whole list on each call, dropping earlier entries.
    ''' </summary>
    Public Sub GetEventNameList()

        Dim dt As New DataTable
        Dim sql As String
        Dim da As SQLiteDataAdapter

        sql = "select * from m_event where id > 0 order by id desc"
        da = New SQLiteDataAdapter(sql, _connection)
        da.Fill(dt)

        Dim oEventInfo As EventInfoBasic
        With EventNameList
            .Clear()
            For i As Integer = 0 To dt.Rows.Count - 1
                oEventInfo = New EventInfoBasic
                oEventInfo.EventID = dt.Rows(i).Item("id")
                oEventInfo.EventName = dt.Rows(i).Item("event_name").ToString()
                oEventInfo.EventFirstDate = dt.Rows(i).Item("first_date").ToString()
                .Add(oEventInfo)
            Next

        End With

        dt.Dispose()

    End Sub
    ''' <summary>
    ''' Fills RaceIdentify and the current race settings from the three combo indexes. An index of
    ''' -1 means nothing is selected; with no round, the round fields keep their values and a chosen
    ''' class gets no heats.
    ''' </summary>
    Public Sub RaceIdentifySetFromCombo(ByVal pRoundIndex As Integer, _
                                        ByVal pClassIndex As Integer, _
                                        ByVal pHeatIndex As Integer)

        Dim nRaceNum As Integer

        With _raceIdentify
            .EventID = EventID
            ' A round index of -1 gives an empty selector that matches no Case, so RoundCD,
            ' RoundNum and RoundName keep their earlier values.
            Select Case If(pRoundIndex > -1, CmbRoundList(pRoundIndex).Substring(0, 2), "")
                Case "CP"   'CP
                    .RoundCD = CDecoder.RoundCdType.rcCP
                    .RoundNum = CmbRoundList(pRoundIndex).Substring(3)
                    .RoundName = "CP " + _raceIdentify.RoundNum.ToString
                Case "QF"   'QF
                    .RoundCD = CDecoder.RoundCdType.rcQF
                    .RoundNum = CmbRoundList(pRoundIndex).Substring(3)
                    .RoundName = "QF " + _raceIdentify.RoundNum.ToString
                Case "Fi"   'Final
                    .RoundCD = CDecoder.RoundCdType.rcFinal
                    ' "Final 2".Substring(6) is "2". Assigning that text to RoundNum converts it
                    ' to a number.
                    .RoundNum = CmbRoundList(pRoundIndex).Substring(6)
                    .RoundName = "Final " + _raceIdentify.RoundNum.ToString
            End Select

            If pClassIndex > -1 Then
                Dim strSprit() As String
                strSprit = CmbClassList(pClassIndex).Split(":")
                ' For "3: Open", ClassID becomes 3 and ClassName becomes "Open". A class name that
                ' contains a colon is cut at that colon.
                .ClassID = strSprit(0)
                .ClassName = strSprit(1).Trim
            Else
                .ClassID = 0
                .ClassName = ""
            End If

            ' When no class is chosen, CmbHeatList is not cleared and keeps its entries from the
            ' last call.
            If pClassIndex > -1 And ClassList.Count > 0 Then
                Dim nHeatCount As Integer = 0

                ' With no round chosen, nHeatCount stays 0, so the loop below never reads
                ' CmbRoundList(-1).
                Select Case If(pRoundIndex > -1, CmbRoundList(pRoundIndex).Substring(0, 2), "")
                    Case "CP"   'CP
                        nHeatCount = ClassList(pClassIndex).CPHeatCount
                    Case "QF"   'QF
                        nHeatCount = ClassList(pClassIndex).QFHeatCount
                    Case "Fi"   'Final
                        nHeatCount = ClassList(pClassIndex).FinalHeatCount
                End Select

                CmbHeatList.Clear()
                For i As Integer = 0 To nHeatCount - 1
                    If CmbRoundList(pRoundIndex).Substring(0, 2) = "Fi" Then
                        ' Final heats are listed from the lowest main to the top one. With 3
                        ' heats, i=0,1,2 gives Chr(67), Chr(66), Chr(65), which are "Main C",
                        ' "Main B", "Main A".
                        CmbHeatList.Add("Main " + Chr(nHeatCount - 1 - i + 65))
                    Else
                        CmbHeatList.Add("Heat " + (i + 1).ToString)
                    End If
                Next
            End If

            ' An index past the end of the new heat list falls back to the first heat, and so does
            ' the race number below. This can happen after switching to a class with fewer heats.
            If pHeatIndex > -1 And CmbHeatList.Count > 0 Then
                If CmbHeatList.Count > pHeatIndex Then
                    .HeatName = CmbHeatList(pHeatIndex)
                Else
                    .HeatName = CmbHeatList(0)
                    ' Resetting pHeatIndex here also makes the race number below count from the
                    ' first heat.
                    pHeatIndex = 0
                End If
            Else
                .HeatName = ""
            End If

        End With

        '###Raceset
        '１つコンボが取れていればoK
        If pClassIndex > -1 And ClassList.Count > 0 Then
            ' If RoundCD matches none of the three cases, all current settings keep their previous
            ' values.
            Select Case _raceIdentify.RoundCD
                Case CDecoder.RoundCdType.rcCP
                    _currentRaceMode = ClassList(pClassIndex).CPRaceMode
                    _currentStartMode = ClassList(pClassIndex).CPStartType
                    _currentRaceTime = ClassList(pClassIndex).CPRaceTime
                    _currentRaceLap = ClassList(pClassIndex).CPRaceTime
                    _currentRaceType = ClassList(pClassIndex).CPRaceType
                    _currentRaceCount = CPRaceCount

                Case CDecoder.RoundCdType.rcQF
                    _currentRaceMode = ClassList(pClassIndex).QFRaceMode
                    _currentStartMode = ClassList(pClassIndex).QFStartType
                    _currentRaceTime = ClassList(pClassIndex).QFRaceTime
                    _currentRaceLap = ClassList(pClassIndex).QFRaceTime
                    _currentRaceType = ClassList(pClassIndex).QFRaceType
                    _currentRaceCount = QFRaceCount

                Case CDecoder.RoundCdType.rcFinal
                    _currentRaceMode = ClassList(pClassIndex).FinalRaceMode
                    _currentStartMode = ClassList(pClassIndex).FinalStartType
                    ' HeatName.Substring(5) is the letter after "Main ", so only the A main uses
                    ' the A time. The length check skips the test when no heat is chosen.
                    If _raceIdentify.HeatName.Count > 0 AndAlso _raceIdentify.HeatName.Substring(5) = "A" Then
                        _currentRaceTime = ClassList(pClassIndex).FinalRaceTimeA
                        _currentRaceLap = ClassList(pClassIndex).FinalRaceTimeA
                    Else
                        _currentRaceTime = ClassList(pClassIndex).FinalRaceTime
                        _currentRaceLap = ClassList(pClassIndex).FinalRaceTime
                    End If
                    _currentRaceType = ClassList(pClassIndex).FinalRaceType
                    _currentRaceCount = FinalRaceCount


            End Select
        Else
            ' With no class chosen, the mode falls back to Endurance with a staggered start and
            ' zero time and laps. Race type and race count are left unchanged.
            _currentRaceMode = CDecoder.RaceModeType.Endurance
            _currentStartMode = CDecoder.StartModeType.smStagger
            _currentRaceTime = 0
            _currentRaceLap = 0
        End If

        ' The race number counts heats across classes in ClassList order within the chosen round.
        ' For classes with 2 and 3 CP heats, class index 1 and heat index 0 give 2 + 0 + 1 = 3.
        nRaceNum = 0
        For i As Integer = 0 To pClassIndex - 1
            Select Case _raceIdentify.RoundCD
                Case CDecoder.RoundCdType.rcCP
                    nRaceNum += ClassList(i).CPHeatCount
                Case CDecoder.RoundCdType.rcQF
                    nRaceNum += ClassList(i).QFHeatCount
                Case CDecoder.RoundCdType.rcFinal
                    nRaceNum += ClassList(i).FinalHeatCount
            End Select
        Next
        ' With no class and no heat chosen the loop is skipped and the result is -1 + 1 = 0.
        nRaceNum += pHeatIndex + 1

        _currentRaceNum = nRaceNum


    End Sub

    ''' <summary>
    ''' Returns the number before the colon of the class entry, or 0 when nothing is selected.
    ''' </summary>
    Public Sub ComboIndexToClassId(ByVal pItemIndex As Integer, _
                                   ByRef pClassID As Integer)
        If pItemIndex > -1 Then
            Dim strSprit() As String
            strSprit = CmbClassList(pItemIndex).Split(":")
            pClassID = strSprit(0)
        Else
            pClassID = 0
        End If
    End Sub

    ''' <summary>
    ''' Parses the round entry the same way as RaceIdentifySetFromCombo. With no selection it
    ''' returns CP round 1.
    ''' </summary>
    Public Sub ComboIndexToRoundCdAndNum(ByVal pItemIndex As Integer, _
                                         ByRef pRoundCd As CDecoder.RoundCdType, _
                                         ByRef pRoundNum As Integer)

        If pItemIndex > -1 Then
            Select Case CmbRoundList(pItemIndex).Substring(0, 2)
                Case "CP"   'CP
                    pRoundCd = CDecoder.RoundCdType.rcCP
                    pRoundNum = CmbRoundList(pItemIndex).Substring(3)
                Case "QF"   'QF
                    pRoundCd = CDecoder.RoundCdType.rcQF
                    pRoundNum = CmbRoundList(pItemIndex).Substring(3)
                Case "Fi"   'Final
                    pRoundCd = CDecoder.RoundCdType.rcFinal
                    pRoundNum = CmbRoundList(pItemIndex).Substring(6)
            End Select
        Else
            pRoundCd = CDecoder.RoundCdType.rcCP
            pRoundNum = 1
        End If

    End Sub


    ''' <summary>
    ''' Both indexes must be chosen to read the class setting, otherwise the result is BestLap. The
    ''' class index indexes ClassList directly.
    ''' </summary>
    Public Sub ComboIndexToRaceType(ByVal pClassIndex As Integer, ByVal pRoundIndex As Integer, ByRef pRaceType As CRaceClass.RaceType)
        If pClassIndex > -1 And pRoundIndex > -1 Then
            Select Case CmbRoundList(pRoundIndex).Substring(0, 2)
                Case "CP"   'CP
                    pRaceType = ClassList(pClassIndex).CPRaceType
                Case "QF"   'QF
                    pRaceType = ClassList(pClassIndex).QFRaceType
                Case "Fi"   'Final
                    pRaceType = ClassList(pClassIndex).FinalRaceType
            End Select
        Else
            pRaceType = CRaceClass.RaceType.BestLap
        End If

    End Sub

    ''' <summary>
    ''' Does the same lookup as ComboIndexToRaceType, but takes the round as a code instead of a
    ''' combo index.
    ''' </summary>
    Public Sub GetRaceType(ByVal pClassIndex As Integer, ByVal pRoundCD As CDecoder.RoundCdType, ByRef pRaceType As CRaceClass.RaceType)
        If pClassIndex > -1 Then
            Select Case pRoundCD
                Case CDecoder.RoundCdType.rcCP
                    pRaceType = ClassList(pClassIndex).CPRaceType
                Case CDecoder.RoundCdType.rcQF
                    pRaceType = ClassList(pClassIndex).QFRaceType
                Case CDecoder.RoundCdType.rcFinal
                    pRaceType = ClassList(pClassIndex).FinalRaceType
            End Select
        Else
            pRaceType = CRaceClass.RaceType.BestLap
        End If
    End Sub

    ''' <summary>
    ''' Returns the largest loaded class ID, or 0 when ClassList is empty, so the IDs are assumed to
    ''' be positive.
    ''' </summary>
    Public Function GetMaxClassID()

        Dim nMax As Integer = 0

        For i As Integer = 0 To ClassList.Count - 1
            If ClassList(i).ID > nMax Then
                nMax = ClassList(i).ID
            End If
        Next

        Return nMax

    End Function

    ''' <summary>
    ''' The same DataTable instance is kept and refilled, so anything holding a reference sees new
    ''' rows after each update.
    ''' </summary>
    Private _dataTableDriverList As New DataTable
    Public ReadOnly Property DataTableDriverList As DataTable
        Get
            Return _dataTableDriverList
        End Get
    End Property

    ''' <summary>
    ''' Removes the old rows and then fills with every m_entry column for the class, sorted by
    ''' driver_memo and then driver_name.
    ''' </summary>
    Public Sub UpdateDriverList(ByVal pEventId As Integer, ByVal pClassId As Integer)

        Dim sql As String
        Dim cmd As SQLiteDataAdapter

        sql = "select * from m_entry where event_id = " + pEventId.ToString() + " and class_id = " + pClassId.ToString() + " order by driver_memo, driver_name "
        cmd = New SQLiteDataAdapter(sql, _connection)
        ' Only the rows are cleared. The columns created by the first Fill stay, and later fills
        ' reuse them.
        _dataTableDriverList.Rows.Clear()
        cmd.Fill(_dataTableDriverList)
        cmd.Dispose()

    End Sub

    Private _dataTableCPDriverList As New DataTable
    Public ReadOnly Property DataTableCPDriverList As DataTable
        Get
            Return _dataTableCPDriverList
        End Get
    End Property

    ''' <summary>
    ''' Selects the CP heat and CP car number of each entry and sorts by them, so the rows come out
    ''' grouped by heat.
    ''' </summary>
    Public Sub UpdateCPDriverList(ByVal pEventId As Integer, ByVal pClassId As Integer)

        Dim sql As String
        Dim cmd As SQLiteDataAdapter

        sql = "select id, event_id, class_id, cp_heat, cp_car_no, tp_no, driver_name, driver_memo, driver_team from m_entry where event_id = " + pEventId.ToString() + " and class_id = " + pClassId.ToString() + " order by cp_heat, cp_car_no "
        cmd = New SQLiteDataAdapter(sql, _connection)
        _dataTableCPDriverList.Rows.Clear()
        cmd.Fill(_dataTableCPDriverList)
        cmd.Dispose()

    End Sub

    Private _dataTableQFDriverList As New DataTable
    Public ReadOnly Property DataTableQFDriverList As DataTable
        Get
            Return _dataTableQFDriverList
        End Get
    End Property

    ''' <summary>
    ''' Same as the CP list but uses the QF heat and car number columns for the selection and the
    ''' order.
    ''' </summary>
    Public Sub UpdateQFDriverList(ByVal pEventId As Integer, ByVal pClassId As Integer)

        Dim sql As String
        Dim cmd As SQLiteDataAdapter

        sql = "select id, event_id, class_id, qf_heat, qf_car_no, tp_no, driver_name, driver_memo, driver_team from m_entry where event_id = " + pEventId.ToString() + " and class_id = " + pClassId.ToString() + " order by qf_heat, qf_car_no "
        cmd = New SQLiteDataAdapter(sql, _connection)
        _dataTableQFDriverList.Rows.Clear()
        cmd.Fill(_dataTableQFDriverList)
        cmd.Dispose()

    End Sub

    Private _dataTableFinalDriverList As New DataTable
    Public ReadOnly Property DataTableFinalDriverList As DataTable
        Get
            Return _dataTableFinalDriverList
        End Get
    End Property

    ''' <summary>
    ''' Same as the CP list but uses the final heat and car number columns for the selection and the
    ''' order.
    ''' </summary>
    Public Sub UpdateFinalDriverList(ByVal pEventId As Integer, ByVal pClassId As Integer)

        Dim sql As String
        Dim cmd As SQLiteDataAdapter

        sql = "select id, event_id, class_id, final_heat, final_car_no, tp_no, driver_name, driver_memo, driver_team from m_entry where event_id = " + pEventId.ToString() + " and class_id = " + pClassId.ToString() + " order by final_heat, final_car_no "
        cmd = New SQLiteDataAdapter(sql, _connection)
        _dataTableFinalDriverList.Rows.Clear()
        cmd.Fill(_dataTableFinalDriverList)
        cmd.Dispose()

    End Sub

End Class
