' Stand-in for SQL Server on 127.0.0.1:1433: speaks enough TDS 7.4 for the program's SqlClient calls
' (PRELOGIN without encryption, LOGIN7 naming the database, SQL batches and RPC sp_executesql with
' NVARCHAR parameters) and runs each statement as given on a SQLite database of that name, seeded
' from the .sql files of a folder. master.dbo.sysdatabases answers from its own list of databases;
' BACKUP DATABASE [name] TO DISK='path' writes a copy of that database to the path.
Imports System.Net
Imports System.Net.Sockets
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Public Class TdsServer
    Private Const PacketSize As Integer = 4096
    Private ReadOnly _dataDir As String
    ''' <summary>The databases with their dbid; 1 to 4 are the system ones.</summary>
    Private ReadOnly _databases As New List(Of KeyValuePair(Of String, Integer))

    Public Sub New(dataDir As String, seedDir As String)
        _dataDir = dataDir
        ' The data folder is wiped on every construction, so, unlike SQL Server, nothing written
        ' in one run survives into the next, and each database is rebuilt from its seed file.
        If Directory.Exists(dataDir) Then Directory.Delete(dataDir, True)
        Directory.CreateDirectory(dataDir)
        Dim id As Integer = 1
        For Each name As String In {"master", "tempdb", "model", "msdb"}
            _databases.Add(New KeyValuePair(Of String, Integer)(name, id)) : id += 1
        Next
        For Each seed As String In Directory.GetFiles(seedDir, "*.sql").OrderBy(Function(f) f)
            Dim name As String = Path.GetFileNameWithoutExtension(seed)
            _databases.Add(New KeyValuePair(Of String, Integer)(name, id)) : id += 1
            Using connection As SqliteConnection = Open(name)
                Using command As New SqliteCommand(File.ReadAllText(seed), connection)
                    command.ExecuteNonQuery()
                End Using
            End Using
        Next
    End Sub

    Private Function DatabaseFile(name As String) As String
        Return Path.Combine(_dataDir, name & ".sqlite")
    End Function

    Private Function Open(name As String) As SqliteConnection
        Dim connection As New SqliteConnection("Data Source=" & DatabaseFile(name))
        connection.Open()
        Return connection
    End Function

    Public Sub Start()
        Program.Listen(1433, AddressOf Serve)
    End Sub

    Private Sub Serve(client As TcpClient)
        Dim database As String = "master"
        Using client
            Dim stream As NetworkStream = client.GetStream()
            Try
                Do
                    Dim type As Integer
                    Dim message As Byte() = ReadMessage(stream, type)
                    If message Is Nothing Then Exit Do
                    Select Case type
                        Case &H12 ' PRELOGIN: version, encryption not supported, no MARS
                            Send(stream, New Byte() {0, 0, 16, 0, 6, 1, 0, 22, 0, 1, 4, 0, 23, 0, 1, &HFF, 11, 0, 12, &H38, 0, 0, 2, 0})
                        Case &H10 ' LOGIN7
                            ' No user name or password is read from LOGIN7, so every login
                            ' succeeds, where SQL Server checks the credentials and can refuse the
                            ' login.
                            Dim offset As Integer = BitConverter.ToUInt16(message, 68), length As Integer = BitConverter.ToUInt16(message, 70)
                            database = Encoding.Unicode.GetString(message, offset, length * 2)
                            Send(stream, LoginAck(database))
                        Case &H1 ' SQL batch
                            Dim skip As Integer = BitConverter.ToInt32(message, 0)
                            Send(stream, Execute(database, Encoding.Unicode.GetString(message, skip, message.Length - skip), Nothing, False))
                        Case &H3 ' RPC
                            Dim parameters As New Dictionary(Of String, Object)
                            Dim statement As String = ReadRpc(message, parameters)
                            Send(stream, Execute(database, statement, parameters, True))
                        Case &H6 ' attention
                            Send(stream, Done(&HFD, &H20, 0))
                    End Select
                Loop
            Catch ex As IOException
            End Try
        End Using
    End Sub

    Private Shared Function ReadMessage(stream As Stream, ByRef type As Integer) As Byte()
        Dim message As New MemoryStream
        Do
            Dim header(7) As Byte
            If Not ReadFully(stream, header, 8) Then Return Nothing
            type = header(0)
            Dim body(header(2) * 256 + header(3) - 9) As Byte
            If Not ReadFully(stream, body, body.Length) Then Return Nothing
            message.Write(body, 0, body.Length)
            If (header(1) And 1) = 1 Then Return message.ToArray()
        Loop
    End Function

    Private Shared Function ReadFully(stream As Stream, buffer As Byte(), count As Integer) As Boolean
        Dim done As Integer = 0
        Do While done < count
            Dim n As Integer = stream.Read(buffer, done, count - done)
            If n = 0 Then Return False
            done += n
        Loop
        Return True
    End Function

    Private Shared Sub Send(stream As Stream, data As Byte())
        Dim position As Integer = 0, packet As Byte = 1
        Do
            Dim size As Integer = Math.Min(PacketSize - 8, data.Length - position)
            Dim last As Boolean = position + size >= data.Length
            Dim frame(size + 7) As Byte
            frame(0) = 4 : frame(1) = If(last, CByte(1), CByte(0))
            frame(2) = CByte((size + 8) >> 8) : frame(3) = CByte((size + 8) And &HFF) : frame(6) = packet
            Array.Copy(data, position, frame, 8, size)
            stream.Write(frame, 0, frame.Length)
            position += size : packet = CByte((packet + 1) And &HFF)
            If last Then Exit Do
        Loop
    End Sub

    Private Shared Function LoginAck(database As String) As Byte()
        Dim tokens As New BinaryWriter(New MemoryStream, Encoding.Unicode)
        EnvChange(tokens, 1, UnicodeB(database), UnicodeB("master"))
        EnvChange(tokens, 7, New Byte() {5, 9, 4, &HD0, 0, &H34}, New Byte() {0})
        EnvChange(tokens, 4, UnicodeB(PacketSize.ToString()), UnicodeB(PacketSize.ToString()))
        Dim name As Byte() = UnicodeB("Microsoft SQL Server")
        tokens.Write(CByte(&HAD)) : tokens.Write(CUShort(1 + 4 + name.Length + 4))
        tokens.Write(CByte(1)) : tokens.Write(New Byte() {&H74, 0, 0, 4}) : tokens.Write(name) : tokens.Write(New Byte() {11, 0, 12, &H38})
        tokens.Write(Done(&HFD, 0, 0))
        Return DirectCast(tokens.BaseStream, MemoryStream).ToArray()
    End Function

    Private Shared Sub EnvChange(tokens As BinaryWriter, type As Byte, newValue As Byte(), oldValue As Byte())
        tokens.Write(CByte(&HE3)) : tokens.Write(CUShort(1 + newValue.Length + oldValue.Length))
        tokens.Write(type) : tokens.Write(newValue) : tokens.Write(oldValue)
    End Sub

    ''' <summary>A B_VARCHAR: its length in characters, then UCS-2.</summary>
    Private Shared Function UnicodeB(text As String) As Byte()
        Return New Byte() {CByte(text.Length)}.Concat(Encoding.Unicode.GetBytes(text)).ToArray()
    End Function

    Private Shared Function Done(token As Byte, status As UShort, count As Long) As Byte()
        Dim result As New List(Of Byte) From {token}
        result.AddRange(BitConverter.GetBytes(status)) : result.AddRange(BitConverter.GetBytes(CUShort(&HC1))) : result.AddRange(BitConverter.GetBytes(count))
        Return result.ToArray()
    End Function

    ''' <summary>The statement of an sp_executesql call; its NVARCHAR parameters go into parameters.</summary>
    Private Shared Function ReadRpc(message As Byte(), parameters As Dictionary(Of String, Object)) As String
        Dim reader As New BinaryReader(New MemoryStream(message))
        reader.BaseStream.Position = reader.ReadInt32()
        If reader.ReadUInt16() = &HFFFF Then
            reader.ReadUInt16()
        Else
            reader.BaseStream.Position -= 2
            reader.ReadBytes(reader.ReadUInt16() * 2)
        End If
        reader.ReadUInt16()
        Dim statement As String = Nothing
        Dim index As Integer = 0
        Do While reader.BaseStream.Position < reader.BaseStream.Length
            Dim name As String = Encoding.Unicode.GetString(reader.ReadBytes(reader.ReadByte() * 2))
            reader.ReadByte()
            Dim value As Object = ReadValue(reader)
            If index = 0 Then
                statement = CStr(value)
            ElseIf index > 1 Then
                parameters(name) = value
            End If
            index += 1
        Loop
        Return statement
    End Function

    Private Shared Function ReadValue(reader As BinaryReader) As Object
        Dim type As Byte = reader.ReadByte()
        ' Only NVARCHAR, NCHAR and INTN parameters are read. Any other type throws, and the call
        ' comes back as an error, where SQL Server accepts every parameter type.
        Select Case type
            Case &HE7, &HEF ' NVARCHAR, NCHAR
                Dim maxLength As UShort = reader.ReadUInt16()
                reader.ReadBytes(5)
                If maxLength = &HFFFF Then Return ReadPlp(reader)
                Dim length As UShort = reader.ReadUInt16()
                If length = &HFFFF Then Return Nothing
                Return Encoding.Unicode.GetString(reader.ReadBytes(length))
            Case &H26 ' INTN
                reader.ReadByte()
                Select Case reader.ReadByte()
                    Case 0 : Return Nothing
                    Case 1 : Return CLng(reader.ReadByte())
                    Case 2 : Return CLng(reader.ReadInt16())
                    Case 4 : Return CLng(reader.ReadInt32())
                    Case Else : Return reader.ReadInt64()
                End Select
            Case Else
                Throw New NotSupportedException("parameter type " & type)
        End Select
    End Function

    Private Shared Function ReadPlp(reader As BinaryReader) As String
        If reader.ReadUInt64() = &HFFFFFFFFFFFFFFFFUL Then Return Nothing
        Dim text As New MemoryStream
        Do
            Dim chunk As Integer = reader.ReadInt32()
            If chunk = 0 Then Exit Do
            Dim data As Byte() = reader.ReadBytes(chunk)
            text.Write(data, 0, data.Length)
        Loop
        Return Encoding.Unicode.GetString(text.ToArray())
    End Function

    Private Function Execute(database As String, statement As String, parameters As Dictionary(Of String, Object), rpc As Boolean) As Byte()
        Dim tokens As New MemoryStream
        Dim writer As New BinaryWriter(tokens, Encoding.Unicode)
        Dim doneToken As Byte = If(rpc, CByte(&HFF), CByte(&HFD))
        Try
            Dim backup As Match = Regex.Match(statement, "^\s*BACKUP\s+DATABASE\s+\[((?:[^\]]|\]\])+)\]\s+TO\s+DISK\s*=\s*'((?:[^']|'')*)'", RegexOptions.IgnoreCase)
            If backup.Success Then
                Dim name As String = backup.Groups(1).Value.Replace("]]", "]")
                If Not _databases.Any(Function(d) d.Key = name) Then Throw New InvalidOperationException("Database '" & name & "' does not exist.")
                Dim target As String = backup.Groups(2).Value.Replace("''", "'").Replace("\"c, "/"c)
                ' SQL Server fails when the backup folder does not exist and by default appends to
                ' an existing backup file. This creates the folder and overwrites the file with a
                ' plain copy of the SQLite database, not a backup set RESTORE could read.
                Directory.CreateDirectory(Path.GetDirectoryName(target))
                File.Copy(DatabaseFile(name), target, True)
                writer.Write(Done(doneToken, 0, 0))
            Else
                Using connection As SqliteConnection = Open(database)
                    ' This sysdatabases holds only name and dbid, for the four system databases
                    ' plus one per seed file. SQL Server's view has many more columns, so queries
                    ' on any other column fail here.
                    If statement.IndexOf("master.dbo.sysdatabases", StringComparison.OrdinalIgnoreCase) >= 0 Then
                        Using create As New SqliteCommand("CREATE TEMP TABLE sysdatabases (name NVARCHAR(128), dbid INT)", connection)
                            create.ExecuteNonQuery()
                        End Using
                        For Each entry In _databases
                            Using insert As New SqliteCommand("INSERT INTO sysdatabases VALUES (@name, @dbid)", connection)
                                insert.Parameters.AddWithValue("@name", entry.Key) : insert.Parameters.AddWithValue("@dbid", entry.Value)
                                insert.ExecuteNonQuery()
                            End Using
                        Next
                        statement = Regex.Replace(statement, "master\.dbo\.sysdatabases", "sysdatabases", RegexOptions.IgnoreCase)
                    End If
                    ' The statement runs unchanged as SQLite SQL, so T-SQL that SQLite does not
                    ' accept comes back as an error instead of running as on SQL Server.
                    Using command As New SqliteCommand(statement, connection)
                        If parameters IsNot Nothing Then
                            For Each parameter In parameters
                                command.Parameters.AddWithValue(parameter.Key, parameter.Value)
                            Next
                        End If
                        Using reader As SqliteDataReader = command.ExecuteReader()
                            If reader.FieldCount = 0 Then
                                writer.Write(Done(doneToken, &H10, Math.Max(reader.RecordsAffected, 0)))
                            Else
                                WriteRows(writer, reader, doneToken)
                            End If
                        End Using
                    End Using
                End Using
            End If
        Catch ex As Exception
            tokens.SetLength(0)
            Dim text As String = ex.Message
            Dim server As Byte() = UnicodeB("SRSQL")
            writer.Write(CByte(&HAA)) : writer.Write(CUShort(4 + 1 + 1 + 2 + text.Length * 2 + server.Length + 1 + 4))
            writer.Write(50000) : writer.Write(CByte(1)) : writer.Write(CByte(16))
            writer.Write(CUShort(text.Length)) : writer.Write(Encoding.Unicode.GetBytes(text))
            writer.Write(server) : writer.Write(CByte(0)) : writer.Write(1)
            writer.Write(Done(doneToken, 2, 0))
        End Try
        If rpc Then
            writer.Write(CByte(&H79)) : writer.Write(0)
            writer.Write(Done(&HFE, 0, 0))
        End If
        Return tokens.ToArray()
    End Function

    ''' <summary>The SQL Server type of a column, from the type SQLite was given for it.</summary>
    Private Shared Function ColumnType(declared As String) As Byte
        ' Types are guessed from the declared type name: DECIMAL or BIT columns go out as NVARCHAR
        ' text, and any name containing INT, BIGINT included, goes out as a 4-byte integer, not as
        ' the type SQL Server would report.
        declared = If(declared, "").ToUpperInvariant()
        If declared.Contains("INT") Then Return &H26
        If declared.Contains("DATE") Then Return &H6F
        If declared.Contains("MONEY") Then Return &H6E
        If declared.Contains("FLOAT") OrElse declared.Contains("REAL") Then Return &H6D
        Return &HE7
    End Function

    Private Shared Sub WriteRows(writer As BinaryWriter, reader As SqliteDataReader, doneToken As Byte)
        Dim types(reader.FieldCount - 1) As Byte
        writer.Write(CByte(&H81)) : writer.Write(CUShort(reader.FieldCount))
        For i = 0 To reader.FieldCount - 1
            types(i) = ColumnType(reader.GetDataTypeName(i))
            writer.Write(0) : writer.Write(CUShort(9)) : writer.Write(types(i))
            If types(i) = &HE7 Then
                writer.Write(CUShort(8000)) : writer.Write(New Byte() {9, 4, &HD0, 0, &H34})
            Else
                writer.Write(CByte(If(types(i) = &H26, 4, 8)))
            End If
            writer.Write(UnicodeB(reader.GetName(i)))
        Next
        Dim count As Long = 0
        Do While reader.Read()
            writer.Write(CByte(&HD1))
            For i = 0 To reader.FieldCount - 1
                Dim value As Object = reader.GetValue(i)
                Dim isNull As Boolean = value Is Nothing OrElse TypeOf value Is DBNull
                Select Case types(i)
                    Case &HE7
                        If isNull Then
                            writer.Write(CUShort(&HFFFF))
                        Else
                            Dim text As Byte() = Encoding.Unicode.GetBytes(Convert.ToString(value, Globalization.CultureInfo.InvariantCulture))
                            writer.Write(CUShort(text.Length)) : writer.Write(text)
                        End If
                    Case &H26
                        If isNull Then writer.Write(CByte(0)) Else writer.Write(CByte(4)) : writer.Write(Convert.ToInt32(value))
                    Case &H6F
                        If isNull Then
                            writer.Write(CByte(0))
                        Else
                            Dim moment As DateTime = If(TypeOf value Is DateTime, DirectCast(value, DateTime), DateTime.Parse(value.ToString(), Globalization.CultureInfo.InvariantCulture))
                            Dim since As TimeSpan = moment - New DateTime(1900, 1, 1)
                            writer.Write(CByte(8)) : writer.Write(CInt(Math.Floor(since.TotalDays)))
                            writer.Write(CUInt(Math.Round((moment - moment.Date).TotalMilliseconds * 300 / 1000)))
                        End If
                    Case &H6E
                        If isNull Then
                            writer.Write(CByte(0))
                        Else
                            Dim money As Long = CLng(Convert.ToDecimal(value) * 10000D)
                            writer.Write(CByte(8)) : writer.Write(CInt(money >> 32)) : writer.Write(CUInt(money And &HFFFFFFFFL))
                        End If
                    Case Else
                        If isNull Then writer.Write(CByte(0)) Else writer.Write(CByte(8)) : writer.Write(Convert.ToDouble(value))
                End Select
            Next
            count += 1
        Loop
        writer.Write(Done(doneToken, &H10, count))
    End Sub
End Class
