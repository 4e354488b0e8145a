Imports System.IO.Ports
Imports System.IO
Imports System.Text
Imports System.Net
Imports System.Net.NetworkInformation
Imports System.Collections.Specialized

Public Class CLiveRace
    ''' <summary>
    ''' Every event's data is read from a "csv" folder beside the running assembly, in a subfolder
    ''' named by the event ID, so the uploads depend on where the program is installed, not on the
    ''' working directory.
    ''' </summary>
    Private csvBaseDir As String = Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location) + "\csv\"

    ''' <summary>
    ''' Uploads classInfo.txt and then eventInfo.txt with class code "0", then every file of every
    ''' subfolder, and stops at the first read or upload failure with a message box. It returns True
    ''' only after every file has been accepted, and a missing or empty classInfo.txt is reported as
    ''' "no Printed Result".
    ''' </summary>
    Public Function SendRaceResult(ByVal pEventID As String) As Boolean
        Dim classDirs As String()
        Dim resultFiles As String()
        Dim resultBody As String = ""
        Dim dataDir As String = csvBaseDir & pEventID
        Dim classCD As String
        'Send classInfo.txt
        If GetCsvFileToStr(dataDir & "\classInfo.txt", resultBody) Then
            If Not SendResult(sid, pEventID, "0", "classInfo.txt", resultBody) Then
                MsgBox("Upload False")
                Return False
            End If
        Else
            'no Printed result
            MsgBox("no Printed Result")
            Return False
        End If
        'Send eventInfo.txt
        If GetCsvFileToStr(dataDir & "\eventInfo.txt", resultBody) Then
            If Not SendResult(sid, pEventID, "0", "eventInfo.txt", resultBody) Then
                MsgBox("Upload False")
                Return False
            End If
        Else
            MsgBox("Upload False")
            Return False
        End If
        ' AllDirectories also picks up nested folders, and each one is treated as a class of its
        ' own.
        classDirs = IO.Directory.GetDirectories(dataDir, "*", SearchOption.AllDirectories)
        For m = 0 To classDirs.Count - 1
            ' The class code is the folder's own name: for "...\csv\E1\M40" the split's last
            ' element is "M40", and for a nested "E1\A\B" it is "B".
            Dim strTemp() As String = classDirs(m).Split("\"c, "/"c)
            classCD = strTemp(strTemp.Count - 1)
            resultFiles = IO.Directory.GetFiles(classDirs(m), "*", SearchOption.TopDirectoryOnly)
            For n = 0 To resultFiles.Count - 1

                ' An empty result file aborts the whole upload, because GetCsvFileToStr returns
                ' False for zero-length content.
                If GetCsvFileToStr(resultFiles(n), resultBody) Then
                    If Not SendResult(sid, pEventID, classCD, System.IO.Path.GetFileName(resultFiles(n)), resultBody) Then
                        MsgBox("Upload False")
                        Return False
                    End If
                Else
                    MsgBox("Upload False")
                    Return False
                End If
            Next
        Next
        MsgBox("Upload Finish")
        Return True
    End Function

    ''' <summary>
    ''' Reads the whole file as UTF-8 into the ByRef string and returns True only if the file exists
    ''' and has at least one character. A missing file leaves the caller's string unchanged, so the
    ''' previous body stays in resultBody.
    ''' </summary>
    Private Function GetCsvFileToStr(ByVal pFileName As String, ByRef pString As String) As Boolean
        If File.Exists(pFileName) Then
            Dim strReader As New StreamReader(pFileName, System.Text.Encoding.GetEncoding("utf-8"))
            pString = strReader.ReadToEnd
            strReader.Close()
            If pString.Length > 0 Then
                Return True
            Else
                Return False
            End If
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Posts one file as form fields and counts it as sent only when the server's reply is exactly
    ''' "OK". When no network interface is available it returns False without trying.
    ''' </summary>
    Private Function SendResult(ByVal pSid As String, ByVal pEventCD As String, ByVal pClassCD As String, ByVal pHeatName As String, ByVal pResultBody As String) As Boolean
        If NetworkInterface.GetIsNetworkAvailable = False Then
            Return False
        End If

        Dim url As String = "http://live.results.example/live/reciveResult.php"

        Dim enc As Encoding = System.Text.Encoding.GetEncoding("utf-8")

        Dim key As String = "YOUR_API_KEY"
        Dim data As New NameValueCollection()
        data.Add("key", key)
        data.Add("sid", pSid)
        data.Add("eventCD", pEventCD)
        data.Add("classCD", pClassCD)
        data.Add("heatName", pHeatName)
        data.Add("resultBody", pResultBody)

        'WebClient
        Dim wc As New System.Net.WebClient
        wc.Encoding = enc

        wc.Headers.Add( _
            "Content-Type", _
            "application/x-www-form-urlencoded")
        Dim resData As String = ""
        Try
            ' UploadValues returns the raw reply bytes, which are decoded as UTF-8 before the
            ' comparison below.
            resData = enc.GetString(wc.UploadValues(url, "POST", data))

        Catch ex As Exception
            ' Failures are appended to Exception.log, a relative path resolved against the current
            ' working directory, as a timestamp, the operation name and the event code.
            My.Computer.FileSystem.WriteAllText("Exception.log", Now.ToString() & " SendResult " & pEventCD & vbCrLf, True, System.Text.Encoding.ASCII)
            wc.Dispose()
            Return False
        End Try
        wc.Dispose()
        ' The comparison is exact, so a reply such as "OK" followed by a newline counts as a
        ' failure.
        If resData = "OK" Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Sends the same key and sid as SendResult for a whole event, without a class code. A message
    ''' box appears only after an exception or after an "OK" reply. A non-OK reply or an unavailable
    ''' network returns False with no message.
    ''' </summary>
    Public Function DeleteResult(ByVal pEventCD As String) As Boolean
        If NetworkInterface.GetIsNetworkAvailable = False Then
            Return False
        End If

        Dim url As String = "http://live.results.example/live/deleteResult.php"

        Dim enc As Encoding = System.Text.Encoding.GetEncoding("utf-8")

        Dim key As String = "YOUR_API_KEY"
        Dim data As New NameValueCollection()
        data.Add("key", key)
        data.Add("sid", sid)
        data.Add("eventCD", pEventCD)

        'WebClient
        Dim wc As New System.Net.WebClient
        wc.Encoding = enc

        wc.Headers.Add( _
            "Content-Type", _
            "application/x-www-form-urlencoded")
        Dim resData As String = ""
        Try
            resData = enc.GetString(wc.UploadValues(url, "POST", data))

        Catch ex As Exception
            My.Computer.FileSystem.WriteAllText("Exception.log", Now.ToString() & " DeleteResult " & pEventCD & vbCrLf, True, System.Text.Encoding.ASCII)
            wc.Dispose()
            MsgBox("Delete False")
            Return False
        End Try
        wc.Dispose()
        If resData = "OK" Then
            MsgBox("Delete Finish")
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Follows the same request pattern as DeleteResult against a different endpoint, but it shows
    ''' a message box only when the request throws.
    ''' </summary>
    Public Function ClearResult(ByVal pEventCD As String) As Boolean
        If NetworkInterface.GetIsNetworkAvailable = False Then
            Return False
        End If

        Dim url As String = "http://live.results.example/live/clearResult.php"

        Dim enc As Encoding = System.Text.Encoding.GetEncoding("utf-8")

        Dim key As String = "YOUR_API_KEY"
        Dim data As New NameValueCollection()
        data.Add("key", key)
        data.Add("sid", sid)
        data.Add("eventCD", pEventCD)

        'WebClient
        Dim wc As New System.Net.WebClient
        wc.Encoding = enc

        wc.Headers.Add( _
            "Content-Type", _
            "application/x-www-form-urlencoded")
        Dim resData As String = ""
        Try
            resData = enc.GetString(wc.UploadValues(url, "POST", data))

        Catch ex As Exception
            My.Computer.FileSystem.WriteAllText("Exception.log", Now.ToString() & " ClearResult " & pEventCD & vbCrLf, True, System.Text.Encoding.ASCII)
            wc.Dispose()
            MsgBox("Clear False")
            Return False
        End Try
        wc.Dispose()
        If resData = "OK" Then
            Return True
        Else
            Return False
        End If
    End Function

#Region "GetSubKey"
    ''' <summary>
    ''' The sid field is initialised as soon as a CLiveRace is constructed, so any failure of the
    ''' directory lookup surfaces when the object is created, not when an upload runs.
    ''' </summary>
    Dim sid As String = GetSID()
    ''' <summary>
    ''' Binds to the current user through the WinNT provider, reads the objectSid bytes and converts
    ''' them to the string form. It then drops the last hyphen-separated part, the user's relative
    ''' ID, so that "S-1-5-21-1-2-3-1001" becomes "S-1-5-21-1-2-3" and every account under the same
    ''' domain or machine prefix sends the same sid.
    ''' </summary>
    Private Function GetSID() As String
        ' ドメイン名を取得
        Dim domain As String = Environment.UserDomainName
        ' ユーザー名を取得
        Dim user As String = Environment.UserName
        'パスを組み立てる
        Dim path As String = "WinNT://" + domain + "/" + user
        '取得するSID
        Dim sid As String = String.Empty
        ' ドメインコントローラを介してSIDを取得
        Using dirEntry As System.DirectoryServices.DirectoryEntry = New System.DirectoryServices.DirectoryEntry(path)
            sid = (New System.Security.Principal.SecurityIdentifier(DirectCast(dirEntry.Properties("objectSid")(0), Byte()), 0).Value)
        End Using

        Return sid.Substring(0, sid.LastIndexOf("-"c))
    End Function
#End Region

End Class
