' Plays the WAV files under the wave folder: fixed horns and messages, calls in the language
' chosen by the timeReadLang setting, and spoken lap times made by joining two clips. One
' background thread, started in the constructor, plays the lap-time strings queued by SetSoundQ in
' order. Most other sounds get a new thread per call. Every sound goes through the one PlayerPass
' player. _NowPlay is set while most sounds play, so callers can read NowPlay and hold back other
' sounds. A missing file means nothing is played.
Imports System.IO
Imports System.Media
Imports System.Threading

Public Class CTimeSound

    Private PlayerPass As New SoundPlayer
    Private SoundList As New List(Of String)
    Private Lang As String
    Private PlaySoundThread As Thread
    ''' <summary>
    ''' Set while each sound plays except the pass sound, and cleared when PlaySync returns.
    ''' </summary>
    Private _NowPlay As Boolean = False
    Public ReadOnly Property NowPlay As Boolean
        Get
            Return _NowPlay
        End Get

    End Property
    Public Sub New()
        ' A background thread, so it does not keep the process alive; it polls the queue for as
        ' long as the process runs.
        PlaySoundThread = New Thread(AddressOf PlaySoundT)
        PlaySoundThread.IsBackground = True
        PlaySoundThread.Start()
    End Sub

    Public Sub SetSoundQ(ByVal pSoundString As String)
        SyncLock SoundList
            ' Adds only while at most 5 entries wait, so the queue holds at most 6 and any later
            ' lap times are dropped until it drains.
            If SoundList.Count <= 5 Then SoundList.Add(pSoundString)
        End SyncLock
    End Sub

    Public Sub PlayPassSound()
        Dim tempThread As New Thread(AddressOf PlayPassSoundT)
        tempThread.Start()
    End Sub

    ''' <summary>
    ''' Leaves _NowPlay unchanged, so the pass sound does not hold back other sounds.
    ''' </summary>
    Public Sub PlayPassSoundT()

        Dim sndFileName As String = "wave\pass.wav"
        If File.Exists(sndFileName) Then
            PlayerPass.SoundLocation = sndFileName
            PlayerPass.Load()
            PlayerPass.PlaySync()
        End If
    End Sub
    Public Sub PlayBeepSound()
        Dim tempThread As New Thread(AddressOf PlayBeepSoundT)
        tempThread.Start()
    End Sub
    Public Sub PlayBeepSoundT()
        _NowPlay = True
        Dim sndFileName As String = "wave\beep.wav"
        If File.Exists(sndFileName) Then
            PlayerPass.SoundLocation = sndFileName
            PlayerPass.Load()
            PlayerPass.PlaySync()
        End If
        _NowPlay = False
    End Sub
    Public Sub PlayStartSound()
        Dim tempThread As New Thread(AddressOf PlayStartSoundT)
        tempThread.Start()
    End Sub
    Public Sub PlayStartSoundT()
        _NowPlay = True
        Lang = My.Settings.timeReadLang.ToString()
        Dim sndFileName As String = "wave\" & Lang & "\start.wav"
        If File.Exists(sndFileName) Then
            PlayerPass.SoundLocation = sndFileName
            PlayerPass.Load()
            PlayerPass.PlaySync()
        End If
        _NowPlay = False
    End Sub

    Public Sub PlayTrackOpen()
        Dim tempThread As New Thread(AddressOf PlayTrackOpenT)
        tempThread.Start()
    End Sub

    Public Sub PlayTrackOpenT()
        _NowPlay = True
        Dim sndFileName As String = "wave\TrackOpen.wav"
        If File.Exists(sndFileName) Then
            PlayerPass.SoundLocation = sndFileName
            PlayerPass.Load()
            PlayerPass.PlaySync()
        End If
        _NowPlay = False
    End Sub

    Public Sub PlayStartHorn()
        Dim tempThread As New Thread(AddressOf PlayStartHornT)
        tempThread.Start()
    End Sub


    Public Sub PlayStartHorn2()
        Dim tempThread As New Thread(AddressOf PlayStartHornT2)
        tempThread.Start()
    End Sub


    Public Sub PlayStartHorn3()
        Dim tempThread As New Thread(AddressOf PlayStartHornT3)
        tempThread.Start()
    End Sub

    ''' <summary>
    ''' Runs on the caller's thread and returns only when the countdown has finished playing.
    ''' </summary>
    Public Sub PlayStartHorn3CountDown()
        _NowPlay = True

        Dim sndFileName As String = "wave\start3countdown.wav"
        If File.Exists(sndFileName) Then
            PlayerPass.SoundLocation = sndFileName
            PlayerPass.Load()
            PlayerPass.PlaySync()
        End If
        _NowPlay = False
    End Sub

    Private Sub PlayStartHornT()
        _NowPlay = True

        Dim sndFileName As String = "wave\start.wav"
        If File.Exists(sndFileName) Then
            PlayerPass.SoundLocation = sndFileName
            PlayerPass.Load()
            PlayerPass.PlaySync()
        End If
        _NowPlay = False

    End Sub


    Private Sub PlayStartHornT2()
        _NowPlay = True

        Dim sndFileName As String = "wave\start2.wav"
        If File.Exists(sndFileName) Then
            PlayerPass.SoundLocation = sndFileName
            PlayerPass.Load()
            PlayerPass.PlaySync()
        End If
        _NowPlay = False

    End Sub


    Private Sub PlayStartHornT3()
        _NowPlay = True
        Dim sndFileName As String = "wave\start3.wav"
        If File.Exists(sndFileName) Then
            PlayerPass.SoundLocation = sndFileName
            PlayerPass.Load()
            PlayerPass.PlaySync()
        End If
        _NowPlay = False

    End Sub

    Public Sub PlayTimeUp()
        Dim tempThread As New Thread(AddressOf PlayTimeUpT)
        tempThread.Start()
    End Sub

    Public Sub PlayTimeUpT()
        _NowPlay = True
        Lang = My.Settings.timeReadLang.ToString()
        Dim sndFileName As String = "wave\" & Lang & "\timeup.wav"
        If File.Exists(sndFileName) Then
            PlayerPass.SoundLocation = sndFileName
            PlayerPass.Load()
            PlayerPass.PlaySync()
        End If
        _NowPlay = False
    End Sub

    ''' <summary>
    ''' Loads the file on the caller's thread and plays it on a new one, and _NowPlay stays set
    ''' until SayMinToGoT ends. The file name uses pMin as ToString writes it, so 5 gives
    ''' 5min_to_go.wav.
    ''' </summary>
    Public Sub SayMinToGo(ByVal pMin As Double)
        _NowPlay = True
        Lang = My.Settings.timeReadLang.ToString()
        Dim sndFileName As String = "wave\" & Lang & "\" & pMin.ToString & "min_to_go.wav"
        If File.Exists(sndFileName) Then
            PlayerPass.SoundLocation = sndFileName
            PlayerPass.Load()
            Dim tempThread As New Thread(AddressOf SayMinToGoT)
            tempThread.Start()
        Else
            _NowPlay = False
        End If
    End Sub

    Public Sub SayMinToGoT()
        PlayerPass.PlaySync()
        _NowPlay = False
    End Sub


    Private Sub PlaySoundT()
        Try
            While True
                ' Plays the entries present when the count was read, always taking the head. Each
                ' entry is removed only after it has played, so SetSoundQ still counts it as
                ' waiting.
                Dim cnt As Integer = SoundList.Count
                For x As Integer = 0 To cnt - 1
                    PlaySound(SoundList(0))
                    SyncLock SoundList
                        SoundList.RemoveAt(0)
                    End SyncLock

                Next

                Thread.Sleep(20)
            End While

        Catch ex As ThreadAbortException

        End Try

    End Sub


    Private Sub PlaySound(ByVal pLapTime As String)
        If pLapTime = "" Then Exit Sub
        Lang = My.Settings.timeReadLang.ToString()

        Dim sndFileNameS As String
        Dim sndFileNameB As String
        Dim secSec As String
        Dim secMsec As String

        ' A time of exactly 0.000 plays the start message instead, on its own thread.
        If pLapTime = "0.000" Then
            PlayStartSound()
        Else
            _NowPlay = True

            '①秒読みファイルの指定
            secSec = pLapTime.Split(CChar("."))(0).Substring(
                Len(pLapTime.Split(CChar("."))(0)) - 1, 1)
            ' secSec is the last digit of the whole seconds and picks the seconds clip; for
            ' "83.456" it is 3, giving jihou_3byou_01.wav.
            sndFileNameS = "wave\" & Lang & "\jihou_" & (CType(secSec, Integer).ToString("0")) & "byou_01.wav"

            'ミリ秒の指定
            secMsec = pLapTime.Split(CChar("."))(1).Substring(0, 1)
            ' The first digit after the point, the tenths, picks the number clip; for "83.456" it
            ' is 4, giving num004_01.wav.
            sndFileNameB = "wave\" & Lang & "\" & "num" & (CType(secMsec, Integer).ToString("000")) & "_01.wav"


            If (File.Exists(sndFileNameS) And File.Exists(sndFileNameB)) Then
                Dim stmS As New FileStream(sndFileNameS, FileMode.Open, FileAccess.Read)
                Dim stmM As New FileStream(sndFileNameB, FileMode.Open, FileAccess.Read)
                Dim mstm As New MemoryStream
                stmS.CopyTo(mstm)
                Dim brS As New BinaryReader(stmS)
                Dim brM As New BinaryReader(stmM)

                'Sのデータの取得

                stmS.Position = 16 '「fmt」の後を示す
                ' The header is read as a canonical WAV. The fmt chunk size is at offset 16, and
                ' the data chunk is taken to follow fmt directly, so its size sits at 24 + ckSize
                ' and its samples start 4 bytes later. With a 16-byte fmt chunk these are offsets
                ' 40 and 44.
                Dim ckSizeS As Integer =
                            brS.ReadInt32()  '次のチャンクを読み込む
                stmS.Position = 24 + ckSizeS '次のチャンクを示す
                Dim pcmSizeS As Integer =
                            brS.ReadInt32() 'PCMデータのサイズを読み込む

                'バイナリデータの取得（Mだけ）

                stmM.Position = 16 '「fmt」の後を示す
                Dim ckSizeM As Integer =
                            brM.ReadInt32()  '次のチャンクを読み込む
                stmM.Position = 24 + ckSizeM '次のチャンクを示す
                Dim pcmSizeM As Integer =
                            brM.ReadInt32() 'PCMデータのサイズを読み込む
                ' Skips M's header so that the copy below reads only its samples.
                stmM.Position = 24 + ckSizeM + 4
                ' Writing starts at the end of S's samples, so any chunk after S's data is
                ' overwritten and M's samples follow S's directly. The result keeps S's fmt chunk,
                ' so M's samples play in S's format.
                mstm.Position = 24 + ckSizeS + 4 + pcmSizeS

                'Sの後にMを書く
                For i As Integer = 0 To pcmSizeM - 1
                    mstm.WriteByte(CType(stmM.ReadByte(), Byte))
                Next
                'mstm 書き込み終わり

                'チャンクサイズとPCMデータサイズの書き換え
                Dim bw As New BinaryWriter(mstm)

                'チャンクサイズの設定
                Dim newCkSize As Integer = CType(mstm.Length - 8, Integer)
                ' The RIFF size at offset 4 counts everything after its own 8 bytes. For example,
                ' a 44-byte header with 20,000 and 15,000 sample bytes gives a 35,044-byte stream,
                ' so 35,036 is written here.
                bw.Seek(4, SeekOrigin.Begin) 'Positionを4の位置に移動
                bw.Write(newCkSize)

                'PCMデータサイズの設定
                Dim newPcmSize As Integer = pcmSizeS + pcmSizeM
                ' The data size becomes the sum of both sample sizes, 35,000 in that example,
                ' written over S's size at offset 24 + ckSizeS.
                bw.Seek(24 + ckSizeS, SeekOrigin.Begin) 'Positionを移動
                bw.Write(newPcmSize)

                'mstmの先頭にシーク
                mstm.Position = 0
                PlayerPass.Stream = mstm
                PlayerPass.Load()
                PlayerPass.PlaySync()
                stmS.Dispose()
                stmM.Dispose()
                mstm.Dispose()
                brS.Dispose()
                brM.Dispose()
                bw.Dispose()

            End If
            _NowPlay = False
        End If

    End Sub


End Class
