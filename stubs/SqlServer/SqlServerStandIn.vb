' Stand-in for Microsoft SQL Server, which can't be had here: it speaks TDS with SqlClient on
' 127.0.0.1 and hands the SQL, as sent, to SQLite (Mono.Data.Sqlite), one database file a database
' in the folder that the SQLSERVER_DATA setting names. It registers itself in the registry as an
' installed SQL Server would and, for a named instance, answers the SQL Server Browser on UDP 1434.
'   SqlServerStandIn.exe [instance [port]]       serve (default: MSSQLSERVER on port 1433)
'   SqlServerStandIn.exe create NAME schema.sql  create database NAME from a schema file
' It runs until its process is ended.

Module SqlServerStandIn
    Public ReadOnly DataFolder As String = If(Environment.GetEnvironmentVariable("SQLSERVER_DATA"), Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data"))

    Sub Main(ByVal args() As String)
        Directory.CreateDirectory(DataFolder)
        If args.Length = 3 AndAlso args(0) = "create" Then
            Using db As New SqliteConnection("Data Source=" & DatabaseFile(args(1))), command As New SqliteCommand(File.ReadAllText(args(2)), db)
                db.Open()
                command.ExecuteNonQuery()
            End Using
            Console.WriteLine(args(1) & " created")
            Return
        End If
        Dim instance = If(args.Length > 0, args(0), "MSSQLSERVER")
        Dim port = If(args.Length > 1, CInt(args(1)), 1433)
        Dim listener As New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Dim installed = Registry.LocalMachine.CreateSubKey("Software\Microsoft\Microsoft SQL Server")
        installed.CreateSubKey("MSSQL.1")
        If instance <> "MSSQLSERVER" Then
            installed.CreateSubKey(instance)
            Dim browser As New Thread(Sub() AnswerBrowser(instance, port)) With {.IsBackground = True}
            browser.Start()
        End If
        Console.WriteLine("SQL Server stand-in " & instance & " listening on 127.0.0.1:" & port & ", data in " & DataFolder)
        Do
            Dim client = listener.AcceptTcpClient()
            Dim session As New Thread(Sub() TdsSession.Serve(client)) With {.IsBackground = True}
            session.Start()
        Loop
    End Sub

    Function DatabaseFile(ByVal name As String) As String
        Return Path.Combine(DataFolder, name & ".sqlite")
    End Function

    ' SQL Server Browser: a CLNT_UCAST_INST request (0x04, instance name) gets SVR_RESP (0x05) with
    ' the instance's TCP port.
    Private Sub AnswerBrowser(ByVal instance As String, ByVal port As Integer)
        Using udp As New UdpClient(New IPEndPoint(IPAddress.Loopback, 1434))
            Do
                Dim sender As IPEndPoint = Nothing
                Dim request = udp.Receive(sender)
                Dim asked = Encoding.ASCII.GetString(request, 1, request.Length - 1).TrimEnd(ChrW(0))
                If request(0) <> 4 OrElse Not asked.Equals(instance, StringComparison.OrdinalIgnoreCase) Then Continue Do
                Dim text = Encoding.ASCII.GetBytes("ServerName;" & Environment.MachineName & ";InstanceName;" & instance & ";IsClustered;No;Version;12.0.2000.8;tcp;" & port & ";;")
                Dim answer As New List(Of Byte) From {5, CByte(text.Length And &HFF), CByte(text.Length >> 8)}
                answer.AddRange(text)
                udp.Send(answer.ToArray(), answer.Count, sender)
            Loop
        End Using
    End Sub
End Module
