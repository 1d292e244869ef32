''' <summary>
''' Copies the Gates, Departments, KapiSaat and Personnels tables from an Access .mdb file, read
''' through Jet, into the EACS_63 SQL Server database. Button3_Click checks the chosen path, finds
''' the local SQL Server instance through the registry and confirms the target database exists. It
''' then copies gates, departments and KapiSaat rows in one blocking pass and enables Timer2.
''' Timer2's single tick loads Personnels into dsPers and starts Timer1, which inserts one person
''' per tick and finally shows the count. SQLSunucuAdi, settled before any insert, names the server
''' for every SQL call, and ComboBox1 picks the message language.
''' </summary>
Public Class Form1
    ''' <summary>
    ''' Set only by ComboBox1_SelectedIndexChanged: index 0 gives 3, index 1 gives 1 and index 2
    ''' gives 2. It chooses the captions set there and the message text in Button3_Click's registry
    ''' failure branches, which show a message only for 1 or 2.
    ''' </summary>
    Dim Language As Integer
    ''' <summary>
    ''' SQLVarmi and SQLAltAnahtar receive registry key names in Button3_Click purely as presence
    ''' tests. The assignment throws when the key is missing, and that exception, not the stored
    ''' text, decides the outcome.
    ''' </summary>
    Dim SQLVarmi As String = ""
    ''' <summary>
    ''' Server name for every SQL Server connection string in this class. Button3_Click sets it to
    ''' .\SQLEXPRESS or ".", and GetVeritabaniVarmi may replace it with ".". It must be settled
    ''' before KapiAktar or any other SQL method runs, because each builds its connection string
    ''' from the current value.
    ''' </summary>
    Dim SQLSunucuAdi As String
    Dim SQLAltAnahtar As String = ""
#Region "Personnels Variables"
    ''' <summary>
    ''' These class-level fields hold one Personnels row at a time. Timer1_Tick overwrites them from
    ''' dsPers on each tick and hands them to PersonelKaydet. After a tick they describe the last
    ''' row read, or a mix of that row and the previous one if a read threw partway.
    ''' </summary>
    Dim persid As Double
    Dim persih As String
    Dim persid1 As Double
    Dim persid2 As Double
    Dim persid3 As Double
    Dim persid4 As Double
    Dim hexadecimal As Boolean
    Dim name As String
    Dim surname As String
    Dim department As String
    Dim address As String
    Dim phone As String
    Dim mobil As String
    Dim access As Integer
    Dim credit As Integer
    Dim time As Boolean
    Dim time1 As Date
    Dim time2 As Date
    Dim time3 As Date
    Dim time4 As Date
    Dim time5 As Date
    Dim time6 As Date
    Dim time7 As Date
    Dim time8 As Date
    Dim sifre1 As Integer
    Dim sifre2 As Integer
    Dim apb As Boolean
    Dim state As Integer
    Dim picture As String
    Dim gate1 As Boolean
    Dim motion1 As Boolean
    Dim gate2 As Boolean
    Dim motion2 As Boolean
    Dim gate3 As Boolean
    Dim motion3 As Boolean
    Dim gate4 As Boolean
    Dim motion4 As Boolean
    Dim gate5 As Boolean
    Dim motion5 As Boolean
    Dim gate6 As Boolean
    Dim motion6 As Boolean
    Dim gate7 As Boolean
    Dim motion7 As Boolean
    Dim gate8 As Boolean
    Dim motion8 As Boolean
    Dim gate9 As Boolean
    Dim motion9 As Boolean
    Dim gate10 As Boolean
    Dim motion10 As Boolean
    Dim gate11 As Boolean
    Dim motion11 As Boolean
    Dim gate12 As Boolean
    Dim motion12 As Boolean
    Dim gate13 As Boolean
    Dim motion13 As Boolean
    Dim gate14 As Boolean
    Dim motion14 As Boolean
    Dim gate15 As Boolean
    Dim motion15 As Boolean
    Dim gate16 As Boolean
    Dim motion16 As Boolean
    Dim gate17 As Boolean
    Dim motion17 As Boolean
    Dim gate18 As Boolean
    Dim motion18 As Boolean
    Dim gate19 As Boolean
    Dim motion19 As Boolean
    Dim gate20 As Boolean
    Dim motion20 As Boolean
    Dim gate21 As Boolean
    Dim motion21 As Boolean
    Dim gate22 As Boolean
    Dim motion22 As Boolean
    Dim gate23 As Boolean
    Dim motion23 As Boolean
    Dim gate24 As Boolean
    Dim motion24 As Boolean
    Dim gate25 As Boolean
    Dim motion25 As Boolean
    Dim gate26 As Boolean
    Dim motion26 As Boolean
    Dim gate27 As Boolean
    Dim motion27 As Boolean
    Dim gate28 As Boolean
    Dim motion28 As Boolean
    Dim gate29 As Boolean
    Dim motion29 As Boolean
    Dim gate30 As Boolean
    Dim motion30 As Boolean
    Dim gate31 As Boolean
    Dim motion31 As Boolean
    Dim gate32 As Boolean
    Dim motion32 As Boolean
    Dim gate33 As Boolean
    Dim motion33 As Boolean
    Dim gate34 As Boolean
    Dim motion34 As Boolean
    Dim gate35 As Boolean
    Dim motion35 As Boolean
    Dim gate36 As Boolean
    Dim motion36 As Boolean
    Dim gate37 As Boolean
    Dim motion37 As Boolean
    Dim gate38 As Boolean
    Dim motion38 As Boolean
    Dim gate39 As Boolean
    Dim motion39 As Boolean
    Dim gate40 As Boolean
    Dim motion40 As Boolean
    Dim gate41 As Boolean
    Dim motion41 As Boolean
    Dim gate42 As Boolean
    Dim motion42 As Boolean
    Dim gate43 As Boolean
    Dim motion43 As Boolean
    Dim gate44 As Boolean
    Dim motion44 As Boolean
    Dim gate45 As Boolean
    Dim motion45 As Boolean
    Dim gate46 As Boolean
    Dim motion46 As Boolean
    Dim gate47 As Boolean
    Dim motion47 As Boolean
    Dim gate48 As Boolean
    Dim motion48 As Boolean
    Dim gate49 As Boolean
    Dim motion49 As Boolean
    Dim gate50 As Boolean
    Dim motion50 As Boolean
    Dim gate51 As Boolean
    Dim motion51 As Boolean
    Dim gate52 As Boolean
    Dim motion52 As Boolean
    Dim gate53 As Boolean
    Dim motion53 As Boolean
    Dim gate54 As Boolean
    Dim motion54 As Boolean
    Dim gate55 As Boolean
    Dim motion55 As Boolean
    Dim gate56 As Boolean
    Dim motion56 As Boolean
    Dim gate57 As Boolean
    Dim motion57 As Boolean
    Dim gate58 As Boolean
    Dim motion58 As Boolean
    Dim gate59 As Boolean
    Dim motion59 As Boolean
    Dim gate60 As Boolean
    Dim motion60 As Boolean
    Dim gate61 As Boolean
    Dim motion61 As Boolean
    Dim gate62 As Boolean
    Dim motion62 As Boolean
    Dim gate63 As Boolean
    Dim motion63 As Boolean
    Dim gate64 As Boolean
    Dim motion64 As Boolean
    Dim gate65 As Boolean
    Dim motion65 As Boolean
    Dim gate66 As Boolean
    Dim motion66 As Boolean
    Dim gate67 As Boolean
    Dim motion67 As Boolean
    Dim gate68 As Boolean
    Dim motion68 As Boolean
    Dim gate69 As Boolean
    Dim motion69 As Boolean
    Dim gate70 As Boolean
    Dim motion70 As Boolean
    Dim gate71 As Boolean
    Dim motion71 As Boolean
    Dim gate72 As Boolean
    Dim motion72 As Boolean
    Dim gate73 As Boolean
    Dim motion73 As Boolean
    Dim gate74 As Boolean
    Dim motion74 As Boolean
    Dim gate75 As Boolean
    Dim motion75 As Boolean
    Dim gate76 As Boolean
    Dim motion76 As Boolean
    Dim gate77 As Boolean
    Dim motion77 As Boolean
    Dim gate78 As Boolean
    Dim motion78 As Boolean
    Dim gate79 As Boolean
    Dim motion79 As Boolean
    Dim gate80 As Boolean
    Dim motion80 As Boolean
    Dim gate81 As Boolean
    Dim motion81 As Boolean
    Dim gate82 As Boolean
    Dim motion82 As Boolean
    Dim gate83 As Boolean
    Dim motion83 As Boolean
    Dim gate84 As Boolean
    Dim motion84 As Boolean
    Dim gate85 As Boolean
    Dim motion85 As Boolean
    Dim gate86 As Boolean
    Dim motion86 As Boolean
    Dim gate87 As Boolean
    Dim motion87 As Boolean
    Dim gate88 As Boolean
    Dim motion88 As Boolean
    Dim gate89 As Boolean
    Dim motion89 As Boolean
    Dim gate90 As Boolean
    Dim motion90 As Boolean
    Dim gate91 As Boolean
    Dim motion91 As Boolean
    Dim gate92 As Boolean
    Dim motion92 As Boolean
    ''' <summary>
    ''' From 93 to 95 the motion field comes before the gate field. PersonelKaydet's signature and
    ''' the call in Timer1_Tick use the same order, and that call passes arguments by position. Any
    ''' reordering must therefore be made in both places together, or gate and motion values swap.
    ''' </summary>
    Dim motion93 As Boolean
    Dim gate93 As Boolean
    Dim motion94 As Boolean
    Dim gate94 As Boolean
    Dim motion95 As Boolean
    Dim gate95 As Boolean
    Dim gate96 As Boolean
    Dim motion96 As Boolean
    Dim gate97 As Boolean
    Dim motion97 As Boolean
    Dim gate98 As Boolean
    Dim motion98 As Boolean
    Dim gate99 As Boolean
    Dim motion99 As Boolean
#End Region
    ''' <summary>
    ''' Each of these four flags turns True the first time its stage sees a source row, whether or
    ''' not that row is then inserted. They are never reset within a session.
    ''' </summary>
    Dim PersonelKayitVarmi As Boolean = False
    Dim KapiKayitVarmi As Boolean = False
    Dim DepartmanKayitVarmi As Boolean = False
    Dim KapiSaatKayitVarmi As Boolean = False
    ''' <summary>
    ''' Row cursor into dsPers for Timer1_Tick. PersonnelAktar resets it to 0 when the source table
    ''' has rows, and it only grows, by one per tick.
    ''' </summary>
    Dim index As Integer
    ''' <summary>
    ''' Number of rows in dsPers, set together with index in PersonnelAktar. Timer1_Tick stops once
    ''' index reaches it, and both keep their initial 0 when the source table is empty.
    ''' </summary>
    Dim PersonelKayitSayisi As Integer = 0
    ''' <summary>
    ''' Holds the Personnels rows read from the .mdb file. PersonnelAktar replaces it with the
    ''' filled DataSet, and Timer1_Tick reads Tables(0) by row position.
    ''' </summary>
    Dim dsPers As New DataSet
    ''' <summary>
    ''' Running count of persons this run added to the target. It is shown in Label2 during the run
    ''' and in the closing message.
    ''' </summary>
    Dim kayitedilenindex As Integer = 0
    ''' <summary>
    ''' End stops the process at once, even while a transfer is running. Rows already inserted stay
    ''' in the target, because each insert runs on its own connection with no surrounding
    ''' transaction.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        End
    End Sub
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' Once a transfer starts, both buttons stay disabled. Only the empty-path branch below
        ' turns them back on, so nothing in this class lets a second transfer start in the same
        ' session.
        Button3.Enabled = False
        Button1.Enabled = False
        ' The bar starts from 0 for each attempt, before the path is even checked.
        ProgressBar1.Value = 0
        ' An empty path stops here with a warning whose text follows ComboBox1; this includes the
        ' path Button1_Click leaves after a cancelled dialog. Index 2 shows no warning but still
        ' re-enables the buttons and returns.
        If TextBox1.Text = "" Then
            If ComboBox1.SelectedIndex = 0 Then
                MessageBox.Show("please Select Transfer File !", "UYARI", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ElseIf ComboBox1.SelectedIndex = 1 Then
                MessageBox.Show("Aktarılacak Dosyayı Seçiniz !", "UYARI", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ElseIf ComboBox1.SelectedIndex = 2 Then
            End If
            Button3.Enabled = True
            Button1.Enabled = True
            Exit Sub
        End If


        ' The registry under HKEY_LOCAL_MACHINE\Software\Microsoft is probed in three steps. A
        ' Microsoft SQL Server key and its MSSQL.1 subkey must exist, or the process ends. An
        ' SQLEXPRESS subkey then decides the server name.
        Dim MainKey As Microsoft.Win32.RegistryKey
        MainKey = Microsoft.Win32.Registry.LocalMachine
        Dim SubKey_Software As Microsoft.Win32.RegistryKey
        Dim SubKey_Microsoft As Microsoft.Win32.RegistryKey
        ' CreateSubKey opens the key when it exists and creates it otherwise, returning a writable
        ' key either way.
        SubKey_Microsoft = MainKey.CreateSubKey("Software\Microsoft")

        Try
            ' OpenSubKey returns Nothing for a missing key, so ToString throws a
            ' NullReferenceException. The Catch treats that as SQL Server being absent: it hides
            ' the form, shows a message and ends the process.
            SQLVarmi = SubKey_Microsoft.OpenSubKey("Microsoft SQL Server").ToString
        Catch ex As Exception
            Me.Hide()
            If Language = 1 Then
                MessageBox.Show("SQL SERVER KURULU DEĞİL! LÜTFEN PROGRAM SATICINIZLA GÖRÜŞÜNÜZ", "HATA", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ElseIf Language = 2 Then
                MessageBox.Show("СГЛ сервер не установлен! Просим вас связаться с программным продавцом", "ошибка", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            End
        End Try

        SubKey_Software = MainKey.CreateSubKey("Software\Microsoft\Microsoft SQL Server")

        Try
            ' The same pattern applies one level down. Without an MSSQL.1 subkey, the Catch
            ' reports an installation error and ends the process before any database work.
            SQLAltAnahtar = SubKey_Software.OpenSubKey("MSSQL.1").ToString()
        Catch ex As Exception
            Me.Hide()
            If Language = 1 Then
                MessageBox.Show("SQL SERVER KURULUM HATASI! LÜTFEN PROGRAM SATICINIZLA GÖRÜŞÜNÜZ", "HATA", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ElseIf Language = 2 Then
                MessageBox.Show("Ошибка в установке CГЛ сервера! Просим встретиться с программным продавцом", "ошибка", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            End
        End Try

        ' The Microsoft SQL Server key is opened again for the SQLEXPRESS probe; it is the same
        ' key the MSSQL.1 check used.
        SubKey_Software = MainKey.CreateSubKey("Software\Microsoft\Microsoft SQL Server")
        Try
            ' If the SQLEXPRESS subkey exists, the server name becomes the local named instance
            ' .\SQLEXPRESS. If it is missing, the exception selects the default local instance "."
            ' instead. A machine with only a default instance, for example, gets "." here.
            SQLAltAnahtar = SubKey_Software.OpenSubKey("SQLEXPRESS").ToString()
            SQLSunucuAdi = ".\SQLEXPRESS"
        Catch ex As Exception
            SQLSunucuAdi = "."
        End Try

        ' This runs before any copy, so every later SQL call uses the server name
        ' GetVeritabaniVarmi settles on. Without the EACS_63 database, the process ends with a
        ' message instead of failing inside the inserts.
        If GetVeritabaniVarmi() = False Then
            MessageBox.Show("Önce AC-063.Exe yi Çalıştırıp Veritabanı Oluşturun", "UYARI", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End
        End If
        ' The three copies run synchronously inside this click handler: gates first, then
        ' departments, then KapiSaat rows. The window does not respond until they finish. An
        ' exception from any of them leaves the handler before Timer2 is enabled, so the personnel
        ' stage never starts.
        KapiAktar()
        DepartmentAktar()
        KapisaatAktar()

        ' Label2 shows white on maroon while the bulk stage runs. Timer1_Tick switches it to black
        ' on silver when it finds the first new person.
        Label2.Visible = True
        Label2.BackColor = Color.Maroon
        Label2.ForeColor = Color.White
        If ComboBox1.SelectedIndex = 0 Then
            Label2.Text = "Transfer Process.Please Wait !"
        ElseIf ComboBox1.SelectedIndex = 1 Then
            Label2.Text = "Aktarma İşlemi Yapılıyor.Lütfen Bekleyiniz !"
        ElseIf ComboBox1.SelectedIndex = 2 Then
            Label2.Text = "Aktarma İşlemi Yapılıyor.Lütfen Bekleyiniz !"
        End If

        ' Personnel loading is deferred to Timer2's tick, which runs on a later message-loop turn
        ' after this handler has returned.
        Timer2.Enabled = True

    End Sub

    ''' <summary>
    ''' Copies every KapiSaat row from the source file into the target. Unlike gates and
    ''' departments, there is no existence check. Each source row becomes a new target row, and
    ''' running the transfer again against the same target adds the rows a second time.
    ''' </summary>
    Private Sub KapisaatAktar()

        Dim ConnectionString, Select_Command As String
        Dim OleConnection As System.Data.OleDb.OleDbConnection
        Dim OleAdapter As System.Data.OleDb.OleDbDataAdapter
        Dim OleKayit As DataSet
        Dim VTyolu As String = TextBox1.Text

        ' Jet connection to the file named in TextBox1, opened with Mode=Read so the source file
        ' is not written to. KapiAktar, DepartmentAktar and PersonnelAktar build the same string.
        ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;" & _
         "Data Source=" & VTyolu & ";Mode=Read;" & _
         "Persist Security Info=False;" & _
         "Jet OLEDB:Database Password=<DATABASE_PASSWORD>"
        'veri tabanı okunuyor
        OleConnection = New OleDb.OleDbConnection(ConnectionString)
        Select_Command = "Select * from KapiSaat"
        OleAdapter = New OleDb.OleDbDataAdapter(Select_Command, OleConnection)
        OleKayit = New DataSet
        ' Fill opens the closed connection, reads all rows into OleKayit and closes it again. No
        ' explicit Open or Close is needed, and the loop below works on the in-memory copy.
        OleAdapter.Fill(OleKayit, "KapiSaat")

        Dim Persid As Double
        Dim Kapiid As Integer
        Dim sira As Integer
        Dim Zaman0 As DateTime
        Dim Zaman1 As DateTime
        Dim Gun1 As Boolean
        Dim Gun2 As Boolean
        Dim Gun3 As Boolean
        Dim Gun4 As Boolean
        Dim Gun5 As Boolean
        Dim Gun6 As Boolean
        Dim Gun7 As Boolean
        For N As Integer = 0 To OleKayit.Tables(0).Rows.Count - 1

            ' The bar wraps instead of overflowing: once Value has reached Maximum, it goes back
            ' to 0 before the increment. With Maximum M, row M+1 resets the bar and then shows 1,
            ' so the bar shows activity rather than a fraction of the rows. Setting Value above
            ' Maximum would throw, and this check prevents that.
            If ProgressBar1.Value = ProgressBar1.Maximum Then
                ProgressBar1.Value = 0
            End If
            ProgressBar1.Value = ProgressBar1.Value + 1
            ' Set for every row read, so the closing summary appears even if every KapiSaat insert
            ' failed.
            KapiSaatKayitVarmi = True
            ' Each cell is converted implicitly to the variable's type with no DBNull check. A
            ' null cell throws out of the loop and out of Button3_Click, and later rows are not
            ' copied.
            Persid = OleKayit.Tables(0).Rows(N)("Persid")
            Kapiid = OleKayit.Tables(0).Rows(N)("Kapiid")
            sira = OleKayit.Tables(0).Rows(N)("sira")
            Zaman0 = OleKayit.Tables(0).Rows(N)("Zaman0")
            Zaman1 = OleKayit.Tables(0).Rows(N)("Zaman1")
            Gun1 = OleKayit.Tables(0).Rows(N)("Gun1")
            Gun2 = OleKayit.Tables(0).Rows(N)("Gun2")
            Gun3 = OleKayit.Tables(0).Rows(N)("Gun3")
            Gun4 = OleKayit.Tables(0).Rows(N)("Gun4")
            Gun5 = OleKayit.Tables(0).Rows(N)("Gun5")
            Gun6 = OleKayit.Tables(0).Rows(N)("Gun6")
            Gun7 = OleKayit.Tables(0).Rows(N)("Gun7")
            ' KapiSaatKaydet reports its own failures with a message box and returns, so one
            ' rejected row does not stop the loop.
            KapiSaatKaydet(Persid, Kapiid, sira, Zaman0, Zaman1, Gun1, Gun2, Gun3, Gun4, Gun5, Gun6, Gun7)
        Next

    End Sub


    ''' <summary>
    ''' Returns True when the target Personnels table already holds a row with this Persid.
    ''' Timer1_Tick calls it before an insert to skip existing persons, and again afterwards to
    ''' confirm the insert took effect.
    ''' </summary>
    Private Function PersonelVarmi(ByVal Persid As Double) As Boolean
        Dim ConnectionString, Select_Command As String
        Dim SqlConnection As System.Data.SqlClient.SqlConnection
        Dim SqlAdapter As System.Data.SqlClient.SqlDataAdapter
        Dim SqlKayit As DataSet

        ' Windows integrated security against EACS_63 on SQLSunucuAdi. Every target method builds
        ' this same string, so a change of server or database must be made in each of them.
        ConnectionString = "Server=" & SQLSunucuAdi & ";Database=EACS_63;Integrated Security=SSPI;user=sa"

        SqlConnection = New SqlClient.SqlConnection(ConnectionString)


        Select_Command = "Select Count(*) as sayi From Personnels where Persid=@Persid"
        SqlAdapter = New SqlClient.SqlDataAdapter(Select_Command, SqlConnection)
        ' Persid arrives as a Double and is bound as BigInt; whole numbers up to 2^53 convert
        ' exactly.
        SqlAdapter.SelectCommand.Parameters.Add("@Persid", SqlDbType.BigInt).Value = Persid
        SqlKayit = New DataSet
        ' SqlDataAdapter.Fill opens and closes the connection itself, so this method leaves no
        ' connection open.
        SqlAdapter.Fill(SqlKayit, "Personnels")

        ' Count(*) always returns exactly one row, so Rows(0) exists even when nothing matches.
        ' The comparison with 0 works on the boxed count through late binding.
        If SqlKayit.Tables(0).Rows(0).Item("sayi") > 0 Then
            Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' Same pattern as PersonelVarmi, keyed on Gates.gateno. KapiAktar uses it to skip gate numbers
    ''' already in the target.
    ''' </summary>
    Private Function KapiVarmi(ByVal KapiNo As Integer) As Boolean
        Dim ConnectionString, Select_Command As String
        Dim SqlConnection As System.Data.SqlClient.SqlConnection
        Dim SqlAdapter As System.Data.SqlClient.SqlDataAdapter
        Dim SqlKayit As DataSet

        ConnectionString = "Server=" & SQLSunucuAdi & ";Database=EACS_63;Integrated Security=SSPI;user=sa"

        SqlConnection = New SqlClient.SqlConnection(ConnectionString)

        Select_Command = "Select Count(*) as sayi From Gates where gateno=@gateno"
        SqlAdapter = New SqlClient.SqlDataAdapter(Select_Command, SqlConnection)
        ' The gate number is bound as Int, matching the Integer that KapiAktar reads from the
        ' source row.
        SqlAdapter.SelectCommand.Parameters.Add("@gateno", SqlDbType.Int).Value = KapiNo
        SqlKayit = New DataSet
        SqlAdapter.Fill(SqlKayit, "Gates")

        If SqlKayit.Tables(0).Rows(0).Item("sayi") > 0 Then
            Return True
        End If

        Return False
    End Function


    ''' <summary>
    ''' Same pattern, keyed on Departments.department. Whether names that differ only in case count
    ''' as equal depends on the target column's collation, not on this code.
    ''' </summary>
    Private Function DepartmanVarmi(ByVal Departman As String) As Boolean
        Dim ConnectionString, Select_Command As String
        Dim SqlConnection As System.Data.SqlClient.SqlConnection
        Dim SqlAdapter As System.Data.SqlClient.SqlDataAdapter
        Dim SqlKayit As DataSet

        ConnectionString = "Server=" & SQLSunucuAdi & ";Database=EACS_63;Integrated Security=SSPI;user=sa"
        SqlConnection = New SqlClient.SqlConnection(ConnectionString)

        Select_Command = "Select Count(*) as sayi From Departments where department=@department"
        SqlAdapter = New SqlClient.SqlDataAdapter(Select_Command, SqlConnection)
        ' A name longer than 50 characters is cut to 50 by the parameter size. DepartmenKaydet
        ' uses the same size, so the check and the insert see the same text.
        SqlAdapter.SelectCommand.Parameters.Add("@department", SqlDbType.NVarChar, 50).Value = Departman
        SqlKayit = New DataSet
        SqlAdapter.Fill(SqlKayit, "Departments")

        If SqlKayit.Tables(0).Rows(0).Item("sayi") > 0 Then
            Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' Inserts one KapiSaat row. Besides the copied values, it sets TarihAktif to 1 and fills
    ''' Tarih0 and Tarih1 with one fixed date text.
    ''' </summary>
    Private Sub KapiSaatKaydet(ByVal Persid As Double, ByVal Kapiid As Integer, ByVal sira As Integer, ByVal Zaman0 As DateTime, ByVal Zaman1 As DateTime, ByVal Gun1 As Boolean, ByVal Gun2 As Boolean, ByVal Gun3 As Boolean, ByVal Gun4 As Boolean, ByVal Gun5 As Boolean, ByVal Gun6 As Boolean, ByVal Gun7 As Boolean)
        Dim ConnectionString As String

        Dim SqlConnection As System.Data.SqlClient.SqlConnection
        Dim SqlKomut As System.Data.SqlClient.SqlCommand
        ConnectionString = "Server=" & SQLSunucuAdi & ";Database=EACS_63;Integrated Security=SSPI;user=sa"
        SqlConnection = New SqlClient.SqlConnection(ConnectionString)
        SqlKomut = New SqlClient.SqlCommand("Insert Into KapiSaat " & _
        "(Persid,Kapiid,sira,Zaman0,Zaman1,Gun1,Gun2,Gun3,Gun4,Gun5,Gun6,Gun7,TarihAktif,Tarih0,Tarih1) values (@Persid,@Kapiid,@sira,@Zaman0,@Zaman1,@Gun1,@Gun2,@Gun3,@Gun4,@Gun5,@Gun6,@Gun7,@TarihAktif,@Tarih0,@Tarih1)", SqlConnection)


        ' Persid goes from Double to BigInt, exact for whole numbers up to 2^53, as in
        ' PersonelVarmi.
        SqlKomut.Parameters.Add("@Persid", SqlDbType.BigInt).Value = Persid
        SqlKomut.Parameters.Add("@Kapiid", SqlDbType.Int).Value = Kapiid
        SqlKomut.Parameters.Add("@sira", SqlDbType.Int).Value = sira
        ' Only the short time text in the current culture is passed, so the date part of Zaman0
        ' and Zaman1 is dropped. The provider converts the text back to DateTime when the command
        ' runs.
        SqlKomut.Parameters.Add("@Zaman0", SqlDbType.DateTime).Value = Zaman0.ToShortTimeString
        SqlKomut.Parameters.Add("@Zaman1", SqlDbType.DateTime).Value = Zaman1.ToShortTimeString
        SqlKomut.Parameters.Add("@Gun1", SqlDbType.Bit).Value = Gun1
        SqlKomut.Parameters.Add("@Gun2", SqlDbType.Bit).Value = Gun2
        SqlKomut.Parameters.Add("@Gun3", SqlDbType.Bit).Value = Gun3
        SqlKomut.Parameters.Add("@Gun4", SqlDbType.Bit).Value = Gun4
        SqlKomut.Parameters.Add("@Gun5", SqlDbType.Bit).Value = Gun5
        SqlKomut.Parameters.Add("@Gun6", SqlDbType.Bit).Value = Gun6
        SqlKomut.Parameters.Add("@Gun7", SqlDbType.Bit).Value = Gun7
        ' The integer 1 is stored as a true bit. Tarih0 and Tarih1 receive the same fixed date
        ' text, which is converted to DateTime when the command runs.
        SqlKomut.Parameters.Add("@TarihAktif", SqlDbType.Bit).Value = 1
        SqlKomut.Parameters.Add("@Tarih0", SqlDbType.DateTime).Value = "01.01.1900"
        SqlKomut.Parameters.Add("@Tarih1", SqlDbType.DateTime).Value = "01.01.1900"

        ' Each call opens its own connection for one statement and closes it in Finally, whether
        ' or not the insert succeeded. A failure shows a fixed message with no detail, and the
        ' caller continues with the next row.
        Try
            SqlConnection.Open()
            SqlKomut.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show("Kapi hata")
        Finally
            SqlConnection.Close()
            SqlConnection.Dispose()
            SqlKomut.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Copies the departments the target does not yet have. Rows are matched by name through
    ''' DepartmanVarmi, so a department already present keeps its target Password and code values.
    ''' </summary>
    Private Sub DepartmentAktar()
        ' Departman adları veri tabanı kaydından okunacak
        Dim code As Boolean
        Dim ConnectionString, Select_Command As String
        Dim OleConnection As System.Data.OleDb.OleDbConnection
        Dim OleAdapter As System.Data.OleDb.OleDbDataAdapter
        Dim department As String
        Dim OleKayit As DataSet
        Dim Password As String
        Dim VTyolu As String = TextBox1.Text

        ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;" & _
         "Data Source=" & VTyolu & ";Mode=Read;" & _
         "Persist Security Info=False;" & _
         "Jet OLEDB:Database Password=<DATABASE_PASSWORD>"

        OleConnection = New OleDb.OleDbConnection(ConnectionString)
        ' The fixed all-departments row is left out of the copy.
        Select_Command = "Select * from Departments where department<>'TUM DEPARTMANLAR'"
        OleAdapter = New OleDb.OleDbDataAdapter(Select_Command, OleConnection)
        OleKayit = New DataSet
        OleAdapter.Fill(OleKayit, "Departments")
        For N As Integer = 0 To OleKayit.Tables(0).Rows.Count - 1

            If ProgressBar1.Value = ProgressBar1.Maximum Then
                ProgressBar1.Value = 0
            End If
            DepartmanKayitVarmi = True
            department = OleKayit.Tables(0).Rows(N)("department")
            ' Password and code are read without a DBNull check, like the department name. A null
            ' cell throws out of this loop and out of Button3_Click, so KapisaatAktar is not
            ' reached.
            Password = OleKayit.Tables(0).Rows(N)("Password")
            code = OleKayit.Tables(0).Rows(N)("code")
            ' Departments already in the target are skipped without touching the bar. Only new
            ' ones advance it, by the same wrap rule as in KapisaatAktar, and are inserted.
            If DepartmanVarmi(department) = False Then
                ProgressBar1.Value = ProgressBar1.Value + 1
                DepartmenKaydet(department, Password, code)
            End If
        Next

    End Sub
    ''' <summary>
    ''' Inserts one department with its password and code. A failure shows a fixed message and
    ''' returns, so DepartmentAktar goes on to the next row.
    ''' </summary>
    Private Sub DepartmenKaydet(ByVal Department As String, ByVal Password As String, ByVal code As Boolean)
        Dim ConnectionString As String

        Dim SqlConnection As System.Data.SqlClient.SqlConnection
        Dim SqlKomut As System.Data.SqlClient.SqlCommand
        ConnectionString = "Server=" & SQLSunucuAdi & ";Database=EACS_63;Integrated Security=SSPI;user=sa"
        SqlConnection = New SqlClient.SqlConnection(ConnectionString)
        SqlKomut = New SqlClient.SqlCommand("Insert Into Departments (department,Password,code) values (@department,@Password,@code)", SqlConnection)


        SqlKomut.Parameters.Add("@department", SqlDbType.NVarChar, 50).Value = Department
        SqlKomut.Parameters.Add("@Password", SqlDbType.NVarChar, 50).Value = Password
        SqlKomut.Parameters.Add("@code", SqlDbType.Bit).Value = code

        Try
            SqlConnection.Open()
            SqlKomut.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show("Departman hata")
        Finally
            SqlConnection.Close()
            SqlConnection.Dispose()
            SqlKomut.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Copies the source gates whose Active column equals 1 into the target, skipping gate numbers
    ''' the target already has. It runs first in Button3_Click, before departments and KapiSaat
    ''' rows.
    ''' </summary>
    Private Sub KapiAktar()

        ' Kapı adları ve genişlikleri veri tabanı kaydından okunacak
        Dim active As Boolean
        Dim ConnectionString, Select_Command As String
        Dim OleConnection As System.Data.OleDb.OleDbConnection
        Dim OleAdapter As System.Data.OleDb.OleDbDataAdapter
        Dim OleKayit As DataSet
        Dim gatename As String
        Dim duration As Integer
        Dim groupno As Integer
        Dim voice As Boolean
        Dim VTyolu As String = TextBox1.Text
        ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;" & _
         "Data Source=" & VTyolu & ";Mode=Read;" & _
         "Persist Security Info=False;" & _
         "Jet OLEDB:Database Password=<DATABASE_PASSWORD>"
        'veri tabanı okunuyor
        OleConnection = New OleDb.OleDbConnection(ConnectionString)
        ' Only rows passing this filter reach the loop; gates outside it are never copied,
        ' whatever their other values.
        Select_Command = "Select * from Gates where Active=1"
        OleAdapter = New OleDb.OleDbDataAdapter(Select_Command, OleConnection)
        OleKayit = New DataSet
        OleAdapter.Fill(OleKayit, "Gates")

        Dim gateno As Integer
        For N As Integer = 0 To OleKayit.Tables(0).Rows.Count - 1
            If ProgressBar1.Value = ProgressBar1.Maximum Then
                ProgressBar1.Value = 0
            End If
            KapiKayitVarmi = True
            ' gateno, name, duration, groupno, Voice and active are converted with no DBNull
            ' check. A null cell throws out of KapiAktar and out of Button3_Click, so neither
            ' departments nor KapiSaat rows are copied.
            gateno = OleKayit.Tables(0).Rows(N)("gateno")
            gatename = OleKayit.Tables(0).Rows(N)("name")
            duration = OleKayit.Tables(0).Rows(N)("duration")
            groupno = OleKayit.Tables(0).Rows(N)("groupno")
            voice = OleKayit.Tables(0).Rows(N)("Voice")
            active = OleKayit.Tables(0).Rows(N)("active")
            ' A gate number already in the target is skipped, and its target row is kept as is.
            ' Only new gates advance the bar.
            If KapiVarmi(gateno) = False Then
                ProgressBar1.Value = ProgressBar1.Value + 1
                KapiKaydet(gateno, gatename, duration, groupno, voice, active)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Inserts one gate. A failure shows a message and the caller goes on with the next gate.
    ''' </summary>
    Private Sub KapiKaydet(ByVal gateno As Integer, ByVal gatename As String, ByVal duration As Integer, ByVal groupno As Integer, ByVal voice As Boolean, ByVal active As Boolean)
        Dim ConnectionString As String

        Dim SqlConnection As System.Data.SqlClient.SqlConnection
        Dim SqlKomut As System.Data.SqlClient.SqlCommand
        ConnectionString = "Server=" & SQLSunucuAdi & ";Database=EACS_63;Integrated Security=SSPI;user=sa"
        SqlConnection = New SqlClient.SqlConnection(ConnectionString)
        ' Each inserted gate also gets sesdosyaismi set to one fixed sound file name, the same
        ' default PersonelKaydet writes for persons.
        SqlKomut = New SqlClient.SqlCommand("Insert Into Gates (gateno,[name],duration,groupno,Voice,active,sesdosyaismi) " & _
                                            "values (@gateno,@name,@duration,@groupno,@Voice,@active,@sesdosyaismi)", SqlConnection)

        SqlKomut.Parameters.Add("@gateno", SqlDbType.Int).Value = gateno
        SqlKomut.Parameters.Add("@name", SqlDbType.NVarChar, 150).Value = gatename
        SqlKomut.Parameters.Add("@duration", SqlDbType.Int).Value = duration
        SqlKomut.Parameters.Add("@groupno", SqlDbType.Int).Value = groupno
        SqlKomut.Parameters.Add("@Voice", SqlDbType.Bit).Value = voice
        SqlKomut.Parameters.Add("@active", SqlDbType.Bit).Value = active
        SqlKomut.Parameters.Add("@sesdosyaismi", SqlDbType.NVarChar, 255).Value = "Ornek1.wav"
        Try
            SqlConnection.Open()
            SqlKomut.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show("Kapi hata")
        Finally
            SqlConnection.Close()
            SqlConnection.Dispose()
            SqlKomut.Dispose()
        End Try

    End Sub
    ''' <summary>
    ''' Reads the whole source Personnels table in one Fill and hands it to Timer1, which inserts
    ''' one row per tick.
    ''' </summary>
    Private Sub PersonnelAktar()
        Dim ConnectionString, Select_Command As String
        Dim OleConnection As System.Data.OleDb.OleDbConnection
        Dim OleAdapter As System.Data.OleDb.OleDbDataAdapter
        Dim OleKayit As DataSet
        Dim VTyolu As String = TextBox1.Text

        ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;" & _
         "Data Source=" & VTyolu & ";Mode=Read;" & _
         "Persist Security Info=False;" & _
         "Jet OLEDB:Database Password=<DATABASE_PASSWORD>"
        'veri tabanı okunuyor
        OleConnection = New OleDb.OleDbConnection(ConnectionString)
        Select_Command = "Select * from Personnels"
        OleAdapter = New OleDb.OleDbDataAdapter(Select_Command, OleConnection)
        OleKayit = New DataSet
        OleAdapter.Fill(OleKayit, "Personnels")

        ' index and PersonelKayitSayisi are reset only when rows exist. Since a transfer runs once
        ' per session, they otherwise still hold their initial 0.
        If OleKayit.Tables(0).Rows.Count > 0 Then

            index = 0
            PersonelKayitSayisi = OleKayit.Tables(0).Rows.Count
            ' dsPers now refers to the filled DataSet. Its rows are read by position only, in
            ' whatever order the Jet query returned them, because the query has no ORDER BY.
            dsPers = OleKayit
        End If
        ' Timer1 starts even for an empty Personnels table, so that its first tick shows the
        ' summary and closes the form.
        Timer1.Enabled = True

    End Sub

    ''' <summary>
    ''' Inserts one person with every copied field, plus fixed defaults for the columns the source
    ''' does not supply. Timer1_Tick calls it only for a persid the target lacks.
    ''' </summary>
    Private Sub PersonelKaydet(ByVal persid As Double, ByVal persih As String, ByVal persid1 As Double, ByVal persid2 As Double, ByVal persid3 As Double, ByVal persid4 As Double, ByVal hexadecimal As Boolean, ByVal name As String, ByVal surname As String, ByVal department As String, ByVal address As String, ByVal phone As String, ByVal mobil As String, ByVal access As Integer, ByVal credit As Integer, ByVal time As Boolean, ByVal time1 As Date, ByVal time2 As Date, ByVal time3 As Date, ByVal time4 As Date, ByVal time5 As Date, ByVal time6 As Date, ByVal time7 As Date, ByVal time8 As Date, ByVal sifre1 As Integer, ByVal sifre2 As Integer, ByVal apb As Boolean, ByVal state As Integer, ByVal picture As String, ByVal gate1 As Boolean, ByVal motion1 As Boolean, ByVal gate2 As Boolean, ByVal motion2 As Boolean, ByVal gate3 As Boolean, ByVal motion3 As Boolean, ByVal gate4 As Boolean, ByVal motion4 As Boolean, ByVal gate5 As Boolean, ByVal motion5 As Boolean, ByVal gate6 As Boolean, ByVal motion6 As Boolean, ByVal gate7 As Boolean, ByVal motion7 As Boolean, ByVal gate8 As Boolean, ByVal motion8 As Boolean, ByVal gate9 As Boolean, ByVal motion9 As Boolean, ByVal gate10 As Boolean, ByVal motion10 As Boolean, ByVal gate11 As Boolean, ByVal motion11 As Boolean, ByVal gate12 As Boolean, ByVal motion12 As Boolean, ByVal gate13 As Boolean, ByVal motion13 As Boolean, ByVal gate14 As Boolean, ByVal motion14 As Boolean, ByVal gate15 As Boolean, ByVal motion15 As Boolean, ByVal gate16 As Boolean, ByVal motion16 As Boolean, ByVal gate17 As Boolean, ByVal motion17 As Boolean, ByVal gate18 As Boolean, ByVal motion18 As Boolean, ByVal gate19 As Boolean, ByVal motion19 As Boolean, ByVal gate20 As Boolean, ByVal motion20 As Boolean, ByVal gate21 As Boolean, ByVal motion21 As Boolean, ByVal gate22 As Boolean, ByVal motion22 As Boolean, ByVal gate23 As Boolean, ByVal motion23 As Boolean, ByVal gate24 As Boolean, ByVal motion24 As Boolean, ByVal gate25 As Boolean, ByVal motion25 As Boolean, ByVal gate26 As Boolean, ByVal motion26 As Boolean, ByVal gate27 As Boolean, ByVal motion27 As Boolean, ByVal gate28 As Boolean, ByVal motion28 As Boolean, ByVal gate29 As Boolean, ByVal motion29 As Boolean, ByVal gate30 As Boolean, ByVal motion30 As Boolean, ByVal gate31 As Boolean, ByVal motion31 As Boolean, ByVal gate32 As Boolean, ByVal motion32 As Boolean, ByVal gate33 As Boolean, ByVal motion33 As Boolean, ByVal gate34 As Boolean, ByVal motion34 As Boolean, ByVal gate35 As Boolean, ByVal motion35 As Boolean, ByVal gate36 As Boolean, ByVal motion36 As Boolean, ByVal gate37 As Boolean, ByVal motion37 As Boolean, ByVal gate38 As Boolean, ByVal motion38 As Boolean, ByVal gate39 As Boolean, ByVal motion39 As Boolean, ByVal gate40 As Boolean, ByVal motion40 As Boolean, ByVal gate41 As Boolean, ByVal motion41 As Boolean, ByVal gate42 As Boolean, ByVal motion42 As Boolean, ByVal gate43 As Boolean, ByVal motion43 As Boolean, ByVal gate44 As Boolean, ByVal motion44 As Boolean, ByVal gate45 As Boolean, ByVal motion45 As Boolean, ByVal gate46 As Boolean, ByVal motion46 As Boolean, ByVal gate47 As Boolean, ByVal motion47 As Boolean, ByVal gate48 As Boolean, ByVal motion48 As Boolean, ByVal gate49 As Boolean, ByVal motion49 As Boolean, ByVal gate50 As Boolean, ByVal motion50 As Boolean, ByVal gate51 As Boolean, ByVal motion51 As Boolean, ByVal gate52 As Boolean, ByVal motion52 As Boolean, ByVal gate53 As Boolean, ByVal motion53 As Boolean, ByVal gate54 As Boolean, ByVal motion54 As Boolean, ByVal gate55 As Boolean, ByVal motion55 As Boolean, ByVal gate56 As Boolean, ByVal motion56 As Boolean, ByVal gate57 As Boolean, ByVal motion57 As Boolean, ByVal gate58 As Boolean, ByVal motion58 As Boolean, ByVal gate59 As Boolean, ByVal motion59 As Boolean, ByVal gate60 As Boolean, ByVal motion60 As Boolean, ByVal gate61 As Boolean, ByVal motion61 As Boolean, ByVal gate62 As Boolean, ByVal motion62 As Boolean, ByVal gate63 As Boolean, ByVal motion63 As Boolean, ByVal gate64 As Boolean, ByVal motion64 As Boolean, ByVal gate65 As Boolean, ByVal motion65 As Boolean, ByVal gate66 As Boolean, ByVal motion66 As Boolean, ByVal gate67 As Boolean, ByVal motion67 As Boolean, ByVal gate68 As Boolean, ByVal motion68 As Boolean, ByVal gate69 As Boolean, ByVal motion69 As Boolean, ByVal gate70 As Boolean, ByVal motion70 As Boolean, ByVal gate71 As Boolean, ByVal motion71 As Boolean, ByVal gate72 As Boolean, ByVal motion72 As Boolean, ByVal gate73 As Boolean, ByVal motion73 As Boolean, ByVal gate74 As Boolean, ByVal motion74 As Boolean, ByVal gate75 As Boolean, ByVal motion75 As Boolean, ByVal gate76 As Boolean, ByVal motion76 As Boolean, ByVal gate77 As Boolean, ByVal motion77 As Boolean, ByVal gate78 As Boolean, ByVal motion78 As Boolean, ByVal gate79 As Boolean, ByVal motion79 As Boolean, ByVal gate80 As Boolean, ByVal motion80 As Boolean, ByVal gate81 As Boolean, ByVal motion81 As Boolean, ByVal gate82 As Boolean, ByVal motion82 As Boolean, ByVal gate83 As Boolean, ByVal motion83 As Boolean, ByVal gate84 As Boolean, ByVal motion84 As Boolean, ByVal gate85 As Boolean, ByVal motion85 As Boolean, ByVal gate86 As Boolean, ByVal motion86 As Boolean, ByVal gate87 As Boolean, ByVal motion87 As Boolean, ByVal gate88 As Boolean, ByVal motion88 As Boolean, ByVal gate89 As Boolean, ByVal motion89 As Boolean, ByVal gate90 As Boolean, ByVal motion90 As Boolean, ByVal gate91 As Boolean, ByVal motion91 As Boolean, ByVal gate92 As Boolean, ByVal motion92 As Boolean, ByVal motion93 As Boolean, ByVal gate93 As Boolean, ByVal motion94 As Boolean, ByVal gate94 As Boolean, ByVal motion95 As Boolean, ByVal gate95 As Boolean, ByVal gate96 As Boolean, ByVal motion96 As Boolean, ByVal gate97 As Boolean, ByVal motion97 As Boolean, ByVal gate98 As Boolean, ByVal motion98 As Boolean, ByVal gate99 As Boolean, ByVal motion99 As Boolean)
        Dim ConnectionString As String
        Dim SqlConnection As System.Data.SqlClient.SqlConnection
        Dim SqlKomut As System.Data.SqlClient.SqlCommand
        ConnectionString = "Server=" & SQLSunucuAdi & ";Database=EACS_63;Integrated Security=SSPI;user=sa"
        SqlConnection = New SqlClient.SqlConnection(ConnectionString)

        ' The column list and the VALUES list must match one for one. SqlClient binds parameters
        ' by name, so the Add calls below may come in any order. But every @name in VALUES needs
        ' an Add, or the insert fails and the server's message appears.
        SqlKomut = New SqlClient.SqlCommand("Insert Into Personnels " & _
        "(persid,persih,persid1,persid2,persid3,persid4,hexadecimal,[name],surname ,department ,address ,phone ,mobil ,access,credit,[time],time1,time2,time3,time4,time5,time6,time7,time8,sifre1,sifre2,apb,state,picture,gate1,motion1,gate2, motion2,gate3, motion3,gate4, motion4,gate5, motion5,gate6, motion6,gate7, motion7,gate8, motion8,gate9,motion9,gate10,motion10,gate11, motion11,gate12, motion12,gate13, motion13,gate14, motion14,gate15, motion15,gate16, motion16,gate17, motion17,gate18, motion18,gate19, motion19,gate20, motion20,gate21, motion21,gate22, motion22,gate23, motion23,gate24, motion24,gate25, motion25,gate26, motion26,gate27, motion27,gate28, motion28,gate29, motion29,gate30, motion30,gate31, motion31,gate32, motion32,gate33, motion33,gate34, motion34,gate35, motion35, gate36,motion36,gate37, motion37,gate38, motion38,gate39, motion39,gate40, motion40,gate41, motion41,gate42, motion42,gate43, motion43,gate44, motion44,gate45, motion45,gate46,motion46,gate47, motion47,gate48, motion48,gate49, motion49,gate50, motion50,gate51, motion51,gate52, motion52,gate53, motion53,gate54, motion54,gate55, motion55, gate56, motion56,gate57, motion57,gate58, motion58,gate59, motion59,gate60, motion60,gate61, motion61,gate62, motion62,gate63, motion63,gate64, motion64, gate65, motion65,gate66, motion66,gate67, motion67,gate68, motion68,gate69, motion69,gate70, motion70,gate71, motion71,gate72, motion72,gate73, motion73,gate74, motion74,gate75, motion75,gate76, motion76,gate77, motion77,gate78, motion78,gate79, motion79,gate80, motion80,gate81, motion81,gate82, motion82,gate83, motion83,gate84, motion84,gate85, motion85,gate86, motion86,gate87, motion87,gate88, motion88,gate89, motion89,gate90, motion90,gate91, motion91,gate92, motion92,motion93,gate93, motion94,gate94, motion95,gate95, gate96, motion96,gate97, motion97,gate98,motion98,gate99,motion99,PlakaNo,IdentityNo,IdentitySeri,Identity_Seri_No,MotherName,FatherName,School,BirthPlace,BirthDate,MaritarStatus,BloodGroup,Country,County,PostalCode,E_Mail,SSK,Note,Column1,Column2,Column3,Column4,Column5,Column6,Column7,Column8,voice,sesdosyaismi) " & _
        "values (@persid,@persih,@persid1,@persid2,@persid3,@persid4,@hexadecimal,@name,@surname,@department,@address,@phone,@mobil,@access,@credit,@time,@time1,@time2,@time3,@time4,@time5,@time6,@time7,@time8,@sifre1,@sifre2,@apb,@state,@picture,@gate1,@motion1,@gate2,@motion2,@gate3,@motion3,@gate4,@motion4,@gate5,@motion5,@gate6,@motion6,@gate7,@motion7,@gate8,@motion8,@gate9,@motion9,@gate10,@motion10,@gate11,@motion11,@gate12,@motion12,@gate13,@motion13,@gate14,@motion14,@gate15,@motion15,@gate16,@motion16,@gate17,@motion17,@gate18,@motion18,@gate19,@motion19,@gate20,@motion20,@gate21,@motion21,@gate22,@motion22,@gate23,@motion23,@gate24,@motion24,@gate25,@motion25,@gate26,@motion26,@gate27,@motion27,@gate28,@motion28,@gate29,@motion29,@gate30,@motion30,@gate31,@motion31,@gate32,@motion32,@gate33,@motion33,@gate34,@motion34,@gate35,@motion35,@gate36,@motion36,@gate37,@motion37,@gate38,@motion38,@gate39,@motion39,@gate40,@motion40,@gate41,@motion41,@gate42,@motion42,@gate43,@motion43,@gate44,@motion44,@gate45,@motion45,@gate46,@motion46,@gate47,@motion47,@gate48,@motion48,@gate49,@motion49,@gate50,@motion50,@gate51,@motion51,@gate52,@motion52,@gate53,@motion53,@gate54,@motion54,@gate55,@motion55,@gate56,@motion56,@gate57,@motion57,@gate58,@motion58,@gate59,@motion59,@gate60,@motion60,@gate61,@motion61,@gate62,@motion62,@gate63,@motion63,@gate64,@motion64,@gate65,@motion65,@gate66,@motion66,@gate67,@motion67,@gate68,@motion68,@gate69,@motion69,@gate70,@motion70,@gate71,@motion71,@gate72,@motion72,@gate73,@motion73,@gate74,@motion74,@gate75,@motion75,@gate76,@motion76,@gate77,@motion77,@gate78,@motion78,@gate79,@motion79,@gate80,@motion80,@gate81,@motion81,@gate82,@motion82,@gate83,@motion83,@gate84,@motion84,@gate85,@motion85,@gate86,@motion86,@gate87,@motion87,@gate88,@motion88,@gate89,@motion89,@gate90,@motion90,@gate91,@motion91,@gate92,@motion92,@motion93,@gate93,@motion94,@gate94,@motion95,@gate95,@gate96,@motion96,@gate97,@motion97,@gate98,@motion98,@gate99,@motion99,@PlakaNo,@IdentityNo,@IdentitySeri,@Identity_Seri_No,@MotherName,@FatherName,@School,@BirthPlace,@BirthDate,@MaritarStatus,@BloodGroup,@Country,@County,@PostalCode,@E_Mail,@SSK,@Note,@Column1,@Column2,@Column3,@Column4,@Column5,@Column6,@Column7,@Column8,@voice,@sesdosyaismi)", SqlConnection)

        ' Double persid values go to BigInt columns, exact for whole numbers up to 2^53. Strings
        ' longer than a parameter's Size are cut to that size.
        SqlKomut.Parameters.Add("@persid", SqlDbType.BigInt).Value = persid
        SqlKomut.Parameters.Add("@persih", SqlDbType.NVarChar, 50).Value = persih
        SqlKomut.Parameters.Add("@persid1", SqlDbType.BigInt).Value = persid1
        SqlKomut.Parameters.Add("@persid2", SqlDbType.BigInt).Value = persid2
        SqlKomut.Parameters.Add("@persid3", SqlDbType.BigInt).Value = persid3
        SqlKomut.Parameters.Add("@persid4", SqlDbType.BigInt).Value = persid4
        SqlKomut.Parameters.Add("@hexadecimal", SqlDbType.Bit).Value = hexadecimal
        SqlKomut.Parameters.Add("@name", SqlDbType.NVarChar, 50).Value = name
        SqlKomut.Parameters.Add("@surname", SqlDbType.NVarChar, 50).Value = surname
        SqlKomut.Parameters.Add("@department", SqlDbType.NVarChar, 50).Value = department
        SqlKomut.Parameters.Add("@address", SqlDbType.NVarChar, 255).Value = address
        SqlKomut.Parameters.Add("@phone", SqlDbType.NVarChar, 50).Value = phone
        SqlKomut.Parameters.Add("@mobil", SqlDbType.NVarChar, 50).Value = mobil
        SqlKomut.Parameters.Add("@access", SqlDbType.Int).Value = access
        SqlKomut.Parameters.Add("@credit", SqlDbType.Int).Value = credit
        SqlKomut.Parameters.Add("@time", SqlDbType.Bit).Value = time
        ' As in KapiSaatKaydet, only each time's short time text is passed. The date part of time1
        ' to time8 is dropped before the provider converts the text back to DateTime.
        SqlKomut.Parameters.Add("@time1", SqlDbType.DateTime).Value = time1.ToShortTimeString
        SqlKomut.Parameters.Add("@time2", SqlDbType.DateTime).Value = time2.ToShortTimeString
        SqlKomut.Parameters.Add("@time3", SqlDbType.DateTime).Value = time3.ToShortTimeString
        SqlKomut.Parameters.Add("@time4", SqlDbType.DateTime).Value = time4.ToShortTimeString
        SqlKomut.Parameters.Add("@time5", SqlDbType.DateTime).Value = time5.ToShortTimeString
        SqlKomut.Parameters.Add("@time6", SqlDbType.DateTime).Value = time6.ToShortTimeString
        SqlKomut.Parameters.Add("@time7", SqlDbType.DateTime).Value = time7.ToShortTimeString
        SqlKomut.Parameters.Add("@time8", SqlDbType.DateTime).Value = time8.ToShortTimeString
        SqlKomut.Parameters.Add("@sifre1", SqlDbType.Int).Value = sifre1
        SqlKomut.Parameters.Add("@sifre2", SqlDbType.Int).Value = sifre2
        SqlKomut.Parameters.Add("@apb", SqlDbType.Bit).Value = apb
        SqlKomut.Parameters.Add("@state", SqlDbType.Int).Value = state
        SqlKomut.Parameters.Add("@picture", SqlDbType.NVarChar, 500).Value = picture
        SqlKomut.Parameters.Add("@gate1", SqlDbType.Bit).Value = gate1
        SqlKomut.Parameters.Add("@motion1", SqlDbType.Bit).Value = motion1
        SqlKomut.Parameters.Add("@gate2", SqlDbType.Bit).Value = gate2
        SqlKomut.Parameters.Add("@motion2", SqlDbType.Bit).Value = motion2
        SqlKomut.Parameters.Add("@gate3", SqlDbType.Bit).Value = gate3
        SqlKomut.Parameters.Add("@motion3", SqlDbType.Bit).Value = motion3
        SqlKomut.Parameters.Add("@gate4", SqlDbType.Bit).Value = gate4
        SqlKomut.Parameters.Add("@motion4", SqlDbType.Bit).Value = motion4
        SqlKomut.Parameters.Add("@gate5", SqlDbType.Bit).Value = gate5
        SqlKomut.Parameters.Add("@motion5", SqlDbType.Bit).Value = motion5
        SqlKomut.Parameters.Add("@gate6", SqlDbType.Bit).Value = gate6
        SqlKomut.Parameters.Add("@motion6", SqlDbType.Bit).Value = motion6
        SqlKomut.Parameters.Add("@gate7", SqlDbType.Bit).Value = gate7
        SqlKomut.Parameters.Add("@motion7", SqlDbType.Bit).Value = motion7
        SqlKomut.Parameters.Add("@gate8", SqlDbType.Bit).Value = gate8
        SqlKomut.Parameters.Add("@motion8", SqlDbType.Bit).Value = motion8
        SqlKomut.Parameters.Add("@gate9", SqlDbType.Bit).Value = gate9
        SqlKomut.Parameters.Add("@motion9", SqlDbType.Bit).Value = motion9
        SqlKomut.Parameters.Add("@gate10", SqlDbType.Bit).Value = gate10
        SqlKomut.Parameters.Add("@motion10", SqlDbType.Bit).Value = motion10
        SqlKomut.Parameters.Add("@gate11", SqlDbType.Bit).Value = gate11
        SqlKomut.Parameters.Add("@motion11", SqlDbType.Bit).Value = motion11
        SqlKomut.Parameters.Add("@gate12", SqlDbType.Bit).Value = gate12
        SqlKomut.Parameters.Add("@motion12", SqlDbType.Bit).Value = motion12
        SqlKomut.Parameters.Add("@gate13", SqlDbType.Bit).Value = gate13
        SqlKomut.Parameters.Add("@motion13", SqlDbType.Bit).Value = motion13
        SqlKomut.Parameters.Add("@gate14", SqlDbType.Bit).Value = gate14
        SqlKomut.Parameters.Add("@motion14", SqlDbType.Bit).Value = motion14
        SqlKomut.Parameters.Add("@gate15", SqlDbType.Bit).Value = gate15
        SqlKomut.Parameters.Add("@motion15", SqlDbType.Bit).Value = motion15
        SqlKomut.Parameters.Add("@gate16", SqlDbType.Bit).Value = gate16
        SqlKomut.Parameters.Add("@motion16", SqlDbType.Bit).Value = motion16
        SqlKomut.Parameters.Add("@gate17", SqlDbType.Bit).Value = gate17
        SqlKomut.Parameters.Add("@motion17", SqlDbType.Bit).Value = motion17
        SqlKomut.Parameters.Add("@gate18", SqlDbType.Bit).Value = gate18
        SqlKomut.Parameters.Add("@motion18", SqlDbType.Bit).Value = motion18
        SqlKomut.Parameters.Add("@gate19", SqlDbType.Bit).Value = gate19
        SqlKomut.Parameters.Add("@motion19", SqlDbType.Bit).Value = motion19
        SqlKomut.Parameters.Add("@gate20", SqlDbType.Bit).Value = gate20
        SqlKomut.Parameters.Add("@motion20", SqlDbType.Bit).Value = motion20
        SqlKomut.Parameters.Add("@gate21", SqlDbType.Bit).Value = gate21
        SqlKomut.Parameters.Add("@motion21", SqlDbType.Bit).Value = motion21
        SqlKomut.Parameters.Add("@gate22", SqlDbType.Bit).Value = gate22
        SqlKomut.Parameters.Add("@motion22", SqlDbType.Bit).Value = motion22
        SqlKomut.Parameters.Add("@gate23", SqlDbType.Bit).Value = gate23
        SqlKomut.Parameters.Add("@motion23", SqlDbType.Bit).Value = motion23
        SqlKomut.Parameters.Add("@gate24", SqlDbType.Bit).Value = gate24
        SqlKomut.Parameters.Add("@motion24", SqlDbType.Bit).Value = motion24
        SqlKomut.Parameters.Add("@gate25", SqlDbType.Bit).Value = gate25
        SqlKomut.Parameters.Add("@motion25", SqlDbType.Bit).Value = motion25
        SqlKomut.Parameters.Add("@gate26", SqlDbType.Bit).Value = gate26
        SqlKomut.Parameters.Add("@motion26", SqlDbType.Bit).Value = motion26
        SqlKomut.Parameters.Add("@gate27", SqlDbType.Bit).Value = gate27
        SqlKomut.Parameters.Add("@motion27", SqlDbType.Bit).Value = motion27
        SqlKomut.Parameters.Add("@gate28", SqlDbType.Bit).Value = gate28
        SqlKomut.Parameters.Add("@motion28", SqlDbType.Bit).Value = motion28
        SqlKomut.Parameters.Add("@gate29", SqlDbType.Bit).Value = gate29
        SqlKomut.Parameters.Add("@motion29", SqlDbType.Bit).Value = motion29
        SqlKomut.Parameters.Add("@gate30", SqlDbType.Bit).Value = gate30
        SqlKomut.Parameters.Add("@motion30", SqlDbType.Bit).Value = motion30
        SqlKomut.Parameters.Add("@gate31", SqlDbType.Bit).Value = gate31
        SqlKomut.Parameters.Add("@motion31", SqlDbType.Bit).Value = motion31
        SqlKomut.Parameters.Add("@gate32", SqlDbType.Bit).Value = gate32
        SqlKomut.Parameters.Add("@motion32", SqlDbType.Bit).Value = motion32
        SqlKomut.Parameters.Add("@gate33", SqlDbType.Bit).Value = gate33
        SqlKomut.Parameters.Add("@motion33", SqlDbType.Bit).Value = motion33
        SqlKomut.Parameters.Add("@gate34", SqlDbType.Bit).Value = gate34
        SqlKomut.Parameters.Add("@motion34", SqlDbType.Bit).Value = motion34
        SqlKomut.Parameters.Add("@gate35", SqlDbType.Bit).Value = gate35
        SqlKomut.Parameters.Add("@motion35", SqlDbType.Bit).Value = motion35
        SqlKomut.Parameters.Add("@gate36", SqlDbType.Bit).Value = gate36
        SqlKomut.Parameters.Add("@motion36", SqlDbType.Bit).Value = motion36
        SqlKomut.Parameters.Add("@gate37", SqlDbType.Bit).Value = gate37
        SqlKomut.Parameters.Add("@motion37", SqlDbType.Bit).Value = motion37
        SqlKomut.Parameters.Add("@gate38", SqlDbType.Bit).Value = gate38
        SqlKomut.Parameters.Add("@motion38", SqlDbType.Bit).Value = motion38
        SqlKomut.Parameters.Add("@gate39", SqlDbType.Bit).Value = gate39
        SqlKomut.Parameters.Add("@motion39", SqlDbType.Bit).Value = motion39
        SqlKomut.Parameters.Add("@gate40", SqlDbType.Bit).Value = gate40
        SqlKomut.Parameters.Add("@motion40", SqlDbType.Bit).Value = motion40
        SqlKomut.Parameters.Add("@gate41", SqlDbType.Bit).Value = gate41
        SqlKomut.Parameters.Add("@motion41", SqlDbType.Bit).Value = motion41
        SqlKomut.Parameters.Add("@gate42", SqlDbType.Bit).Value = gate42
        SqlKomut.Parameters.Add("@motion42", SqlDbType.Bit).Value = motion42
        SqlKomut.Parameters.Add("@gate43", SqlDbType.Bit).Value = gate43
        SqlKomut.Parameters.Add("@motion43", SqlDbType.Bit).Value = motion43
        SqlKomut.Parameters.Add("@gate44", SqlDbType.Bit).Value = gate44
        SqlKomut.Parameters.Add("@motion44", SqlDbType.Bit).Value = motion44
        SqlKomut.Parameters.Add("@gate45", SqlDbType.Bit).Value = gate45
        SqlKomut.Parameters.Add("@motion45", SqlDbType.Bit).Value = motion45
        SqlKomut.Parameters.Add("@gate46", SqlDbType.Bit).Value = gate46
        SqlKomut.Parameters.Add("@motion46", SqlDbType.Bit).Value = motion46
        SqlKomut.Parameters.Add("@gate47", SqlDbType.Bit).Value = gate47
        SqlKomut.Parameters.Add("@motion47", SqlDbType.Bit).Value = motion47
        SqlKomut.Parameters.Add("@gate48", SqlDbType.Bit).Value = gate48
        SqlKomut.Parameters.Add("@motion48", SqlDbType.Bit).Value = motion48
        SqlKomut.Parameters.Add("@gate49", SqlDbType.Bit).Value = gate49
        SqlKomut.Parameters.Add("@motion49", SqlDbType.Bit).Value = motion49
        SqlKomut.Parameters.Add("@gate50", SqlDbType.Bit).Value = gate50
        SqlKomut.Parameters.Add("@motion50", SqlDbType.Bit).Value = motion50
        SqlKomut.Parameters.Add("@gate51", SqlDbType.Bit).Value = gate51
        SqlKomut.Parameters.Add("@motion51", SqlDbType.Bit).Value = motion51
        SqlKomut.Parameters.Add("@gate52", SqlDbType.Bit).Value = gate52
        SqlKomut.Parameters.Add("@motion52", SqlDbType.Bit).Value = motion52
        SqlKomut.Parameters.Add("@gate53", SqlDbType.Bit).Value = gate53
        SqlKomut.Parameters.Add("@motion53", SqlDbType.Bit).Value = motion53
        SqlKomut.Parameters.Add("@gate54", SqlDbType.Bit).Value = gate54
        SqlKomut.Parameters.Add("@motion54", SqlDbType.Bit).Value = motion54
        SqlKomut.Parameters.Add("@gate55", SqlDbType.Bit).Value = gate55
        SqlKomut.Parameters.Add("@motion55", SqlDbType.Bit).Value = motion55
        SqlKomut.Parameters.Add("@gate56", SqlDbType.Bit).Value = gate56
        SqlKomut.Parameters.Add("@motion56", SqlDbType.Bit).Value = motion56
        SqlKomut.Parameters.Add("@gate57", SqlDbType.Bit).Value = gate57
        SqlKomut.Parameters.Add("@motion57", SqlDbType.Bit).Value = motion57
        SqlKomut.Parameters.Add("@gate58", SqlDbType.Bit).Value = gate58
        SqlKomut.Parameters.Add("@motion58", SqlDbType.Bit).Value = motion58
        SqlKomut.Parameters.Add("@gate59", SqlDbType.Bit).Value = gate59
        SqlKomut.Parameters.Add("@motion59", SqlDbType.Bit).Value = motion59
        SqlKomut.Parameters.Add("@gate60", SqlDbType.Bit).Value = gate60
        SqlKomut.Parameters.Add("@motion60", SqlDbType.Bit).Value = motion60
        SqlKomut.Parameters.Add("@gate61", SqlDbType.Bit).Value = gate61
        SqlKomut.Parameters.Add("@motion61", SqlDbType.Bit).Value = motion61
        SqlKomut.Parameters.Add("@gate62", SqlDbType.Bit).Value = gate62
        SqlKomut.Parameters.Add("@motion62", SqlDbType.Bit).Value = motion62
        SqlKomut.Parameters.Add("@gate63", SqlDbType.Bit).Value = gate63
        SqlKomut.Parameters.Add("@motion63", SqlDbType.Bit).Value = motion63
        SqlKomut.Parameters.Add("@gate64", SqlDbType.Bit).Value = gate64
        SqlKomut.Parameters.Add("@motion64", SqlDbType.Bit).Value = motion64
        SqlKomut.Parameters.Add("@gate65", SqlDbType.Bit).Value = gate65
        SqlKomut.Parameters.Add("@motion65", SqlDbType.Bit).Value = motion65
        SqlKomut.Parameters.Add("@gate66", SqlDbType.Bit).Value = gate66
        SqlKomut.Parameters.Add("@motion66", SqlDbType.Bit).Value = motion66
        SqlKomut.Parameters.Add("@gate67", SqlDbType.Bit).Value = gate67
        SqlKomut.Parameters.Add("@motion67", SqlDbType.Bit).Value = motion67
        SqlKomut.Parameters.Add("@gate68", SqlDbType.Bit).Value = gate68
        SqlKomut.Parameters.Add("@motion68", SqlDbType.Bit).Value = motion68
        SqlKomut.Parameters.Add("@gate69", SqlDbType.Bit).Value = gate69
        SqlKomut.Parameters.Add("@motion69", SqlDbType.Bit).Value = motion69
        SqlKomut.Parameters.Add("@gate70", SqlDbType.Bit).Value = gate70
        SqlKomut.Parameters.Add("@motion70", SqlDbType.Bit).Value = motion70
        SqlKomut.Parameters.Add("@gate71", SqlDbType.Bit).Value = gate71
        SqlKomut.Parameters.Add("@motion71", SqlDbType.Bit).Value = motion71
        SqlKomut.Parameters.Add("@gate72", SqlDbType.Bit).Value = gate72
        SqlKomut.Parameters.Add("@motion72", SqlDbType.Bit).Value = motion72
        SqlKomut.Parameters.Add("@gate73", SqlDbType.Bit).Value = gate73
        SqlKomut.Parameters.Add("@motion73", SqlDbType.Bit).Value = motion73
        SqlKomut.Parameters.Add("@gate74", SqlDbType.Bit).Value = gate74
        SqlKomut.Parameters.Add("@motion74", SqlDbType.Bit).Value = motion74
        SqlKomut.Parameters.Add("@gate75", SqlDbType.Bit).Value = gate75
        SqlKomut.Parameters.Add("@motion75", SqlDbType.Bit).Value = motion75
        SqlKomut.Parameters.Add("@gate76", SqlDbType.Bit).Value = gate76
        SqlKomut.Parameters.Add("@motion76", SqlDbType.Bit).Value = motion76
        SqlKomut.Parameters.Add("@gate77", SqlDbType.Bit).Value = gate77
        SqlKomut.Parameters.Add("@motion77", SqlDbType.Bit).Value = motion77
        SqlKomut.Parameters.Add("@gate78", SqlDbType.Bit).Value = gate78
        SqlKomut.Parameters.Add("@motion78", SqlDbType.Bit).Value = motion78
        SqlKomut.Parameters.Add("@gate79", SqlDbType.Bit).Value = gate79
        SqlKomut.Parameters.Add("@motion79", SqlDbType.Bit).Value = motion79
        SqlKomut.Parameters.Add("@gate80", SqlDbType.Bit).Value = gate80
        SqlKomut.Parameters.Add("@motion80", SqlDbType.Bit).Value = motion80
        SqlKomut.Parameters.Add("@gate81", SqlDbType.Bit).Value = gate81
        SqlKomut.Parameters.Add("@motion81", SqlDbType.Bit).Value = motion81
        SqlKomut.Parameters.Add("@gate82", SqlDbType.Bit).Value = gate82
        SqlKomut.Parameters.Add("@motion82", SqlDbType.Bit).Value = motion82
        SqlKomut.Parameters.Add("@gate83", SqlDbType.Bit).Value = gate83
        SqlKomut.Parameters.Add("@motion83", SqlDbType.Bit).Value = motion83
        SqlKomut.Parameters.Add("@gate84", SqlDbType.Bit).Value = gate84
        SqlKomut.Parameters.Add("@motion84", SqlDbType.Bit).Value = motion84
        SqlKomut.Parameters.Add("@gate85", SqlDbType.Bit).Value = gate85
        SqlKomut.Parameters.Add("@motion85", SqlDbType.Bit).Value = motion85
        SqlKomut.Parameters.Add("@gate86", SqlDbType.Bit).Value = gate86
        SqlKomut.Parameters.Add("@motion86", SqlDbType.Bit).Value = motion86
        SqlKomut.Parameters.Add("@gate87", SqlDbType.Bit).Value = gate87
        SqlKomut.Parameters.Add("@motion87", SqlDbType.Bit).Value = motion87
        SqlKomut.Parameters.Add("@gate88", SqlDbType.Bit).Value = gate88
        SqlKomut.Parameters.Add("@motion88", SqlDbType.Bit).Value = motion88
        SqlKomut.Parameters.Add("@gate89", SqlDbType.Bit).Value = gate89
        SqlKomut.Parameters.Add("@motion89", SqlDbType.Bit).Value = motion89
        SqlKomut.Parameters.Add("@gate90", SqlDbType.Bit).Value = gate90
        SqlKomut.Parameters.Add("@motion90", SqlDbType.Bit).Value = motion90
        SqlKomut.Parameters.Add("@gate91", SqlDbType.Bit).Value = gate91
        SqlKomut.Parameters.Add("@motion91", SqlDbType.Bit).Value = motion91
        SqlKomut.Parameters.Add("@gate92", SqlDbType.Bit).Value = gate92
        SqlKomut.Parameters.Add("@motion92", SqlDbType.Bit).Value = motion92
        SqlKomut.Parameters.Add("@motion93", SqlDbType.Bit).Value = motion93
        SqlKomut.Parameters.Add("@gate93", SqlDbType.Bit).Value = gate93
        SqlKomut.Parameters.Add("@motion94", SqlDbType.Bit).Value = motion94
        SqlKomut.Parameters.Add("@gate94", SqlDbType.Bit).Value = gate94
        SqlKomut.Parameters.Add("@motion95", SqlDbType.Bit).Value = motion95
        SqlKomut.Parameters.Add("@gate95", SqlDbType.Bit).Value = gate95
        SqlKomut.Parameters.Add("@gate96", SqlDbType.Bit).Value = gate96
        SqlKomut.Parameters.Add("@motion96", SqlDbType.Bit).Value = motion96
        SqlKomut.Parameters.Add("@gate97", SqlDbType.Bit).Value = gate97
        SqlKomut.Parameters.Add("@motion97", SqlDbType.Bit).Value = motion97
        SqlKomut.Parameters.Add("@gate98", SqlDbType.Bit).Value = gate98
        SqlKomut.Parameters.Add("@motion98", SqlDbType.Bit).Value = motion98
        SqlKomut.Parameters.Add("@gate99", SqlDbType.Bit).Value = gate99
        SqlKomut.Parameters.Add("@motion99", SqlDbType.Bit).Value = motion99

        ' Columns the source does not have get fixed values: empty strings for text, 0 for Column1
        ' and Column8, one fixed date text for BirthDate, Column6 and Column7, and False for
        ' voice.
        SqlKomut.Parameters.Add("@PlakaNo", SqlDbType.NVarChar, 50).Value = ""
        SqlKomut.Parameters.Add("@IdentityNo", SqlDbType.NVarChar, 50).Value = ""
        SqlKomut.Parameters.Add("@IdentitySeri", SqlDbType.NVarChar, 50).Value = ""
        SqlKomut.Parameters.Add("@Identity_Seri_No", SqlDbType.NVarChar, 50).Value = ""
        SqlKomut.Parameters.Add("@MotherName", SqlDbType.NVarChar, 100).Value = ""
        SqlKomut.Parameters.Add("@FatherName", SqlDbType.NVarChar, 100).Value = ""
        SqlKomut.Parameters.Add("@BirthPlace", SqlDbType.NVarChar, 50).Value = ""
        SqlKomut.Parameters.Add("@BirthDate", SqlDbType.SmallDateTime).Value = "01.01.1900"
        SqlKomut.Parameters.Add("@MaritarStatus", SqlDbType.NVarChar, 50).Value = ""
        SqlKomut.Parameters.Add("@BloodGroup", SqlDbType.NVarChar, 50).Value = ""
        SqlKomut.Parameters.Add("@Country", SqlDbType.NVarChar, 50).Value = ""
        SqlKomut.Parameters.Add("@County", SqlDbType.NVarChar, 50).Value = ""
        SqlKomut.Parameters.Add("@PostalCode", SqlDbType.NVarChar, 50).Value = ""
        SqlKomut.Parameters.Add("@E_Mail", SqlDbType.NVarChar, 255).Value = ""
        SqlKomut.Parameters.Add("@SSK", SqlDbType.NVarChar, 50).Value = ""
        SqlKomut.Parameters.Add("@School", SqlDbType.NVarChar, 50).Value = ""
        SqlKomut.Parameters.Add("@Note", SqlDbType.NVarChar, 2000).Value = ""
        SqlKomut.Parameters.Add("@Column1", SqlDbType.BigInt).Value = 0
        SqlKomut.Parameters.Add("@Column2", SqlDbType.NVarChar, 150).Value = ""
        SqlKomut.Parameters.Add("@Column3", SqlDbType.NVarChar, 150).Value = ""
        SqlKomut.Parameters.Add("@Column4", SqlDbType.NVarChar, 150).Value = ""
        SqlKomut.Parameters.Add("@Column5", SqlDbType.NVarChar, 150).Value = ""
        SqlKomut.Parameters.Add("@Column6", SqlDbType.DateTime).Value = "01.01.1900"
        SqlKomut.Parameters.Add("@Column7", SqlDbType.DateTime).Value = "01.01.1900"
        SqlKomut.Parameters.Add("@Column8", SqlDbType.Int).Value = 0
        SqlKomut.Parameters.Add("@voice", SqlDbType.Bit).Value = False
        SqlKomut.Parameters.Add("@sesdosyaismi", SqlDbType.NVarChar, 255).Value = "Ornek1.wav"

        ' One connection per person, closed and disposed in Finally whether or not the insert
        ' succeeded.
        Try
            SqlConnection.Open()
            SqlKomut.ExecuteNonQuery()
        Catch ex As Exception
            ' A failed insert shows the server's message and returns normally. The calling tick
            ' then finds the person missing, takes them off the count and adds no Mesaj row.
            MessageBox.Show(ex.Message)
        Finally
            SqlConnection.Close()
            SqlConnection.Dispose()
            SqlKomut.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Checks master for the EACS_63 database on the current server name, retrying once against the
    ''' default local instance. As a side effect it may change SQLSunucuAdi.
    ''' </summary>
    Private Function GetVeritabaniVarmi() As Boolean
        ' Veritabani becomes True as soon as the reader returns any row. It starts False, so a
        ' failed connection or query leaves it False.
        Dim Veritabani As Boolean = False
        Dim ConnectionString As String
        Dim SqlConnection As System.Data.SqlClient.SqlConnection
        Dim SqlKomut As System.Data.SqlClient.SqlCommand
        Dim SqlReader As System.Data.SqlClient.SqlDataReader
        ConnectionString = "Server=" & SQLSunucuAdi & ";Database=Master;Integrated Security=SSPI;user=sa"
        SqlConnection = New SqlClient.SqlConnection(ConnectionString)
        ' sys.databases lists the databases on the instance, so a returned row means EACS_63
        ' exists there.
        SqlKomut = New SqlClient.SqlCommand("select * from sys.databases where name='EACS_63'", SqlConnection)
        Try
            SqlConnection.Open()
            SqlReader = SqlKomut.ExecuteReader
            ' Read is called until it returns False; a single matching row is enough to set the
            ' result.
            While SqlReader.Read
                Veritabani = True
            End While
        Catch ex As Exception
            ' Any failure, such as an unreachable instance or a refused login, is treated the same
            ' as a missing database and leads to the retry below.
            Veritabani = False
        Finally
            SqlConnection.Close()
            SqlConnection.Dispose()
            SqlKomut.Dispose()
        End Try
        ' The retry always uses the default local instance "." and leaves SQLSunucuAdi set to it,
        ' even when the retry also finds nothing. When the first attempt already used ".", the
        ' retry repeats the same check.
        If Veritabani = False Then
            SQLSunucuAdi = "."
            Dim ConnectionString2 As String
            Dim SqlConnection2 As System.Data.SqlClient.SqlConnection
            Dim sqlKomut2 As System.Data.SqlClient.SqlCommand
            ConnectionString2 = "Server=" & SQLSunucuAdi & ";Database=Master;Integrated Security=SSPI;user=sa"
            SqlConnection2 = New SqlClient.SqlConnection(ConnectionString2)
            sqlKomut2 = New SqlClient.SqlCommand("select * from sys.databases where name='EACS_63'", SqlConnection2)
            ' This Open sits outside the Try, so a connection failure here raises an exception to
            ' Button3_Click instead of returning False.
            SqlConnection2.Open()
            Try
                SqlReader = sqlKomut2.ExecuteReader
                While SqlReader.Read
                    Veritabani = True
                End While
            Catch ex As Exception
                Veritabani = False
            Finally
                SqlConnection2.Close()
                SqlConnection2.Dispose()
                sqlKomut2.Dispose()
            End Try

        End If
        ' True means EACS_63 exists on the server now held in SQLSunucuAdi.
        Return Veritabani
    End Function
    ''' <summary>
    ''' Lets the user pick the source .mdb file and puts its path into TextBox1. Every
    ''' source-reading method uses that text as its Data Source.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim OpenFileDialog1 As New OpenFileDialog()
        OpenFileDialog1.Filter = "*.mdb | *.mdb"
        OpenFileDialog1.ShowDialog()
        ' A cancelled dialog leaves FileName empty, so the path box is cleared and Button3_Click
        ' stops with its select-file warning.
        TextBox1.Text = OpenFileDialog1.FileName
    End Sub
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Setting SelectedIndex raises SelectedIndexChanged, so Language becomes 1 and the index 1
        ' captions are in place before the form appears.
        ComboBox1.SelectedIndex = 1
    End Sub

    ''' <summary>
    ''' Adds a Mesaj row for a newly transferred person, with empty text and the current date and time.
    ''' </summary>
    Private Sub MesajSave(ByVal Persid As Double)
        Dim ConnectionString As String
        ' Now is read once, so the date and time columns describe the same instant. At 9:05:07 in
        ' the morning, saat becomes "09:05:07", because HH pads with a zero and counts hours from
        ' 0 to 23.
        Dim Simdi As Date = Now
        Dim SqlConnection As System.Data.SqlClient.SqlConnection
        Dim SqlKomut As System.Data.SqlClient.SqlCommand
        ConnectionString = "Server=" & SQLSunucuAdi & ";Database=EACS_63;Integrated Security=SSPI;user=sa"
        SqlConnection = New SqlClient.SqlConnection(ConnectionString)
        ' pers, department and mesaj are written as empty literals, and okundu and tekrar as 0.
        ' Only persid, tarih and saat vary between rows.
        SqlKomut = New SqlClient.SqlCommand("Insert Into Mesaj (persid,pers,department,tarih,saat,mesaj,okundu,tekrar) " & _
                                            " values (@persid,'','',@tarih,@saat,'',0,0)", SqlConnection)
        ' Persid goes from Double to BigInt, as in the other target methods.
        SqlKomut.Parameters.Add("@persid", SqlDbType.BigInt).Value = Persid
        ' The "yyyyMMdd" and "HH:mm:ss" formats always yield 8 characters, which matches the parameter Size.
        SqlKomut.Parameters.Add("@tarih", SqlDbType.NVarChar, 8).Value = Format(Simdi, "yyyyMMdd")
        SqlKomut.Parameters.Add("@saat", SqlDbType.NVarChar, 8).Value = Format(Simdi, "HH:mm:ss")
        ' A failed insert is silently ignored: the empty Catch means the person stays transferred
        ' and counted, but without a Mesaj row.
        Try
            SqlConnection.Open()
            SqlKomut.ExecuteNonQuery()
        Catch ex As Exception
        Finally
            SqlConnection.Close()
            ' ClearAllPools empties every SqlClient connection pool in the process, so the next
            ' target query, in this or a later tick, opens a new physical connection.
            System.Data.SqlClient.SqlConnection.ClearAllPools()
            SqlConnection.Dispose()
            SqlKomut.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Runs once per Timer1 interval after PersonnelAktar enables it. Each tick either handles at
    ''' most one person or, when the cursor has reached the end, stops the timer and finishes the
    ''' run.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' kayit keeps the row number from entry, because index is advanced before the row is read.
        Dim kayit As Integer = index

        ' index runs from 0 up to PersonelKayitSayisi. Each tick takes the row at index and
        ' advances it. With 3 rows, ticks one to three handle rows 0, 1 and 2, and the fourth tick
        ' sees index = 3 and finishes.
        If index = PersonelKayitSayisi Then

            ' Stopping the timer first keeps a later tick from running this summary again while
            ' the message box below is open.
            Timer1.Enabled = False
            ' Each processed row sets PersonelKayitVarmi before anything else. With an empty
            ' Personnels table the summary shows only if gates, departments or schedules were found.
            If PersonelKayitVarmi = True Or _
                KapiKayitVarmi = True Or _
                DepartmanKayitVarmi = True Or _
                KapiSaatKayitVarmi = True Then

                ' The bar is shown full for the summary, however far the wrap left it.
                ProgressBar1.Value = ProgressBar1.Maximum

                ' The message text follows ComboBox1. kayitedilenindex counts only persons this
                ' run added, not those skipped because they already existed.
                If ComboBox1.SelectedIndex = 0 Then
                    MessageBox.Show(kayitedilenindex & "Personnels Transfered Database.", "INFORMATION", MessageBoxButtons.OK, MessageBoxIcon.Information)
                ElseIf ComboBox1.SelectedIndex = 1 Then
                    MessageBox.Show(kayitedilenindex & " Personel Veri Tabanına Aktarıldı.", "BİLGİ", MessageBoxButtons.OK, MessageBoxIcon.Information)
                ElseIf ComboBox1.SelectedIndex = 2 Then
                    MessageBox.Show(kayitedilenindex & " Personel Veri Tabanına Aktarıldı.", "BİLGİ", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If

                ' Closing the form ends the run. If none of the four flags is True, the timer is
                ' already off, and the form instead stays open with Button1 and Button3 disabled.
                Me.Close()
            End If
        Else

            ' The same wrap rule as the bulk stage applies. The bar advances only when a new
            ' person is found below.
            If ProgressBar1.Value = ProgressBar1.Maximum Then
                ProgressBar1.Value = 0
            End If
            PersonelKayitVarmi = True
            ' persih, persid1 to persid4, name, surname, time, sifre1, sifre2, apb, state and
            ' every gate and motion field are read with no DBNull check. A null in any of them
            ' throws; the Catch below shows the message and the person is skipped.
            ' index advances first, whether or not the person already existed or could be read,
            ' so no later tick reads this row again, even while a message box is open.
            index = index + 1
            Try
            ' persid is the key for both existence checks and for MesajSave. A null or non-numeric
            ' cell throws here, before any other field of the row is read.
            persid = dsPers.Tables(0).Rows(kayit)("persid")
            persih = dsPers.Tables(0).Rows(kayit)("persih")
            persid1 = dsPers.Tables(0).Rows(kayit)("persid1")
            persid2 = dsPers.Tables(0).Rows(kayit)("persid2")
            persid3 = dsPers.Tables(0).Rows(kayit)("persid3")
            persid4 = dsPers.Tables(0).Rows(kayit)("persid4")
            ' A null hexadecimal cell becomes False, so a missing flag is stored as a false bit
            ' instead of aborting the row.
            If dsPers.Tables(0).Rows(kayit)("hexadecimal") Is System.DBNull.Value Then
                hexadecimal = False
            Else
                hexadecimal = dsPers.Tables(0).Rows(kayit)("hexadecimal")
            End If
            name = dsPers.Tables(0).Rows(kayit)("name")
            surname = dsPers.Tables(0).Rows(kayit)("surname")
            ' A null department becomes the fixed all-departments name in the code. That name is
            ' neither checked against nor added to Departments.
            If dsPers.Tables(0).Rows(kayit)("department") Is System.DBNull.Value Then
                department = "TÜM DEPARTMANLAR"
            Else
                department = dsPers.Tables(0).Rows(kayit)("department")
            End If
            'DBNull durumu eklendi
            If dsPers.Tables(0).Rows(kayit)("address") Is System.DBNull.Value Then
                address = ""
            Else
                address = dsPers.Tables(0).Rows(kayit)("address")
            End If
            If dsPers.Tables(0).Rows(kayit)("phone") Is System.DBNull.Value Then
                phone = ""
            Else
                phone = dsPers.Tables(0).Rows(kayit)("phone")
            End If
            If dsPers.Tables(0).Rows(kayit)("mobil") Is System.DBNull.Value Then
                mobil = ""
            Else
                mobil = dsPers.Tables(0).Rows(kayit)("mobil")
            End If
            ' Null access and credit both become 0.
            If dsPers.Tables(0).Rows(kayit)("access") Is System.DBNull.Value Then
                access = 0
            Else
                access = dsPers.Tables(0).Rows(kayit)("access")
            End If
            If dsPers.Tables(0).Rows(kayit)("credit") Is System.DBNull.Value Then
                credit = 0
            Else
                credit = dsPers.Tables(0).Rows(kayit)("credit")
            End If

            time = dsPers.Tables(0).Rows(kayit)("time")
            ' A null time1 to time8 falls back to the current time of day as short time text,
            ' converted to Date on assignment. PersonelKaydet then passes on only its time part.
            If dsPers.Tables(0).Rows(kayit)("time1") Is System.DBNull.Value Then
                time1 = Now.ToShortTimeString
            Else
                time1 = dsPers.Tables(0).Rows(kayit)("time1")
            End If
            If dsPers.Tables(0).Rows(kayit)("time2") Is System.DBNull.Value Then
                time2 = Now.ToShortTimeString
            Else
                time2 = dsPers.Tables(0).Rows(kayit)("time2")
            End If
            If dsPers.Tables(0).Rows(kayit)("time3") Is System.DBNull.Value Then
                time3 = Now.ToShortTimeString
            Else
                time3 = dsPers.Tables(0).Rows(kayit)("time3")
            End If
            If dsPers.Tables(0).Rows(kayit)("time4") Is System.DBNull.Value Then
                time4 = Now.ToShortTimeString
            Else
                time4 = dsPers.Tables(0).Rows(kayit)("time4")
            End If
            If dsPers.Tables(0).Rows(kayit)("time5") Is System.DBNull.Value Then
                time5 = Now.ToShortTimeString
            Else
                time5 = dsPers.Tables(0).Rows(kayit)("time5")
            End If
            If dsPers.Tables(0).Rows(kayit)("time6") Is System.DBNull.Value Then
                time6 = Now.ToShortTimeString
            Else
                time6 = dsPers.Tables(0).Rows(kayit)("time6")
            End If
            If dsPers.Tables(0).Rows(kayit)("time7") Is System.DBNull.Value Then
                time7 = Now.ToShortTimeString
            Else
                time7 = dsPers.Tables(0).Rows(kayit)("time7")
            End If
            If dsPers.Tables(0).Rows(kayit)("time8") Is System.DBNull.Value Then
                time8 = Now.ToShortTimeString
            Else
                time8 = dsPers.Tables(0).Rows(kayit)("time8")
            End If
            sifre1 = dsPers.Tables(0).Rows(kayit)("sifre1")
            sifre2 = dsPers.Tables(0).Rows(kayit)("sifre2")
            apb = dsPers.Tables(0).Rows(kayit)("apb")
            state = dsPers.Tables(0).Rows(kayit)("state")
            ' A null picture becomes an empty string.
            If dsPers.Tables(0).Rows(kayit)("picture") Is System.DBNull.Value Then
                picture = ""
            Else
                picture = dsPers.Tables(0).Rows(kayit)("picture")
            End If
            gate1 = dsPers.Tables(0).Rows(kayit)("gate1")
            motion1 = dsPers.Tables(0).Rows(kayit)("motion1")
            gate2 = dsPers.Tables(0).Rows(kayit)("gate2")
            motion2 = dsPers.Tables(0).Rows(kayit)("motion2")
            gate3 = dsPers.Tables(0).Rows(kayit)("gate3")
            motion3 = dsPers.Tables(0).Rows(kayit)("motion3")
            gate4 = dsPers.Tables(0).Rows(kayit)("gate4")
            motion4 = dsPers.Tables(0).Rows(kayit)("motion4")
            gate5 = dsPers.Tables(0).Rows(kayit)("gate5")
            motion5 = dsPers.Tables(0).Rows(kayit)("motion5")
            gate6 = dsPers.Tables(0).Rows(kayit)("gate6")
            motion6 = dsPers.Tables(0).Rows(kayit)("motion6")
            gate7 = dsPers.Tables(0).Rows(kayit)("gate7")
            motion7 = dsPers.Tables(0).Rows(kayit)("motion7")
            gate8 = dsPers.Tables(0).Rows(kayit)("gate8")
            motion8 = dsPers.Tables(0).Rows(kayit)("motion8")
            gate9 = dsPers.Tables(0).Rows(kayit)("gate9")
            motion9 = dsPers.Tables(0).Rows(kayit)("motion9")
            gate10 = dsPers.Tables(0).Rows(kayit)("gate10")
            motion10 = dsPers.Tables(0).Rows(kayit)("motion10")
            gate11 = dsPers.Tables(0).Rows(kayit)("gate11")
            motion11 = dsPers.Tables(0).Rows(kayit)("motion11")
            gate12 = dsPers.Tables(0).Rows(kayit)("gate12")
            motion12 = dsPers.Tables(0).Rows(kayit)("motion12")
            gate13 = dsPers.Tables(0).Rows(kayit)("gate13")
            motion13 = dsPers.Tables(0).Rows(kayit)("motion13")
            gate14 = dsPers.Tables(0).Rows(kayit)("gate14")
            motion14 = dsPers.Tables(0).Rows(kayit)("motion14")
            gate15 = dsPers.Tables(0).Rows(kayit)("gate15")
            motion15 = dsPers.Tables(0).Rows(kayit)("motion15")
            gate16 = dsPers.Tables(0).Rows(kayit)("gate16")
            motion16 = dsPers.Tables(0).Rows(kayit)("motion16")
            gate17 = dsPers.Tables(0).Rows(kayit)("gate17")
            motion17 = dsPers.Tables(0).Rows(kayit)("motion17")
            gate18 = dsPers.Tables(0).Rows(kayit)("gate18")
            motion18 = dsPers.Tables(0).Rows(kayit)("motion18")
            gate19 = dsPers.Tables(0).Rows(kayit)("gate19")
            motion19 = dsPers.Tables(0).Rows(kayit)("motion19")
            gate20 = dsPers.Tables(0).Rows(kayit)("gate20")
            motion20 = dsPers.Tables(0).Rows(kayit)("motion20")
            gate21 = dsPers.Tables(0).Rows(kayit)("gate21")
            motion21 = dsPers.Tables(0).Rows(kayit)("motion21")
            gate22 = dsPers.Tables(0).Rows(kayit)("gate22")
            motion22 = dsPers.Tables(0).Rows(kayit)("motion22")
            gate23 = dsPers.Tables(0).Rows(kayit)("gate23")
            motion23 = dsPers.Tables(0).Rows(kayit)("motion23")
            gate24 = dsPers.Tables(0).Rows(kayit)("gate24")
            motion24 = dsPers.Tables(0).Rows(kayit)("motion24")
            gate25 = dsPers.Tables(0).Rows(kayit)("gate25")
            motion25 = dsPers.Tables(0).Rows(kayit)("motion25")
            gate26 = dsPers.Tables(0).Rows(kayit)("gate26")
            motion26 = dsPers.Tables(0).Rows(kayit)("motion26")
            gate27 = dsPers.Tables(0).Rows(kayit)("gate27")
            motion27 = dsPers.Tables(0).Rows(kayit)("motion27")
            gate28 = dsPers.Tables(0).Rows(kayit)("gate28")
            motion28 = dsPers.Tables(0).Rows(kayit)("motion28")
            gate29 = dsPers.Tables(0).Rows(kayit)("gate29")
            motion29 = dsPers.Tables(0).Rows(kayit)("motion29")
            gate30 = dsPers.Tables(0).Rows(kayit)("gate30")
            motion30 = dsPers.Tables(0).Rows(kayit)("motion30")
            gate31 = dsPers.Tables(0).Rows(kayit)("gate31")
            motion31 = dsPers.Tables(0).Rows(kayit)("motion31")
            gate32 = dsPers.Tables(0).Rows(kayit)("gate32")
            motion32 = dsPers.Tables(0).Rows(kayit)("motion32")
            gate33 = dsPers.Tables(0).Rows(kayit)("gate33")
            motion33 = dsPers.Tables(0).Rows(kayit)("motion33")
            gate34 = dsPers.Tables(0).Rows(kayit)("gate34")
            motion34 = dsPers.Tables(0).Rows(kayit)("motion34")
            gate35 = dsPers.Tables(0).Rows(kayit)("gate35")
            motion35 = dsPers.Tables(0).Rows(kayit)("motion35")
            gate36 = dsPers.Tables(0).Rows(kayit)("gate36")
            motion36 = dsPers.Tables(0).Rows(kayit)("motion36")
            gate37 = dsPers.Tables(0).Rows(kayit)("gate37")
            motion37 = dsPers.Tables(0).Rows(kayit)("motion37")
            gate38 = dsPers.Tables(0).Rows(kayit)("gate38")
            motion38 = dsPers.Tables(0).Rows(kayit)("motion38")
            gate39 = dsPers.Tables(0).Rows(kayit)("gate39")
            motion39 = dsPers.Tables(0).Rows(kayit)("motion39")
            gate40 = dsPers.Tables(0).Rows(kayit)("gate40")
            motion40 = dsPers.Tables(0).Rows(kayit)("motion40")
            gate41 = dsPers.Tables(0).Rows(kayit)("gate41")
            motion41 = dsPers.Tables(0).Rows(kayit)("motion41")
            gate42 = dsPers.Tables(0).Rows(kayit)("gate42")
            motion42 = dsPers.Tables(0).Rows(kayit)("motion42")
            gate43 = dsPers.Tables(0).Rows(kayit)("gate43")
            motion43 = dsPers.Tables(0).Rows(kayit)("motion43")
            gate44 = dsPers.Tables(0).Rows(kayit)("gate44")
            motion44 = dsPers.Tables(0).Rows(kayit)("motion44")
            gate45 = dsPers.Tables(0).Rows(kayit)("gate45")
            motion45 = dsPers.Tables(0).Rows(kayit)("motion45")
            gate46 = dsPers.Tables(0).Rows(kayit)("gate46")
            motion46 = dsPers.Tables(0).Rows(kayit)("motion46")
            gate47 = dsPers.Tables(0).Rows(kayit)("gate47")
            motion47 = dsPers.Tables(0).Rows(kayit)("motion47")
            gate48 = dsPers.Tables(0).Rows(kayit)("gate48")
            motion48 = dsPers.Tables(0).Rows(kayit)("motion48")
            gate49 = dsPers.Tables(0).Rows(kayit)("gate49")
            motion49 = dsPers.Tables(0).Rows(kayit)("motion49")
            gate50 = dsPers.Tables(0).Rows(kayit)("gate50")
            motion50 = dsPers.Tables(0).Rows(kayit)("motion50")
            gate51 = dsPers.Tables(0).Rows(kayit)("gate51")
            motion51 = dsPers.Tables(0).Rows(kayit)("motion51")
            gate52 = dsPers.Tables(0).Rows(kayit)("gate52")
            motion52 = dsPers.Tables(0).Rows(kayit)("motion52")
            gate53 = dsPers.Tables(0).Rows(kayit)("gate53")
            motion53 = dsPers.Tables(0).Rows(kayit)("motion53")
            gate54 = dsPers.Tables(0).Rows(kayit)("gate54")
            motion54 = dsPers.Tables(0).Rows(kayit)("motion54")
            gate55 = dsPers.Tables(0).Rows(kayit)("gate55")
            motion55 = dsPers.Tables(0).Rows(kayit)("motion55")
            gate56 = dsPers.Tables(0).Rows(kayit)("gate56")
            motion56 = dsPers.Tables(0).Rows(kayit)("motion56")
            gate57 = dsPers.Tables(0).Rows(kayit)("gate57")
            motion57 = dsPers.Tables(0).Rows(kayit)("motion57")
            gate58 = dsPers.Tables(0).Rows(kayit)("gate58")
            motion58 = dsPers.Tables(0).Rows(kayit)("motion58")
            gate59 = dsPers.Tables(0).Rows(kayit)("gate59")
            motion59 = dsPers.Tables(0).Rows(kayit)("motion59")
            gate60 = dsPers.Tables(0).Rows(kayit)("gate60")
            motion60 = dsPers.Tables(0).Rows(kayit)("motion60")
            gate61 = dsPers.Tables(0).Rows(kayit)("gate61")
            motion61 = dsPers.Tables(0).Rows(kayit)("motion61")
            gate62 = dsPers.Tables(0).Rows(kayit)("gate62")
            motion62 = dsPers.Tables(0).Rows(kayit)("motion62")
            gate63 = dsPers.Tables(0).Rows(kayit)("gate63")
            motion63 = dsPers.Tables(0).Rows(kayit)("motion63")
            gate64 = dsPers.Tables(0).Rows(kayit)("gate64")
            motion64 = dsPers.Tables(0).Rows(kayit)("motion64")
            gate65 = dsPers.Tables(0).Rows(kayit)("gate65")
            motion65 = dsPers.Tables(0).Rows(kayit)("motion65")
            gate66 = dsPers.Tables(0).Rows(kayit)("gate66")
            motion66 = dsPers.Tables(0).Rows(kayit)("motion66")
            gate67 = dsPers.Tables(0).Rows(kayit)("gate67")
            motion67 = dsPers.Tables(0).Rows(kayit)("motion67")
            gate68 = dsPers.Tables(0).Rows(kayit)("gate68")
            motion68 = dsPers.Tables(0).Rows(kayit)("motion68")
            gate69 = dsPers.Tables(0).Rows(kayit)("gate69")
            motion69 = dsPers.Tables(0).Rows(kayit)("motion69")
            gate70 = dsPers.Tables(0).Rows(kayit)("gate70")
            motion70 = dsPers.Tables(0).Rows(kayit)("motion70")
            gate71 = dsPers.Tables(0).Rows(kayit)("gate71")
            motion71 = dsPers.Tables(0).Rows(kayit)("motion71")
            gate72 = dsPers.Tables(0).Rows(kayit)("gate72")
            motion72 = dsPers.Tables(0).Rows(kayit)("motion72")
            gate73 = dsPers.Tables(0).Rows(kayit)("gate73")
            motion73 = dsPers.Tables(0).Rows(kayit)("motion73")
            gate74 = dsPers.Tables(0).Rows(kayit)("gate74")
            motion74 = dsPers.Tables(0).Rows(kayit)("motion74")
            gate75 = dsPers.Tables(0).Rows(kayit)("gate75")
            motion75 = dsPers.Tables(0).Rows(kayit)("motion75")
            gate76 = dsPers.Tables(0).Rows(kayit)("gate76")
            motion76 = dsPers.Tables(0).Rows(kayit)("motion76")
            gate77 = dsPers.Tables(0).Rows(kayit)("gate77")
            motion77 = dsPers.Tables(0).Rows(kayit)("motion77")
            gate78 = dsPers.Tables(0).Rows(kayit)("gate78")
            motion78 = dsPers.Tables(0).Rows(kayit)("motion78")
            gate79 = dsPers.Tables(0).Rows(kayit)("gate79")
            motion79 = dsPers.Tables(0).Rows(kayit)("motion79")
            gate80 = dsPers.Tables(0).Rows(kayit)("gate80")
            motion80 = dsPers.Tables(0).Rows(kayit)("motion80")
            gate81 = dsPers.Tables(0).Rows(kayit)("gate81")
            motion81 = dsPers.Tables(0).Rows(kayit)("motion81")
            gate82 = dsPers.Tables(0).Rows(kayit)("gate82")
            motion82 = dsPers.Tables(0).Rows(kayit)("motion82")
            gate83 = dsPers.Tables(0).Rows(kayit)("gate83")
            motion83 = dsPers.Tables(0).Rows(kayit)("motion83")
            gate84 = dsPers.Tables(0).Rows(kayit)("gate84")
            motion84 = dsPers.Tables(0).Rows(kayit)("motion84")
            gate85 = dsPers.Tables(0).Rows(kayit)("gate85")
            motion85 = dsPers.Tables(0).Rows(kayit)("motion85")
            gate86 = dsPers.Tables(0).Rows(kayit)("gate86")
            motion86 = dsPers.Tables(0).Rows(kayit)("motion86")
            gate87 = dsPers.Tables(0).Rows(kayit)("gate87")
            motion87 = dsPers.Tables(0).Rows(kayit)("motion87")
            gate88 = dsPers.Tables(0).Rows(kayit)("gate88")
            motion88 = dsPers.Tables(0).Rows(kayit)("motion88")
            gate89 = dsPers.Tables(0).Rows(kayit)("gate89")
            motion89 = dsPers.Tables(0).Rows(kayit)("motion89")
            gate90 = dsPers.Tables(0).Rows(kayit)("gate90")
            motion90 = dsPers.Tables(0).Rows(kayit)("motion90")
            gate91 = dsPers.Tables(0).Rows(kayit)("gate91")
            motion91 = dsPers.Tables(0).Rows(kayit)("motion91")
            gate92 = dsPers.Tables(0).Rows(kayit)("gate92")
            motion92 = dsPers.Tables(0).Rows(kayit)("motion92")
            motion93 = dsPers.Tables(0).Rows(kayit)("motion93")
            gate93 = dsPers.Tables(0).Rows(kayit)("gate93")
            motion94 = dsPers.Tables(0).Rows(kayit)("motion94")
            gate94 = dsPers.Tables(0).Rows(kayit)("gate94")
            motion95 = dsPers.Tables(0).Rows(kayit)("motion95")
            gate95 = dsPers.Tables(0).Rows(kayit)("gate95")
            gate96 = dsPers.Tables(0).Rows(kayit)("gate96")
            motion96 = dsPers.Tables(0).Rows(kayit)("motion96")
            gate97 = dsPers.Tables(0).Rows(kayit)("gate97")
            motion97 = dsPers.Tables(0).Rows(kayit)("motion97")
            gate98 = dsPers.Tables(0).Rows(kayit)("gate98")
            motion98 = dsPers.Tables(0).Rows(kayit)("motion98")
            gate99 = dsPers.Tables(0).Rows(kayit)("gate99")
            motion99 = dsPers.Tables(0).Rows(kayit)("motion99")

            ' A person already in the target, matched by persid, is skipped with no change to the
            ' bar, the label or the count. Only new persons go on to the insert.
            If PersonelVarmi(persid) = False Then
                ' Label2 switches to black on silver the first time a new person is found and
                ' keeps that look for the rest of the run.
                Label2.BackColor = Color.Silver
                Label2.ForeColor = Color.Black
                ' The bar advances once per new person, before it is known whether the insert
                ' succeeds.
                ProgressBar1.Value = ProgressBar1.Value + 1
                ' The count goes up before PersonelKaydet runs, and back down below if the insert fails.
                kayitedilenindex = kayitedilenindex + 1
                If ComboBox1.SelectedIndex = 0 Then
                    ' Label2 shows the running count, which already includes the person about to
                    ' be inserted.
                    Label2.Text = "Transfer Personnels : " & kayitedilenindex
                ElseIf ComboBox1.SelectedIndex = 1 Then
                    Label2.Text = "Aktarılan Personel Sayısı : " & kayitedilenindex
                ElseIf ComboBox1.SelectedIndex = 2 Then
                    Label2.Text = "Aktarılan Personel Sayısı : " & kayitedilenindex
                End If
                ' Arguments go by position and must follow PersonelKaydet's parameter order
                ' exactly, including the motion-before-gate order from 93 to 95.
                PersonelKaydet(persid, persih, persid1, persid2, persid3, persid4, hexadecimal, name, surname, department, address, phone, mobil, access, credit, time, time1, time2, time3, time4, time5, time6, time7, time8, sifre1, sifre2, apb, state, picture, gate1, motion1, gate2, motion2, gate3, motion3, gate4, motion4, gate5, motion5, gate6, motion6, gate7, motion7, gate8, motion8, gate9, motion9, gate10, motion10, gate11, motion11, gate12, motion12, gate13, motion13, gate14, motion14, gate15, motion15, gate16, motion16, gate17, motion17, gate18, motion18, gate19, motion19, gate20, motion20, gate21, motion21, gate22, motion22, gate23, motion23, gate24, motion24, gate25, motion25, gate26, motion26, gate27, motion27, gate28, motion28, gate29, motion29, gate30, motion30, gate31, motion31, gate32, motion32, gate33, motion33, gate34, motion34, gate35, motion35, gate36, motion36, gate37, motion37, gate38, motion38, gate39, motion39, gate40, motion40, gate41, motion41, gate42, motion42, gate43, motion43, gate44, motion44, gate45, motion45, gate46, motion46, gate47, motion47, gate48, motion48, gate49, motion49, gate50, motion50, gate51, motion51, gate52, motion52, gate53, motion53, gate54, motion54, gate55, motion55, gate56, motion56, gate57, motion57, gate58, motion58, gate59, motion59, gate60, motion60, gate61, motion61, gate62, motion62, gate63, motion63, gate64, motion64, gate65, motion65, gate66, motion66, gate67, motion67, gate68, motion68, gate69, motion69, gate70, motion70, gate71, motion71, gate72, motion72, gate73, motion73, gate74, motion74, gate75, motion75, gate76, motion76, gate77, motion77, gate78, motion78, gate79, motion79, gate80, motion80, gate81, motion81, gate82, motion82, gate83, motion83, gate84, motion84, gate85, motion85, gate86, motion86, gate87, motion87, gate88, motion88, gate89, motion89, gate90, motion90, gate91, motion91, gate92, motion92, motion93, gate93, motion94, gate94, motion95, gate95, gate96, motion96, gate97, motion97, gate98, motion98, gate99, motion99)
                ' MesajSave runs only when the person is now in the target; a failed insert,
                ' which PersonelKaydet reported in a message box, is not counted.
                If PersonelVarmi(persid) = True Then
                    MesajSave(persid)
                Else
                    kayitedilenindex = kayitedilenindex - 1
                End If
            End If
            Catch ex As Exception
                ' An exception from either PersonelVarmi query, such as a lost connection, also
                ' lands here. When the second query throws, the person may be inserted and counted
                ' but gets no Mesaj row.
                MessageBox.Show(ex.Message)
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Runs once per Button3_Click. It switches itself off first, so later intervals do not call
    ''' PersonnelAktar again.
    ''' </summary>
    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        Timer2.Enabled = False
        PersonnelAktar()

    End Sub

    ''' <summary>
    ''' Maps the selected index to Language, then refreshes the window title, the path label and the
    ''' three button tooltips.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        If ComboBox1.SelectedIndex = 0 Then
            Language = 3
        ElseIf ComboBox1.SelectedIndex = 1 Then
            Language = 1
        ElseIf ComboBox1.SelectedIndex = 2 Then
            Language = 2
        End If

        ' Language 2 sets no captions here, so the texts from the previous selection remain.
        If Language = 1 Then
            Me.Text = "AC-062 den AC-063 e Veri Aktarım Programı"
            Label1.Text = "Eski Veri Tabanı Yolu"
            ToolTip1.SetToolTip(Button3, "Aktar")
            ToolTip1.SetToolTip(Button1, "Gözat")
            ToolTip1.SetToolTip(Button2, "Çıkış")
        ElseIf Language = 2 Then

        ElseIf Language = 3 Then
            ' English captions, used for index 0.
            Me.Text = "Transfer Data AC-062 To AC-063"
            Label1.Text = "Old Database"
            ToolTip1.SetToolTip(Button3, "Transfer")
            ToolTip1.SetToolTip(Button1, "Browse")
            ToolTip1.SetToolTip(Button2, "Exit")

        End If

    End Sub
End Class
