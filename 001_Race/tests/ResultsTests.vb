''' <summary>
''' Results, points and lap check through the program's own classes, on sessions written the way
''' the decoder writes them (session_h, then session_d laps, then the header rebuilt from the laps
''' by LapEdit) in an event of their own in FormMain's database.
''' </summary>
Public Class ResultsTests

    Private db As CDatabase
    Private result As CResult
    Private ev As Integer

    Public Sub New()
        If FormMain.con.State <> ConnectionState.Open Then FormMain.mDecoder.DBOpen()
        db = FormMain.mDecoder.mDB
        result = New CResult(FormMain.con)
        Dim e As New CEvent(FormMain.con)
        ev = e.GetNewEventId()
        e.EventID = ev
        e.EventName = "Results " & ev
        e.Write()
        Dim c As New CRaceClass With {.ID = 1, .EventId = ev, .ClassName = "Touring"}
        c.Write(FormMain.con)
        For Each name As String In {"A", "B", "C"}
            Dim d As New CRaceDriver With {.EventID = ev, .ClassID = 1, .TpNo = Tp(name), .DriverName = name}
            d.Write(FormMain.con)
        Next
    End Sub

    Private Function Tp(ByVal name As String) As String
        Return ev & name
    End Function

    ''' <summary>A QF session of the given laps (ms) after lap 0; returns its session id.</summary>
    Private Function Run(ByVal name As String, ByVal round As Integer, ByVal ParamArray laps() As Integer) As Integer
        Dim h As New LapData With {.TPNum = Tp(name), .sessionID = db.GetSeq("session_id"), .eventID = ev, .classID = 1,
                                   .roundCd = CDecoder.RoundCdType.rcQF, .roundNum = round, .heatName = "Heat 1"}
        db.WriteSessionH(h)
        Dim t As Integer = 0
        db.WriteSessionD(h.TPNum, h.sessionID, "", 0, 40, 100, 0, 0, t, False)
        For i As Integer = 0 To laps.Length - 1
            t += laps(i)
            db.WriteSessionD(h.TPNum, h.sessionID, "", t, 40, 100, laps(i), i + 1, t, False)
        Next
        Dim edit As New LapEdit(FormMain.con)
        edit.getLapData(h.sessionID, 1)
        edit.UnDeleteLap()
        Return h.sessionID
    End Function

    ''' <summary>QF 1: A 5 laps in 55.0 s, B 5 laps in 55.6 s (best 10.8), C 4 laps; QF 2: B 5 laps in 54.7 s.</summary>
    Private Sub FirstRoundAndBsSecond()
        Run("A", 1, 11000, 11000, 11000, 11000, 11000)
        Run("B", 1, 10800, 11200, 11200, 11200, 11200)
        Run("C", 1, 11500, 11500, 11500, 11500)
        Run("B", 2, 10900, 11000, 10900, 11000, 10900)
    End Sub

    Private Function Names(ByVal table As DataTable) As String
        Return String.Join(",", table.Rows.Cast(Of DataRow)().Select(Function(r) r("Name").ToString()))
    End Function

    <Fact>
    Public Sub RoundResultRanksByLapsAndTimeAndTheTotalTakesEachDriversBestRound()
        FirstRoundAndBsSecond()

        result.SummaryResultByRound(ev, 1, CDecoder.RoundCdType.rcQF, 1, CRaceClass.RaceType.LapAndTime)
        With result.DataTableResult
            Assert.Equal("A,B,C", Names(result.DataTableResult))
            Assert.Equal("00:00:55.000", CStr(.Rows(0)("Race Time")))
            Assert.Equal("-0.200", CStr(.Rows(1)("DiffB")))
        End With

        db.SummarizeResultBest(ev, 1, CDecoder.RoundCdType.rcQF)
        result.SummaryResultByRoundTotal(ev, 1, CDecoder.RoundCdType.rcQF, CRaceClass.RaceType.LapAndTime)
        With result.DataTableResultTotal
            Assert.Equal("B,A,C", Names(result.DataTableResultTotal))
            Assert.Equal("00:00:54.700", CStr(.Rows(0)("Race Time")))
            Assert.Equal(2L, CLng(.Rows(0)("RT")))
        End With
    End Sub

    ''' <summary>
    ''' 155 for the winner, then 153, 152...; a driver level on laps and time with the one ahead gets
    ''' the same points; the total over n effective rounds adds each driver's n best rounds, and a
    ''' level total goes to the better time of the best round.
    ''' </summary>
    <Fact>
    Public Sub PointsScoreEachRoundAndTotalTheBestEffectiveRounds()
        FirstRoundAndBsSecond()
        Run("A", 2, 11300, 11300, 11300, 11300, 11300)
        Run("C", 2, 11300, 11300, 11300, 11300, 11300)

        result.PointDeleteResult(ev, 1, 1)
        result.PointSummaryResult(ev, 1, 1, 2, 1)
        result.SelectResultPoint(ev, 1, 1, 1)
        Assert.Equal("B,A,C", Names(result.DataTableResultTotalPoint))
        Assert.Equal({155, 153, 153, 155, 152, 153},
                     result.DataTableResultTotalPoint.Rows.Cast(Of DataRow)().OrderBy(Function(x) x("Name")).SelectMany(Function(x) {CInt(x("Point1")), CInt(x("Point2"))}))
        Assert.Equal({155, 155, 153}, result.DataTableResultTotalPoint.Rows.Cast(Of DataRow)().Select(Function(x) CInt(x("Total1"))))
        Assert.Equal(0L, CLng(result.DataTableResultTotalPoint.Rows(1)("valid_point2")))

        result.PointDeleteResult(ev, 1, 1)
        result.PointSummaryResult(ev, 1, 1, 2, 2)
        result.SelectResultPoint(ev, 1, 1, 2)
        Assert.Equal("B,A,C", Names(result.DataTableResultTotalPoint))
        Assert.Equal({308, 308, 305}, result.DataTableResultTotalPoint.Rows.Cast(Of DataRow)().Select(Function(x) CInt(x("Total2"))))
    End Sub

    ''' <summary>
    ''' A result or total print that fails on its first page (no class chosen) leaves the next print
    ''' of 51 rows to start on page 1, so it goes on to the second page for rows 51 on.
    ''' </summary>
    <Fact>
    Public Sub ResultPrintsAfterAFailedOneStartAgainOnPageOne()
        Dim f As FormMain = Global.Race.My.MyProject.Forms.FormMain
        f.mEvent.FindByID(ev)
        GetType(FormMain).GetMethod("UpdateRaceSelectComboBox", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, Nothing)
        Using bmp As New Bitmap(850, 1100), g As Graphics = Graphics.FromImage(bmp)
            For Each p In {(f.ComboBoxResultClass, "PrintDocumentResult_PrintPage", f.mResult.DataTableResult),
                           (f.ComboBoxResultTotalClass, "PrintDocumentResultTotal_PrintPage", f.mResult.DataTableResultTotal)}
                Dim page = Function()
                               Dim e As New Printing.PrintPageEventArgs(g, New Rectangle(50, 50, 750, 1000), New Rectangle(0, 0, 850, 1100), Nothing)
                               GetType(FormMain).GetMethod(p.Item2, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, {f, e})
                               Return e.HasMorePages
                           End Function
                p.Item1.SelectedIndex = -1
                Assert.Throws(Of Reflection.TargetInvocationException)(Function() page())
                p.Item1.SelectedIndex = 0
                While p.Item3.Rows.Count < 51
                    p.Item3.Rows.Add()
                End While
                Assert.True(page())
                Assert.False(page())
            Next
        End Using
    End Sub

    ''' <summary>
    ''' An event without QF rounds and a class without a points count leave FormMain's round combos
    ''' unselected: the summary and re-grouping buttons keep the points.
    ''' </summary>
    <Fact>
    Public Sub PointButtonsWithoutARoundChosenKeepThePoints()
        FirstRoundAndBsSecond()
        result.PointSummaryResult(ev, 1, 1, 2, 1)
        Dim f As FormMain = Global.Race.My.MyProject.Forms.FormMain
        f.mEvent.FindByID(ev)
        f.mEvent.QFRaceCount = 0
        f.ComboBoxPointResultTotalClass.Items.Clear()
        f.ComboBoxPointResultTotalClass.Items.Add(f.mEvent.CmbClassList(0))
        f.ComboBoxPointResultTotalClass.SelectedIndex = 0
        Assert.Equal(-1, f.ComboBoxPointRound.SelectedIndex)

        For Each button As String In {"ButtonPointSummary_Click", "ButtonPointReGrouping_Click"}
            GetType(FormMain).GetMethod(button, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, {f, EventArgs.Empty})
        Next
        Assert.Equal(3L, CLng(New SQLite.SQLiteCommand("select count(*) from result_point where event_id = " & ev, FormMain.con).ExecuteScalar()))
    End Sub

    <Fact>
    Public Sub PointsCountTheTimeAdjustInSecondsAndNothingForADeletedSession()
        Dim a As Integer = Run("A", 1, 11000, 11000, 11000, 11000, 11000)
        Dim b As Integer = Run("B", 1, 11100, 11100, 11100, 11100, 11100)
        db.UpdateSessionHAdjust(b, 0, -1)
        Run("C", 1, 11500, 11500, 11500, 11500, 11500)
        db.UpdateSessionHDelete(a, 1)

        result.PointDeleteResult(ev, 1, 1)
        result.PointSummaryResult(ev, 1, 1, 1, 1)
        result.SelectResultPoint(ev, 1, 1, 1)
        Assert.Equal("B,C,A", Names(result.DataTableResultTotalPoint))
        Assert.Equal({155, 153, 0}, result.DataTableResultTotalPoint.Rows.Cast(Of DataRow)().Select(Function(x) CInt(x("Point1"))))
        Assert.Equal("00:00:54.500", CStr(result.DataTableResultTotalPoint.Rows(0)("BestTime")))
    End Sub

    <Fact>
    Public Sub LapCheckShowsTheLapsAndADeletedLapLeavesTheSessionTotals()
        Dim s As Integer = Run("A", 1, 11000, 10800, 11500)
        Dim check As New CLapCheck(FormMain.con)
        Dim race As New CRaceIdentify With {.EventID = ev}

        Dim edit As New LapEdit(FormMain.con)
        edit.getLapData(s, 2)
        edit.DeleteLap()
        check.SelectSessionByTPN(race, 1, Tp("A"))
        Assert.Equal("2 (0)", CStr(check.DataTableSession.Rows(0)("Laps")))
        Assert.Equal(11.0, CDbl(check.DataTableSession.Rows(0)("BestLap")))
        check.SelectLapBySessionID(s)
        Assert.Equal({"OK", "OK", "NG", "OK"}, check.DataTableLap.Rows.Cast(Of DataRow)().Select(Function(x) x("Stat").ToString()))

        edit.UnDeleteLap()
        check.SelectSessionByTPN(race, 1, Tp("A"))
        Assert.Equal("3 (0)", CStr(check.DataTableSession.Rows(0)("Laps")))
        Assert.Equal(10.8, CDbl(check.DataTableSession.Rows(0)("BestLap")))
    End Sub

    <Fact>
    Public Sub SessionWithEveryLapDeletedIsEmptyAndATransponderOfAnotherClassIsInUse()
        Dim s As Integer = Run("A", 1, 11000)
        Dim edit As New CSessionEdit(FormMain.con)
        For lap As Integer = 1 To 0 Step -1
            edit.getLapData(s, lap)
            edit.DeleteLap()
        Next
        Dim check As New CLapCheck(FormMain.con)
        check.SelectSessionByTPN(New CRaceIdentify With {.EventID = ev}, 1, Tp("A"))
        Assert.Equal("0 (0)", CStr(check.DataTableSession.Rows(0)("Laps")))

        ' FormTpnEdit's new number: B's transponder, entered in a second class too, is refused
        Dim d As New CRaceDriver With {.EventID = ev, .ClassID = 2, .TpNo = Tp("B"), .DriverName = "B"}
        d.Write(FormMain.con)
        Assert.True(db.IsExistTPN(Tp("B"), New CRaceIdentify With {.EventID = ev}))
    End Sub

    ''' <summary>
    ''' FormMain's lap check with a CP session above a QF one: adjusting and voiding the QF session
    ''' re-totals the QF round, and a transponder change applies to the class the lap check shows.
    ''' </summary>
    <Fact>
    Public Sub LapCheckMenusActOnTheSelectedSessionsRoundAndTheShownClass()
        Dim cp As Integer = Run("A", 1, 11000, 11000)
        Run("A", 1, 10500, 10500)
        Using cmd As New SQLite.SQLiteCommand("update session_h set round_cd = 0 where session_id = " & cp, FormMain.con)
            cmd.ExecuteNonQuery()
        End Using
        Dim f As FormMain = Global.Race.My.MyProject.Forms.FormMain
        f.mEvent.RaceIdentify.EventID = ev
        f.mEvent.RaceIdentify.ClassID = 2
        f.ComboBoxLapCheckClass.Items.Clear()
        f.ComboBoxLapCheckClass.Items.Add("1:Touring")
        f.ComboBoxLapCheckClass.SelectedIndex = 0
        Dim menu = Sub(name As String) GetType(FormMain).GetMethod(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, {f, EventArgs.Empty})
        Dim qfLaps = Function() New SQLite.SQLiteCommand("select best_time_laps from result_best where round_cd = 1 and event_id = " & ev, FormMain.con).ExecuteScalar()
        ' Each dialog the menus open gets its input and OK: a lap adjustment of 1, a new transponder, OK to the void question.
        Dim ok As New Timer With {.Interval = 200}
        AddHandler ok.Tick, Sub()
                                Global.Race.My.MyProject.Forms.FormSessionEdit.TextBoxLapAdj.Text = "1"
                                Global.Race.My.MyProject.Forms.FormTpnEdit.TextBoxToTPN.Text = Tp("Z")
                                Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Modal).ToList().ForEach(Sub(x) x.DialogResult = DialogResult.OK)
                            End Sub
        ok.Start()
        Try
            f.DataGridViewLapCheckSession.Rows(1).Selected = True
            menu("ToolStripMenuItemEditSession_Click")
            Assert.Equal(3L, CLng(qfLaps()))
            f.DataGridViewLapCheckSession.Rows(1).Selected = True
            menu("ToolStripMenuItemDeleteSession_Click")
            Assert.Null(qfLaps())

            f.DataGridViewLapCheckDriver.Rows(0).Selected = True
            menu("ToolStripMenuItemChangeTPN_Click")
        Finally
            ok.Dispose()
        End Try
        Assert.Equal(1L, CLng(New SQLite.SQLiteCommand("select count(*) from m_entry where class_id = 1 and tp_no = '" & Tp("Z") & "'", FormMain.con).ExecuteScalar()))
    End Sub

End Class
