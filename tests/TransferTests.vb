''' <summary>Jobs 6 to 10: the transfer from the Aktar button, against the SQL Server stand-in.</summary>
<Collection("SQL Server")>
Public Class TransferTests
    ''' <summary>
    ''' Shared by every test in the "SQL Server" collection. Its Data value goes to CreateDatabase
    ''' in the constructor and to DropDatabase in the test that needs the database gone.
    ''' </summary>
    Private ReadOnly Server As SqlServerFixture

    Public Sub New(server As SqlServerFixture)
        Me.Server = server
        ' xUnit makes a new instance of this class for each test, so the database is created again
        ' before every test. A test that needs it missing drops it itself.
        SqlServerFixture.CreateDatabase(server.Data)
    End Sub

    ''' <summary>Puts the fixture's path in the box, clicks Aktar and waits for the window to close.</summary>
    Private Shared Function Transfer(Optional gotForm As Action(Of Form1) = Nothing) As List(Of String)
        ' The closure fills this list so that the messages gathered inside the UI delegate can be
        ' returned to the caller.
        Dim seen As List(Of String) = Nothing
        RunUi(Sub()
                  Dim f = ShowForm()
                  f.TextBox1.Text = ReadingTests.Fixture
                  ' Answering returns each message shown while its delegate runs, as
                  ' "CAPTION|text" strings. The transfer counts as finished once the form is
                  ' disposed within WaitFor's limit of 120.
                  seen = Answering(Sub()
                                       f.Button3.PerformClick()
                                       Assert.True(WaitFor(Function() f.IsDisposed, 120))
                                   End Sub)
                  ' The callback runs only after the form has been disposed, so it can only read
                  ' values left on it, such as Label2's text.
                  If gotForm IsNot Nothing Then gotForm(f)
              End Sub)
        Return seen
    End Function

    ''' <summary>Runs one of Form1's transfer steps as Button3_Click does, on the default instance.</summary>
    Private Shared Sub RunStep(name As String)
        RunUi(Sub()
                  Using f = ShowForm()
                      f.TextBox1.Text = ReadingTests.Fixture
                      ' The step is called directly instead of through the click, so the default
                      ' instance is bound to this form as it would be when Button3_Click runs.
                      UseDefaultInstance(f)
                      ' A step run on its own must show no message at all; any shown text fails
                      ' the Empty assertion.
                      Assert.Empty(Answering(Sub() CallPrivate(f, name)))
                  End Using
              End Sub)
    End Sub

    <Fact>
    Public Sub WithoutSqlServerTheErrorShowsAndTheProgramEnds()
        ' The child process is given a fresh folder from NewFolder as MONO_REGISTRY_PATH, and with
        ' that registry the not-installed error is expected.
        Dim output = RunChild(New Dictionary(Of String, String) From {{"MONO_REGISTRY_PATH", SqlServerFixture.NewFolder()}}, "transfer", ReadingTests.Fixture)
        Assert.Contains("MessageBox: HATA|SQL SERVER KURULU DEĞİL! LÜTFEN PROGRAM SATICINIZLA GÖRÜŞÜNÜZ", output)
        ' The output ending in EXIT 0 shows that the process finished with code 0 after the
        ' message.
        Assert.EndsWith("EXIT 0", output)
    End Sub

    <Fact>
    Public Sub WithoutEACS63TheWarningShowsAndTheProgramEnds()
        ' The constructor created the database; dropping it here leaves the server running without
        ' it, which is the case that should show the warning.
        SqlServerFixture.DropDatabase(Server.Data)
        Dim output = RunChild(Nothing, "transfer", ReadingTests.Fixture)
        Assert.Contains("MessageBox: UYARI|Önce AC-063.Exe yi Çalıştırıp Veritabanı Oluşturun", output)
        Assert.EndsWith("EXIT 0", output)
    End Sub

    <Fact>
    Public Sub WithSQLEXPRESSRegisteredTheNamedInstanceIsUsed()
        ' The named instance gets its own data folder and its own database, so the transfer can
        ' succeed there.
        Dim named = SqlServerFixture.NewFolder()
        SqlServerFixture.CreateDatabase(named)
        ' The Finally block deletes the SQLEXPRESS key as well as killing the process, so later
        ' tests go back to using the default instance.
        Using express = SqlServerFixture.Start(named, "SQLEXPRESS", 14330)
            Try
                Transfer()
                ' Two gates on port 14330 and none on the default server show that the rows went
                ' only to the named instance.
                Assert.Equal(2, SqlServerFixture.Query("select * from Gates", "127.0.0.1,14330").Rows.Count)
                Assert.Equal(0, SqlServerFixture.Query("select * from Gates").Rows.Count)
            Finally
                express.Kill()
                Registry.LocalMachine.DeleteSubKey("Software\Microsoft\Microsoft SQL Server\SQLEXPRESS")
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub WithSQLEXPRESSRegisteredButNotAnsweringTheDefaultInstanceIsUsed()
        ' The key exists but no server answers behind it, so the transfer has to fall back to the
        ' default instance and still insert both gates.
        Registry.LocalMachine.CreateSubKey("Software\Microsoft\Microsoft SQL Server\SQLEXPRESS")
        Try
            Transfer()
        Finally
            ' The key is deleted before the assertion runs, so a failing check cannot leave it
            ' behind for other tests.
            Registry.LocalMachine.DeleteSubKey("Software\Microsoft\Microsoft SQL Server\SQLEXPRESS")
        End Try
        Assert.Equal(2, SqlServerFixture.Query("select * from Gates").Rows.Count)
    End Sub

    <Fact>
    Public Sub ActiveGatesNotYetThereAreInserted()
        ' The step runs twice. Ending with exactly gates 1 and 2 shows the second run added no
        ' duplicates.
        RunStep("KapiAktar")
        RunStep("KapiAktar")
        Dim gates = SqlServerFixture.Query("select * from Gates order by gateno")
        ' Each gateno is passed through CLng, so the comparison holds whatever integer width the
        ' column uses.
        Assert.Equal({1L, 2L}, gates.Rows.Cast(Of DataRow).Select(Function(r) CLng(r("gateno"))))
        Assert.Equal("Ana Giriş", gates.Rows(0)("name"))
        Assert.Equal(True, gates.Rows(0)("Voice"))
        Assert.Equal("Ornek1.wav", gates.Rows(1)("sesdosyaismi"))
    End Sub

    <Fact>
    Public Sub DepartmentsButTheAllDepartmentsRowAreInsertedOnce()
        ' The step runs twice here too. Only two departments remain, so the all-departments row is
        ' skipped and existing rows are not inserted again.
        RunStep("DepartmentAktar")
        RunStep("DepartmentAktar")
        Dim departments = SqlServerFixture.Query("select * from Departments")
        Assert.Equal({"MUHASEBE", "ÜRETİM"}, departments.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("department"))))
        Assert.Equal("1234", departments.Rows(0)("Password"))
    End Sub

    <Fact>
    Public Sub EveryScheduleIsInsertedOnTheRunDate()
        ' The step runs once. The expected times are built on today's date, so the result is
        ' checked against the day of the run.
        RunStep("KapisaatAktar")
        Dim schedules = SqlServerFixture.Query("select * from KapiSaat order by Persid")
        Assert.Equal(2, schedules.Rows.Count)
        ' 7:45 on DateTime.Today, built the same way the stored value is expected, so the test
        ' does not depend on which day it runs.
        Assert.Equal(DateTime.Today.AddHours(7).AddMinutes(45), schedules.Rows(0)("Zaman0"))
        Assert.Equal(DateTime.Today.AddHours(12), schedules.Rows(1)("Zaman1"))
        Assert.Equal(True, schedules.Rows(1)("Gun6"))
        Assert.Equal(True, schedules.Rows(0)("TarihAktif"))
        Assert.Equal(New DateTime(1900, 1, 1), schedules.Rows(0)("Tarih1"))
    End Sub

    <Fact>
    Public Sub PersonnelAreInsertedCountedAndASecondRunAddsNobody()
        Dim label = ""
        ' The callback copies Label2's text out of the closed form so the count can be checked
        ' afterwards.
        Dim seen = Transfer(Sub(f) label = f.Label2.Text)
        Assert.Contains("BİLGİ|3 Personel Veri Tabanına Aktarıldı.", seen)
        Assert.Equal("Aktarılan Personel Sayısı : 3", label)
        Dim people = SqlServerFixture.Query("select * from Personnels order by persid")
        Assert.Equal(3, people.Rows.Count)
        ' Ordering by persid puts the person filed under all departments second.
        Assert.Equal("TÜM DEPARTMANLAR", people.Rows(1)("department"))
        Assert.Equal("Yılmaz", people.Rows(0)("surname"))
        Assert.Equal(True, people.Rows(0)("gate2"))
        Assert.Equal(True, people.Rows(2)("gate99"))
        Assert.Equal(False, people.Rows(2)("gate2"))
        Assert.Equal("Ornek1.wav", people.Rows(2)("sesdosyaismi"))
        Assert.Equal(New DateTime(1900, 1, 1), people.Rows(2)("BirthDate"))
        ' One Mesaj row is written per person transferred: three here, and two in the failure test
        ' below.
        Assert.Equal(3, SqlServerFixture.Query("select * from Mesaj").Rows.Count)

        ' A second full transfer reports 0, and all three tables keep their totals, so each step
        ' skips rows that are already present.
        seen = Transfer()
        Assert.Contains("BİLGİ|0 Personel Veri Tabanına Aktarıldı.", seen)
        Assert.Equal(3, SqlServerFixture.Query("select * from Personnels").Rows.Count)
        Assert.Equal(2, SqlServerFixture.Query("select * from Gates").Rows.Count)
        Assert.Equal(2, SqlServerFixture.Query("select * from Departments").Rows.Count)
    End Sub

    <Fact>
    Public Sub SourceFlagsAndAddressesAreKeptAndAPersonThatCannotBeReadIsReportedAndSkipped()
        Dim seen As List(Of String) = Nothing
        RunUi(Sub()
                  Dim f = ShowForm()
                  f.TextBox1.Text = ReadingTests.Fixture
                  UseDefaultInstance(f)
                  ' After PersonnelAktar fills dsPers, its first table is edited in place. The
                  ' test then waits up to 60 for the form to close, collecting the messages shown
                  ' meanwhile.
                  CallPrivate(f, "PersonnelAktar")
                  Dim people = CType(PrivateField(f, "dsPers"), DataSet).Tables(0)
                  ' Row 0 keeps hexadecimal False, row 1 loses its address and row 2 loses sifre1.
                  ' The checks below expect False to be kept, an empty address to be stored, and
                  ' row 2 to be reported with a DBNull message.
                  people.Rows(0)("hexadecimal") = False
                  people.Rows(1)("address") = DBNull.Value
                  people.Rows(2)("sifre1") = DBNull.Value
                  seen = Answering(Sub() Assert.True(WaitFor(Function() f.IsDisposed, 60)))
              End Sub)
        Assert.Contains(seen, Function(shown) shown.Contains("DBNull"))
        Assert.Contains("BİLGİ|2 Personel Veri Tabanına Aktarıldı.", seen)
        Dim stored = SqlServerFixture.Query("select * from Personnels order by persid")
        ' Only 1001 and 1002 are stored, so the row without sifre1 is the one that was skipped.
        Assert.Equal({1001L, 1002L}, stored.Rows.Cast(Of DataRow).Select(Function(r) CLng(r("persid"))))
        Assert.Equal(False, stored.Rows(0)("hexadecimal"))
        Assert.Equal("", stored.Rows(1)("address"))
    End Sub

    <Fact>
    Public Sub FailedInsertsAreReportedAndTheRunGoesOn()
        ' Unique indexes, plus a seeded department with code 1 and a person with badge H1002, make
        ' one department insert and one personnel insert fail.
        SqlServerFixture.Query("create unique index OneCode on Departments (code); create unique index OneBadge on Personnels (persih);" &
                               "insert into Departments (department, code) values ('X', 1); insert into Personnels (persid, persih) values (9999, 'H1002')")
        Dim seen = Transfer()
        Assert.Contains("|Departman hata", seen)
        Assert.Contains(seen, Function(shown) shown.Contains("UNIQUE"))
        Assert.Contains("BİLGİ|2 Personel Veri Tabanına Aktarıldı.", seen)
        ' X comes from the setup and ÜRETİM was inserted. MUHASEBE is absent because its insert
        ' failed.
        Assert.Equal({"X", "ÜRETİM"}, SqlServerFixture.Query("select * from Departments").Rows.Cast(Of DataRow).Select(Function(r) CStr(r("department"))))
        ' 1002 is absent after the clash on H1002, while 1003 was still inserted after it, so one
        ' failure does not stop the run.
        Assert.Equal({1001L, 1003L, 9999L}, SqlServerFixture.Query("select persid from Personnels order by persid").Rows.Cast(Of DataRow).Select(Function(r) CLng(r("persid"))))
        Assert.Equal(2, SqlServerFixture.Query("select * from Mesaj").Rows.Count)
    End Sub
End Class
