' Stand-in for SQL Server (not SQL Server itself): turns the T-SQL that ScheduledSMS sends into
' PostgreSQL statements, one at a time, with SQL Server's meaning.
Imports System.Text
Imports System.Text.RegularExpressions

Public Enum TokKind
    Word
    Quoted
    Str
    Num
    Param
    Op
End Enum

Public Class Tok
    Public Kind As TokKind
    Public Text As String
    Public Pos As Integer

    Public Sub New(ByVal kind As TokKind, ByVal text As String, ByVal pos As Integer)
        Me.Kind = kind
        Me.Text = text
        Me.Pos = pos
    End Sub

    Public Function IsWord(ByVal ParamArray words() As String) As Boolean
        If Kind <> TokKind.Word Then Return False
        For Each w In words
            If String.Equals(Text, w, StringComparison.OrdinalIgnoreCase) Then Return True
        Next
        Return False
    End Function

    Public Function IsOp(ByVal op As String) As Boolean
        Return Kind = TokKind.Op AndAlso Text = op
    End Function

    Public ReadOnly Property IsName As Boolean
        Get
            Return Kind = TokKind.Quoted OrElse (Kind = TokKind.Word AndAlso Not TSqlRewriter.Keywords.Contains(Text.ToUpperInvariant))
        End Get
    End Property
End Class

