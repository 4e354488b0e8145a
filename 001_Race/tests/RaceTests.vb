Imports System.Data.SQLite
Imports System.Reflection

''' <summary>
''' A race as the program runs it: passings go through CDecoder.SetPassData (the decoder's lines
''' reach it through a serial port, which Mono opens only on a device with modem lines, so the
''' serial handler is given a port that reads a pipe), and FormMain's standings refresh reads the
''' sessions back.
''' </summary>
Public Class RaceTests

    ''' <summary>An event with one CP class of the given mode and length, stagger start, heat "Heat 1".</summary>
    Private Shared Function NewEvent(pMode As CDecoder.RaceModeType, pLength As Integer, pEvent As CEvent) As CEvent
        ' Every test shares FormMain.con, so the database is opened only when an earlier test has
        ' not already left it open.
        If FormMain.con.State <> ConnectionState.Open Then FormMain.mDecoder.DBOpen()
        ' A fresh event id keeps this test's sessions apart from other runs, since later queries
        ' filter on event_id.
        pEvent.EventID = pEvent.GetNewEventId()
        pEvent.CPRaceCount = 1 : pEvent.QFRaceCount = 0 : pEvent.FinalRaceCount = 0
        pEvent.Write()
        ' Class ID 1 gets the race mode and pLength as its CP race time; the event points at it
        ' through EventId.
        Dim c As New CRaceClass With {.ID = 1, .EventId = pEvent.EventID, .CPRaceMode = pMode, .CPRaceTime = pLength}
        c.Write(FormMain.con)
        ' The event is reloaded after its class row exists, so its in-memory state comes from what
        ' was just written.
        pEvent.FindByID(pEvent.EventID)
        Return pEvent
    End Function

    Private Shared Sub Pass(pEvent As CEvent, pTP As String, pTime As Integer)
        ' The time is in milliseconds. The race identity is read from pEvent.RaceIdentify, so
        ' RaceIdentifySetFromCombo or the combo update must run before any pass.
        FormMain.mDecoder.SetPassData(Now.ToString("yyyy-MM-dd HH:mm:ss.fff"), pTP, pTime, 40, 100,
                                      pEvent.EventID, pEvent.RaceIdentify.ClassID, pEvent.RaceIdentify.RoundCD,
                                      pEvent.RaceIdentify.RoundNum, pEvent.RaceIdentify.HeatName)
    End Sub

    <Fact>
    Public Sub PassingsBecomeLapsWithMinLapErrorsAndTheGoalAfterTheRaceLaps()
        ' LAP mode with a length of 3, matching the three valid laps the test expects.
        Dim ev As CEvent = NewEvent(CDecoder.RaceModeType.LAP, 3, New CEvent(FormMain.con))
        ev.RaceIdentifySetFromCombo(0, 0, 0)
        FormMain.mDecoder.RaceStart(ev)
        Try
            ' Lap 2 (5 s) is under lapMin (10 s); the third valid lap ends the race for this car.
            For Each t As Integer In {10000, 22000, 27000, 39000, 51000, 63000}
                Pass(ev, "7000001", t)
            Next
        Finally
            ' RaceStop sits in Finally so a failing pass cannot leave a race running into the next
            ' test.
            FormMain.mDecoder.RaceStop()
        End Try

        Dim laps As New DataTable
        Using da As New SQLiteDataAdapter("select d.lap, d.error_flg from session_d d, session_h h " &
                                          "where d.session_id = h.session_id and h.event_id = " & ev.EventID & " order by d.lap", FormMain.con)
            da.Fill(laps)
        End Using
        Assert.Equal({0, 1, 2, 3, 4}, laps.Rows.Cast(Of DataRow).Select(Function(r) CInt(r("lap"))).ToArray())
        Assert.Equal({0, 0, 1, 0, 0}, laps.Rows.Cast(Of DataRow).Select(Function(r) CInt(r("error_flg"))).ToArray())
        Using cmd As SQLiteCommand = FormMain.con.CreateCommand()
            cmd.CommandText = "select laps || ' ' || session_time || ' ' || best_lap || ' ' || goal_flg from session_h where event_id = " & ev.EventID
            ' The values are laps, session_time, best_lap and goal_flg: three valid laps, 51000 −
            ' 10000 = 41000 from first to last recorded passing, and a best of 12000.
            Assert.Equal("3 41000 12000 1", cmd.ExecuteScalar().ToString())
        End Using
    End Sub

    ''' <summary>
    ''' pipe fills fds(0) with the read end and fds(1) with the write end.
    ''' </summary>
    Private Declare Function pipe Lib "libc" (fds As Integer()) As Integer
    Private Declare Function write Lib "libc" (fd As Integer, buf As Byte(), n As IntPtr) As IntPtr
    ''' <summary>
    ''' Private instance members of SerialPort, its stream and CDecoder are reached through these
    ''' flags.
    ''' </summary>
    Private Const Hidden As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance

    ''' <summary>CDecoder's serial handler reads the text as Mono's SerialPort reads a device, here from a pipe.</summary>
    Private Shared Function DecoderReads(pText As String) As Queue(Of PassingDataMylaps)
        Dim fds(1) As Integer
        pipe(fds)
        Dim bytes As Byte() = System.Text.Encoding.ASCII.GetBytes(pText)
        ' The whole text is in the pipe before the handler runs, so one call of the handler sees
        ' all of it.
        write(fds(1), bytes, New IntPtr(bytes.Length))
        ' CRLF matches the line ending that Passing builds.
        Dim port As New IO.Ports.SerialPort With {.NewLine = vbCrLf}
        ' GetUninitializedObject skips the constructor, so no device is opened; only the fd set
        ' below is given to the stream.
        Dim stream As Object = Runtime.Serialization.FormatterServices.GetUninitializedObject(GetType(IO.Ports.SerialPort).Assembly.GetType("System.IO.Ports.SerialPortStream"))
        stream.GetType().GetField("fd", Hidden).SetValue(stream, fds(0))
        ' Attaching the stream and marking the port open lets SerialPort's reads go to the pipe.
        GetType(IO.Ports.SerialPort).GetField("stream", Hidden).SetValue(port, stream)
        GetType(IO.Ports.SerialPort).GetField("is_open", Hidden).SetValue(port, True)
        ' The handler puts parsed passings on this private queue. Clearing it first means only
        ' this text's passings come back.
        Dim q = CType(GetType(CDecoder).GetField("PassDataQMylaps", Hidden).GetValue(FormMain.mDecoder), Queue(Of PassingDataMylaps))
        q.Clear()
        ' The port is passed as the sender and the event args are Nothing, so the handler must
        ' take its port from the sender.
        GetType(CDecoder).GetMethod("SerialPortDecoder_DataReceived", Hidden).Invoke(FormMain.mDecoder, {port, Nothing})
        Return q
    End Function

    Private Shared Function Passing(pTP As String, pTime As String) As String
        ' A decoder line: SOH, "@", then tab-separated fields with the transponder fourth and the
        ' time fifth, ended by CRLF.
        Return Chr(1) & "@" & vbTab & "1" & vbTab & "7" & vbTab & pTP & vbTab & pTime & vbTab & "40" & vbTab & "100" & vbCrLf
    End Function

    <Fact>
    Public Sub DecoderLinesThatDoNotParseAreSkipped()
        ' An empty line, a cut-short passing, a malformed time, a good passing, and a line not ended yet.
        Dim q = DecoderReads(vbCrLf & Chr(1) & "@" & vbTab & "1" & vbCrLf & Passing("7000009", "12.3x5") & Passing("7000009", "12.345") & Chr(1) & "#" & vbTab & "1")
        ' Only the fourth piece parses. Its "12.345" becomes 12345.
        Assert.Equal({12345}, q.Select(Function(p) p.TimeInSeconds).ToArray())
    End Sub

    <Fact>
    Public Sub LapTimesKeepTheirPointUnderACommaCulture()
        ' The culture and the sound object are saved so that Finally restores them for later
        ' tests.
        Dim culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Dim sounds As CMTSound = FormMain.mDecoder.mMTSound
        ' A read-out whose playing thread is stopped, so that what is queued for it stays.
        FormMain.mDecoder.mMTSound = New CMTSound
        ' mTimeSound belongs to the new CMTSound, so stopping its thread leaves the program's own
        ' read-out untouched.
        Dim timeSound As Object = GetType(CMTSound).GetField("mTimeSound", Hidden).GetValue(FormMain.mDecoder.mMTSound)
        Dim player As Threading.Thread = GetType(CTimeSound).GetField("PlaySoundThread", Hidden).GetValue(timeSound)
        ' Join waits until the thread has ended, so nothing is taken from SoundList while the test
        ' runs.
        player.Abort() : player.Join()
        ' de-DE uses a comma as its decimal separator.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Try
            ' Even under de-DE, "12.345" is read with its point as 12345.
            Assert.Equal(12345, DecoderReads(Passing("7000010", "12.345")).Dequeue().TimeInSeconds)
            Dim ev As CEvent = NewEvent(CDecoder.RaceModeType.LAP, 3, New CEvent(FormMain.con))
            ev.RaceIdentifySetFromCombo(0, 0, 0)
            FormMain.mDecoder.RaceStart(ev)
            Pass(ev, "7000010", 10000)
            ' Passings at 10000 and 22500 give lap 0 (read out as 0.000) and a 12500 lap, which
            ' must read out as "12.500", not "12,500".
            Pass(ev, "7000010", 22500)
            FormMain.mDecoder.RaceStop()
            Assert.Equal({"0.000", "12.500"}, GetType(CTimeSound).GetField("SoundList", Hidden).GetValue(timeSound))
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = culture
            FormMain.mDecoder.mMTSound = sounds
        End Try
    End Sub

    <Fact>
    Public Sub ChosenHeatFallsBackWithItsRaceNumberAndNoRoundIsNoSelection()
        Dim ev As CEvent = NewEvent(CDecoder.RaceModeType.LAP, 3, New CEvent(FormMain.con))
        ' Class 2 gets three CP heats, so heat index 2 means "Heat 3".
        Call New CRaceClass With {.ID = 2, .EventId = ev.EventID, .CPHeatCount = 3}.Write(FormMain.con)
        ev.FindByID(ev.EventID)
        ev.RaceIdentifySetFromCombo(0, 1, 2)
        ' The race number 4 counts class 1's one heat before class 2's three.
        Assert.Equal("Heat 3 4", ev.RaceIdentify.HeatName & " " & ev.RaceNum)
        ' Back to class 1, which has one heat: heat and race number both fall back to its first
        ev.RaceIdentifySetFromCombo(0, 0, 2)
        Assert.Equal("Heat 1 1", ev.RaceIdentify.HeatName & " " & ev.RaceNum)
        ' With a round index of -1, the class is still taken from the second index.
        ev.RaceIdentifySetFromCombo(-1, 1, 0)
        Assert.Equal(2, ev.RaceIdentify.ClassID)
    End Sub

    <Fact>
    Public Sub RestartDeletesThisEventsRunOfTheHeatOnly()
        Dim a As CEvent = NewEvent(CDecoder.RaceModeType.LAP, 3, New CEvent(FormMain.con))
        Dim b As CEvent = NewEvent(CDecoder.RaceModeType.LAP, 3, New CEvent(FormMain.con))
        ' Both events run the same class and heat, so only the event id tells their sessions
        ' apart.
        For Each ev As CEvent In {a, b}
            ev.RaceIdentifySetFromCombo(0, 0, 0)
            FormMain.mDecoder.RaceStart(ev)
            Pass(ev, "7100001", 10000)
            FormMain.mDecoder.RaceStop()
        Next
        ' ButtonStart on b's heat again, with its data deleted
        FormMain.mDecoder.mDB.DeleteHeaderData(b.RaceIdentify)
        Assert.False(FormMain.mDecoder.mDB.IsRestart(b.RaceIdentify))
        ' a's session is untouched by deleting b's, so a still counts as a restart.
        Assert.True(FormMain.mDecoder.mDB.IsRestart(a.RaceIdentify))
    End Sub

    <Fact>
    Public Sub StandingsListTheCarsByLapsAndTimeWithGaps()
        ' My.Forms gives the default FormMain instance, the same object whose private methods are
        ' invoked below.
        Dim f As FormMain = Global.Race.My.MyProject.Forms.FormMain
        ' NewEvent fills f.mEvent in place, so the form sees the new event.
        NewEvent(CDecoder.RaceModeType.Endurance, 5, f.mEvent)
        ' The combo update sets f.mEvent.RaceIdentify, taking the place of
        ' RaceIdentifySetFromCombo in the other tests.
        GetType(FormMain).GetMethod("UpdateRaceSelectComboBox", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, Nothing)
        FormMain.mDecoder.RaceStart(f.mEvent)
        Try
            ' Traced: 8000001 does 3 laps from 1000 to 37000 (36000); 8000002 does 3 laps from
            ' 2000 to 39500 (37500), 1500 behind; 8000003 does 2 laps, one lap down.
            For Each p In {({"8000003", 500}), ({"8000001", 1000}), ({"8000002", 2000}), ({"8000001", 13000}), ({"8000003", 13500}),
                           ({"8000002", 14500}), ({"8000001", 25000}), ({"8000003", 26500}), ({"8000002", 27000}),
                           ({"8000001", 37000}), ({"8000002", 39500})}
                Pass(f.mEvent, p(0), p(1))
            Next
            ' The board file is deleted so that reading it afterwards shows this refresh wrote it.
            File.Delete("timingBoard.txt")
            GetType(FormMain).GetMethod("UpdateViewMain", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, Nothing)
        Finally
            FormMain.mDecoder.RaceStop()
        End Try

        Dim rows = CType(f.DataGridViewMain.DataSource, DataTable).Rows.Cast(Of DataRow).ToArray()
        Assert.Equal({"8000001", "8000002", "8000003"}, rows.Select(Function(r) r("TPNum").ToString).ToArray())
        Assert.Equal({"3", "3", "2"}, rows.Select(Function(r) r("Laps").ToString).ToArray())
        ' The leader has no gap, 37500 − 36000 gives 1.500, and a car a lap down shows "1 LAP".
        Assert.Equal({"", "1.500", "1 LAP"}, rows.Select(Function(r) r("Gap").ToString).ToArray())
        Assert.Equal({"1", "2", "3"}, rows.Select(Function(r) r("NPos").ToString).ToArray())
        ' The refresh ends by rewriting the board file with the same standings.
        Assert.Equal({"8000001", "8000002", "8000003"}, File.ReadAllLines("timingBoard.txt").Skip(1).Select(Function(l) l.Split(vbTab)(1)).ToArray())
    End Sub

    ''' <summary>The heat export (csv\event\class\CP1_Heat1.csv) keeps a start-order car that did not run in its own column.</summary>
    <Fact>
    Public Sub HeatExportKeepsACarThatDidNotRunInItsColumn()
        Dim f As FormMain = Global.Race.My.MyProject.Forms.FormMain
        NewEvent(CDecoder.RaceModeType.Endurance, 5, f.mEvent)
        For n As Integer = 1 To 2
            ' TpNo becomes 8000011 and 8000012, with car numbers 1 and 2, both in "Heat 1".
            Dim d As New CRaceDriver With {.EventID = f.mEvent.EventID, .ClassID = 1, .TpNo = "800001" & n, .DriverName = "D" & n, .CPHeat = "Heat 1", .CPCarNo = n}
            d.Write(FormMain.con)
        Next
        GetType(FormMain).GetMethod("UpdateRaceSelectComboBox", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, Nothing)
        ' Car numbers are written for the chosen race, and DialogStart's list is refreshed from
        ' them before the start.
        FormMain.mDecoder.mDB.WriteCarNo(f.mEvent.RaceIdentify)
        Global.Race.My.MyProject.Forms.DialogStart.updateList()
        FormMain.mDecoder.RaceStart(f.mEvent)
        Try
            Pass(f.mEvent, "8000011", 1000)
            ' Only car 1 passes: one lap of 13000 − 1000 = 12000.
            Pass(f.mEvent, "8000011", 13000)
            GetType(FormMain).GetMethod("UpdateViewMain", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, Nothing)
        Finally
            FormMain.mDecoder.RaceStop()
        End Try
        GetType(FormMain).GetMethod("ExportTextDataHeat", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, Nothing)

        ' Exports go under the assembly's folder in csv, then the event id as four digits, then
        ' the class id.
        Dim dir As String = Path.Combine(Path.GetDirectoryName(GetType(FormMain).Assembly.Location), "csv", f.mEvent.EventID.ToString("0000"))
        Dim lines As String() = File.ReadAllLines(Path.Combine(dir, "1", "CP1_Heat1.csv"))
        ' The directory is removed before the asserts, so a failing assert leaves no files behind.
        Directory.Delete(dir, True)
        Assert.Equal("Car #" & vbTab & "1" & vbTab & "2" & vbTab, lines(1))
        ' Car 2's column stays empty on each row, keeping car 1's values under "1".
        Assert.Equal({"Laps" & vbTab & "1" & vbTab & vbTab, "Race Time" & vbTab & "00:00:12.000" & vbTab & vbTab, "Best Lap" & vbTab & "12.000" & vbTab & vbTab}, lines.Skip(4).Take(3))
    End Sub

    ''' <summary>
    ''' A running car with an ave_lap of 0 has no projected time, and the leader's session has no
    ''' start time, so no pass_time: the refresh still ranks every car and writes the board file.
    ''' </summary>
    <Fact>
    Public Sub StandingsRefreshGoesOnForACarWithoutProjectionOrPassTime()
        Dim f As FormMain = Global.Race.My.MyProject.Forms.FormMain
        NewEvent(CDecoder.RaceModeType.Endurance, 5, f.mEvent)
        GetType(FormMain).GetMethod("UpdateRaceSelectComboBox", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, Nothing)
        FormMain.mDecoder.RaceStart(f.mEvent)
        Try
            ' Traced: 8000001 and 8000002 each do 2 laps, in 24000 and 25000; 8000003 does 1 lap.
            For Each p In {({"8000001", 1000}), ({"8000002", 2000}), ({"8000003", 3000}), ({"8000001", 13000}),
                           ({"8000002", 14500}), ({"8000003", 16000}), ({"8000001", 25000}), ({"8000002", 27000})}
                Pass(f.mEvent, p(0), p(1))
            Next
            Using cmd As SQLiteCommand = FormMain.con.CreateCommand()
                ' Each CASE keeps the column's own value for the other cars, so only 8000003's
                ' ave_lap and 8000001's start time change.
                cmd.CommandText = "update session_h set ave_lap = case tp_no when '8000003' then 0 else ave_lap end, " &
                                  "session_start_time = case tp_no when '8000001' then null else session_start_time end where event_id = " & f.mEvent.EventID
                cmd.ExecuteNonQuery()
            End Using
            File.Delete("timingBoard.txt")
            GetType(FormMain).GetMethod("UpdateViewMain", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, Nothing)
        Finally
            FormMain.mDecoder.RaceStop()
        End Try

        Dim rows = CType(f.DataGridViewMain.DataSource, DataTable).Rows.Cast(Of DataRow).ToArray()
        Assert.Equal({"8000001", "8000002", "8000003"}, rows.Select(Function(r) r("TPNum").ToString).ToArray())
        ' Positions still follow laps and time even without a projection or a pass time.
        Assert.Equal({"1", "2", "3"}, rows.Select(Function(r) r("NPos").ToString).ToArray())
        Assert.Equal({"8000001", "8000002", "8000003"}, File.ReadAllLines("timingBoard.txt").Skip(1).Select(Function(l) l.Split(vbTab)(1)).ToArray())
    End Sub

End Class
