Imports System.Data.SQLite
Imports System.IO
Imports System.IO.Ports
Public Class FormConfig
    Public Connection As SQLiteConnection
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        ' The port list is read only once, so ports attached later do not appear.
        ComboBoxComPort.Items.AddRange(SerialPort.GetPortNames())

    End Sub

    ''' <summary>
    ''' get com port selected by user and return port name.
    ''' </summary>
    ''' <returns>Com port name</returns>
    ''' <remarks></remarks>
    Public Function GetComportName() As String
        If My.Settings.comPortID < ComboBoxComPort.Items.Count Then
            ComboBoxComPort.SelectedIndex = My.Settings.comPortID
        ElseIf ComboBoxComPort.Items.Count > 0 Then
            ComboBoxComPort.SelectedIndex = 0
        End If
        Return ComboBoxComPort.Text
    End Function

    ''' <summary>
    ''' save settings to config file
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ButtonOK_Click(sender As System.Object, e As System.EventArgs) Handles ButtonOK.Click

        If TextBoxTrackName.Text = "" Then
            MsgBox(My.Resources.ConfigString1, vbInformation, "Config")
            TextBoxTrackName.Focus()

            Exit Sub
        End If

        If Not SaveMysettings() Then Exit Sub
        MsgBox(My.Resources.ConfigString2, vbInformation, "Config")
        Me.Close()
    End Sub


    ''' <summary>
    ''' save all setting in config file
    ''' </summary>
    ''' <returns>False when the settings could not be saved</returns>
    ''' <remarks></remarks>
    Private Function SaveMysettings() As Boolean
        Try
            ' Saving data in the application settings 
            My.Settings.trackName = TextBoxTrackName.Text
            ' CInt rounds half to even, so "12.5" becomes 12. Text that isn't a number throws
            ' before Save runs.
            My.Settings.lapMin = CInt(CDbl(TextBoxMinLap.Text))
            My.Settings.lapMax = CInt(CDbl(TextBoxMaxLap.Text))
            My.Settings.timeReadLang = ComboBoxTimeReadLanguage.SelectedIndex
            My.Settings.soundStartOfRace = ComboBoxSoundRaceStart.SelectedIndex
            My.Settings.comPortID = ComboBoxComPort.SelectedIndex
            My.Settings.shutdownPasswd = CheckBoxApplicationShutdown.Checked
            My.Settings.startCallGap = NumericUpDownStartCallGap.Value

            ' save all modification
            My.Settings.Save()
            Return True
        Catch ex As Exception
            MsgBox(My.Resources.ConfigString3, vbInformation, "Config")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' close form without saving.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ButtonCancel_Click(sender As System.Object, e As System.EventArgs) Handles ButtonCancel.Click

        Me.Close()

    End Sub

    ''' <summary>
    ''' Load fires each time the dialog is shown, so it opens with the saved settings; edits not yet
    ''' saved stay when it regains focus, for example after a message box.
    ''' </summary>
    Private Sub FormConfig_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        'retrieve all settings
        TextBoxTrackName.Text = My.Settings.trackName
        TextBoxMinLap.Text = My.Settings.lapMin.ToString
        TextBoxMaxLap.Text = My.Settings.lapMax.ToString
        ComboBoxTimeReadLanguage.SelectedIndex = My.Settings.timeReadLang
        ComboBoxSoundRaceStart.SelectedIndex = My.Settings.soundStartOfRace

        ' A saved port index can exceed a shorter current port list, so it falls back to the first
        ' port. With no ports, the selection is left unchanged.
        If My.Settings.comPortID < ComboBoxComPort.Items.Count Then
            ComboBoxComPort.SelectedIndex = My.Settings.comPortID
        ElseIf ComboBoxComPort.Items.Count > 0 Then
            ComboBoxComPort.SelectedIndex = 0
        End If
        CheckBoxApplicationShutdown.Checked = My.Settings.shutdownPasswd
        ' Value must lie in the designer range of 1.0 to 3.0 in steps of 0.1 (for example, the
        ' scale-1 decimal 14 is 1.4), or this line throws.
        NumericUpDownStartCallGap.Value = My.Settings.startCallGap

    End Sub
End Class
