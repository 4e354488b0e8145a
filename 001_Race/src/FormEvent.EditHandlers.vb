' Handles the event form's buttons, combo boxes and tabs: creating, editing and deleting events,
' race classes and drivers, showing each round's driver list, opening the heat editor, and sending
' or deleting results through CLiveRace. Nearly every handler reads the shared FormMain.mEvent
' object and writes through the shared FormMain.con SQLite connection, and an EventID of 0 stops
' the event and class actions. Class combo items have text that starts with a numeric class ID
' followed by a colon, and each handler gets that ID back by splitting on the colon. After a
' database change the handler refreshes the matching grid or panel, or calls FindByID to rebuild
' the event's class list, so the screen and mEvent stay in step.
Imports System.Data.SQLite

Partial Public Class FormEvent
    Inherits System.Windows.Forms.Form

#Region "定数定義"
    ''' <summary>
    ''' Gives the round codes of CDecoder.RoundCdType local names, so SetOrderPoint and SetOrderType
    ''' can match an Integer round argument against them with Select Case; the numeric values are
    ''' whatever the decoder enum defines.
    ''' </summary>
    Private Enum CHeatType
        HeatTypeCP = CDecoder.RoundCdType.rcCP
        HeatTypeQF = CDecoder.RoundCdType.rcQF
        HeatTypeFinal = CDecoder.RoundCdType.rcFinal
    End Enum

#End Region

#Region "メンバー変数"

#End Region

#Region "プロパティー"

#End Region

#Region "メソッド"

    ''' <summary>オーダーポイント上位を格上位置へ並び替え</summary>
    ''' <param name="pTarget">格ラウンド(0:CP, 1:QF, 2:Final)</param>
    ''' <param name="pClassId">クラスID</param>
    ''' <param name="pERound">確定ラウンドNo</param>
    Public Sub SetOrderPoint(ByVal pTarget As Integer, _
                             ByVal pClassId As Integer, _
                             ByVal pERound As Integer, _
                             Optional ByVal pSrcOffset As Integer = 1)
        Dim cmd As SQLiteCommand
        Dim eid As Integer = FormMain.mEvent.EventID

        ' The source round is pTarget minus pSrcOffset, so with the default offset of 1 the
        ' ranking for a round is built from the round before it; for example pTarget 2 with offset
        ' 1 reads round 1. Old point results for that source round are deleted before they are
        ' summarised again.
        FormMain.mResult.PointDeleteResult(eid, pClassId, pTarget - pSrcOffset)
        ' Choose is 1-based, so the source index is shifted by one: source 0 picks CPRaceCount, 1
        ' picks QFRaceCount and 2 picks FinalRaceCount, passing the race count of that round. A
        ' source index outside 0 to 2 makes Choose return Nothing.
        FormMain.mResult.PointSummaryResult(eid, pClassId, pTarget - pSrcOffset, Choose(pTarget - pSrcOffset + 1, FormMain.mEvent.CPRaceCount, FormMain.mEvent.QFRaceCount, FormMain.mEvent.FinalRaceCount), pERound)
        ' The loop below reads mResult.DataTableResultTotalPoint after these three calls, so they
        ' have to run first and in this order.
        FormMain.mResult.SelectResultPoint(eid, pClassId, pTarget - pSrcOffset, pERound)

        Dim col As String = ""

        ' The target round decides which order column of m_entry receives the new ranking.
        Select Case pTarget
            Case CHeatType.HeatTypeCP
                col = "cp_order"
            Case CHeatType.HeatTypeQF
                col = "qf_order"
            Case CHeatType.HeatTypeFinal
                col = "final_order"
        End Select

        With FormMain.mResult.DataTableResultTotalPoint
            ' Order numbers come from row position alone: the row at index 0 gets 1 and the row at
            ' index 4 gets 5, so the ranking is the order the rows have in the table. Each row's
            ' id is the m_entry key that is updated, with one command per row.
            For index As Integer = 0 To .Rows.Count - 1
                cmd = FormMain.con.CreateCommand()
                cmd.CommandText = "update m_entry set " & _
                                  col & " = " & (index + 1).ToString() & " where id = " & .Rows(index)("id").ToString()
                cmd.ExecuteNonQuery()
                cmd.Dispose()
            Next
        End With


    End Sub
    ''' <summary>オーダー順位種別設定</summary>
    ''' <param name="pTarget">格ラウンド(0:CP, 1:QF, 2:Final)</param>
    ''' <param name="pOrderType">設定値</param>
    Private Sub SetOrderType(ByVal pTarget As Integer, _
                         ByVal pOrderType As CRaceClass.GridOrder)
        Dim cmd As SQLiteCommand
        Dim col As String = ""

        ' Chooses the grid-order column for the target round; the value written is the integer of
        ' the GridOrder enum.
        Select Case pTarget
            Case CHeatType.HeatTypeCP
                col = "cp_grid_order"
            Case CHeatType.HeatTypeQF
                col = "qf_grid_order"
            Case CHeatType.HeatTypeFinal
                col = "final_grid_order"
        End Select

        cmd = FormMain.con.CreateCommand()
        ' The where clause filters only on event_id, so every class row of the current event gets
        ' the same grid order for this round.
        cmd.CommandText = "update m_class set " & _
                          col & " = " & CInt(pOrderType).ToString() & " where event_id = " & FormMain.mEvent.EventID.ToString
        cmd.ExecuteNonQuery()
        cmd.Dispose()

    End Sub