''' <summary>One PostgreSQL statement made from one T-SQL statement.</summary>
Public Class PgStatement
    Public Sql As String
    Public ParamNames As New List(Of String)
    ''' <summary>Run, but nothing of it goes back to the client.</summary>
    Public Hidden As Boolean
    ''' <summary>A procedure's RETURN: the value is the return status.</summary>
    Public IsReturn As Boolean
    ''' <summary>CREATE PROCEDURE: name, parameter names and the T-SQL body.</summary>
    Public ProcName As String
    Public ProcParams As String
    Public ProcBody As String
    ''' <summary>Identifier spellings of the T-SQL text, lower case to as written.</summary>
    Public Spellings As New Dictionary(Of String, String)
    Public DefinesNames As Boolean
End Class

Public Class TSqlRewriter
    Public Shared ReadOnly Keywords As New HashSet(Of String)(Split("SELECT FROM WHERE AND OR NOT IN IS NULL LIKE AS ON JOIN INNER LEFT RIGHT OUTER FULL CROSS UNION ALL ORDER BY GROUP HAVING TOP DISTINCT INSERT INTO VALUES UPDATE SET DELETE CREATE TABLE VIEW PROCEDURE PROC DROP IF EXISTS CASE WHEN THEN ELSE END BEGIN RETURN DESC ASC BETWEEN PRIMARY KEY IDENTITY CAST CONVERT EXEC EXECUTE DECLARE", " "))

    Private Shared ReadOnly DropIfExists As New Regex("IF\s+OBJECT_ID\s*\(\s*N?'([^']+)'\s*(,\s*N?'\w+'\s*)?\)\s+IS\s+NOT\s+NULL\s+DROP\s+(TABLE|VIEW|PROCEDURE|PROC)\s+", RegexOptions.IgnoreCase)

    Public Shared Function Tokenize(ByVal sql As String) As List(Of Tok)
        Dim toks As New List(Of Tok)
        Dim i As Integer = 0
        Dim n As Integer = sql.Length
        While i < n
            Dim c As Char = sql(i)
            Dim start As Integer = i
            If Char.IsWhiteSpace(c) Then
                i += 1
            ElseIf c = "-"c AndAlso i + 1 < n AndAlso sql(i + 1) = "-"c Then
                While i < n AndAlso sql(i) <> ControlChars.Lf
                    i += 1
                End While
            ElseIf c = "/"c AndAlso i + 1 < n AndAlso sql(i + 1) = "*"c Then
                Dim close As Integer = sql.IndexOf("*/", i + 2, StringComparison.Ordinal)
                i = If(close < 0, n, close + 2)
            ElseIf c = "'"c OrElse ((c = "N"c OrElse c = "n"c) AndAlso i + 1 < n AndAlso sql(i + 1) = "'"c) Then
                If c <> "'"c Then i += 1
                Dim body As New StringBuilder("'")
                i += 1
                While i < n
                    If sql(i) = "'"c Then
                        If i + 1 < n AndAlso sql(i + 1) = "'"c Then
                            body.Append("''")
                            i += 2
                        Else
                            i += 1
                            Exit While
                        End If
                    Else
                        body.Append(sql(i))
                        i += 1
                    End If
                End While
                toks.Add(New Tok(TokKind.Str, body.Append("'").ToString, start))
            ElseIf c = "["c OrElse c = """"c Then
                Dim closeChar As Char = If(c = "["c, "]"c, """"c)
                ' The first closing character ends the name, while T-SQL reads ]] inside brackets,
                ' and a doubled quote inside double quotes, as one character of the name.
                Dim close As Integer = sql.IndexOf(closeChar, i + 1)
                If close < 0 Then close = n
                toks.Add(New Tok(TokKind.Quoted, sql.Substring(i + 1, close - i - 1), start))
                i = close + 1
            ElseIf Char.IsDigit(c) OrElse (c = "."c AndAlso i + 1 < n AndAlso Char.IsDigit(sql(i + 1))) Then
                While i < n AndAlso (Char.IsDigit(sql(i)) OrElse sql(i) = "."c)
                    i += 1
                End While
                If i < n AndAlso (sql(i) = "e"c OrElse sql(i) = "E"c) Then
                    i += 1
                    If i < n AndAlso (sql(i) = "+"c OrElse sql(i) = "-"c) Then i += 1
                    While i < n AndAlso Char.IsDigit(sql(i))
                        i += 1
                    End While
                End If
                toks.Add(New Tok(TokKind.Num, sql.Substring(start, i - start), start))
            ElseIf c = "@"c OrElse Char.IsLetter(c) OrElse c = "_"c OrElse c = "#"c Then
                i += 1
                While i < n AndAlso (Char.IsLetterOrDigit(sql(i)) OrElse sql(i) = "_"c OrElse sql(i) = "$"c OrElse sql(i) = "#"c OrElse sql(i) = "@"c)
                    i += 1
                End While
                Dim word As String = sql.Substring(start, i - start)
                If c = "@"c Then
                    toks.Add(New Tok(TokKind.Param, word.Substring(1), start))
                Else
                    toks.Add(New Tok(TokKind.Word, word, start))
                End If
            Else
                i += 1
                Dim op As String = c
                ' "> =" with a space is one operator in T-SQL.
                If (c = "<"c OrElse c = ">"c OrElse c = "!"c) Then
                    Dim j As Integer = i
                    While j < n AndAlso sql(j) = " "c
                        j += 1
                    End While
                    If j < n AndAlso (sql(j) = "="c OrElse (c = "<"c AndAlso sql(j) = ">"c)) Then
                        op &= sql(j)
                        i = j + 1
                    End If
                End If
                toks.Add(New Tok(TokKind.Op, op, start))
            End If
        End While
        Return toks
    End Function

    ''' <summary>Splits a batch into statements, with or without ';' between them.</summary>
    Public Shared Function SplitStatements(ByVal toks As List(Of Tok)) As List(Of List(Of Tok))
        Dim result As New List(Of List(Of Tok))
        Dim current As New List(Of Tok)
        Dim depth As Integer = 0
        Dim caseDepth As Integer = 0
        For i As Integer = 0 To toks.Count - 1
            Dim t As Tok = toks(i)
            If t.IsOp("(") Then depth += 1
            If t.IsOp(")") Then depth -= 1
            If t.IsWord("CASE") Then caseDepth += 1
            Dim whole As Boolean = current.Count > 1 AndAlso current(0).IsWord("CREATE") AndAlso current(1).IsWord("PROCEDURE", "PROC", "VIEW")
            If depth = 0 AndAlso Not whole Then
                If t.IsOp(";") Then
                    If current.Count > 0 Then result.Add(current)
                    current = New List(Of Tok)
                    Continue For
                End If
                If t.IsWord("END") AndAlso caseDepth > 0 Then
                    caseDepth -= 1
                ElseIf current.Count > 0 AndAlso StartsStatement(t, current, If(i + 1 < toks.Count, toks(i + 1), Nothing)) Then
                    result.Add(current)
                    current = New List(Of Tok)
                End If
            ElseIf t.IsWord("END") AndAlso caseDepth > 0 Then
                caseDepth -= 1
            End If
            current.Add(t)
        Next
        If current.Count > 0 Then result.Add(current)
        Return result
    End Function

    Private Shared Function StartsStatement(ByVal t As Tok, ByVal current As List(Of Tok), ByVal nextTok As Tok) As Boolean
        Dim prev As Tok = current(current.Count - 1)
        If t.IsWord("INSERT", "UPDATE", "DELETE", "CREATE", "DROP", "RETURN", "DECLARE", "EXEC", "EXECUTE", "BEGIN", "END") Then
            Return True
        End If
        If t.IsWord("SET") Then
            Return Not current(0).IsWord("UPDATE") OrElse (nextTok IsNot Nothing AndAlso nextTok.IsWord("IDENTITY_INSERT", "NOCOUNT"))
        End If
        If t.IsWord("SELECT") Then
            If prev.IsWord("UNION", "ALL", "AS", "EXCEPT", "INTERSECT") Then Return False
            If prev.IsOp(")") AndAlso current(0).IsWord("INSERT") Then Return False
            If current(0).IsWord("INSERT") AndAlso prev.IsName Then Return False
            Return True
        End If
        Return False
    End Function

    Public Shared Function Rewrite(ByVal sql As String) As List(Of PgStatement)
        sql = DropIfExists.Replace(sql, "DROP $3 IF EXISTS ")
        Dim result As New List(Of PgStatement)
        For Each stmt In SplitStatements(Tokenize(sql))
            Dim pg As PgStatement = RewriteStatement(sql, stmt)
            If pg IsNot Nothing Then result.Add(pg)
        Next
        Return result
    End Function

    Private Shared Function RewriteStatement(ByVal source As String, ByVal toks As List(Of Tok)) As PgStatement
        ' The dbo schema is PostgreSQL's public one.
        For i As Integer = toks.Count - 2 To 0 Step -1
            If (toks(i).IsWord("dbo") OrElse (toks(i).Kind = TokKind.Quoted AndAlso toks(i).Text.ToLowerInvariant = "dbo")) AndAlso toks(i + 1).IsOp(".") Then toks.RemoveRange(i, 2)
        Next
        If toks.Count = 0 Then Return Nothing
        Dim pg As New PgStatement
        For Each t In toks
            If t.IsName AndAlso Not pg.Spellings.ContainsKey(t.Text.ToLowerInvariant) Then pg.Spellings(t.Text.ToLowerInvariant) = t.Text
        Next
        Dim first As Tok = toks(0)
        If first.IsWord("BEGIN", "END") AndAlso toks.Count = 1 Then Return Nothing
        ' Every SET other than IDENTITY_INSERT ... OFF is dropped, among them SET NOCOUNT ON and
        ' SET @variable = value. So row counts are still sent and no variable is assigned, unlike
        ' SQL Server.
        If first.IsWord("SET") Then
            If toks.Count >= 4 AndAlso toks(1).IsWord("IDENTITY_INSERT") AndAlso toks(toks.Count - 1).IsWord("OFF") Then
                ' Explicit ids were written: later inserts go on after the highest one.
                pg.Sql = "SELECT tsql_reseed('" & toks(2).Text.ToLowerInvariant & "')"
                pg.Hidden = True
                Return pg
            End If
            Return Nothing
        End If
        If first.IsWord("CREATE") AndAlso toks.Count > 2 AndAlso toks(1).IsWord("PROCEDURE", "PROC") Then
            Return ReadProcedure(source, toks, pg)
        End If
        If first.IsWord("DROP") AndAlso toks.Count > 2 AndAlso toks(1).IsWord("PROCEDURE", "PROC") Then
            ' This deletes nothing and raises no error when the procedure does not exist, where
            ' SQL Server raises error 3701 unless IF EXISTS is written.
            pg.Sql = "DELETE FROM tsql_procedures WHERE name = '" & toks(toks.Count - 1).Text.ToLowerInvariant & "'"
            pg.Hidden = True
            Return pg
        End If
        If first.IsWord("RETURN") Then
            pg.IsReturn = True
            toks(0) = New Tok(TokKind.Word, "SELECT", first.Pos)
        End If
        If first.IsWord("DELETE") AndAlso toks.Count > 1 AndAlso Not toks(1).IsWord("FROM") Then
            toks.Insert(1, New Tok(TokKind.Word, "FROM", first.Pos))
        End If
        If first.IsWord("CREATE") AndAlso toks.Count > 2 AndAlso toks(1).IsWord("TABLE") Then
            toks = MapCreateTable(toks)
            pg.DefinesNames = True
        End If
        If first.IsWord("CREATE") AndAlso toks.Count > 2 AndAlso toks(1).IsWord("VIEW") Then pg.DefinesNames = True
        MoveSelectAliases(toks)
        pg.Sql = Emit(toks, pg)
        Return pg
    End Function

    ''' <summary>CREATE PROCEDURE name @a type, @b type AS [BEGIN] body [END]: stored, run when called.</summary>
    Private Shared Function ReadProcedure(ByVal source As String, ByVal toks As List(Of Tok), ByVal pg As PgStatement) As PgStatement
        Dim i As Integer = 2
        pg.ProcName = toks(i).Text.ToLowerInvariant
        Dim names As New List(Of String)
        While i < toks.Count AndAlso Not toks(i).IsWord("AS")
            ' Only the names are kept; types, defaults and OUTPUT markers are dropped, so no
            ' output value goes back to the caller as SQL Server would send it.
            If toks(i).Kind = TokKind.Param Then names.Add(toks(i).Text.ToLowerInvariant)
            i += 1
        End While
        Dim bodyStart As Integer = i + 1
        Dim bodyEnd As Integer = toks.Count - 1
        If bodyStart < toks.Count AndAlso toks(bodyStart).IsWord("BEGIN") AndAlso toks(bodyEnd).IsWord("END") Then
            bodyStart += 1
            bodyEnd -= 1
        End If
        If bodyEnd >= bodyStart Then
            pg.ProcBody = source.Substring(toks(bodyStart).Pos, toks(bodyEnd).Pos + TokLength(source, toks(bodyEnd)) - toks(bodyStart).Pos)
        Else
            pg.ProcBody = ""
        End If
        pg.ProcParams = String.Join(",", names)
        Return pg
    End Function

    Private Shared Function TokLength(ByVal source As String, ByVal t As Tok) As Integer
        Dim rest As List(Of Tok) = Tokenize(source.Substring(t.Pos))
        Return If(rest.Count > 1, rest(1).Pos, source.Length - t.Pos)
    End Function

    Private Shared Function MapType(ByVal name As String) As String
        Select Case name.ToLowerInvariant
            Case "int", "integer" : Return "integer"
            Case "bigint" : Return "bigint"
            Case "smallint" : Return "smallint"
            Case "tinyint" : Return "tinyint"
            Case "bit" : Return "boolean"
            Case "float" : Return "double precision"
            Case "real" : Return "real"
            ' timestamp(3) keeps whole milliseconds. SQL Server's datetime rounds to .000, .003 or
            ' .007 seconds, smalldatetime rounds to the minute, and datetime2 keeps up to seven
            ' fractional digits.
            Case "datetime", "smalldatetime", "datetime2" : Return "timestamp(3)"
            Case "date" : Return "date"
            Case "varchar", "nvarchar", "char", "nchar", "text", "ntext", "sysname" : Return "citext"
            Case "money" : Return "numeric(19,4)"
            Case Else : Return Nothing
        End Select
    End Function

    ''' <summary>Column types, IDENTITY(1,1) and ON [PRIMARY] of a CREATE TABLE.</summary>
    Private Shared Function MapCreateTable(ByVal toks As List(Of Tok)) As List(Of Tok)
        Dim result As New List(Of Tok)
        Dim depth As Integer = 0
        Dim atColumnStart As Boolean = False
        Dim i As Integer = 0
        While i < toks.Count
            Dim t As Tok = toks(i)
            If depth = 0 AndAlso result.Count > 3 AndAlso t.IsWord("ON", "TEXTIMAGE_ON", "WITH") Then Exit While
            If t.IsOp("(") Then
                depth += 1
                result.Add(t)
                If depth = 1 Then atColumnStart = True
                i += 1
                Continue While
            End If
            If t.IsOp(")") Then depth -= 1
            If depth = 1 AndAlso t.IsOp(",") Then atColumnStart = True : result.Add(t) : i += 1 : Continue While
            If depth = 1 AndAlso atColumnStart AndAlso t.IsName AndAlso i + 1 < toks.Count Then
                atColumnStart = False
                Dim mapped As String = MapType(toks(i + 1).Text)
                If mapped IsNot Nothing Then
                    result.Add(t)
                    result.Add(New Tok(TokKind.Word, mapped, toks(i + 1).Pos))
                    i += 2
                    If i < toks.Count AndAlso toks(i).IsOp("(") Then
                        Dim close As Integer = i
                        While Not toks(close).IsOp(")")
                            close += 1
                        End While
                        ' The length of a character type is dropped, so an over-long value is
                        ' stored whole rather than raising SQL Server's truncation error; the
                        ' fractional precision of a date type is dropped too.
                        If mapped = "citext" OrElse mapped.StartsWith("timestamp") Then
                            i = close + 1
                        Else
                            result.AddRange(toks.GetRange(i, close - i + 1))
                            i = close + 1
                        End If
                    End If
                    Continue While
                End If
            End If
            atColumnStart = False
            If t.IsWord("IDENTITY") Then
                result.Add(New Tok(TokKind.Word, "GENERATED BY DEFAULT AS IDENTITY", t.Pos))
                i += 1
                If i < toks.Count AndAlso toks(i).IsOp("(") Then
                    While Not toks(i).IsOp(")")
                        i += 1
                    End While
                    i += 1
                End If
                Continue While
            End If
            If Not t.IsWord("CLUSTERED", "NONCLUSTERED") Then result.Add(t)
            i += 1
        End While
        Return result
    End Function

    ''' <summary>SELECT alias = expr becomes SELECT expr AS alias, in every select list.</summary>
    Private Shared Sub MoveSelectAliases(ByVal toks As List(Of Tok))
        For s As Integer = 0 To toks.Count - 1
            If Not toks(s).IsWord("SELECT") Then Continue For
            Dim i As Integer = s + 1
            If i < toks.Count AndAlso toks(i).IsWord("DISTINCT") Then i += 1
            If i + 1 < toks.Count AndAlso toks(i).IsWord("TOP") Then i += 2
            Dim itemStart As Integer = i
            Dim depth As Integer = 0
            While i <= toks.Count
                Dim atEnd As Boolean = i = toks.Count
                If Not atEnd Then
                    Dim t As Tok = toks(i)
                    If t.IsOp("(") Then depth += 1
                    If t.IsOp(")") Then
                        If depth = 0 Then atEnd = True Else depth -= 1
                    End If
                    If depth = 0 AndAlso (t.IsWord("FROM", "WHERE", "UNION", "ORDER", "GROUP", "HAVING", "INTO", "SELECT", "INSERT", "UPDATE", "DELETE", "SET") OrElse t.IsOp(";")) Then atEnd = True
                End If
                If atEnd OrElse (depth = 0 AndAlso toks(i).IsOp(",")) Then
                    If i - itemStart >= 3 AndAlso toks(itemStart).IsName AndAlso toks(itemStart + 1).IsOp("=") Then
                        Dim aliasTok As Tok = toks(itemStart)
                        Dim asTok As New Tok(TokKind.Word, "AS", aliasTok.Pos)
                        toks.RemoveRange(itemStart, 2)
                        toks.Insert(i - 2, asTok)
                        toks.Insert(i - 1, aliasTok)
                    End If
                    If atEnd Then Exit While
                    itemStart = i + 1
                End If
                i += 1
            End While
        Next
    End Sub

    Private Shared Function DatePart(ByVal part As String) As String
        Select Case part.ToLowerInvariant
            Case "day", "dd", "d", "dayofyear", "dy", "y" : Return "day"
            Case "hour", "hh" : Return "hour"
            Case "minute", "mi", "n" : Return "minute"
            Case "second", "ss", "s" : Return "second"
            Case "month", "mm", "m" : Return "month"
            Case "year", "yy", "yyyy" : Return "year"
            Case "week", "wk", "ww" : Return "week"
            Case Else : Return part.ToLowerInvariant
        End Select
    End Function

    ''' <summary>A .NET format string as PostgreSQL's to_char pattern.</summary>
    Public Shared Function ToCharPattern(ByVal format As String) As String
        If Regex.IsMatch(format, "^[0#.,]+$") Then Return "FM" & New String("9"c, 15) & format.Replace("#", "9")
        Dim sb As New StringBuilder
        Dim i As Integer = 0
        While i < format.Length
            Dim c As Char = format(i)
            Dim run As Integer = 1
            While i + run < format.Length AndAlso format(i + run) = c
                run += 1
            End While
            Select Case c
                Case "y"c : sb.Append(If(run >= 3, "YYYY", "YY"))
                Case "M"c : sb.Append(If(run >= 4, "FMMonth", If(run = 3, "Mon", If(run = 2, "MM", "FMMM"))))
                Case "d"c : sb.Append(If(run >= 4, "FMDay", If(run = 3, "Dy", If(run = 2, "DD", "FMDD"))))
                Case "H"c : sb.Append(If(run = 2, "HH24", "FMHH24"))
                Case "h"c : sb.Append(If(run = 2, "HH12", "FMHH12"))
                ' A single m or s still gives two digits, because MI and SS always pad, where .NET
                ' writes minute 5 as 5 rather than 05.
                Case "m"c : sb.Append("MI")
                Case "s"c : sb.Append("SS")
                ' A single t gives AM or PM here, where .NET writes only A or P.
                Case "t"c : sb.Append("AM")
                Case Else : sb.Append(New String(c, run))
            End Select
            i += run
        End While
        Return sb.ToString
    End Function

    ''' <summary>Writes the PostgreSQL text: names, functions, TOP, parameters and literals.</summary>
    Private Shared Function Emit(ByVal toks As List(Of Tok), ByVal pg As PgStatement) As String
        Dim sb As New StringBuilder
        Dim depth As Integer = 0
        Dim afterClose As New Dictionary(Of Integer, String)
        Dim limits As New Dictionary(Of Integer, String)
        Dim isInsert As Boolean = toks(0).IsWord("INSERT")
        Dim isUpdate As Boolean = toks(0).IsWord("UPDATE")
        Dim inSet As Boolean = False
        Dim i As Integer = 0
        While i < toks.Count
            Dim t As Tok = toks(i)
            Dim nextTok As Tok = If(i + 1 < toks.Count, toks(i + 1), Nothing)
            Dim text As String = t.Text
            If isUpdate AndAlso depth = 0 AndAlso t.IsWord("SET") Then inSet = True
            If isUpdate AndAlso depth = 0 AndAlso t.IsWord("WHERE", "FROM") Then inSet = False
            Select Case t.Kind
                Case TokKind.Quoted
                    text = """" & t.Text.ToLowerInvariant.Replace("""", """""") & """"
                Case TokKind.Param
                    Dim index As Integer = pg.ParamNames.FindIndex(Function(p) String.Equals(p, t.Text, StringComparison.OrdinalIgnoreCase)) + 1
                    If index = 0 Then
                        pg.ParamNames.Add(t.Text)
                        index = pg.ParamNames.Count
                    End If
                    text = "$" & index.ToString
                Case TokKind.Str
                    ' A literal stored into a column converts as SQL Server converts it ('' is 0 or 1900-01-01).
                    Dim afterComparison As Boolean = i > 0 AndAlso (toks(i - 1).IsWord("LIKE") OrElse (toks(i - 1).Kind = TokKind.Op AndAlso "=<>!".Contains(toks(i - 1).Text(0))))
                    If (isInsert AndAlso Not afterComparison) OrElse (inSet AndAlso i > 0 AndAlso toks(i - 1).IsOp("=")) Then text &= "::text"
                Case TokKind.Word
                    ' ILIKE always ignores case, while SQL Server's LIKE follows the collation and
                    ' matches case under a case-sensitive one.
                    If t.IsWord("LIKE") Then text = "ILIKE"
                    If t.IsWord("TOP") AndAlso nextTok IsNot Nothing AndAlso i > 0 AndAlso toks(i - 1).IsWord("SELECT", "DISTINCT") Then
                        limits(depth) = " LIMIT " & nextTok.Text.Trim("("c, ")"c)
                        i += 2
                        Continue While
                    End If
                    If nextTok IsNot Nothing AndAlso nextTok.IsOp("(") Then
                        Select Case t.Text.ToUpperInvariant
                            Case "GETDATE" : text = "tsql_getdate"
                            Case "ISNULL" : text = "coalesce"
                            ' length counts trailing spaces, which SQL Server's LEN leaves out, so
                            ' LEN('ab ') is 3 here and 2 in SQL Server.
                            Case "LEN" : text = "length"
                            ' lastval gives the session's last sequence value from any table or
                            ' scope, and raises an error before one has been drawn. SCOPE_IDENTITY
                            ' is limited to the current scope and gives NULL in that case.
                            Case "SCOPE_IDENTITY" : text = "lastval"
                            Case "ROUND" : text = "tsql_round"
                            Case "COUNT"
                                afterClose(depth + 1) = "::int"
                            Case "DATEADD", "DATEDIFF"
                                text = "tsql_" & t.Text.ToLowerInvariant
                                If i + 2 < toks.Count Then toks(i + 2) = New Tok(TokKind.Str, "'" & DatePart(toks(i + 2).Text) & "'", toks(i + 2).Pos)
                            Case "FORMAT"
                                text = "tsql_format"
                                ' SQL Server's optional culture argument is not handled: the last
                                ' argument is read as the pattern. So when a culture is given, the
                                ' culture string is rewritten and no two-argument tsql_format
                                ' matches.
                                Dim close As Integer = MatchingParen(toks, i + 1)
                                If toks(close - 1).Kind = TokKind.Str Then
                                    Dim fmt As String = toks(close - 1).Text
                                    toks(close - 1) = New Tok(TokKind.Str, "'" & ToCharPattern(fmt.Substring(1, fmt.Length - 2)) & "'", toks(close - 1).Pos)
                                End If
                        End Select
                    End If
            End Select
            If t.IsOp(")") Then
                If limits.ContainsKey(depth) Then
                    sb.Append(limits(depth))
                    limits.Remove(depth)
                End If
            End If
            If t.IsOp(";") AndAlso limits.ContainsKey(0) Then
                sb.Append(limits(0))
                limits.Remove(0)
            End If
            If sb.Length > 0 AndAlso Not t.IsOp(".") AndAlso Not (i > 0 AndAlso toks(i - 1).IsOp(".")) Then sb.Append(" "c)
            sb.Append(text)
            If t.IsOp("(") Then depth += 1
            If t.IsOp(")") Then
                If afterClose.ContainsKey(depth) Then
                    sb.Append(afterClose(depth))
                    afterClose.Remove(depth)
                End If
                depth -= 1
            End If
            i += 1
        End While
        If limits.ContainsKey(0) Then sb.Append(limits(0))
        Return sb.ToString
    End Function

    Private Shared Function MatchingParen(ByVal toks As List(Of Tok), ByVal open As Integer) As Integer
        Dim depth As Integer = 0
        For i As Integer = open To toks.Count - 1
            If toks(i).IsOp("(") Then depth += 1
            If toks(i).IsOp(")") Then
                depth -= 1
                If depth = 0 Then Return i
            End If
        Next
        Return toks.Count - 1
    End Function
End Class
