' Stand-in for SQL Server (not SQL Server itself): listens on 127.0.0.1 for System.Data.SqlClient
' and keeps each catalog in a PostgreSQL database.
'   SqlServerStandIn [--port 14333] [--pg "Host=...;Port=...;Username=..."]
'   SqlServerStandIn --exec CATALOG FILE.sql ...   runs T-SQL scripts (batches split on GO),
'                                                  creating the catalog when it is missing
' STANDIN_TRACE set in the environment prints each PostgreSQL statement and error.
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

Module Program
    Function Main(ByVal args() As String) As Integer
        Dim port As Integer = 14333
        Dim execCatalog As String = Nothing
        Dim scripts As New List(Of String)
        Dim i As Integer = 0
        While i < args.Length
            Select Case args(i)
                Case "--port" : i += 1 : port = CInt(args(i))
                Case "--pg" : i += 1 : PgBackend.PgConnectionString = args(i)
                Case "--exec" : i += 1 : execCatalog = args(i)
                Case Else : scripts.Add(args(i))
            End Select
            i += 1
        End While
        If execCatalog IsNot Nothing Then Return RunScripts(execCatalog, scripts)

        Dim listener As New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Console.WriteLine("SQL Server stand-in listening on 127.0.0.1:" & port.ToString)
        While True
            Dim client As TcpClient = listener.AcceptTcpClient()
            client.NoDelay = True
            Dim session As New TdsSession(client)
            Dim worker As New Thread(AddressOf session.Run)
            worker.IsBackground = True
            worker.Start()
        End While
        Return 0
    End Function

    Private Class ScriptSink
        Implements IResultSink
        Public Sub Columns(names As List(Of String), types As List(Of Type), tinyints As List(Of Boolean)) Implements IResultSink.Columns
        End Sub
        Public Sub Row(values() As Object) Implements IResultSink.Row
        End Sub
        Public Sub Done(rowCount As Long, hasCount As Boolean) Implements IResultSink.Done
        End Sub
        Public Sub ReturnStatus(value As Integer) Implements IResultSink.ReturnStatus
        End Sub
    End Class

    Private Function RunScripts(ByVal catalog As String, ByVal scripts As List(Of String)) As Integer
        Using backend As New PgBackend(catalog, True)
            For Each script In scripts
                ' Only a line holding GO alone splits batches. sqlcmd's GO followed by a repeat
                ' count is not taken as a separator here and stays in the batch text.
                Dim batches() As String = Text.RegularExpressions.Regex.Split(IO.File.ReadAllText(script), "^\s*GO\s*$", Text.RegularExpressions.RegexOptions.Multiline Or Text.RegularExpressions.RegexOptions.IgnoreCase)
                For Each batch In batches
                    If batch.Trim.Length > 0 Then backend.ExecuteBatch(batch, Nothing, New ScriptSink)
                Next
            Next
        End Using
        Return 0
    End Function
End Module
