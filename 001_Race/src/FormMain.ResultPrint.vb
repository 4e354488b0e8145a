' Prints the result of one round and the cumulative total for a class as paged reports, and loads
' the best-result rows for the current race from the SQLite connection. Each PrintPage handler
' draws the header, the footer and up to 50 rows from an in-memory DataTable. Static counters
' carry the page number and the next row index from one PrintPage call to the next within a job.
' The race type, taken from the class and round combo selections, decides which timing columns
' each page shows. The total report is started by its button handler, which sets copies and
' printer before calling Print.
Option Strict On
Option Explicit On 

Imports System.Data.SQLite

Partial Public Class FormMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs once per printed page of the round result. The Static counters below are the only link
    ''' between the pages of one job, so rows continue where the previous page stopped.
    ''' </summary>
    Private Sub PrintDocumentResult_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocumentResult.PrintPage

        Dim rty As CRaceClass.RaceType
        ' rty is read after this call and decides both the type label and the timing columns; when
        ' it matches none of the three cases, only the Pos, Name and Team columns are printed.
        mEvent.ComboIndexToRaceType(ComboBoxResultClass.SelectedIndex, ComboBoxResultRound.SelectedIndex, rty)

        ' Static locals keep their values between calls on this form instance, which is what lets
        ' page and racePos run across the pages of one print job.
        Static page As Integer = 0
        Static racePos As Integer = 0
        Static resultBestPos As Integer = 0

        ' Incremented before any drawing, so the first page of a job sees page = 1 when the page
        ' count is compared below.
        page += 1

        Try
            Dim printFont, strFont As Font
            Dim strHead As Font

            Dim topMargin As Single
            Dim bottomMargin As Single

            Dim leftMargin As Single
            Dim rightMargin As Single

            Dim pageHeight As Single
            Dim pageWidth As Single

            ' Fixed number of data rows per page, used both to break the row loop and to work out
            ' the total page count.
            Dim line As Integer = 50
            Dim count As Integer = 0

            leftMargin = e.MarginBounds.Left
            topMargin = e.MarginBounds.Top
            rightMargin = e.MarginBounds.Right
            bottomMargin = e.MarginBounds.Bottom

            pageWidth = rightMargin - leftMargin
            pageHeight = bottomMargin - topMargin

            strHead = New Font("Arial", 18.0F)
            strFont = New Font("Arial", 8.0F)
            printFont = New Font("Arial", 10.0F)

            ' With Far alignment, the x passed to DrawString is the right edge of the text, so
            ' numeric columns line up on their right side.
            Dim rightAlign As New StringFormat
            rightAlign.Alignment = StringAlignment.Far

            Dim yPos As Integer = CInt(topMargin)
            e.Graphics.DrawString(mEvent.EventName, strFont, System.Drawing.Brushes.Black, leftMargin, yPos)


            ' The class combo text is expected to hold a colon, and the part after the first colon is
            ' used as the heading. Text without a colon makes classParts(1) out of range.
            Dim classParts As String() = ComboBoxResultClass.Text.Split(CChar(":"))

            e.Graphics.DrawString(classParts(1).Trim + "  -  " + ComboBoxResultRound.Text, strHead, System.Drawing.Brushes.Black, leftMargin, yPos + strFont.Height)
            ' hy is the y of the rule under the heading: the event name line plus the heading line
            ' plus a 3-unit gap.
            Dim hy As Integer = yPos + strFont.Height + strHead.Height + 3
            e.Graphics.DrawLine(Pens.Black, leftMargin, hy, rightMargin, hy)

            Select Case rty
                Case CRaceClass.RaceType.BestLap
                    ' The race-type label sits right-aligned just above the rule, on the same line
                    ' height as the small font.
                    e.Graphics.DrawString("Best Lap", strFont, Brushes.Black, rightMargin, hy - strFont.Height, rightAlign)
                Case CRaceClass.RaceType.CBest3Lap
                    e.Graphics.DrawString("Cont3 Lap Best", strFont, Brushes.Black, rightMargin, hy - strFont.Height, rightAlign)
                Case CRaceClass.RaceType.LapAndTime
                    e.Graphics.DrawString("Lap + Race Time", strFont, Brushes.Black, rightMargin, hy - strFont.Height, rightAlign)
            End Select

            ' The footer rule is one print-font line above the bottom margin, and the footer text
            ' is drawn starting at the bottom margin itself, so it falls below the margin box.
            e.Graphics.DrawLine(Pens.Black, leftMargin, bottomMargin - printFont.Height, rightMargin, bottomMargin - printFont.Height)
            e.Graphics.DrawString("Printed by " + Me.Text, printFont, Brushes.Black, leftMargin, bottomMargin)
            ' The print time is placed at a fixed 500 units from the left margin, not measured
            ' from the text before it.
            e.Graphics.DrawString(Now.ToString, printFont, Brushes.Black, leftMargin + 500, bottomMargin)

            ' Column headings sit 13 units below the rule, and their x offsets of 40 and 210 match
            ' the Name and Team cells in the row loop.
            hy = hy + 13
            e.Graphics.DrawString("Pos", strFont, Brushes.Black, leftMargin, hy)
            e.Graphics.DrawString("Name", strFont, Brushes.Black, leftMargin + 40, hy)
            e.Graphics.DrawString("Team / Car Name", strFont, Brushes.Black, leftMargin + 210, hy)

            ' Columns are right-aligned from the right margin: the rightmost at rightMargin, the
            ' next 64 to its left, and Laps 160 to its left in the lap-and-time layout.
            Select Case rty
                Case CRaceClass.RaceType.BestLap
                    e.Graphics.DrawString("Best Lap", strFont, Brushes.Black, rightMargin - 64, hy, rightAlign)
                    e.Graphics.DrawString("Diff", strFont, Brushes.Black, rightMargin, hy, rightAlign)
                Case CRaceClass.RaceType.CBest3Lap
                    e.Graphics.DrawString("Cont 3 Best", strFont, Brushes.Black, rightMargin - 64, hy, rightAlign)
                    e.Graphics.DrawString("Diff", strFont, Brushes.Black, rightMargin, hy, rightAlign)
                Case CRaceClass.RaceType.LapAndTime
                    e.Graphics.DrawString("Laps", strFont, Brushes.Black, rightMargin - 160, hy, rightAlign)
                    e.Graphics.DrawString("Race Time", strFont, Brushes.Black, rightMargin - 64, hy, rightAlign)
                    e.Graphics.DrawString("Best Lap", strFont, Brushes.Black, rightMargin, hy, rightAlign)
            End Select

            ' Rows are drawn at y + count * printFont.Height with count starting at 1, so the
            ' first row sits one print line below y; if printFont.Height were 16, row 1 would be
            ' at y + 16 and row 50 at y + 800.
            Dim y As Integer = hy + strFont.Height
            count = 0

            ' Starts at racePos, which holds the first row not yet printed by an earlier page of
            ' this job.
            For i As Integer = racePos To mResult.DataTableResult.Rows.Count - 1

                count += 1
                ' count reaches 51 on the row that no longer fits, and that row's index is saved
                ' as the next page's start. With 120 rows, page 1 prints rows 0 to 49 and saves
                ' 50, page 2 prints 50 to 99 and saves 100, and page 3 prints 100 to 119 and
                ' leaves the loop normally.
                If count > line Then
                    racePos = i
                    Exit For
                End If

                e.Graphics.DrawString(mResult.DataTableResult.Rows(i).Item("Pos").ToString, printFont, Brushes.Black, leftMargin + 25, y + count * printFont.Height, rightAlign)

                ' Rows with an empty Name, which includes a DBNull value because its ToString is
                ' empty, show the TpNo value instead.
                Dim name As String = ""
                If mResult.DataTableResult.Rows(i).Item("Name").ToString <> "" Then
                    name = mResult.DataTableResult.Rows(i).Item("Name").ToString
                Else
                    name = mResult.DataTableResult.Rows(i).Item("TpNo").ToString
                End If

                e.Graphics.DrawString(name, printFont, Brushes.Black, leftMargin + 40, y + count * printFont.Height)
                e.Graphics.DrawString(mResult.DataTableResult.Rows(i).Item("Team").ToString, printFont, Brushes.Black, leftMargin + 210, y + count * printFont.Height)

                Select Case rty
                    Case CRaceClass.RaceType.BestLap
                        ' The empty-string check skips DBNull and blank cells before CDbl, which
                        ' would throw on them; a value of 12.3456 prints as 12.346.
                        If mResult.DataTableResult.Rows(i).Item("Best Lap").ToString <> "" Then
                            e.Graphics.DrawString(CDbl(mResult.DataTableResult.Rows(i).Item("Best Lap")).ToString("0.000"), printFont, Brushes.Black, rightMargin - 64, y + count * printFont.Height, rightAlign)
                        End If
                        If mResult.DataTableResult.Rows(i).Item("DiffB").ToString <> "" Then
                            e.Graphics.DrawString(CDbl(mResult.DataTableResult.Rows(i).Item("DiffB")).ToString("0.000"), printFont, Brushes.Black, rightMargin, y + count * printFont.Height, rightAlign)
                        End If
                    Case CRaceClass.RaceType.CBest3Lap
                        If mResult.DataTableResult.Rows(i).Item("Cont3").ToString <> "" Then
                            e.Graphics.DrawString(CDbl(mResult.DataTableResult.Rows(i).Item("Cont3")).ToString("0.000"), printFont, Brushes.Black, rightMargin - 64, y + count * printFont.Height, rightAlign)
                        End If
                        If mResult.DataTableResult.Rows(i).Item("DiffC").ToString <> "" Then
                            e.Graphics.DrawString(CDbl(mResult.DataTableResult.Rows(i).Item("DiffC")).ToString("0.000"), printFont, Brushes.Black, rightMargin, y + count * printFont.Height, rightAlign)
                        End If
                    Case CRaceClass.RaceType.LapAndTime
                        ' Laps and Race Time are printed as their stored text, without the
                        ' three-decimal formatting used for lap times.
                        e.Graphics.DrawString(mResult.DataTableResult.Rows(i).Item("Laps").ToString, printFont, Brushes.Black, rightMargin - 160, y + count * printFont.Height, rightAlign)
                        e.Graphics.DrawString(mResult.DataTableResult.Rows(i).Item("Race Time").ToString, printFont, Brushes.Black, rightMargin - 64, y + count * printFont.Height, rightAlign)
                        If mResult.DataTableResult.Rows(i).Item("Best Lap").ToString <> "" Then
                            e.Graphics.DrawString(CDbl(mResult.DataTableResult.Rows(i).Item("Best Lap")).ToString("0.000"), printFont, Brushes.Black, rightMargin, y + count * printFont.Height, rightAlign)
                        End If
                End Select

            Next

            ' Total pages are Rows.Count / 50 rounded up; with 120 rows that is 2.4, rounded to 3,
            ' so pages 1 and 2 ask for more and page 3 ends the job. With no rows the count is 0,
            ' so the single page printed shows only headings.
            If page < Math.Ceiling(mResult.DataTableResult.Rows.Count / line) Then
                e.HasMorePages = True

            Else
                e.HasMorePages = False
                ' The Static counters are reset after the last page, and by the Catch below when a
                ' page fails, so the next print job starts again from page 1 and row 0.
                page = 0
                resultBestPos = 0
                racePos = 0
            End If
            strHead.Dispose()
            strFont.Dispose()
            printFont.Dispose()
            rightAlign.Dispose()
        Catch ex As Exception
            ' A job that fails part way leaves the counters for the next one at page 1 and row 0.
            page = 0
            resultBestPos = 0
            racePos = 0
            ' Rethrows the original exception to the print caller after the counters are reset.
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' UpdateViewResultTotal runs before the copies dialog, so it runs even when the user then
    ''' cancels.
    ''' </summary>
    Private Sub ButtonPrintResultTotal_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonResultTotalPrint.Click

        UpdateViewResultTotal()

        ' Cancelling the dialog leaves the document settings unchanged and prints nothing.
        If DialogCopies.ShowDialog() = Windows.Forms.DialogResult.Cancel Then Exit Sub

        With PrintDocumentResultTotal
            .DocumentName = ComboBoxResultTotalClass.Text + " (" + ComboBoxResultTotalRound.Text + ") Result Total"
            ' CShort throws OverflowException if the copies value is outside the Short range.
            .PrinterSettings.Copies = CShort(DialogCopies.GetCopies())
            .PrinterSettings.PrinterName = DialogCopies.GetPrinterName()
        End With

        ' Print raises PrintPage once per page until a handler sets HasMorePages to False, so the
        ' message box appears only after the last page has been handed to the printer.
        PrintDocumentResultTotal.Print()
        MsgBox("印刷完了")

    End Sub

    ''' <summary>
    ''' Same layout as the round result with an extra right-hand column R. To make room, the timing
    ''' columns move 20 units left, so the offsets are 20, 84 and 180 instead of 0, 64 and 160.
    ''' </summary>
    Private Sub PrintDocumentResultTotal_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocumentResultTotal.PrintPage

        Dim rty As CRaceClass.RaceType
        ' The round combo index is cast straight to RoundCdType, so the combo items must be in the
        ' same order as the enum values.
        mEvent.GetRaceType(ComboBoxResultTotalClass.SelectedIndex, CType(ComboBoxResultTotalRound.SelectedIndex, CDecoder.RoundCdType), _
                            rty)

        ' Separate Static counters from the round-result handler, so the two reports page
        ' independently.
        Static page As Integer = 0
        Static resultTotalPos As Integer = 0

        page += 1

        Try
            Dim printFont, strFont As Font
            Dim strHead As Font

            Dim topMargin As Single
            Dim bottomMargin As Single

            Dim leftMargin As Single
            Dim rightMargin As Single

            Dim pageHeight As Single
            Dim pageWidth As Single

            Dim line As Integer = 50
            Dim count As Integer = 0

            With e.MarginBounds
                leftMargin = .Left
                topMargin = .Top
                rightMargin = .Right
                bottomMargin = .Bottom

            End With

            pageWidth = rightMargin - leftMargin
            pageHeight = bottomMargin - topMargin

            strHead = New Font("Arial", 18.0F)
            strFont = New Font("Arial", 8.0F)
            printFont = New Font("Arial", 10.0F)

            Dim rightAlign As New StringFormat
            rightAlign.Alignment = StringAlignment.Far

            Dim yPos As Integer = CInt(topMargin)
            e.Graphics.DrawString(mEvent.EventName, strFont, Brushes.Black, leftMargin, yPos)

            ' The same colon rule applies as for the round result: text without a colon makes
            ' classParts(1) out of range.
            Dim classParts As String() = ComboBoxResultTotalClass.Text.Split(CChar(":"))

            e.Graphics.DrawString(classParts(1).Trim + "  -  " + ComboBoxResultTotalRound.Text + "  -  Total", strHead, Brushes.Black, leftMargin, yPos + strFont.Height)
            Dim hy As Integer = yPos + strFont.Height + strHead.Height + 3
            e.Graphics.DrawLine(Pens.Black, leftMargin, hy, rightMargin, hy)

            Select Case rty
                Case CRaceClass.RaceType.BestLap
                    e.Graphics.DrawString("Best Lap", strFont, Brushes.Black, rightMargin, hy - strFont.Height, rightAlign)
                Case CRaceClass.RaceType.CBest3Lap
                    e.Graphics.DrawString("Cont3 Lap Best", strFont, Brushes.Black, rightMargin, hy - strFont.Height, rightAlign)
                Case CRaceClass.RaceType.LapAndTime
                    e.Graphics.DrawString("Lap + Race Time", strFont, Brushes.Black, rightMargin, hy - strFont.Height, rightAlign)
            End Select

            e.Graphics.DrawLine(Pens.Black, leftMargin, bottomMargin - printFont.Height, rightMargin, bottomMargin - printFont.Height)
            e.Graphics.DrawString("Printed by " + Me.Text, printFont, Brushes.Black, leftMargin, bottomMargin)
            e.Graphics.DrawString(Now.ToString, printFont, Brushes.Black, leftMargin + 500, bottomMargin)

            hy = hy + 13
            e.Graphics.DrawString("Pos", strFont, Brushes.Black, leftMargin, hy)
            e.Graphics.DrawString("Name", strFont, Brushes.Black, leftMargin + 40, hy)
            e.Graphics.DrawString("Team / Car Name", strFont, Brushes.Black, leftMargin + 210, hy)

            Select Case rty

                Case CRaceClass.RaceType.BestLap
                    e.Graphics.DrawString("Best Lap", strFont, Brushes.Black, rightMargin - 84, hy, rightAlign)
                    e.Graphics.DrawString("Diff", strFont, Brushes.Black, rightMargin - 20, hy, rightAlign)
                Case CRaceClass.RaceType.CBest3Lap
                    e.Graphics.DrawString("Cont 3 Best", strFont, Brushes.Black, rightMargin - 84, hy, rightAlign)
                    e.Graphics.DrawString("Diff", strFont, Brushes.Black, rightMargin - 20, hy, rightAlign)
                Case CRaceClass.RaceType.LapAndTime
                    e.Graphics.DrawString("Laps", strFont, Brushes.Black, rightMargin - 180, hy, rightAlign)
                    e.Graphics.DrawString("Race Time", strFont, Brushes.Black, rightMargin - 84, hy, rightAlign)
                    e.Graphics.DrawString("Best Lap", strFont, Brushes.Black, rightMargin - 20, hy, rightAlign)

            End Select

            ' The R heading is drawn for every race type, but R values are printed only in the
            ' three known cases below.
            e.Graphics.DrawString("R", strFont, Brushes.Black, rightMargin, hy, rightAlign)

            Dim y As Integer = hy + strFont.Height
            count = 0

            With mResult.DataTableResultTotal

                ' Row paging works as in the round result, with resultTotalPos holding the first
                ' row for the next page.
                For i = resultTotalPos To .Rows.Count - 1

                    count += 1
                    If count > line Then
                        resultTotalPos = i
                        Exit For
                    End If

                    e.Graphics.DrawString(.Rows(i).Item("Pos").ToString, printFont, Brushes.Black, leftMargin + 25, y + count * printFont.Height, rightAlign)

                    Dim name As String = ""
                    If .Rows(i).Item("Name").ToString <> "" Then
                        name = .Rows(i).Item("Name").ToString
                    Else
                        name = .Rows(i).Item("TpNo").ToString
                    End If

                    e.Graphics.DrawString(name, printFont, Brushes.Black, leftMargin + 40, y + count * printFont.Height)
                    e.Graphics.DrawString(.Rows(i).Item("Team").ToString, printFont, Brushes.Black, leftMargin + 210, y + count * printFont.Height)

                    Select Case rty
                        Case CRaceClass.RaceType.BestLap
                            If .Rows(i).Item("Best Lap").ToString <> "" Then
                                e.Graphics.DrawString(CDbl(.Rows(i).Item("Best Lap")).ToString("0.000"), printFont, Brushes.Black, rightMargin - 84, y + count * printFont.Height, rightAlign)
                            End If
                            If .Rows(i).Item("DiffB").ToString <> "" Then
                                e.Graphics.DrawString(CDbl(.Rows(i).Item("DiffB")).ToString("0.000"), printFont, Brushes.Black, rightMargin - 20, y + count * printFont.Height, rightAlign)
                            End If
                            ' R values are printed with the default CDbl ToString, not the fixed
                            ' three decimals, so 3.0 prints as 3.
                            If .Rows(i).Item("RB").ToString <> "" Then
                                e.Graphics.DrawString(CDbl(.Rows(i).Item("RB")).ToString, printFont, Brushes.Black, rightMargin, y + count * printFont.Height, rightAlign)
                            End If
                        Case CRaceClass.RaceType.CBest3Lap
                            If .Rows(i).Item("Cont3").ToString <> "" Then
                                e.Graphics.DrawString(CDbl(.Rows(i).Item("Cont3")).ToString("0.000"), printFont, Brushes.Black, rightMargin - 84, y + count * printFont.Height, rightAlign)
                            End If
                            If .Rows(i).Item("DiffC").ToString <> "" Then
                                e.Graphics.DrawString(CDbl(.Rows(i).Item("DiffC")).ToString("0.000"), printFont, Brushes.Black, rightMargin - 20, y + count * printFont.Height, rightAlign)
                            End If
                            If .Rows(i).Item("RC").ToString <> "" Then
                                e.Graphics.DrawString(CDbl(.Rows(i).Item("RC")).ToString, printFont, Brushes.Black, rightMargin, y + count * printFont.Height, rightAlign)
                            End If
                        ' In the lap-and-time layout, Laps and Race Time are printed as stored
                        ' text, while Best Lap and RT are converted only when not empty.
                        Case CRaceClass.RaceType.LapAndTime
                            e.Graphics.DrawString(.Rows(i).Item("Laps").ToString, printFont, Brushes.Black, rightMargin - 180, y + count * printFont.Height, rightAlign)
                            e.Graphics.DrawString(.Rows(i).Item("Race Time").ToString, printFont, Brushes.Black, rightMargin - 84, y + count * printFont.Height, rightAlign)
                            If .Rows(i).Item("Best Lap").ToString <> "" Then
                                e.Graphics.DrawString(CDbl(.Rows(i).Item("Best Lap")).ToString("0.000"), printFont, Brushes.Black, rightMargin - 20, y + count * printFont.Height, rightAlign)
                            End If
                            If .Rows(i).Item("RT").ToString <> "" Then
                                e.Graphics.DrawString(CDbl(.Rows(i).Item("RT")).ToString, printFont, Brushes.Black, rightMargin, y + count * printFont.Height, rightAlign)
                            End If
                    End Select

                Next

                ' The rule is the same as in the round result: 50 rows per page, and the counters are
                ' reset on the last page or when a page fails.
                If page < Math.Ceiling(.Rows.Count / line) Then
                    e.HasMorePages = True

                Else
                    e.HasMorePages = False
                    page = 0
                    resultTotalPos = 0
                End If

            End With
            strHead.Dispose()
            strFont.Dispose()
            printFont.Dispose()
            rightAlign.Dispose()
        Catch ex As Exception
            ' A job that fails part way leaves the counters for the next one at page 1 and row 0.
            page = 0
            resultTotalPos = 0
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Fills dataTableBestResult with the rows for the current event, class and round, joined to
    ''' entry data. The source table and sort order depend on the round and the current race type.
    ''' </summary>
    Private Sub SetDataTableBestResult()

        Dim str As String
        Dim order As String = ""
        Dim result_table As String = ""
        Dim raceBest As String = ""

        ' The final round reads session results ordered by heat, then most laps, then shortest
        ' session time, with best_time_laps and best_time as result_best has them (adjustments
        ' added). Other rounds read result_best.
        If mEvent.RaceIdentify.RoundCD = CDecoder.RoundCdType.rcFinal Then
            ' Sorts ascending by heat, then most laps first, then lower session_time, so within a
            ' heat 20 laps ranks above 19 laps whatever the times.
            order = " heat, laps desc, session_time"
            ' The subquery exposes the adjusted values under the result_best column names; for
            ' example, session_time 300000 with time_adjust 5 gives best_time 305000, and laps 20
            ' with lap_adjust -1 gives best_time_laps 19.
            result_table = "(select *, laps + lap_adjust best_time_laps, session_time + time_adjust * 1000 best_time from session_h)"
            ' Adds a round_cd condition with the final-round code as a quoted value, after the
            ' where clause's own numeric round_cd condition.
            raceBest = " and round_cd ='" + CInt(CDecoder.RoundCdType.rcFinal).ToString + "'"

        Else

            Select Case mEvent.CurrentRaceType

                Case CRaceClass.RaceType.BestLap
                    order = "best_lap"
                    result_table = "result_best"
                    raceBest = ""

                Case CRaceClass.RaceType.CBest3Lap
                    order = "cont_best_lap"
                    result_table = "result_best"
                    raceBest = ""

                Case CRaceClass.RaceType.LapAndTime
                    order = "best_time_laps desc, best_time"
                    result_table = "result_best"
                    raceBest = ""

                ' Unknown race types fall back to the same lap-and-time ordering.
                Case Else
                    order = "best_time_laps desc, best_time"
                    result_table = "result_best"
                    raceBest = ""

            End Select

        End If

        ' Only numeric values are concatenated into the SQL text. The left join keeps result rows
        ' that have no matching m_entry row, and their entry columns come back as null.
        str = "select * from " + result_table + " s" + _
                " left join m_entry m on s.tp_no = m.tp_no and s.class_id = m.class_id and s.event_id = m.event_id" + _
                " where round_cd = " + CInt(mEvent.RaceIdentify.RoundCD).ToString + _
                " and s.class_id = " + mEvent.RaceIdentify.ClassID.ToString + _
                " and s.event_id = " + mEvent.EventID.ToString + _
                "  " + raceBest + _
                " order by " + order

        Dim dataAdapter As SQLiteDataAdapter

        dataAdapter = New SQLiteDataAdapter(str, con)

        ' Clear removes rows from the previous query before Fill; without it, Fill would add the
        ' new rows to the old ones.
        dataTableBestResult.Clear()

        Try
            dataAdapter.Fill(dataTableBestResult)
        Finally
            ' The adapter is disposed even when Fill throws; the exception still reaches the
            ' caller, and the table is left empty.
            dataAdapter.Dispose()
        End Try

    End Sub

End Class
