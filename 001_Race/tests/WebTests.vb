''' <summary>
''' The program's calls to the vendor's web servers, answered by the web stand-in (stubs/webserver),
''' which each test starts on a free port and reaches through the default proxy, as http_proxy does.
''' </summary>
Public Class WebTests

    <Fact>
    Public Sub RefusedPassCodeKeepsTheLicenceAndNoServerGivesMinusOne()
        ' LicecseRegistPost and GetParam run against FormMain's shared connection, so the test
        ' opens it first unless it is already open.
        If FormMain.con.State <> ConnectionState.Open Then FormMain.mDecoder.DBOpen()
        Dim license As CLicense = FormMain.mLicense
        Dim before As String() = {license.GetParam("UserName"), license.GetParam("LicensePlan"), license.GetParam("ExpireDate")}
        Dim web As Process = StartStandIn(Path.Combine(Path.GetTempPath(), "web-" & Guid.NewGuid().ToString("N")))
        Try
            ' The server answers "1" to every pass code it is sent on race2.php, and the test
            ' expects LicecseRegistPost to return that 1.
            Assert.Equal(1, license.LicecseRegistPost("ABCD-1234"))
        Finally
            web.Kill()
            web.WaitForExit()
        End Try
        ' Assert.Equal compares the two arrays element by element.
        Assert.Equal(before, {license.GetParam("UserName"), license.GetParam("LicensePlan"), license.GetParam("ExpireDate")})
        ' The default proxy still names the killed server's port, so this request cannot connect,
        ' and the test expects -1 for that case.
        Assert.Equal(-1, license.LicecseRegistPost("ABCD-1234"))
    End Sub

    <Fact>
    Public Sub UploadSendsTheEventsFilesAndDeleteRemovesThem()
        ' The files as the print and the race end write them beside the executable: csv\<event>\<class>\<round>_<heat>.csv
        Dim csv As String = Path.Combine(Path.GetDirectoryName(GetType(CLiveRace).Assembly.Location), "csv", "9901")
        ' The class code is 3, so QF1_Heat1.csv is expected back under live/9901/3 on the server.
        Directory.CreateDirectory(Path.Combine(csv, "3"))
        File.WriteAllText(Path.Combine(csv, "classInfo.txt"), "#Class Info File" & vbTab & "v1" & vbCrLf & "Touring" & vbCrLf)
        File.WriteAllText(Path.Combine(csv, "eventInfo.txt"), "#Event Info File" & vbTab & "v1" & vbCrLf & "Cup" & vbCrLf & "2026" & vbTab & "12" & vbTab & "15" & vbTab & "1")
        File.WriteAllText(Path.Combine(csv, "3", "QF1_Heat1.csv"), "Run detail" & vbTab & "v1" & vbCrLf & "1" & vbTab & "20.512" & vbTab & vbCrLf)
        Dim data As String = Path.Combine(Path.GetTempPath(), "web-" & Guid.NewGuid().ToString("N"))
        Dim web As Process = StartStandIn(data)
        ' SendRaceResult and DeleteResult end with a message box: close it as soon as it is shown.
        Dim closer As New Timer With {.Interval = 200}
        ' Each 200 ms tick closes every form in Application.OpenForms, not only the message box.
        AddHandler closer.Tick, Sub() Application.OpenForms.Cast(Of Form)().ToList().ForEach(Sub(f) f.Close())
        closer.Start()
        Try
            Dim live As New CLiveRace
            ' On the server, ClearResult deletes live/9901 and creates it again empty, so files
            ' from an earlier run cannot satisfy the checks below.
            Assert.True(live.ClearResult("9901"))
            Assert.True(live.SendRaceResult("9901"))
            ' The event's classInfo.txt is expected under class folder 0. Index 1 is the line
            ' after the header, "Touring".
            Assert.Equal("Touring", File.ReadAllLines(Path.Combine(data, "live", "9901", "0", "classInfo.txt"))(1))
            Assert.True(File.Exists(Path.Combine(data, "live", "9901", "0", "eventInfo.txt")))
            Assert.Equal(File.ReadAllText(Path.Combine(csv, "3", "QF1_Heat1.csv")), File.ReadAllText(Path.Combine(data, "live", "9901", "3", "QF1_Heat1.csv")))
            Assert.True(live.DeleteResult("9901"))
            Assert.False(Directory.Exists(Path.Combine(data, "live", "9901")))
        Finally
            closer.Dispose()
            web.Kill()
            web.WaitForExit()
            ' Deletes the 9901 folder beside the executable, so later runs start without these
            ' files.
            Directory.Delete(csv, True)
        End Try
    End Sub

    <Fact>
    Public Sub LapMailKeepsAPlusAndAnAmpersandInItsFields()
        Dim data As String = Path.Combine(Path.GetTempPath(), "web-" & Guid.NewGuid().ToString("N"))
        Dim web As Process = StartStandIn(data)
        Dim settings As Global.Race.My.MySettings = Global.Race.My.MySettings.Default
        ' lapMail is not saved here; the Finally block sets it back to False.
        Dim saved As String() = {settings.mailAddress, settings.trackName}
        Try
            settings.lapMail = True
            ' The server decodes the body with WebUtility.UrlDecode, which turns a raw "+" into a
            ' space and splits fields at a raw "&". If the program sent these values unencoded,
            ' "taro+laps" would arrive as "taro laps" and the track name would be cut at "&".
            settings.mailAddress = "taro+laps@example.com"
            settings.trackName = "Hill & Dale"
            ' Session 0 is the sample mail to the address in the settings.
            Assert.True(New CMailSender(New CDatabase(FormMain.AppModeType.Practice)).LapMailNow(0))
        Finally
            settings.lapMail = False
            settings.mailAddress = saved(0)
            settings.trackName = saved(1)
            web.Kill()
            web.WaitForExit()
        End Try
        ' The first line of lap_mail.log holds the first post: a timestamp, then one name=value
        ' field per tab.
        Dim fields As String() = File.ReadAllLines(Path.Combine(data, "lap_mail.log"))(0).Split(vbTab)
        Assert.Contains("to=taro+laps@example.com", fields)
        Assert.Contains("mail_subject=Lap Time Mail Service - Hill & Dale -", fields)
    End Sub

    ' Starts the stand-in on a free port and sends the program's requests to it; returns once it listens.
    Private Shared Function StartStandIn(dataDir As String) As Process
        ' Binding to port 0 makes the system pick a free port. The listener is stopped so the
        ' server process can bind that same port.
        Dim free As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        free.Start()
        Dim port As Integer = CType(free.LocalEndpoint, Net.IPEndPoint).Port
        free.Stop()
        ' WebStandIn.exe is found five folders above the test's base directory, in its Debug net48
        ' output.
        Dim exe As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../../stubs/webserver/bin/Debug/net48/WebStandIn.exe"))
        Dim web As Process = Process.Start(New ProcessStartInfo("mono", """" & exe & """ " & port & " """ & dataDir & """") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        ' The server prints its first line only after its listener has started, so reading that
        ' line makes the tests wait until requests can be served.
        web.StandardOutput.ReadLine()
        ' Sets the proxy for the whole process, so requests to the vendor host names reach the
        ' local port. It stays set after the test ends.
        Net.WebRequest.DefaultWebProxy = New Net.WebProxy("127.0.0.1", port)
        Return web
    End Function

End Class