#End Region

    Private Sub ButtonDriverImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonDriverImport.Click
        With FormMain.mEvent
            Dim d As CRaceDriver
            Dim arr() As String
            Dim evid As Integer
            Dim cls As Integer
            Dim fnm As String

            ' Nothing is imported without a selected driver class.
            If ComboBoxDriverClass.SelectedIndex = -1 Then Exit Sub
            ' The dialog is given the full combo text, leading ID included, as the class name.
            DialogDriverImp.TextBoxClassName.Text = ComboBoxDriverClass.SelectedItem.ToString
            If DialogDriverImp.ShowDialog() = Windows.Forms.DialogResult.OK Then

                ' The wait cursor stays on until the import and the list refresh have both
                ' finished.
                Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor

                evid = .EventID
                ' Combo items read as ID, colon, name, so the first piece is the class ID; CInt
                ' needs that piece to be numeric.
                arr = ComboBoxDriverClass.SelectedItem.ToString.Split(CChar(":"))
                cls = CInt(arr(0))
                fnm = DialogDriverImp.TextBoxFileName.Text

                d = New CRaceDriver()
                ' Imports the file named in the dialog into the selected class of the current
                ' event over the shared connection.
                d.DriverListImport(FormMain.con, evid, cls, fnm)

                ' The grid is rebound so the imported drivers show before the completion message
                ' appears.
                UpdateDriverList()

                Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default

                MsgBox("インポート完了")

            End If

        End With
    End Sub

    ''' <summary>クラス編集ボタン押下</summary>
    Private Sub ButtonClassEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonClassEdit.Click
        With FormMain.mEvent
            ' The index is kept so the same combo position can be selected again after the combo
            ' is rebuilt.
            Dim idx As Integer = ComboBoxClass.SelectedIndex
            Dim arr() As String
            Dim cid As Integer
            Dim cls As CRaceClass

            If idx = -1 Then Exit Sub

            ' コンボボックスの選択位置から現クラスを逆引き
            arr = ComboBoxClass.SelectedItem.ToString.Split(CChar(":"))
            cid = CInt(arr(0))
            ' cls is the object held in the event's ClassList, so the dialog and the Update call
            ' below work on that list entry itself.
            cls = .ClassList.Find(Function(s) s.ID = cid)

            ' クラス情報入力画面に情報を渡す
            DialogEventClass.InitInfo(cls)

            ' クラス情報入力画面表示
            If DialogEventClass.ShowDialog() = Windows.Forms.DialogResult.OK Then

                ' 編集内容をDB更新
                cls.Update(FormMain.con)

                ' クラスリストを再作成
                .FindByID(.EventID)
            End If

            ' 情報表示更新
            UpdateClassInfo()
            ' The combo is rebuilt whether the dialog was accepted or cancelled, and idx is then
            ' applied so the position chosen before stays selected.
            UpdateClassComboBox()

            ' 選択クラス復元
            ComboBoxClass.SelectedIndex = idx
        End With
    End Sub
    ''' <summary>クラス削除ボタン押下</summary>
    Private Sub ButtonClassDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonClassDelete.Click
        With FormMain.mEvent
            ' The index is kept so the selection can be moved relative to it after the rebuild.
            Dim idx As Integer = ComboBoxClass.SelectedIndex
            Dim arr() As String
            Dim cid As Integer
            Dim cls As CRaceClass

            If idx = -1 Then Exit Sub

            ' コンボボックスの選択位置から現クラスを逆引き
            arr = ComboBoxClass.SelectedItem.ToString.Split(CChar(":"))
            cid = CInt(arr(0))
            cls = .ClassList.Find(Function(s) s.ID = cid)

            ' クラス情報入力画面に情報を渡す
            DialogEventClass.InitInfo(cls)

            ' 削除確認
            If MessageBox.Show(cls.ClassName & "を削除しますか？", "", MessageBoxButtons.OKCancel) = Windows.Forms.DialogResult.OK Then

                ' The class is removed from the database and then from the in-memory ClassList.
                cls.Delete(FormMain.con)
                .ClassList.Remove(cls)

                ' 情報表示更新
                UpdateClassInfo()
                ' After a delete the selection moves up one position; deleting the first item
                ' gives idx - 1 = -1, which leaves no class selected.
                UpdateClassComboBox()

                ' 選択クラス復元
                ComboBoxClass.SelectedIndex = idx - 1

            Else
                ' 情報表示更新
                UpdateClassInfo()
                ' On cancel no data changes, but the display is still refreshed and the original
                ' position selected again.
                UpdateClassComboBox()

                ' 選択クラス復元
                ComboBoxClass.SelectedIndex = idx

            End If

        End With
    End Sub

    ''' <summary>選択クラス変化</summary>
    Private Sub ComboBoxClass_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxClass.SelectedIndexChanged
        ' Changing the class selection only refreshes the settings panel and writes nothing.
        UpdateClassInfo()
    End Sub
    ''' <summary>クラス情報表示更新</summary>
    Private Sub UpdateClassInfo()
        ' With no class selected the panel keeps whatever it last showed.
        If ComboBoxClass.SelectedIndex = -1 Then Exit Sub
        With FormMain.mEvent
            Dim v As String = ComboBoxClass.SelectedItem.ToString
            Dim arr() As String = v.Split(CChar(":"))
            Dim cid As Integer = CInt(arr(0))
            Dim c As New CRaceClass

            ' Scans the whole ClassList for the entry whose ID equals the selected ID; if none
            ' matches, no setting control is changed.
            For index As Integer = 0 To .ClassList.Count - 1
                With .ClassList.Item(index)
                    If .ID = cid Then
                        ' Race modes start at 1 while combo indexes start at 0, so mode 1 shows as
                        ' index 0 and mode 3 as index 2.
                        ComboBoxCPRaceMode.SelectedIndex = CInt(.CPRaceMode) - 1
                        TextBoxCpRaceTime.Text = .CPRaceTime.ToString
                        ' Race types map to fixed combo positions, BestLap 0, CBest3Lap 1 and
                        ' LapAndTime 2; any other value leaves the combo as it was.
                        Select Case .CPRaceType
                            Case CRaceClass.RaceType.BestLap
                                ComboBoxCPRaceType.SelectedIndex = 0
                            Case CRaceClass.RaceType.CBest3Lap
                                ComboBoxCPRaceType.SelectedIndex = 1
                            Case CRaceClass.RaceType.LapAndTime
                                ComboBoxCPRaceType.SelectedIndex = 2
                        End Select
                        ' Start types are used as combo indexes directly, with no offset.
                        ComboBoxCPStart.SelectedIndex = .CPStartType
                        TextBoxCPDrivers.Text = .CPHeatMaxSize.ToString
                        ' The QF grid order is shown in the CP-to-QF combo; Untouched sits at
                        ' index 2, and any value not listed clears the selection with -1.
                        Select Case .QFGridOrder
                            Case CRaceClass.GridOrder.BestLap
                                ComboBoxCp2QFGridOrder.SelectedIndex = 0
                            Case CRaceClass.GridOrder.CBest3Lap
                                ComboBoxCp2QFGridOrder.SelectedIndex = 1
                            Case CRaceClass.GridOrder.Untouched
                                ComboBoxCp2QFGridOrder.SelectedIndex = 2
                            Case Else
                                ComboBoxCp2QFGridOrder.SelectedIndex = -1
                        End Select

                        ComboBoxQFRaceMode.SelectedIndex = CInt(.QFRaceMode) - 1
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

                        ' The final grid-order list differs from the QF one: LapAndTime is index
                        ' 2, Point is index 3, and there is no Untouched entry.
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

                        ComboBoxFinalRaceMode.SelectedIndex = CInt(.FinalRaceMode) - 1
                        ' The final round has two time and two size settings, an A variant and a
                        ' plain one, each shown in its own text box.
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
                    End If
                End With
            Next
            ' The no-CP notice is shown when the event's CP race count is zero or less; this count
            ' belongs to the event, not to the selected class.
            If .CPRaceCount > 0 Then
                TextBoxNoCP.Visible = False
            Else
                TextBoxNoCP.Visible = True
            End If

            If .QFRaceCount > 0 Then
                TextBoxNoQF.Visible = False
            Else
                TextBoxNoQF.Visible = True
            End If
        End With
    End Sub

    ''' <summary>クラス追加ボタン押下</summary>
    Private Sub ButtonClassAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonClassAdd.Click
        ' An EventID of 0 stops the add, as in the event edit and delete handlers.
        If FormMain.mEvent.EventID = 0 Then Exit Sub

        With FormMain.mEvent
            ' The count taken before the add equals the index the new class will take, so idx
            ' addresses it for setup now and for removal on cancel.
            Dim idx As Integer = .ClassList.Count
            Dim c As CRaceClass

            ' 新規クラスオブジェクト生成
            c = New CRaceClass()
            c.EventId = .EventID

            ' クラスリストに仮追加
            .ClassList.Add(c)

            ' 追加クラス設定
            With .ClassList(idx)
                ' The new ID is one above the event's largest class ID, for example 3 becomes 4,
                ' and that number is appended to the default class name.
                .ID = FormMain.mEvent.GetMaxClassID + 1
                .ClassName = .ClassName & " " + .ID.ToString
            End With

            ' クラス情報入力画面に初期値を渡す
            DialogEventClass.InitInfo(c)

            ' クラス情報入力画面表示
            If DialogEventClass.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' 編集内容を新規レコードとしてDB追加
                c.Write(FormMain.con)

                ' 情報表示更新
                UpdateClassComboBox()
                ' The last combo item is selected after the rebuild.
                ComboBoxClass.SelectedIndex = ComboBoxClass.Items.Count - 1

                ' クラスリストを再作成
                .FindByID(.EventID)

            Else
                ' クラスリストから仮追加を削除
                .ClassList.RemoveAt(idx)

            End If
        End With

    End Sub

#Region "ドライバーリスト操作"

    ''' <summary>選択クラス変化</summary>
    Private Sub ComboBoxDriverClass_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxDriverClass.SelectedIndexChanged
        UpdateDriverList()
    End Sub
    ''' <summary>ドライバーリスト更新</summary>
    Public Sub UpdateDriverList()
        With ComboBoxDriverClass
            ' Called by the import, edit, add and delete handlers and by the tab change; it
            ' returns at once when no class is selected.
            If .SelectedIndex = -1 Then Exit Sub
            With FormMain.mEvent
                ' ドライバーリスト更新
                Dim arr() As String = ComboBoxDriverClass.SelectedItem.ToString.Split(CChar(":"))
                Dim cid As Integer = CInt(arr(0))
                ' Asks mEvent to refresh DataTableDriverList for this event and class before the
                ' grid is rebound to it.
                .UpdateDriverList(.EventID, cid)

                ' ドライバーリスト表示設定
                With DataGridViewDriver
                    ' Column names have to match the table's fields; the per-round order, heat and
                    ' car number columns and the mail address are hidden, leaving the entry
                    ' details.
                    .DataSource = FormMain.mEvent.DataTableDriverList
                    .Columns("id").Width = 50
                    .Columns("event_id").Visible = False
                    .Columns("class_id").Visible = False
                    .Columns("tp_no").Width = 70
                    .Columns("driver_name").Width = 200
                    .Columns("driver_memo").Width = 200
                    .Columns("driver_team").Width = 200
                    .Columns("mail_add").Visible = False
                    .Columns("cp_order").Visible = False
                    .Columns("cp_heat").Visible = False
                    .Columns("cp_car_no").Visible = False
                    .Columns("qf_order").Visible = False
                    .Columns("qf_heat").Visible = False
                    .Columns("qf_car_no").Visible = False
                    .Columns("final_order").Visible = False
                    .Columns("final_heat").Visible = False
                    .Columns("final_car_no").Visible = False
                End With
                LabelDriverNum.Text = .DataTableDriverList.Rows.Count.ToString & " Drivers"
            End With
        End With
    End Sub


#End Region

#Region "CPリスト操作"

    ''' <summary>選択クラス変化</summary>
    Private Sub ComboBoxCPClass_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxCPClass.SelectedIndexChanged
        UpdateCPDriverList()
    End Sub
    ''' <summary>ドライバーリスト更新</summary>
    Private Sub UpdateCPDriverList()
        With ComboBoxCPClass
            ' With no class selected the CP grid keeps its previous contents.
            If .SelectedIndex = -1 Then Exit Sub
            With FormMain.mEvent
                ' ドライバーリスト更新
                Dim arr() As String = ComboBoxCPClass.SelectedItem.ToString.Split(CChar(":"))
                Dim cid As Integer = CInt(arr(0))
                ' The CP list is reloaded for the current event and the chosen class before
                ' binding.
                .UpdateCPDriverList(.EventID, cid)

                ' ドライバーリスト表示設定
                With DataGridViewCPDriver
                    .DataSource = FormMain.mEvent.DataTableCPDriverList
                    .Columns("id").Visible = False
                    .Columns("event_id").Visible = False
                    .Columns("class_id").Visible = False
                    .Columns("cp_heat").Width = 70
                    .Columns("cp_car_no").Width = 70
                    .Columns("tp_no").Width = 70
                    .Columns("driver_name").Width = 200
                    .Columns("driver_memo").Width = 200
                    .Columns("driver_team").Width = 200

                    ' Sorting is switched off for every column so the rows stay in the order the
                    ' table supplies.
                    For Each c As DataGridViewColumn In .Columns
                        c.SortMode = DataGridViewColumnSortMode.NotSortable
                    Next
                End With
                ' The empty-round notice depends on the event's CP race count, not on how many
                ' rows were loaded.
                If .CPRaceCount > 0 Then
                    TextBoxNoCPDriver.Visible = False
                Else
                    TextBoxNoCPDriver.Visible = True
                End If
            End With
        End With
    End Sub


#End Region

#Region "QFリスト操作"

    ''' <summary>選択クラス変化</summary>
    Private Sub ComboBoxQFClass_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxQFClass.SelectedIndexChanged
        UpdateQFDriverList()
    End Sub
    ''' <summary>ドライバーリスト更新</summary>
    Private Sub UpdateQFDriverList()
        With ComboBoxQFClass
            If .SelectedIndex = -1 Then Exit Sub
            With FormMain.mEvent
                ' ドライバーリスト更新
                Dim arr() As String = ComboBoxQFClass.SelectedItem.ToString.Split(CChar(":"))
                Dim cid As Integer = CInt(arr(0))
                ' The QF list is reloaded for the current event and the chosen class before
                ' binding.
                .UpdateQFDriverList(.EventID, cid)

                ' ドライバーリスト表示設定
                With DataGridViewQFDriver
                    .DataSource = FormMain.mEvent.DataTableQFDriverList
                    .Columns("id").Visible = False
                    .Columns("event_id").Visible = False
                    .Columns("class_id").Visible = False
                    .Columns("qf_heat").Width = 70
                    .Columns("qf_car_no").Width = 70
                    .Columns("tp_no").Width = 70
                    .Columns("driver_name").Width = 200
                    .Columns("driver_memo").Width = 200
                    .Columns("driver_team").Width = 200

                    For Each c As DataGridViewColumn In .Columns
                        c.SortMode = DataGridViewColumnSortMode.NotSortable
                    Next
                End With
                ' As with CP, the QF notice follows the event's QF race count rather than the row
                ' count.
                If .QFRaceCount > 0 Then
                    TextBoxNoQFDriver.Visible = False
                Else
                    TextBoxNoQFDriver.Visible = True
                End If
            End With
        End With
    End Sub


#End Region

#Region "FINALリスト操作"

    ''' <summary>選択クラス変化</summary>
    Private Sub ComboBoxFinalClass_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxFinalClass.SelectedIndexChanged
        UpdateFinalDriverList()
    End Sub
    ''' <summary>ドライバーリスト更新</summary>
    Private Sub UpdateFinalDriverList()
        With ComboBoxFinalClass
            If .SelectedIndex = -1 Then Exit Sub
            With FormMain.mEvent
                ' ドライバーリスト更新
                Dim arr() As String = ComboBoxFinalClass.SelectedItem.ToString.Split(CChar(":"))
                Dim cid As Integer = CInt(arr(0))
                ' The final list is reloaded for the current event and the chosen class before
                ' binding.
                .UpdateFinalDriverList(.EventID, cid)

                ' ドライバーリスト表示設定
                With DataGridViewFinalDriver
                    .DataSource = FormMain.mEvent.DataTableFinalDriverList
                    .Columns("id").Visible = False
                    .Columns("event_id").Visible = False
                    .Columns("class_id").Visible = False
                    .Columns("final_heat").Width = 70
                    .Columns("final_car_no").Width = 70
                    .Columns("tp_no").Width = 70
                    .Columns("driver_name").Width = 200
                    .Columns("driver_memo").Width = 200
                    .Columns("driver_team").Width = 200

                    ' Sorting is locked here too; unlike CP and QF, the final list has no
                    ' empty-round notice.
                    For Each c As DataGridViewColumn In .Columns
                        c.SortMode = DataGridViewColumnSortMode.NotSortable
                    Next
                End With
            End With
        End With
    End Sub


#End Region

    ''' <summary>ドライバーリスト編集ボタン押下</summary>
    Private Sub ButtonDriverEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DataGridViewDriver.CellDoubleClick, ButtonDriverEdit.Click
        ' Handles both the edit button and a double-click on a grid cell, so the same checks apply
        ' to both.
        With ComboBoxDriverClass
            If .SelectedIndex = -1 Then Exit Sub

            ' Without a selected row there is no driver id to load.
            If DataGridViewDriver.SelectedRows.Count = 0 Then Exit Sub

            With DataGridViewDriver
                Dim d As New CRaceDriver
                ' The id column of the first selected row is what Load uses to read the driver
                ' record.
                Dim eid As Integer = .SelectedRows(0).Cells("id").Value

                d.Load(FormMain.con, eid)
                ' NewFlg False puts the dialog in edit mode; the add handler sets it True.
                DialogEventDriver.NewFlg = False
                DialogEventDriver.InitInfo(d)                  ' 内容
                DialogEventDriver.TextBoxClassName.Text = ComboBoxDriverClass.SelectedItem

                If DialogEventDriver.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    ' Update rewrites the existing record, whereas the add handler calls Write for
                    ' a new one.
                    d.Update(FormMain.con)
                    ' リスト再表示
                    UpdateDriverList()
                End If
            End With
        End With
    End Sub
    ''' <summary>ドライバーリスト追加ボタン押下</summary>
    Private Sub ButtonDriverAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonDriverAdd.Click
        With ComboBoxDriverClass
            If .SelectedIndex = -1 Then Exit Sub

            Dim d As New CRaceDriver
            Dim arr() As String = .SelectedItem.ToString.Split(CChar(":"))

            ' A new driver starts with the current event, the class ID parsed from the combo and
            ' empty text fields.
            d.EventID = FormMain.mEvent.EventID
            d.ClassID = CInt(arr(0))
            d.TpNo = ""
            d.DriverName = ""
            d.DriverSub = ""
            d.DriverTeam = ""
            DialogEventDriver.NewFlg = True
            DialogEventDriver.InitInfo(d)                  ' 内容
            DialogEventDriver.TextBoxClassName.Text = .SelectedItem

            If DialogEventDriver.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' The record is written only on OK; on cancel the new object is simply dropped.
                d.Write(FormMain.con)
                UpdateDriverList()
            End If

        End With
    End Sub
    ''' <summary>ドライバーリスト削除ボタン押下</summary>
    Private Sub ButtonDriverDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonDriverDelete.Click
        With ComboBoxDriverClass
            If .SelectedIndex = -1 Then Exit Sub

            If DataGridViewDriver.SelectedRows.Count = 0 Then Exit Sub

            With DataGridViewDriver
                Dim d As New CRaceDriver
                ' The driver is loaded first so the confirmation can show its name.
                Dim eid As Integer = .SelectedRows(0).Cells("id").Value

                ' 表示内容表示
                d.Load(FormMain.con, eid)

                ' 削除確認
                If MessageBox.Show(d.DriverName & "を削除しますか？", "", MessageBoxButtons.OKCancel) = Windows.Forms.DialogResult.OK Then
                    ' 編集内容をDB更新
                    d.Delete(FormMain.con)

                    ' The grid is rebound only after a confirmed delete.
                    UpdateDriverList()

                End If

            End With
        End With
    End Sub

    ''' <summary>イベント編集ボタン押下</summary>
    Private Sub ButtonEventEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonEventEdit.Click
        ' An EventID of 0 blocks editing.
        If FormMain.mEvent.EventID = 0 Then Exit Sub

        With FormMain.mEvent
            ' イベント情報入力画面に情報を渡す
            DialogEvent.InitInfo(FormMain.mEvent)

            ' イベント情報入力画面表示
            If DialogEvent.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' 更新内容表示
                UpdateEventDisp()
                ' The display is refreshed before the record is saved; both work on the same
                ' mEvent object.
                FormMain.mEvent.Update()
            End If
        End With
    End Sub
    ''' <summary>イベント追加ボタン押下</summary>
    Private Sub ButtonEventAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonEventAdd.Click
        ' The new event is built on its own object, so cancelling leaves the current
        ' FormMain.mEvent untouched.
        Dim ev As New CEvent(FormMain.con)

        ev.EventName = "Event Name"
        ' A fresh ID is taken from GetNewEventId before the dialog opens.
        ev.EventID = ev.GetNewEventId
        DialogEvent.InitInfo(ev)

        ' イベント情報入力画面表示
        If DialogEvent.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' Only on OK does the new event replace the shared mEvent, and it is written after the
            ' display has been refreshed.
            FormMain.mEvent = ev

            ' 更新内容表示
            UpdateEventDisp()
            FormMain.mEvent.Write()
        End If

    End Sub
    ''' <summary>イベント削除ボタン押下</summary>
    Private Sub ButtonEventDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonEventDelete.Click
        ' An EventID of 0 blocks the delete.
        If FormMain.mEvent.EventID = 0 Then Exit Sub

        ' 削除確認
        If MessageBox.Show("イベントを削除しますか？", "", MessageBoxButtons.OKCancel) = Windows.Forms.DialogResult.OK Then
            ' 内容削除
            FormMain.mEvent.Delete()
        End If
        ' The display is refreshed whether or not the delete was confirmed.
        UpdateEventDisp()

        '更新内容表示
        TextBoxFirstDay.Text = ""
        ' After the refresh the first-day box is emptied and the final race count combo is set to
        ' its first choice.
        ComboBoxFinalRaceCount.SelectedIndex = 0
    End Sub

    Private Sub FormEvent_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Puts the cursor in the event name box when the form first appears.
        TextBoxEventName.Focus()
    End Sub

    ''' <summary>タブ選択変更</summary>
    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        ' ドライバーリスト更新
        Select Case TabControl1.SelectedIndex
            ' Only the entry and round tabs reload data when selected; the event and class tabs
            ' keep their controls as they are.
            Case 0  ' イベント設定

            Case 1  ' クラス設定

            Case 2  ' エントリー一覧

                Call UpdateDriverList()

            Case 3  ' CPラウンド

                Call UpdateCPDriverList()

            Case 4  ' QFラウンド

                Call UpdateQFDriverList()

            Case 5  ' FINAラウンド

                Call UpdateFinalDriverList()

        End Select
    End Sub

