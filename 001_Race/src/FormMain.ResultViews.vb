' Builds the main form's result views and printouts. UpdateViewResult and UpdateViewResultTotal
' turn the result combo selections into event, class, round and race-type values through mEvent,
' have mResult build a summary table, bind it to a grid and show only the columns that fit the
' race type. The print page handler draws a one-page sheet from dataTableMain: a header from the
' class, round and heat combos, one row per entry, then each entry's laps read from session_d
' through con. ButtonPrintResult_Click refreshes the result grid before it prints
' PrintDocumentResult with the copies and printer picked in DialogCopies. mEvent, mResult,
' dataTableMain and con are shared form state that these methods only read or fill.
Imports System
Imports System.Drawing
Imports System.Data
Imports System.IO.Ports
Imports System.Data.SQLite

Partial Public Class FormMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds the per-round result grid from the current class and round selections; the grid
    ''' must be bound before the columns are shaped, because each named column must already exist in
    ''' mResult.DataTableResult.
    ''' </summary>
    Private Sub UpdateViewResult()
        Dim eventId As Integer
        Dim classId As Integer

        eventId = mEvent.EventID
        ' The class id and the round code, number and race type all come from combo indexes, so
        ' the combos must already be filled in the order mEvent expects.
        mEvent.ComboIndexToClassId(ComboBoxResultClass.SelectedIndex, classId)

        ' lap & time / best lap / cont3
        Dim raceType As CRaceClass.RaceType
        Dim roundCd As CDecoder.RoundCdType
        Dim roundNum As Integer
        mEvent.ComboIndexToRoundCdAndNum(ComboBoxResultRound.SelectedIndex, roundCd, roundNum)
        mEvent.ComboIndexToRaceType(ComboBoxResultClass.SelectedIndex, ComboBoxResultRound.SelectedIndex, raceType)


        '(event_id, class_id, roundcd_id, num, racetype)
        mResult.SummaryResultByRound(eventId, classId, roundCd, roundNum, raceType)

        With DataGridViewResult
            ' Width, format and visibility settings below look columns up by name, so every name
            ' used here must exist in the bound table.
            .DataSource = mResult.DataTableResult

            ' width
            .Columns("Pos").Width = 50
            .Columns("Team").Width = 300
            .Columns("TpNo").Visible = False
            .Columns("Name").Width = 200
            .Columns("Laps").Width = 50
            .Columns("Laps").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("Race Time").Width = 150
            .Columns("Race Time").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("Best Lap").Width = 90
            .Columns("Best Lap").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            ' Applies to numeric cells only, e.g. 12.3456 shows as "12.346" and 0.5 as "0.500".
            .Columns("Best Lap").DefaultCellStyle.Format = "##0.000"
            .Columns("DiffB").Width = 90
            .Columns("DiffB").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("DiffB").DefaultCellStyle.Format = "##0.000"
            .Columns("Cont3").Width = 90
            .Columns("Cont3").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("Cont3").DefaultCellStyle.Format = "##0.000"
            .Columns("DiffC").Width = 90
            .Columns("DiffC").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("DiffC").DefaultCellStyle.Format = "##0.000"


            ' visible
            Select Case raceType
                Case CRaceClass.RaceType.LapAndTime
                    .Columns("Laps").Visible = True
                    .Columns("Race Time").Visible = True
                    .Columns("Best Lap").Visible = True
                    .Columns("DiffB").Visible = False
                    .Columns("Cont3").Visible = False
                    .Columns("DiffC").Visible = False
                Case CRaceClass.RaceType.BestLap
                    .Columns("Laps").Visible = False
                    .Columns("Race Time").Visible = False
                    .Columns("Best Lap").Visible = True
                    .Columns("DiffB").Visible = True
                    .Columns("Cont3").Visible = False
                    .Columns("DiffC").Visible = False
                Case CRaceClass.RaceType.CBest3Lap
                    .Columns("Laps").Visible = False
                    .Columns("Race Time").Visible = False
                    .Columns("Best Lap").Visible = False
                    .Columns("DiffB").Visible = False
                    .Columns("Cont3").Visible = True
                    .Columns("DiffC").Visible = True
            End Select
            .Columns("heat").Visible = False

            ' sort mode
            For Each c As DataGridViewColumn In .Columns
                c.SortMode = DataGridViewColumnSortMode.NotSortable
            Next
        End With

    End Sub

    ''' <summary>
    ''' A change in either the class or the round combo rebuilds the total view.
    ''' </summary>
    Private Sub ComboBoxResultTotalClass_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxResultTotalClass.SelectedIndexChanged
        UpdateViewResultTotal()
    End Sub
    Private Sub ComboBoxResultTotalRound_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxResultTotalRound.SelectedIndexChanged
        UpdateViewResultTotal()
    End Sub

    ''' <summary>
    ''' Rebuilds the total-results grid the same way UpdateViewResult does, but across a whole round
    ''' code with no round number, and it also shapes the RT, RB and RC columns.
    ''' </summary>
    Private Sub UpdateViewResultTotal()
        Dim eventId As Integer
        Dim classId As Integer
        Dim rt As CRaceClass.RaceType

        eventId = mEvent.EventID
        mEvent.ComboIndexToClassId(ComboBoxResultTotalClass.SelectedIndex, classId)

        ' The race type comes from GetRaceType here, not from ComboIndexToRaceType as in the
        ' per-round view.
        mEvent.GetRaceType(ComboBoxResultTotalClass.SelectedIndex, ComboBoxResultTotalRound.SelectedIndex, rt)

        ' The round combo index is cast straight to the enum, so the combo items must be in the
        ' same order as the RoundCdType values: index 0 becomes the enum value 0, index 1 the
        ' value 1, and so on.
        Dim rd As CDecoder.RoundCdType = ComboBoxResultTotalRound.SelectedIndex

        mResult.SummaryResultByRoundTotal(eventId, classId, rd, rt)

        With DataGridViewResultTotal
            .DataSource = mResult.DataTableResultTotal

            ' width
            .Columns("Pos").Width = 50
            .Columns("Pos").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("Team").Width = 300
            .Columns("TpNo").Visible = False
            .Columns("Name").Width = 200
            .Columns("Laps").Width = 50
            .Columns("Laps").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("Race Time").Width = 150
            .Columns("Race Time").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("RT").Width = 50
            .Columns("RT").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("Best Lap").Width = 90
            .Columns("Best Lap").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("Best Lap").DefaultCellStyle.Format = "##0.000"
            .Columns("DiffB").Width = 90
            .Columns("DiffB").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("DiffB").DefaultCellStyle.Format = "##0.000"
            .Columns("RB").Width = 50
            .Columns("RB").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("Cont3").Width = 90
            .Columns("Cont3").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("Cont3").DefaultCellStyle.Format = "##0.000"
            .Columns("DiffC").Width = 90
            .Columns("DiffC").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("DiffC").DefaultCellStyle.Format = "##0.000"
            .Columns("RC").Width = 50
            .Columns("RC").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            ' visible
            Select Case rt
                Case CRaceClass.RaceType.LapAndTime
                    .Columns("Laps").Visible = True
                    .Columns("Race Time").Visible = True
                    .Columns("RT").Visible = True
                    .Columns("Best Lap").Visible = True
                    .Columns("DiffB").Visible = False
                    .Columns("RB").Visible = False
                    .Columns("Cont3").Visible = False
                    .Columns("DiffC").Visible = False
                    .Columns("RC").Visible = False
                Case CRaceClass.RaceType.BestLap
                    .Columns("Laps").Visible = False
                    .Columns("Race Time").Visible = False
                    .Columns("RT").Visible = False
                    .Columns("Best Lap").Visible = True
                    .Columns("DiffB").Visible = True
                    .Columns("RB").Visible = True
                    .Columns("Cont3").Visible = False
                    .Columns("DiffC").Visible = False
                    .Columns("RC").Visible = False
                Case CRaceClass.RaceType.CBest3Lap
                    .Columns("Laps").Visible = False
                    .Columns("Race Time").Visible = False
                    .Columns("RT").Visible = False
                    .Columns("Best Lap").Visible = False
                    .Columns("DiffB").Visible = False
                    .Columns("RB").Visible = False
                    .Columns("Cont3").Visible = True
                    .Columns("DiffC").Visible = True
                    .Columns("RC").Visible = True
            End Select

            ' sort mode
            For Each c As DataGridViewColumn In .Columns
                c.SortMode = DataGridViewColumnSortMode.NotSortable
            Next
        End With
    End Sub

    ''' <summary>
    ''' Names the print job "&lt;class&gt; (&lt;round&gt;) &lt;heat&gt;" from the combo texts, then
    ''' prints PrintDocumentMain.
    ''' </summary>
    Private Sub ButtonPrintMain_Click(sender As Object, e As EventArgs)
        mDecoder.DirtyFlg = True

        PrintDocumentMain.DocumentName = ComboBoxClass.Text & " (" & ComboBoxRound.Text & ") " & ComboBoxHeat.Text
        PrintDocumentMain.Print()
    End Sub

    ''' <summary>
    ''' Draws the whole printout on one page in page units from the margin bounds: a header, the
    ''' ranked rows of dataTableMain, and then a lap listing for each row that starts at a fixed
    ''' height. Fonts and the StringFormat are made for each call and disposed at the end.
    ''' </summary>
    Private Sub PrintDocumentMain_PrintPage(sender As Object, e As Printing.PrintPageEventArgs)
        Dim top As Single

        Dim cmd As SQLiteDataAdapter
        Dim sql As String
        Dim top_t As Integer, left_t As Single, bottom_t As Single, right_t As Single
        Dim width_t As Single, height_t As Single
        Dim fontSmall As Font, fontMedium As Font, fontLarge As Font, fontLap As Font
        Dim sf As StringFormat
        Dim x As Integer, spanX As Integer, spanY As Integer, y As Integer, yy As Integer, numPrint As Integer, numYPrint As Integer, yReset As Integer
        Dim raceType As String
        Dim str() As String
        Dim targetId As Integer
        Dim dataTableLap As DataTable
        Dim mark As String

        left_t = e.MarginBounds.Left
        top = e.MarginBounds.Top
        right_t = e.MarginBounds.Right
        bottom_t = e.MarginBounds.Bottom
        width_t = right_t - left_t
        height_t = bottom_t - top

        'テキスト書き込み
        fontLarge = New Font("Arial", 18)
        fontMedium = New Font("Arial", 8)
        fontSmall = New Font("Arial", 10)
        fontLap = New Font("Courier New", 7)
        sf = New StringFormat
        ' With Far alignment the x given to DrawString is the right edge of the text, which is how
        ' the right-hand columns line up on right_t minus a fixed offset.
        sf.Alignment = StringAlignment.Far
        ' Race type labels are matched as exact strings from the text box; any other text draws
        ' only the shared columns.
        raceType = TextBoxRaceType.Text
        Select Case raceType
            Case "Best Lap"
            Case "Cont3"
            Case "LAP + RaceTime"
        End Select

        top_t = top
        e.Graphics.DrawString(mEvent.EventName, fontMedium, Brushes.Black, left_t, top_t)

        ' ComboBoxClass.Text must contain ':'; only the trimmed part after the first colon goes in
        ' the title.
        str = ComboBoxClass.Text.Split(":")
        e.Graphics.DrawString(str(1).Trim & "  -  " & ComboBoxRound.Text & "  -  " & ComboBoxHeat.Text, fontLarge, Brushes.Black, left_t, top_t + fontMedium.Height)

        ' The rule line sits 3 units below the title; the race type text is then drawn
        ' right-aligned just above it.
        y = top_t + fontMedium.Height + fontLarge.Height + 3
        e.Graphics.DrawLine(Pens.Black, left_t, y, right_t, y)

        e.Graphics.DrawString(raceType, fontMedium, Brushes.Black, right_t, y - fontMedium.Height, sf)

        y = y + 13

        e.Graphics.DrawString("Pos", fontMedium, Brushes.Black, left_t + 25, y, sf)
        e.Graphics.DrawString("Name", fontMedium, Brushes.Black, left_t + 70, y)
        ' Right-aligned columns end at right_t minus 352, 256, 192, 128 and 64, and at right_t
        ' itself, so each is 64 units wide except the 96 units given to Race Time.
        e.Graphics.DrawString("Laps", fontMedium, Brushes.Black, right_t - 352, y, sf)
        e.Graphics.DrawString("Race Time", fontMedium, Brushes.Black, right_t - 256, y, sf)


        ' The last four columns change order by race type: LAP + RaceTime puts Diff and Gap before
        ' Best Lap, while the other two put their best-lap column first.
        Select Case raceType
            Case "Best Lap"
                e.Graphics.DrawString("Best Lap", fontMedium, Brushes.Black, right_t - 192, y, sf)
                e.Graphics.DrawString("Diff", fontMedium, Brushes.Black, right_t - 128, y, sf)
                e.Graphics.DrawString("Gap", fontMedium, Brushes.Black, right_t - 64, y, sf)
                e.Graphics.DrawString("Ave Lap", fontMedium, Brushes.Black, right_t, y, sf)
            Case "Cont3"
                e.Graphics.DrawString("Cont3 Best Lap", fontMedium, Brushes.Black, right_t - 192, y, sf)
                e.Graphics.DrawString("Diff", fontMedium, Brushes.Black, right_t - 128, y, sf)
                e.Graphics.DrawString("Gap", fontMedium, Brushes.Black, right_t - 64, y, sf)
                e.Graphics.DrawString("Ave Lap", fontMedium, Brushes.Black, right_t, y, sf)
            Case "LAP + RaceTime"
                e.Graphics.DrawString("Diff", fontMedium, Brushes.Black, right_t - 192, y, sf)
                e.Graphics.DrawString("Gap", fontMedium, Brushes.Black, right_t - 128, y, sf)
                e.Graphics.DrawString("Best Lap", fontMedium, Brushes.Black, right_t - 64, y, sf)
                e.Graphics.DrawString("Ave Lap", fontMedium, Brushes.Black, right_t, y, sf)
        End Select

        yy = y + fontMedium.Height
        With dataTableMain
            ' Row x is drawn at yy + x * fontSmall.Height, e.g. the third row (x = 2) sits two
            ' small-font lines below the first. The printed position is x + 1, the row's place in
            ' dataTableMain.
            For x = 0 To .Rows.Count - 1

                e.Graphics.DrawString((x + 1).ToString, fontSmall, Brushes.Black, left_t + 25, yy + x * fontSmall.Height, sf)

                e.Graphics.DrawString("#" & .Rows.Item(x).Item("Car#").ToString, fontSmall, Brushes.Black, left_t + 40, yy + x * fontSmall.Height)

                e.Graphics.DrawString(.Rows.Item(x).Item("Name").ToString, fontSmall, Brushes.Black, left_t + 70, yy + x * fontSmall.Height)
                ' A null Laps value marks a non-starter: "--- DNS ---" goes into the Race Time
                ' column and the Laps column stays blank.
                If IsDBNull(.Rows.Item(x).Item("Laps")) Then
                    e.Graphics.DrawString("--- DNS ---", fontSmall, Brushes.Black, right_t - 256, yy + x * fontSmall.Height, sf)
                Else
                    e.Graphics.DrawString(.Rows.Item(x).Item("Laps").ToString, fontSmall, Brushes.Black, right_t - 352, yy + x * fontSmall.Height, sf)
                    e.Graphics.DrawString(.Rows.Item(x).Item("Race Time").ToString, fontSmall, Brushes.Black, right_t - 256, yy + x * fontSmall.Height, sf)

                End If

                Select Case raceType
                    Case "Best Lap"
                        ' Best Lap and AveLap are formatted to three decimals only when not null.
                        ' The Diff and Gap values are printed as they are in the table.
                        If Not IsDBNull(.Rows.Item(x).Item("Best Lap")) Then
                            e.Graphics.DrawString(CDbl(.Rows.Item(x).Item("Best Lap")).ToString("0.000"), fontSmall, Brushes.Black, right_t - 192, yy + x * fontSmall.Height, sf)
                        End If
                        e.Graphics.DrawString(.Rows.Item(x).Item("DiffB").ToString, fontSmall, Brushes.Black, right_t - 128, yy + x * fontSmall.Height, sf)
                        e.Graphics.DrawString(.Rows.Item(x).Item("GapB").ToString, fontSmall, Brushes.Black, right_t - 64, yy + x * fontSmall.Height, sf)
                        If Not IsDBNull(.Rows.Item(x).Item("AveLap")) Then
                            e.Graphics.DrawString(CDbl(.Rows.Item(x).Item("AveLap")).ToString("0.000"), fontSmall, Brushes.Black, right_t, yy + x * fontSmall.Height, sf)
                        End If
                    Case "Cont3"
                        If Not IsDBNull(.Rows.Item(x).Item("Best Lap")) Then
                            e.Graphics.DrawString(CDbl(.Rows.Item(x).Item("Best Lap")).ToString("0.000"), fontSmall, Brushes.Black, right_t - 192, yy + x * fontSmall.Height, sf)
                        End If
                        e.Graphics.DrawString(.Rows.Item(x).Item("DiffC").ToString, fontSmall, Brushes.Black, right_t - 128, yy + x * fontSmall.Height, sf)
                        e.Graphics.DrawString(.Rows.Item(x).Item("GapC").ToString, fontSmall, Brushes.Black, right_t - 64, yy + x * fontSmall.Height, sf)
                        If Not IsDBNull(.Rows.Item(x).Item("AveLap")) Then
                            e.Graphics.DrawString(CDbl(.Rows.Item(x).Item("AveLap")).ToString("0.000"), fontSmall, Brushes.Black, right_t, yy + x * fontSmall.Height, sf)
                        End If
                    Case "LAP + RaceTime"
                        e.Graphics.DrawString(.Rows.Item(x).Item("Diff").ToString, fontSmall, Brushes.Black, right_t - 192, yy + x * fontSmall.Height, sf)
                        e.Graphics.DrawString(.Rows.Item(x).Item("Gap").ToString, fontSmall, Brushes.Black, right_t - 128, yy + x * fontSmall.Height, sf)
                        If Not IsDBNull(.Rows.Item(x).Item("Best Lap")) Then
                            e.Graphics.DrawString(CDbl(.Rows.Item(x).Item("Best Lap")).ToString("0.000"), fontSmall, Brushes.Black, right_t - 64, yy + x * fontSmall.Height, sf)
                        End If
                        If Not IsDBNull(.Rows.Item(x).Item("AveLap")) Then
                            e.Graphics.DrawString(CDbl(.Rows.Item(x).Item("AveLap")).ToString("0.000"), fontSmall, Brushes.Black, right_t, yy + x * fontSmall.Height, sf)
                        End If
                End Select

            Next
        End With

        y = yy + x * fontSmall.Height + 3

        ' ラップ
        spanY = 390
        yReset = left_t
        numPrint = 0
        x = 0
        spanX = 80
        '縦項目
        numYPrint = 59
        mark = ""
        dataTableLap = New DataTable
        e.Graphics.DrawLine(Pens.Black, left_t, spanY - 3, right_t, spanY - 3)
        With dataTableMain
            ' yy is reused here as the row index of dataTableMain.
            For yy = 0 To .Rows.Count - 1
                If (yy > 0 And .Rows.Count <= 8) Then
                    numPrint = 0
                    x = x + 1
                End If
                numPrint = numPrint + 1
                If (numPrint > numYPrint) Then
                    numPrint = 0
                    x = x + 1
                End If
                ' Only the first space-separated word of the name is printed above the laps.
                str = Split(.Rows.Item(yy).Item("Name").ToString, " ")
                e.Graphics.DrawString(str(0), fontLap, Brushes.Black, yReset + x * spanX, spanY + numPrint * fontLap.Height)

                ' A null session_id falls back to 0 for the query.
                targetId = 0
                If Not IsDBNull(dataTableMain.Rows.Item(yy).Item("session_id")) Then
                    targetId = dataTableMain.Rows.Item(yy).Item("session_id")
                End If

                sql = "select * from session_d where session_id = " & targetId.ToString & " order by lap"

                cmd = New SQLiteDataAdapter(sql, con)
                ' The lap table is reused for every entry, so its old rows are cleared before Fill
                ' loads this entry's laps in lap order.
                dataTableLap.Clear()
                cmd.Fill(dataTableLap)
                cmd.Dispose()

                ' Lap rows are printed from index 1, and that index is the printed lap number.
                ' Each lap line goes through the same wrap check as the names.
                For txx = 1 To dataTableLap.Rows.Count - 1
                    numPrint = numPrint + 1
                    If (numPrint > numYPrint) Then
                        numPrint = 0
                        x = x + 1
                    End If
                    ' lap_time is divided by 1000 and both values are compared as three-decimal
                    ' strings. For example 12345 becomes "12.345" and matches a Best Lap of
                    ' 12.345, so that lap gets "*". Every lap equal to the best is marked.
                    If CDbl(dataTableLap.Rows.Item(txx).Item("lap_time") / 1000).ToString("0.000") = CDbl(dataTableMain.Rows.Item(yy).Item("Best Lap")).ToString("0.000") Then
                        mark = "*"
                    Else
                        mark = ""
                    End If
                    ' The lap number is padded to 2 characters and the time to 6, e.g. lap 3 at
                    ' 9.876 prints as " 3  9.876". The monospaced font keeps these columns
                    ' aligned.
                    e.Graphics.DrawString(txx.ToString("#0").PadLeft(2) & " " & CDbl(dataTableLap.Rows.Item(txx).Item("lap_time") / 1000).ToString("0.000").PadLeft(6) & mark, fontLap, Brushes.Black, yReset + x * spanX, spanY + numPrint * fontLap.Height)
                Next
                numPrint = numPrint + 1
            Next
        End With
        ' The footer rule is one small-font line above the bottom margin, and the footer text is
        ' drawn at the margin edge, in the margin area below it.
        e.Graphics.DrawLine(Pens.Black, left_t, bottom_t - fontSmall.Height, right_t, bottom_t - fontSmall.Height)

        e.Graphics.DrawString("Printed by sytenix's Race", fontSmall, Brushes.Black, left_t, bottom_t)
        e.Graphics.DrawString(Now.ToString, fontSmall, Brushes.Black, left_t + 500, bottom_t)

        fontLarge.Dispose()
        fontMedium.Dispose()
        fontSmall.Dispose()
        fontLap.Dispose()
        sf.Dispose()
    End Sub

    ''' <summary>
    ''' Refreshes the result grid first so the result table matches the current selections, then
    ''' prints with the copies and printer chosen in the dialog.
    ''' </summary>
    Private Sub ButtonPrintResult_Click(sender As Object, e As EventArgs) Handles ButtonResultPrint.Click
        UpdateViewResult()

        ' Cancel returns before anything is printed.
        If (DialogCopies.ShowDialog() = DialogResult.Cancel) Then
            Exit Sub
        End If

        With PrintDocumentResult
            .DocumentName = ComboBoxResultClass.Text & " (" & ComboBoxResultRound.Text & ") Result"
            .PrinterSettings.Copies = DialogCopies.GetCopies
            .PrinterSettings.PrinterName = DialogCopies.GetPrinterName
        End With
        PrintDocumentResult.Print()

        ' The message box shows after Print() returns.
        MsgBox("印刷完了")

    End Sub

End Class
