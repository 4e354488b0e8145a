''' <summary>
''' Defines record classes for decoder and lap data, and sends lap results to a remote HTTP service.
''' PassingDataMylaps, StatusDataMylaps and TimeDataMylaps each carry one record, stamped with
''' receive time, decoder ID and sequence number. LapData holds running per-transponder session
''' totals, and MarqueeData and PassingDataForDisplay carry values for on-screen text. CLapDaemon
''' reads the user's account SID once, in its constructor, and sends it with every post, so it can
''' only be constructed when the directory lookup succeeds. PutLapDataD posts one lap row and
''' PutLapDataH one session summary row; both send only when a network interface is up, and neither
''' waits for the reply.
''' </summary>
Public Class PassingDataMylaps
    Public Property ReciveDateTime As DateTime
    Public Property DecoderID As Integer
    Public Property RecordSeqNum As Integer
    Public Property TransponderNumber As String
    Public Property TimeInSeconds As Integer
    Public Property NumberOfHit As Integer
    Public Property SignalStrength As Integer
    Public Property PassingStatus As Integer
    Public Property TransponderCode As String

End Class

Public Class StatusDataMylaps
    Public Property ReciveDateTime As DateTime
    Public Property DecoderID As Integer
    Public Property RecordSeqNum As Integer
    Public Property NoiseValue As Integer
    Public Property Status As Integer
    Public Property Latitide As Double
    Public Property Longitude As Double

End Class

Public Class TimeDataMylaps
    Public Property ReciveDateTime As DateTime
    Public Property DecoderID As Integer
    Public Property RecordSeqNum As Integer
    Public Property TimeInSeconds As Integer
End Class

''' <summary>
''' Public fields with no validation. sessionStartTimeStr starts as an empty string, while the other
''' String fields start as Nothing until they are assigned.
''' </summary>
Public Class LapData
    Public TPNum As String
    Public lastPassTime As Integer
    Public sessionStartTime As Integer
    Public sessionStartTimeStr As String = ""
    Public sessionTime As Integer
    Public sessionID As Integer
    Public laps As Integer
    Public lapTime As Integer
    Public lastLapTime As Integer
    Public lap0Time As Integer
    Public firstLapTime As Integer
    Public bestLap As Integer
    Public bestLapAt As Integer
    Public contBestLap As Integer
    Public contBestLap1 As Integer
    Public contBestLap2 As Integer
    Public contBestLap3 As Integer
    Public contBestLapAt As Integer
    Public AveLap As Integer
    Public errorCnt As Integer
    Public eventID As Integer
    Public classID As Integer
    Public roundCd As Integer
    Public roundNum As Integer
    Public heatName As String
    Public runFlg As Integer
    Public goalFlg As Integer

End Class

Public Class MarqueeData
    Public color As Drawing.Color
    Public messageStr As String
End Class

Public Class PassingDataForDisplay
    Public tpn As String
    Public driverName As String
    Public className As String
    Public lapTime As Double
    Public carNum As Integer
    Public heatName As String
End Class

