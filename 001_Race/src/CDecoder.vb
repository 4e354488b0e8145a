' Reads records from a lap-timing decoder on a serial port and turns transponder passes into
' per-transponder lap sessions stored in SQLite. The serial handler only parses each line into one
' of three locked queues: passes ("@"), status/noise ("#") and decoder time ("$"). WinForms timers
' drain those queues, so all session logic, database writes, sound and marquee output run on timer
' ticks. RaceStart resets the sessions and asks the decoder for its clock; the first reply fixes
' the start time, and later replies, requested every 5 s, drive the lap-timeout checks. The race
' status decides whether passes are dropped, recorded, or handed to TPCheckQ for transponder
' checking.
Imports System.Data.SQLite

Public Class CDecoder
    Enum StartModeType
        smStagger = 0
        smFlag = 1
    End Enum
    Enum AppModeType
        amPractice = 0
        amRace = 1
    End Enum
    ''' <summary>
    ''' rsCheck sends passes to TPCheckQ instead of sessions; rsFinish still records passes, and the
    ''' per-transponder goal flag decides which ones count.
    ''' </summary>
    Enum RaceStatusType
        none = -1
        rsStop = 0
        rsStart = 1
        rsFinish = 2
        rsCheck = 3
    End Enum
    Enum RaceModeType
        none = -1
        Practice = 0
        Endurance = 1
        LAP = 2
    End Enum
    Enum RoundCdType
        rcCP = 0
        rcQF = 1
        rcFinal = 2
    End Enum
    Public ReadOnly Property AppMode As CDecoder.AppModeType
        Get
            Return _appMode
        End Get
    End Property

    Public ReadOnly Property RaceStatus As CDecoder.RaceStatusType
        Get
            Return _raceStatus
        End Get
    End Property

    Public ReadOnly Property RaceMode As CDecoder.RaceModeType
        Get
            Return _raceMode
        End Get
    End Property

    Public ReadOnly Property SartMode As CDecoder.StartModeType
        Get
            Return _startMode
        End Get
    End Property

    ''' <summary>
    ''' In minutes: Endurance mode compares session time in milliseconds against this value times
    ''' 60,000.
    ''' </summary>
    Public ReadOnly Property RaceTime As Integer
        Get
            Return _raceTime
        End Get
    End Property

    Public ReadOnly Property RaceLaps As Integer
        Get
            Return _raceLaps
        End Get
    End Property

    Private ReadOnly Property RaceType As CRaceClass.RaceType
        Get
            Return _raceType
        End Get
    End Property
    Private _appMode As CDecoder.AppModeType
    Private _raceStatus As CDecoder.RaceStatusType
    Private _raceMode As CDecoder.RaceModeType
    Private _startMode As CDecoder.StartModeType
    Private _raceTime As Integer = 0
    Private _raceLaps As Integer = 0
    ''' <summary>
    ''' Set only from an event in RaceStart, so a start without an event keeps the previous value;
    ''' it decides whether a flag start's lap-0 time is added to the next lap.
    ''' </summary>
    Private _raceType As CRaceClass.RaceType
    Private _DecoderConnected As Boolean = False

    Public ReadOnly Property DecoderConnected As Boolean
        Get
            Return _DecoderConnected
        End Get
    End Property

    Private _noiseStatStr As String

    Public ReadOnly Property NoiseStatStr As String
        Get
            Return _noiseStatStr
        End Get
    End Property

    Private _nowLaps As Integer = 0

    ''' <summary>
    ''' One more than the highest lap count any transponder has reached since RaceStart: the lap the
    ''' leader is on, so 1 before any lap is counted.
    ''' </summary>
    Public ReadOnly Property NowLaps As Integer
        Get
            Return _nowLaps + 1
        End Get
    End Property

    ''' <summary>
    ''' Untyped, so it returns Object.
    ''' </summary>
    Public ReadOnly Property ComPortName
        Get
            Return SerialPortDecoder.PortName
        End Get
    End Property
    Private _dirtyFlg As Boolean = False

    ''' <summary>
    ''' Set to True after every processed pass and whenever a timeout closes a session; nothing in
    ''' this class clears it.
    ''' </summary>
    Public Property DirtyFlg As Boolean
        Get
            Return _dirtyFlg
        End Get
        Set(value As Boolean)
            _dirtyFlg = value
        End Set
    End Property
    Private _eventId As Integer = -1

    Private ReadOnly Property EventID As Integer
        Get
            Return _eventId
        End Get
    End Property
    Private _classId As Integer = -1

    Private ReadOnly Property ClassId As Integer
        Get
            Return _classId
        End Get
    End Property
    Private _roundCd As CDecoder.RoundCdType

    Private ReadOnly Property RoundCd As CDecoder.RoundCdType
        Get
            Return _roundCd
        End Get
    End Property
    Private _roundNum As Integer

    ''' <summary>
    ''' For example, rcQF with round number 2 gives "QF2".
    ''' </summary>
    Private ReadOnly Property RoundName As String
        Get
            Dim rtn As String = ""
            Select Case _roundCd
                Case CDecoder.RoundCdType.rcCP
                    rtn = "FP"
                Case CDecoder.RoundCdType.rcQF
                    rtn = "QF"
                Case CDecoder.RoundCdType.rcFinal
                    rtn = "Final"
            End Select
            rtn &= _roundNum.ToString
            Return rtn
        End Get
    End Property
    Private _heatName As String = "h0"

    Private ReadOnly Property HeatName As String
        Get
            Return _heatName
        End Get
    End Property

    ''' <summary>
    ''' These three queues are filled on the serial port's receive thread and drained by timer
    ''' ticks, so every access locks on the queue object itself.
    ''' </summary>
    Private PassDataQMylaps As New Queue(Of PassingDataMylaps)
    Private StatusDataQMylaps As New Queue(Of StatusDataMylaps)
    Private TimeDataQMylaps As New Queue(Of TimeDataMylaps)
    ''' <summary>
    ''' TPCheckQ, PassListQ and MarqueeQ are filled on timer ticks for outside readers and are not
    ''' locked here.
    ''' </summary>
    Public Property TPCheckQ As New Queue(Of PassingDataMylaps)

    Public Property PassListQ As New Queue(Of PassingDataForDisplay)

    Public Property MarqueeQ As New Queue(Of MarqueeData)

    Public mDB As CDatabase

    ReadOnly Property DBConnectionLap As SQLiteConnection
        Get
            Return mDB.Connection
        End Get
    End Property
    Public mNoise As New CNoiseData

    Private mLapD As New CLapDaemon
    ReadOnly Property DBConnectionNoise As SQLiteConnection
        Get
            Return mNoise.Connection
        End Get
    End Property
    Public mMTSound As New CMTSound

    Private mMailSender As CMailSender

    Private SerialPortDecoder As New IO.Ports.SerialPort
    ''' <summary>
    ''' Last decoder ID seen in any record; SendGetTimeCmd addresses its request to it, so it stays
    ''' 0 until the first record arrives.
    ''' </summary>
    Private DecoderIDMylaps As Integer = 0

    ''' <summary>
    ''' No Interval is set for these three, so they tick at the WinForms default of 100 ms.
    ''' </summary>
    Private TimerPassDataProcess As New Timer()
    Private TimerTimeDataProcess As New Timer()
    Private TimerStatusDataProcess As New Timer()

    ''' <summary>
    ''' Every 5 s during a race, asks the decoder for its clock; each reply runs the timeout check.
    ''' </summary>
    Private TimerSentGetTimeCmd As New Timer()
    ''' <summary>
    ''' Fires every 8 s; if no status record arrived since the last tick, the decoder is marked
    ''' disconnected.
    ''' </summary>
    Private TimerWatchDog As New Timer()
    Private WatxhDogClear As Boolean = False

    ''' <summary>
    ''' Decoder clock in milliseconds, despite the name, taken from the first time reply after
    ''' RaceStart; flag-start sessions begin here.
    ''' </summary>
    Private startTimeInSecond As Integer
    Private _startTime As Date

    Public ReadOnly Property StartTime As Date
        Get
            Return _startTime
        End Get
    End Property
    Private startTimeStr As String
    Private decoderStartTimeSet As Boolean = False

    ''' <summary>
    ''' One entry per transponder seen since RaceStart; each holds the transponder's current session
    ''' state.
    ''' </summary>
    Private LapDatas As New List(Of LapData)
    Private TPNumToFind As String

    Sub New(ByVal pMode As CDecoder.AppModeType)
        _appMode = pMode
        ' The database is opened per app mode, by its enum value (0 practice, 1 race).
        mDB = New CDatabase(CInt(_appMode))
        mMailSender = New CMailSender(mDB)
        ' Mono never raises SerialPort.DataReceived: there the pass-data timer, running while the port is open, drains the port first.
        If Type.GetType("Mono.Runtime") IsNot Nothing Then AddHandler TimerPassDataProcess.Tick, Sub() SerialPortDecoder_DataReceived(SerialPortDecoder, Nothing)
        AddHandler TimerPassDataProcess.Tick, AddressOf PassDataProcess
        AddHandler TimerTimeDataProcess.Tick, AddressOf TimeDataProcess
        AddHandler TimerStatusDataProcess.Tick, AddressOf StatusDataProcess
        AddHandler TimerSentGetTimeCmd.Tick, AddressOf SendGetTimeCmd
        TimerSentGetTimeCmd.Interval = 5000
        AddHandler TimerWatchDog.Tick, AddressOf WatchDogProcess
        TimerWatchDog.Interval = 8000

    End Sub

    Public Sub DBOpen()
        mDB.OpenDB()
        mNoise.OpenDB()
    End Sub

    Public Sub DBClose()
        mDB.CloseDB()
        mNoise.CloseDB()
    End Sub

    Public Sub DBDeleteAllLapData()
        mDB.DeleteAllLapData()
    End Sub

    Public Sub DeleteLapDataEarlier(ByVal pMonth As Integer)
        mDB.DeleteLapDataEarlier(pMonth)
    End Sub

    Public Sub DBBackupLapData()
        mDB.BackupLapData()
    End Sub

    Public Sub DBDeleteAllNoiseData()
        mNoise.DeleteAllNoiseData()
    End Sub

    Public Sub DBBackupNoiseData()
        mNoise.BackupNoiseData()
    End Sub

    ''' <summary>
    ''' Runs on the port's receive thread; it only parses and enqueues, so the work stays off the UI
    ''' thread.
    ''' </summary>
    Private Sub SerialPortDecoder_DataReceived(sender As Object, e As System.IO.Ports.SerialDataReceivedEventArgs)
        ' Loops while bytes remain; ReadLine blocks up to the 10 s ReadTimeout waiting for a CRLF.
        Do While CType(sender, IO.Ports.SerialPort).IsOpen AndAlso CType(sender, IO.Ports.SerialPort).BytesToRead > 0
            ' A line that is cut short, malformed or not ended in time is skipped.
            Try
                Dim s As String = CType(sender, IO.Ports.SerialPort).ReadLine
                ' After this, fields split on tabs whether the decoder sent spaces or tabs.
                s = s.Replace(" ", vbTab)

                ' The record type sits at index 1. Pass fields are decoder ID, sequence number,
                ' transponder, time, hit count and signal strength, at indexes 1 to 6.
                If s.Substring(1, 1) = "@" Then
                    Dim PD As New PassingDataMylaps
                    With PD
                        .ReciveDateTime = Now()
                        .DecoderID = CInt(s.Split(CChar(vbTab))(1))
                        .RecordSeqNum = CInt(s.Split(CChar(vbTab))(2))
                        .TransponderNumber = s.Split(CChar(vbTab))(3)
                        ' The decoder sends seconds with a fraction. TimeInSeconds holds milliseconds,
                        ' so "12.345" becomes 12345 (a decimal point whatever the culture). Every lap
                        ' and session time in this class uses that unit.
                        .TimeInSeconds = CInt(Double.Parse(s.Split(CChar(vbTab))(4), Globalization.CultureInfo.InvariantCulture) * 1000)
                        .NumberOfHit = CInt(s.Split(CChar(vbTab))(5))
                        .SignalStrength = CInt(s.Split(CChar(vbTab))(6))
                    End With
                    DecoderIDMylaps = PD.DecoderID
                    SyncLock PassDataQMylaps
                        PassDataQMylaps.Enqueue(PD)
                    End SyncLock

                ElseIf s.Substring(1, 1) = "#" Then
                    Dim SD As New StatusDataMylaps
                    With SD
                        .ReciveDateTime = Now()
                        .DecoderID = CInt(s.Split(CChar(vbTab))(1))
                        .RecordSeqNum = CInt(s.Split(CChar(vbTab))(2))
                        .NoiseValue = CInt(s.Split(CChar(vbTab))(3))
                    End With
                    DecoderIDMylaps = SD.DecoderID

                    SyncLock StatusDataQMylaps
                        StatusDataQMylaps.Enqueue(SD)
                    End SyncLock
                    ' Only status records count as proof of life: they mark the decoder connected
                    ' and feed the watchdog.
                    _DecoderConnected = True
                    WatxhDogClear = True
                ElseIf s.Substring(1, 1) = "$" Then
                    ' Only time replies whose fourth field is 10, the code SendGetTimeCmd sends,
                    ' are queued.
                    If CInt(s.Split(CChar(vbTab))(3)) = "10" Then
                        Dim TD As New TimeDataMylaps
                        With TD
                            .ReciveDateTime = Now()
                            .DecoderID = CInt(s.Split(CChar(vbTab))(1))
                            .RecordSeqNum = CInt(s.Split(CChar(vbTab))(2))
                            .TimeInSeconds = CInt(Double.Parse(s.Split(CChar(vbTab))(4), Globalization.CultureInfo.InvariantCulture) * 1000)
                        End With
                        DecoderIDMylaps = TD.DecoderID

                        SyncLock TimeDataQMylaps
                            TimeDataQMylaps.Enqueue(TD)
                        End SyncLock
                    End If
                End If
            Catch ex As Exception
            End Try
        Loop
    End Sub

    Public Sub SendGetTimeCmd()
        If SerialPortDecoder.IsOpen Then
            ' Sends Chr(1), then "?;<decoder id>;0;10;", then the CRLF NewLine; the reply comes
            ' back as a "$" record.
            SerialPortDecoder.WriteLine("" & Chr(&H1) & "?;" & (DecoderIDMylaps).ToString & ";0;10;")
        End If
    End Sub

    Public Sub RaceStop()
        ' Closes every open session both before and after the status change. Once the status is
        ' rsStop, PassDataProcess discards any queued passes.
        ChkTimeOutForce()
        _raceStatus = CDecoder.RaceStatusType.rsStop
        TimerTimeDataProcess.Stop()
        mMailSender.MailTimerStop()
        TimerSentGetTimeCmd.Stop()
        ChkTimeOutForce()
    End Sub

    Public Sub RaceStart(Optional ByVal pEvent As CEvent = Nothing)
        ' Without an event, the defaults give a practice session with a stagger start and no time
        ' or lap limit.
        If Not IsNothing(pEvent) Then
            _eventId = pEvent.EventID
            _classId = pEvent.RaceIdentify.ClassID
            _roundCd = pEvent.RaceIdentify.RoundCD
            _roundNum = pEvent.RaceIdentify.RoundNum
            _heatName = pEvent.RaceIdentify.HeatName
            _startMode = pEvent.CurrentStartMode
            _raceMode = pEvent.CurrentRaceMode
            _raceTime = pEvent.CurrentRaceTime
            _raceLaps = pEvent.CurrentRaceLap
            _raceType = pEvent.CurrentRaceType
        Else
            _eventId = 0
            _classId = 0
            _roundCd = RoundCdType.rcCP
            _roundNum = 0
            _heatName = "H0"
            _startMode = CDecoder.StartModeType.smStagger
            _raceMode = CDecoder.RaceModeType.Practice
            _raceTime = 0
            _raceLaps = 0

        End If
        ' Clearing the sessions makes each transponder start a new session. Clearing the pass and
        ' time queues drops passes and clock replies received before the start; the status queue
        ' is kept.
        LapDatas.Clear()
        _nowLaps = 0

        SyncLock PassDataQMylaps
            PassDataQMylaps.Clear()
        End SyncLock
        SyncLock TimeDataQMylaps
            TimeDataQMylaps.Clear()
        End SyncLock
        ' The flag is reset before the time request, so the first reply to this request becomes
        ' the start time.
        decoderStartTimeSet = False
        SendGetTimeCmd()
        TimerTimeDataProcess.Start()
        _raceStatus = CDecoder.RaceStatusType.rsStart
        mMailSender.MailTimerStart()
        TimerSentGetTimeCmd.Start()
    End Sub

    Private Sub RaceGoal()
        _raceStatus = CDecoder.RaceStatusType.rsFinish
    End Sub

    Public Sub RaceTPChk()
        ' From here on, raw passes collect in TPCheckQ instead of creating sessions.
        TPCheckQ.Clear()
        _raceStatus = CDecoder.RaceStatusType.rsCheck
    End Sub

    Public Function SerialConnect(ByVal pComPortName As String, Optional ByVal pRC2Mode As Boolean = True) As Boolean
        ' Drops passes left over from an earlier connection.
        SyncLock PassDataQMylaps
            PassDataQMylaps.Clear()
        End SyncLock
        ' Reconnecting closes the current port first, which also stops its timers and handler.
        If SerialPortDecoder.IsOpen Then
            SerialClose()
        End If

        With SerialPortDecoder
            .BaudRate = 9600
            .Parity = System.IO.Ports.Parity.None
            .StopBits = System.IO.Ports.StopBits.One
            .DataBits = 8
            .Handshake = System.IO.Ports.Handshake.None
            .NewLine = vbCrLf
            .PortName = pComPortName
            .ReadTimeout = 10000
            .RtsEnable = True

        End With
        ' A port already in use and a missing port each show a message box and return False.
        ' InvalidOperationException returns False without a message.
        Try
            SerialPortDecoder.Open()
        Catch ex As System.InvalidOperationException
            Return False
        Catch ex As UnauthorizedAccessException 'アクセスが拒否されました。
            MessageBox.Show("Comポートをほかのアプリケーションが使用中です", "info", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        Catch ex As IO.IOException
            MessageBox.Show("Comポートが見つかりません", "info", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End Try
        ' The handler and timers are attached only after a successful open. The get-time timer is
        ' not started here; RaceStart starts it.
        AddHandler SerialPortDecoder.DataReceived, AddressOf SerialPortDecoder_DataReceived
        TimerPassDataProcess.Start()
        TimerStatusDataProcess.Start()
        TimerWatchDog.Start()
        Return True

    End Function

    Public Sub SerialClose()
        RemoveHandler SerialPortDecoder.DataReceived, AddressOf SerialPortDecoder_DataReceived
        TimerPassDataProcess.Stop()
        TimerSentGetTimeCmd.Stop()
        TimerWatchDog.Stop()
        SerialPortDecoder.Close()
        _DecoderConnected = False
        ' Forces the next race to take a fresh start time from the decoder.
        decoderStartTimeSet = False
    End Sub

    Private Sub PassDataProcess(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' The lock is held for the whole drain, database writes included, so the receive
            ' thread waits to enqueue meanwhile.
            SyncLock PassDataQMylaps
                Select Case _raceStatus
                    Case CDecoder.RaceStatusType.rsStop
                        Do While PassDataQMylaps.Count > 0
                            PassDataQMylaps.Clear()
                        Loop

                    Case CDecoder.RaceStatusType.rsStart, CDecoder.RaceStatusType.rsFinish
                        Do While PassDataQMylaps.Count > 0
                            Dim PD As PassingDataMylaps = PassDataQMylaps.Dequeue

                            With PD
                                ' The PC receive time is passed as text with milliseconds; the
                                ' decoder time is passed as an integer.
                                SetPassData(.ReciveDateTime.ToString("yyyy-MM-dd HH:mm:ss.fff"), .TransponderNumber, .TimeInSeconds, .NumberOfHit, .SignalStrength, EventID, ClassId, _roundCd, _roundNum, HeatName)
                            End With
                        Loop
                    Case CDecoder.RaceStatusType.rsCheck
                        Do While PassDataQMylaps.Count > 0
                            Dim PD As PassingDataMylaps = PassDataQMylaps.Dequeue
                            TPCheckQ.Enqueue(PD)
                        Loop
                End Select
            End SyncLock

        Catch ex As Exception
            PostExceptionLog("CDecoder.PassDataProcess", ex.Message)
        End Try
    End Sub

    Private Sub TimeDataProcess(ByVal sender As Object, ByVal e As EventArgs)
        SyncLock TimeDataQMylaps
            Do While TimeDataQMylaps.Count > 0
                Dim TD As TimeDataMylaps = TimeDataQMylaps.Dequeue
                ' The first reply after RaceStart only sets the start time. Exit Sub leaves any
                ' later replies queued until the next tick.
                If Not decoderStartTimeSet Then
                    SetStartTime(TD.TimeInSeconds)
                    Exit Sub
                End If

                ' Each later reply passes the decoder's current clock to the timeout check.
                ChkTimeOutAll(TD.TimeInSeconds)
            Loop
        End SyncLock

    End Sub

    Public Sub SetPassData(ByVal pPassRecTime As String, ByVal pTPnum As String, _
                           ByVal pPassTime As Integer, ByVal pNumOfHit As Integer, ByVal pSigStrength As Integer, _
                           ByVal pEventID As Integer, ByVal pClassID As Integer, _
                           ByVal pRoundCD As Integer, ByVal pRoundNum As Integer, _
                           ByVal pHeatName As String)

        ' One transaction covers the whole pass, including passes that are ignored after a goal.
        mDB.TrStart()
        Dim pErrFlg As Boolean = False
        TPNumToFind = pTPnum
        ' FindTP reads TPNumToFind, so that field must be set just before the search.
        Dim LapData = LapDatas.Find(AddressOf FindTP)

        If LapData Is Nothing Then
            LapData = New LapData
            LapData.TPNum = pTPnum
            LapData.eventID = pEventID
            LapData.classID = pClassID
            LapData.roundCd = pRoundCD
            LapData.roundNum = pRoundNum
            LapData.heatName = pHeatName
            LapDatas.Add(LapData)
        End If


        '確定TPのみ処理　確定TPはuseful=1　確定TPでなければuseful=0 TPなしは確定TP
        If _raceMode = RaceModeType.Practice Or LapData.goalFlg = 0 Then
            LapData.runFlg = 1
            ' Practice only. With lapMax 60, a last pass at 100,000 and this pass at 170,000
            ' differ by 70,000 > 60,000. The old session is then closed (header, mail, lap
            ' daemon), and lastPassTime is reset so this pass opens a new session.
            If _raceMode = RaceModeType.Practice AndAlso _
                pPassTime - LapData.lastPassTime > My.Settings.lapMax * 1000 AndAlso LapData.lastPassTime <> 0 Then
                LapData.runFlg = 0
                mDB.UpdateSessionH(LapData)
                If My.Settings.lapMail Then
                    mMailSender.SetMailQ(LapData.sessionID)
                End If

                If My.Settings.enableLapD Then
                    With LapData
                        mLapD.PutLapDataH(.sessionID, .TPNum, .sessionStartTime, .sessionTime, .laps, .bestLap, .bestLapAt)
                    End With
                End If
                LapData.lastPassTime = 0

            End If


            ' A lastPassTime of 0 marks the first pass of a new session.
            If LapData.lastPassTime = 0 Then
                'timeout後の１周目
                LapData.lapTime = 0

                If _startMode = StartModeType.smStagger Then
                    'stagger start
                    LapData.sessionStartTime = pPassTime 'セッション開始時刻
                    LapData.sessionStartTimeStr = pPassRecTime
                Else
                    'flag start
                    LapData.sessionStartTime = startTimeInSecond
                    LapData.sessionStartTimeStr = startTimeStr

                End If

                LapData.laps = 0
                ' The 999999 values below are sentinels, so the first valid lap becomes the best.
                LapData.sessionID = mDB.GetSeq("session_id")
                LapData.bestLap = 999999
                LapData.bestLapAt = 0
                LapData.contBestLap = 999999
                LapData.contBestLapAt = 0
                LapData.contBestLap1 = 999999
                LapData.contBestLap2 = 999999
                LapData.contBestLap3 = 999999
                LapData.errorCnt = 0
                LapData.goalFlg = 0
                LapData.runFlg = 1
                ' With ignoreFirstLapWhenFlagStart, this crossing stays lap 0 and its time since
                ' the start is kept in lap0Time. Otherwise, a header and a start row at the
                ' decoder start time are written, and this crossing is counted as lap 1. For
                ' example, start 50,000 and pass 62,000 give a lap of 12,000.
                If _startMode = StartModeType.smFlag Then
                    'flag start
                    If My.Settings.ignoreFirstLapWhenFlagStart Then
                        LapData.lap0Time = pPassTime - startTimeInSecond

                    Else
                        'write to database and write session detail
                        mDB.WriteSessionH(LapData)
                        mDB.WriteSessionD(pTPnum, LapData.sessionID, startTimeStr, startTimeInSecond, 999, 99, 0, 0, 0, False)

                        LapData.lastPassTime = startTimeInSecond
                        LapData.sessionTime = 0
                        LapData.lapTime = pPassTime - LapData.lastPassTime
                        LapData.lastLapTime = LapData.lapTime
                        LapData.firstLapTime = LapData.lapTime
                        LapData.laps = LapData.laps + 1

                        If LapData.laps > _nowLaps Then _nowLaps = LapData.laps
                    End If
                End If
            Else
                ' The first lap time is captured here, before lapTime is overwritten by lap 2.
                If LapData.laps = 1 Then LapData.firstLapTime = LapData.lapTime
                LapData.lapTime = pPassTime - LapData.lastPassTime
                ' A negative difference is taken as crossing midnight. For example, last
                ' 86,390,000 and now 5,000 give -86,385,000 + 86,400,000 = 15,000.
                If LapData.lapTime < 0 Then LapData.lapTime = LapData.lapTime + (24 * 60 * 60 * 1000)
                ' For a flag-start LapAndTime race with the first crossing ignored, the first
                ' counted lap also includes the time from the start to that crossing.
                If _startMode = StartModeType.smFlag And _
                    _raceType = CRaceClass.RaceType.LapAndTime And LapData.laps = 0 Then
                    LapData.lapTime = LapData.lapTime + LapData.lap0Time
                End If
                LapData.laps = LapData.laps + 1
                If LapData.laps > _nowLaps Then _nowLaps = LapData.laps


            End If
            LapData.lastLapTime = LapData.lapTime


            ' Lap 0 is never checked. With lapMin 5, a 3,200 ms lap is flagged as an error and
            ' counted in errorCnt.
            If LapData.laps > 0 And LapData.lapTime < My.Settings.lapMin * 1000 Then 'Minimum lap time check
                pErrFlg = True
                LapData.errorCnt = LapData.errorCnt + 1
            End If

            ' Zero-length and error laps never become the best lap. bestLapAt holds the lap
            ' number.
            If LapData.lapTime <> 0 And LapData.bestLap > LapData.lapTime And Not pErrFlg Then
                LapData.bestLap = LapData.lapTime
                LapData.bestLapAt = LapData.laps
            End If

            ' The best average is taken over a sliding window of the last three laps. An error lap
            ' enters as lapTime + 999999, so no window containing it can win until it slides out
            ' three laps later.
            If LapData.laps > 0 Then
                LapData.contBestLap3 = LapData.contBestLap2
                LapData.contBestLap2 = LapData.contBestLap1
                If Not pErrFlg Then

                    LapData.contBestLap1 = LapData.lapTime
                Else
                    LapData.contBestLap1 = LapData.lapTime + 999999

                End If

                ' Until three laps fill the window, the 999999 starting values keep the average
                ' high; at lap 1 with 10,000 it is 669,999. Laps of 10,200, 10,000 and 10,400
                ' average 10,200, and contBestLapAt names the first of the three.
                If LapData.contBestLap > (LapData.contBestLap1 + LapData.contBestLap2 + LapData.contBestLap3) / 3 Then
                    LapData.contBestLap = CInt((LapData.contBestLap1 + LapData.contBestLap2 + LapData.contBestLap3) / 3)
                    LapData.contBestLapAt = LapData.laps - 2

                End If
            End If

            LapData.lastPassTime = pPassTime
            ' Session time uses the same midnight wrap as the lap time.
            LapData.sessionTime = pPassTime - LapData.sessionStartTime
            If LapData.sessionTime < 0 Then LapData.sessionTime = LapData.sessionTime + (24 * 60 * 60 * 1000)


            ' Error laps are left out of the average. For example, 60,000 ms over 6 laps with 1
            ' error gives 12,000; with no valid lap it stays at 999999.
            If LapData.laps > 0 And LapData.laps - LapData.errorCnt <> 0 Then
                LapData.AveLap = CInt(LapData.sessionTime / (LapData.laps - LapData.errorCnt))

            Else
                LapData.AveLap = 999999

            End If


            ' Every processed pass gets a detail row, including lap 0 and error laps.
            mDB.WriteSessionD(pTPnum, LapData.sessionID, pPassRecTime, pPassTime, pNumOfHit, pSigStrength, LapData.lapTime, LapData.laps, LapData.sessionTime, pErrFlg)

            Select Case _raceMode
                Case CDecoder.RaceModeType.Endurance
                    ' With raceTime 5, the goal falls on the first non-error pass at or after
                    ' 300,000 ms of session time.
                    If LapData.sessionTime >= _raceTime * 1000 * 60 And Not pErrFlg Then
                        LapData.goalFlg = 1
                    End If

                Case CDecoder.RaceModeType.LAP
                    Select Case _startMode
                        Case CDecoder.StartModeType.smStagger
                            ' Error laps do not count toward the race laps, as they are left out of
                            ' the saved laps.
                            If LapData.laps - LapData.errorCnt >= _raceLaps Then LapData.goalFlg = 1
                        Case CDecoder.StartModeType.smFlag
                            ' In a flag start, the first transponder to reach the lap count
                            ' finishes the whole race. From then on, each transponder's next
                            ' processed pass sets its goal.
                            If LapData.laps - LapData.errorCnt >= _raceLaps Then
                                _raceStatus = RaceStatusType.rsFinish
                            End If

                            If _raceStatus = CDecoder.RaceStatusType.rsFinish Then
                                LapData.goalFlg = 1
                            End If

                    End Select

            End Select

            ' Lap 0 opens the session header; later passes update it, and a goal marks the session
            ' as no longer running.
            If LapData.laps = 0 Then
                mDB.WriteSessionH(LapData)
            Else
                If LapData.goalFlg = 1 Then LapData.runFlg = 0
                mDB.UpdateSessionH(LapData)
            End If
            PlaySoundAndMarquee(LapData, pErrFlg)

            If My.Settings.enableLapD Then
                With LapData
                    mLapD.PutLapDataD(.sessionID, .TPNum, .lastPassTime, .sessionTime, .laps, .lapTime, CInt(pErrFlg))
                End With
            End If

        End If

        mDB.TrCommit()

        _dirtyFlg = True

    End Sub

    ''' <summary>
    ''' The locals passed to the driver lookups are what the display, sound and marquee below use.
    ''' </summary>
    Private Sub PlaySoundAndMarquee(ByVal pLapData As LapData, ByVal pErrFlg As Boolean)

        Dim DriverName As String = ""
        Dim ClassName As String = ""
        Dim GarageNs As String = ""
        Dim CarNum As Integer = 0
        Dim secretFlag As Boolean = False

        If AppMode = CDecoder.AppModeType.amPractice Then

            mDB.GetDriverInfoPractice(pLapData.TPNum.ToString, DriverName, ClassName, GarageNs, secretFlag)
        ElseIf AppMode = CDecoder.AppModeType.amRace Then
            mDB.GetDriverInfoRace(pLapData.eventID, pLapData.TPNum.ToString, _classId, _
pLapData.heatName, pLapData.roundCd, pLapData.roundNum, _
DriverName, ClassName, GarageNs, CarNum)
            ' Only a practice lookup can hide a driver; in race mode nothing is hidden.
            secretFlag = False
        End If

        ' With secretMode on, a hidden driver's laps are still recorded, but nothing is shown,
        ' played or scrolled.
        If Not (secretFlag AndAlso My.Settings.secretMode) Then

            Dim PassData As New PassingDataForDisplay
            With PassData
                .driverName = DriverName
                .className = ClassName
                .lapTime = pLapData.lapTime / 1000
                .carNum = CarNum

                PassListQ.Enqueue(PassData)
            End With


            ' For example, 12,345 ms is read out as "12.345".
            If My.Settings.timeRead Then
                ' The read-out splits the time at a decimal point, so it is written without the culture's.
                mMTSound.SetTimeSoundQ((pLapData.lapTime / 1000).ToString("0.000", Globalization.CultureInfo.InvariantCulture))
            Else
                mMTSound.PlayPassSound()
            End If


            If pErrFlg Then
                Dim m As New MarqueeData
                With m
                    .color = Color.Red
                    .messageStr = My.Resources.CDecoder1 & " " & DriverName & " " & (pLapData.lapTime / 1000).ToString("0.000")
                End With
                MarqueeQ.Enqueue(m)
            End If

            ' Equality with bestLap means this lap just set or matched the best. The first lap is
            ' excluded.
            If pLapData.bestLap = pLapData.lapTime And pLapData.laps > 1 Then
                Dim m As New MarqueeData
                With m
                    .color = Color.Yellow
                    .messageStr = My.Resources.CDecoder2 & " " & DriverName & " " & (pLapData.lapTime / 1000).ToString("0.000")
                End With
                MarqueeQ.Enqueue(m)

            End If

            If pLapData.laps > 0 Then
                ' This average includes error laps. For example, 60,000 ms over 6 laps averages
                ' 10,000, so an 11,500 lap exceeds 11,000 and is shown as slow.
                If pLapData.sessionTime / pLapData.laps * 1.1 < pLapData.lapTime Then
                    Dim m As New MarqueeData
                    With m
                        .color = Color.Pink
                        .messageStr = My.Resources.CDecoder3 & " " & DriverName & " " & (pLapData.lapTime / 1000).ToString("0.000")

                    End With
                    MarqueeQ.Enqueue(m)

                End If
            End If

            ' Lap 0 means this pass opened a new session.
            If pLapData.laps = 0 Then
                Dim m As New MarqueeData
                With m
                    .color = Color.LimeGreen
                    .messageStr = My.Resources.CDecoder4 & " " & DriverName
                End With
                MarqueeQ.Enqueue(m)
            End If

            If pLapData.goalFlg = 1 Then
                Dim m As New MarqueeData
                With m
                    .color = Color.LimeGreen
                    .messageStr = My.Resources.CDecoder5 & " " & DriverName
                End With
                MarqueeQ.Enqueue(m)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Predicate for LapDatas.Find, comparing against TPNumToFind rather than a parameter.
    ''' </summary>
    Private Function FindTP(ByVal pLap As LapData) As Boolean
        If pLap.TPNum = TPNumToFind Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' pNowTime is the decoder clock in milliseconds. The count includes every transponder past
    ''' lapMax, even those whose session is already closed, since a lastPassTime of 0 makes the gap
    ''' the whole clock value.
    ''' </summary>
    Public Function ChkTimeOutAll(ByVal pNowTime As Integer) As Integer
        Dim cntTimeOuted As Integer = 0
        For n As Integer = 0 To LapDatas.Count - 1
            Dim LapData As LapData = LapDatas(n)
            If pNowTime - LapData.lastPassTime > My.Settings.lapMax * 1000 Then
                cntTimeOuted = cntTimeOuted + 1
                ' Outside practice, lastPassTime is kept, so the same header is updated again on
                ' every later check, and no mail or lap-daemon record is sent.
                If LapData.lastPassTime <> 0 Then
                    LapData.runFlg = 0
                    mDB.TrStart()
                    mDB.UpdateSessionH(LapData)
                    mDB.TrCommit()

                    If _raceMode = RaceModeType.Practice Then
                        If My.Settings.lapMail Then
                            mMailSender.SetMailQ(LapData.sessionID)
                        End If

                        If My.Settings.enableLapD Then
                            With LapData
                                mLapD.PutLapDataH(.sessionID, .TPNum, .sessionStartTime, .sessionTime, .laps, .bestLap, .bestLapAt)
                            End With
                        End If

                        ' In practice, the reset ends the session, so the transponder's next pass
                        ' opens a new one.
                        LapData.lastPassTime = 0

                    End If
                    _dirtyFlg = True

                End If
            End If
        Next
        Return cntTimeOuted
    End Function

    ''' <summary>
    ''' Closes every open session regardless of time and mode, sending mail and lap-daemon records
    ''' in any mode. Resetting lastPassTime makes a second call skip sessions already closed.
    ''' </summary>
    Public Sub ChkTimeOutForce()

        For n As Integer = 0 To LapDatas.Count - 1
            Dim LapData As LapData = LapDatas(n)
            If LapData.lastPassTime <> 0 Then
                LapData.runFlg = 0
                mDB.TrStart()
                mDB.UpdateSessionH(LapData)
                mDB.TrCommit()
                If My.Settings.lapMail Then
                    mMailSender.SetMailQ(LapData.sessionID)
                End If

                If My.Settings.enableLapD Then
                    With LapData
                        mLapD.PutLapDataH(.sessionID, .TPNum, .sessionStartTime, .sessionTime, .laps, .bestLap, .bestLapAt)
                    End With
                End If

                LapData.lastPassTime = 0

            End If

        Next


    End Sub

    ''' <summary>
    ''' Pairs the decoder clock with the PC clock. startTimeStr, without milliseconds, is the text
    ''' time of flag-start session rows.
    ''' </summary>
    Private Sub SetStartTime(ByVal pStartTime As Integer)
        If decoderStartTimeSet Then Exit Sub
        startTimeInSecond = pStartTime
        _startTime = Now()
        startTimeStr = Now().ToString("yyyy-MM-dd HH:mm:ss")
        decoderStartTimeSet = True
    End Sub

    ''' <summary>
    ''' Feeds every queued noise value into the statistics, then rebuilds the summary on each tick
    ''' even when nothing new arrived.
    ''' </summary>
    Private Sub StatusDataProcess()
        SyncLock StatusDataQMylaps
            Do While StatusDataQMylaps.Count > 0
                Dim SD As StatusDataMylaps = StatusDataQMylaps.Dequeue
                With SD
                    mNoise.SetData(.NoiseValue)
                End With
            Loop
        End SyncLock
        _noiseStatStr = "Last:" & mNoise.DataLast.ToString & " Max:" & mNoise.DataMax.ToString & " Min:" & mNoise.DataMin.ToString & " Ave:" & mNoise.DataAve.ToString & " CN:" & mNoise.DataCont.ToString

    End Sub

    Private Sub WatchDogProcess(ByVal sender As Object, ByVal e As EventArgs)
        ' Stop and Start restart the 8 s count. The next status record sets the connected flag
        ' back to True.
        If WatxhDogClear Then
            WatxhDogClear = False
            TimerWatchDog.Stop()
            TimerWatchDog.Start()
        Else
            _DecoderConnected = False
        End If
    End Sub

    ''' <summary>
    ''' Untyped, so it returns Object.
    ''' </summary>
    Public Function LapMailNow(ByVal pSessionID As Integer)
        Return mMailSender.LapMailNow(pSessionID)
    End Function


    ''' <summary>
    ''' Appends one line to Exception.log in the working directory. ASCII encoding turns any
    ''' non-ASCII character in the message into '?'.
    ''' </summary>
    Public Sub PostExceptionLog(ByVal pFunctionName As String, ByVal pErrorMsg As String)
        'コンピュータにテキストファイルを追記
        My.Computer.FileSystem.WriteAllText("Exception.log", _
            Now.ToString & " " & pFunctionName & " " & pErrorMsg & vbCrLf, True, System.Text.Encoding.ASCII)
    End Sub


End Class
