' Prints the qualifying (QF) and final heat line-ups as two-column driver lists, and runs the CP,
' QF and final grouping buttons. Each print button resets the form-level DriverList* fields and
' calls Print(), which raises PrintPage once per page. When both columns on a page are full, the
' page saves the class, heat and car indexes it reached in those fields and sets HasMorePages, so
' the next PrintPage call resumes there. The grouping buttons ask for confirmation, may set the
' grid order through DialogGroupingOrder, call the grouping routine and then the matching
' driver-list update, and reload the event. GroupingFinal puts all its m_class and m_entry updates
' between TrStart and TrCommit, working out each class's heat count and writing heat names and car
' numbers in final_order.
Imports System.Drawing.Printing
Imports System.Data.SQLite

Partial Public Class FormEvent
    Inherits System.Windows.Forms.Form


    Private Sub ButtonQFPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonQFPrint.Click

        ' Cancelling the copies dialog returns before any paging state is touched or the wait
        ' cursor is set.
        If DialogCopies.ShowDialog = Windows.Forms.DialogResult.Cancel Then
            Return
        End If
        Cursor.Current = Cursors.WaitCursor

        ' These fields keep their values between PrintPage calls and mark where the next page
        ' resumes, so they must be reset before Print(); otherwise a new print would start where
        ' the previous one stopped. DriverListRaceNum starts at 1 so the first heat prints as Race
        ' 1.
        DriverListLineNo = 0
        DriverListColNo = 0
        DriverListI = 0
        DriverListJ = 0
        DriverListK = 0
        DriverListRaceNum = 1

        With Me.PrintDocumentQFGrouping
            .DocumentName = "Driver List QF"
            .PrinterSettings.Copies = DialogCopies.GetCopies
            .PrinterSettings.PrinterName = DialogCopies.GetPrinterName
            ' Print() runs every page before it returns, so the completion message below comes
            ' after the last page.
            .Print()
        End With

        Cursor.Current = Cursors.Default
        MsgBox("印刷完了")

    End Sub

    ''' <summary>
    ''' Draws one page. Classes, heats and entries are queried again on every call and the loops
    ''' start from the saved DriverListI/J/K, so pages line up only if the queries return the same
    ''' rows in the same order each time.
    ''' </summary>
    Private Sub PrintDocumentQFGrouping_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocumentQFGrouping.PrintPage

        Dim nowX As Single = e.MarginBounds.Left
        Dim nowY As Single = e.MarginBounds.Top
        Dim PageRightPos As Single = e.MarginBounds.Right
        Dim PageBottomPos As Single = e.MarginBounds.Bottom
        Dim PageWidth As Single = PageRightPos - nowX
        Dim PageHeight As Single = PageBottomPos - nowY

        Dim FontTitle As New System.Drawing.Font("Arial", 18)
        Dim FontHead As New System.Drawing.Font("Arial", 10)
        Dim FontSubHead As New System.Drawing.Font("Arial", 12)
        Dim FontRow As New System.Drawing.Font("Arial", 10)
        Dim FontMatrix As New System.Drawing.Font("Courier New", 7)

        ' Primary Head name
        Dim nowYInt As Integer = nowY
        ' Header layout: the event name, then the title one header-font height lower; the rule
        ' drawn below sits 3 units under the title.
        e.Graphics.DrawString(FormMain.mEvent.EventName, FontHead, System.Drawing.Brushes.Black, nowX, nowYInt)

        ' Title
        e.Graphics.DrawString("Qualify Heat Arrangements", FontTitle, System.Drawing.Brushes.Black, nowX, nowYInt + FontHead.Height)

        ' Table Head
        Dim PageLineSpaceY As Integer = (nowYInt + FontHead.Height + FontTitle.Height + 3)

        e.Graphics.DrawLine(Pens.Black, nowX, PageLineSpaceY, PageRightPos, PageLineSpaceY)

        ' Footer 
        e.Graphics.DrawLine(Pens.Black, nowX, PageBottomPos - FontRow.Height, PageRightPos, PageBottomPos - FontRow.Height)
        ' The footer rule sits one row height above the bottom margin, while the footer text
        ' starts at the margin itself, so the text lies below MarginBounds; the timestamp starts
        ' 500 units right of the left margin.
        e.Graphics.DrawString("Printed by " & FormMain.Text, FontRow, System.Drawing.Brushes.Black, nowX, PageBottomPos)
        e.Graphics.DrawString(Now.ToString, FontRow, System.Drawing.Brushes.Black, nowX + 500, PageBottomPos)

        Dim PageNextStartY As Integer

        ' Rows start 20 units below the header rule; a row's y is PageNextStartY +
        ' DriverListLineNo * FontRow.Height.
        PageNextStartY = PageLineSpaceY + 20

        Dim PageNextStartX As Integer = nowX

        ' LineHeight is a line count, not a height: in each of the ColCount columns, ColSpaceX
        ' wide, headings may use line slots 0 to 53 and car rows slots 0 to 54.
        Dim ColSpaceX As Integer = 350
        Dim LineHeight As Integer = 54
        Dim ColCount As Integer = 2

        ' create process 
        Dim DriverListSQL As String = ""
        Dim tableDriverListGroupMaster As New DataTable
        Dim tableDriverListCarMaster As New DataTable
        Dim DriverListAdapter As SQLiteDataAdapter

        ' Step
        Dim SQLClass As String = "select * from m_class where event_id = @event_id order by id"
        Dim tableClass As New DataTable
        Dim CommandClass As New SQLiteDataAdapter(SQLClass, FormMain.con)
        CommandClass.SelectCommand.Parameters.AddWithValue("@event_id", FormMain.mEvent.EventID)
        Dim i As Integer

        tableClass.Clear()
        CommandClass.Fill(tableClass)
        CommandClass.Dispose()

        ' Starts from the class saved at the last page break, or 0 on the first page.
        For i = DriverListI To tableClass.Rows.Count - 1

            ' Step
            Dim SQLGroup As String = "select qf_heat from m_entry where event_id = @event_id and class_id = @class_id group by qf_heat order by cast(substr(qf_heat, 5) as int)"
            ' Heats are sorted by the integer formed from the fifth character of qf_heat onward
            ' (SQLite substr is 1-based), so tails "2" and "10" sort 2 before 10 rather than in
            ' text order.
            Dim CommandGroup As New SQLiteDataAdapter(SQLGroup, FormMain.con)
            CommandGroup.SelectCommand.Parameters.AddWithValue("@event_id", FormMain.mEvent.EventID)
            CommandGroup.SelectCommand.Parameters.AddWithValue("@class_id", tableClass.Rows(i)("id").ToString)
            Dim j As Integer

            ' Fill adds to rows already in a table, so the table is cleared first to hold only
            ' this class's heats.
            tableDriverListGroupMaster.Clear()
            CommandGroup.Fill(tableDriverListGroupMaster)
            CommandGroup.Dispose()

            ' DriverListJ is non-zero only for the class a page broke in; it is set back to 0
            ' after that class, so later classes start at their first heat.
            For j = DriverListJ To tableDriverListGroupMaster.Rows.Count - 1

                With e.Graphics
                    ' A heading is never placed on slot 54, so at least one car row can follow it
                    ' in the same column. Moving past the second column ends the page; DriverListK
                    ' needs no saving here because it is 0 between heats.
                    If DriverListLineNo > LineHeight - 1 Then
                        DriverListLineNo = 0
                        DriverListColNo = DriverListColNo + 1
                        If DriverListColNo > ColCount - 1 Then
                            DriverListColNo = 0
                            DriverListI = i
                            DriverListJ = j
                            e.HasMorePages = True
                            Exit Sub
                        End If
                    End If

                    ' The heading uses the 12-point font and is lifted 8 units above its row
                    ' position. The race number counts heats across all classes in print order.
                    .DrawString("Race " & DriverListRaceNum.ToString & "   " & tableClass.Rows(i)("class_name").ToString & "   " & tableDriverListGroupMaster.Rows(j)("qf_heat").ToString, FontSubHead, System.Drawing.Brushes.Black, PageNextStartX + DriverListColNo * ColSpaceX, PageNextStartY + DriverListLineNo * FontRow.Height - 8)
                    DriverListLineNo = DriverListLineNo + 1
                    DriverListRaceNum = DriverListRaceNum + 1
                End With

                ' Step
                Dim SQLCar As String = "select * from m_entry where event_id = @event_id and class_id = @class_id and qf_heat = @qf_heat order by qf_car_no"
                ' Entries of this heat in car-number order; each becomes one row.
                Dim CommandCar As New SQLiteDataAdapter(SQLCar, FormMain.con)
                CommandCar.SelectCommand.Parameters.AddWithValue("@event_id", FormMain.mEvent.EventID)
                CommandCar.SelectCommand.Parameters.AddWithValue("@class_id", tableClass.Rows(i)("id").ToString)
                CommandCar.SelectCommand.Parameters.AddWithValue("@qf_heat", tableDriverListGroupMaster.Rows(j)("qf_heat").ToString)
                Dim k As Integer

                tableDriverListCarMaster.Clear()
                CommandCar.Fill(tableDriverListCarMaster)
                CommandCar.Dispose()

                ' Resumes at the saved car for a heat split across pages, otherwise starts at 0.
                For k = DriverListK To tableDriverListCarMaster.Rows.Count - 1

                    With e.Graphics
                        ' A car row may use slot 54, one more than a heading. When the column
                        ' fills inside a heat, the remaining cars continue at the top of the next
                        ' column without a repeated heading.
                        If DriverListLineNo > LineHeight Then
                            DriverListLineNo = 0
                            DriverListColNo = DriverListColNo + 1
                            If DriverListColNo > ColCount - 1 Then
                                DriverListColNo = 0
                                DriverListI = i
                                DriverListJ = j
                                DriverListK = k
                                ' On resume the j loop draws this heat's heading again and
                                ' increments the race number again, so the number is stepped back
                                ' first. Example: the heading printed Race 7 and left the counter
                                ' at 8; it drops to 7, the next page repeats Race 7, and the
                                ' counter returns to 8.
                                DriverListRaceNum = DriverListRaceNum - 1
                                e.HasMorePages = True
                                Exit Sub
                            End If
                        End If

                        ' ゲート、ナンバーの表示
                        .DrawString(tableDriverListCarMaster.Rows(k)("qf_car_no").ToString, FontRow, System.Drawing.Brushes.Black, PageNextStartX + 20 + DriverListColNo * ColSpaceX, PageNextStartY + DriverListLineNo * FontRow.Height)

                        ' ドライバー名の表示
                        .DrawString(tableDriverListCarMaster.Rows(k)("driver_name").ToString, FontRow, System.Drawing.Brushes.Black, PageNextStartX + 40 + DriverListColNo * ColSpaceX, PageNextStartY + DriverListLineNo * FontRow.Height)

                        ' TPNOの表示
                        .DrawString(tableDriverListCarMaster.Rows(k)("tp_no").ToString, FontRow, System.Drawing.Brushes.Black, PageNextStartX + 210 + DriverListColNo * ColSpaceX, PageNextStartY + DriverListLineNo * FontRow.Height)

                        ' Each row holds the car number, driver name and tp_no at 20, 40 and 210
                        ' units into its column.
                        DriverListLineNo = DriverListLineNo + 1

                    End With

                Next
                ' Later heats start at their first car, and the extra line leaves a blank row
                ' between heats.
                DriverListK = 0
                DriverListLineNo = DriverListLineNo + 1
            Next
            ' When every class has been drawn, the method returns with HasMorePages left False,
            ' which ends the print job.
            DriverListJ = 0
        Next

    End Sub

    ''' <summary>
    ''' Same flow as the QF print button, using the final heat document and the same shared resume
    ''' fields.
    ''' </summary>
    Private Sub ButtonRACPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonRACPrint.Click

        If DialogCopies.ShowDialog = Windows.Forms.DialogResult.Cancel Then
            Return
        End If
        Cursor.Current = Cursors.WaitCursor

        DriverListLineNo = 0
        DriverListColNo = 0
        DriverListI = 0
        DriverListJ = 0
        DriverListK = 0
        DriverListRaceNum = 1

        With Me.PrintDocumentFinalGrouping
            .DocumentName = "Driver List Final"
            .PrinterSettings.Copies = DialogCopies.GetCopies
            .PrinterSettings.PrinterName = DialogCopies.GetPrinterName
            .Print()
        End With

        Cursor.Current = Cursors.Default
        MsgBox("印刷完了")

    End Sub

    ''' <summary>
    ''' Same layout, paging rules and resume fields as the QF page, for final heats; the heading
    ''' shows only the class and heat name.
    ''' </summary>
    Private Sub PrintDocumentFinalGrouping_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocumentFinalGrouping.PrintPage

        Dim nowX As Single = e.MarginBounds.Left
        Dim nowY As Single = e.MarginBounds.Top
        Dim PageRightPos As Single = e.MarginBounds.Right
        Dim PageBottomPos As Single = e.MarginBounds.Bottom
        Dim PageWidth As Single = PageRightPos - nowX
        Dim PageHeight As Single = PageBottomPos - nowY

        Dim FontTitle As New System.Drawing.Font("Arial", 18)
        Dim FontHead As New System.Drawing.Font("Arial", 10)
        Dim FontSubHead As New System.Drawing.Font("Arial", 12)
        Dim FontRow As New System.Drawing.Font("Arial", 10)
        Dim FontMatrix As New System.Drawing.Font("Courier New", 7)

        ' Primary Head name
        Dim nowYInt As Integer = nowY
        e.Graphics.DrawString(FormMain.mEvent.EventName, FontHead, System.Drawing.Brushes.Black, nowX, nowYInt)

        ' Title
        e.Graphics.DrawString("Final Heat Arrangements", FontTitle, System.Drawing.Brushes.Black, nowX, nowYInt + FontHead.Height)

        ' Table Head
        Dim PageLineSpaceY As Integer = (nowYInt + FontHead.Height + FontTitle.Height + 3)

        e.Graphics.DrawLine(Pens.Black, nowX, PageLineSpaceY, PageRightPos, PageLineSpaceY)

        ' Footer 
        e.Graphics.DrawLine(Pens.Black, nowX, PageBottomPos - FontRow.Height, PageRightPos, PageBottomPos - FontRow.Height)
        e.Graphics.DrawString("Printed by " & FormMain.Text, FontRow, System.Drawing.Brushes.Black, nowX, PageBottomPos)
        e.Graphics.DrawString(Now.ToString, FontRow, System.Drawing.Brushes.Black, nowX + 500, PageBottomPos)

        Dim PageNextStartY As Integer

        PageNextStartY = PageLineSpaceY + 20

        Dim PageNextStartX As Integer = nowX

        Dim ColSpaceX As Integer = 350
        Dim LineHeight As Integer = 54
        Dim ColCount As Integer = 2

        ' create process 
        Dim DriverListSQL As String = ""
        Dim tableDriverListGroupMaster As New DataTable
        Dim tableDriverListCarMaster As New DataTable
        Dim DriverListAdapter As SQLiteDataAdapter

        ' Step
        Dim SQLClass As String = "select * from m_class where event_id = @event_id order by id"
        Dim tableClass As New DataTable
        Dim CommandClass As New SQLiteDataAdapter(SQLClass, FormMain.con)
        CommandClass.SelectCommand.Parameters.AddWithValue("@event_id", FormMain.mEvent.EventID)
        Dim i As Integer

        tableClass.Clear()
        CommandClass.Fill(tableClass)
        CommandClass.Dispose()

        For i = DriverListI To tableClass.Rows.Count - 1

            ' Step
            Dim SQLGroup As String = "select final_heat from m_entry where event_id = @event_id and class_id = @class_id group by final_heat order by final_heat"
            ' final_heat is sorted as text, which keeps the "Main A", "Main B" names written by
            ' GroupingFinal in letter order.
            Dim CommandGroup As New SQLiteDataAdapter(SQLGroup, FormMain.con)
            CommandGroup.SelectCommand.Parameters.AddWithValue("@event_id", FormMain.mEvent.EventID)
            CommandGroup.SelectCommand.Parameters.AddWithValue("@class_id", tableClass.Rows(i)("id").ToString)
            Dim j As Integer

            tableDriverListGroupMaster.Clear()
            CommandGroup.Fill(tableDriverListGroupMaster)
            CommandGroup.Dispose()

            For j = DriverListJ To tableDriverListGroupMaster.Rows.Count - 1

                With e.Graphics
                    ' As on the QF page, a heading is only drawn if a car row can still fit below
                    ' it in the column.
                    If DriverListLineNo > LineHeight - 1 Then
                        DriverListLineNo = 0
                        DriverListColNo = DriverListColNo + 1
                        If DriverListColNo > ColCount - 1 Then
                            DriverListColNo = 0
                            DriverListI = i
                            DriverListJ = j
                            e.HasMorePages = True
                            Exit Sub
                        End If
                    End If

                    .DrawString(tableClass.Rows(i)("class_name").ToString & "   " & tableDriverListGroupMaster.Rows(j)("final_heat").ToString, FontSubHead, System.Drawing.Brushes.Black, PageNextStartX + DriverListColNo * ColSpaceX, PageNextStartY + DriverListLineNo * FontRow.Height - 8)
                    DriverListLineNo = DriverListLineNo + 1
                    DriverListRaceNum = DriverListRaceNum + 1
                End With

                ' Step
                Dim SQLCar As String = "select * from m_entry where event_id = @event_id and class_id = @class_id and final_heat = @final_heat order by final_car_no"
                Dim CommandCar As New SQLiteDataAdapter(SQLCar, FormMain.con)
                CommandCar.SelectCommand.Parameters.AddWithValue("@event_id", FormMain.mEvent.EventID)
                CommandCar.SelectCommand.Parameters.AddWithValue("@class_id", tableClass.Rows(i)("id").ToString)
                CommandCar.SelectCommand.Parameters.AddWithValue("@final_heat", tableDriverListGroupMaster.Rows(j)("final_heat").ToString)
                Dim k As Integer

                tableDriverListCarMaster.Clear()
                CommandCar.Fill(tableDriverListCarMaster)
                CommandCar.Dispose()

                ' Resumes mid-heat; the heading of a split heat is drawn again at the top of the
                ' next page before its remaining cars.
                For k = DriverListK To tableDriverListCarMaster.Rows.Count - 1

                    With e.Graphics
                        If DriverListLineNo > LineHeight Then
                            DriverListLineNo = 0
                            DriverListColNo = DriverListColNo + 1
                            If DriverListColNo > ColCount - 1 Then
                                DriverListColNo = 0
                                DriverListI = i
                                DriverListJ = j
                                DriverListK = k
                                DriverListRaceNum = DriverListRaceNum - 1
                                e.HasMorePages = True
                                Exit Sub
                            End If
                        End If

                        ' ゲート、ナンバーの表示
                        .DrawString(tableDriverListCarMaster.Rows(k)("final_car_no").ToString, FontRow, System.Drawing.Brushes.Black, PageNextStartX + 20 + DriverListColNo * ColSpaceX, PageNextStartY + DriverListLineNo * FontRow.Height)

                        ' ドライバー名の表示
                        .DrawString(tableDriverListCarMaster.Rows(k)("driver_name").ToString, FontRow, System.Drawing.Brushes.Black, PageNextStartX + 40 + DriverListColNo * ColSpaceX, PageNextStartY + DriverListLineNo * FontRow.Height)

                        ' TPNOの表示
                        .DrawString(tableDriverListCarMaster.Rows(k)("tp_no").ToString, FontRow, System.Drawing.Brushes.Black, PageNextStartX + 210 + DriverListColNo * ColSpaceX, PageNextStartY + DriverListLineNo * FontRow.Height)

                        DriverListLineNo = DriverListLineNo + 1

                    End With

                Next
                DriverListK = 0
                ' Leaves a blank row before the next heat's heading.
                DriverListLineNo = DriverListLineNo + 1
            Next
            DriverListJ = 0
        Next

    End Sub

    ''' <summary>
    ''' After the confirmation, grouping runs even if the order dialog is cancelled; the grid order
    ''' then stays as it was.
    ''' </summary>
    Private Sub ButtonCPGrouping_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCPGrouping.Click
        If MsgBox("CPの組み分けをしますか？", MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then
            Exit Sub
        End If

        'CPの順位設定
        If (DialogGroupingOrder.ShowDialog() = Windows.Forms.DialogResult.OK) Then
            ' Index 0 selects Input and 1 selects Random; any other index leaves the CP order
            ' unchanged.
            Select Case DialogGroupingOrder.ComboBoxOrder.SelectedIndex
                Case 0
                    SetOrderType(CHeatType.HeatTypeCP, CRaceClass.GridOrder.Input)
                Case 1
                    SetOrderType(CHeatType.HeatTypeCP, CRaceClass.GridOrder.Random)
            End Select

        End If

        Cursor.Current = Cursors.WaitCursor
        ' GroupingCP runs before UpdateCPDriverList, and the event is reloaded only after both
        ' have written to the database.
        GroupingCP()
        UpdateCPDriverList()
        Cursor.Current = Cursors.Default


        FormMain.mEvent.ReLoad()
        MsgBox("組み分け完了")
    End Sub


    Private Sub ButtonQFGrouping_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonQFGrouping.Click
        If MsgBox("QFの組み分けをしますか？", MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then
            Exit Sub
        End If

        'CPがない場合、QFの順位設定
        If (FormMain.mEvent.CPRaceCount = 0) Then
            If (DialogGroupingOrder.ShowDialog() = Windows.Forms.DialogResult.OK) Then
                Select Case DialogGroupingOrder.ComboBoxOrder.SelectedIndex
                    Case 0
                        SetOrderType(CHeatType.HeatTypeQF, CRaceClass.GridOrder.Input)
                    Case 1
                        SetOrderType(CHeatType.HeatTypeQF, CRaceClass.GridOrder.Random)
                End Select
            End If
        End If

        Cursor.Current = Cursors.WaitCursor
        ' Grouping first, then the driver-list update, then the event reload, as for CP.
        GroupingQF()
        UpdateQFDriverList()
        Cursor.Current = Cursors.Default


        FormMain.mEvent.ReLoad()
        MsgBox("組み分け完了")
    End Sub

    Private Sub ButtonRACGrouping_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonRACGrouping.Click
        ' Asked first, as for CP and QF, so that No leaves the order setting as it was.
        If MsgBox("Finalの組み分けをしますか？", MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then
            Exit Sub
        End If

        'QFがない場合、Finalの順位設定
        If (FormMain.mEvent.QFRaceCount = 0) Then
            If (DialogGroupingOrder.ShowDialog() = Windows.Forms.DialogResult.OK) Then
                Select Case DialogGroupingOrder.ComboBoxOrder.SelectedIndex
                    Case 0
                        SetOrderType(CHeatType.HeatTypeFinal, CRaceClass.GridOrder.Input)
                    Case 1
                        SetOrderType(CHeatType.HeatTypeFinal, CRaceClass.GridOrder.Random)
                End Select
            End If
        End If

        Cursor.Current = Cursors.WaitCursor
        ' GroupingFinal commits its updates before UpdateFinalDriverList runs.
        GroupingFinal()
        UpdateFinalDriverList()
        Cursor.Current = Cursors.Default

        FormMain.mEvent.ReLoad()
        MsgBox("組み分け完了")
    End Sub

    Private Sub TrStart()
        ' Opens a transaction on the shared FormMain connection with a plain BEGIN. Any error is
        ' caught and dropped, so the caller goes on with its updates either way.
        Try
            'beginする
            Dim COMMAND As SQLiteCommand = FormMain.con.CreateCommand
            COMMAND.CommandText = "BEGIN"
            COMMAND.ExecuteNonQuery()
            COMMAND.Dispose()

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>A failed COMMIT is passed on, so the grouping is not reported as done.</summary>
    Private Sub TrCommit()
        ' Ends the transaction that TrStart opened on the same connection.
        Try
            'コミットする
            Dim COMMAND As SQLiteCommand = FormMain.con.CreateCommand
            COMMAND.CommandText = "COMMIT"
            COMMAND.ExecuteNonQuery()
            COMMAND.Dispose()

        Catch ex As Exception
            Throw
        End Try
    End Sub

    'フルファイナル組み分け
    ' * ターゲットとなるイベント、クラスに割り当てられている選手名簿から、車順を決める
    ' * 選手最大参加者の合算参加人数とフル組の人数とイベントエントリーからフル組本戦回数を確定する
    Private Sub GroupingFinal()

        ' All of this method's updates, for every class, fall inside one transaction that TrCommit
        ' closes at the end.
        TrStart()

        Dim i As Integer

        'クラス一覧を取得する----------------------------------------------------------------------------------------------------
        Dim SQL As String = "select * from m_class where event_id = @event_id order by id"
        Dim COMMAND As SQLiteCommand
        Dim ADAPTER As SQLiteDataAdapter
        Dim tableClass As New DataTable
        ADAPTER = New SQLiteDataAdapter(SQL, FormMain.con)
        ADAPTER.SelectCommand.Parameters.AddWithValue("@event_id", FormMain.mEvent.EventID)
        tableClass.Clear()
        ADAPTER.Fill(tableClass)
        ADAPTER.Dispose()

        ' グルーピング方法、人数に応じて組み分け------------------------------------------------------------------------------------

        'レース数
        Dim k As Integer

        ' Each class is ordered, counted and split into heats on its own.
        For i = 0 To tableClass.Rows.Count - 1

            Dim classid As Integer = tableClass.Rows(i)("id")
            ' final_grid_order is stored as an integer and cast to the GridOrder enum to pick the
            ' order routine; a value that matches no case calls none of them.
            Dim groupingType As CRaceClass.GridOrder = CType(tableClass.Rows(i)("final_grid_order"), Integer)
            ' pointNum is passed on only for the Point order.
            Dim pointNum As Integer = tableClass.Rows(i)("final_point_num")
            Dim driverTbl As DataTable

            'クラスIDから車順へ順位をセットする
            Select Case groupingType
                Case CRaceClass.GridOrder.Input
                    '車順を設定
                    SetFinalOrderInput(classid)

                Case CRaceClass.GridOrder.Random
                    '車順をランダムにセット
                    SetFinalOrderRnd(classid)

                Case CRaceClass.GridOrder.Untouched
                    '何もしない
                    SetFinalOrderUntouched(classid)

                Case CRaceClass.GridOrder.BestLap
                    'ベストラップ順
                    SetFinalOrderBestLap(classid)

                Case CRaceClass.GridOrder.CBest3Lap
                    '連続ベストラップ順
                    SetFinalOrderContBestLap(classid)

                Case CRaceClass.GridOrder.LapAndTime
                    '最速タイム順
                    SetFinalOrderBestTime(classid)

                Case CRaceClass.GridOrder.Point
                    'ポイント順
                    SetFinalOrderPoint(classid, pointNum)

            End Select

            '各クラスのレーストライアルを取得

            SQL = "select * from m_entry where event_id = @event_id and class_id = @class_id order by final_order asc, id"
            ' Entries are read back by final_order, with id breaking ties, so the heat split below
            ' follows whatever order the routine above left in the table.
            driverTbl = New DataTable
            ADAPTER = New SQLiteDataAdapter(SQL, FormMain.con)
            ADAPTER.SelectCommand.Parameters.AddWithValue("@event_id", FormMain.mEvent.EventID)
            ADAPTER.SelectCommand.Parameters.AddWithValue("@class_id", tableClass.Rows(i)("id").ToString())
            driverTbl.Clear()
            ADAPTER.Fill(driverTbl)
            ADAPTER.Dispose()

            ' A class with no entries gets no heat-count update and no heat assignment.
            If driverTbl.Rows.Count > 0 Then
                Dim heatSize As Integer 'グルーピング方法によって1周でスタートするレース数
                Dim heatNum As Integer  '周数

                Dim Heatno As Integer       '順番
                Dim Carno As Integer        '車両ナンバー

                'フル組本戦回数設定
                heatSize = tableClass.Rows(i)("final_heat_max_size")
                'レース数
                ' A class that fits in the main heat gets that one heat.
                heatNum = Math.Max(Math.Ceiling((driverTbl.Rows.Count - tableClass.Rows(i)("final_heat_max_size_a")) / heatSize), 0) + 1
                ' Example: 20 entries, final_heat_max_size_a 10 and final_heat_max_size 8 give
                ' ceil((20-10)/8) = 2, plus 1, so 3 heats. With 6 entries, (6-10)/8 is negative,
                ' Max clamps it to 0, and the count is 1.
                COMMAND = FormMain.con.CreateCommand
                'DBへヒート数を更新
                COMMAND.CommandText = "update m_class set final_heat_count = @final_heat_count where event_id = @event_id and id = @id"
                COMMAND.Parameters.AddWithValue("@final_heat_count", heatNum)
                COMMAND.Parameters.AddWithValue("@event_id", FormMain.mEvent.EventID)
                COMMAND.Parameters.AddWithValue("@id", tableClass.Rows(i)("id"))
                COMMAND.ExecuteNonQuery()
                COMMAND.Dispose()


                ' Heatno counts from 0 for the first heat; Carno restarts at 1 in each heat.
                Heatno = 0
                Carno = 1

                'フル組本戦回数設定
                For j = 0 To driverTbl.Rows.Count - 1

                    ' Only the first heat uses final_heat_max_size_a and every later heat uses
                    ' final_heat_max_size, matching the count formula above.
                    If Heatno = 0 Then
                        'メインヒートを設定
                        heatSize = tableClass.Rows(i)("final_heat_max_size_a")
                    Else
                        'フル組人数を設定
                        heatSize = tableClass.Rows(i)("final_heat_max_size")
                    End If

                    COMMAND = FormMain.con.CreateCommand
                    'DBへ車順を更新
                    COMMAND.CommandText = "update m_entry set final_heat = @final_heat, final_car_no = @final_car_no where event_id = @event_id and id = @id"
                    ' Chr(65) is "A", so Heatno 0, 1, 2 give "Main A", "Main B", "Main C".
                    COMMAND.Parameters.AddWithValue("@final_heat", "Main " & Chr(Heatno + 65).ToString)
                    COMMAND.Parameters.AddWithValue("@final_car_no", Carno)
                    COMMAND.Parameters.AddWithValue("@event_id", FormMain.mEvent.EventID)
                    COMMAND.Parameters.AddWithValue("@id", driverTbl.Rows(j)("id").ToString())
                    COMMAND.ExecuteNonQuery()
                    COMMAND.Dispose()

                    ' Continuing the example: entries 1-10 fill Main A, and the 10th pushes Carno
                    ' to 11 > 10, moving on to the next heat; entries 11-18 fill Main B at size 8;
                    ' entries 19-20 become cars 1 and 2 of Main C.
                    Carno = Carno + 1
                    'ヒート最大人数に到達した場合
                    If Carno > heatSize Then
                        Heatno = Heatno + 1
                        Carno = 1
                    End If

                Next

            End If

        Next

        ' Commits after the last class; the click handler reloads the event only after this
        ' returns.
        TrCommit()

    End Sub

End Class
