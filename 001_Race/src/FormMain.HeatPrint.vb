' Prints one heat's results sheet, then writes event and class text files for it. The print button
' sets up PrintDocumentMain from a copies dialog and calls Print, which raises the PrintPage
' handler once per page. Each page gets a header and a results table from dataTableMain, followed
' by a grid of each car's lap times read from the session_d table over the connection con. Static
' variables in the handler hold the car and lap to resume from between page calls, and they are
' reset only when the grid finishes. After printing, the heat data, class list and event info are
' written to a csv folder beside the executable.
Imports System.Data.SQLite
Imports System.IO

Partial Public Class FormMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs once per printed page. Each call redraws the title, the column headings and the whole
    ''' results table, then continues the lap grid from car nRow2 and lap resumeLap. When the grid
    ''' runs out of columns, it saves those two statics, sets HasMorePages and returns early, so the
    ''' next call picks up where this one stopped.
    ''' </summary>
    Private Sub PrintDocumentMain2_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocumentMain.PrintPage
        'リストの最後の表示番号を保存
        Static nPage As Integer = 0
        Dim nRow As Integer
        ' Index in dataTableMain of the first car whose laps go on the next page; it is static so
        ' it survives between PrintPage calls.
        Static nRow2 As Integer = 0
        ' Index in session_d of the lap to resume the current car from; 1 means start from its
        ' first printed lap.
        Static resumeLap As Integer = 1

        'ページイメージの幅と高さ
        Dim leftMargin As Single = e.MarginBounds.Left
        Dim topMargin As Single = e.MarginBounds.Top
        Dim rightMargin As Single = e.MarginBounds.Right
        Dim bottomMargin As Single = e.MarginBounds.Bottom
        Dim bodyWidth As Single = rightMargin - leftMargin
        Dim bodyHeight As Single = bottomMargin - topMargin
        Dim fontTitle As New System.Drawing.Font("Arial", 18)
        Dim fontSub As New System.Drawing.Font("Arial", 8)
        Dim fontLap As New System.Drawing.Font("Arial", 10)
        Dim fontPrint As New System.Drawing.Font("Arial", 10)
        ' Used instead of fontPrint for laps whose error_flg is non-zero, so those laps print
        ' struck through.
        Dim fontDelete As New System.Drawing.Font("Arial", 10, FontStyle.Strikeout)

        '文字列のフォーマットオブジェクトを作成
        Dim sf As New System.Drawing.StringFormat()
        ' Far alignment makes each X passed with sf the right edge of the text, so numeric columns
        ' line up on their right-hand side.
        sf.Alignment = StringAlignment.Far

        '１ページの行数を数える
        nPage = nPage + 1

        '決勝種別
        Dim strRaceType = TextBoxRaceType.Text
        Select Case strRaceType
            Case "Best Lap"
                '固定
            Case "Cont3"
            Case "LAP + RaceTime"
        End Select

        ' ComboBoxClass.Text must contain a colon: the text between the first and second colon,
        ' trimmed, is printed as the class name.
        Dim sheetTitleH As Integer '左上のfontLab単位の数
        '左上タイトルを印刷
        Dim strClass() As String = ComboBoxClass.Text.Split(":")     'classから名称部を取り出す
        'fontTitle単位の高さの次の行からタイトル
        sheetTitleH = topMargin
        'Race名
        e.Graphics.DrawString(mEvent.EventName, fontSub, Brushes.Black, leftMargin, sheetTitleH)
        'Class-round-Heat
        e.Graphics.DrawString(strClass(1).Trim & "  -  " & ComboBoxRound.Text & "  -  " & ComboBoxHeat.Text, fontTitle, Brushes.Black, leftMargin, sheetTitleH + fontSub.Height)

        '右上ヘッダー
        'fontTitle単位の印刷済みの数の次の高さに罫線を印刷
        Dim headerH As Integer = sheetTitleH + fontSub.Height + fontTitle.Height + 3
        ' The rule sits 3 units below the title line; the race type is drawn right-aligned just
        ' above it, at the right margin.
        e.Graphics.DrawLine(Pens.Black, leftMargin, headerH, rightMargin, headerH)
        '決勝種別表示
        e.Graphics.DrawString(strRaceType, fontSub, Brushes.Black, rightMargin, headerH - fontSub.Height, sf)

        '下部に罫線を入れる
        e.Graphics.DrawLine(Pens.Black, leftMargin, bottomMargin - fontLap.Height, rightMargin, bottomMargin - fontLap.Height)
        'プリントしたときの著作権表示
        e.Graphics.DrawString("Printed by " + Me.Text, fontLap, Brushes.Black, leftMargin, bottomMargin)
        ' The print time is drawn 500 units right of the left margin, on the same line as the
        ' footer text below the bottom margin.
        e.Graphics.DrawString(Now.ToString(), fontLap, Brushes.Black, leftMargin + 500, bottomMargin)


        '行見出し

        '行見出しの次の行から１行目
        nRow = headerH + 13
        ' X positions drawn with sf are right edges at fixed offsets from the right margin, 64
        ' units apart. The data rows below use the same offsets, so a heading and its values must
        ' be moved together.
        e.Graphics.DrawString("Pos", fontSub, Brushes.Black, leftMargin + 25, nRow, sf)
        e.Graphics.DrawString("Name", fontSub, Brushes.Black, leftMargin + 70, nRow)
        e.Graphics.DrawString("Laps", fontSub, Brushes.Black, rightMargin - 352, nRow, sf)
        e.Graphics.DrawString("Race Time", fontSub, Brushes.Black, rightMargin - 256, nRow, sf)

        ' The heading set and the data columns depend on the race type text; a type matching none
        ' of these cases prints only Pos, Name, Laps and Race Time.
        Select Case strRaceType
            Case "Best Lap"
                e.Graphics.DrawString("Best Lap", fontSub, Brushes.Black, rightMargin - 192, nRow, sf)
                e.Graphics.DrawString("Diff", fontSub, Brushes.Black, rightMargin - 128, nRow, sf)
                e.Graphics.DrawString("Gap", fontSub, Brushes.Black, rightMargin - 64, nRow, sf)
                e.Graphics.DrawString("Ave Lap", fontSub, Brushes.Black, rightMargin, nRow, sf)
            Case "Cont. 3Lap Best"
                e.Graphics.DrawString("Cont3 Best", fontSub, Brushes.Black, rightMargin - 192, nRow, sf)
                e.Graphics.DrawString("Diff", fontSub, Brushes.Black, rightMargin - 128, nRow, sf)
                e.Graphics.DrawString("Gap", fontSub, Brushes.Black, rightMargin - 64, nRow, sf)
                e.Graphics.DrawString("Ave Lap", fontSub, Brushes.Black, rightMargin, nRow, sf)
            Case "LAP + RaceTime"
                e.Graphics.DrawString("Diff", fontSub, Brushes.Black, rightMargin - 192, nRow, sf)
                e.Graphics.DrawString("Gap", fontSub, Brushes.Black, rightMargin - 128, nRow, sf)
                e.Graphics.DrawString("Best Lap", fontSub, Brushes.Black, rightMargin - 64, nRow, sf)
                e.Graphics.DrawString("Ave Lap", fontSub, Brushes.Black, rightMargin, nRow, sf)
        End Select

        '次の行からプリント
        Dim nRowM As Integer = nRow + fontSub.Height

        '行見出しの次の行から個人データ印刷
        Dim i As Integer
        ' One line per car, in dataTableMain row order; the printed position is the row index plus
        ' one, so it reflects the table's row order.
        For i = 0 To dataTableMain.Rows.Count - 1
            e.Graphics.DrawString((i + 1).ToString(), fontLap, Brushes.Black, leftMargin + 25, nRowM + i * fontLap.Height, sf)
            e.Graphics.DrawString("#" & dataTableMain.Rows(i)("Car#").ToString(), fontLap, Brushes.Black, leftMargin + 40, nRowM + i * fontLap.Height)
            e.Graphics.DrawString(dataTableMain.Rows(i)("Name").ToString(), fontLap, Brushes.Black, leftMargin + 70, nRowM + i * fontLap.Height)
            ' A null Laps value prints DNS in the Race Time column and leaves Laps and Race Time
            ' blank.
            Select Case IsDBNull(dataTableMain.Rows(i)("Laps"))
                Case True
                    e.Graphics.DrawString("--- DNS ---", fontLap, Brushes.Black, rightMargin - 256, nRowM + i * fontLap.Height, sf)
                Case False
                    e.Graphics.DrawString((dataTableMain.Rows(i)("Laps").ToString), fontLap, Brushes.Black, rightMargin - 352, nRowM + i * fontLap.Height, sf)
                    e.Graphics.DrawString(dataTableMain.Rows(i)("Race Time").ToString, fontLap, Brushes.Black, rightMargin - 256, nRowM + i * fontLap.Height, sf)
            End Select
            Select Case strRaceType
                Case "Best Lap"
                    If Not IsDBNull(dataTableMain.Rows(i)("Best Lap")) Then
                        ' Times are converted to Double and printed with three decimals, e.g.
                        ' 12.3456 prints as 12.346, and a null leaves the cell empty. Diff and Gap
                        ' are printed as their stored text.
                        e.Graphics.DrawString(CDbl(dataTableMain.Rows(i)("Best Lap")).ToString("0.000"), fontLap, Brushes.Black, rightMargin - 192, nRowM + i * fontLap.Height, sf)
                    End If
                    e.Graphics.DrawString(dataTableMain.Rows(i)("DiffB").ToString, fontLap, Brushes.Black, rightMargin - 128, nRowM + i * fontLap.Height, sf)
                    e.Graphics.DrawString(dataTableMain.Rows(i)("GapB").ToString, fontLap, Brushes.Black, rightMargin - 64, nRowM + i * fontLap.Height, sf)
                    If Not IsDBNull(dataTableMain.Rows(i)("AveLap")) Then
                        e.Graphics.DrawString(CDbl(dataTableMain.Rows(i)("AveLap")).ToString("0.000"), fontLap, Brushes.Black, rightMargin, nRowM + i * fontLap.Height, sf)
                    End If
                Case "Cont. 3Lap Best"
                    If Not IsDBNull(dataTableMain.Rows(i)("Cont3")) Then
                        e.Graphics.DrawString(CDbl(dataTableMain.Rows(i)("Cont3")).ToString("0.000"), fontLap, Brushes.Black, rightMargin - 192, nRowM + i * fontLap.Height, sf)
                    End If
                    e.Graphics.DrawString(dataTableMain.Rows(i)("DiffC").ToString, fontLap, Brushes.Black, rightMargin - 128, nRowM + i * fontLap.Height, sf)
                    e.Graphics.DrawString(dataTableMain.Rows(i)("GapC").ToString, fontLap, Brushes.Black, rightMargin - 64, nRowM + i * fontLap.Height, sf)
                    If Not IsDBNull(dataTableMain.Rows(i)("AveLap")) Then
                        e.Graphics.DrawString(CDbl(dataTableMain.Rows(i)("AveLap")).ToString("0.000"), fontLap, Brushes.Black, rightMargin, nRowM + i * fontLap.Height, sf)
                    End If
                Case "LAP + RaceTime"
                    e.Graphics.DrawString(dataTableMain.Rows(i)("Diff").ToString, fontLap, Brushes.Black, rightMargin - 192, nRowM + i * fontLap.Height, sf)
                    e.Graphics.DrawString(dataTableMain.Rows(i)("Gap").ToString, fontLap, Brushes.Black, rightMargin - 128, nRowM + i * fontLap.Height, sf)
                    If Not IsDBNull(dataTableMain.Rows(i)("Best Lap")) Then
                        e.Graphics.DrawString(CDbl(dataTableMain.Rows(i)("Best Lap")).ToString("0.000"), fontLap, Brushes.Black, rightMargin - 64, nRowM + i * fontLap.Height, sf)
                    End If
                    If Not IsDBNull(dataTableMain.Rows(i)("AveLap")) Then
                        e.Graphics.DrawString(CDbl(dataTableMain.Rows(i)("AveLap")).ToString("0.000"), fontLap, Brushes.Black, rightMargin, nRowM + i * fontLap.Height, sf)
                    End If
            End Select
        Next

        '印刷中の行数から次の行位置を定義 fontLapの単位で一行空ける
        nRow = nRowM + i * fontLap.Height + 3
        '罫線を印刷
        e.Graphics.DrawLine(Pens.Black, leftMargin, nRow, rightMargin, nRow)
        nRow += fontPrint.Height '次の行
        Dim startX As Integer = leftMargin
        Dim wk As Integer = 0
        Dim wk2 As Integer = 0
        Dim unitX As Integer = 80
        Dim bestMark As String = ""
        Dim UnitY As Integer = 10
        Dim adjustValue As Integer
        Dim isAveLap As Integer = 0
        ' Number of grid rows left between the current Y and the footer rule, minus two. For
        ' example, with 653 units free and a 16-unit line height, 653/16 = 40.8 truncates to 40,
        ' giving 38.
        Dim endYlimit As Integer = Math.Truncate((bottomMargin - fontLap.Height - nRow) / fontPrint.Height) - 2
        Dim lapstr As String
        Dim dtmain_lap As DataTable = New DataTable
        Dim maxLaps As Integer = 0


        ' maxLaps is the highest non-null Laps value across all cars; it is used only to choose
        ' the grid layout.
        For k As Integer = 0 To dataTableMain.Rows.Count - 1
            If (IsDBNull(dataTableMain.Rows(k)("laps")) = False) Then
                If (maxLaps < CInt(dataTableMain.Rows(k)("laps"))) Then
                    maxLaps = dataTableMain.Rows(k)("laps")
                End If
            End If
        Next
        ' maxLaps holds the highest lap count. With at most 10 cars whose laps all fit
        ' one column, the grid uses 64-wide columns without lap numbers. Otherwise it uses 8
        ' columns of 80 with lap numbers.
        If dataTableMain.Rows.Count <= UnitY And maxLaps < (endYlimit - 2) Then
            isAveLap = 1
            unitX = 64
        Else
            isAveLap = 0
            unitX = 80
            UnitY = 8
        End If
        For i = nRow2 To dataTableMain.Rows.Count - 1
            ' In the compact layout every car after the first resets to row 0 of a new column, so
            ' each car gets a column of its own.
            If i > 0 And dataTableMain.Rows.Count <= UnitY And maxLaps < (endYlimit - 2) Then
                wk = 0
                wk2 = wk2 + 1
            End If
            ' wk is the row within the current column and wk2 the column index. The row is
            ' advanced before anything is drawn, and passing endYlimit wraps to row 0 of the next
            ' column.
            wk = wk + 1
            If wk > endYlimit Then
                wk = 0
                wk2 = wk2 + 1
            End If
            ' Columns are used up (10 per page in the compact layout, 8 otherwise). This car
            ' restarts on the next page from its first lap, with its number reprinted.
            If wk2 > UnitY - 1 Then
                nRow2 = i
                resumeLap = 1
                e.HasMorePages = True
                Exit Sub
            End If
            lapstr = "#" & dataTableMain.Rows(i)("Car#").ToString
            e.Graphics.DrawString(lapstr, fontPrint, Brushes.Black, startX + wk2 * unitX, nRow + wk * fontPrint.Height)

            '決勝で速いラップに*マークをつける。
            Dim session_id As Integer = 0
            ' A null session_id falls back to 0, and the lap query is run with that value.
            If Not IsDBNull(dataTableMain.Rows(i)("session_id")) Then
                session_id = dataTableMain.Rows(i)("session_id")
            End If
            '選択されたクラス、伝送表示種別の伝送データを読み込み
            Dim sqlstr_lap As String = "select * from session_d where session_id = " & session_id.ToString & " order by lap"
            '接続開始
            Dim da As New System.Data.SQLite.SQLiteDataAdapter(sqlstr_lap, con)
            ' One DataTable is reused for every car, so it is cleared before each Fill; otherwise
            ' rows of earlier cars would accumulate.
            dtmain_lap.Clear()
            da.Fill(dtmain_lap)
            da.Dispose()

            ' Lap index 0 of session_d is never printed, and j is taken as the lap number. A car
            ' split across pages resumes at the saved resumeLap instead of 1.
            For j As Integer = resumeLap To dtmain_lap.Rows.Count - 1
                wk = wk + 1
                If wk > endYlimit Then
                    wk = 0
                    wk2 = wk2 + 1
                End If
                ' Running out of columns mid-car saves lap j, so the next page reprints the car
                ' number and continues from this lap rather than from 1.
                If wk2 > UnitY - 1 Then
                    nRow2 = i
                    resumeLap = j
                    e.HasMorePages = True
                    Exit Sub
                End If
                Select Case strRaceType
                    Case "Best Lap", "LAP + RaceTime"
                        ' Only the lap whose index equals best_lap_at gets the '*' mark.
                        If j = dataTableMain.Rows(i)("best_lap_at") Then
                            bestMark = "*"
                        Else
                            bestMark = ""
                        End If
                    Case "Cont. 3Lap Best"
                        ' Three consecutive laps starting at cont_best_lap_at are marked; with
                        ' cont_best_lap_at = 4, laps 4, 5 and 6 get '*'.
                        If dataTableMain.Rows(i)("cont_best_lap_at") <= j And j <= dataTableMain.Rows(i)("cont_best_lap_at") + 2 Then
                            bestMark = "*"
                        Else
                            bestMark = ""
                        End If
                End Select
                Dim lapstr_h As String
                If isAveLap = 0 Then
                    ' lap_time is divided by 1000, so lap 5 with 62345 becomes " 5 62.345": the
                    ' lap number is padded to 2 characters and the time to 6. The compact layout
                    ' prints only "62.345".
                    lapstr_h = j.ToString("#0").PadLeft(2) & " " & CDbl(dtmain_lap.Rows(j)("lap_time") / 1000).ToString("0.000").PadLeft(6)
                Else
                    lapstr_h = CDbl(dtmain_lap.Rows(j)("lap_time") / 1000).ToString("0.000").PadLeft(6)
                End If
                lapstr = lapstr_h + bestMark
                ' A non-zero error_flg prints the lap in the strikeout font; the lap still takes
                ' its row, so the laps below keep their positions.
                Select Case dtmain_lap.Rows(j)("error_flg")
                    Case 0
                        e.Graphics.DrawString(lapstr, fontPrint, Brushes.Black, startX + wk2 * unitX, nRow + wk * fontPrint.Height)
                    Case Else
                        e.Graphics.DrawString(lapstr, fontDelete, Brushes.Black, startX + wk2 * unitX, nRow + wk * fontPrint.Height)
                End Select
            Next


            ' Lap and time adjustments each take one extra row below the laps. "+0;-0" forces a
            ' sign, so 1 prints as (LAP+1) and -5 as (-5sec).
            If Not IsDBNull(dataTableMain.Rows(i)("lap_adjust")) Then
                If Not dataTableMain.Rows(i)("lap_adjust") = 0 Then
                    wk = wk + 1
                    resumeLap = 1
                    adjustValue = dataTableMain.Rows(i)("lap_adjust")
                    e.Graphics.DrawString("(LAP" & adjustValue.ToString("+0;-0") & ")", fontPrint, Brushes.Black, startX + wk2 * unitX, nRow + wk * fontPrint.Height)
                End If
            End If
            If Not IsDBNull(dataTableMain.Rows(i)("time_adjust")) Then
                If Not dataTableMain.Rows(i)("time_adjust") = 0 Then
                    wk = wk + 1
                    resumeLap = 1
                    adjustValue = dataTableMain.Rows(i)("time_adjust")
                    e.Graphics.DrawString("(" & adjustValue.ToString("+0;-0") & "sec)", fontPrint, Brushes.Black, startX + wk2 * unitX, nRow + wk * fontPrint.Height)
                End If
            End If
            ' One more row is skipped after each car, leaving a blank line before the next car's
            ' number; resumeLap returns to 1 so the next car starts at its first lap.
            wk = wk + 1
            resumeLap = 1
        Next

        ''次に印刷すべきデータがあるか確認
        e.HasMorePages = False
        ' The grid finished, so the statics are cleared and the next print job starts from page
        ' count 0, the first car and lap 1.
        nPage = 0
        nRow2 = 0
        resumeLap = 1
    End Sub

    ''' <summary>
    ''' Asks for the number of copies and the printer, prints, then writes the export files;
    ''' cancelling the dialog prints and exports nothing.
    ''' </summary>
    Private Sub ButtonPraintMain_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonPrintMain.Click
        Try
            If (DialogCopies.ShowDialog = DialogResult.Cancel) Then
                Exit Sub
            End If

            ' Set to True before printing, whether or not the printing below succeeds.
            mDecoder.DirtyFlg = True
            With PrintDocumentMain
                .DocumentName = ComboBoxClass.Text & " (" & ComboBoxRound.Text & ") " & ComboBoxHeat.Text
                .PrinterSettings.Copies = DialogCopies.GetCopies
                .PrinterSettings.PrinterName = DialogCopies.GetPrinterName
                ' Print raises PrintPage once per page and returns after the last page, so the
                ' exports below run only after the document is generated. An exception here skips
                ' them and shows the error message.
                .Print()
            End With
            ExportTextDataHeat()
            ' ExportClassInfo and ExportEventInfo catch and log their own exceptions, so a failure
            ' in them still ends with the completion message.
            Call ExportClassInfo()
            Call ExportEventInfo()

            MsgBox("印刷完了")
        Catch ex As Exception
            MsgBox("印刷エラー")
            mLogger.PostExceptionLog("ButtonPraintMain_Click ", ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Writes eventInfo.txt: a tab-separated version header, the event name, then one tab-separated
    ''' line of year, month and day of Firstdate followed by EventDates; the file is overwritten
    ''' each time.
    ''' </summary>
    Private Sub ExportEventInfo()
        Try
            Dim str As String
            str = "#Event Info File" & vbTab & "v1" & vbNewLine
            str = str & mEvent.EventName & vbNewLine
            str = str & mEvent.Firstdate.ToString("yyyy") & vbTab & mEvent.Firstdate.ToString("MM") & vbTab & mEvent.Firstdate.ToString("dd") & vbTab & mEvent.EventDates.ToString
            Dim path As String
            ' The folder is csv plus EventID as four digits under the executable's directory, e.g.
            ' EventID 7 gives csv\0007; CreateDirectory does nothing if the folder already exists.
            path = IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location) & "\csv\" & mEvent.RaceIdentify.EventID.ToString("0000")
            Directory.CreateDirectory(path)
            My.Computer.FileSystem.WriteAllText(path & "\eventInfo.txt", str, False)
        Catch ex As Exception
            mLogger.PostExceptionLog("ExportEventInfo ", ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Writes classInfo.txt in the same folder: the version header followed by one class name per
    ''' line in ClassList order, overwriting any earlier file.
    ''' </summary>
    Private Sub ExportClassInfo()
        Try
            Dim i As Integer
            Dim str As String
            str = "#Class Info File" & vbTab & "v1" & vbNewLine
            For i = 0 To mEvent.ClassList.Count - 1
                str = str & mEvent.ClassList.Item(i).ClassName & vbNewLine
            Next


            Dim path As String
            path = IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location) & "\csv\" & mEvent.RaceIdentify.EventID.ToString("0000")
            Directory.CreateDirectory(path)
            My.Computer.FileSystem.WriteAllText(path & "\classInfo.txt", str, False)
        Catch ex As Exception
            mLogger.PostExceptionLog("ExportClassInfo ", ex.Message)
        End Try
    End Sub
End Class