#Region "ヒート編集"

    Private Sub ButtonHeatEditFinal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonHeatEditFinal.Click
        With FormMain.mEvent
            ' The heat editor gets the event, class and round through properties before
            ' ShowDialog; with no class selected the class ID passed is -1.
            FormHeatEdit.EventID = .EventID
            FormHeatEdit.ClassID = GetSelectedClassID(ComboBoxFinalClass)
            FormHeatEdit.RoundType = CDecoder.RoundCdType.rcFinal
        End With

        ' Only an accepted edit reloads the final list and rebuilds the event's class list.
        If FormHeatEdit.ShowDialog() = Windows.Forms.DialogResult.OK Then
            UpdateFinalDriverList()

            ' クラスリストを再作成
            With FormMain.mEvent
                .FindByID(.EventID)
            End With

        End If
    End Sub

    Private Sub ButtonHeatEditQF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonHeatEditQF.Click
        With FormMain.mEvent
            ' Same flow as the final heat edit, for the QF round and its class combo.
            FormHeatEdit.EventID = .EventID
            FormHeatEdit.ClassID = GetSelectedClassID(ComboBoxQFClass)
            FormHeatEdit.RoundType = CDecoder.RoundCdType.rcQF
        End With

        If FormHeatEdit.ShowDialog() = Windows.Forms.DialogResult.OK Then
            UpdateQFDriverList()

            ' クラスリストを再作成
            With FormMain.mEvent
                .FindByID(.EventID)
            End With

        End If
    End Sub

    Private Sub ButtonHeatEditCP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonHeatEditCP.Click
        With FormMain.mEvent
            ' Same flow as the final heat edit, for the CP round and its class combo.
            FormHeatEdit.EventID = .EventID
            FormHeatEdit.ClassID = GetSelectedClassID(ComboBoxCPClass)
            FormHeatEdit.RoundType = CDecoder.RoundCdType.rcCP
        End With

        If FormHeatEdit.ShowDialog() = Windows.Forms.DialogResult.OK Then
            UpdateCPDriverList()

            ' クラスリストを再作成
            With FormMain.mEvent
                .FindByID(.EventID)
            End With

        End If
    End Sub

    Private Function GetSelectedClassID(pClassCombo As ComboBox) As Integer
        With pClassCombo
            ' -1 means no class is selected; otherwise the number before the first colon is
            ' returned, so an item starting "3:" gives 3.
            If .SelectedIndex = -1 Then Return -1

            Dim v As String = .SelectedItem.ToString
            Dim arr() As String = v.Split(CChar(":"))
            Return CInt(arr(0))
        End With
    End Function

#End Region

#Region "Web User Interface"

    Private Sub ButtonResultSend_Click(sender As System.Object, e As System.EventArgs) Handles ButtonResultSend.Click
        Dim liv As New CLiveRace

        ' リザルト送信
        liv.ClearResult(FormMain.mEvent.EventID.ToString("0000"))
        ' Event IDs are sent as four-digit zero-padded text, so event 7 becomes "0007"; the stored
        ' result is cleared before the new one is sent.
        liv.SendRaceResult(FormMain.mEvent.EventID.ToString("0000"))

    End Sub

    Private Sub ButtonResultDelete_Click(sender As System.Object, e As System.EventArgs) Handles ButtonResultDelete.Click
        Dim liv As New CLiveRace

        ' リザルト削除
        liv.DeleteResult(FormMain.mEvent.EventID.ToString("0000"))

    End Sub

#End Region

End Class
