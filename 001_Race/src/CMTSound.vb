' Front for the two sound players: lap times, horns and messages go to a CTimeSound, and
' start-order calls go to a CStartSound. Mute is true while start-order calls remain or a time
' sound is playing. While it holds, most Play methods return without playing, so a new sound does
' not start over one already playing. Queueing and starting start-order playback are not held back
' by Mute.
Imports System.Threading

Public Class CMTSound

    Private mTimeSound As New CTimeSound
    Private mStartSound As New CStartSound

    Public Sub New()

    End Sub


    ''' <summary>
    ''' True while CStartSound still counts calls left to play or CTimeSound reports NowPlay; either
    ''' one alone is enough.
    ''' </summary>
    Public ReadOnly Property Mute() As Boolean
        Get
            Dim retMute As Boolean = False

            If mStartSound.PlayLeftCount > 0 Then
                retMute = True
            End If
            If mTimeSound.NowPlay Then
                retMute = True
            End If
            Return retMute

        End Get
    End Property
    Public Sub SetTimeSoundQ(ByVal pSoundString As String)
        mTimeSound.SetSoundQ(pSoundString)
    End Sub

    Public Sub PlayStartOrderSound()
        mStartSound.PlayStartOrderSound()
    End Sub

    Public Sub ClearStartOrderSoundQ()
        ' A clear asked for during playback is dropped, so the calls being played stay queued.
        If Me.Mute Then Exit Sub
        mStartSound.ClearSoundQ()
    End Sub

    Public Sub SetStartOrderSoundQ(ByVal pSoundString As String)
        mStartSound.SetSoundQ(pSoundString)
    End Sub

    Public Sub PlayStartSound()
        If Me.Mute Then Exit Sub
        mTimeSound.PlayStartSound()
    End Sub

    Public Sub PlayPassSound()
        If Me.Mute Then Exit Sub
        mTimeSound.PlayPassSound()
    End Sub
    Public Sub PlayBeepSound()
        If Me.Mute Then Exit Sub
        mTimeSound.PlayBeepSound()
    End Sub
    Public Sub PlayTrackOpen()
        If Me.Mute Then Exit Sub
        mTimeSound.PlayTrackOpen()
    End Sub
    Public Sub PlayStartHorn()
        If Me.Mute Then Exit Sub
        mTimeSound.PlayStartHorn()
    End Sub
    Public Sub PlayStartHorn2()
        If Me.Mute Then Exit Sub
        mTimeSound.PlayStartHorn2()
    End Sub
    Public Sub PlayStartHorn3()
        If Me.Mute Then Exit Sub
        mTimeSound.PlayStartHorn3()
    End Sub
    Public Sub PlayStartHorn3Countdown()
        ' Unlike the other Play methods, this one waits until nothing plays, checking every 100
        ' ms. It then plays the countdown on the calling thread, which stays blocked until the
        ' sound ends.
        While Me.Mute
            Thread.Sleep(100)
        End While
        mTimeSound.PlayStartHorn3CountDown()
    End Sub

    Public Sub PlayTimeUp()
        If Me.Mute Then Exit Sub
        mTimeSound.PlayTimeUp()
    End Sub
    Public Sub SayMinToGo(ByVal pLapTime As String)
        If Me.Mute Then Exit Sub
        mTimeSound.SayMinToGo(pLapTime)
    End Sub
End Class
