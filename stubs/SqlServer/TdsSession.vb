' One client connection of the SQL Server stand-in: the TDS messages that Mono's SqlClient sends
' (prelogin, login, SQL batch, sp_executesql, begin/commit/rollback) answered from SQLite.
Imports System.Net.Sockets
Imports System.Text.RegularExpressions

Public Class TdsSession

    Private Const DoneMore As Integer = &H1, DoneError As Integer = &H2, DoneCount As Integer = &H10
    Private Shared ReadOnly Collation() As Byte = {&H9, &H4, &HD0, &H0, &H34}
    Private Shared ReadOnly Latin1 As Encoding = Encoding.GetEncoding(1252)

    Private Enum Kind
        Int32
        Int64
        Real
        DateTime
        Text
    End Enum

    Private ReadOnly Client As TcpClient
    Private ReadOnly Stream As NetworkStream
    Private Db As SqliteConnection
    Private Descriptor As Long = 0
    Private Payload() As Byte
    Private Pos As Integer

    Public Sub New(ByVal client As TcpClient)
        Me.Client = client
        Stream = client.GetStream()
    End Sub

    Public Sub Run()
        Try
            Db = OpenDatabase()
            Do
                Dim type As Integer = ReadMessage()
                If type < 0 Then Exit Do
                Pos = 0
                Select Case type
                    Case &H12 : SendPreLogin()
                    ' Any login is acknowledged without reading the user name, password or
                    ' database from the message, unlike SQL Server, which checks the login before
                    ' it acknowledges it.
                    Case &H10 : SendLoginAck()
                    Case &H1 : SkipAllHeaders() : Execute(Encoding.Unicode.GetString(Payload, Pos, Payload.Length - Pos), New Dictionary(Of String, Object), False)
                    Case &H3 : RunRpc()
                    Case &HE : RunTransaction()
                    ' An attention is answered with a DONE that acknowledges it, but nothing is
                    ' cancelled, because each request has already been answered in full before the
                    ' next message is read.
                    Case &H6
                        Dim reply As New MemoryStream
                        WriteDone(reply, &HFD, &H20, 0, 0)
                        Send(reply)
                End Select
            Loop
        Catch ex As IOException
        Finally
            If Descriptor <> 0 Then TryRun("ROLLBACK")
            If Db IsNot Nothing Then Db.Close()
            Client.Close()
        End Try
    End Sub

    ' Reads one whole message, packet by packet; its type, or -1 when the client has gone.
    Private Function ReadMessage() As Integer
        Dim message As New MemoryStream
        Dim type As Integer = -1
        Do
            Dim header() As Byte = ReadBytes(8)
            If header Is Nothing Then Return -1
            type = header(0)
            Dim body() As Byte = ReadBytes((header(2) * 256 + header(3)) - 8)
            If body Is Nothing Then Return -1
            message.Write(body, 0, body.Length)
            If (header(1) And 1) = 1 Then Exit Do
        Loop
        Payload = message.ToArray()
        Return type
    End Function

    Private Function ReadBytes(ByVal count As Integer) As Byte()
        Dim buffer(count - 1) As Byte
        Dim done As Integer = 0
        While done < count
            Dim n As Integer = Stream.Read(buffer, done, count - done)
            If n <= 0 Then Return Nothing
            done += n
        End While
        Return buffer
    End Function

    Private Sub Send(ByVal tokens As MemoryStream)
        Dim data() As Byte = tokens.ToArray()
        Dim offset As Integer = 0, packet As Integer = 1
        Do
            Dim size As Integer = Math.Min(4088, data.Length - offset)
            Dim last As Boolean = offset + size >= data.Length
            Dim header() As Byte = {&H4, CByte(If(last, 1, 0)), CByte((size + 8) >> 8), CByte((size + 8) And &HFF), 0, 0, CByte(packet And &HFF), 0}
            Stream.Write(header, 0, 8)
            Stream.Write(data, offset, size)
            offset += size : packet += 1
            If last Then Exit Do
        Loop
    End Sub

    Private Sub SendPreLogin()
        ' VERSION, ENCRYPTION = not supported, INSTOPT, MARS off.
        Dim reply As New MemoryStream
        reply.Write(New Byte() {0, 0, 21, 0, 6, 1, 0, 27, 0, 1, 2, 0, 28, 0, 1, 4, 0, 29, 0, 1, &HFF,
                                &HF, 0, 7, &HD0, 0, 0, 2, 0, 0}, 0, 30)
        Send(reply)
    End Sub

    Private Sub SendLoginAck()
        Dim reply As New MemoryStream
        ' Only the collation ENVCHANGE goes out before LOGINACK, while SQL Server also reports the
        ' database, language and packet size at login.
        reply.WriteByte(&HE3) : WriteUShort(reply, 3 + Collation.Length) : reply.WriteByte(7)
        reply.WriteByte(CByte(Collation.Length)) : reply.Write(Collation, 0, Collation.Length) : reply.WriteByte(0)
        Dim name As String = "Microsoft SQL Server"
        reply.WriteByte(&HAD) : WriteUShort(reply, 10 + name.Length * 2) : reply.WriteByte(1)
        reply.Write(New Byte() {&H74, 0, 0, 4}, 0, 4)
        WriteBVarchar(reply, name)
        reply.Write(New Byte() {&HF, 0, 7, &HD0}, 0, 4)
        WriteDone(reply, &HFD, 0, 0, 0)
        Send(reply)
    End Sub

    Private Sub SkipAllHeaders()
        Pos = BitConverter.ToInt32(Payload, 0)
    End Sub

    ' Transaction manager requests: 5 begin, 7 commit, 8 rollback.
    Private Sub RunTransaction()
        SkipAllHeaders()
        Dim request As Integer = ReadUShort()
        Dim reply As New MemoryStream
        Dim failure As String = Nothing
        If request = 5 Then
            failure = TryRun("BEGIN")
            If failure Is Nothing Then
                Descriptor += 1
                ' The isolation level and transaction name that follow the request type are
                ' ignored, and the descriptor is a running count, whereas SQL Server applies the
                ' isolation level it is asked for.
                reply.WriteByte(&HE3) : WriteUShort(reply, 11) : reply.WriteByte(8)
                reply.WriteByte(8) : reply.Write(BitConverter.GetBytes(Descriptor), 0, 8) : reply.WriteByte(0)
            End If
        ElseIf request = 7 Or request = 8 Then
            failure = TryRun(If(request = 7, "COMMIT", "ROLLBACK"))
            reply.WriteByte(&HE3) : WriteUShort(reply, 11) : reply.WriteByte(CByte(If(request = 7, 9, 10)))
            reply.WriteByte(0) : reply.WriteByte(8) : reply.Write(BitConverter.GetBytes(Descriptor), 0, 8)
            Descriptor = 0
        End If
        If failure IsNot Nothing Then WriteError(reply, failure)
        WriteDone(reply, &HFD, If(failure Is Nothing, 0, DoneError), 0, 0)
        Send(reply)
    End Sub

    Private Function TryRun(ByVal sql As String) As String
        Try
            Using cmd As New SqliteCommand(sql, Db)
                cmd.ExecuteNonQuery()
            End Using
            Return Nothing
        Catch ex As Exception
            Return ex.Message
        End Try
    End Function

    ' sp_executesql: the statement, the declarations, then the named values.
    Private Sub RunRpc()
        SkipAllHeaders()
        Dim nameLength As Integer = ReadUShort()
        ' The procedure name or id is skipped, so every RPC runs as sp_executesql, whereas SQL
        ' Server would call the procedure that was named.
        If nameLength = &HFFFF Then ReadUShort() Else Pos += nameLength * 2
        ReadUShort()
        Dim statement As String = Nothing
        Dim values As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
        Dim index As Integer = 0
        While Pos < Payload.Length
            Dim name As String = ReadBVarchar()
            ' Each parameter's status flags are skipped, so no output parameter value is ever sent
            ' back, and the return status written after the batch is always 0.
            Pos += 1
            Dim value As Object = ReadValue()
            If index = 0 Then statement = CStr(value)
            If index >= 2 Then values(name) = value
            index += 1
        End While
        Execute(statement, values, True)
    End Sub

    Private Function ReadValue() As Object
        Dim type As Integer = Payload(Pos) : Pos += 1
        Select Case type
            Case &H26, &H68, &H6D, &H6F, &H6E
                Pos += 1
                Dim size As Integer = Payload(Pos) : Pos += 1
                If size = 0 Then Return DBNull.Value
                Dim at As Integer = Pos : Pos += size
                Select Case type
                    Case &H68 : Return Payload(at) <> 0
                    Case &H6D : Return If(size = 4, CDbl(BitConverter.ToSingle(Payload, at)), BitConverter.ToDouble(Payload, at))
                    Case &H6F
                        If size = 4 Then Return New Date(1900, 1, 1).AddDays(BitConverter.ToUInt16(Payload, at)).AddMinutes(BitConverter.ToUInt16(Payload, at + 2))
                        Return New Date(1900, 1, 1).AddDays(BitConverter.ToInt32(Payload, at)).AddMilliseconds(Math.Round(BitConverter.ToUInt32(Payload, at + 4) / 0.3))
                    Case &H6E
                        If size = 4 Then Return BitConverter.ToInt32(Payload, at) / 10000D
                        Return ((CLng(BitConverter.ToInt32(Payload, at)) << 32) + BitConverter.ToUInt32(Payload, at + 4)) / 10000D
                    Case Else
                        Select Case size
                            Case 1 : Return CInt(Payload(at))
                            Case 2 : Return CInt(BitConverter.ToInt16(Payload, at))
                            Case 4 : Return BitConverter.ToInt32(Payload, at)
                            Case Else : Return BitConverter.ToInt64(Payload, at)
                        End Select
                End Select
            Case &H6A, &H6C
                Pos += 1
                Dim scale As Integer = Payload(Pos + 1) : Pos += 2
                Dim size As Integer = Payload(Pos) : Pos += 1
                If size = 0 Then Return DBNull.Value
                Dim magnitude(11) As Byte
                Array.Copy(Payload, Pos + 1, magnitude, 0, Math.Min(12, size - 1))
                Dim value As New Decimal(BitConverter.ToInt32(magnitude, 0), BitConverter.ToInt32(magnitude, 4), BitConverter.ToInt32(magnitude, 8), Payload(Pos) = 0, CByte(scale))
                Pos += size
                Return value
            Case &HE7, &HA7, &HEF, &HAF
                Dim maxSize As Integer = ReadUShort()
                Pos += 5
                Dim encoding As Encoding = If(type = &HE7 Or type = &HEF, Encoding.Unicode, Latin1)
                If maxSize = &HFFFF Then Return ReadPlp(encoding)
                Dim size As Integer = ReadUShort()
                If size = &HFFFF Then Return DBNull.Value
                Pos += size
                Return encoding.GetString(Payload, Pos - size, size)
            Case &H63, &H23
                Pos += 4 + 5
                Dim size As Integer = BitConverter.ToInt32(Payload, Pos) : Pos += 4
                If size < 0 Then Return DBNull.Value
                Pos += size
                Return If(type = &H63, Encoding.Unicode, Latin1).GetString(Payload, Pos - size, size)
        End Select
        Throw New NotSupportedException("Parameter type 0x" & Hex(type) & " is not supported.")
    End Function

    Private Function ReadPlp(ByVal encoding As Encoding) As Object
        Dim total As Long = BitConverter.ToInt64(Payload, Pos) : Pos += 8
        If total = -1 Then Return DBNull.Value
        Dim data As New MemoryStream
        Do
            Dim size As Integer = BitConverter.ToInt32(Payload, Pos) : Pos += 4
            If size = 0 Then Exit Do
            data.Write(Payload, Pos, size) : Pos += size
        Loop
        Return encoding.GetString(data.ToArray())
    End Function

    Private Function ReadUShort() As Integer
        Pos += 2
        Return BitConverter.ToUInt16(Payload, Pos - 2)
    End Function

    Private Function ReadBVarchar() As String
        Dim length As Integer = Payload(Pos) : Pos += 1 + length * 2
        Return Encoding.Unicode.GetString(Payload, Pos - length * 2, length * 2)
    End Function

    ' Runs each statement of the batch; results and counts go back in one reply. A failing
    ' statement ends the batch with an error.
    Private Sub Execute(ByVal batch As String, ByVal values As Dictionary(Of String, Object), ByVal rpc As Boolean)
        Dim reply As New MemoryStream
        Dim doneToken As Integer = If(rpc, &HFF, &HFD)
        Try
            Dim statements As List(Of String) = TSql.Translate(batch)
            For i As Integer = 0 To statements.Count - 1
                Dim more As Integer = If(rpc Or i < statements.Count - 1, DoneMore, 0)
                Using cmd As New SqliteCommand(statements(i), Db)
                    For Each pair In values
                        If statements(i).IndexOf(pair.Key, StringComparison.OrdinalIgnoreCase) >= 0 Then cmd.Parameters.AddWithValue(pair.Key, ToSqlite(pair.Value))
                    Next
                    Using reader As SqliteDataReader = cmd.ExecuteReader()
                        If reader.FieldCount > 0 Then
                            WriteDone(reply, doneToken, more Or DoneCount, &HC1, WriteResult(reply, reader, statements(i)))
                        Else
                            WriteDone(reply, doneToken, more Or DoneCount, &HC3, Math.Max(0, reader.RecordsAffected))
                        End If
                    End Using
                End Using
            Next
            If rpc Then
                reply.WriteByte(&H79) : reply.Write(BitConverter.GetBytes(0), 0, 4)
                WriteDone(reply, &HFE, 0, 0, 0)
            End If
        Catch ex As Exception
            Console.WriteLine("Failed: " & batch & " -- " & ex.Message)
            WriteError(reply, ex.Message)
            WriteDone(reply, &HFD, DoneError, 0, 0)
        End Try
        Send(reply)
    End Sub

    Private Shared Function ToSqlite(ByVal value As Object) As Object
        If TypeOf value Is Date Then Return CDate(value).ToString("yyyy-MM-dd HH:mm:ss")
        If TypeOf value Is Decimal Then Return CDbl(value)
        If TypeOf value Is Boolean Then Return If(CBool(value), 1, 0)
        Return value
    End Function

    ' COLMETADATA and the rows; returns the row count. A column is named as the statement spells
    ' it, its "as" alias first, as SQL Server does (SQLite gives a plain column the table's spelling).
    Private Function WriteResult(ByVal reply As MemoryStream, ByVal reader As SqliteDataReader, ByVal statement As String) As Integer
        Dim count As Integer = reader.FieldCount
        Dim rows As New List(Of Object())
        While reader.Read()
            Dim row(count - 1) As Object
            For i As Integer = 0 To count - 1
                row(i) = reader.GetValue(i)
            Next
            rows.Add(row)
        End While
        Dim kinds(count - 1) As Kind
        Dim plp(count - 1) As Boolean
        reply.WriteByte(&H81) : WriteUShort(reply, count)
        For i As Integer = 0 To count - 1
            Dim first As Object = Nothing
            For Each row In rows
                If Not TypeOf row(i) Is DBNull Then first = row(i) : Exit For
            Next
            ' Every column is described as int, bigint, float, datetime or nvarchar. The type
            ' comes from the schema's datetime type name, or else from the first non-null value,
            ' whereas SQL Server sends each column's declared type. A column holding only nulls
            ' goes out as nvarchar.
            kinds(i) = If(String.Equals(reader.GetDataTypeName(i), TSql.DateTimeType, StringComparison.OrdinalIgnoreCase), Kind.DateTime, KindOf(first))
            Dim column As Integer = i
            plp(i) = rows.Exists(Function(row) TypeOf row(column) Is String AndAlso CStr(row(column)).Length > 4000)
            reply.Write(BitConverter.GetBytes(0), 0, 4) : WriteUShort(reply, 1)
            Select Case kinds(i)
                Case Kind.Int32 : reply.WriteByte(&H26) : reply.WriteByte(4)
                Case Kind.Int64 : reply.WriteByte(&H26) : reply.WriteByte(8)
                Case Kind.Real : reply.WriteByte(&H6D) : reply.WriteByte(8)
                Case Kind.DateTime : reply.WriteByte(&H6F) : reply.WriteByte(8)
                Case Else : reply.WriteByte(&HE7) : WriteUShort(reply, If(plp(i), &HFFFF, 8000)) : reply.Write(Collation, 0, 5)
            End Select
            Dim name As String = reader.GetName(i)
            Dim spelled As Match = Regex.Match(statement, "\bas\s+(" & Regex.Escape(name) & ")\b", RegexOptions.IgnoreCase)
            If Not spelled.Success Then spelled = Regex.Match(statement, "\b(" & Regex.Escape(name) & ")\b", RegexOptions.IgnoreCase)
            If spelled.Success Then name = spelled.Groups(1).Value
            WriteBVarchar(reply, If(name.Length > 128, name.Substring(0, 128), name))
        Next
        For Each row In rows
            reply.WriteByte(&HD1)
            For i As Integer = 0 To count - 1
                WriteValue(reply, kinds(i), plp(i), row(i))
            Next
        Next
        Return rows.Count
    End Function

    Private Shared Function KindOf(ByVal value As Object) As Kind
        If TypeOf value Is Integer Or TypeOf value Is Short Or TypeOf value Is Byte Then Return Kind.Int32
        If TypeOf value Is Long Then Return Kind.Int64
        If TypeOf value Is Double Or TypeOf value Is Single Or TypeOf value Is Decimal Then Return Kind.Real
        If TypeOf value Is Date Then Return Kind.DateTime
        Return Kind.Text
    End Function

    Private Shared Sub WriteValue(ByVal reply As MemoryStream, ByVal kind As Kind, ByVal plp As Boolean, ByVal value As Object)
        Dim bytes() As Byte = Nothing
        If Not TypeOf value Is DBNull Then
            Try
                Select Case kind
                    Case Kind.Int32 : bytes = BitConverter.GetBytes(Convert.ToInt32(value))
                    Case Kind.Int64 : bytes = BitConverter.GetBytes(Convert.ToInt64(value))
                    Case Kind.Real : bytes = BitConverter.GetBytes(Convert.ToDouble(value))
                    Case Kind.DateTime
                        Dim moment As Date
                        If TypeOf value Is Date Then
                            moment = CDate(value)
                        ElseIf Not TSql.ParseDate(value.ToString(), moment) Then
                            Exit Select
                        End If
                        Dim base As New Date(1900, 1, 1)
                        bytes = New Byte(7) {}
                        BitConverter.GetBytes(CInt((moment.Date - base).TotalDays)).CopyTo(bytes, 0)
                        BitConverter.GetBytes(CUInt(Math.Round(moment.TimeOfDay.TotalMilliseconds * 0.3))).CopyTo(bytes, 4)
                    Case Else : bytes = Encoding.Unicode.GetBytes(Convert.ToString(value, Globalization.CultureInfo.InvariantCulture))
                End Select
            Catch ex As Exception When TypeOf ex Is FormatException Or TypeOf ex Is InvalidCastException Or TypeOf ex Is OverflowException
                bytes = Nothing
            End Try
        End If
        If kind <> Kind.Text Then
            If bytes Is Nothing Then reply.WriteByte(0) Else reply.WriteByte(CByte(bytes.Length)) : reply.Write(bytes, 0, bytes.Length)
        ElseIf plp Then
            If bytes Is Nothing Then reply.Write(BitConverter.GetBytes(-1L), 0, 8) : Return
            reply.Write(BitConverter.GetBytes(CLng(bytes.Length)), 0, 8)
            If bytes.Length > 0 Then reply.Write(BitConverter.GetBytes(bytes.Length), 0, 4) : reply.Write(bytes, 0, bytes.Length)
            reply.Write(BitConverter.GetBytes(0), 0, 4)
        ElseIf bytes Is Nothing Then
            WriteUShort(reply, &HFFFF)
        Else
            WriteUShort(reply, bytes.Length) : reply.Write(bytes, 0, bytes.Length)
        End If
    End Sub

    Private Shared Sub WriteError(ByVal reply As MemoryStream, ByVal message As String)
        Dim server As String = "ElmeVex"
        reply.WriteByte(&HAA) : WriteUShort(reply, 4 + 1 + 1 + 2 + message.Length * 2 + 1 + server.Length * 2 + 1 + 4)
        ' Every error is sent with number 50000, state 1 and class 16, whatever failed, whereas
        ' SQL Server sends the number and state of the actual error.
        reply.Write(BitConverter.GetBytes(50000), 0, 4) : reply.WriteByte(1) : reply.WriteByte(16)
        WriteUShort(reply, message.Length) : reply.Write(Encoding.Unicode.GetBytes(message), 0, message.Length * 2)
        WriteBVarchar(reply, server) : reply.WriteByte(0)
        reply.Write(BitConverter.GetBytes(1), 0, 4)
    End Sub

    Private Shared Sub WriteDone(ByVal reply As MemoryStream, ByVal token As Integer, ByVal status As Integer, ByVal command As Integer, ByVal rows As Long)
        reply.WriteByte(CByte(token)) : WriteUShort(reply, status) : WriteUShort(reply, command)
        reply.Write(BitConverter.GetBytes(rows), 0, 8)
    End Sub

    Private Shared Sub WriteUShort(ByVal reply As MemoryStream, ByVal value As Integer)
        reply.WriteByte(CByte(value And &HFF)) : reply.WriteByte(CByte((value >> 8) And &HFF))
    End Sub

    Private Shared Sub WriteBVarchar(ByVal reply As MemoryStream, ByVal text As String)
        reply.WriteByte(CByte(text.Length)) : reply.Write(Encoding.Unicode.GetBytes(text), 0, text.Length * 2)
    End Sub

End Class
