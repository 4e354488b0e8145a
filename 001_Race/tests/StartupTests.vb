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

End Class
