Imports System.Data.SQLite

' Tests change the working directory, where the program keeps its files: one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class DatabaseTests

    <Fact>
    Public Sub RaceDatabaseIsCreatedEncryptedAndReopens()
        ' Each test works in a new temporary directory, because the database file is created in
        ' the working directory.
        Dim dir As String = Path.Combine(Path.GetTempPath(), "race-db-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        Dim old As String = Environment.CurrentDirectory
        Environment.CurrentDirectory = dir
        Try
            Dim db As New CDatabase(FormMain.AppModeType.Race)
            db.OpenDB()
            db.CloseDB()
            ' A plain SQLite file starts with these 15 characters, so a different header shows the
            ' file is not stored plain.
            Dim head As Byte() = File.ReadAllBytes(Path.Combine(dir, "race2.db")).Take(15).ToArray()
            Assert.NotEqual("SQLite format 3", System.Text.Encoding.ASCII.GetString(head))

            ' A second instance opens the same file and finds m_entry there, so the first open's
            ' schema was kept.
            Dim again As New CDatabase(FormMain.AppModeType.Race)
            again.OpenDB()
            Using cmd As SQLiteCommand = again.Connection.CreateCommand()
                cmd.CommandText = "select count(*) from sqlite_master where name = 'm_entry'"
                Assert.Equal(1L, CLng(cmd.ExecuteScalar()))
            End Using
            again.CloseDB()
        Finally
            ' Finally restores the working directory even when an assertion fails, so later tests
            ' run in the directory they expect.
            Environment.CurrentDirectory = old
        End Try
    End Sub

    <Fact>
    Public Sub PracticeDatabaseGivesAnEmptyHeaderForAMissingSessionAndVacuumsAfterAnImport()
        Dim dir As String = Path.Combine(Path.GetTempPath(), "lap-db-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        Dim old As String = Environment.CurrentDirectory
        Environment.CurrentDirectory = dir
        Try
            Dim db As New CDatabase(FormMain.AppModeType.Practice)
            db.OpenDB()
            ' Session 12345 has no laps, and its header is only a line break.
            Assert.Equal(vbCrLf, db.GetLapHeader(12345))

            ' Both lines use one transponder, and the lookup then returns Jiro from the second
            ' line.
            File.WriteAllText("tp.txt", "1234567" & vbTab & "Touring" & vbTab & "Taro" & vbLf & "1234567" & vbTab & "Touring" & vbTab & "Jiro" & vbLf)
            Dim tp As New TPInfo(db.Connection)
            Assert.True(tp.Import("tp.txt"))
            tp.getTPinfo("1234567")
            Assert.Equal("Jiro", tp.DriverName)
            ' Closing the file vacuums it, which fails while a read is left open.
            Using cmd As SQLiteCommand = db.Connection.CreateCommand()
                cmd.CommandText = "VACUUM"
                cmd.ExecuteNonQuery()
            End Using
            db.CloseDB()
        Finally
            Environment.CurrentDirectory = old
        End Try
    End Sub

End Class
