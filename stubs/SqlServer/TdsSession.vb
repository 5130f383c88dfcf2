' Part of the SQL Server stand-in (see Program.vb): one client connection, its TDS messages and
' its own SQLite connection (so a client's transaction is that connection's transaction).
Imports System.Globalization
Imports System.IO
Imports System.Net.Sockets
Imports System.Text
Imports Microsoft.Data.Sqlite

''' <summary>
''' Serves one client connection over TDS. Run reads whole messages (packets joined until the
''' end-of-message status bit), dispatches on the packet type, and answers each one with tabular
''' packets cut to the negotiated packet size. Login opens the session's SQLite connection and
''' checks the Logins table. Batches, RPC calls and transaction-manager requests all run on that
''' connection, with mTransaction attached to every command. RPC bodies come from sp_executesql's
''' first parameter or from a .sql file in Program.ProcedureFolder named after the procedure.
''' Results are read back from SQLite, typed through TdsType, and written as COLMETADATA, ROW and
''' DONE tokens.
''' </summary>
Public Class TdsSession

    Private Const PRELOGIN As Byte = &H12, LOGIN7 As Byte = &H10, SQLBATCH As Byte = &H1, RPC As Byte = &H3
    Private Const ATTENTION As Byte = &H6, TRANSACTION_MANAGER As Byte = &HE, TABULAR As Byte = &H4
    Private Const DONE As Byte = &HFD, DONEPROC As Byte = &HFE, DONEINPROC As Byte = &HFF
    Private Const DONE_MORE As Integer = &H1, DONE_ERROR As Integer = &H2, DONE_COUNT As Integer = &H10, DONE_ATTN As Integer = &H20

    Private ReadOnly mClient As TcpClient
    Private ReadOnly mStream As NetworkStream
    Private mPacketSize As Integer = 4096
    Private mDatabase As SqliteConnection
    Private mTransaction As SqliteTransaction
    Private mTransactionId As Long

    Private Class Parameter
        Public Name As String
        Public IsOutput As Boolean
        Public Type As TdsType
        Public Value As Object
    End Class

    Private Class ResultSet
        Public Names As New List(Of String)
        Public Types As New List(Of TdsType)
        Public Rows As New List(Of Object())
    End Class

    Public Sub New(client As TcpClient)
        mClient = client
        mStream = client.GetStream()
    End Sub

    Public Sub Run()
        Try
            Do
                Dim status As Byte
                Dim type As Byte
                Dim message = ReadMessage(type, status)
                If message Is Nothing Then Exit Do
                If Environment.GetEnvironmentVariable("SQLSTANDIN_TRACE") IsNot Nothing Then Console.Error.WriteLine("<- type " & type & " status " & status & " " & BitConverter.ToString(message.Take(64).ToArray()))
                ' A pooled connection asks to be reset before its next request.
                If (status And &H8) <> 0 OrElse (status And &H10) <> 0 Then ResetConnection()
                Select Case type
                    Case PRELOGIN : Send(PreloginAnswer())
                    Case LOGIN7 : If Not Login(message) Then Exit Do
                    Case SQLBATCH : Send(RunBatch(message))
                    Case RPC : Send(RunRpc(message))
                    Case TRANSACTION_MANAGER : Send(RunTransactionRequest(message))
                    Case ATTENTION : Send(DoneToken(DONE, DONE_ATTN, 0))
                    Case Else : Exit Do
                End Select
            Loop
        Catch ex As IOException
        Catch ex As SocketException
        Finally
            mTransaction?.Dispose()
            mDatabase?.Dispose()
            mClient.Close()
        End Try
    End Sub

    Private Function ReadMessage(ByRef type As Byte, ByRef status As Byte) As Byte()
        Using body As New MemoryStream
            Dim first = True
            Do
                Dim header = ReadExactly(8)
                If header Is Nothing Then Return Nothing
                If first Then
                    type = header(0)
                    status = header(1)
                    first = False
                End If
                Dim length = CInt(header(2)) << 8 Or header(3)
                Dim payload = ReadExactly(length - 8)
                If payload Is Nothing Then Return Nothing
                body.Write(payload, 0, payload.Length)
                If (header(1) And &H1) <> 0 Then Exit Do
            Loop
            Return body.ToArray()
        End Using
    End Function

    Private Function ReadExactly(count As Integer) As Byte()
        Dim buffer(count - 1) As Byte
        Dim done = 0
        Do While done < count
            Dim read = mStream.Read(buffer, done, count - done)
            If read = 0 Then Return Nothing
            done += read
        Loop
        Return buffer
    End Function

    ''' <summary>Sends a tabular response, split into packets of the negotiated size.</summary>
    Private Sub Send(payload As Byte())
        Dim offset = 0
        Dim packetId = 1
        Do
            Dim chunk = Math.Min(mPacketSize - 8, payload.Length - offset)
            Dim last = offset + chunk >= payload.Length
            Dim packet(chunk + 7) As Byte
            packet(0) = TABULAR
            packet(1) = CByte(If(last, 1, 0))
            packet(2) = CByte((chunk + 8) >> 8)
            packet(3) = CByte((chunk + 8) And &HFF)
            packet(6) = CByte(packetId And &HFF)
            Array.Copy(payload, offset, packet, 8, chunk)
            mStream.Write(packet, 0, packet.Length)
            offset += chunk
            packetId += 1
            If last Then Exit Do
        Loop
    End Sub

    Private Function PreloginAnswer() As Byte()
        ' Options: VERSION, ENCRYPTION (not supported), INSTOPT, THREADID, MARS (off).
        Dim options As (Token As Byte, Data As Byte())() = {
            (CByte(0), New Byte() {15, 0, &H7, &HD0, 0, 0}),
            (CByte(1), New Byte() {2}),
            (CByte(2), New Byte() {0}),
            (CByte(3), New Byte() {0, 0, 0, 0}),
            (CByte(4), New Byte() {0})}
        Dim writer As New TdsWriter
        Dim offset = options.Length * 5 + 1
        For Each item In options
            writer.WriteByte(item.Token)
            writer.WriteByte(offset >> 8)
            writer.WriteByte(offset And &HFF)
            writer.WriteByte(item.Data.Length >> 8)
            writer.WriteByte(item.Data.Length And &HFF)
            offset += item.Data.Length
        Next
        writer.WriteByte(&HFF)
        For Each item In options
            writer.WriteBytes(item.Data)
        Next
        Return writer.ToArray()
    End Function

    Private Function Login(message As Byte()) As Boolean
        Dim reader As New TdsReader(message)
        reader.Position = 4
        ' The client's TDS version is read but not used, and LOGINACK always reports the same
        ' fixed version, whereas SQL Server answers with the version it agrees on.
        Dim tdsVersion = reader.ReadUInt32()
        Dim packetSize = reader.ReadInt32()
        Dim field = Function(index As Integer) As String
                        reader.Position = 36 + index * 4
                        Dim offset = reader.ReadUInt16()
                        Dim length = reader.ReadUInt16()
                        reader.Position = offset
                        Return reader.ReadUcs2(length)
                    End Function
        Dim userName = field(1)
        ' LOGIN7 carries the password with each byte's nibbles swapped and XORed with 0xA5.
        Dim passwordChars = field(2).ToCharArray()
        Dim passwordBytes = Encoding.Unicode.GetBytes(passwordChars)
        For i = 0 To passwordBytes.Length - 1
            Dim b = passwordBytes(i) Xor &HA5
            passwordBytes(i) = CByte(((b << 4) Or (b >> 4)) And &HFF)
        Next
        Dim password = Encoding.Unicode.GetString(passwordBytes)
        Dim database = field(8)

        mDatabase = Program.OpenDatabase()
        Dim known As Boolean
        Using command = mDatabase.CreateCommand()
            command.CommandText = "SELECT COUNT(*) FROM Logins WHERE LoginName = @name AND Password = @password"
            command.Parameters.AddWithValue("@name", userName)
            command.Parameters.AddWithValue("@password", password)
            known = CLng(command.ExecuteScalar()) > 0
        End Using

        Dim writer As New TdsWriter
        If Not known Then
            WriteError(writer, 18456, 1, 14, "Login failed for user '" & userName & "'.", "")
            writer.WriteBytes(DoneToken(DONE, DONE_ERROR, 0))
            Send(writer.ToArray())
            Return False
        End If

        If packetSize >= 512 AndAlso packetSize <= 32767 Then
            WriteEnvChange(writer, 4, packetSize.ToString(CultureInfo.InvariantCulture), mPacketSize.ToString(CultureInfo.InvariantCulture))
        End If
        ' Any requested database name is accepted and reported as a change from master; SQL Server
        ' fails the login when that database does not exist.
        WriteEnvChange(writer, 1, database, "master")
        WriteEnvChange(writer, 2, "us_english", "")
        writer.WriteByte(&HE3)
        writer.WriteUInt16(3 + TdsType.ServerCollation.Length)
        writer.WriteByte(7)
        writer.WriteByte(TdsType.ServerCollation.Length)
        writer.WriteBytes(TdsType.ServerCollation)
        writer.WriteByte(0)
        ' LOGINACK: interface, TDS version (big-endian), program name, program version.
        Dim progName = "SQL Server stand-in"
        writer.WriteByte(&HAD)
        writer.WriteUInt16(1 + 4 + 1 + progName.Length * 2 + 4)
        writer.WriteByte(1)
        writer.WriteBytes({&H74, 0, 0, &H4})
        writer.WriteBVarchar(progName)
        writer.WriteBytes({15, 0, &H7, &HD0})
        writer.WriteBytes(DoneToken(DONE, 0, 0))
        Send(writer.ToArray())
        If packetSize >= 512 AndAlso packetSize <= 32767 Then mPacketSize = packetSize
        Return True
    End Function

    Private Sub WriteEnvChange(writer As TdsWriter, type As Integer, newValue As String, oldValue As String)
        writer.WriteByte(&HE3)
        writer.WriteUInt16(3 + (newValue.Length + oldValue.Length) * 2)
        writer.WriteByte(type)
        writer.WriteBVarchar(newValue)
        writer.WriteBVarchar(oldValue)
    End Sub

    Private Shared Sub WriteError(writer As TdsWriter, number As Integer, state As Integer, severity As Integer, text As String, procName As String)
        Dim server = "SQLSTANDIN"
        writer.WriteByte(&HAA)
        writer.WriteUInt16(4 + 1 + 1 + 2 + text.Length * 2 + 1 + server.Length * 2 + 1 + procName.Length * 2 + 4)
        writer.WriteInt32(number)
        writer.WriteByte(state)
        writer.WriteByte(severity)
        writer.WriteUsVarchar(text)
        writer.WriteBVarchar(server)
        writer.WriteBVarchar(procName)
        ' The line number is always 1, whereas SQL Server reports the line of the failing
        ' statement.
        writer.WriteInt32(1)
    End Sub

    Private Shared Function DoneToken(token As Byte, status As Integer, rowCount As Long) As Byte()
        Dim writer As New TdsWriter
        writer.WriteByte(token)
        writer.WriteUInt16(status)
        writer.WriteUInt16(0)
        writer.WriteInt64(rowCount)
        Return writer.ToArray()
    End Function

    ''' <summary>Skips ALL_HEADERS (transaction descriptor and the like) at the start of a request.</summary>
    Private Shared Function SkipHeaders(message As Byte()) As TdsReader
        Dim reader As New TdsReader(message)
        Dim total = reader.ReadInt32()
        reader.Position = total
        Return reader
    End Function

    ''' <summary>
    ''' Both reset bits only roll back the open transaction here. SQL Server also resets the rest of
    ''' the session state, and with the skip-transaction bit (0x10) it keeps the transaction open.
    ''' </summary>
    Private Sub ResetConnection()
        If mTransaction IsNot Nothing Then
            mTransaction.Rollback()
            mTransaction.Dispose()
            mTransaction = Nothing
        End If
    End Sub

    Private Function RunTransactionRequest(message As Byte()) As Byte()
        Dim reader = SkipHeaders(message)
        Dim request = reader.ReadUInt16()
        Dim writer As New TdsWriter
        Dim descriptor = BitConverter.GetBytes(mTransactionId)
        ' Only begin, commit and rollback are handled. Any other request, such as a savepoint,
        ' gets a bare DONE here, while SQL Server acts on it.
        Select Case request
            Case 5 ' begin
                ' The isolation level carried in the begin request is ignored, unlike SQL Server,
                ' which applies it to the new transaction.
                mTransaction = mDatabase.BeginTransaction()
                mTransactionId += 1
                writer.WriteByte(&HE3)
                writer.WriteUInt16(3 + 8)
                writer.WriteByte(8)
                writer.WriteByte(8)
                writer.WriteBytes(BitConverter.GetBytes(mTransactionId))
                writer.WriteByte(0)
            Case 7, 8 ' commit, rollback
                If mTransaction IsNot Nothing Then
                    If request = 7 Then mTransaction.Commit() Else mTransaction.Rollback()
                    mTransaction.Dispose()
                    mTransaction = Nothing
                End If
                writer.WriteByte(&HE3)
                writer.WriteUInt16(3 + 8)
                writer.WriteByte(If(request = 7, 9, 10))
                writer.WriteByte(0)
                writer.WriteByte(8)
                writer.WriteBytes(descriptor)
        End Select
        writer.WriteBytes(DoneToken(DONE, 0, 0))
        Return writer.ToArray()
    End Function

    Private Function RunBatch(message As Byte()) As Byte()
        Dim reader = SkipHeaders(message)
        Dim text = reader.ReadUcs2((message.Length - reader.Position) \ 2)
        Dim writer As New TdsWriter
        Dim results As New List(Of ResultSet)
        Dim affected As Integer
        Try
            affected = Execute(text, New List(Of Parameter), results)
        Catch ex As SqliteException
            WriteResults(writer, results, DONE)
            WriteError(writer, ErrorNumber(ex), 1, 16, ex.Message, "")
            writer.WriteBytes(DoneToken(DONE, DONE_ERROR, 0))
            Return writer.ToArray()
        End Try
        WriteResults(writer, results, DONE)
        ' The whole batch ends with one DONE that carries the last reported affected count. SQL
        ' Server sends a DONE for each statement.
        writer.WriteBytes(DoneToken(DONE, DONE_COUNT, Math.Max(affected, 0)))
        Return writer.ToArray()
    End Function

    Private Function RunRpc(message As Byte()) As Byte()
        Dim reader = SkipHeaders(message)
        Dim nameLength = reader.ReadUInt16()
        Dim procName As String
        If nameLength = &HFFFF Then
            ' Only procedure id 10 maps to a name. Other well-known ids, such as sp_prepare or
            ' sp_execute, end in error 2812 here, while SQL Server runs them.
            procName = If(reader.ReadUInt16() = 10, "sp_executesql", "")
        Else
            procName = reader.ReadUcs2(nameLength)
        End If
        reader.ReadUInt16() ' option flags
        Dim parameters As New List(Of Parameter)
        Do While Not reader.AtEnd
            Dim p As New Parameter
            p.Name = reader.ReadBVarchar()
            p.IsOutput = (reader.ReadByte() And &H1) <> 0
            p.Type = TdsType.Read(reader)
            p.Value = p.Type.ReadValue(reader)
            parameters.Add(p)
        Loop

        Dim writer As New TdsWriter
        Dim results As New List(Of ResultSet)
        Dim shortName = procName.Split("."c).Last().Trim("["c, "]"c).Split(";"c)(0)
        Dim body As String
        If shortName.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase) Then
            body = CStr(parameters(0).Value)
            parameters = parameters.Skip(2).ToList()
        Else
            Dim file = Directory.GetFiles(Program.ProcedureFolder, "*.sql").FirstOrDefault(
                Function(f) Path.GetFileNameWithoutExtension(f).Equals(shortName, StringComparison.OrdinalIgnoreCase))
            If file Is Nothing Then
                WriteError(writer, 2812, 62, 16, "Could not find stored procedure '" & procName & "'.", "")
                writer.WriteBytes(DoneToken(DONEPROC, DONE_ERROR, 0))
                Return writer.ToArray()
            End If
            body = IO.File.ReadAllText(file)
        End If
        ' SQL Server refuses a call that names a parameter twice (error 8143).
        Dim repeated = parameters.GroupBy(Function(p) p.Name, StringComparer.OrdinalIgnoreCase).FirstOrDefault(Function(g) g.Count() > 1)
        If repeated IsNot Nothing Then
            WriteError(writer, 8143, 1, 16, "Parameter '" & repeated.Key & "' was supplied multiple times.", shortName)
            writer.WriteBytes(DoneToken(DONEPROC, DONE_ERROR, 0))
            Return writer.ToArray()
        End If

        Try
            Execute(body, parameters, results)
        Catch ex As SqliteException
            WriteResults(writer, results, DONEINPROC)
            WriteError(writer, ErrorNumber(ex), 1, 16, ex.Message, shortName)
            writer.WriteBytes(DoneToken(DONEPROC, DONE_ERROR, 0))
            Return writer.ToArray()
        Catch ex As InvalidOperationException
            ' A parameter the procedure uses but the call left out: SQL Server's error 201.
            WriteError(writer, 201, 4, 16, "Procedure or function '" & shortName & "' expects a parameter which was not supplied. " & ex.Message, shortName)
            writer.WriteBytes(DoneToken(DONEPROC, DONE_ERROR, 0))
            Return writer.ToArray()
        End Try

        ' Output parameters take the values of a final one-row select whose columns are named after
        ' them; otherwise they keep their input value.
        Dim outputs = parameters.Where(Function(p) p.IsOutput).ToList()
        If outputs.Count > 0 AndAlso results.Count > 0 Then
            Dim last = results.Last()
            If last.Rows.Count = 1 AndAlso last.Names.All(Function(n) outputs.Any(Function(p) SameName(p.Name, n))) Then
                For i = 0 To last.Names.Count - 1
                    outputs.First(Function(p) SameName(p.Name, last.Names(i))).Value = last.Rows(0)(i)
                Next
                results.RemoveAt(results.Count - 1)
            End If
        End If

        WriteResults(writer, results, DONEINPROC)
        writer.WriteByte(&H79) ' RETURNSTATUS
        ' The return status is always 0, unlike SQL Server, which sends the value the procedure
        ' returned.
        writer.WriteInt32(0)
        For i = 0 To parameters.Count - 1
            Dim p = parameters(i)
            If Not p.IsOutput Then Continue For
            writer.WriteByte(&HAC) ' RETURNVALUE
            writer.WriteUInt16(i)
            writer.WriteBVarchar(p.Name)
            writer.WriteByte(1)
            writer.WriteInt32(0)
            writer.WriteUInt16(0)
            p.Type.WriteInfo(writer)
            p.Type.WriteValue(writer, p.Value)
        Next
        writer.WriteBytes(DoneToken(DONEPROC, 0, 0))
        Return writer.ToArray()
    End Function

    Private Shared Function SameName(parameterName As String, columnName As String) As Boolean
        Return parameterName.TrimStart("@"c).Equals(columnName.TrimStart("@"c), StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>SQL Server's numbers for the SQLite constraint failures; 50000 for the rest.</summary>
    Private Shared Function ErrorNumber(ex As SqliteException) As Integer
        Select Case ex.SqliteExtendedErrorCode
            Case 2067, 1555 : Return 2627 ' unique, primary key
            Case 1299 : Return 515        ' not null
            Case 787, 275 : Return 547    ' foreign key, check
            Case Else : Return 50000
        End Select
    End Function

    ''' <summary>Runs SQLite text with the parameters bound by name; collects every result set.</summary>
    Private Function Execute(text As String, parameters As List(Of Parameter), results As List(Of ResultSet)) As Integer
        Using command = mDatabase.CreateCommand()
            command.Transaction = mTransaction
            command.CommandText = text
            For Each p In parameters
                Dim name = If(p.Name.StartsWith("@"), p.Name, "@" & p.Name)
                If command.Parameters.Contains(name) Then Continue For
                command.Parameters.AddWithValue(name, ForSqlite(p.Value))
            Next
            Using reader = command.ExecuteReader()
                Do
                    If reader.FieldCount > 0 Then
                        Dim result = ReadResult(reader, mDatabase)
                        If Not IsBranchNotTaken(result) Then results.Add(result)
                    End If
                Loop While reader.NextResult()
                Return reader.RecordsAffected
            End Using
        End Using
    End Function

    ''' <summary>
    ''' SQLite has no IF: a status select (only SP_RETURN, SP_ERROR, SP_SUB1, SP_SUB2 columns) that
    ''' finds no row stands for a branch the procedure did not take, and sends no result set.
    ''' </summary>
    Private Shared Function IsBranchNotTaken(result As ResultSet) As Boolean
        Return result.Rows.Count = 0 AndAlso
            result.Names.All(Function(n) {"SP_RETURN", "SP_ERROR", "SP_SUB1", "SP_SUB2"}.Contains(n.ToUpperInvariant()))
    End Function

    Private Shared Function ForSqlite(value As Object) As Object
        If TypeOf value Is Decimal Then Return CDbl(CDec(value))
        If TypeOf value Is Date Then Return TdsType.ToText(value)
        If TypeOf value Is Guid Then Return value.ToString().ToUpperInvariant()
        If TypeOf value Is Boolean Then Return If(CBool(value), 1L, 0L)
        Return value
    End Function

    Private Shared Function ReadResult(reader As SqliteDataReader, database As SqliteConnection) As ResultSet
        Dim result As New ResultSet
        Dim declared As New List(Of TdsType)
        Dim schema As Data.DataTable = Nothing
        For i = 0 To reader.FieldCount - 1
            result.Names.Add(reader.GetName(i))
            Dim typeName = reader.GetDataTypeName(i)
            ' GetDataTypeName drops "(p,s)": a decimal column takes its scale from its table's declaration.
            If {"decimal", "numeric"}.Contains(typeName.ToLowerInvariant()) Then
                schema = If(schema, reader.GetSchemaTable())
                Dim origin = schema.Rows(i)
                If TypeOf origin("BaseTableName") Is String Then
                    SQLitePCL.raw.sqlite3_table_column_metadata(database.Handle, CStr(origin("BaseCatalogName")), CStr(origin("BaseTableName")),
                                                                CStr(origin("BaseColumnName")), typeName, Nothing, 0, 0, 0)
                End If
            End If
            ' Without a declared type SQLite names the storage class in capitals.
            declared.Add(If({"INTEGER", "REAL", "TEXT", "BLOB"}.Contains(typeName), Nothing, TdsType.FromSqlName(typeName)))
        Next
        While reader.Read()
            Dim row(reader.FieldCount - 1) As Object
            reader.GetValues(row)
            result.Rows.Add(row)
        End While
        For i = 0 To reader.FieldCount - 1
            Dim column = i
            Dim values = result.Rows.Select(Function(r) r(column)).ToList()
            Dim type = If(declared(i), TdsType.FromValues(values))
            type.FitTo(values)
            result.Types.Add(type)
        Next
        Return result
    End Function

    Private Shared Sub WriteResults(writer As TdsWriter, results As List(Of ResultSet), doneToken As Byte)
        For Each result In results
            writer.WriteByte(&H81) ' COLMETADATA
            writer.WriteUInt16(result.Names.Count)
            For i = 0 To result.Names.Count - 1
                writer.WriteInt32(0)      ' user type
                writer.WriteUInt16(&H9)   ' nullable, updatable unknown
                result.Types(i).WriteInfo(writer)
                writer.WriteBVarchar(result.Names(i))
            Next
            For Each row In result.Rows
                writer.WriteByte(&HD1) ' ROW
                For i = 0 To row.Length - 1
                    result.Types(i).WriteValue(writer, row(i))
                Next
            Next
            writer.WriteBytes(TdsSession.DoneToken(doneToken, DONE_MORE Or DONE_COUNT, result.Rows.Count))
        Next
    End Sub

End Class
