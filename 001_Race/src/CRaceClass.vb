' Holds one race class's settings for three stages (CP, QF and Final fields) and stores them as a
' row of the m_class table in SQLite. Write inserts the row inside an explicit transaction built
' from TrStart, TrCommit and TrRollback. Update and Delete each run a single statement with no
' transaction, finding the row by event_id and id. Enum fields are stored as their integer
' ordinals, so reordering enum members changes what existing rows mean. Only the class name is
' passed as a parameter; every numeric value is concatenated into the SQL text.
Imports System.Data.SQLite

Public Class CRaceClass

    ''' <summary>
    ''' Stored as an ordinal: Stagger is 0 and Flag is 1.
    ''' </summary>
    Public Enum StartType
        Stagger
        Flag
    End Enum

    Public enum RaceType
        BestLap
        CBest3Lap
        LapAndTime
    End Enum

    ''' <summary>
    ''' The first three members share names and ordinals (0, 1, 2) with RaceType; the extra choices
    ''' follow them.
    ''' </summary>
    Public Enum GridOrder
        BestLap
        CBest3Lap
        LapAndTime
        Point
        Input
        Untouched
        Random        
    End Enum

    ''' <summary>
    ''' EventId and ID together form the key that Update and Delete match on.
    ''' </summary>
    Public ID As Integer
    Public ClassName As String = "Class Name"
    Public EventId As Integer

    ''' <summary>
    ''' Until set, every stage has a race time of 5, a heat max size of 10 and one heat.
    ''' </summary>
    Public CPRaceMode As CDecoder.RaceModeType = CDecoder.RaceModeType.Endurance
    Public CPRaceTime As Integer = 5
    Public CPRaceType As RaceType = RaceType.LapAndTime
    Public CPStartType As StartType = StartType.Stagger
    Public CPHeatMaxSize As Integer = 10
    Public CPHeatCount As Integer = 1
    Public CPGridOrder As GridOrder = GridOrder.Untouched
    Public CPPointNumber As Integer = 0

    Public QFRaceMode As CDecoder.RaceModeType = CDecoder.RaceModeType.Endurance
    Public QFRaceTime As Integer = 5
    Public QFRaceType As RaceType = RaceType.LapAndTime
    Public QFStartType As StartType = StartType.Stagger
    Public QFHeatMaxSize As Integer = 10
    Public QFHeatCount As Integer = 1
    Public QFGridOrder As GridOrder = GridOrder.Untouched
    Public QFPointNumber As Integer = 0

    ''' <summary>
    ''' Final also has its own A-suffixed time and heat size, written to separate columns. Unlike CP
    ''' and QF, it defaults to a flag start and LapAndTime grid order.
    ''' </summary>
    Public FinalRaceMode As CDecoder.RaceModeType = CDecoder.RaceModeType.Endurance
    Public FinalRaceTime As Integer = 5
    Public FinalRaceType As RaceType = RaceType.LapAndTime
    Public FinalRaceTimeA As Integer = 5
    Public FinalStartType As StartType = StartType.Flag
    Public FinalHeatMaxSizeA As Integer = 10
    Public FinalHeatMaxSize As Integer = 10
    Public FinalHeatCount As Integer = 1
    Public FinalGridOrder As GridOrder = GridOrder.LapAndTime
    Public FinalPointNumber As Integer = 0

    ''' <summary>
    ''' Any exception from BEGIN is caught and discarded, so Write goes on to the insert either way.
    ''' </summary>
    Private Sub TrStart(pConnection As SQLiteConnection)

        Try
            Dim vCommand As SQLiteCommand = pConnection.CreateCommand

            vCommand.CommandText = "BEGIN"

            vCommand.ExecuteNonQuery()

            vCommand.Dispose()
        Catch ex As Exception

        End Try           
    End Sub

    ''' <summary>
    ''' If COMMIT throws, the transaction is rolled back before the same exception reaches the
    ''' caller.
    ''' </summary>
    Private Sub TrCommit(pConnection As SQLiteConnection)

        Try
            Dim vCommand As SQLiteCommand = pConnection.CreateCommand

            vCommand.CommandText = "COMMIT"

            vCommand.ExecuteNonQuery()

            vCommand.Dispose()
        Catch ex As Exception
            ' A failed commit is rolled back and reported to the caller, not taken as saved.
            TrRollback(pConnection)
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Errors are discarded here, so when this runs inside another catch block, the exception being
    ''' rethrown is never replaced by a rollback failure.
    ''' </summary>
    Private Sub TrRollback(pConnection As SQLiteConnection)

        Try
            Dim vCommand As SQLiteCommand = pConnection.CreateCommand

            vCommand.CommandText = "ROLLBACK"

            vCommand.ExecuteNonQuery()

            vCommand.Dispose()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' BEGIN, then the insert, then COMMIT. COMMIT is only reached when the insert succeeds; a
    ''' failed insert is rolled back and rethrown.
    ''' </summary>
    Public Sub Write(pConnection As SQLiteConnection)
        TrStart(pConnection)

        Dim vcommand As SQLiteCommand = pConnection.CreateCommand()

        ' Values follow the column list order exactly. Enums become ordinals; for example, the
        ' default FinalStartType Flag is written as 1 and FinalGridOrder LapAndTime as 2.
        vCommand.CommandText = _
            "insert into m_class(event_id, id, class_name, cp_race_mode, cp_race_time, cp_race_type, cp_start_type, cp_heat_max_size, cp_heat_count, cp_grid_order, cp_point_num, qf_race_mode, qf_race_time, qf_race_type, qf_start_type, qf_heat_max_size, qf_heat_count, " & _
            " qf_grid_order, qf_point_num, final_race_mode, final_race_time, final_race_type, final_race_time_a, final_start_type, final_heat_max_size, final_heat_max_size_a, final_heat_count, " & _
            " final_grid_order, final_point_num) " & _
            " values('" & EventId.ToString & "', " & ID.ToString & ", @class_name, " & CInt(CPRaceMode).ToString & ", " & CPRaceTime.ToString & ", " & CInt(CPRaceType).ToString & ", " & CInt(CPStartType).ToString & ", " & CPHeatMaxSize.ToString & ", " & CPHeatCount.ToString & ", " & CInt(CPGridOrder).ToString & ", " & CPPointNumber.ToString & _
            ", " & CInt(QFRaceMode).ToString & ", " & QFRaceTime.ToString & ", " & CInt(QFRaceType).ToString & ", " & CInt(QFStartType).ToString & ", " & QFHeatMaxSize.ToString & ", " & QFHeatCount.ToString & ", " & CInt(QFGridOrder).ToString & ", " & QFPointNumber.ToString & ", " & CInt(FinalRaceMode).ToString & ", " & FinalRaceTime.ToString & ", " & CInt(FinalRaceType).ToString & ", " & FinalRaceTimeA.ToString & ", " & CInt(FinalStartType).ToString & ", " & FinalHeatMaxSize.ToString & ", " & FinalHeatMaxSizeA.ToString & ", " & FinalHeatCount.ToString & "," & _
            " " & CInt(FinalGridOrder).ToString & ", " & FinalPointNumber.ToString & ")"
        ' Binding the name as a parameter means quotes or commas in ClassName cannot alter the
        ' statement text.
        vCommand.Parameters.AddWithValue("@class_name", ClassName)
        Try
            vCommand.ExecuteNonQuery
        Catch ex As Exception
            ' A failed insert ends the transaction it started before the error goes on.
            TrRollback(pConnection)
            Throw
        End Try

        vCommand.Dispose

        TrCommit(pConnection)
    End Sub

    ''' <summary>
    ''' Rewrites every non-key column of the row matching EventId and ID. If no row matches, nothing
    ''' changes and no error is raised, because the affected-row count is not checked.
    ''' </summary>
    Public Sub Update(pConnection As SQLiteConnection)
        Dim vcommand As SQLiteCommand = pConnection.CreateCommand()

        vcommand.CommandText = "update m_class set class_name = @class_name, cp_race_mode = " & CInt(CPRaceMode).ToString & ", cp_race_time = " & CPRaceTime.ToString & ", cp_race_type = " & CInt(CPRaceType).ToString & ", cp_start_type =" & CInt(CPStartType).ToString & ", cp_heat_max_size = " & CPHeatMaxSize.ToString & ", cp_heat_count = " & CPHeatCount.ToString _
            & ", cp_grid_order = " & CInt(CPGridOrder).ToString & ", cp_point_num = " & CPPointNumber.ToString & ", qf_race_mode = " & CInt(QFRaceMode).ToString & ", qf_race_time = " & QFRaceTime.ToString _
            & ", qf_race_type = " & CInt(QFRaceType).ToString & ", qf_start_type =" & CInt(QFStartType).ToString & ", qf_heat_max_size = " & QFHeatMaxSize.ToString & ", qf_heat_count = " & QFHeatCount.ToString & ", qf_grid_order = " & CInt(QFGridOrder).ToString _
            & ", qf_point_num = " & QFPointNumber.ToString & ", final_race_mode = " & CInt(FinalRaceMode).ToString & ", final_race_time = " & FinalRaceTime.ToString & ", final_race_type = " & CInt(FinalRaceType).ToString _
            & ", final_race_time_a = " & FinalRaceTimeA.ToString & ", final_start_type = " & CInt(FinalStartType).ToString & " , final_heat_max_size = " & FinalHeatMaxSize.ToString & ", final_heat_max_size_a = " & FinalHeatMaxSizeA.ToString & ", final_heat_count = " & FinalHeatCount.ToString & ", "& _
            " final_grid_order = " & CInt(FinalGridOrder).ToString & ", final_point_num = " & FinalPointNumber.ToString _
            & " where event_id = " & EventId.ToString & " and id = " & ID.ToString
        vcommand.Parameters.AddWithValue("@class_name", ClassName)
        vcommand.ExecuteNonQuery

        vcommand.Dispose
    End Sub

    Public Sub Delete(pConnection As SQLiteConnection)
        Dim vcommand As SQLiteCommand = pConnection.CreateCommand()

        ' Uses the same key as Update. A missing row deletes nothing and raises no error.
        vcommand.CommandText = "delete from m_class where event_id = " & EventId.ToString & " and id = " & ID.ToString
        vcommand.ExecuteNonQuery

        vcommand.Dispose
    End Sub
End Class
