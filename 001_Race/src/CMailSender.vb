' Sends lap-time mails for sessions by posting each session's recipient, lap header and lap body
' to the timing server. SetMailQ queues session IDs. After MailTimerStart, each timer tick stops
' the timer and runs a background worker, which sends the IDs queued at that moment. The worker's
' completion starts the timer again, so only one sending pass runs at a time. LapMailNow sends a
' single session at once on the caller's thread.
Imports System.ComponentModel
Imports System.Data.SQLite
Imports System.Globalization
Imports System.Net
Imports System.Net.NetworkInformation
Imports System.Text

Public Class CMailSender

    ''' <summary>
    ''' Session IDs waiting to be mailed; SetMailQ adds and the worker removes under a lock on this
    ''' queue, as they run on different threads.
    ''' </summary>
    Private MailQ As Queue(Of Integer) = New Queue(Of Integer)
    Private SendTimer As Timer = New Timer
    Private BWSendMail As New BackgroundWorker
    Private mDB As CDatabase

    Public Sub New(ByVal pDataBase As CDatabase)
        AddHandler SendTimer.Tick, AddressOf Timer_Tick
        ' The timer fires 100 ms after each start and the tick stops it at once, so it acts as a
        ' one-shot delay between passes.
        SendTimer.Interval = 100
        AddHandler BWSendMail.DoWork, AddressOf BWSendMail_DoWork
        AddHandler BWSendMail.RunWorkerCompleted, AddressOf BWSendMail_RunWorkerCompleted

        mDB = pDataBase
    End Sub

    Private Sub Timer_Tick(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' If the worker cannot be started, the failure is appended to Exception.log and the
            ' timer stays stopped.
            SendTimer.Stop()
            BWSendMail.RunWorkerAsync(0)
        Catch ex As Exception
            My.Computer.FileSystem.WriteAllText("Exception.log", Now.ToString & " CLapData_SendTimer_Timer_Tick " & vbNewLine, True, System.Text.Encoding.ASCII)
        End Try
    End Sub

    Private Sub BWSendMail_DoWork(ByVal sender As Object, ByVal e As DoWorkEventArgs)

        Dim bw As BackgroundWorker = CType(sender, BackgroundWorker)

        Dim arg As Integer = CInt(Fix(e.Argument))
        e.Result = SendQueuedMails(bw, arg)
        If bw.CancellationPending Then
            e.Cancel = True
        End If
    End Sub


    Private Sub BWSendMail_RunWorkerCompleted( _
      ByVal sender As Object, _
      ByVal e As RunWorkerCompletedEventArgs)

        If e.Cancelled Then
            ' Next, handle the case where the user canceled the 
            ' operation.
            ' Note that due to a race condition in 
            ' the DoWork event handler, the Cancelled
            ' flag may not have been set, even though
            ' CancelAsync was called.
        ElseIf e.Error IsNot Nothing Then
            ' Finally, handle the case where an exception was thrown.
        Else
            ' Finally, handle the case where the operation 
            ' succeeded.
        End If

        ' Restarted whatever the outcome, so a cancelled or failed pass is followed by another
        ' pass 100 ms later.
        SendTimer.Start()

    End Sub

    Private Function SendQueuedMails( _
                  ByVal bw As BackgroundWorker, _
                  ByVal sleepPeriod As Integer) As Integer

        Dim result As Integer = 0

        ' The loop body runs at most once, because Exit While ends it after one pass. If
        ' cancellation is already pending, nothing is sent and 0 is returned.
        While Not bw.CancellationPending
            Dim canceled As Boolean = False
            Dim sendCount As Integer = MailQ.Count
            ' IDs enqueued after the count was read wait for the next tick. Each dequeued ID is
            ' sent once and SendMail's result is not checked, so a session whose send fails is not
            ' queued again.
            For i As Integer = 0 To sendCount - 1
                Dim sessionID As Integer
                SyncLock MailQ
                    sessionID = MailQ.Dequeue
                End SyncLock
                SendMail(sessionID)
            Next
            result = sendCount
            Exit While
        End While

        Return result
    End Function

    Public Sub MailTimerStart()
        SendTimer.Start()
    End Sub
    Public Sub MailTimerStop()
        SendTimer.Stop()
    End Sub

    Public Sub SetMailQ(ByVal pSessionID As Integer)
        SyncLock MailQ
            MailQ.Enqueue(pSessionID)
        End SyncLock
    End Sub

    Public Function LapMailNow(ByVal pSessionId As Integer) As Boolean
        ' With lap mail turned off in settings, this reports success without sending anything.
        If My.Settings.lapMail = False Then Return True
        Return SendMail(pSessionId)
    End Function

    Private Function SendMail(ByVal pSesionID As Integer) As Boolean

        ' With no network available, this returns False without building a request.
        If NetworkInterface.GetIsNetworkAvailable() = False Then Return False

        Dim url As String = CNetwork.ServerName & "/practice/lap_mail.php"

        Dim enc As System.Text.Encoding = _
         System.Text.Encoding.GetEncoding("utf-8")

        Dim fromMail As String
        Dim mail_subject As String
        Dim mail_text As String
        Dim test As Boolean
        Dim toMail As String
        Dim pwd As String

        '宛先
        toMail = mDB.GetMailTo(pSesionID)
        fromMail = My.Settings.mailAddress
        '送信確認ID
        pwd = "MAIL_SERVICE_KEY"
        mail_subject = "Lap Time Mail Service - " & My.Settings.trackName & " -"

        Dim strLang As String
        strLang = CultureInfo.CurrentCulture.Name()

        ' A session with no stored recipient returns False without posting.
        If toMail = "" Then Return False

        mail_text = mDB.GetLapHeader(pSesionID)
        Dim LapBody As String = mDB.GetLapBody(pSesionID)
        ' The form body puts the lap header and lap body together as one mail_text field. Values
        ' are URL-encoded, so an & + = or % in them stays part of the value.
        Dim str As String = _
            "to=" & WebUtility.UrlEncode(toMail) & _
            "&from=" & WebUtility.UrlEncode(fromMail) & _
            "&key=" & pwd & _
            "&mail_subject=" & WebUtility.UrlEncode(mail_subject) & _
            "&cult=" & strLang & _
            "&mail_text=" & WebUtility.UrlEncode(mail_text & LapBody)

        Dim myWebClient As New WebClient()
        myWebClient.Encoding = enc
        myWebClient.Headers.Add("Content-Type", "application/x-www-form-urlencoded")
        ' 文字列（query-string 形式）を送る
        Dim resHTML As String = ""
        Try
            ' Any exception from the post, such as a timeout or an HTTP error status, is logged
            ' with the session ID and reported as False.
            resHTML = myWebClient.UploadString(url, str)
        Catch ex As Exception
            My.Computer.FileSystem.WriteAllText("Exception.log", Now.ToString & " " & "SendMail" & " " & pSesionID & vbNewLine, True, System.Text.Encoding.ASCII)
            myWebClient.Dispose()
            Return False
        End Try
        myWebClient.Dispose()

        ' Only a reply body of exactly OK counts as sent; any other text gives False.
        If resHTML = "OK" Then
            Return True
        Else
            Return False
        End If

    End Function

End Class
