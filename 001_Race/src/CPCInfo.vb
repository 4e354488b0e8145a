' Collects facts about the PC and the current user into properties, most of them read once in the
' constructor. These are the host name, the user's SID without its last part, the first CPU's name
' from the registry, the OS name, the culture, physical memory in megabytes and the primary screen
' size. PGVersion, DecoderID and FirstDate are not set here and stay Nothing until a caller
' assigns them.
Imports System.Data.SQLite
Imports System.DirectoryServices
Imports System.Security.Principal
Imports System.Globalization
Imports System.Drawing

Public Class CPCInfo

    ''' <summary>
    ''' ホストネーム
    ''' </summary>
    Public Property HostName As String
    ''' <summary>
    ''' ＳＩＤ
    ''' </summary>
    Public Property SID As String
    ''' <summary>
    ''' ＣＰＵ名
    ''' </summary>
    Public Property CPUName As String

    ''' <summary>
    ''' ＯＳ名
    ''' </summary>
    Public Property OSName As String

    ''' <summary>
    ''' カレントカルチャー名
    ''' </summary>
    Public Property CurrentCultureName As String

    ''' <summary>
    ''' トータル物理メモリ
    ''' </summary>
    Public Property TotalPhysicalMemory As Integer
    ''' <summary>
    ''' 利用可能物理メモリ
    ''' </summary>
    Public Property AvailablePhysicalMemory As Integer

    ''' <summary>
    ''' ウィンドウサイズ
    ''' </summary>
    Public Property WindowSize As String

    ''' <summary>
    ''' パターン生成ソフトバージョン
    ''' </summary>
    Public Property PGVersion As String

    ''' <summary>
    ''' 時計のディコーダＩＤ
    ''' </summary>
    Public Property DecoderID As String

    ''' <summary>
    ''' 使開始日付
    ''' </summary>
    Public Property FirstDate As String


    Sub New()
        Me.HostName = GetHostName()
        Me.SID = GetSID()
        Me.CPUName = GetCPUName()
        Me.OSName = GetOSName()
        Me.CurrentCultureName = CultureInfo.CurrentCulture.Name
        Me.TotalPhysicalMemory = GetTotalPhysicalMemory()
        Me.AvailablePhysicalMemory = GetAvailablePhysicalMemory()
        Me.WindowSize = GetWindowSize()
    End Sub


    Function GetSID() As String
        'SIDを取得する
        Dim domain As String = Environment.UserDomainName
        Dim name As String = Environment.UserName
        Dim path As String = "WinNT://" + domain + "/" + name
        Dim userSID As String = String.Empty
        ' Binds to the current user through the WinNT directory provider and turns the first
        ' objectSid value, a binary SID, into its S-1-... string form.
        Using ade As New DirectoryEntry(path)
            userSID = New SecurityIdentifier(DirectCast(ade.Properties("objectSid")(0), Byte()), 0).Value
        End Using
        ' Drops the last "-" and the user's relative ID after it. For example, "S-1-5-21-1-2-3-1001"
        ' becomes "S-1-5-21-1-2-3".
        GetSID = userSID.Substring(0, userSID.LastIndexOf("-"c))
    End Function

    Function GetCPUName() As String
        Dim win32 As Microsoft.Win32.RegistryKey
        ' CreateSubKey opens the key for processor 0, making it if absent; only that first
        ' processor's name is read.
        win32 = Microsoft.Win32.Registry.LocalMachine.CreateSubKey("HARDWARE\DESCRIPTION\System\CentralProcessor\0", _
                                Microsoft.Win32.RegistryKeyPermissionCheck.ReadSubTree)
        win32.GetValue("ProcessorNameString")


        Dim processorName As String = CStr(win32.GetValue("ProcessorNameString"))
        win32.Close()
        GetCPUName = processorName

    End Function

    Function GetOSName() As String
        GetOSName = My.Computer.Info.OSFullName
    End Function

    Function GetTotalPhysicalMemory() As Integer
        ' Dividing the bytes by 1,000,000 gives decimal megabytes as a Double, which is rounded to
        ' Integer on assignment. For example, 8,589,934,592 bytes gives 8589.93 and so 8590.
        GetTotalPhysicalMemory = _
            My.Computer.Info.TotalPhysicalMemory / 1000000

    End Function
    Function GetAvailablePhysicalMemory() As Integer
        ' Same conversion as the total; the value is taken once at construction and not refreshed.
        GetAvailablePhysicalMemory = _
            My.Computer.Info.AvailablePhysicalMemory / 1000000

    End Function
    Function GetHostName() As String
        GetHostName = _
            System.Net.Dns.GetHostName()

    End Function

    ''' <summary>
    ''' ディスプレイサイズ
    ''' </summary>
    Function GetWindowSize() As String

        Dim rect As Rectangle = Screen.PrimaryScreen.Bounds
        ' Reports the primary display's full bounds, not an application window, for example "1920
        ' x 1080".
        GetWindowSize = rect.Width.ToString() & " x " & rect.Height.ToString()

    End Function

End Class
