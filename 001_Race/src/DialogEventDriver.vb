''' <summary>
''' Edits one held CRaceDriver in a dialog. InitInfo loads the driver's fields into the text boxes,
''' and OK writes the boxes back into the driver before validating them. NewFlg must be set before
''' the dialog is shown. It chooses between the new-driver path, where the number is editable,
''' unused and seven characters long, and the edit path, where the number is read-only and changes
''' only through the context menu. The suggest button fills the boxes from a lookup on the current
''' box text, and the user picks a row when several drivers match.
''' </summary>
Public Class DialogEventDriver
    Private tmpDriverInfo As CRaceDriver
    Public NewFlg As Boolean = False
    Private dummyMenu As New ContextMenuStrip


    ''' <summary>
    ''' Must run before the dialog is shown, because Shown, OK, suggest and the menu handler all
    ''' read tmpDriverInfo.
    ''' </summary>
    Public Sub InitInfo(ByVal pDriver As CRaceDriver)
        tmpDriverInfo = pDriver
        SetInfoToTextBox()

    End Sub

    Private Sub SetInfoToTextBox()
        With tmpDriverInfo
            Me.TextBoxTpNo.Text = .TpNo
            Me.TextBoxName.Text = .DriverName
            Me.TextBoxNameSub.Text = .DriverSub
            Me.TextBoxTeam.Text = .DriverTeam
        End With
    End Sub

    Private Sub SetInfo()
        With tmpDriverInfo
            .TpNo = Me.TextBoxTpNo.Text
            .DriverName = Me.TextBoxName.Text
            .DriverSub = Me.TextBoxNameSub.Text
            .DriverTeam = Me.TextBoxTeam.Text
        End With
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' The box values are written into the held driver before any check runs, so a rejected OK
        ' still leaves them there while the dialog stays open.
        SetInfo()

        If NewFlg = True Then
            ''新規ポンダー　ならTp番号重複してないか確認＆7桁の確認
            If tmpDriverInfo.ChkTpNumUnused(FormMain.con) = False Then
                MessageBox.Show("ポンダー番号が重複しています")
                Me.TextBoxTpNo.Focus()
                Me.TextBoxTpNo.SelectAll()
                Exit Sub
            End If

            ' Runs only after the duplicate check passes. Because TextChanged narrows and
            ' uppercases the text, a typed "ａｂ12345" arrives here as "AB12345" and passes with
            ' length 7.
            If tmpDriverInfo.TpNo.Length <> 7 Then
                MessageBox.Show("ポンダー番号は7桁で入力してください")
                Me.TextBoxTpNo.Focus()
                Me.TextBoxTpNo.SelectAll()
                Exit Sub
            End If

        End If

        'キャンセル以外は名前必須。
        If tmpDriverInfo.DriverName = "" Then
            MessageBox.Show("名前を入力してください")
            Me.TextBoxName.Focus()
            Me.TextBoxName.SelectAll()
            Exit Sub
        End If


        ' This point is reached only when the name is non-empty and, for a new driver, both number
        ' checks have passed.
        Me.DialogResult() = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult() = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    '初期のコントロールフォーカス設定
    Private Sub DialogEventDriver_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' The branch below moves focus again, so this box keeps focus only if both of the later
        ' Focus calls fail.
        Me.TextBoxClassName.Focus()

        ' A new driver gets an editable number and the empty menu in place of "Edit Tp Num". An
        ' existing driver gets a read-only number and the edit menu.
        ' Mono's TextBox shows its own Cut/Copy/Paste menu over a ContextMenuStrip until ContextMenu is set.
        Me.TextBoxTpNo.ContextMenu = Nothing
        If NewFlg = True Then
            '新規の場合Tp入力可能コントロールにフォーカス変更
            Me.TextBoxTpNo.ReadOnly = False
            Me.TextBoxTpNo.Focus()
            Me.TextBoxTpNo.SelectAll()
            '新規の場合はTpコントロールのコンテクストメニューを更新
            Me.TextBoxTpNo.ContextMenuStrip = Me.dummyMenu

        Else
            '編集の場合Tp入力不能コントロールにフォーカス変更
            Me.TextBoxTpNo.ReadOnly = True
            Me.TextBoxName.Focus()
            Me.TextBoxName.SelectAll()
            '編集の場合コンテクストメニューを表示
            Me.TextBoxTpNo.ContextMenuStrip = Me.ContextMenuStripTPNum
        End If

    End Sub


    Private Sub ButtonSuggest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSuggest.Click
        ' The lookup uses the current box text, not the held driver, so edits the user has not yet
        ' confirmed still drive the search.
        Dim tmpDriverList As List(Of CRaceDriver) = tmpDriverInfo.Sugest(FormMain.con, Me.TextBoxTpNo.Text, Me.TextBoxName.Text, Me.TextBoxNameSub.Text, Me.TextBoxTeam.Text)

        ' With no match, the boxes stay unchanged and control falls through to the focus calls at
        ' the end.
        If tmpDriverList.Count = 0 Then
            MsgBox("NO Driver Found")
        End If

        If tmpDriverList.Count = 1 Then
            With tmpDriverList.Item(0)
                Me.TextBoxTpNo.Text = .TpNo
                Me.TextBoxName.Text = .DriverName
                Me.TextBoxNameSub.Text = .DriverSub
                Me.TextBoxTeam.Text = .DriverTeam
            End With

        End If

        If tmpDriverList.Count > 1 Then
            'サジェスト確認
            DialogEventDriverSuggest.SetData(tmpDriverList)
            If DialogEventDriverSuggest.ShowDialog() = Windows.Forms.DialogResult.OK Then
                If DialogEventDriverSuggest.DataGridViewDriverList.SelectedRows.Count = 1 Then
                    Dim tmpSelectIndex As Integer

                    ' The selected row's index is used directly into tmpDriverList, so it relies
                    ' on the grid keeping the order SetData received.
                    tmpSelectIndex = DialogEventDriverSuggest.DataGridViewDriverList.SelectedRows(0).Index

                    ' Only the boxes are filled here; the held driver changes when OK runs
                    ' SetInfo.
                    With tmpDriverList.Item(tmpSelectIndex)
                        Me.TextBoxTpNo.Text = .TpNo
                        Me.TextBoxName.Text = .DriverName
                        Me.TextBoxNameSub.Text = .DriverSub
                        Me.TextBoxTeam.Text = .DriverTeam
                    End With

                End If
            End If

        End If

        Me.TextBoxClassName.Focus()
        Me.TextBoxTpNo.Focus()
    End Sub

    Private Sub TextBoxTpNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxTpNo.TextChanged
        '半角に
        Dim strTargetText As String = Me.TextBoxTpNo.Text
        ' For example, "ａｂ１" becomes "AB1". Setting Text raises this handler again, but the second
        ' pass finds nothing to convert and stops.
        Dim strConvText As String = StrConv(strTargetText, VbStrConv.Narrow Or VbStrConv.Uppercase)

        If Me.TextBoxTpNo.Text <> strConvText Then
            ' Setting Text puts the caret at the start; it goes back where it was.
            Dim caret As Integer = Me.TextBoxTpNo.SelectionStart
            Me.TextBoxTpNo.Text = strConvText
            Me.TextBoxTpNo.SelectionStart = caret
        End If
    End Sub

    Private Sub ToolStripMenuItemEditTpNum_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemEditTpNum.Click
        Dim tmpPreTPN As String
        ' The old number is kept because the change dialog may overwrite tmpDriverInfo.TpNo, and
        ' ChangeTPN needs both the old and the new number.
        tmpPreTPN = tmpDriverInfo.TpNo


        DialogEventDriverChangeTPN.tmpDriverInfo = tmpDriverInfo

        ' Any result other than OK leaves the database, the boxes and the driver list untouched.
        If DialogEventDriverChangeTPN.ShowDialog() <> Windows.Forms.DialogResult.OK Then
            Exit Sub
        End If

        ' After the database update, the boxes reload from the held driver and the event form
        ' rebuilds its driver list to show the new number.
        FormMain.mDecoder.mDB.ChangeTPN(tmpPreTPN, tmpDriverInfo.TpNo, tmpDriverInfo.EventID, tmpDriverInfo.ClassID)
        SetInfoToTextBox()
        FormEvent.UpdateDriverList()


    End Sub

End Class
