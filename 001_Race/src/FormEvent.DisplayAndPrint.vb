' Shows the event held in FormMain.mEvent on this form, copies control values back into it, and
' prints two paged reports: a drivers-by-class list and the control practice heat sheets. Event
' data comes from FormMain.mEvent, and the reports query the m_class and m_entry tables through
' FormMain.con for the current EventID. The printing is split between a button handler and a
' PrintPage handler that share the DriverList* paging fields. The button resets those fields and
' calls Print. Each PrintPage call then resumes from the saved class, heat and driver positions,
' and sets HasMorePages when both columns of a page are full.
Option Explicit On
Option Strict On

Imports System.Drawing.Printing
Imports System.Data.SQLite
Partial Public Class FormEvent
    Inherits System.Windows.Forms.Form

    Private Sub TabPageClass_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabPageClass.Click

    End Sub

    ''' <summary>
    ''' Loads the event picked in DialogEventList into FormMain.mEvent. Nothing changes if that
    ''' dialog is not confirmed with OK.
    ''' </summary>
    Private Sub ButtonEventSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonEventSelect.Click

        If DialogEventList.ShowDialog() = Windows.Forms.DialogResult.OK Then
            'コピーイベントの作成
            FormMain.mEvent.FindByID(DialogEventList.SelectedID)
            ' A copy is duplicated from the loaded event and edited in DialogEvent. It is kept
            ' only if that dialog returns OK. The display is refreshed before and after Write, so
            ' the form shows the event as written.
            If DialogEventList.CopyFlg = True Then
                FormMain.mEvent.Copy()
                DialogEvent.InitInfo(FormMain.mEvent)
                If DialogEvent.ShowDialog() = DialogResult.OK Then
                    UpdateEventDisp()
                    FormMain.mEvent.Write()
                    UpdateEventDisp()
                Else
                    ' On cancel the copy is deleted. After the refresh, the first-day box is
                    ' blanked and the final race count is forced back to its first entry, whatever
                    ' mEvent now holds.
                    FormMain.mEvent.Delete()
                    UpdateEventDisp()
                    TextBoxFirstDay.Text = ""
                    ComboBoxFinalRaceCount.SelectedIndex = 0
                    Exit Sub
                End If
            Else
                UpdateEventDisp()
            End If
        End If
    End Sub

    ''' <summary>
    ''' EventDates and FinalRaceCount are 1-based, so a value of 3 selects index 2. CP and QF counts
    ''' map straight to the index, so 0 selects the first entry. An index beyond a combo's item
    ''' count makes the SelectedIndex setter throw.
    ''' </summary>
    Private Sub UpdateEventDisp()

        With FormMain.mEvent
            TextBoxEventName.Text = .EventName
            TextBoxFirstDay.Text = .Firstdate.ToString("yyyy/MM/dd")
            ComboBoxEventDates.SelectedIndex = .EventDates - 1
            ComboBoxCPRaceCount.SelectedIndex = .CPRaceCount
            ComboBoxQFRaceCount.SelectedIndex = .QFRaceCount
            ComboBoxFinalRaceCount.SelectedIndex = .FinalRaceCount - 1

            ' The class combos are rebuilt last, so they follow the event just shown.
            UpdateClassComboBox()

        End With

    End Sub

    ''' <summary>
    ''' The five class combos are cleared and refilled in ClassList order with "ID: ClassName" text.
    ''' Index i in each combo therefore matches ClassList item i.
    ''' </summary>
    Private Sub UpdateClassComboBox()
        Dim i As Integer

        With FormMain.mEvent
            ComboBoxClass.Items.Clear()
            ComboBoxDriverClass.Items.Clear()
            ComboBoxCPClass.Items.Clear()
            ComboBoxQFClass.Items.Clear()
            ComboBoxFinalClass.Items.Clear()
            For i = 0 To .ClassList.Count - 1
                ComboBoxClass.Items.Add(.ClassList.Item(i).ID.ToString & ": " & _
                          .ClassList.Item(i).ClassName)
                ComboBoxDriverClass.Items.Add(.ClassList.Item(i).ID.ToString & ": " & _
                          .ClassList.Item(i).ClassName)
                ComboBoxCPClass.Items.Add(.ClassList.Item(i).ID.ToString & ": " & _
                          .ClassList.Item(i).ClassName)
                ComboBoxQFClass.Items.Add(.ClassList.Item(i).ID.ToString & ": " & _
                          .ClassList.Item(i).ClassName)
                ComboBoxFinalClass.Items.Add(.ClassList.Item(i).ID.ToString & ": " & _
                          .ClassList.Item(i).ClassName)
            Next

            ' With an empty ClassList no selection is set, and every combo keeps SelectedIndex -1.
            If ComboBoxClass.Items.Count > 0 Then
                ComboBoxClass.SelectedIndex = 0
                ComboBoxDriverClass.SelectedIndex = 0
                ComboBoxCPClass.SelectedIndex = 0
                ComboBoxQFClass.SelectedIndex = 0
                ComboBoxFinalClass.SelectedIndex = 0
            End If

        End With

    End Sub

    ''' <summary>
    ''' Reverses UpdateEventDisp with the same offsets. For example, index 2 in ComboBoxEventDates
    ''' stores EventDates 3.
    ''' </summary>
    Private Sub EventSetDispToObj()
        With FormMain.mEvent
            .EventName = TextBoxEventName.Text
            ' A blank first-day box leaves Firstdate unchanged. Text not matching yyyy/MM/dd makes
            ' ParseExact throw a FormatException.
            If TextBoxFirstDay.Text <> "" Then
                .Firstdate = Date.ParseExact(TextBoxFirstDay.Text, "yyyy/MM/dd", Nothing)
            End If
            ' With no selection, SelectedIndex is -1. That stores 0 for EventDates and
            ' FinalRaceCount, and -1 for the CP and QF counts.
            .EventDates = ComboBoxEventDates.SelectedIndex + 1
            .CPRaceCount = ComboBoxCPRaceCount.SelectedIndex
            .QFRaceCount = ComboBoxQFRaceCount.SelectedIndex
            .FinalRaceCount = ComboBoxFinalRaceCount.SelectedIndex + 1
        End With

    End Sub

    Private Sub ButtonDriverPrint_Click(ByVal sender As System.Object, _
                            ByVal e As System.EventArgs) _
                            Handles ButtonDriverPrint.Click

        ' Cancel in the copies dialog skips printing entirely. Any other result prints.
        If DialogCopies.ShowDialog = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If

        Cursor.Current = Cursors.WaitCursor

        ' PrintPage resumes from these fields, so they must be reset before each run. Otherwise
        ' values left by a previous print would start the list part way through.
        DriverListLineNo = 0
        DriverListColNo = 0
        DriverListI = 0
        DriverListK = 0
        DriverListRaceNum = 1

        With PrintDocumentDriver
            .DocumentName = "Driver List"

            .PrinterSettings.Copies = CShort(DialogCopies.GetCopies)
            .PrinterSettings.PrinterName = DialogCopies.GetPrinterName
            ' Print raises PrintPage once per page and keeps calling it while the handler sets
            ' HasMorePages. It returns after the last page, so the wait cursor and message cover
            ' the whole job.
            .Print()

        End With

        Cursor.Current = Cursors.Default

        MsgBox("印刷完了")
    End Sub

    ''' <summary>
    ''' Each call draws the title and footer again, re-reads the class list, and continues from
    ''' DriverListI and DriverListK. Every class gets a heading followed by its drivers ordered by
    ''' driver_memo and then driver_name.
    ''' </summary>
    Private Sub PrintDocumentDriver_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocumentDriver.PrintPage

        Dim x As Single = e.MarginBounds.Left 'ページの左
        Dim y As Single = e.MarginBounds.Top 'ページの上
        Dim x1 As Single = e.MarginBounds.Right 'ページの右
        Dim y1 As Single = e.MarginBounds.Bottom 'ページの下
        Dim width As Single = x1 - x
        Dim hight As Single = y1 - y
        Dim pfont1 As New Font("Arial", 18)
        Dim pfont2 As New Font("Arial", 10)
        Dim pfont3 As New Font("Arial", 12)
        Dim pfont4 As New Font("Arial", 10)
        Dim pfont5 As New Font("Courier New", 7)

        Dim FontY As Integer
        Dim headery As Integer

        FontY = CInt(y)
        e.Graphics.DrawString(FormMain.mEvent.EventName, pfont2, Brushes.Black, x, FontY)
        e.Graphics.DrawString("Drivers", pfont1, Brushes.Black, x, FontY + pfont2.Height)
        ' The rule sits 3 units below the two title lines, and records start 20 below it.
        headery = FontY + pfont2.Height + pfont1.Height + 3

        e.Graphics.DrawLine(Pens.Black, x, headery, x1, headery)

        'フッター
        e.Graphics.DrawLine(Pens.Black, x, y1 - pfont4.Height, x1, y1 - pfont4.Height)
        ' The footer text is drawn at the bottom margin edge, so it lands below the rule and
        ' inside the page margin.
        e.Graphics.DrawString("Printed by " & FormMain.Text, pfont4, Brushes.Black, x, y1)
        e.Graphics.DrawString(Now.ToString, pfont4, Brushes.Black, x + 500, y1)

        '印刷開始位置の指定
        Dim RecordY As Integer = headery + 20
        Dim RecordX As Integer = CInt(x)

        '印刷するコラムの幅
        Dim ColWidth As Integer = 350
        ' Each column holds rows 0 to MaxRow, which is 55 rows, and there are two 350-wide columns
        ' per page. Row r of column c is drawn at RecordX + c*350, RecordY + r*font height.
        Dim MaxRow As Integer = 54
        Dim MaxCols As Integer = 2

        'レコード
        Dim Sql As String = ""

        'クラスデータ
        Dim tdc As New DataTable
        Dim tdr As New DataTable
        Dim DrC As SQLiteDataAdapter


        'MClassからデータをSqlire取得する
        Sql = "select * from m_class where event_id = @event_id" _
                & " order by id"
        Dim cls As New DataTable

        DrC = New SQLiteDataAdapter(Sql, FormMain.con)
        DrC.SelectCommand.Parameters.AddWithValue("@event_id", FormMain.mEvent.EventID)

        cls.Rows.Clear()
        DrC.Fill(cls)
        DrC.Dispose()

        Dim ClassNo As Integer
        ' Classes before DriverListI were printed on earlier pages and are skipped, even though
        ' they are queried again in cls.
        For ClassNo = DriverListI To cls.Rows.Count - 1
            Dim Sql2 As String = "select * from m_entry where event_id = @event_id" _
                            & " and class_id = @class_id" _
                         & " order by driver_memo, driver_name"
            Dim dr As SQLiteDataAdapter
            dr = New SQLiteDataAdapter(Sql2, FormMain.con)
            dr.SelectCommand.Parameters.AddWithValue("@event_id", FormMain.mEvent.EventID)
            dr.SelectCommand.Parameters.AddWithValue("@class_id", cls.Rows(ClassNo).Item("id").ToString)
            ' tdr is reused for every class, so it is cleared before each fill to keep rows from
            ' piling up.
            tdr.Rows.Clear()
            dr.Fill(tdr)
            dr.Dispose()
            ' As on the heat sheets, a heading may not use the last row, so it stays in the column of
            ' its first driver.
            If DriverListLineNo > (MaxRow - 1) Then
                DriverListLineNo = 0
                DriverListColNo += 1

                ' This page break happens before the heading is drawn, so only the class index is
                ' saved. DriverListK is still 0 and DriverListRaceNum has not been incremented, so
                ' the next page starts this class with its heading and the same number.
                If DriverListColNo > (MaxCols - 1) Then
                    DriverListColNo = 0
                    DriverListI = ClassNo
                    e.HasMorePages = True
                    Exit Sub
                End If
            End If
            ' The heading shows the running class number and the driver count. It is raised 8
            ' units because it uses the larger font.
            e.Graphics.DrawString("Class " & DriverListRaceNum.ToString & "   " & cls.Rows(ClassNo).Item("class_name").ToString & _
                                "  (" & tdr.Rows.Count.ToString & ")", pfont3, Brushes.Black, RecordX + DriverListColNo * ColWidth, RecordY + DriverListLineNo * pfont4.Height - 8)
            DriverListLineNo += 1
            DriverListRaceNum += 1

            Dim Driverj As Integer
            ' DriverListK is nonzero only for the first class of a resumed page.
            For Driverj = DriverListK To tdr.Rows.Count - 1

                '改行処理
                If DriverListLineNo > MaxRow Then
                    DriverListLineNo = 0
                    DriverListColNo += 1

                    If DriverListColNo > (MaxCols - 1) Then
                        DriverListColNo = 0
                        DriverListI = ClassNo
                        DriverListK = Driverj
                        ' The next page redraws this class's heading, which increments the counter
                        ' again. Decrementing here keeps the continued class under its original
                        ' number.
                        DriverListRaceNum -= 1
                        e.HasMorePages = True
                        Exit Sub
                    End If
                End If
                e.Graphics.DrawString(tdr.Rows(Driverj).Item("driver_name").ToString, pfont4, Brushes.Black, _
                                                RecordX + 20 + DriverListColNo * ColWidth, RecordY + (DriverListLineNo) * pfont4.Height)
                e.Graphics.DrawString(tdr.Rows(Driverj).Item("tp_no").ToString, pfont4, Brushes.Black, _
                                                    RecordX + 210 + DriverListColNo * ColWidth, RecordY + DriverListLineNo * pfont4.Height)

                DriverListLineNo += 1
            Next

            ' A blank row separates classes. Resetting K makes the next class start at its first
            ' driver. When the loop ends normally, HasMorePages stays false and printing stops.
            DriverListLineNo += 1
            DriverListK = 0

       Next


    End Sub

    Private Sub ButtonCPPrint_Click(ByVal sender As System.Object, _
                            ByVal e As System.EventArgs) _
                            Handles ButtonCPPrint.Click

        If DialogCopies.ShowDialog = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If

        Cursor.Current = Cursors.WaitCursor

        ' DriverListJ, the heat position, is reset here as well, because the heat sheet pages on
        ' three levels.
        DriverListLineNo = 0
        DriverListColNo = 0
        DriverListI = 0
        DriverListJ = 0
        DriverListK = 0
        DriverListRaceNum = 1

        With PrintDocumentCPGrouping
            .DocumentName = "Driver List CP"

            .PrinterSettings.Copies = CShort(DialogCopies.GetCopies)
            .PrinterSettings.PrinterName = DialogCopies.GetPrinterName
            .Print()

        End With

        Cursor.Current = Cursors.Default

        MsgBox("印刷完了")
    End Sub

    ''' <summary>
    ''' Lays out races as class, then heat, then drivers. Each call resumes at DriverListI (class),
    ''' DriverListJ (heat) and DriverListK (driver), and redraws the title and footer.
    ''' </summary>
    Private Sub PrintDocumentCPGrouping_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocumentCPGrouping.PrintPage

        Dim x As Single = e.MarginBounds.Left 'ページの左
        Dim y As Single = e.MarginBounds.Top 'ページの上
        Dim x1 As Single = e.MarginBounds.Right 'ページの右
        Dim y1 As Single = e.MarginBounds.Bottom 'ページの下
        Dim width As Single = x1 - x
        Dim hight As Single = y1 - y
        Dim pfont1 As New Font("Arial", 18)
        Dim pfont2 As New Font("Arial", 10)
        Dim pfont3 As New Font("Arial", 12)
        Dim pfont4 As New Font("Arial", 10)
        Dim pfont5 As New Font("Courier New", 7)

        Dim FontY As Integer
        Dim headery As Integer

        FontY = CInt(y)
        e.Graphics.DrawString(FormMain.mEvent.EventName, pfont2, Brushes.Black, x, FontY)
        e.Graphics.DrawString("Control Practice  Heat Arrangements", pfont1, Brushes.Black, x, FontY + pfont2.Height)
        headery = FontY + pfont2.Height + pfont1.Height + 3

        e.Graphics.DrawLine(Pens.Black, x, headery, x1, headery)

        'フッター
        e.Graphics.DrawLine(Pens.Black, x, y1 - pfont4.Height, x1, y1 - pfont4.Height)
        e.Graphics.DrawString("Printed by " & FormMain.Text, pfont4, Brushes.Black, x, y1)
        e.Graphics.DrawString(Now.ToString, pfont4, Brushes.Black, x + 500, y1)

        '印刷開始位置の指定
        Dim RecordY As Integer = headery + 20
        Dim RecordX As Integer = CInt(x)

        '印刷するコラムの幅
        Dim ColWidth As Integer = 350
        Dim MaxRow As Integer = 54
        Dim MaxCols As Integer = 2

        'レコード
        Dim Sql As String = ""

        'クラスデータ
        Dim tdh As New DataTable
        Dim tdr As New DataTable
        Dim DrC As SQLiteDataAdapter


        'MClassからデータをSqlire取得する
        Sql = "select * from m_class where event_id = @event_id" _
                & " order by id"
        Dim cls As New DataTable

        DrC = New SQLiteDataAdapter(Sql, FormMain.con)
        DrC.SelectCommand.Parameters.AddWithValue("@event_id", FormMain.mEvent.EventID)

        cls.Clear()
        DrC.Fill(cls)
        DrC.Dispose()

        Dim ClassNo As Integer
        For ClassNo = DriverListI To cls.Rows.Count - 1
            ' Heats are listed once each and sorted by the integer value of cp_heat from its fifth
            ' character on. A numeric tail of 2 therefore sorts before 10, which a plain text sort
            ' would not do.
            Dim Sql2 As String = "select cp_heat from m_entry where event_id = @event_id" _
                            & " and class_id = @class_id" _
                         & " group by cp_heat order by cast(substr(cp_heat, 5) as int)"
            Dim dh As SQLiteDataAdapter
            dh = New SQLiteDataAdapter(Sql2, FormMain.con)
            dh.SelectCommand.Parameters.AddWithValue("@event_id", FormMain.mEvent.EventID)
            dh.SelectCommand.Parameters.AddWithValue("@class_id", cls.Rows(ClassNo).Item("id").ToString)
            tdh.Clear()
            dh.Fill(tdh)
            dh.Dispose()

            Dim Heatj As Integer
            ' Heats before DriverListJ were printed earlier. J is nonzero only for the class a
            ' page resumed in.
            For Heatj = DriverListJ To tdh.Rows.Count - 1

                '改行処理
                If DriverListLineNo > (MaxRow - 1) Then
                    DriverListLineNo = 0
                    DriverListColNo += 1

                    If DriverListColNo > (MaxCols - 1) Then
                        DriverListColNo = 0
                        DriverListI = ClassNo
                        DriverListJ = Heatj
                        e.HasMorePages = True
                        Exit Sub
                    End If
                End If
                ' The race number runs across every heat of every class. For example, if class one
                ' has three heats, the first heat of class two prints as Race 4.
                e.Graphics.DrawString("Race " & DriverListRaceNum.ToString & "   " & cls.Rows(ClassNo).Item("class_name").ToString & _
                                    "   " & tdh.Rows(Heatj).Item("cp_heat").ToString, pfont3, Brushes.Black, RecordX + DriverListColNo * ColWidth, RecordY + DriverListLineNo * pfont4.Height - 8)
                DriverListLineNo += 1
                DriverListRaceNum += 1

                ' Each heat's entries are fetched separately in cp_car_no order.
                Dim Sql3 As String = "select * from m_entry where event_id = @event_id" _
                                & " and class_id = @class_id" _
                                & " and cp_heat = @cp_heat" _
                             & " order by cp_car_no"
                Dim dr As SQLiteDataAdapter
                dr = New SQLiteDataAdapter(Sql3, FormMain.con)
                dr.SelectCommand.Parameters.AddWithValue("@event_id", FormMain.mEvent.EventID)
                dr.SelectCommand.Parameters.AddWithValue("@class_id", cls.Rows(ClassNo).Item("id").ToString)
                dr.SelectCommand.Parameters.AddWithValue("@cp_heat", tdh.Rows(Heatj).Item("cp_heat").ToString)
                tdr.Clear()
                dr.Fill(tdr)
                dr.Dispose()

                Dim Driverk As Integer
                ' DriverListK is nonzero only for the heat a page resumed in.
                For Driverk = DriverListK To tdr.Rows.Count - 1

                    '改行処理
                    If DriverListLineNo > MaxRow Then
                        DriverListLineNo = 0
                        DriverListColNo += 1

                        If DriverListColNo > (MaxCols - 1) Then
                            DriverListColNo = 0
                            DriverListI = ClassNo
                            DriverListJ = Heatj
                            DriverListK = Driverk
                            DriverListRaceNum -= 1
                            e.HasMorePages = True
                            Exit Sub
                        End If
                    End If
                    ' Within a column, the car number sits at +20, the name at +40 and tp_no at
                    ' +210.
                    e.Graphics.DrawString(tdr.Rows(Driverk).Item("cp_car_no").ToString, pfont4, Brushes.Black, _
                                                    RecordX + 20 + DriverListColNo * ColWidth, RecordY + DriverListLineNo * pfont4.Height)
                    e.Graphics.DrawString(tdr.Rows(Driverk).Item("driver_name").ToString, pfont4, Brushes.Black, _
                                                    RecordX + 40 + DriverListColNo * ColWidth, RecordY + DriverListLineNo * pfont4.Height)
                    e.Graphics.DrawString(tdr.Rows(Driverk).Item("tp_no").ToString, pfont4, Brushes.Black, _
                                                    RecordX + 210 + DriverListColNo * ColWidth, RecordY + DriverListLineNo * pfont4.Height)

                    DriverListLineNo += 1
                Next

                ' A blank row follows each heat, and the next heat starts from its first driver.
                DriverListK = 0
                DriverListLineNo += 1
            Next

            ' Resetting J makes the next class start at its first heat.
            DriverListJ = 0
        Next


    End Sub

End Class
