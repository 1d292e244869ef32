''' <summary>
''' Starts the SQL Server stand-in (the default instance, on port 1433) for the tests that need it,
''' with a data folder of its own, and ends it afterwards.
''' </summary>
Public Class SqlServerFixture
    Implements IDisposable

    Public Shared ReadOnly Folder As String = AppDomain.CurrentDomain.BaseDirectory
    Public ReadOnly Data As String = NewFolder()
    Private ReadOnly Server As Process = Start(Data)

    Shared Function NewFolder() As String
        Dim folderPath = IO.Path.Combine(IO.Path.GetTempPath(), "standin-" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(folderPath)
        Return folderPath
    End Function

    ''' <summary>Starts a stand-in and waits for the line it prints once it listens.</summary>
    Shared Function Start(data As String, Optional instance As String = "MSSQLSERVER", Optional port As Integer = 1433) As Process
        Dim server = StandIn(data, instance & " " & port)
        If server.StandardOutput.ReadLine() Is Nothing Then Throw New Exception("the stand-in did not start")
        Return server
    End Function

    Shared Function StandIn(data As String, args As String) As Process
        Dim info As New ProcessStartInfo("mono", """" & IO.Path.Combine(Folder, "SqlServerStandIn.exe") & """ " & args)
        info.UseShellExecute = False
        info.RedirectStandardOutput = True
        info.EnvironmentVariables("SQLSERVER_DATA") = data
        Return Process.Start(info)
    End Function

    ''' <summary>Creates EACS_63 from the schema, as the README's step does, after dropping it.</summary>
    Shared Sub CreateDatabase(data As String)
        DropDatabase(data)
        Using create = StandIn(data, "create EACS_63 """ & IO.Path.Combine(Folder, "EACS_63.sql") & """")
            create.WaitForExit()
        End Using
    End Sub

    ''' <summary>Drops EACS_63, after closing the pooled sessions that still hold it open.</summary>
    Shared Sub DropDatabase(data As String)
        SqlConnection.ClearAllPools()
        IO.File.Delete(IO.Path.Combine(data, "EACS_63.sqlite"))
    End Sub

    Shared Function Query(sql As String, Optional server As String = ".") As DataTable
        Dim table As New DataTable()
        Using adapter As New SqlDataAdapter(sql, "Server=" & server & ";Database=EACS_63;Integrated Security=SSPI")
            adapter.Fill(table)
        End Using
        Return table
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Server.Kill()
        Server.Dispose()
    End Sub
End Class

<CollectionDefinition("SQL Server")>
Public Class SqlServerCollection
    Implements ICollectionFixture(Of SqlServerFixture)
End Class
