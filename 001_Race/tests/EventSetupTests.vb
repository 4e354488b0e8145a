Imports System.Data.SQLite
Imports System.Drawing.Printing
Imports System.Reflection

''' <summary>
''' Event setup (FormEvent and its dialogs) through the program's own classes, on FormMain's
''' database (race2.db in the working directory). Each test makes its own event.
''' </summary>
Public Class EventSetupTests

    Private Shared Function Con() As SQLiteConnection
        If FormMain.con.State <> ConnectionState.Open Then FormMain.mDecoder.DBOpen()
        Return FormMain.con
    End Function

    Private Shared Function Rows(sql As String) As DataRowCollection
        Dim dt As New DataTable
        Using da As New SQLiteDataAdapter(sql, Con())
            da.Fill(dt)
        End Using
        Return dt.Rows
    End Function

    ''' <summary>An event as ButtonEventAdd writes it, with classes as ButtonClassAdd numbers them.</summary>
    Private Shared Function NewEvent(name As String, ParamArray classes() As CRaceClass) As CEvent
        Dim ev As New CEvent(Con())
        ev.EventName = name
        ev.EventID = ev.GetNewEventId
        ev.Write()
        For i As Integer = 0 To classes.Length - 1
            classes(i).EventId = ev.EventID
            classes(i).ID = i + 1
            classes(i).Write(Con())
        Next
        ev.FindByID(ev.EventID)
        Return ev
    End Function

    Private Shared Function NewDriver(ev As CEvent, classId As Integer, tp As String, name As String) As CRaceDriver
        Dim d As New CRaceDriver With {.EventID = ev.EventID, .ClassID = classId, .TpNo = tp, .DriverName = name}
        d.Write(Con())
        Return d
    End Function

    ''' <summary>Runs a handler or routine the form keeps private, as its button would.</summary>
    Private Shared Sub Run(target As Object, name As String, ParamArray args() As Object)
        target.GetType().GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).Invoke(target, args)
    End Sub

    <Fact>
    Public Sub EventIsAddedEditedCopiedAndDeleted()
        Dim ev As CEvent = NewEvent("Spring Cup", New CRaceClass With {.ClassName = "Touring"})
        ev.EventName = "Spring Cup day 2"
        ev.QFRaceCount = 3
        ev.Update()

        ' Select, then Copy in DialogEventList: a new id, the classes under it, then the event row
        Dim copy As New CEvent(Con())
        copy.FindByID(ev.EventID)
        Assert.Equal(3, copy.QFRaceCount)
        copy.Copy()
        copy.Write()
        Dim copyId As Integer = copy.EventID
        copy.FindByID(copyId)
        Assert.NotEqual(ev.EventID, copyId)
        Assert.Equal("Spring Cup day 2 copy", copy.EventName)
        Assert.Equal("Touring", copy.ClassList.Single().ClassName)

        copy.Delete()
        copy.GetEventNameList()
        Assert.DoesNotContain(copy.EventNameList, Function(x) x.EventID = copyId)
        Assert.Contains(copy.EventNameList, Function(x) x.EventID = ev.EventID)
    End Sub

    <Fact>
    Public Sub ClassSettingsGoThroughTheClassDialogAndBack()
        Dim ev As CEvent = NewEvent("Class Cup")
        Race.My.MyProject.Forms.FormMain.mEvent.FindByID(ev.EventID)
        Dim c As New CRaceClass With {.EventId = ev.EventID, .ID = ev.GetMaxClassID + 1}

        Dim dlg As New DialogEventClass
        dlg.InitInfo(c)
        dlg.TextBoxClassName.Text = "Buggy"
        dlg.TextBoxQFDrivers.Text = "6"
        dlg.ComboBoxQF2FinalResultOrder.SelectedIndex = 3   ' QF -> Final by points
        dlg.ComboBoxQf2FinalVPoint.SelectedIndex = 1        ' of the best 2 rounds
        Run(dlg, "OK_Button_Click", Nothing, EventArgs.Empty)
        c.Write(Con())
        ' The same id again is refused, and the transaction it began does not stay open
        Assert.ThrowsAny(Of SQLiteException)(Sub() c.Write(Con()))
        Assert.True(Con().AutoCommit)

        ev.FindByID(ev.EventID)
        Dim saved As CRaceClass = ev.ClassList.Single()
        Assert.Equal("Buggy", saved.ClassName)
        Assert.Equal(6, saved.CPHeatMaxSize)
        Assert.Equal(CRaceClass.GridOrder.Point, saved.FinalGridOrder)
        Assert.Equal(2, saved.FinalPointNumber)
        dlg.InitInfo(saved)
        Assert.Equal(1, dlg.ComboBoxQf2FinalVPoint.SelectedIndex)

        saved.ClassName = "Buggy 2WD"
        saved.Update(Con())
        ev.FindByID(ev.EventID)
        Assert.Equal("Buggy 2WD", ev.ClassList.Single().ClassName)
        ev.ClassList.Single().Delete(Con())
        ev.FindByID(ev.EventID)
        Assert.Empty(ev.ClassList)
    End Sub

    <Fact>
    Public Sub DriverIsAddedSuggestedRenumberedAndDeleted()
        Dim ev As CEvent = NewEvent("Driver Cup", New CRaceClass With {.ClassName = "Touring"}, New CRaceClass With {.ClassName = "Buggy"})
        Dim tp As String = (5000000 + ev.EventID).ToString, name As String = "Taro " & ev.EventID
        Dim d As CRaceDriver = NewDriver(ev, 1, tp, name)
        Assert.False(d.ChkTpNumUnused(Con()))   ' DialogEventDriver refuses it again in this class

        ' A new entry in the other class: suggested from the past entry by its transponder
        Dim s As New CRaceDriver With {.EventID = ev.EventID, .ClassID = 2, .TpNo = tp}
        Assert.True(s.ChkTpNumUnused(Con()))
        Assert.True(s.Sugest(Con()))
        Assert.Equal(name, s.DriverName)
        Assert.Equal(tp, s.Sugest(Con(), "", name, "", "").Single().TpNo)

        Dim e As New CRaceDriver
        e.Load(Con(), d.ID)
        e.DriverName = name & " Y"
        e.Update(Con())
        ' DialogEventDriverChangeTPN's OK, then the edit dialog's menu handler
        FormMain.mDecoder.mDB.ChangeTPN(tp, "T" & tp.Substring(1), ev.EventID, 1)
        e.Load(Con(), d.ID)
        Assert.Equal("T" & tp.Substring(1), e.TpNo)
        Assert.Equal(name & " Y", e.DriverName)

        e.Delete(Con())
        Assert.Equal(0, Rows("select * from m_entry where id = " & d.ID).Count)
    End Sub

    <Fact>
    Public Sub TransponderBoxUpperCasesWhereTheCaretIs()
        Dim dlg As New DialogEventDriver
        With dlg.TextBoxTpNo
            .Text = "12"
            .SelectionStart = 2
            .SelectedText = "a"
            .SelectedText = "3"
            Assert.Equal("12A3", .Text)
        End With
    End Sub

    <Fact>
    Public Sub ImportReplacesTheClassFromATabSeparatedList()
        Dim ev As CEvent = NewEvent("Import Cup", New CRaceClass With {.ClassName = "Touring"})
        NewDriver(ev, 1, "6660000", "Before import")
        Dim file As String = Path.Combine(Path.GetTempPath(), "list_import_" & Guid.NewGuid().ToString("N") & ".txt")
        IO.File.WriteAllText(file, "6660001" & vbTab & "Ｊｉｒｏ　Ｓａｔｏ" & vbTab & "ｻﾄｳ" & vbTab & "Ｔｅａｍ　Ｂ" & vbLf &
                                   "6660002" & vbTab & "Goro" & vbTab & "いとう" & vbLf &
                                   "6660003" & vbLf, New Text.UTF8Encoding(False))

        Call New CRaceDriver().DriverListImport(Con(), ev.EventID, 1, file)

        Dim r As DataRowCollection = Rows("select tp_no, driver_name, driver_memo, driver_team from m_entry where event_id = " & ev.EventID & " order by tp_no")
        Assert.Equal(2, r.Count)
        Assert.Equal("6660001|Jiro Sato|サトウ|Team B", String.Join("|", r(0).ItemArray))
        Assert.Equal("6660002|Goro|イトウ|", String.Join("|", r(1).ItemArray))
    End Sub

    <Fact>
    Public Sub GroupingMakesCpQfAndFinalHeatsOfThisEventOnly()
        Dim other As CEvent = NewEvent("Other Cup", New CRaceClass With {.ClassName = "Touring"})
        Dim small As New CRaceClass With {.ClassName = "Touring", .CPHeatMaxSize = 2, .QFHeatMaxSize = 2, .QFGridOrder = CRaceClass.GridOrder.BestLap,
                                          .FinalHeatMaxSizeA = 2, .FinalHeatMaxSize = 2}
        Dim ev As CEvent = NewEvent("Grouping Cup", small, New CRaceClass With {.ClassName = "Buggy", .FinalHeatMaxSize = 2})
        For n As Integer = 1 To 5
            NewDriver(ev, 1, "777000" & n, "Driver " & n)
            ' CP results (round 0): the later the entry, the faster its best lap
            Using cmd As SQLiteCommand = Con().CreateCommand()
                cmd.CommandText = "insert into result_best(event_id, class_id, round_cd, tp_no, best_lap) values(" & ev.EventID & ", 1, 0, '777000" & n & "', " & (30000 - n * 1000) & ")"
                cmd.ExecuteNonQuery()
            End Using
        Next
        NewDriver(ev, 2, "7770009", "Buggy driver")
        Race.My.MyProject.Forms.FormMain.mEvent.FindByID(ev.EventID)
        Dim f As New FormEvent

        Run(f, "SetOrderType", 0, CRaceClass.GridOrder.Input)   ' DialogGroupingOrder: input order
        Run(f, "GroupingCP")
        Run(f, "GroupingQF")
        Run(f, "GroupingFinal")

        Dim heats = Function(col As String) String.Join(",", Rows("select " & col & "_heat || ':' || " & col & "_car_no from m_entry where event_id = " & ev.EventID & " order by tp_no").Cast(Of DataRow)().Select(Function(x) x(0)))
        ' Five entries in heats of two, the extra places in the last heats, in entry order
        Assert.Equal("Heat 3:1,Heat 3:2,Heat 2:1,Heat 2:2,Heat 1:1,Heat 1:1", heats("cp"))
        ' QF by the CP ranking: the fastest first
        Assert.Equal("Heat 1:1,Heat 2:2,Heat 2:1,Heat 3:2,Heat 3:1,Heat 1:1", heats("qf"))
        Assert.Equal("Main A:1,Main A:2,Main B:1,Main B:2,Main C:1,Main A:1", heats("final"))
        Assert.Equal("3,3,3", String.Join(",", Rows("select cp_heat_count, qf_heat_count, final_heat_count from m_class where event_id = " & ev.EventID & " and id = 1")(0).ItemArray))
        ' One buggy driver in a main heat of 10 (later heats of 2): the one heat Main A
        Assert.Equal(1L, Rows("select final_heat_count from m_class where event_id = " & ev.EventID & " and id = 2")(0)(0))
        ' The same-named class of the other event keeps its count
        Assert.Equal(1L, Rows("select cp_heat_count from m_class where event_id = " & other.EventID)(0)(0))
    End Sub

    <Fact>
    Public Sub DroppedCardTakesItsSlotAndOkSavesHeatsAndCarNumbers()
        Dim ev As CEvent = NewEvent("Heat Cup", New CRaceClass With {.ClassName = "Touring"})
        For Each entry In {("8880001", "Heat 1", 1), ("8880002", "Heat 1", 2), ("8880003", "Heat 2", 1)}
            Dim d As New CRaceDriver With {.EventID = ev.EventID, .ClassID = 1, .TpNo = entry.Item1, .DriverName = entry.Item1, .QFHeat = entry.Item2, .QFCarNo = entry.Item3}
            d.Write(Con())
        Next
        Dim f As New FormHeatEdit With {.EventID = ev.EventID, .ClassID = 1, .RoundType = CDecoder.RoundCdType.rcQF}
        Run(f, "SetDriver")
        f.CleanUP()

        ' Heat 2's card dragged onto heat 1, car 1
        Dim card As UserControlDriver = f.Panel1.Controls.OfType(Of UserControlDriver)().Single(Function(x) x.TPN = "8880003")
        card.Location = New Point(5, 4)
        Run(card, "Card_MouseUp", card, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
        Run(f, "ButtonOK_Click", Nothing, EventArgs.Empty)

        Assert.Equal("8880003 Heat 1 1,8880001 Heat 1 2,8880002 Heat 1 3",
                     String.Join(",", Rows("select tp_no || ' ' || qf_heat || ' ' || qf_car_no from m_entry where event_id = " & ev.EventID & " order by qf_heat, qf_car_no").Cast(Of DataRow)().Select(Function(x) x(0))))
        Assert.Equal(1L, Rows("select qf_heat_count from m_class where event_id = " & ev.EventID)(0)(0))
    End Sub

    ''' <summary>PrintDocumentDriver's page handler, page after page as the printer asks for them.</summary>
    Private Shared Function EntryListPages(ev As CEvent) As Integer
        Race.My.MyProject.Forms.FormMain.mEvent.FindByID(ev.EventID)
        Dim f As New FormEvent
        Dim pages As Integer = 0
        Using sheet As New Bitmap(827, 1169), g As Graphics = Graphics.FromImage(sheet)
            Dim page As PrintPageEventArgs
            Do
                page = New PrintPageEventArgs(g, New Rectangle(100, 100, 627, 969), New Rectangle(0, 0, 827, 1169), Nothing)
                Run(f, "PrintDocumentDriver_PrintPage", f.PrintDocumentDriver, page)
                pages += 1
            Loop While page.HasMorePages AndAlso pages < 5
        End Using
        Return pages
    End Function

    <Fact>
    Public Sub EntryListGoesOnAsManyPagesAsItNeeds()
        Dim ev As CEvent = NewEvent("Entry List Cup", New CRaceClass With {.ClassName = "Touring"})
        For n As Integer = 1 To 120
            NewDriver(ev, 1, (9900000 + n).ToString, "Driver " & n.ToString("000"))
        Next
        ' Two columns of 55 rows a page: the class heading and 120 drivers fill two pages
        Assert.Equal(2, EntryListPages(ev))

        ' 54 drivers fill the first column under their heading; the next class heading starts the
        ' second column with its drivers, so the last of its 55 goes onto a second page
        ev = NewEvent("Entry List Cup 2", New CRaceClass With {.ClassName = "Touring"}, New CRaceClass With {.ClassName = "Buggy"})
        For n As Integer = 1 To 109
            NewDriver(ev, If(n <= 54, 1, 2), (9800000 + n).ToString, "Driver " & n.ToString("000"))
        Next
        Assert.Equal(2, EntryListPages(ev))
    End Sub

    <Fact>
    Public Sub ClassTabAndDriverImportDoNothingWithoutASelectedClass()
        Race.My.MyProject.Forms.FormMain.mEvent.FindByID(NewEvent("Cup without a class").EventID)
        Dim f As New FormEvent
        Run(f, "ButtonDriverImport_Click", Nothing, EventArgs.Empty)
        ' The class list emptied, as when the first class is deleted
        f.ComboBoxClass.Items.Add("1: Touring")
        f.ComboBoxClass.SelectedIndex = 0
        f.ComboBoxClass.SelectedIndex = -1
    End Sub

End Class
