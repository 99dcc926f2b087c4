' Part of the SQL Server stand-in: one client connection. Reads TDS messages (PRELOGIN, LOGIN7,
' SQL batch, attention), opens the PostgreSQL connection with the login's user, password and
' database, runs each statement of a batch there and answers with TDS tokens.
Imports System.Globalization
Imports System.IO
Imports System.Net.Sockets
Imports System.Text
Imports System.Text.RegularExpressions
Imports Npgsql

''' <summary>
''' Serves one client connection in SQL Server's TDS protocol, as far as System.Data.SqlClient needs
''' to log in and run plain SQL batches, with PostgreSQL running the SQL. Run reads each whole
''' message, dispatches on its type, and sends whatever the handler appended to the shared reply
''' buffer, which Send then empties. Login opens the PostgreSQL connection that every later batch
''' uses.
''' </summary>
Class TdsSession
    Private Const PacketSize As Integer = 4096
    Private Const DoneMore As UShort = &H1, DoneError As UShort = &H2, DoneCount As UShort = &H10, DoneAttention As UShort = &H20
    ' Latin1_General, case-insensitive, accent-sensitive
    Private Shared ReadOnly Collation() As Byte = {&H9, &H4, &HD0, &H0, &H34}
    Private Shared ReadOnly Day0 As New DateTime(1900, 1, 1)

    Private ReadOnly client As TcpClient
    Private ReadOnly stream As NetworkStream
    Private ReadOnly reply As New MemoryStream
    Private ReadOnly output As New BinaryWriter(reply, Encoding.Unicode)
    Private db As NpgsqlConnection

    Private Enum Kind
        Int
        BigInt
        Float
        Bit
        DateTime
        Text
    End Enum

    Sub New(client As TcpClient)
        Me.client = client
        stream = client.GetStream()
    End Sub

    Sub Run()
        Try
            Dim type As Byte
            Dim data() As Byte = Nothing
            Do While ReadMessage(type, data)
                Select Case type
                    Case &H12 : Prelogin()
                    Case &H10 : Login(data)
                    Case &H1 : Batch(data)
                    Case &H6 : Done(DoneAttention, 0, 0)
                    ' Other message types, such as the RPC requests SqlClient sends for
                    ' parameterized commands and stored procedures, get an error here, whereas SQL
                    ' Server runs them.
                    Case Else : Fail(0, "The stand-in does not serve TDS message type " & type & ".")
                End Select
                Send()
            Loop
        Catch ex As IOException
        Finally
            If db IsNot Nothing Then db.Dispose()
            client.Close()
        End Try
    End Sub

    ''' <summary>Reads the packets of one message up to the one marked end of message.</summary>
    Private Function ReadMessage(ByRef type As Byte, ByRef data() As Byte) As Boolean
        Dim message As New MemoryStream
        Dim header(7) As Byte
        Do
            If Not ReadExactly(header) Then Return False
            type = header(0)
            Dim body((header(2) * 256 + header(3)) - 8 - 1) As Byte
            If Not ReadExactly(body) Then Return False
            message.Write(body, 0, body.Length)
        Loop Until (header(1) And 1) = 1
        data = message.ToArray()
        Return True
    End Function

    Private Function ReadExactly(buffer() As Byte) As Boolean
        Dim done As Integer = 0
        While done < buffer.Length
            Dim n As Integer = stream.Read(buffer, done, buffer.Length - done)
            If n = 0 Then Return False
            done += n
        End While
        Return True
    End Function

    ''' <summary>Sends the reply built so far as tabular-result packets.</summary>
    Private Sub Send()
        output.Flush()
        Dim bytes() As Byte = reply.ToArray()
        reply.SetLength(0)
        Dim offset As Integer = 0, packet As Byte = 1
        Do
            Dim size As Integer = Math.Min(PacketSize - 8, bytes.Length - offset)
            Dim last As Boolean = offset + size = bytes.Length
            stream.Write({&H4, CByte(If(last, 1, 0)), CByte((size + 8) >> 8), CByte((size + 8) And &HFF), 0, 0, packet, 0}, 0, 8)
            stream.Write(bytes, offset, size)
            offset += size : packet = CByte((packet + 1) And &HFF)
            If last Then Exit Do
        Loop
    End Sub

    Private Sub Prelogin()
        ' VERSION at 11 (6 bytes), ENCRYPTION at 17 (1 byte): encryption not supported
        output.Write(New Byte() {0, 0, 11, 0, 6, 1, 0, 17, 0, 1, &HFF, 15, 0, 7, &HD0, 0, 0, 2})
    End Sub

    Private Sub Login(data() As Byte)
        Dim field = Function(position As Integer) As Byte()
                        Dim offset As Integer = BitConverter.ToUInt16(data, position)
                        Return data.Skip(offset).Take(BitConverter.ToUInt16(data, position + 2) * 2).ToArray()
                    End Function
        Dim user As String = Encoding.Unicode.GetString(field(40))
        ' the protocol scrambles each password byte: nibbles swapped, then XOR A5
        Dim password As String = Encoding.Unicode.GetString(field(44).Select(Function(b) CByte((((b Xor &HA5) << 4) Or ((b Xor &HA5) >> 4)) And &HFF)).ToArray())
        Dim database As String = Encoding.Unicode.GetString(field(68))
        Try
            db = New NpgsqlConnection(New NpgsqlConnectionStringBuilder With {
                .Host = If(Environment.GetEnvironmentVariable("PGHOST"), "127.0.0.1"), .Username = user, .Password = password,
                .Database = database}.ConnectionString)
            db.Open()
        Catch ex As Exception
            Console.WriteLine("login of " & user & " to " & database & " refused: " & ex.Message)
            db = Nothing
            Fail(18456, "Login failed for user '" & user & "'.", 14)
            Return
        End Try
        Console.WriteLine("login of " & user & " to " & database)
        Token(&HE3, Sub(w)
                        w.Write(CByte(1)) : BVarchar(w, database) : BVarchar(w, "master")
                    End Sub)
        Token(&HE3, Sub(w)
                        w.Write(CByte(7)) : w.Write(CByte(5)) : w.Write(Collation) : w.Write(CByte(0))
                    End Sub)
        Token(&HE3, Sub(w)
                        w.Write(CByte(4)) : BVarchar(w, PacketSize.ToString()) : BVarchar(w, PacketSize.ToString())
                    End Sub)
        Token(&HAD, Sub(w)
                        w.Write(CByte(1)) : w.Write(New Byte() {&H74, 0, 0, &H4}) : BVarchar(w, "Nebim stand-in") : w.Write(New Byte() {15, 0, 7, &HD0})
                    End Sub)
        Done(0, 0, 0)
    End Sub

    Private Sub Batch(data() As Byte)
        Dim sql As String = Encoding.Unicode.GetString(data, BitConverter.ToInt32(data, 0), data.Length - BitConverter.ToInt32(data, 0))
        Dim dateFormat As Match = Regex.Match(sql, "^\s*set\s+dateformat\s+(\w+)\s*", RegexOptions.IgnoreCase)
        Dim statements As New List(Of String)
        If dateFormat.Success Then
            statements.Add("set DateStyle = 'ISO, " & dateFormat.Groups(1).Value.ToUpperInvariant() & "'")
            sql = sql.Substring(dateFormat.Length)
        End If
        statements.AddRange(SqlText.SplitStatements(sql))
        For i As Integer = 0 To statements.Count - 1
            Dim more As UShort = If(i < statements.Count - 1, DoneMore, 0US)
            Dim summary As String = Regex.Replace(statements(i), "\s+", " ").Trim()
            Try
                Using command As New NpgsqlCommand(SqlText.Rewrite(statements(i)), db), reader As NpgsqlDataReader = command.ExecuteReader()
                    If reader.FieldCount > 0 Then
                        Dim rows As Integer = SendRows(reader, statements(i))
                        Done(more Or DoneCount, &HC1, rows)
                        Console.WriteLine(summary & " -> " & rows & " rows")
                    ElseIf i = 0 AndAlso dateFormat.Success Then
                        Done(more, &HC3, 0)
                    Else
                        Done(more Or DoneCount, &HC3, Math.Max(reader.RecordsAffected, 0))
                        Console.WriteLine(summary & " -> " & reader.RecordsAffected & " changed")
                    End If
                End Using
            Catch ex As PostgresException
                Console.WriteLine(summary & " -> error: " & ex.MessageText)
                ' Every PostgreSQL error goes out as number 50000, whereas SQL Server gives each
                ' error its own number, so SqlException.Number can't tell errors apart here.
                Fail(50000, ex.MessageText)
                Return
            End Try
        Next
    End Sub

    Private Function SendRows(reader As NpgsqlDataReader, sql As String) As Integer
        Dim kinds(reader.FieldCount - 1) As Kind
        Dim names = SqlText.ColumnNames(Enumerable.Range(0, reader.FieldCount).Select(Function(c) reader.GetName(c)), sql)
        output.Write(CByte(&H81)) : output.Write(CUShort(reader.FieldCount))
        For c As Integer = 0 To reader.FieldCount - 1
            Dim type As Type = reader.GetFieldType(c)
            kinds(c) = If(type Is GetType(Short) OrElse type Is GetType(Integer), Kind.Int, If(type Is GetType(Long), Kind.BigInt,
                       If(type Is GetType(Decimal) OrElse type Is GetType(Double) OrElse type Is GetType(Single), Kind.Float,
                       If(type Is GetType(Boolean), Kind.Bit, If(type Is GetType(DateTime), Kind.DateTime, Kind.Text)))))
            output.Write(0UI) : output.Write(1US)
            Select Case kinds(c)
                Case Kind.Int : output.Write(New Byte() {&H26, 4})
                Case Kind.BigInt : output.Write(New Byte() {&H26, 8})
                ' Decimal and Single values go out as 8-byte float, so SqlClient returns them as
                ' Double, whereas SQL Server sends decimal columns as decimal.
                Case Kind.Float : output.Write(New Byte() {&H6D, 8})
                Case Kind.Bit : output.Write(New Byte() {&H68, 1})
                Case Kind.DateTime : output.Write(New Byte() {&H6F, 8})
                ' Every remaining type goes out as nvarchar(max), so a Guid column arrives as a
                ' string, whereas SQL Server sends uniqueidentifier in its own type.
                Case Kind.Text : output.Write(CByte(&HE7)) : output.Write(&HFFFFUS) : output.Write(Collation)
            End Select
            BVarchar(output, names(c))
        Next
        Dim rows As Integer = 0
        While reader.Read()
            rows += 1
            output.Write(CByte(&HD1))
            For c As Integer = 0 To reader.FieldCount - 1
                Dim value As Object = reader.GetValue(c)
                If TypeOf value Is DBNull Then
                    If kinds(c) = Kind.Text Then output.Write(ULong.MaxValue) Else output.Write(CByte(0))
                    Continue For
                End If
                Select Case kinds(c)
                    Case Kind.Int : output.Write(CByte(4)) : output.Write(Convert.ToInt32(value))
                    Case Kind.BigInt : output.Write(CByte(8)) : output.Write(Convert.ToInt64(value))
                    Case Kind.Float : output.Write(CByte(8)) : output.Write(Convert.ToDouble(value))
                    Case Kind.Bit : output.Write(CByte(1)) : output.Write(CByte(If(value, 1, 0)))
                    Case Kind.DateTime
                        Dim moment As DateTime = value
                        output.Write(CByte(8)) : output.Write((moment.Date - Day0).Days)
                        output.Write(CUInt(Math.Round(moment.TimeOfDay.TotalMilliseconds * 0.3)))
                    Case Kind.Text
                        ' nvarchar(max): total length, one chunk, terminator
                        Dim bytes() As Byte = Encoding.Unicode.GetBytes(Convert.ToString(value, CultureInfo.InvariantCulture))
                        output.Write(CULng(bytes.Length))
                        If bytes.Length > 0 Then output.Write(bytes.Length) : output.Write(bytes)
                        output.Write(0)
                End Select
            Next
        End While
        Return rows
    End Function

    Private Sub Done(status As UShort, command As UShort, rows As Long)
        output.Write(CByte(&HFD)) : output.Write(status) : output.Write(command) : output.Write(rows)
    End Sub

    ''' <summary>An ERROR token, which SqlClient raises as SqlException, and the final DONE.</summary>
    Private Sub Fail(number As Integer, message As String, Optional severity As Byte = 16)
        Token(&HAA, Sub(w)
                        w.Write(number) : w.Write(CByte(1)) : w.Write(severity)
                        w.Write(CUShort(message.Length)) : w.Write(Encoding.Unicode.GetBytes(message))
                        BVarchar(w, "Nebim stand-in") : BVarchar(w, "") : w.Write(1)
                    End Sub)
        Done(DoneError, 0, 0)
    End Sub

    ''' <summary>A token with a two-byte length before its body.</summary>
    Private Sub Token(type As Byte, body As Action(Of BinaryWriter))
        Dim part As New MemoryStream
        Dim w As New BinaryWriter(part)
        body(w)
        w.Flush()
        output.Write(type) : output.Write(CUShort(part.Length)) : output.Write(part.ToArray())
    End Sub

    Private Shared Sub BVarchar(w As BinaryWriter, text As String)
        w.Write(CByte(text.Length)) : w.Write(Encoding.Unicode.GetBytes(text))
    End Sub
End Class
