' Stand-in for System.DirectoryServices (the Windows account directory), for Race under Mono.
' Only what Race calls: New DirectoryEntry("WinNT://domain/user"), Dispose, and
' Properties("objectSid")(0), which gives a binary SID S-1-5-21-a-b-c-rid for that user on this machine:
' a, b, c come from a SHA-256 of /etc/machine-id (the machine), rid from the user's uid in /etc/passwd.
Imports System.IO
Imports System.Security.Cryptography
Imports System.Text

Namespace System.DirectoryServices

    Public Class DirectoryEntry
        Implements IDisposable

        Private ReadOnly mProperties As New PropertyCollection()

        Public Sub New(path As String)
            Dim user As String = path.Substring(path.LastIndexOf("/"c) + 1)
            mProperties.Add("objectSid", New PropertyValueCollection(New Object() {MakeSid(user)}))
        End Sub

        Public ReadOnly Property Properties As PropertyCollection
            Get
                Return mProperties
            End Get
        End Property

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub

        ' Binary SID: revision 1, 5 sub-authorities, authority 5 (NT), then 21, a, b, c, rid (little-endian).
        Private Shared Function MakeSid(user As String) As Byte()
            Dim machine As String = Environment.MachineName
            If File.Exists("/etc/machine-id") Then machine = File.ReadAllText("/etc/machine-id").Trim()
            Dim h As Byte() = SHA256.Create().ComputeHash(Encoding.UTF8.GetBytes(machine))
            Dim sub5 As UInteger() = {21UI, BitConverter.ToUInt32(h, 0), BitConverter.ToUInt32(h, 4),
                                      BitConverter.ToUInt32(h, 8), UserRid(user)}
            Dim sid(8 + 4 * sub5.Length - 1) As Byte
            sid(0) = 1
            sid(1) = CByte(sub5.Length)
            sid(7) = 5
            For i As Integer = 0 To sub5.Length - 1
                BitConverter.GetBytes(sub5(i)).CopyTo(sid, 8 + 4 * i)
            Next
            Return sid
        End Function

        ' A four-digit rid (1000 + uid, as Windows numbers local users), since Race cuts "-rid" as
        ' the last 5 characters. A user not in /etc/passwd gets one from a hash of the name.
        Private Shared Function UserRid(user As String) As UInteger
            If File.Exists("/etc/passwd") Then
                For Each line As String In File.ReadAllLines("/etc/passwd")
                    Dim f As String() = line.Split(":"c)
                    Dim uid As UInteger
                    If f.Length > 2 AndAlso f(0) = user AndAlso UInteger.TryParse(f(2), uid) AndAlso uid < 9000UI Then
                        Return 1000UI + uid
                    End If
                Next
            End If
            Dim h As Byte() = SHA256.Create().ComputeHash(Encoding.UTF8.GetBytes(user))
            Return 1000UI + BitConverter.ToUInt32(h, 0) Mod 9000UI
        End Function

    End Class

    Public Class PropertyCollection
        Inherits Collections.Generic.Dictionary(Of String, PropertyValueCollection)

        Public Sub New()
            MyBase.New(StringComparer.OrdinalIgnoreCase)
        End Sub
    End Class

    Public Class PropertyValueCollection
        Inherits Collections.ObjectModel.ReadOnlyCollection(Of Object)

        Public Sub New(values As Object())
            MyBase.New(values)
        End Sub
    End Class

End Namespace
