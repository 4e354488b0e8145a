Imports System.Media
''' <summary>
''' Plays the start-order car calls one after another on a separate thread.
''' </summary>
Public Class CStartSound
    Private PlayerStartSound As New SoundPlayer
    Private SoundList As New List(Of String)
    Private Lang As String
    ''' <summary>
    ''' Set to the list size at start and back to 0 at the end. It is not counted down per call,
    ''' so Mute holds for the whole sequence.
    ''' </summary>
    Public PlayLeftCount As Integer = 0

    Public Sub New()

    End Sub

    Public Sub PlayStartOrderSound()
        Try
            Dim tempThread As New Threading.Thread(AddressOf PlayStartOrderSoundT)
            tempThread.Start()
        Catch ex As Exception
            My.Computer.FileSystem.WriteAllText("Exception.log", "CStartSound.PlayStartOrderSound " & vbNewLine, True, System.Text.Encoding.ASCII)
        End Try

    End Sub
    Public Sub ClearSoundQ()
        SyncLock SoundList
            SoundList.Clear()
        End SyncLock
    End Sub
    Public Sub SetSoundQ(ByVal pSoundString As String)
        SyncLock SoundList
            SoundList.Add(pSoundString)
        End SyncLock
    End Sub

    Private Sub PlayStartOrderSoundT()
        SyncLock SoundList
            PlayLeftCount = SoundList.Count
            ' Count is checked every loop, so items added during play are also played.
            While SoundList.Count > 0
                PlayStartCall(SoundList(0))
                SoundList.RemoveAt(0)
                ' Play returns at once, so the gap runs from the start of each call. startCallGap
                ' is in seconds, for example 1.5 gives 1500 ms. The gap also follows the last
                ' call. The list is let go during the gap, so ClearSoundQ and SetSoundQ wait
                ' only for a call to start.
                Threading.Monitor.Wait(SoundList, CType(My.Settings.startCallGap * 1000, Integer))
            End While
        End SyncLock
        PlayLeftCount = 0
    End Sub

    Private Sub PlayStartCall(ByVal pCarNo As String)
        Lang = (My.Settings.timeReadLang).ToString()
        ' For example, car 12 gives "wave\<lang>\12s.wav". A missing file is skipped, but the
        ' gap is still waited.
        Dim sndFileName As String = "wave\" & Lang & "\" & pCarNo & "s.wav"
        If IO.File.Exists(sndFileName) Then
            PlayerStartSound.SoundLocation = sndFileName
            PlayerStartSound.Load()
            PlayerStartSound.Play()
        End If
    End Sub

End Class
