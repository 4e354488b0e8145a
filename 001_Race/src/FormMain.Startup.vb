' Handles the main form's startup and its recurring timers around one shared decoder, built in
' race mode, whose lap database connection is also given to the license checker. On load the form
' opens the database, then the serial port, colors the network box and runs the license checks in
' order. Any failed check ends the process; otherwise it initializes the controls and starts the
' timers. The clock timer drains the decoder's marquee and passing queues onto the screen, and the
' status timer posts a heartbeat and recolors the network box from its result.
Imports System.Data.SQLite

Partial Public Class FormMain
    Inherits System.Windows.Forms.Form

    Public Enum AppModeType
        ''' <summary>
        ''' Each member takes its value from CDecoder.AppModeType, so a cast between the two enums
        ''' keeps its meaning.
        ''' </summary>
        Practice = CDecoder.AppModeType.amPractice
        Race = CDecoder.AppModeType.amRace
    End Enum

    ''' <summary>
    ''' Shared fields initialize in textual order, so mDecoder must exist before con reads its
    ''' connection, and con must be set before mLicense is built with it.
    ''' </summary>
    Public Shared mDecoder As New CDecoder(CDecoder.AppModeType.amRace)
    Public Shared con As SQLiteConnection = mDecoder.DBConnectionLap
    Public Shared mLicense As New CLicense(con, CLicense.AppCodeType.Race)

    '2015/06/12
    Private Sub FormMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Only a failed license check clears this flag, and the flag alone decides between
        ' starting the timers and exiting.
        Dim bStartupResult As Boolean = True

        ' 2015.07.23
        Me.Refresh()

        ' show splash screen
        FormSplash.Show()

        FormSplash.LabelStat.Text = "LAP DB Open..."
        mDecoder.DBOpen()

        FormSplash.LabelStat.Text = "LAP Port Open..."
        ' The port name comes from the config form, and the same comparison is repeated after the
        ' config dialog closes.
        mDecoder.SerialConnect(FormConfig.GetComportName(), True)

        ' load logo
        FormSplash.LabelStat.Text = "load logo..."
        If System.IO.File.Exists("logo.png") Then
            Me.PictureBoxLogo.Load("logo.png")
        End If


        FormSplash.LabelStat.Text = "load data..."
        Dim bInternetConnected As Boolean = False


        FormSplash.LabelStat.Text = "Check License..."
        ' The connectivity result only colors the status box and does not stop startup.
        bInternetConnected = CNetwork.IsInternetConnected()

        If bInternetConnected = True Then
            TextBoxNetStatus.BackColor = Color.Green
        Else
            TextBoxNetStatus.BackColor = Color.Red
        End If


        ' close splash screen
        FormSplash.Close()

        ' license check 
        If mLicense.ChkPCDate() = False Then
            ' The checks form one ElseIf chain (PC date, then expiry, then SID), so only the first
            ' failure is logged and shown.
            mLogger.PostPGStatus("Error", "PC Date")
            MessageBox.Show(My.Resources.Resources.MainString4,
                            "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Shutdown

            bStartupResult = False

        ElseIf mLicense.ChkExpireDate() = False Then

            mLogger.PostPGStatus("Error", "Expire")
            MessageBox.Show(My.Resources.Resources.MainString5,
                            "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Only the expiry failure opens the about dialog in license mode before shutdown.
            DialogAbout.LicenseMode()

            ' Shutdown

            bStartupResult = False

        ElseIf mLicense.ChkSID() = False Then
            mLogger.PostPGStatus("Error", "SID")
            MessageBox.Show(My.Resources.Resources.MainString6,
                            "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)


            ' Shutdown
            bStartupResult = False
        End If

        ' Set starup message
        Me.TextBoxMarquee.ForeColor = Color.White
        Me.TextBoxMarquee.Text = mAddMgs.GetStartupMessage


        ' 05/31/2016
        ' check first boot , update my.setting
        If My.Settings.firstBoot = True Then
            ' Clearing firstBoot and saving it right away keeps the Upgrade call to a single run.
            My.Settings.Upgrade()
            My.Settings.firstBoot = False
            My.Settings.Save()
        End If


        If bStartupResult = True Then
            ' Start Timer
            TimerUpdateClock.Start()
            ' Controls are initialized only on the success path, because Environment.Exit(-1) ends
            ' the process without returning here.
            InitItems()

            ' 07/02/2016
            TimerUpdateViewMain.Start()
            TimerPostStatus.Start()
            mLogger.PostPGStatus("PG", "START")
        Else
            ' System ShutDown
            Environment.Exit(-1)
        End If


        DataGridViewLapCheckDriver.Focus()
    End Sub

    Public Shared Function PrevInstance() As Boolean
        Dim myProcess As String = Process.GetCurrentProcess.ProcessName
        ' Any process with the same name counts, so a result above one means another copy is
        ' running.
        If Process.GetProcessesByName(myProcess).Length > 1 Then
            Return True
        Else
            Return False
        End If
    End Function

    Private Sub TimerPostStatus_Tick(sender As Object, e As EventArgs) Handles TimerPostStatus.Tick

        Try

            Dim m_Result As Boolean = False
            ' PostPGStatus returns whether the post succeeded, so the box shows the result of the
            ' latest heartbeat. Exceptions are logged, not rethrown, so the timer keeps ticking.
            m_Result = mLogger.PostPGStatus("PG", "RUN")

            If m_Result = True Then

                TextBoxNetStatus.BackColor = Color.Green
            Else

                TextBoxNetStatus.BackColor = Color.Red

            End If

        Catch ex As Exception
            mLogger.PostExceptionLog("TimerPostStatus_Tick ", ex.Message)
        End Try
    End Sub

    Private Sub InitItems()
        ' 02/21/2016
        ComboBoxBestLapChartRange.Text = 10

        ComboBoxBestLapClassSelect.Text = "< ALL >"
        ComboBoxLapCheckClass.Text = "< ALL >"

        ' TextBoxNetStatus follows the lapMail setting here and again after the config dialog
        ' closes.
        ComboBoxNoiseDateSelect.SelectedItem = "< Today >"
        ' Mail Diasabled,
        ' 04/10/2017
        TextBoxNetStatus.Visible = My.Settings.lapMail


        PrintVerNameAndTrackName()

        ' sho lience text
        DialogAbout.LabelLicense.Text = mLicense.LicenseText

        ' 03/11/2015
        ComboBoxPointRound.SelectedIndex = 0
        ComboBoxPointRoundEffective.SelectedIndex = 0

    End Sub

    Private Sub PrintVerNameAndTrackName()
        Dim CurrentVerName As String

        Dim versionInfo As FileVersionInfo
        versionInfo = FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly.Location)
        CurrentVerName = versionInfo.FileVersion

        ' Check My Track Name
        If My.Settings.trackName = "My Track Name" Then

            ' The placeholder track name is replaced by the host name in the settings, not just in
            ' the title.
            My.Settings.trackName = mPCInfo.HostName

        End If

        ' Print Software name version 
        Me.Text = Me.Text & "  " & CurrentVerName
        Me.Text = Me.Text & "  " & My.Settings.trackName

    End Sub

    Public Function LicenseRegist(pPassCode As String) As Integer
        Dim m_Result As Integer
        ' Return code 0 is success, 1 a rejected pass code, 2 an unlicensed PC and -1 no network.
        ' Each is logged with the pass code, and any other value is returned without a log.
        m_Result = mLicense.LicecseRegistPost(pPassCode)
        If m_Result = 0 Then
            mLogger.PostPGStatus("License Regist", "OK " & pPassCode)
        End If

        If m_Result = 1 Then
            mLogger.PostPGStatus("Error", "License Regist Pass Code False " & pPassCode)
        End If

        If m_Result = 2 Then
            mLogger.PostPGStatus("Error", "License Regist This PC not Licensed " & pPassCode)
        End If

        If m_Result = -1 Then
            mLogger.PostPGStatus("Error", "License Regist Network not Connected " & pPassCode)
        End If


        Return m_Result

    End Function

    Private Sub ButtonConfig_Click(sender As Object, e As EventArgs) Handles ButtonConfig.Click
        Try
            '2015/06/12
            '2015.08.06
            FormConfig.Connection = mDecoder.DBConnectionLap


            FormConfig.ShowDialog()

            ' 2015/07/26
            mDecoder.DirtyFlg = True

            mLogger.PostPGStatus("PG", "CONFIG CLOSE")

            ' check com port change.
            Dim PortName As String

            PortName = FormConfig.GetComportName()

            ' The port is closed and reconnected only when the configured name differs from the
            ' decoder's current one.
            If mDecoder.ComPortName <> PortName Then

                ' com name changed.

                ' re-open 
                mDecoder.SerialClose()
                mDecoder.SerialConnect(PortName, True)

                mLogger.PostPGStatus("PG", "COM PORT CHANGE")

            End If

            ' Mail Diasabled,
            ' 04/10/2017
            TextBoxNetStatus.Visible = My.Settings.lapMail

        Catch ex As Exception
            mLogger.PostExceptionLog("ButtonConfig_Click", ex.Message)
        End Try
    End Sub


    '   time
    Private Sub TimerUpdateClock_Tick(sender As Object, e As EventArgs) Handles TimerUpdateClock.Tick

        ' Print Marquee
        ' 03/26/2016
        While mDecoder.MarqueeQ.Count > 0

            ' Both queues are drained completely on the UI thread each tick, marquee entries
            ' first, then passings.
            AddMarquee(mDecoder.MarqueeQ.Dequeue)
        End While


        While mDecoder.PassListQ.Count > 0

            PrintPassing(mDecoder.PassListQ.Dequeue)
        End While


        Me.TextBoxNoise.Text = mDecoder.NoiseStatStr

        ' Add 07/18/2018
        If mDecoder.DecoderConnected = True Then

            ' A red noise box marks a lost decoder connection, and the normal color returns once
            ' it reconnects.
            TextBoxNoise.BackColor = SystemColors.Control
        Else
            TextBoxNoise.BackColor = Color.Red
        End If

        UpdateTextBoxMainClock()

    End Sub


    Private Sub TimerMarquee_Tick(sender As Object, e As EventArgs) Handles TimerMarquee.Tick
        Try


            ' Stops itself before clearing, so each start of this timer clears the marquee only
            ' once.
            TimerMarquee.Stop()

            TextBoxMarquee.Clear()

        Catch ex As Exception
            mLogger.PostExceptionLog("TimerMarquee_Tick", ex.Message)
        End Try
    End Sub

End Class
