Imports System.Net.NetworkInformation

''' <summary>
''' Reports program status to a remote log service, together with counts of today's activity read
''' from the local database.
''' </summary>
Public Class CLogger
    ''' <summary>
    ''' Created with each logger and supplies host, hardware, OS and culture details to every status
    ''' post.
    ''' </summary>
    Dim mPCInfo As New CPCInfo
    Dim mLicense As CLicense
    Private _connection As New SQLite.SQLiteConnection
    Private _AppCode As AppCodeType
    Public ReadOnly Property AppCode() As AppCodeType
        Get
            Return _AppCode
        End Get
    End Property

    ''' <summary>
    ''' A separate enum from CLicense.AppCodeType, even though the members match, so callers must
    ''' pass this one.
    ''' </summary>
    Public Enum AppCodeType
        Practice
        Race
    End Enum

    Public Sub New(ByVal pLicense As CLicense, ByVal pConnection As SQLite.SQLiteConnection, ByVal pAppCode As AppCodeType)
        mLicense = pLicense
        _connection = pConnection
        _AppCode = pAppCode
    End Sub

    ''' <summary>
    ''' Posts the error as an Error status, then appends it to Exception.log in UTF-8. The local
    ''' line is still written when the post is skipped because no network is up or fails to start.
    ''' </summary>
    Public Sub PostExceptionLog(ByVal pFunctionName As String, ByVal pErrorMsg As String)

        PostPGStatus("Error", pFunctionName & " " & pErrorMsg)

        My.Computer.FileSystem.WriteAllText("Exception.log", Now.ToString & " " & pFunctionName & " " & pErrorMsg & vbCrLf, True, System.Text.Encoding.UTF8)


    End Sub

    ''' <summary>
    ''' Returns False when no network interface is up or starting the upload throws, and True
    ''' otherwise; True only means the upload began. Every call runs the three database counts. Only
    ''' the memo and user name are URL encoded, and in the track name &amp; is replaced with "and"
    ''' so it cannot start a new field. Declared without a return type, so the Boolean comes back as
    ''' Object.
    ''' </summary>
    Public Function PostPGStatus(ByVal pPGStat As String, ByVal pMemo As String)

        If Not NetworkInterface.GetIsNetworkAvailable() Then
            Return False
        End If

        Dim uriString As String = "http://log.vendor.example"

        Select Case _AppCode
            Case AppCodeType.Practice
                uriString = uriString & "/practice/pg_status.php"
            Case AppCodeType.Race
                uriString = uriString & "/race/pg_status.php"
        End Select

        Dim Uri As New Uri(uriString)

        ' 文字コード
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding("utf-8")

        Dim key As String = "YOUR_API_KEY"
        ' POST送信する文字列
        Dim postStr As String = "host_name=" & mPCInfo.HostName &
                                "&pg_status=" & pPGStat & "&key=" & key & "&sid=" & mPCInfo.SID &
                                "&cpu_name=" & mPCInfo.CPUName & "&os_name=" & mPCInfo.OSName &
                                "&cult_name=" & mPCInfo.CurrentCultureName & "&total_mem=" & mPCInfo.TotalPhysicalMemory.ToString &
                                "&available_mem=" & mPCInfo.AvailablePhysicalMemory.ToString & "&window_size=" & mPCInfo.WindowSize &
                                "&memo=" & Net.WebUtility.UrlEncode(pMemo) & "&pg_ver=" & My.Application.Info.Version.ToString &
                                "&decoder_id=0&first_date=" & mLicense.FirstDate &
                                "&cnt_driver=" & GetCntDriver.ToString & "&cnt_run=" & GetCntRun.ToString & "&cnt_lap=" & GetCntLap().ToString &
                                "&user_name=" & Net.WebUtility.UrlEncode(mLicense.UserName) & "&license_plan=" & mLicense.LicensePlan & "&expire_date=" & mLicense.ExpireDate &
                                "&track_name=" & My.MySettings.Default.trackName.Replace("&", "and")

        ' WebClientの作成
        Dim wc As System.Net.WebClient = New System.Net.WebClient()
        wc.Encoding = enc
        ' メッセージの送信 
        wc.Headers.Add("Content-Type", "application/x-www-form-urlencoded")
        Try
            wc.UploadStringAsync(Uri, postStr)

        Catch ex As Exception
            wc.Dispose()
            Return False
        End Try

        wc.Dispose()

        Return True

    End Function

    ''' <summary>
    ''' Counts distinct transponders with a session started today: the inner query groups session_h
    ''' rows by tp_no and the outer one counts the groups. For example, rows for transponders 5, 5
    ''' and 9 give 2. The filter is a text comparison against today's local date string from
    ''' date('now','localtime').
    ''' </summary>
    Public Function GetCntDriver() As Integer

        Dim ans As Integer = 0
        Dim dt As DataTable
        Dim sql As String
        Dim da As SQLite.SQLiteDataAdapter

        dt = New DataTable

        sql = "select count(*) cnt from (select count(*) from session_h where session_start_time > date('now','localtime') group by tp_no)"

        da = New SQLite.SQLiteDataAdapter(sql, _connection)

        ' On a closed connection the Fill is skipped and dt stays empty, so the count falls back
        ' to 0 and the connection is not opened here.
        If _connection.State = ConnectionState.Open Then
            da.Fill(dt)
        End If

        If dt.Rows.Count = 1 Then
            ans = dt.Rows(0)("cnt")
        Else
            ans = 0
        End If

        dt.Dispose()
        da.Dispose()

        Return ans

    End Function

    ''' <summary>
    ''' Counts session_h rows started today, so repeat runs by the same transponder each count,
    ''' unlike GetCntDriver.
    ''' </summary>
    Public Function GetCntRun() As Integer

        Dim ans As Integer = 0
        Dim dt As DataTable
        Dim sql As String
        Dim da As SQLite.SQLiteDataAdapter

        dt = New DataTable

        sql = "select count(*) cnt from session_h where session_start_time > date('now','localtime');"

        da = New SQLite.SQLiteDataAdapter(sql, _connection)

        If _connection.State = ConnectionState.Open Then
            da.Fill(dt)
        End If

        If dt.Rows.Count = 1 Then
            ans = dt.Rows(0)("cnt")
        Else
            ans = 0
        End If

        dt.Dispose()
        da.Dispose()

        Return ans

    End Function

    ''' <summary>
    ''' Counts session_d rows whose rec_time is after today's local date string; PostPGStatus sends
    ''' the result as cnt_lap.
    ''' </summary>
    Public Function GetCntLap() As Integer

        Dim ans As Integer = 0
        Dim dt As DataTable
        Dim sql As String
        Dim da As SQLite.SQLiteDataAdapter

        dt = New DataTable

        sql = "select count(*) cnt from session_d where rec_time > date('now','localtime')"

        da = New SQLite.SQLiteDataAdapter(sql, _connection)

        If _connection.State = ConnectionState.Open Then
            da.Fill(dt)
        End If
        If dt.Rows.Count = 1 Then
            ans = dt.Rows(0)("cnt")
        Else
            ans = 0
        End If

        dt.Dispose()
        da.Dispose()

        Return ans

    End Function

End Class
