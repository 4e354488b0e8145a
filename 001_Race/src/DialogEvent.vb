''' <summary>
''' Edits an event's settings in a dialog. The caller must first pass the event to InitInfo, which
''' loads its fields into the controls. OK checks the date, writes the control values back into the
''' stored event through SetInfo and closes with an OK result. Cancel closes without writing
''' anything back.
''' </summary>
Public Class DialogEvent
    Dim tmpEvent As CEvent

    Public Sub InitInfo(ByVal pEvent As CEvent)
        tmpEvent = pEvent

        With tmpEvent
            TextBoxEventName.Text = .EventName
            DateTimePickerFirstDay.Value = .Firstdate
            ' The combo index is the day count minus one, so 3 days selects index 2. The CP and QF
            ' lists start at zero and the final list starts at one.
            ComboBoxEventDates.SelectedIndex = .EventDates - 1
            ComboBoxCPRaceCount.SelectedIndex = .CPRaceCount - 0
            ComboBoxQFRaceCount.SelectedIndex = .QFRaceCount - 0
            ComboBoxFinalRaceCount.SelectedIndex = .FinalRaceCount - 1
        End With
    End Sub

    Private Sub SetInfo()
        With tmpEvent
            .EventName = TextBoxEventName.Text
            .Firstdate = DateTimePickerFirstDay.Value
            ' These offsets reverse the ones in InitInfo, so each count comes back unchanged.
            .EventDates = ComboBoxEventDates.SelectedIndex + 1
            .CPRaceCount = ComboBoxCPRaceCount.SelectedIndex
            .QFRaceCount = ComboBoxQFRaceCount.SelectedIndex
            .FinalRaceCount = ComboBoxFinalRaceCount.SelectedIndex + 1
        End With
    End Sub

    Private Function ChkInfoOK() As Boolean
        Dim Msg As String

        ' If the text does not parse as a date, focus moves to the picker and the dialog stays
        ' open.
        If IsDate(DateTimePickerFirstDay.Text) = False Then
            ChkInfoOK = False
            DateTimePickerFirstDay.Focus()
            Msg = "レース開催日は日付を入力してください"
            MessageBox.Show(Msg)
            Exit Function
        End If

        ChkInfoOK = True
    End Function

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        If ChkInfoOK() = False Then
            Exit Sub
        End If

        SetInfo()

        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub DialogEvent_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        TextBoxEventName.Focus()
        TextBoxEventName.SelectAll()
    End Sub
End Class
