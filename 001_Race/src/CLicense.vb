Imports System.Data.SQLite
Imports System.IO
Imports System.Reflection
Imports Microsoft.Win32

Public Class CLicense

    ''' <summary>
    ''' Registry path under HKEY_CURRENT_USER, chosen per application in New. GetRegValue and
    ''' SetRegValue both depend on it having been set.
    ''' </summary>
    Private RegKeyBase As String

    ''' <summary>
    ''' Replaced by the connection passed to New. GetParam and SetParam run on it against an m_param
    ''' table with key and value columns, and SetParam's ExecuteNonQuery needs the connection
    ''' already open.
    ''' </summary>
    Private _connection As New SQLiteConnection

    Private _UserName As String
    Public ReadOnly Property UserName() As String
        Get
            Return _UserName
        End Get
    End Property

    Private _ExpireDate As String
    Public ReadOnly Property ExpireDate() As String
        Get
            Return _ExpireDate
        End Get
    End Property

    Private _FirstDate As String
    Public ReadOnly Property FirstDate() As String
        Get
            Return _FirstDate
        End Get
    End Property

    Private _LicensePlan As String
    Public ReadOnly Property LicensePlan() As String
        Get
            Return _LicensePlan
        End Get
    End Property

    Private _LicenseText As String
    Public ReadOnly Property LicenseText() As String
        Get
            Return _LicenseText
        End Get
    End Property

    Private _AppCode As AppCodeType
    Public ReadOnly Property AppCode() As AppCodeType
        Get
            Return _AppCode
        End Get
    End Property

    ''' <summary>
    ''' Used only by SetParam, which creates a fresh command in it on each call.
    ''' </summary>
    Private Command As SQLiteCommand

    Public Enum AppCodeType
        Practice
        Race
    End Enum

    Public Sub New(ByVal pConnection As SQLiteConnection, ByVal pAppCode As AppCodeType)
        _connection = pConnection
        _AppCode = pAppCode
        Select Case _AppCode
            Case AppCodeType.Practice
                RegKeyBase = "SOFTWARE\vendor-example\Practice\2.0"
            Case AppCodeType.Race
                RegKeyBase = "SOFTWARE\vendor-example\Race\2.0"
        End Select
    End Sub

    ''' <summary>
    ''' Returns False only when a stored ExpireDate, held as yyyyMMdd, is earlier than today. When
    ''' none is stored, it writes a date 180 days after the first-use date from the registry, or
    ''' after today when that is also empty, and returns True. In every case it then reloads
    ''' UserName, FirstDate, ExpireDate and LicensePlan and builds LicenseText from them.
    ''' </summary>
    Public Function ChkExpireDate() As Boolean
        Dim ans As Boolean = True
        _ExpireDate = GetParam("ExpireDate")
        If ExpireDate = "" Then
            Dim FirstDate As String = GetRegValueID()
            If FirstDate = "" Then
                SetParam("ExpireDate", DateAndTime.Today.AddDays(180).ToString("yyyyMMdd"))
            Else
                SetParam("ExpireDate", Date.ParseExact(FirstDate, "yyyyMMdd", Nothing).AddDays(180).ToString("yyyyMMdd"))
            End If


        Else
            ' Comparing yyyyMMdd as integers orders dates correctly because year, then month, then
            ' day come first in the number. A non-numeric stored value throws here.
            If CInt(ExpireDate) < CInt(DateAndTime.Today.ToString("yyyyMMdd")) Then
                ans = False
            End If
        End If

        _UserName = GetParam("UserName")

        _FirstDate = GetRegValueID()
        ' Read again because the first branch may have just written it. The ParseExact calls below
        ' throw if the stored value is not a valid yyyyMMdd date.
        _ExpireDate = GetParam("ExpireDate")

        _LicensePlan = GetParam("LicensePlan")

        If _LicensePlan = "" Then
            _LicenseText = "License: Free 180-Day Trial " & vbCrLf & "ends on " & Date.ParseExact(ExpireDate, "yyyyMMdd", Nothing).ToString("yyyy/MM/dd")
        Else
            _LicenseText = "License: " & GetParam("UserName") & vbCrLf & " " & _LicensePlan & vbCrLf & " ends on " & Date.ParseExact(ExpireDate, "yyyyMMdd", Nothing).ToString("yyyy/MM/dd")
        End If


        ' Shows the reminder only while the licence is still valid but ends before ten days from
        ' today. An expired licence returns False without this message.
        If ans = True And (Date.ParseExact(ExpireDate, "yyyyMMdd", Nothing) < DateAndTime.Today.AddDays(10)) Then
            MessageBox.Show(My.Resources.MainString7 & " " & Date.ParseExact(ExpireDate, "yyyyMMdd", Nothing).ToString("yyyy/MM/dd"), "info", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

        Return ans

    End Function

    ''' <summary>
    ''' Ties the database to a Windows account. When no SID is stored, the current prefix is saved
    ''' and True is returned; later calls return False whenever a different account's prefix is
    ''' found.
    ''' </summary>
    Public Function ChkSID() As Boolean
        Dim ans As Boolean = True
        Dim sid As String = GetParam("SID")
        If sid = "" Then
            SetParam("SID", GetSID)
        Else
            If sid <> GetSID() Then
                ans = False
            End If
        End If

        Return ans

    End Function

    ''' <summary>
    ''' Same derivation as in CLapDaemon: the string form of the account SID minus its last five
    ''' characters. Its result is also sent as s_id in LicecseRegistPost.
    ''' </summary>
    Public Function GetSID() As String

        Dim serverName As String = System.Environment.UserDomainName
        Dim userName As String = System.Environment.UserName
        Dim path As String = "WinNT://" & serverName & "/" & userName
        Dim str As String = String.Empty

        Using ent As New System.DirectoryServices.DirectoryEntry(path)
            str = New System.Security.Principal.SecurityIdentifier( _
                DirectCast(ent.Properties("objectSid")(0), Byte()), 0).Value
        End Using

        '末尾から5文字を削除したものを返す
        Return str.Substring(0, str.Length - 5)

    End Function

    ''' <summary>
    ''' Sends the pass code synchronously and returns the first character of the reply as a number.
    ''' It returns -1 when no network is up or the upload throws. For a reply such as 0:A:B:C, the
    ''' values A, B and C are saved as UserName, LicensePlan and ExpireDate, and ChkExpireDate
    ''' reloads the properties; any other leading digit saves nothing.
    ''' </summary>
    Public Function LicecseRegistPost(ByVal pPassCode As String) As Integer

        If Not CNetwork.IsInternetConnected Then
            Return -1
        End If

        Dim uriString As String = "http://licence.vendor.example"

        Select Case _AppCode
            Case AppCodeType.Practice
                uriString = uriString & "/service/practice1.php"
            Case AppCodeType.Race
                uriString = uriString & "/service/race2.php"
        End Select

        Dim Uri As New Uri(uriString)

        ' 文字コード
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding("utf-8")

        Dim key As String = "YOUR_API_KEY"
        ' POST送信する文字列
        Dim postStr As String = "s_id=" & GetSID() & "&key=" & key & "&pass_code=" & pPassCode
        ' WebClientの作成
        Dim wc As System.Net.WebClient = New System.Net.WebClient()
        wc.Encoding = enc
        ' メッセージの送信 
        wc.Headers.Add("Content-Type", "application/x-www-form-urlencoded")
        Dim ans As String = ""

        Try
            ans = wc.UploadString(Uri, postStr)

        Catch ex As Exception
            wc.Dispose()
            Return -1
        End Try

        wc.Dispose()

        ' Implicit conversion of the first character to Integer; an empty or non-digit reply
        ' throws here rather than returning -1.
        Dim rc As Integer = ans.Substring(0, 1)
        Dim s_ary As String() = ans.Split(":")
        Dim UserName As String
        Dim LicensePlan As String
        Dim ExpireDate As String

        ' A reply starting with 0 must have at least four colon-separated fields, or the indexing
        ' below throws.
        If rc = 0 Then
            UserName = s_ary(1)
            LicensePlan = s_ary(2)
            ExpireDate = s_ary(3)

            SetParam("UserName", UserName)
            SetParam("LicensePlan", LicensePlan)
            SetParam("ExpireDate", ExpireDate)
            ChkExpireDate()
        End If


        Return rc

    End Function

    ''' <summary>
    ''' Guards against a clock set backwards. It returns False when now is earlier than the last
    ''' write time of the running assembly, when the stored first-use date is after today, or when
    ''' LastUse is after today. It has no declared return type, so the Boolean comes back as Object,
    ''' and through ChkPCDateFirstUse it records first use when none exists.
    ''' </summary>
    Public Function ChkPCDate()

        If Now() < File.GetLastWriteTime(Assembly.GetExecutingAssembly.Location) Then
            Return False
        End If

        If Not ChkPCDateFirstUse() Then
            Return False
        End If

        Dim LastUse As String = GetRegValue("LastUse")
        If LastUse <> "" Then
            If CInt(GetRegValue("LastUse")) > CInt(DateAndTime.Today.ToString("yyyyMMdd")) Then
                Return False
            End If
        End If

        Return True

    End Function

    ''' <summary>
    ''' Only ever moves LastUse forward, so after the clock is turned back the stored date stays
    ''' larger than today and ChkPCDate rejects it.
    ''' </summary>
    Public Sub SetLastUse()

        Dim LastUse As String = GetRegValue("LastUse")
        If LastUse <> "" Then
            If CInt(GetRegValue("LastUse")) < CInt(DateAndTime.Today.ToString("yyyyMMdd")) Then
                SetRegValue("LastUse", DateAndTime.Today.ToString("yyyyMMdd"))
            End If
        Else
            SetRegValue("LastUse", DateAndTime.Today.ToString("yyyyMMdd"))
        End If

    End Sub

    Public Function GetRegValue(ByVal pKey As String) As String

        Dim ans As String

        ' CreateSubKey opens the key or creates it, so a missing key does not fail. A missing
        ' value comes back as Nothing.
        Dim regkey As RegistryKey = Registry.CurrentUser.CreateSubKey(RegKeyBase)

        ans = regkey.GetValue(pKey)

        regkey.Close()

        ' A string compared with Nothing is treated as empty, so a missing value and an empty
        ' value both return "".
        If ans <> Nothing Then
            Return ans
        Else
            Return ""
        End If

    End Function

    ''' <summary>
    ''' Creates the key if needed and stores pValue under pKey as a string value.
    ''' </summary>
    Public Sub SetRegValue(ByVal pKey As String, ByVal pValue As String)

        Dim regkey As RegistryKey = Registry.CurrentUser.CreateSubKey(RegKeyBase)

        regkey.SetValue(pKey, pValue)

    End Sub

    ''' <summary>
    ''' Records today as the first-use date when none is stored and returns True; otherwise it
    ''' returns False only when the stored date is after today.
    ''' </summary>
    Public Function ChkPCDateFirstUse() As Boolean

        Dim FirstDate As String = GetRegValueID()
        If FirstDate <> "" Then
            If CInt(FirstDate) > CInt(DateAndTime.Today.ToString("yyyyMMdd")) Then
                Return False
            End If
        Else
            SetRegValueID(DateAndTime.Today.ToString("yyyyMMdd"))
        End If

        Return True

    End Function

    ''' <summary>
    ''' Rebuilds the eight-character yyyyMMdd first-use date from the ID value by reading the
    ''' characters SetRegValueID placed at fixed positions. The order of reads matches the order in
    ''' which they were inserted, so the two methods must change together. An ID shorter than 38
    ''' characters throws.
    ''' </summary>
    Public Function GetRegValueID() As String

        Dim ans As String

        If GetRegValue("ID") <> "" Then
            Dim enc As String = GetRegValue("ID")
            ans = enc.Substring(6, 1) & enc.Substring(7, 1) & enc.Substring(17, 1) & enc.Substring(14, 1) & enc.Substring(34, 1) & enc.Substring(26, 1) & enc.Substring(37, 1) & enc.Substring(22, 1)

            Return ans
        Else
            Return ""
        End If

    End Function

    ''' <summary>
    ''' Stores an eight-character yyyyMMdd date inside a SID-shaped string, with its digits placed
    ''' in a shuffled order between fixed characters. pValue must have at least eight characters.
    ''' </summary>
    Private Sub SetRegValueID(ByVal pValue As String)

        SetRegValue("ID", "S-1-5-" & pValue.Substring(0, 1) & pValue.Substring(1, 1) & "-10086" & pValue.Substring(3, 1) & "88" & pValue.Substring(2, 1) & "6-18" & pValue.Substring(7, 1) & "776" & pValue.Substring(5, 1) & "015-330" & pValue.Substring(4, 1) & "47" & pValue.Substring(6, 1) & "07")

    End Sub

    ''' <summary>
    ''' Returns the value stored for pKey in m_param, or "" when no row, or more than one row,
    ''' matches. A Nothing key is bound as "".
    ''' </summary>
    Public Function GetParam(ByVal pKey As String) As String

        Dim ans As String

        Dim dt As DataTable
        Dim sql As String
        Dim da As SQLiteDataAdapter

        ans = ""

        dt = New DataTable

        sql = "select value from m_param where key=@key"

        da = New SQLiteDataAdapter(sql, _connection)
        da.SelectCommand.Parameters.AddWithValue("@key", If(pKey, ""))
        da.Fill(dt)

        If dt.Rows.Count = 1 Then
            ' Assigning the cell to a String throws if the stored value is NULL.
            ans = dt.Rows(0)("value")
        Else
            ans = ""
        End If

        dt.Dispose()

        Return ans

    End Function

    ''' <summary>
    ''' Updates the row for pKey and inserts a new one only when the update changed nothing. The
    ''' insert reuses the already bound parameters and gives no column list, so it relies on
    ''' m_param's columns being key then value.
    ''' </summary>
    Public Sub SetParam(ByVal pKey As String, ByVal pValue As String)

        Command = _connection.CreateCommand

        Command.CommandText = "update m_param set value = @value where key = @key"
        Command.Parameters.AddWithValue("@value", If(pValue, ""))
        Command.Parameters.AddWithValue("@key", If(pKey, ""))
        If Command.ExecuteNonQuery() = 0 Then
            Command.CommandText = "insert into m_param values(@key, @value)"
            Command.ExecuteNonQuery()
        End If


        Command.Dispose()


    End Sub


End Class
