''' <summary>Reading the AC-062 .mdb through Form1's own code and the Jet stand-in.</summary>
Public Class ReadingTests
    Public Shared ReadOnly Fixture As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data", "ac062.mdb")

    <Fact>
    Public Sub PersonnelAktarLoadsEveryPersonWithTypesAndNulls()
        RunUi(Sub()
                  Using f = ShowForm()
                      f.TextBox1.Text = Fixture
                      CallPrivate(f, "PersonnelAktar")
                      f.Timer1.Enabled = False
                      Dim table = CType(PrivateField(f, "dsPers"), DataSet).Tables("Personnels")
                      Assert.Equal(3, CInt(PrivateField(f, "PersonelKayitSayisi")))
                      ' 230 columns, and the expected name at the last index, 229, show that every
                      ' column got the name ColumnNames read through SQLDescribeCol, right to the
                      ' end.
                      Assert.Equal(230, table.Columns.Count)
                      Assert.Equal("motion99", table.Columns(229).ColumnName)
                      Dim ayse = table.Rows(1)
                      Assert.Equal(1002.0, ayse("persid"))
                      Assert.Equal("Öztürk", ayse("surname"))
                      Assert.Equal(True, ayse("hexadecimal"))
                      ' A time-only field arrives as a full DateTime whose date part is the one
                      ' given here, not the current day.
                      Assert.Equal(New DateTime(1899, 12, 30, 8, 0, 0), ayse("time1"))
                      Assert.Equal(1, ayse("access"))
                      ' Assert.Same with DBNull.Value checks that empty fields come back as
                      ' DBNull, as Fill stores them, not as Nothing or an empty string.
                      Assert.Same(DBNull.Value, ayse("department"))
                      Assert.Same(DBNull.Value, ayse("phone"))
                      Assert.Equal("a3", ayse("address3"))
                      ' gate99, near the end of the columns, is checked on the third row, so
                      ' values stay lined up with their names across the whole width of every row.
                      Assert.Equal(True, table.Rows(2)("gate99"))
                  End Using
              End Sub)
    End Sub

    <Fact>
    Public Sub AWrongPathThrows()
        RunUi(Sub()
                  Using f = ShowForm()
                      f.TextBox1.Text = IO.Path.Combine(IO.Path.GetTempPath(), "missing.mdb")
                      ' CallPrivate rethrows the inner exception, so ThrowsAny sees what
                      ' PersonnelAktar itself throws: first for a path with no file, then for a
                      ' file that exists but is not an .mdb.
                      Assert.ThrowsAny(Of Exception)(Sub() CallPrivate(f, "PersonnelAktar"))
                      f.TextBox1.Text = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "xunit.core.dll")
                      Assert.ThrowsAny(Of Exception)(Sub() CallPrivate(f, "PersonnelAktar"))
                  End Using
              End Sub)
    End Sub
End Class
