' Stand-in for the Jet OLE DB provider (Microsoft.Jet.OLEDB.4.0), which only Windows has: the
' program reads the AC-062 .mdb through these classes where that provider can't be had. The reading
' itself is done by Debian's mdbtools, through its ODBC driver and unixODBC.

Namespace Global.System.Data.OleDb

    ''' <summary>Holds the Data Source (the .mdb path) of a Jet connection string.</summary>
    Public Class OleDbConnection
        Friend ReadOnly DataSource As String

        Public Sub New(ByVal connectionString As String)
            Dim parts As New Common.DbConnectionStringBuilder()
            parts.ConnectionString = connectionString
            DataSource = CStr(parts("Data Source"))
        End Sub
    End Class

    ''' <summary>Runs a SELECT on the .mdb and fills a DataSet table with its rows.</summary>
    Public Class OleDbDataAdapter
        Private ReadOnly SelectText As String
        Private ReadOnly Connection As OleDbConnection

        Public Sub New(ByVal selectCommandText As String, ByVal selectConnection As OleDbConnection)
            SelectText = selectCommandText
            Connection = selectConnection
        End Sub

        ''' <summary>
        ''' Adds a table named srcTable with the query's columns, typed as the driver reads them, and
        ''' its rows, with DBNull for empty fields; returns the row count. A file that is not a
        ''' readable .mdb, or a table that isn't there, throws.
        ''' </summary>
        Public Function Fill(ByVal dataSet As DataSet, ByVal srcTable As String) As Integer
            Dim odbcText = "Driver=libmdbodbc.so;DBQ=" & Connection.DataSource
            Dim names = ColumnNames(odbcText, SelectText)
            Using odbc As New Odbc.OdbcConnection(odbcText), command As New Odbc.OdbcCommand(SelectText, odbc)
                odbc.Open()
                Using reader = command.ExecuteReader()
                    Dim table = dataSet.Tables.Add(srcTable)
                    For i = 0 To reader.FieldCount - 1
                        table.Columns.Add(names(i), reader.GetFieldType(i))
                    Next
                    Dim values(reader.FieldCount - 1) As Object
                    While reader.Read()
                        reader.GetValues(values)
                        table.Rows.Add(values)
                    End While
                    Return table.Rows.Count
                End Using
            End Using
        End Function

        ' The driver gives OdbcDataReader.GetName no names under Mono, so the names come from ODBC's
        ' own SQLDescribeCol on the same query.
        Private Shared Function ColumnNames(ByVal odbcText As String, ByVal query As String) As List(Of String)
            Dim env, dbc, stmt As IntPtr
            Dim names As New List(Of String)
            SQLAllocHandle(1, IntPtr.Zero, env)
            SQLSetEnvAttr(env, 200, New IntPtr(3), 0)
            SQLAllocHandle(2, env, dbc)
            Try
                Dim outLength As Short
                Check(SQLDriverConnect(dbc, IntPtr.Zero, odbcText, -3, IntPtr.Zero, 0, outLength, 0), "cannot open " & odbcText)
                SQLAllocHandle(3, dbc, stmt)
                Check(SQLExecDirect(stmt, query, -3), "cannot run " & query)
                Dim count As Short
                SQLNumResultCols(stmt, count)
                For column As UShort = 1 To CUShort(count)
                    Dim name(255) As Byte, length, type, digits, nullable As Short, size As ULong
                    SQLDescribeCol(stmt, column, name, CShort(name.Length), length, type, size, digits, nullable)
                    names.Add(Text.Encoding.UTF8.GetString(name, 0, length))
                Next
            Finally
                If stmt <> IntPtr.Zero Then SQLFreeHandle(3, stmt)
                SQLDisconnect(dbc)
                SQLFreeHandle(2, dbc)
                SQLFreeHandle(1, env)
            End Try
            Return names
        End Function

        Private Shared Sub Check(ByVal result As Short, ByVal message As String)
            If result <> 0 AndAlso result <> 1 Then Throw New InvalidOperationException(message)
        End Sub

        Private Declare Function SQLAllocHandle Lib "libodbc.so.2" (ByVal type As Short, ByVal parent As IntPtr, ByRef handle As IntPtr) As Short
        Private Declare Function SQLSetEnvAttr Lib "libodbc.so.2" (ByVal env As IntPtr, ByVal attribute As Integer, ByVal value As IntPtr, ByVal length As Integer) As Short
        Private Declare Ansi Function SQLDriverConnect Lib "libodbc.so.2" (ByVal dbc As IntPtr, ByVal window As IntPtr, ByVal text As String, ByVal length As Short, ByVal outText As IntPtr, ByVal outMax As Short, ByRef outLength As Short, ByVal completion As Short) As Short
        Private Declare Ansi Function SQLExecDirect Lib "libodbc.so.2" (ByVal stmt As IntPtr, ByVal text As String, ByVal length As Integer) As Short
        Private Declare Function SQLNumResultCols Lib "libodbc.so.2" (ByVal stmt As IntPtr, ByRef count As Short) As Short
        Private Declare Function SQLDescribeCol Lib "libodbc.so.2" (ByVal stmt As IntPtr, ByVal column As UShort, ByVal name As Byte(), ByVal nameMax As Short, ByRef nameLength As Short, ByRef type As Short, ByRef size As ULong, ByRef digits As Short, ByRef nullable As Short) As Short
        Private Declare Function SQLDisconnect Lib "libodbc.so.2" (ByVal dbc As IntPtr) As Short
        Private Declare Function SQLFreeHandle Lib "libodbc.so.2" (ByVal type As Short, ByVal handle As IntPtr) As Short
    End Class
End Namespace
