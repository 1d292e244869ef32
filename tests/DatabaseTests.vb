''' <summary>Form1's own SQL against the SQL Server stand-in.</summary>
<Collection("SQL Server")>
Public Class DatabaseTests
    Private ReadOnly Server As SqlServerFixture

    Public Sub New(server As SqlServerFixture)
        Me.Server = server
    End Sub

    <Fact>
    Public Sub EACS63IsFoundOnlyOnceCreated()
        ' Dropping EACS_63 first makes the first GetVeritabaniVarmi call meet a data folder
        ' without EACS_63.sqlite, whatever earlier tests in this collection created.
        SqlServerFixture.DropDatabase(Server.Data)
        RunUi(Sub()
                  Using f = ShowForm()
                      UseDefaultInstance(f)
                      Assert.False(CBool(CallPrivate(f, "GetVeritabaniVarmi")))
                      ' The database is created while the same form stays open, so the second call
                      ' shows that the check reads the server's current state and not a result
                      ' kept from the first call.
                      SqlServerFixture.CreateDatabase(Server.Data)
                      Assert.True(CBool(CallPrivate(f, "GetVeritabaniVarmi")))
                  End Using
              End Sub)
    End Sub

    <Fact>
    Public Sub ADepartmentWrittenIsThenFound()
        SqlServerFixture.CreateDatabase(Server.Data)
        RunUi(Sub()
                  Using f = ShowForm()
                      UseDefaultInstance(f)
                      Assert.False(CBool(CallPrivate(f, "DepartmanVarmi", "ÜRETİM")))
                      CallPrivate(f, "DepartmenKaydet", "ÜRETİM", "abc", True)
                      Assert.True(CBool(CallPrivate(f, "DepartmanVarmi", "ÜRETİM")))
                  End Using
              End Sub)
        ' Read back over a fresh SqlClient connection once the form is disposed; CreateDatabase
        ' started from an empty Departments, so row 0 is the department just written.
        Dim rows = SqlServerFixture.Query("select * from Departments")
        Assert.Equal("abc", rows.Rows(0)("Password"))
        Assert.Equal(True, rows.Rows(0)("code"))
    End Sub
End Class