Public Class CLapDaemon

    ''' <summary>
    ''' Base address shared by both post methods; each one appends its own script path to it.
    ''' </summary>
    Dim ServerName As String = "http://lapd.vendor.example"
    ''' <summary>
    ''' SID prefix from GetSID, set once in New and sent as sId with every lap and session post.
    ''' </summary>
    Dim mSID As String


    ''' <summary>
    ''' Posts one lap as form fields to reciveD.php. Nothing is returned to the caller: when the
    ''' network is down it quietly does nothing, and a failure to start the upload only adds a line
    ''' to Exception.log.
    ''' </summary>
    Public Sub PutLapDataD(ByVal pSessionID As Integer, ByVal pTPNum As String, ByVal pPassTime As Integer, ByVal pSessionTime As Integer, ByVal pLap As Integer, ByVal pLapTime As Integer, ByVal pErrFlg As Integer)

        ' Nothing is queued here, so laps reported while offline are never sent by this class.
        If Not IsInternetConnected() Then
            Exit Sub
        End If

        Dim Uri As New Uri(ServerName & "/lapD/reciveD.php")

        ' 文字コード
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding("utf-8")

        Dim key As String = "YOUR_API_KEY"
        ' POST送信する文字列
        Dim postStr As String = "key=" & key & "&sId=" & mSID & "&sessionId=" & pSessionID.ToString & "&tpNum=" & pTPNum _
                                & "&passTime=" & pPassTime.ToString & "&sessionTime=" & pSessionTime.ToString & "&lap=" & pLap.ToString _
                                & "&lapTime=" & pLapTime.ToString & "&errorFlg=" & pErrFlg.ToString
        ' WebClientの作成
        Dim wc As System.Net.WebClient = New System.Net.WebClient()
        wc.Encoding = enc
        ' メッセージの送信 
        wc.Headers.Add("Content-Type", "application/x-www-form-urlencoded")
        Try
            ' UploadStringAsync returns once the request is started, so the Catch only sees errors
            ' raised while starting it; failures during the transfer are not observed here.
            wc.UploadStringAsync(Uri, postStr)
        Catch ex As Exception
            wc.Dispose()
            ' Appends the time, method name and session ID to Exception.log in the working
            ' directory, using ASCII encoding.
            My.Computer.FileSystem.WriteAllText("Exception.log", Now.ToString & " " & "PutLapDataD" & " " & CStr(pSessionID) & vbCrLf, True, System.Text.Encoding.ASCII)
        End Try

        wc.Dispose()


    End Sub

    ''' <summary>
    ''' Same flow as PutLapDataD, but posts a session summary to reciveH.php: start time, session
    ''' time, lap count, best lap and bestLapAt.
    ''' </summary>
    Public Sub PutLapDataH(ByVal pSessionID As Integer, ByVal pTPNum As String, ByVal pSessionStartTime As Integer, ByVal pSessionTime As Integer, ByVal pLaps As Integer, ByVal pBestLap As Integer, ByVal pBestLapAt As Integer)

        If Not IsInternetConnected() Then
            Exit Sub
        End If

        Dim Uri As New Uri(ServerName & "/lapD/reciveH.php")

        ' 文字コード
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding("utf-8")

        Dim key As String = "YOUR_API_KEY"
        ' POST送信する文字列
        Dim postStr As String = "key=" & key & "&sId=" & mSID & "&sessionId=" & pSessionID.ToString & "&tpNum=" & pTPNum _
                                & "&sessionStartTime=" & pSessionStartTime.ToString & "&sessionTime=" & pSessionTime.ToString & "&laps=" & pLaps.ToString _
                                & "&bestLap=" & pBestLap.ToString & "&bestLapAt=" & pBestLapAt.ToString
        ' WebClientの作成
        Dim wc As System.Net.WebClient = New System.Net.WebClient()
        wc.Encoding = enc
        ' メッセージの送信 
        wc.Headers.Add("Content-Type", "application/x-www-form-urlencoded")
        Try
            wc.UploadStringAsync(Uri, postStr)
        Catch ex As Exception
            wc.Dispose()
            My.Computer.FileSystem.WriteAllText("Exception.log", Now.ToString & " " & "PutLapDataH" & " " & CStr(pSessionID) & vbCrLf, True, System.Text.Encoding.ASCII)
        End Try

        wc.Dispose()


    End Sub

    ''' <summary>
    ''' Only checks whether some network interface is up; it does not contact the server, so a LAN
    ''' with no internet access still returns True.
    ''' </summary>
    Private Function IsInternetConnected() As Boolean
        'インターネットの接続状態をチェック
        If Not System.Net.NetworkInformation.NetworkInterface.GetIsNetworkAvailable() Then
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Finds the current user through the WinNT directory provider, reads its objectSid bytes and
    ''' converts them to the S-1-... string form. Exactly five characters are always dropped from
    ''' the end, whatever the length of the last part. For example, S-1-5-21-111-222-333-1001
    ''' becomes S-1-5-21-111-222-333.
    ''' </summary>
    Private Function GetSID() As String
        Dim serverName As String = System.Environment.UserDomainName

        Dim userName As String = System.Environment.UserName

        Dim path As String = "WinNT://" & serverName & "/" & userName

        Dim str As String = String.Empty

        ' Using disposes the directory entry. Properties("objectSid")(0) throws if the account has
        ' no such value, and that exception passes out to New.
        Using ent As New System.DirectoryServices.DirectoryEntry(path)
            str = New System.Security.Principal.SecurityIdentifier(
                DirectCast(ent.Properties("objectSid")(0), Byte()), 0).Value
        End Using

        '末尾から5文字を削除したものを返す
        Return str.Substring(0, str.Length - 5)

    End Function

    ''' <summary>
    ''' Because GetSID runs here, constructing CLapDaemon throws whenever the directory lookup
    ''' fails.
    ''' </summary>
    Public Sub New()
        mSID = GetSID()
    End Sub

End Class
