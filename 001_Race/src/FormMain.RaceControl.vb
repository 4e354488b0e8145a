' Drives a race from the main form: it checks the event and decoder, optionally clears earlier run
' data, shows a start-order dialog, starts the decoder with a horn chosen by a setting, and locks
' the race-selection controls until the race is ended. The round, class and heat combo boxes feed
' mEvent.RaceIdentifySetFromCombo, and their handlers set mDecoder.DirtyFlg so the periodic timer
' redraws the main view only after a change. UpdateTextBoxMainClock renders the clock box from the
' decoder's race mode, start mode and status. RaceEnd stops the decoder and announcement timers,
' then exports, summarizes and refreshes the result views before unlocking the controls.
Imports System.Threading

Partial Public Class FormMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Chooses the clock text by RaceMode, then RaceStatus, and for LAP races also by start mode.
    ''' rsStop blanks the text but keeps the last ForeColor. rsFinish changes nothing except in a
    ''' LAP flag-start race.
    ''' </summary>
    Private Sub UpdateTextBoxMainClock()
        If mDecoder.DecoderConnected Then
            Select Case mDecoder.RaceMode
                Case CDecoder.RaceModeType.none
                    TextBoxMainClock.Text = "-1"
                Case CDecoder.RaceModeType.Practice
                    Select Case mDecoder.RaceStatus
                        Case CDecoder.RaceStatusType.none
                            TextBoxMainClock.Text = "00:00:00"
                            TextBoxMainClock.ForeColor = Color.LimeGreen
                        Case CDecoder.RaceStatusType.rsStart
                            TextBoxMainClock.Text = Now.ToString("HH:mm:ss")
                            TextBoxMainClock.ForeColor = Color.LimeGreen
                        Case CDecoder.RaceStatusType.rsStop
                            TextBoxMainClock.Text = ""
                        Case CDecoder.RaceStatusType.rsFinish

                    End Select
                Case CDecoder.RaceModeType.Endurance
                    Select Case mDecoder.RaceStatus
                        Case CDecoder.RaceStatusType.none
                            TextBoxMainClock.Text = mDecoder.RaceTime.ToString + "Min"
                            TextBoxMainClock.ForeColor = Color.LimeGreen
                        Case CDecoder.RaceStatusType.rsStart
                            ' TimeSpan custom formats give the hours, minutes and seconds parts of
                            ' the elapsed time, so 1 h 5 min 7 s shows "01:05:07". The hh part
                            ' holds only 0–23, so whole days are not shown.
                            TextBoxMainClock.Text = (Now - mDecoder.StartTime).ToString("hh") + ":" +
                                                    (Now - mDecoder.StartTime).ToString("mm") + ":" +
                                                    (Now - mDecoder.StartTime).ToString("ss")
                            ' Turns red once elapsed time passes RaceTime minutes; with RaceTime
                            ' 10, an elapsed 10:00.5 is red and 9:59 stays green.
                            If (Now - mDecoder.StartTime) > New TimeSpan(0, mDecoder.RaceTime, 0) Then
                                TextBoxMainClock.ForeColor = Color.Red
                            Else
                                TextBoxMainClock.ForeColor = Color.LimeGreen
                            End If
                        Case CDecoder.RaceStatusType.rsStop
                            TextBoxMainClock.Text = ""
                        Case CDecoder.RaceStatusType.rsFinish

                    End Select
                Case CDecoder.RaceModeType.LAP
                    ' SartMode is the decoder's start mode; a LAP race whose start mode matches
                    ' neither case leaves the box untouched.
                    Select Case mDecoder.SartMode
                        Case CDecoder.StartModeType.smStagger
                            Select Case mDecoder.RaceStatus
                                Case CDecoder.RaceStatusType.none
                                    TextBoxMainClock.Text = mDecoder.RaceLaps.ToString + "LAP"
                                    TextBoxMainClock.ForeColor = Color.LimeGreen
                                Case CDecoder.RaceStatusType.rsStart
                                    TextBoxMainClock.Text = (Now - mDecoder.StartTime).ToString("hh") + ":" +
                                                            (Now - mDecoder.StartTime).ToString("mm") + ":" +
                                                            (Now - mDecoder.StartTime).ToString("ss")
                                    TextBoxMainClock.ForeColor = Color.LimeGreen
                                Case CDecoder.RaceStatusType.rsStop
                                    TextBoxMainClock.Text = ""
                                Case CDecoder.RaceStatusType.rsFinish
                            End Select
                        Case CDecoder.StartModeType.smFlag
                            Select Case mDecoder.RaceStatus
                                Case CDecoder.RaceStatusType.none
                                    TextBoxMainClock.Text = mDecoder.RaceLaps.ToString + "LAP"
                                    TextBoxMainClock.ForeColor = Color.LimeGreen
                                Case CDecoder.RaceStatusType.rsStart
                                    ' Shows laps done over laps set, e.g. NowLaps 3 and RaceLaps
                                    ' 10 give "3/10" in green; from 10/10 on it is yellow.
                                    TextBoxMainClock.Text = mDecoder.NowLaps.ToString + "/" + mDecoder.RaceLaps.ToString
                                    If mDecoder.NowLaps < mDecoder.RaceLaps Then
                                        TextBoxMainClock.ForeColor = Color.LimeGreen
                                    Else
                                        TextBoxMainClock.ForeColor = Color.Yellow
                                    End If
                                Case CDecoder.RaceStatusType.rsStop
                                    TextBoxMainClock.Text = ""
                                Case CDecoder.RaceStatusType.rsFinish
                                    TextBoxMainClock.Text = "Finish"
                                    TextBoxMainClock.ForeColor = Color.Red
                            End Select
                    End Select
                Case Else
            End Select
        Else
            ' A disconnected decoder overrides every mode and status.
            TextBoxMainClock.Text = "Dec Err"
        End If
        ' Refresh repaints at once instead of waiting for the next paint message.
        TextBoxMainClock.Refresh()
    End Sub

    ''' <summary>
    ''' Stopping the timer before replacing the text makes its interval start again from this new
    ''' message; a leading space is prepended to the message.
    ''' </summary>
    Public Sub AddMarquee(pMarquee as MarqueeData)
        TimerMarquee.Stop()
        TextBoxMarquee.Text = " " + pMarquee.messageStr
        TextBoxMarquee.ForeColor = pMarquee.color
        TimerMarquee.Start()
    End Sub
    
    ''' <summary>
    ''' Appends one passing and keeps the grid to its five newest rows by dropping row 0 once the
    ''' count goes over five. The lap time gets three decimals, e.g. 12.3456 shows as "12.346".
    ''' </summary>
    Private Sub PrintPassing(pPassingData as PassingDataForDisplay)
        DataGridViewPass.RowTemplate.Height = 28
        DataGridViewPass.Rows.Add("#" & pPassingData.carNum.ToString,
                                     pPassingData.driverName,
                                     pPassingData.lapTime.ToString("0.000"))
        If DataGridViewPass.Rows.Count > 5 Then
            DataGridViewPass.Rows.RemoveAt(0)
        End If
        DataGridViewPass.ClearSelection()
    End Sub

    ''' <summary>
    ''' Order matters: checks, optional data deletion, best-result table and board, car numbers, TP
    ''' check, start dialog, then the start itself and the control lock.
    ''' </summary>
    Private Sub ButtonStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles ButtonStart.Click

        'レースイベントが設定されているか？
        If mEvent.EventID < 1 Then
            MsgBox("need to set up the event")
            Exit Sub
        End If

        If mDecoder.DecoderConnected = False Then
            MsgBox("decoder not connected")
            Exit Sub
        End If


        '前回スタートからの分を削除するか？
        If mDecoder.mDB.IsRestart(mEvent.RaceIdentify) Then
            Beep()
            ' Cancel aborts the whole start and leaves the old data in place.
            If MsgBox("走行データがあります、削除しますか？", MsgBoxStyle.OkCancel) = vbCancel Then
                Exit Sub
            End If
            mDecoder.mDB.DeleteHeaderData(mEvent.RaceIdentify)
            SummarizeResult(mEvent.RaceIdentify.EventID, mEvent.RaceIdentify.ClassID, mEvent.RaceIdentify.RoundCD)
            UpdateViewMain()
            MsgBox("データが削除されました。", MsgBoxStyle.Information)
        End If


        'スタートタイミングテーブル設定
        SetDataTableBestResult()
        If CheckBoxTimingBoard.Checked Then WriteResultBoardTxt()

        DataGridViewPass.Rows.Clear()


        '車両No.書き込み
        mDecoder.mDB.WriteCarNo(mEvent.RaceIdentify)

        'TP decoder check
        mDecoder.RaceTPChk()

        'レーススタート順リスト表示
        DialogStart.SetRaceIdent(mEvent.RaceIdentify)
        ' Cancelling the start-order dialog stops the decoder and aborts. Otherwise the dialog's
        ' StartOrder list is used below for the sound queue.
        If DialogStart.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
            mDecoder.RaceStop()
            Exit Sub
        End If
        SetDataTableBestResult()          'スタートタイミングテーブル再設定

        'レーススタート
        mDecoder.RaceStop()
        ' The queue is cleared first so entries from an earlier race are not announced again. It
        ' is then filled with each start-order entry, in dialog order.
        mDecoder.mMTSound.ClearStartOrderSoundQ()
        For i As Integer = 0 To DialogStart.StartOrder.Count - 1
            mDecoder.mMTSound.SetStartOrderSoundQ(DialogStart.StartOrder(i).ToString)
        Next

        ' Flag start: setting 0 or 1 starts the race and sounds one of two horns. Setting 2 plays
        ' the countdown, waits a random 0–1000 ms (Rnd()*1000 rounded by CInt), then starts and
        ' sounds the horn. The Sleep blocks the UI thread for that delay.
        If mEvent.CurrentStartMode = CDecoder.StartModeType.smFlag Then
            Select Case My.Settings.soundStartOfRace
                Case 0
                    RaceStart()
                    mDecoder.mMTSound.PlayStartHorn()
                Case 1
                    RaceStart()
                    mDecoder.mMTSound.PlayStartHorn2()
                Case 2
                    mDecoder.mMTSound.PlayStartHorn3Countdown()
                    Dim randomTime As Integer = CInt(Rnd() * 1000)
                    Threading.Thread.Sleep(randomTime)
                    RaceStart()
                    mDecoder.mMTSound.PlayStartHorn3()
                Case Else
            End Select
        Else
            ' Stagger start: the countdown plays only for setting 2, then the race starts and the
            ' queued start-order sound is played.
            If My.Settings.soundStartOfRace = 2 Then
                mDecoder.mMTSound.PlayStartHorn3Countdown()
            End If
            RaceStart()
            mDecoder.mMTSound.PlayStartOrderSound()
        End If

        ' Selection and setup controls stay disabled during the race so the race identity cannot
        ' change until RaceEnd unlocks them.
        ButtonStart.Enabled = False
        ButtonEventSetup.Enabled = False
        ButtonEnd.Enabled = True
        ButtonEnd.Focus()
        ButtonPrintMain.Enabled = False
        ComboBoxRound.Enabled = False
        ComboBoxClass.Enabled = False
        ComboBoxHeat.Enabled = False
        ' Endurance races arm the minute announcements and a one-shot-length time-up timer whose
        ' interval is in milliseconds, e.g. 10 minutes gives 1000*10*60 = 600000 ms. minToGo
        ' starts one below the race length.
        If mEvent.CurrentRaceMode = CDecoder.RaceModeType.Endurance Then
            'ENDURANCEの時
            minToGo = mEvent.CurrentRaceTime - 1
            TimerSayMinToGo.Start()
            TimerSayTimeUp.Interval = 1000 * mEvent.CurrentRaceTime * 60
            TimerSayTimeUp.Start()
        End If

    End Sub


    Private Sub ButtonEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles ButtonEnd.Click

        RaceEnd()

    End Sub

    ''' <summary>
    ''' Reads the combo selections into mEvent again just before starting, so the decoder gets the
    ''' identity currently shown. DirtyFlg makes the next timer tick redraw the main view.
    ''' </summary>
    Private Sub RaceStart()
        DataGridViewPass.Rows.Clear()
        mEvent.RaceIdentifySetFromCombo(ComboBoxRound.SelectedIndex,
                                ComboBoxClass.SelectedIndex, ComboBoxHeat.SelectedIndex)
        mDecoder.RaceStart(mEvent)
        mDecoder.DirtyFlg = True
    End Sub

    Private Sub RaceEnd()
        ' A Static local keeps its value between calls, so a second call while the confirmation
        ' box is open returns at once. It is reset on "No" and after the work is done.
        Static inRaceEnd As Boolean

        If inRaceEnd Then Exit Sub
        inRaceEnd = True


        If MessageBox.Show("レース計測を終了してもいいですか？",
                           "確認", MessageBoxButtons.YesNo,
                           MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
            inRaceEnd = False
            Exit Sub
        End If

        ' The decoder and both endurance timers stop before export and summarizing, so no new
        ' passings or announcements arrive while results are built.
        ButtonEnd.Enabled = False
        mDecoder.RaceStop()
        TimerSayMinToGo.Stop()
        TimerSayTimeUp.Stop()
        ExportTextDataHeat()
        SummarizeResult(mEvent.RaceIdentify.EventID, mEvent.RaceIdentify.ClassID, mEvent.RaceIdentify.RoundCD)
        SetDataTableBestResult()
        If CheckBoxTimingBoard.Checked Then WriteResultBoardTxt()
        UpdateViewResult()
        UpdateViewResultTotal()


        inRaceEnd = False
        ButtonEventSetup.Enabled = True
        ButtonStart.Enabled = True
        ButtonPrintMain.Enabled = True
        ComboBoxRound.Enabled = True
        ComboBoxClass.Enabled = True
        ComboBoxHeat.Enabled = True
    End Sub

    ''' <summary>
    ''' Shows a notice in the marquee while the best-result summary runs on the UI thread, then
    ''' clears it.
    ''' </summary>
    Private Sub SummarizeResult(pEventId As Integer, pClassID As Integer, pRoundCD As Integer)
        TextBoxMarquee.ForeColor = Color.White
        TextBoxMarquee.Text = "ベスト集計中"
        mDecoder.mDB.SummarizeResultBest(pEventId, pClassID, pRoundCD)
        TextBoxMarquee.Text = ""
    End Sub

    ''' <summary>
    ''' Only a race status of rsStop allows setup; status none is refused as well.
    ''' </summary>
    Private Sub ButtonEventSetup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
         Handles ButtonEventSetup.Click

        Dim result As Windows.Forms.DialogResult

        If mDecoder.RaceStatus <> CDecoder.RaceStatusType.rsStop Then
            MsgBox("You can not run 'Event Config' during the race")
            Exit Sub
        End If

        result = FormEvent.ShowDialog

        ' The event name and all combo lists are refreshed from mEvent whatever button closed the
        ' dialog.
        TextBoxEventName.Text = mEvent.EventName
        UpdateRaceSelectComboBox()

    End Sub

    ''' <summary>
    ''' Rounds fill two combos and classes fill five. ComboBoxHeat is only cleared here, so it ends
    ''' with index -1. Clear resets the round and class selections to -1, so setting index 0 raises
    ''' their SelectedIndexChanged handlers. The round handler runs while the class index is still
    ''' -1, so heats are filled only when the class handler runs.
    ''' </summary>
    Private Sub UpdateRaceSelectComboBox()

        ComboBoxRound.Items.Clear()
        ComboBoxResultRound.Items.Clear()
        For i As Integer = 0 To mEvent.CmbRoundList.Count - 1
            ComboBoxRound.Items.Add(mEvent.CmbRoundList(i))
            ComboBoxResultRound.Items.Add(mEvent.CmbRoundList(i))
        Next

        ComboBoxClass.Items.Clear()
        ComboBoxLapCheckClass.Items.Clear()
        ComboBoxResultClass.Items.Clear()
        ComboBoxResultTotalClass.Items.Clear()
        ComboBoxPointResultTotalClass.Items.Clear()
        For i As Integer = 0 To mEvent.CmbClassList.Count - 1
            ComboBoxClass.Items.Add(mEvent.CmbClassList(i))
            ComboBoxLapCheckClass.Items.Add(mEvent.CmbClassList(i))
            ComboBoxResultClass.Items.Add(mEvent.CmbClassList(i))
            ComboBoxResultTotalClass.Items.Add(mEvent.CmbClassList(i))
            ComboBoxPointResultTotalClass.Items.Add(mEvent.CmbClassList(i))
        Next

        ComboBoxHeat.Items.Clear()

        If ComboBoxRound.Items.Count > 0 Then
            ComboBoxRound.SelectedIndex = 0
        Else
            ComboBoxRound.SelectedIndex = -1
        End If

        If ComboBoxClass.Items.Count > 0 Then
            ComboBoxClass.SelectedIndex = 0
        Else
            ComboBoxClass.SelectedIndex = -1
        End If

        If ComboBoxHeat.Items.Count > 0 Then
            ComboBoxHeat.SelectedIndex = 0
        Else
            ComboBoxHeat.SelectedIndex = -1
        End If

    End Sub
    
    ''' <summary>
    ''' Updates the race identity and heat list, shows the race parameters, requests a main-view
    ''' redraw, clears the passing grid, and refreshes the start list. The board is rewritten only
    ''' when enabled.
    ''' </summary>
    Private Sub ComboBoxRound_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
         Handles ComboBoxRound.SelectedIndexChanged

        mEvent.RaceIdentifySetFromCombo(ComboBoxRound.SelectedIndex,
                        ComboBoxClass.SelectedIndex, ComboBoxHeat.SelectedIndex)

        'ComboBoxHeatの内容更新
        SetComboBoxHeat()
        ' Setting heat index 0 raises the heat handler, which sets the race identity again from
        ' all three combos.
        If ComboBoxHeat.Items.Count > 0 Then ComboBoxHeat.SelectedIndex = 0

        SetRaceParamDisplay()                'ComboBoxRound変更時のDisplay項目の更新

        'ViewMainの更新要請
        mDecoder.DirtyFlg = True

        DataGridViewPass.Rows.Clear()

        DialogStart.SetRaceIdent(mEvent.RaceIdentify)
        DialogStart.updateList()

        If CheckBoxTimingBoard.Checked Then
            SetDataTableBestResult()
            WriteResultBoardTxt()
        End If

    End Sub

    Private Sub ComboBoxClass_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
         Handles ComboBoxClass.SelectedIndexChanged
        ' Uses the same sequence as the round handler, because a class change also changes the
        ' available heats.
        mEvent.RaceIdentifySetFromCombo(ComboBoxRound.SelectedIndex,
                       ComboBoxClass.SelectedIndex, ComboBoxHeat.SelectedIndex)

        'ComboBoxHeatの内容更新
        SetComboBoxHeat()
        If ComboBoxHeat.Items.Count > 0 Then ComboBoxHeat.SelectedIndex = 0


        SetRaceParamDisplay()                'ComboBoxClass変更時のDisplay項目の更新

        'ViewMainの更新要請
        mDecoder.DirtyFlg = True

        DataGridViewPass.Rows.Clear()

        DialogStart.SetRaceIdent(mEvent.RaceIdentify)
        DialogStart.updateList()

        If CheckBoxTimingBoard.Checked Then
            SetDataTableBestResult()
            WriteResultBoardTxt()
        End If
    End Sub


    Private Sub ComboBoxHeat_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
         Handles ComboBoxHeat.SelectedIndexChanged
        ' A heat change keeps the heat list as it is and, unlike the round and class handlers,
        ' does not rewrite the timing board.
        mEvent.RaceIdentifySetFromCombo(ComboBoxRound.SelectedIndex,
                        ComboBoxClass.SelectedIndex, ComboBoxHeat.SelectedIndex)

        SetRaceParamDisplay()                'ComboBoxHeat変更時のDisplay項目の更新

        'ViewMainの更新要請
        mDecoder.DirtyFlg = True

        DataGridViewPass.Rows.Clear()

        DialogStart.SetRaceIdent(mEvent.RaceIdentify)
        DialogStart.updateList()


    End Sub

    ''' <summary>
    ''' With no class selected, the old heat items are left in place. Otherwise the list is rebuilt
    ''' from mEvent.CmbHeatList after the identity update.
    ''' </summary>
    Private Sub SetComboBoxHeat()
        If ComboBoxClass.SelectedIndex > -1 Then
            ComboBoxHeat.Items.Clear()
            For i As Integer = 0 To mEvent.CmbHeatList.Count - 1
                ComboBoxHeat.Items.Add(mEvent.CmbHeatList(i))
            Next
        End If
    End Sub


    Private Sub SetRaceParamDisplay()
        ' Nothing is updated without a selected class. Any race mode or start mode not matched
        ' below keeps its previous text.
        If ComboBoxClass.SelectedIndex > -1 Then

            TextBoxRaceTime.Text = mEvent.CurrentRaceTime

            Select Case mEvent.CurrentRaceMode
                Case CDecoder.RaceModeType.Endurance
                    TextBoxRaceMode.Text = "Min"
                Case CDecoder.RaceModeType.LAP
                    TextBoxRaceMode.Text = "Lap"
            End Select


            Select Case mEvent.CurrentStartMode
                Case CDecoder.StartModeType.smFlag
                    TextBoxStartType.Text = "Flag"
                Case CDecoder.StartModeType.smStagger
                    TextBoxStartType.Text = "Stagger"
            End Select

            Select Case mEvent.CurrentRaceType
                Case CRaceClass.RaceType.BestLap
                    TextBoxRaceType.Text = "Best Lap"
                Case CRaceClass.RaceType.CBest3Lap
                    TextBoxRaceType.Text = "Cont. 3Lap Best"
                Case CRaceClass.RaceType.LapAndTime
                    TextBoxRaceType.Text = "LAP + RaceTime"
                Case Else
                    TextBoxRaceType.Text = " -- "
            End Select


            TextBoxRaceNum.Text = "Race " + mEvent.RaceNum.ToString

        End If
    End Sub


    ''' <summary>
    ''' A full garbage collection runs on every tick, then the main view is redrawn only when
    ''' DirtyFlg is set. The flag is cleared after the redraw.
    ''' </summary>
    Private Sub TimerUpdateViewMain_Tick(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles TimerUpdateViewMain.Tick
        '参照がなくなった時、自動的にFinalize（ファイナライザ）が呼び出される
        System.GC.Collect()
        '実行中のFinalizeが終了するまで待機する
        System.GC.WaitForPendingFinalizers()
        '解放されたメモリを回収する
        System.GC.Collect()

        If mDecoder.DirtyFlg = False Then
            Exit Sub
        End If

        UpdateViewMain()
        mDecoder.DirtyFlg = False
    End Sub

End Class
