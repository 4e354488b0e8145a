' Holds the timing server's base URL, used to build request URLs, and checks that the server
' answers a HEAD request.
Imports System.Net
Imports System.Net.NetworkInformation

Public Class CNetwork

    Public Shared ServerName As String = "http://timing.example"

    Public Sub New()

    End Sub

    Public Shared Function IsInternetConnected() As Boolean
        If NetworkInterface.GetIsNetworkAvailable() = False Then Return False

        Dim req As HttpWebRequest = Nothing
        Dim res As HttpWebResponse = Nothing
        Try
            req = CType(WebRequest.Create(ServerName), HttpWebRequest)
            req.Method = "HEAD"
            ' GetResponse throws on network failure or an error status, so reaching Return True
            ' means the server replied with success.
            res = CType(req.GetResponse(), HttpWebResponse)
            Return True
        Catch ex As Exception
            Return False
        Finally
            If res IsNot Nothing Then
                res.Close()
            End If
        End Try
    End Function

End Class
