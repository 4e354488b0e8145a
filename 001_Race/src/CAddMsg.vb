' Fetches short text messages from a server by POSTing form-encoded fields to an endpoint picked
' from the app code given at construction. Both functions follow the same path: check
' connectivity, build the URI, post, and fall back to a default when offline or when the post
' throws. The culture name and app code set in the constructor are the only shared state.
Option Explicit On
Option Strict On

Imports System.Net
Imports System.Text

Public Class CAddMsg

#Region "Member Variables"

    Private cultName As String
    Private appCode As AppCodeType

#End Region

    Public Enum AppCodeType
        Practice = 0
        Race = 1
    End Enum

#Region "Constructors"
    Public Sub New(pCultName As String, pAppCode As AppCodeType)
        cultName = pCultName
        appCode = pAppCode
    End Sub
#End Region

#Region "Public Functions"

    ''' <summary>
    ''' Returns an empty string both when offline and when the post fails, so callers cannot tell
    ''' those cases from an empty server reply.
    ''' </summary>
    Public Function GetADMessage() As String
        'If connected to internet get ad message from server
        'Else return a empty string
        If CNetwork.IsInternetConnected() = False Then
            Return ""
        End If

        Dim uploadUri As String = ""

        Select Case appCode
            Case AppCodeType.Practice
                uploadUri = CNetwork.ServerName + "/practice/message-ad.php"
            Case AppCodeType.Race
                uploadUri = CNetwork.ServerName + "/race/message-ad.php"
            Case Else
        End Select

        Dim enc As Encoding = Encoding.GetEncoding("utf-8")

        Dim key As String = "YOUR_API_KEY"

        ' For culture "en-US" the body ends in "&cult_name=en-US"; the value is appended as is.
        Dim uploadCode As String = "key=" + key + "&cult_name=" + cultName

        Dim webCl As New WebClient()
        webCl.Encoding = enc
        ' Marks the body as form fields, so the server reads key and cult_name as posted
        ' parameters.
        webCl.Headers.Add("Content-Type", "application/x-www-form-urlencoded")

        Dim ret As String = ""

        Try
            ret = webCl.UploadString(uploadUri, uploadCode)
        Catch ex As Exception
            ' Appends one timestamped line per failure; the exception's own details are not
            ' written.
            My.Computer.FileSystem.WriteAllText("Exception.log", Now.ToString() & " GetADMessage " & vbCrLf, True, System.Text.Encoding.ASCII)
            webCl.Dispose()
            Return ""
        End Try
        ' The client is disposed on both the success and the failure path.
        webCl.Dispose()
        Return ret
    End Function

    ''' <summary>
    ''' Unlike GetADMessage, this falls back to the bundled license text rather than an empty
    ''' string.
    ''' </summary>
    Public Function GetStartupMessage() As String
        'If connected to internet get startup message from server
        'Else return the license text
        If CNetwork.IsInternetConnected() = False Then
            Return My.Resources.AboutLicenseResM1
        End If

        Dim uploadUri As String = ""

        Select Case appCode
            Case AppCodeType.Practice
                uploadUri = CNetwork.ServerName + "/practice/message-startup.php"
            Case AppCodeType.Race
                uploadUri = CNetwork.ServerName + "/race/message-startup.php"
            Case Else
        End Select

        Dim enc As Encoding = Encoding.GetEncoding("utf-8")

        Dim key As String = "YOUR_API_KEY"

        ' Also sends the running application's version as pg_ver.
        Dim uploadCode As String = "key=" + key + "&cult_name=" + cultName + "&pg_ver=" + My.Application.Info.Version.ToString()

        Dim webCl As New WebClient()
        webCl.Encoding = enc
        webCl.Headers.Add("Content-Type", "application/x-www-form-urlencoded")

        Dim ret As String = ""

        Try
            ret = webCl.UploadString(uploadUri, uploadCode)
        Catch ex As Exception
            My.Computer.FileSystem.WriteAllText("Exception.log", Now.ToString() & " GetStartupMessage " & vbCrLf, True, System.Text.Encoding.ASCII)
            webCl.Dispose()
            Return My.Resources.AboutLicenseResM1
        End Try
        webCl.Dispose()
        Return ret
    End Function


#End Region

End Class
