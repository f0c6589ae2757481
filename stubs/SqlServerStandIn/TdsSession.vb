' Stand-in for SQL Server (not SQL Server itself): the TDS protocol that System.Data.SqlClient
' speaks, for one client connection: PRELOGIN without encryption, LOGIN7, SQL batches and RPC.
Imports System.IO
Imports System.Net.Sockets
Imports System.Text
Imports Npgsql
Imports NpgsqlTypes

''' <summary>
''' Serves one client connection: Run reads TDS messages reassembled from packets, dispatches on the
''' message type, then Flush sends the buffered reply split into packets of the negotiated size.
''' Login opens the PgBackend that batches and RPC calls run on. The backend writes results back
''' through IResultSink, in the order Columns, Row and Done. Columns must come before Row, because
''' it stores the column types that Row encodes by. inProcedure selects the procedure form of the
''' DONE tokens for RPC requests.
''' </summary>
Public Class TdsSession
    Implements IResultSink

    Private Const PacketBatch As Byte = 1
    Private Const PacketRpc As Byte = 3
    Private Const PacketReply As Byte = 4
    Private Const PacketAttention As Byte = 6
    Private Const PacketLogin As Byte = 16
    Private Const PacketPrelogin As Byte = 18

    Private ReadOnly stream As NetworkStream
    Private packetSize As Integer = 4096
    Private backend As PgBackend
    Private ReadOnly reply As New MemoryStream
    Private columnTypes As List(Of Type)
    Private columnTiny As List(Of Boolean)
    Private inProcedure As Boolean

    Public Sub New(ByVal client As TcpClient)
        stream = client.GetStream()
    End Sub

    Public Sub Run()
        Try
            While True
                Dim type As Byte
                Dim message() As Byte = ReadMessage(type)
                If message Is Nothing Then Exit While
                Select Case type
                    Case PacketPrelogin
                        ' VERSION, ENCRYPTION = not supported, INSTOPT, THREADID, MARS off.
                        WriteBytes(New Byte() {0, 0, 26, 0, 6, 1, 0, 32, 0, 1, 2, 0, 33, 0, 1, 3, 0, 34, 0, 0, 4, 0, 34, 0, 1, 255,
                                               11, 0, 12, 56, 0, 0, 2, 0, 0})
                    Case PacketLogin
                        Login(message)
                    Case PacketBatch
                        Dim headers As Integer = BitConverter.ToInt32(message, 0)
                        inProcedure = False
                        Execute(Sub() backend.ExecuteBatch(Encoding.Unicode.GetString(message, headers, message.Length - headers), Nothing, Me))
                    Case PacketRpc
                        Rpc(message)
                    Case PacketAttention
                        WriteDone(&HFD, &H20, 0)
                    Case Else
                        WriteDone(&HFD, 0, 0)
                End Select
                Flush()
            End While
        Catch ex As Exception
            ' The client has gone, or the connection can't go on: only this session ends.
        Finally
            If backend IsNot Nothing Then backend.Dispose()
            stream.Dispose()
        End Try
    End Sub

    Private Function ReadMessage(ByRef type As Byte) As Byte()
        Dim body As New MemoryStream
        Dim header(7) As Byte
        Do
            If Not ReadFully(header, 8) Then Return Nothing
            type = header(0)
            Dim length As Integer = header(2) * 256 + header(3)
            Dim data(length - 9) As Byte
            If Not ReadFully(data, length - 8) Then Return Nothing
            body.Write(data, 0, data.Length)
            If (header(1) And 1) = 1 Then Exit Do
        Loop
        Return body.ToArray
    End Function

    Private Function ReadFully(ByVal buffer() As Byte, ByVal count As Integer) As Boolean
        Dim read As Integer = 0
        While read < count
            Dim n As Integer = stream.Read(buffer, read, count - read)
            If n = 0 Then Return False
            read += n
        End While
        Return True
    End Function

    Private Sub Flush()
        Dim data() As Byte = reply.ToArray
        reply.SetLength(0)
        Dim offset As Integer = 0
        Dim packetId As Byte = 1
        Do
            Dim chunk As Integer = Math.Min(packetSize - 8, data.Length - offset)
            Dim last As Boolean = offset + chunk >= data.Length
            Dim length As Integer = chunk + 8
            Dim header() As Byte = {PacketReply, CByte(If(last, 1, 0)), CByte(length >> 8), CByte(length And 255), 0, 0, packetId, 0}
            stream.Write(header, 0, 8)
            stream.Write(data, offset, chunk)
            offset += chunk
            packetId = CByte((packetId + 1) And 255)
            If last Then Exit Do
        Loop
        stream.Flush()
    End Sub

    Private Sub Login(ByVal message() As Byte)
        Dim requested As Integer = BitConverter.ToInt32(message, 8)
        If requested >= 512 AndAlso requested <= 32767 Then packetSize = requested
        ' Unlike SQL Server, this stub never reads or checks the login's user name or password.
        ' Only the requested packet size and the database name are used, so any credentials are
        ' accepted.
        Dim offset As Integer = BitConverter.ToUInt16(message, 68)
        Dim length As Integer = BitConverter.ToUInt16(message, 70)
        Dim catalog As String = Encoding.Unicode.GetString(message, offset, length * 2)
        Try
            backend = New PgBackend(catalog, False)
        Catch ex As PostgresException
            If Environment.GetEnvironmentVariable("STANDIN_TRACE") IsNot Nothing Then Console.WriteLine("ERROR " & ex.MessageText)
            WriteError(4060, "Cannot open database """ & catalog & """ requested by the login. The login failed.")
            WriteDone(&HFD, 2, 0)
            Return
        End Try
        WriteEnvChange(1, catalog, "master")
        ' The collation SqlClient writes with its string parameters: SQL_Latin1_General_CP1_CI_AS.
        Dim collation As New MemoryStream
        collation.WriteByte(7)
        collation.WriteByte(5)
        collation.Write(New Byte() {9, 4, 208, 0, 52}, 0, 5)
        collation.WriteByte(0)
        WriteToken(&HE3, collation.ToArray)
        Dim ack As New MemoryStream
        ack.WriteByte(1)
        ack.Write(New Byte() {&H74, 0, 0, 4}, 0, 4)
        WriteBVarChar(ack, "Microsoft SQL Server")
        ack.Write(New Byte() {11, 0, 12, 56}, 0, 4)
        WriteToken(&HAD, ack.ToArray)
        WriteEnvChange(4, packetSize.ToString, "4096")
        WriteDone(&HFD, 0, 0)
    End Sub

    Private Sub Rpc(ByVal message() As Byte)
        Dim pos As Integer = BitConverter.ToInt32(message, 0)
        Dim nameLength As Integer = BitConverter.ToUInt16(message, pos)
        pos += 2
        Dim procName As String
        If nameLength = &HFFFF Then
            Dim procId As Integer = BitConverter.ToUInt16(message, pos)
            pos += 2
            ' Only procedure id 10 gets a name here. SQL Server also runs other well-known ids,
            ' such as sp_prepare and sp_execute, which this stub passes to ExecuteProcedure as
            ' "procN".
            procName = If(procId = 10, "sp_executesql", "proc" & procId.ToString)
        Else
            procName = Encoding.Unicode.GetString(message, pos, nameLength * 2)
            pos += nameLength * 2
        End If
        pos += 2
        Dim params As New List(Of ParamValue)
        While pos < message.Length AndAlso message(pos) <> &HFF AndAlso message(pos) <> &H80
            params.Add(ReadParam(message, pos))
        End While
        inProcedure = True
        If procName.ToLowerInvariant = "sp_executesql" Then
            Dim sql As String = CStr(params(0).Value)
            Execute(Sub()
                        backend.ExecuteBatch(sql, params.GetRange(2, params.Count - 2), Me)
                        ReturnStatus(0)
                    End Sub)
        Else
            Execute(Sub() backend.ExecuteProcedure(procName, params, Me))
        End If
        WriteDone(&HFE, 0, 0)
    End Sub

    Private Sub Execute(ByVal action As Action)
        Try
            action()
            If Not inProcedure Then WriteDone(&HFD, 0, 0)
        Catch ex As PostgresException
            If Environment.GetEnvironmentVariable("STANDIN_TRACE") IsNot Nothing Then Console.WriteLine("ERROR " & ex.MessageText)
            WriteError(If(ex.SqlState = "42P01", 208, 50000), If(ex.SqlState = "42P01", "Invalid object name " & ex.MessageText.Replace("relation ", "").Replace(" does not exist", "").Replace("""", "'") & ".", ex.MessageText))
            WriteDone(If(inProcedure, &HFF, &HFD), 2, 0)
        Catch ex As Exception
            WriteError(If(TypeOf ex Is TSqlException, CType(ex, TSqlException).Number, 50000), ex.Message)
            WriteDone(If(inProcedure, &HFF, &HFD), 2, 0)
        End Try
    End Sub

    Private Function ReadParam(ByVal m() As Byte, ByRef pos As Integer) As ParamValue
        Dim p As New ParamValue
        Dim nameLength As Integer = m(pos)
        p.Name = Encoding.Unicode.GetString(m, pos + 1, nameLength * 2).TrimStart("@"c)
        pos += 1 + nameLength * 2 + 1
        Dim type As Byte = m(pos)
        pos += 1
        p.Value = DBNull.Value
        Select Case type
            Case &H26, &H68, &H6D, &H6F, &H6E
                pos += 1
                Dim length As Integer = m(pos)
                pos += 1
                p.DbType = If(type = &H68, NpgsqlDbType.Boolean, If(type = &H6D, NpgsqlDbType.Double, If(type = &H6F, NpgsqlDbType.Timestamp, If(type = &H6E, NpgsqlDbType.Numeric, NpgsqlDbType.Integer))))
                If type = &H26 AndAlso length = 8 Then p.DbType = NpgsqlDbType.Bigint
                If length > 0 Then
                    Select Case type
                        Case &H26
                            p.Value = If(length = 1, CInt(m(pos)), If(length = 2, CInt(BitConverter.ToInt16(m, pos)), If(length = 4, BitConverter.ToInt32(m, pos), CObj(BitConverter.ToInt64(m, pos)))))
                        Case &H68
                            p.Value = m(pos) <> 0
                        Case &H6D
                            p.Value = If(length = 4, CDbl(BitConverter.ToSingle(m, pos)), BitConverter.ToDouble(m, pos))
                        Case &H6F
                            p.Value = FromDateTime(m, pos, length)
                        Case &H6E
                            p.Value = If(length = 4, BitConverter.ToInt32(m, pos) / 10000D, ((CLng(BitConverter.ToInt32(m, pos)) << 32) Or BitConverter.ToUInt32(m, pos + 4)) / 10000D)
                    End Select
                End If
                pos += length
            Case &H6A, &H6C
                Dim scale As Integer = m(pos + 2)
                pos += 3
                Dim length As Integer = m(pos)
                pos += 1
                p.DbType = NpgsqlDbType.Numeric
                If length > 0 Then
                    Dim magnitude As Decimal = 0
                    For i As Integer = length - 1 To 1 Step -1
                        magnitude = magnitude * 256 + m(pos + i)
                    Next
                    magnitude /= CDec(Math.Pow(10, scale))
                    p.Value = If(m(pos) = 1, magnitude, -magnitude)
                End If
                pos += length
            Case &HE7, &HA7, &HEF, &HAF, &HA5, &HAD
                Dim maxLength As Integer = BitConverter.ToUInt16(m, pos)
                pos += 2
                Dim unicode As Boolean = type = &HE7 OrElse type = &HEF
                If type <> &HA5 AndAlso type <> &HAD Then pos += 5
                p.DbType = NpgsqlDbType.Text
                Dim data As Byte() = Nothing
                If maxLength = &HFFFF Then
                    Dim total As ULong = BitConverter.ToUInt64(m, pos)
                    pos += 8
                    If total <> ULong.MaxValue Then
                        Dim chunks As New MemoryStream
                        Do
                            Dim chunk As Integer = BitConverter.ToInt32(m, pos)
                            pos += 4
                            If chunk = 0 Then Exit Do
                            chunks.Write(m, pos, chunk)
                            pos += chunk
                        Loop
                        data = chunks.ToArray
                    End If
                Else
                    Dim length As Integer = BitConverter.ToUInt16(m, pos)
                    pos += 2
                    If length <> &HFFFF Then
                        data = New Byte(length - 1) {}
                        Array.Copy(m, pos, data, 0, length)
                        pos += length
                    End If
                End If
                If data IsNot Nothing Then p.Value = If(unicode, Encoding.Unicode.GetString(data), Encoding.Latin1.GetString(data))
            Case &H2A, &H28
                Dim scale As Integer = If(type = &H2A, m(pos), 0)
                If type = &H2A Then pos += 1
                Dim length As Integer = m(pos)
                pos += 1
                p.DbType = NpgsqlDbType.Timestamp
                If length > 0 Then
                    Dim timeLength As Integer = length - 3
                    Dim ticks As Long = 0
                    For i As Integer = timeLength - 1 To 0 Step -1
                        ticks = ticks * 256 + m(pos + i)
                    Next
                    Dim days As Integer = m(pos + timeLength) Or (m(pos + timeLength + 1) << 8) Or (m(pos + timeLength + 2) << 16)
                    p.Value = New DateTime(1, 1, 1).AddDays(days).AddTicks(If(timeLength > 0, ticks * CLng(Math.Pow(10, 7 - scale)), 0))
                End If
                pos += length
            Case Else
                ' SQL Server accepts parameter types this stub does not read, such as binary and
                ' uniqueidentifier. Here the exception leaves Rpc outside Execute, so Run ends the
                ' whole session instead of returning an error token.
                Throw New TSqlException(8016, "The stand-in does not read parameter type " & type.ToString)
        End Select
        Return p
    End Function

    Private Shared Function FromDateTime(ByVal m() As Byte, ByVal pos As Integer, ByVal length As Integer) As DateTime
        If length = 4 Then Return New DateTime(1900, 1, 1).AddDays(BitConverter.ToUInt16(m, pos)).AddMinutes(BitConverter.ToUInt16(m, pos + 2))
        Return New DateTime(1900, 1, 1).AddDays(BitConverter.ToInt32(m, pos)).AddMilliseconds(Math.Round(BitConverter.ToUInt32(m, pos + 4) * 10 / 3.0))
    End Function

    ' ---- tokens ---------------------------------------------------------------------------

    Private Sub WriteBytes(ByVal data() As Byte)
        reply.Write(data, 0, data.Length)
    End Sub

    Private Sub WriteToken(ByVal token As Byte, ByVal data() As Byte)
        reply.WriteByte(token)
        reply.Write(BitConverter.GetBytes(CUShort(data.Length)), 0, 2)
        WriteBytes(data)
    End Sub

    Private Shared Sub WriteBVarChar(ByVal target As Stream, ByVal text As String)
        target.WriteByte(CByte(text.Length))
        Dim data() As Byte = Encoding.Unicode.GetBytes(text)
        target.Write(data, 0, data.Length)
    End Sub

    Private Sub WriteEnvChange(ByVal type As Byte, ByVal newValue As String, ByVal oldValue As String)
        Dim data As New MemoryStream
        data.WriteByte(type)
        WriteBVarChar(data, newValue)
        WriteBVarChar(data, oldValue)
        WriteToken(&HE3, data.ToArray)
    End Sub

    Private Sub WriteError(ByVal number As Integer, ByVal message As String)
        Dim data As New MemoryStream
        data.Write(BitConverter.GetBytes(number), 0, 4)
        data.WriteByte(1)
        data.WriteByte(16)
        data.Write(BitConverter.GetBytes(CUShort(message.Length)), 0, 2)
        Dim text() As Byte = Encoding.Unicode.GetBytes(message)
        data.Write(text, 0, text.Length)
        WriteBVarChar(data, "STANDIN")
        WriteBVarChar(data, "")
        data.Write(BitConverter.GetBytes(1), 0, 4)
        WriteToken(&HAA, data.ToArray)
    End Sub

    Private Sub WriteDone(ByVal token As Byte, ByVal status As Integer, ByVal count As Long)
        reply.WriteByte(token)
        reply.Write(BitConverter.GetBytes(CUShort(status)), 0, 2)
        reply.Write(BitConverter.GetBytes(CUShort(0)), 0, 2)
        reply.Write(BitConverter.GetBytes(count), 0, 8)
    End Sub

    Public Sub Columns(ByVal names As List(Of String), ByVal types As List(Of Type), ByVal tinyints As List(Of Boolean)) Implements IResultSink.Columns
        columnTypes = types
        columnTiny = tinyints
        reply.WriteByte(&H81)
        reply.Write(BitConverter.GetBytes(CUShort(names.Count)), 0, 2)
        For i As Integer = 0 To names.Count - 1
            reply.Write(BitConverter.GetBytes(0), 0, 4)
            reply.Write(BitConverter.GetBytes(CUShort(1)), 0, 2)
            Select Case Type.GetTypeCode(types(i))
                Case TypeCode.Int16 : WriteBytes(New Byte() {&H26, CByte(If(tinyints(i), 1, 2))})
                Case TypeCode.Int32 : WriteBytes(New Byte() {&H26, 4})
                Case TypeCode.Int64 : WriteBytes(New Byte() {&H26, 8})
                Case TypeCode.Boolean : WriteBytes(New Byte() {&H68, 1})
                Case TypeCode.Double, TypeCode.Single, TypeCode.Decimal : WriteBytes(New Byte() {&H6D, 8})
                Case TypeCode.DateTime : WriteBytes(New Byte() {&H6F, 8})
                Case Else : WriteBytes(New Byte() {&HE7, &H40, &H1F, 9, 4, 208, 0, 52})
            End Select
            WriteBVarChar(reply, names(i))
        Next
    End Sub

    Public Sub Row(ByVal values() As Object) Implements IResultSink.Row
        reply.WriteByte(&HD1)
        For i As Integer = 0 To values.Length - 1
            Dim value As Object = values(i)
            Dim isNull As Boolean = value Is Nothing OrElse TypeOf value Is DBNull
            Select Case Type.GetTypeCode(columnTypes(i))
                Case TypeCode.Int16
                    If isNull Then
                        reply.WriteByte(0)
                    ElseIf columnTiny(i) Then
                        WriteBytes(New Byte() {1, CByte(CShort(value))})
                    Else
                        reply.WriteByte(2) : WriteBytes(BitConverter.GetBytes(CShort(value)))
                    End If
                Case TypeCode.Int32
                    If isNull Then reply.WriteByte(0) Else reply.WriteByte(4) : WriteBytes(BitConverter.GetBytes(CInt(value)))
                Case TypeCode.Int64
                    If isNull Then reply.WriteByte(0) Else reply.WriteByte(8) : WriteBytes(BitConverter.GetBytes(CLng(value)))
                Case TypeCode.Boolean
                    If isNull Then reply.WriteByte(0) Else WriteBytes(New Byte() {1, CByte(If(CBool(value), 1, 0))})
                Case TypeCode.Double, TypeCode.Single, TypeCode.Decimal
                    If isNull Then reply.WriteByte(0) Else reply.WriteByte(8) : WriteBytes(BitConverter.GetBytes(Convert.ToDouble(value)))
                Case TypeCode.DateTime
                    If isNull Then
                        reply.WriteByte(0)
                    Else
                        Dim d As DateTime = CDate(value)
                        reply.WriteByte(8)
                        WriteBytes(BitConverter.GetBytes(CInt((d.Date - New DateTime(1900, 1, 1)).TotalDays)))
                        WriteBytes(BitConverter.GetBytes(CUInt(Math.Round(d.TimeOfDay.TotalMilliseconds * 0.3))))
                    End If
                Case Else
                    If isNull Then
                        WriteBytes(New Byte() {&HFF, &HFF})
                    Else
                        Dim text As String = Convert.ToString(value, Globalization.CultureInfo.InvariantCulture)
                        ' Every non-numeric, non-date column goes out as nvarchar(4000), and its
                        ' value is cut to 4000 characters. SQL Server would send a longer value
                        ' whole.
                        If text.Length > 4000 Then text = text.Substring(0, 4000)
                        Dim data() As Byte = Encoding.Unicode.GetBytes(text)
                        WriteBytes(BitConverter.GetBytes(CUShort(data.Length)))
                        WriteBytes(data)
                    End If
            End Select
        Next
    End Sub

    Public Sub Done(ByVal rowCount As Long, ByVal hasCount As Boolean) Implements IResultSink.Done
        WriteDone(If(inProcedure, &HFF, &HFD), If(hasCount, &H10, 0) Or 1, rowCount)
    End Sub

    Public Sub ReturnStatus(ByVal value As Integer) Implements IResultSink.ReturnStatus
        reply.WriteByte(&H79)
        WriteBytes(BitConverter.GetBytes(value))
    End Sub
End Class
