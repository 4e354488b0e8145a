' Lets the user flip one lap's state: SetLap loads the lap through a LapEdit on FormMain's
' connection and shows it, then OK calls DeleteLap or UnDeleteLap depending on the loaded errFlg.
' SetLap must run before OK, because OK's choice rests on that load.
Imports System.Data.SQLite

Public Class FormLap
    ''' <summary>
    ''' Created with the form, so it uses whatever connection FormMain.con holds at that moment.
    ''' </summary>
    Dim mLapEdit As New LapEdit(FormMain.con)

    ''' <summary>
    ''' 対象の記録を設定する
    ''' </summary>
    ''' <param name="pSessionId">走行ID</param>
    ''' <param name="pLap">周回</param>
    Public Sub SetLap(ByVal pSessionId As String, ByVal pLap As String)

        ' CInt throws on non-numeric strings before any field is filled.
        mLapEdit.getLapData(CInt(pSessionId), CInt(pLap))

        TextBoxLap.Text = mLapEdit.lap.ToString
        TextBoxLapTime.Text = mLapEdit.lapTime.ToString
        ' errFlg 0 shows the first message; any other value shows the second, matching the branch
        ' OK takes.
        If mLapEdit.errFlg = 0 Then
            LabelMessage.Text = My.Resources.LapDeleteString1
        Else
            LabelMessage.Text = My.Resources.LapDeleteString2
        End If

    End Sub

    ''' <summary>
    ''' キャンセルボタンが押された時の処理
    ''' </summary>
    ''' <param name="sender">発生したイベントの発生源</param>
    ''' <param name="e">イベントデータ</param>
    Private Sub ButtonCancel_Click(ByVal sender As System.Object, _
                                   ByVal e As System.EventArgs) _
                                   Handles ButtonCancel.Click

        Me.Close()

    End Sub

    ''' <summary>
    ''' OKボタンが押された時の処理
    ''' </summary>
    ''' <param name="sender">発生したイベントの発生源</param>
    ''' <param name="e">イベントデータ</param>
    Private Sub ButtonOK_Click(ByVal sender As System.Object, _
                               ByVal e As System.EventArgs) _
                               Handles ButtonOK.Click
        If mLapEdit.errFlg = 0 Then
            mLapEdit.DeleteLap()
        Else
            mLapEdit.UnDeleteLap()
        End If
        ' The form closes after either call without checking its outcome.
        Me.Close()
    End Sub

End Class
