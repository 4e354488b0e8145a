''' <summary>
''' Edits one race class's settings for the qualifying stages (CP and QF) and the final in a dialog.
''' InitInfo copies the class's values into the controls and keeps the object. OK_Button_Click runs
''' ChkDataOK, and only if it passes does UpdateClassInfo write the controls back into that same
''' object before the dialog closes with OK; Cancel closes without writing. The change handlers tie
''' the controls together: CP race mode, start and driver count follow the QF controls, the final
''' grid order picks the QF race type, the CP-to-QF grid order picks the CP race type, and the final
''' race type and start are pinned. InitInfo must run before the dialog is used, since the later
''' steps work on the object it stores.
''' </summary>
Public Class DialogEventClass
    ''' <summary>
    ''' Class being edited; set by InitInfo and written by UpdateClassInfo only after OK passes
    ''' validation.
    ''' </summary>
    Private tmpClassInfo As CRaceClass

    ''' <summary>
    ''' Setting SelectedIndex or Text here fires the linked handlers below, so order matters. The CP
    ''' mode, type, start and driver values set first are overwritten when the QF and final-order
    ''' controls are set later, which leaves the CP controls matched to the QF ones.
    ''' </summary>
    Public Sub InitInfo(ByVal pClass As CRaceClass)

        With FormMain.mEvent
            With pClass
                ' Read Class Data
                tmpClassInfo = pClass

                ' ヘッダー情報初期化
                TextBoxClassName.Text = .ClassName

                ' 予選グリッド作成方法
                ' CP Race機器
                ComboBoxCPRaceMode.SelectedIndex = .CPRaceMode - 1
                ' Race modes are stored 1-based and combo indices are 0-based, so mode 1 shows as
                ' index 0; UpdateClassInfo adds the 1 back.
                TextBoxCpRaceTime.Text = .CPRaceTime.ToString

                ' There is no Case Else here, so an unmatched race type leaves the combo's current
                ' selection in place. The grid-order selects below clear theirs to -1 instead.
                Select Case .CPRaceType
                    Case CRaceClass.RaceType.BestLap
                        ComboBoxCPRaceType.SelectedIndex = 0
                    Case CRaceClass.RaceType.CBest3Lap
                        ComboBoxCPRaceType.SelectedIndex = 1
                    Case CRaceClass.RaceType.LapAndTime
                        ComboBoxCPRaceType.SelectedIndex = 2
                End Select

                ' The start type value is used directly as the index, so the item order of the
                ' combo must match the StartType values. ComboBoxFinalStart_SelectedIndexChanged
                ' relies on the same mapping.
                ComboBoxCPStart.SelectedIndex = .CPStartType

                ' CP → QF引き継ぎ方法以外はQFと共通
                TextBoxCPDrivers.Text = .CPHeatMaxSize.ToString

                ' レース設定
                ' QF Race機器
                Select Case .QFGridOrder
                    Case CRaceClass.GridOrder.BestLap
                        ComboBoxCp2QFGridOrder.SelectedIndex = 0
                    Case CRaceClass.GridOrder.CBest3Lap
                        ComboBoxCp2QFGridOrder.SelectedIndex = 1
                    Case CRaceClass.GridOrder.Untouched
                        ComboBoxCp2QFGridOrder.SelectedIndex = 2
                    ' A value of -1 clears the selection; UpdateClassInfo then matches no case and
                    ' leaves QFGridOrder as it was.
                    Case Else
                        ComboBoxCp2QFGridOrder.SelectedIndex = -1
                End Select

                ComboBoxQFRaceMode.SelectedIndex = .QFRaceMode - 1
                TextBoxQFRaceTime.Text = .QFRaceTime.ToString

                Select Case .QFRaceType
                    Case CRaceClass.RaceType.BestLap
                        ComboBoxQFRaceType.SelectedIndex = 0
                    Case CRaceClass.RaceType.CBest3Lap
                        ComboBoxQFRaceType.SelectedIndex = 1
                    Case CRaceClass.RaceType.LapAndTime
                        ComboBoxQFRaceType.SelectedIndex = 2
                End Select

                ComboBoxQFStart.SelectedIndex = .QFStartType

                TextBoxQFDrivers.Text = .QFHeatMaxSize.ToString

                ' Final Race機器
                Select Case .FinalGridOrder
                    Case CRaceClass.GridOrder.BestLap
                        ComboBoxQF2FinalResultOrder.SelectedIndex = 0
                    Case CRaceClass.GridOrder.CBest3Lap
                        ComboBoxQF2FinalResultOrder.SelectedIndex = 1
                    Case CRaceClass.GridOrder.LapAndTime
                        ComboBoxQF2FinalResultOrder.SelectedIndex = 2
                    Case CRaceClass.GridOrder.Point
                        ComboBoxQF2FinalResultOrder.SelectedIndex = 3
                    Case Else
                        ComboBoxQF2FinalResultOrder.SelectedIndex = -1
                End Select
                ' FinalPointNumber is 1-based, so a value of 3 selects index 2.
                ComboBoxQf2FinalVPoint.SelectedIndex = .FinalPointNumber - 1

                ComboBoxFinalRaceMode.SelectedIndex = .FinalRaceMode - 1
                TextBoxFinalRaceTimeA.Text = .FinalRaceTimeA.ToString
                TextBoxFinalRaceTime.Text = .FinalRaceTime.ToString

                Select Case .FinalRaceType
                    Case CRaceClass.RaceType.BestLap
                        ComboBoxFinalRaceType.SelectedIndex = 0
                    Case CRaceClass.RaceType.CBest3Lap
                        ComboBoxFinalRaceType.SelectedIndex = 1
                    Case CRaceClass.RaceType.LapAndTime
                        ComboBoxFinalRaceType.SelectedIndex = 2
                End Select

                ComboBoxFinalStart.SelectedIndex = .FinalStartType

                TextBoxFinalDriversA.Text = .FinalHeatMaxSizeA.ToString
                TextBoxFinalDrivers.Text = .FinalHeatMaxSize.ToString

            End With
        End With

        ' With no CP races, the CP settings group and the CP-to-QF order selector are hidden and a
        ' notice box is shown instead. Their values are still loaded here and written back on OK.
        If FormMain.mEvent.CPRaceCount > 0 Then
            TextBoxNoCP.Visible = False
            GroupBoxCP.Visible = True
            ComboBoxCp2QFGridOrder.Visible = True
        Else
            TextBoxNoCP.Visible = True
            GroupBoxCP.Visible = False
            ComboBoxCp2QFGridOrder.Visible = False
        End If

        ' Same for QF. When there are no QF races, the QF group and the selectors that turn QF
        ' results into the final order are hidden.
        If FormMain.mEvent.QFRaceCount > 0 Then
            TextBoxNoQF.Visible = False
            GroupBoxQF.Visible = True
            ComboBoxQF2FinalResultOrder.Visible = True
            ComboBoxQf2FinalVPoint.Visible = True
        Else
            TextBoxNoQF.Visible = True
            GroupBoxQF.Visible = False
            ComboBoxQF2FinalResultOrder.Visible = False
            ComboBoxQf2FinalVPoint.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Reverses every mapping done in InitInfo. It is called only after ChkDataOK passes, and the
    ''' CInt conversions depend on that check. TextBoxCPDrivers holds a copy of the QF driver count,
    ''' which ChkDataOK validates.
    ''' </summary>
    Private Sub UpdateClassInfo()

        With tmpClassInfo

            ' ヘッダー情報初期化
            .ClassName = TextBoxClassName.Text

            ' 予選グリッド作成方法
            ' CP Race機器
            .CPRaceMode = ComboBoxCPRaceMode.SelectedIndex + 1
            ' CInt rounds to the nearest whole number, with ties going to the even number, so an
            ' entry of 2.5 is stored as 2 and 3.5 as 4.
            .CPRaceTime = CInt(TextBoxCpRaceTime.Text)

            Select Case ComboBoxCPRaceType.SelectedIndex
                Case 0
                    .CPRaceType = CRaceClass.RaceType.BestLap
                Case 1
                    .CPRaceType = CRaceClass.RaceType.CBest3Lap
                Case 2
                    .CPRaceType = CRaceClass.RaceType.LapAndTime
            End Select

            .CPStartType = ComboBoxCPStart.SelectedIndex
            .CPHeatMaxSize = CInt(TextBoxCPDrivers.Text)

            ' レース設定
            ' QF Race機器
            Select Case ComboBoxCp2QFGridOrder.SelectedIndex
                Case 0
                    .QFGridOrder = CRaceClass.GridOrder.BestLap
                Case 1
                    .QFGridOrder = CRaceClass.GridOrder.CBest3Lap
                Case 2
                    .QFGridOrder = CRaceClass.GridOrder.Untouched
            End Select

            .QFRaceMode = ComboBoxQFRaceMode.SelectedIndex + 1
            .QFRaceTime = CInt(TextBoxQFRaceTime.Text)

            Select Case ComboBoxQFRaceType.SelectedIndex
                Case 0
                    .QFRaceType = CRaceClass.RaceType.BestLap
                Case 1
                    .QFRaceType = CRaceClass.RaceType.CBest3Lap
                Case 2
                    .QFRaceType = CRaceClass.RaceType.LapAndTime
            End Select

            .QFStartType = ComboBoxQFStart.SelectedIndex
            .QFHeatMaxSize = CInt(TextBoxQFDrivers.Text)

            ' Final Race機器
            Select Case ComboBoxQF2FinalResultOrder.SelectedIndex
                Case 0
                    .FinalGridOrder = CRaceClass.GridOrder.BestLap
                Case 1
                    .FinalGridOrder = CRaceClass.GridOrder.CBest3Lap
                Case 2
                    .FinalGridOrder = CRaceClass.GridOrder.LapAndTime
                Case 3
                    .FinalGridOrder = CRaceClass.GridOrder.Point
            End Select
            ' A combo with no selection (-1) stores 0 here.
            .FinalPointNumber = ComboBoxQf2FinalVPoint.SelectedIndex + 1

            .FinalRaceMode = ComboBoxFinalRaceMode.SelectedIndex + 1
            .FinalRaceTimeA = CInt(TextBoxFinalRaceTimeA.Text)
            .FinalRaceTime = CInt(TextBoxFinalRaceTime.Text)

            Select Case ComboBoxFinalRaceType.SelectedIndex
                Case 0
                    .FinalRaceType = CRaceClass.RaceType.BestLap
                Case 1
                    .FinalRaceType = CRaceClass.RaceType.CBest3Lap
                Case 2
                    .FinalRaceType = CRaceClass.RaceType.LapAndTime
            End Select

            .FinalStartType = ComboBoxFinalStart.SelectedIndex

            .FinalHeatMaxSizeA = CInt(TextBoxFinalDriversA.Text)
            .FinalHeatMaxSize = CInt(TextBoxFinalDrivers.Text)

        End With

    End Sub

    ''' <summary>
    ''' Checks the text fields in screen order and stops at the first bad one. It focuses that box,
    ''' selects its text and shows a message, then returns False. Race times only need to be
    ''' numeric; the QF driver count and both final driver counts must also be at least 1 after
    ''' CInt.
    ''' </summary>
    Private Function ChkDataOK() As Boolean

        If Not IsNumeric(TextBoxCpRaceTime.Text) Then
            TextBoxCpRaceTime.Focus()
            TextBoxCpRaceTime.SelectAll()
            MessageBox.Show("レース時間は数値で入力してください")
            Return False
        End If
        If Not (IsNumeric(TextBoxQFRaceTime.Text)) Then
            TextBoxQFRaceTime.Focus()
            TextBoxQFRaceTime.SelectAll()
            MessageBox.Show("レース時間は数値で入力してください")
            Return False
        End If
        If Not (IsNumeric(TextBoxFinalRaceTimeA.Text)) Then
            TextBoxFinalRaceTimeA.Focus()
            TextBoxFinalRaceTimeA.SelectAll()
            MessageBox.Show("レース時間は数値で入力してください")
            Return False
        End If
        If Not (IsNumeric(TextBoxFinalRaceTime.Text)) Then
            TextBoxFinalRaceTime.Focus()
            TextBoxFinalRaceTime.SelectAll()
            MessageBox.Show("レース時間は数値で入力してください")
            Return False
        End If

        If Not IsNumeric(TextBoxQFDrivers.Text) Then
            TextBoxQFDrivers.Focus()
            TextBoxQFDrivers.SelectAll()
            MessageBox.Show("ヒート人数は数値で入力してください")
            Return False
        End If
        ' IsNumeric accepts decimals. An entry of 0.5 passes the first test, but CInt turns it
        ' into 0 and this check rejects it; 1.5 becomes 2 and passes.
        If CInt(TextBoxQFDrivers.Text) < 1 Then
            TextBoxQFDrivers.Focus()
            TextBoxQFDrivers.SelectAll()
            MessageBox.Show("ヒート人数は1人以上に設定してください")
            Return False
        End If

        If Not IsNumeric(TextBoxFinalDriversA.Text) Then
            TextBoxFinalDriversA.Focus()
            TextBoxFinalDriversA.SelectAll()
            MessageBox.Show("ヒート人数は数値で入力してください")
            Return False
        End If
        If CInt(TextBoxFinalDriversA.Text) < 1 Then
            TextBoxFinalDriversA.Focus()
            TextBoxFinalDriversA.SelectAll()
            MessageBox.Show("ヒート人数は1人以上に設定してください")
            Return False
        End If

        If Not IsNumeric(TextBoxFinalDrivers.Text) Then
            TextBoxFinalDrivers.Focus()
            TextBoxFinalDrivers.SelectAll()
            MessageBox.Show("ヒート人数は数値で入力してください")
            Return False
        End If
        If CInt(TextBoxFinalDrivers.Text) < 1 Then
            TextBoxFinalDrivers.Focus()
            TextBoxFinalDrivers.SelectAll()
            MessageBox.Show("ヒート人数は1人以上に設定してください")
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' If the check fails, the dialog stays open with the bad box focused and nothing is written.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' データチェックして、追加/変更確定
        If Not ChkDataOK() Then
            Exit Sub
        End If

        UpdateClassInfo()

        ' DialogResult OK tells the code that opened the dialog that the edits were saved into the
        ' stored class.
        DialogResult = Windows.Forms.DialogResult.OK
        Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        ' Closes without calling UpdateClassInfo, so the stored object keeps the values it had
        ' when InitInfo loaded it.
        DialogResult = Windows.Forms.DialogResult.Cancel
        Close()
    End Sub

    ''' <summary>
    ''' Pins the final race type to index 2 (LapAndTime). Any other choice is switched back; setting
    ''' the index again re-enters this handler, where the guard ends the loop.
    ''' </summary>
    Private Sub ComboBoxFinalRaceType_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ComboBoxFinalRaceType.SelectedIndexChanged
        If ComboBoxFinalRaceType.SelectedIndex <> 2 Then
            ComboBoxFinalRaceType.SelectedIndex = 2
        End If
    End Sub

    ''' <summary>
    ''' Pins the final start in the same way, to the index equal to StartType.Flag.
    ''' </summary>
    Private Sub ComboBoxFinalStart_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ComboBoxFinalStart.SelectedIndexChanged
        If ComboBoxFinalStart.SelectedIndex <> CRaceClass.StartType.Flag Then
            ComboBoxFinalStart.SelectedIndex = CRaceClass.StartType.Flag
        End If
    End Sub

    ''' <summary>
    ''' The final grid order decides how QF is raced. BestLap, CBest3Lap and LapAndTime (indices 0
    ''' to 2) pick the QF race type with the same index, and Point (3) picks LapAndTime. Setting
    ''' ComboBoxQFRaceType also fires ComboBoxCp2QFGridOrder_SelectedIndexChanged, so the change can
    ''' reach the CP race type as well.
    ''' </summary>
    Private Sub ComboBoxQF2FinalResultOrder_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ComboBoxQF2FinalResultOrder.SelectedIndexChanged
        Select Case ComboBoxQF2FinalResultOrder.SelectedIndex
            Case 0, 1, 2
                ComboBoxQFRaceType.SelectedIndex = ComboBoxQF2FinalResultOrder.SelectedIndex
            Case 3
                ComboBoxQFRaceType.SelectedIndex = 2
        End Select
    End Sub

    ''' <summary>
    ''' Also handles ComboBoxQFRaceType changes. With the CP-to-QF order at BestLap or CBest3Lap, CP
    ''' is raced the same way, using the same index. With Untouched (2), CP copies the QF race type:
    ''' order 2 and QF race type 1 give CP race type 1. An index of -1 changes nothing.
    ''' </summary>
    Private Sub ComboBoxCp2QFGridOrder_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ComboBoxCp2QFGridOrder.SelectedIndexChanged, ComboBoxQFRaceType.SelectedIndexChanged
        Select Case ComboBoxCp2QFGridOrder.SelectedIndex
            Case 0, 1
                ComboBoxCPRaceType.SelectedIndex = ComboBoxCp2QFGridOrder.SelectedIndex
            Case 2
                ComboBoxCPRaceType.SelectedIndex = ComboBoxQFRaceType.SelectedIndex
        End Select
    End Sub

    ''' <summary>
    ''' CP race mode follows QF. ComboBoxCPRaceMode_SelectedIndexChanged reverts any direct change
    ''' to CP, so the two stay equal.
    ''' </summary>
    Private Sub ComboBoxQFRaceMode_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ComboBoxQFRaceMode.SelectedIndexChanged
        ComboBoxCPRaceMode.SelectedIndex = ComboBoxQFRaceMode.SelectedIndex
    End Sub

    ''' <summary>
    ''' CP start follows QF start, and ComboBoxCPStart_SelectedIndexChanged reverts direct edits to
    ''' it.
    ''' </summary>
    Private Sub ComboBoxQFStart_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ComboBoxQFStart.SelectedIndexChanged
        ComboBoxCPStart.SelectedIndex = ComboBoxQFStart.SelectedIndex
    End Sub

    ''' <summary>
    ''' The CP driver count copies the QF text on each change. This gives UpdateClassInfo the same
    ''' number for both heat sizes.
    ''' </summary>
    Private Sub TextBoxQFDrivers_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBoxQFDrivers.TextChanged
        TextBoxCPDrivers.Text = TextBoxQFDrivers.Text
    End Sub

    ''' <summary>
    ''' Undoes a direct CP mode choice that differs from QF. During InitInfo this also forces CP to
    ''' the QF combo's index at that moment, before QF itself is loaded; the later QF assignment
    ''' then sets both.
    ''' </summary>
    Private Sub ComboBoxCPRaceMode_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ComboBoxCPRaceMode.SelectedIndexChanged
        If ComboBoxCPRaceMode.SelectedIndex <> ComboBoxQFRaceMode.SelectedIndex Then
            ComboBoxCPRaceMode.SelectedIndex = ComboBoxQFRaceMode.SelectedIndex
        End If
    End Sub

    Private Sub ComboBoxCPRaceType_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ComboBoxCPRaceType.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Undoes a direct CP start choice that differs from QF, the same way as for race mode.
    ''' </summary>
    Private Sub ComboBoxCPStart_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ComboBoxCPStart.SelectedIndexChanged
        If ComboBoxCPStart.SelectedIndex <> ComboBoxQFStart.SelectedIndex Then
            ComboBoxCPStart.SelectedIndex = ComboBoxQFStart.SelectedIndex
        End If
    End Sub

    ''' <summary>
    ''' Focus is set on Shown rather than Load because a control can only take focus once the form
    ''' is visible.
    ''' </summary>
    Private Sub DialogEventClass_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        TextBoxClassName.Focus()
    End Sub

    Private Sub ComboBoxFinalRaceMode_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ComboBoxFinalRaceMode.SelectedIndexChanged

    End Sub
End Class
