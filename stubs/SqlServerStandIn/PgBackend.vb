' Stand-in for SQL Server (not SQL Server itself): runs the rewritten statements on PostgreSQL,
' one PostgreSQL database for each SQL Server catalog, and hands back what SQL Server would.
Imports Npgsql
Imports NpgsqlTypes

''' <summary>A value bound to a T-SQL parameter, with the type the client sent.</summary>
Public Class ParamValue
    Public Name As String
    Public Value As Object
    Public DbType As NpgsqlDbType
End Class

''' <summary>What one statement gives back: a result set, a row count or a return status.</summary>
Public Interface IResultSink
    Sub Columns(ByVal names As List(Of String), ByVal types As List(Of Type), ByVal tinyints As List(Of Boolean))
    Sub Row(ByVal values() As Object)
    Sub Done(ByVal rowCount As Long, ByVal hasCount As Boolean)
    Sub ReturnStatus(ByVal value As Integer)
End Interface

Public Class PgBackend
    Implements IDisposable

    Public Shared PgConnectionString As String = "Host=127.0.0.1;Port=55432;Username=standin"

    Private Shared ReadOnly Prepared As New HashSet(Of String)
    ''' <summary>
    ''' DATEDIFF with week counts Monday boundaries here, because date_trunc starts weeks on Monday,
    ''' while SQL Server's DATEDIFF counts Sunday boundaries. DATEADD keeps a fractional count, so
    ''' 1.5 day adds 36 hours, where SQL Server truncates the count and adds 1 day.
    ''' </summary>
    Private Shared ReadOnly Setup() As String = {
        "CREATE EXTENSION IF NOT EXISTS citext",
        "DO $$ BEGIN CREATE DOMAIN tinyint AS smallint; EXCEPTION WHEN duplicate_object THEN NULL; END $$",
        "CREATE TABLE IF NOT EXISTS tsql_names (name text PRIMARY KEY, spelled text)",
        "CREATE TABLE IF NOT EXISTS tsql_procedures (name text PRIMARY KEY, params text, body text)",
        "CREATE OR REPLACE FUNCTION tsql_getdate() RETURNS timestamp LANGUAGE sql VOLATILE AS 'SELECT localtimestamp(3)::timestamp'",
        "CREATE OR REPLACE FUNCTION tsql_dateadd(p text, n float8, d timestamp) RETURNS timestamp LANGUAGE sql STABLE AS $$ SELECT d + (n || ' ' || p)::interval $$",
        "CREATE OR REPLACE FUNCTION tsql_datediff(p text, a timestamp, b timestamp) RETURNS int LANGUAGE sql STABLE AS $$ SELECT CASE p " &
            "WHEN 'year' THEN (extract(year FROM b) - extract(year FROM a))::int " &
            "WHEN 'month' THEN ((extract(year FROM b) - extract(year FROM a)) * 12 + extract(month FROM b) - extract(month FROM a))::int " &
            "WHEN 'day' THEN (b::date - a::date) " &
            "ELSE (extract(epoch FROM date_trunc(p, b) - date_trunc(p, a)) / extract(epoch FROM ('1 ' || p)::interval))::int END $$",
        "CREATE OR REPLACE FUNCTION tsql_round(x float8, n int) RETURNS float8 LANGUAGE sql IMMUTABLE AS 'SELECT round(x::numeric, n)::float8'",
        "CREATE OR REPLACE FUNCTION tsql_round(x numeric, n int) RETURNS numeric LANGUAGE sql IMMUTABLE AS 'SELECT round(x, n)'",
        "CREATE OR REPLACE FUNCTION tsql_format(x timestamp, f text) RETURNS text LANGUAGE sql STABLE AS 'SELECT to_char(x, f)'",
        "CREATE OR REPLACE FUNCTION tsql_format(x numeric, f text) RETURNS text LANGUAGE sql STABLE AS 'SELECT to_char(x, f)'",
        "CREATE OR REPLACE FUNCTION tsql_text_to_timestamp(v text) RETURNS timestamp LANGUAGE sql STABLE AS $$ SELECT CASE WHEN btrim(v) = '' THEN timestamp '1900-01-01' ELSE timestamp_in(btrim(v)::cstring, 0, -1) END $$",
        "CREATE OR REPLACE FUNCTION tsql_text_to_int(v text) RETURNS int LANGUAGE sql STABLE AS $$ SELECT CASE WHEN btrim(v) = '' THEN 0 ELSE int4in(btrim(v)::cstring) END $$",
        "CREATE OR REPLACE FUNCTION tsql_text_to_smallint(v text) RETURNS smallint LANGUAGE sql STABLE AS $$ SELECT CASE WHEN btrim(v) = '' THEN 0 ELSE int2in(btrim(v)::cstring) END $$",
        "CREATE OR REPLACE FUNCTION tsql_text_to_bigint(v text) RETURNS bigint LANGUAGE sql STABLE AS $$ SELECT CASE WHEN btrim(v) = '' THEN 0 ELSE int8in(btrim(v)::cstring) END $$",
        "CREATE OR REPLACE FUNCTION tsql_text_to_float8(v text) RETURNS float8 LANGUAGE sql STABLE AS $$ SELECT CASE WHEN btrim(v) = '' THEN 0 ELSE float8in(btrim(v)::cstring) END $$",
        "CREATE OR REPLACE FUNCTION tsql_text_to_bool(v text) RETURNS boolean LANGUAGE sql STABLE AS $$ SELECT CASE WHEN btrim(v) = '' THEN false ELSE boolin(btrim(v)::cstring) END $$",
        "CREATE OR REPLACE FUNCTION tsql_int_eq_text(a int, b text) RETURNS boolean LANGUAGE sql STABLE AS 'SELECT a = tsql_text_to_int(b)'",
        "DO $$ BEGIN " &
            "CREATE CAST (text AS timestamp) WITH FUNCTION tsql_text_to_timestamp(text) AS ASSIGNMENT; " &
            "CREATE CAST (text AS int) WITH FUNCTION tsql_text_to_int(text) AS ASSIGNMENT; " &
            "CREATE CAST (text AS smallint) WITH FUNCTION tsql_text_to_smallint(text) AS ASSIGNMENT; " &
            "CREATE CAST (text AS bigint) WITH FUNCTION tsql_text_to_bigint(text) AS ASSIGNMENT; " &
            "CREATE CAST (text AS float8) WITH FUNCTION tsql_text_to_float8(text) AS ASSIGNMENT; " &
            "CREATE CAST (text AS boolean) WITH FUNCTION tsql_text_to_bool(text) AS ASSIGNMENT; " &
            "CREATE OPERATOR + (LEFTARG = text, RIGHTARG = text, FUNCTION = textcat); " &
            "CREATE OPERATOR = (LEFTARG = int, RIGHTARG = text, FUNCTION = tsql_int_eq_text); " &
            "UPDATE pg_catalog.pg_cast SET castcontext = 'i' WHERE castsource = 'int4'::regtype AND casttarget = 'bool'::regtype; " &
            "EXCEPTION WHEN duplicate_object THEN NULL; END $$",
        "CREATE OR REPLACE FUNCTION tsql_reseed(t text) RETURNS void LANGUAGE plpgsql AS $$ DECLARE c text; m bigint; BEGIN " &
            "SELECT attname INTO c FROM pg_attribute WHERE attrelid = t::regclass AND attidentity <> '' AND attnum > 0; " &
            "IF c IS NULL THEN RETURN; END IF; " &
            "EXECUTE format('SELECT max(%I) FROM %s', c, t) INTO m; " &
            "IF m IS NOT NULL THEN PERFORM setval(pg_get_serial_sequence(t, c), m); END IF; END $$"}

    Private ReadOnly conn As NpgsqlConnection
    Private ReadOnly names As New Dictionary(Of String, String)
    Public ReadOnly Catalog As String

    Public Shared Function DatabaseFor(ByVal catalog As String) As String
        If String.IsNullOrEmpty(catalog) OrElse catalog.ToLowerInvariant = "master" Then Return "postgres"
        Return catalog.ToLowerInvariant
    End Function

    Public Sub New(ByVal catalog As String, ByVal createWhenMissing As Boolean)
        Me.Catalog = catalog
        Dim database As String = DatabaseFor(catalog)
        If createWhenMissing AndAlso database <> "postgres" Then
            Using admin As New NpgsqlConnection(PgConnectionString & ";Database=postgres")
                admin.Open()
                Using check As New NpgsqlCommand("SELECT 1 FROM pg_database WHERE datname = $1", admin)
                    check.Parameters.Add(New NpgsqlParameter With {.Value = database})
                    If check.ExecuteScalar() Is Nothing Then
                        Using create As New NpgsqlCommand("CREATE DATABASE """ & database & """", admin)
                            create.ExecuteNonQuery()
                        End Using
                    End If
                End Using
            End Using
        End If
        conn = New NpgsqlConnection(PgConnectionString & ";Database=" & database & ";Timezone=" & TimeZoneInfo.Local.Id)
        conn.Open()
        Run("SET DateStyle = 'ISO, MDY'")
        SyncLock Prepared
            If Not Prepared.Contains(database) Then
                For Each statement In Setup
                    Run(statement)
                Next
                Prepared.Add(database)
            End If
        End SyncLock
        LoadNames()
    End Sub

    Private Sub Run(ByVal sql As String)
        Using cmd As New NpgsqlCommand(sql, conn)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Private Sub LoadNames()
        names.Clear()
        Using cmd As New NpgsqlCommand("SELECT name, spelled FROM tsql_names", conn)
            Using reader = cmd.ExecuteReader()
                While reader.Read()
                    names(reader.GetString(0)) = reader.GetString(1)
                End While
            End Using
        End Using
    End Sub

    ''' <summary>Runs a T-SQL batch; parameters are matched by name.</summary>
    Public Sub ExecuteBatch(ByVal sql As String, ByVal params As List(Of ParamValue), ByVal sink As IResultSink)
        For Each statement In TSqlRewriter.Rewrite(sql)
            If statement.ProcName IsNot Nothing Then
                ' An existing procedure of the same name is replaced here without error, where SQL
                ' Server's CREATE PROCEDURE fails with error 2714 unless the old one is dropped
                ' first.
                Using cmd As New NpgsqlCommand("INSERT INTO tsql_procedures (name, params, body) VALUES ($1, $2, $3) ON CONFLICT (name) DO UPDATE SET params = EXCLUDED.params, body = EXCLUDED.body", conn)
                    cmd.Parameters.Add(New NpgsqlParameter With {.Value = statement.ProcName})
                    cmd.Parameters.Add(New NpgsqlParameter With {.Value = statement.ProcParams})
                    cmd.Parameters.Add(New NpgsqlParameter With {.Value = statement.ProcBody})
                    cmd.ExecuteNonQuery()
                End Using
                sink.Done(0, False)
                Continue For
            End If
            If ExecuteStatement(statement, params, sink) Then Exit For
        Next
    End Sub

    ''' <summary>Runs a stored procedure of this database; its RETURN value is the return status.</summary>
    Public Sub ExecuteProcedure(ByVal name As String, ByVal params As List(Of ParamValue), ByVal sink As IResultSink)
        name = name.ToLowerInvariant
        If name.StartsWith("dbo.") Then name = name.Substring(4)
        Dim declared As String = Nothing
        Dim body As String = Nothing
        Using cmd As New NpgsqlCommand("SELECT params, body FROM tsql_procedures WHERE name = $1", conn)
            cmd.Parameters.Add(New NpgsqlParameter With {.Value = name})
            Using reader = cmd.ExecuteReader()
                If reader.Read() Then
                    declared = reader.GetString(0)
                    body = reader.GetString(1)
                End If
            End Using
        End Using
        If body Is Nothing Then Throw New TSqlException(2812, "Could not find stored procedure '" & name & "'.")
        Dim bound As New List(Of ParamValue)(params)
        ' Declared defaults are not kept, so every parameter the caller leaves out is bound to
        ' NULL. SQL Server uses the declared default instead, or raises error 201 for a parameter
        ' that has none.
        For Each p In declared.Split(","c)
            If p.Length > 0 AndAlso Not bound.Exists(Function(v) String.Equals(v.Name, p, StringComparison.OrdinalIgnoreCase)) Then
                bound.Add(New ParamValue With {.Name = p, .Value = DBNull.Value, .DbType = NpgsqlDbType.Text})
            End If
        Next
        For Each statement In TSqlRewriter.Rewrite(body)
            If ExecuteStatement(statement, bound, sink) Then Exit Sub
        Next
        sink.ReturnStatus(0)
    End Sub

    ''' <summary>Runs one statement; True when it was a RETURN that ends the procedure.</summary>
    Private Function ExecuteStatement(ByVal statement As PgStatement, ByVal params As List(Of ParamValue), ByVal sink As IResultSink) As Boolean
        Dim tinyintColumns As New HashSet(Of String)
        If statement.Sql.TrimStart.StartsWith("SELECT", StringComparison.OrdinalIgnoreCase) Then
            Using cmd As New NpgsqlCommand("SELECT attrelid::int8, attnum::int4 FROM pg_attribute WHERE atttypid = 'tinyint'::regtype", conn)
                Using reader = cmd.ExecuteReader()
                    While reader.Read()
                        tinyintColumns.Add(reader.GetInt64(0).ToString & "." & reader.GetInt32(1).ToString)
                    End While
                End Using
            End Using
        End If
        If Environment.GetEnvironmentVariable("STANDIN_TRACE") IsNot Nothing Then Console.WriteLine(statement.Sql)
        Using cmd As New NpgsqlCommand(statement.Sql, conn)
            For Each name In statement.ParamNames
                Dim value As ParamValue = params?.Find(Function(v) String.Equals(v.Name, name, StringComparison.OrdinalIgnoreCase))
                If value Is Nothing Then Throw New TSqlException(137, "Must declare the scalar variable ""@" & name & """.")
                cmd.Parameters.Add(New NpgsqlParameter With {.Value = value.Value, .NpgsqlDbType = value.DbType})
            Next
            Using reader = cmd.ExecuteReader()
                If statement.IsReturn Then
                    Dim status As Integer = 0
                    If reader.Read() AndAlso Not reader.IsDBNull(0) Then status = Convert.ToInt32(reader.GetValue(0))
                    sink.ReturnStatus(status)
                    Return True
                End If
                If statement.Hidden Then Return False
                If reader.FieldCount > 0 Then
                    Dim columnNames As New List(Of String)
                    Dim types As New List(Of Type)
                    Dim tinyints As New List(Of Boolean)
                    Dim schema = reader.GetColumnSchema()
                    For i As Integer = 0 To reader.FieldCount - 1
                        columnNames.Add(Spelling(reader.GetName(i), statement))
                        types.Add(reader.GetFieldType(i))
                        Dim origin As String = schema(i).TableOID.ToString & "." & schema(i).ColumnAttributeNumber.ToString
                        tinyints.Add(tinyintColumns.Contains(origin))
                    Next
                    sink.Columns(columnNames, types, tinyints)
                    Dim count As Long = 0
                    While reader.Read()
                        Dim values(reader.FieldCount - 1) As Object
                        reader.GetValues(values)
                        sink.Row(values)
                        count += 1
                    End While
                    sink.Done(count, True)
                Else
                    sink.Done(Math.Max(reader.RecordsAffected, 0), reader.RecordsAffected >= 0)
                End If
            End Using
        End Using
        If statement.DefinesNames Then
            For Each pair In statement.Spellings
                ' Spellings are keyed by lower-case name for the whole database, and the first one
                ' stored is kept. So when a statement does not spell a column itself, two tables
                ' whose columns differ only in case, or a table recreated with a new case, report
                ' the first spelling, where SQL Server reports each as defined.
                Using cmd As New NpgsqlCommand("INSERT INTO tsql_names (name, spelled) VALUES ($1, $2) ON CONFLICT (name) DO NOTHING", conn)
                    cmd.Parameters.Add(New NpgsqlParameter With {.Value = pair.Key})
                    cmd.Parameters.Add(New NpgsqlParameter With {.Value = pair.Value})
                    cmd.ExecuteNonQuery()
                End Using
            Next
            LoadNames()
        End If
        Return False
    End Function

    ''' <summary>A result column's name as the statement or the table definition spells it.</summary>
    Private Function Spelling(ByVal name As String, ByVal statement As PgStatement) As String
        Dim spelled As String = Nothing
        If statement.Spellings.TryGetValue(name, spelled) Then Return spelled
        If names.TryGetValue(name, spelled) Then Return spelled
        Return name
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        conn.Dispose()
    End Sub
End Class

''' <summary>An error that goes back to the client as SQL Server's error number and message.</summary>
Public Class TSqlException
    Inherits Exception
    Public ReadOnly Number As Integer

    Public Sub New(ByVal number As Integer, ByVal message As String)
        MyBase.New(message)
        Me.Number = number
    End Sub
End Class
