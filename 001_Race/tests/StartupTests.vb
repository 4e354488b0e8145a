''' <summary>
''' FormMain's shared initialisation as the program runs it at start: the decoder opens the
''' database in the working directory, and the licence checks run on that connection.
''' </summary>
Public Class StartupTests

    <Fact>
    Public Sub FirstRunStartsTheTrialAndAPastExpiryIsRefused()
        If FormMain.con.State <> ConnectionState.Open Then FormMain.mDecoder.DBOpen()
        Dim license As CLicense = FormMain.mLicense
        Dim saved As String = license.GetParam("ExpireDate")
        Try
            license.SetParam("ExpireDate", "")
            Assert.True(license.ChkPCDate())
            license.ChkExpireDate()
            Dim first As Date = Date.ParseExact(license.GetRegValueID(), "yyyyMMdd", Nothing)
            Assert.Equal(first.AddDays(180).ToString("yyyyMMdd"), license.GetParam("ExpireDate"))
            Assert.Contains("Trial", license.LicenseText)

            license.SetParam("ExpireDate", Today.AddDays(-1).ToString("yyyyMMdd"))
            Assert.False(license.ChkExpireDate())
        Finally
            license.SetParam("ExpireDate", saved)
        End Try
    End Sub

    <Fact>
    Public Sub SidCheckPassesAgainOnTheSameMachine()
        If FormMain.con.State <> ConnectionState.Open Then FormMain.mDecoder.DBOpen()
        Assert.True(FormMain.mLicense.ChkSID())
        Assert.NotEqual("", FormMain.mLicense.GetParam("SID"))
        Assert.True(FormMain.mLicense.ChkSID())
    End Sub

    ''' <summary>
    ''' Config with a min lap that is not a number: after the "could not be saved" message the
    ''' dialog stays open with the user's edits, to be corrected or cancelled.
    ''' </summary>
    <Fact>
    Public Sub ConfigThatCannotBeSavedStaysOpenWithTheEdits()
        Dim c As FormConfig = Global.Race.My.MyProject.Forms.FormConfig
        Dim typed As Boolean = False
        Dim seen As String = Nothing
        Dim user As New Timer With {.Interval = 200}
        AddHandler user.Tick, Sub()
                                  Dim box As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(x) x.Modal AndAlso x IsNot c)
                                  If box IsNot Nothing Then
                                      box.DialogResult = DialogResult.OK
                                  ElseIf Not typed Then
                                      typed = True
                                      c.TextBoxTrackName.Text = "Test track"
                                      c.TextBoxMinLap.Text = "abc"
                                      c.TextBoxMaxLap.Text = "90"
                                      c.BeginInvoke(New Action(AddressOf c.ButtonOK.PerformClick))
                                  Else
                                      seen = c.TextBoxMinLap.Text & " " & c.TextBoxMaxLap.Text
                                      c.BeginInvoke(New Action(AddressOf c.ButtonCancel.PerformClick))
                                  End If
                              End Sub
        user.Start()
        Try
            c.ShowDialog()
        Finally
            user.Dispose()
        End Try
        Assert.Equal("abc 90", seen)
    End Sub

End Class
