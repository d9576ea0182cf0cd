' STAND-IN: a small replacement for SQL Server, which can't be had here. It listens on
' 127.0.0.1:1433 and speaks enough TDS 7.4 for SqlClient: PRELOGIN (answering that it has no
' encryption), LOGIN7 for its one SQL login, and SQL batches. Each batch runs on a SQLite database
' (Mono.Data.Sqlite) built at start from northwind.sql beside the program; rows come back with
' their column types (int, nvarchar, money), and a failing statement gives an error token.
'   mono SqlServerStandIn.exe [port]
Imports System.Collections.Generic
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading
Imports Mono.Data.Sqlite

Public Class TdsServer

    Public Const Login As String = "northwind"
    Public Const Password As String = "northwind"
    Public Const DatabaseName As String = "Northwind"

    ' Latin1_General_CI_AS: LCID 1033, its flags and sort id.
    Private Shared ReadOnly Collation() As Byte = {&H9, &H4, &HD0, &H0, &H34}
    Private Shared db As SqliteConnection

    Public Shared Sub Main(ByVal args() As String)
        Dim port As Integer = If(args.Length > 0, CInt(args(0)), 1433)
        ' The database lives only in memory, so every change is lost when this program stops,
        ' unlike SQL Server's stored databases.
        db = New SqliteConnection("Data Source=:memory:")
        db.Open()
        ' Unlike SQL Server, every batch runs as SQLite SQL, so T-SQL-only syntax such as TOP, USE
        ' or GETDATE() fails with an error token.
        Using cmd As New SqliteCommand(File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "northwind.sql")), db)
            cmd.ExecuteNonQuery()
        End Using
        Dim listener As New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Console.WriteLine("SQL Server stand-in listening on 127.0.0.1:" & port)
        Do
            Dim client As TcpClient = listener.AcceptTcpClient()
            Dim session As New Thread(Sub() Serve(client))
            session.IsBackground = True
            session.Start()
        Loop
    End Sub

    Private Shared Sub Serve(ByVal client As TcpClient)
        Try
            Using stream As NetworkStream = client.GetStream()
                Dim packetSize As Integer = 4096
                Do
                    Dim type As Byte
                    Dim message() As Byte = ReadMessage(stream, type)
                    If message Is Nothing Then Exit Do
                    Dim reply As New MemoryStream
                    Dim loggedIn As Boolean = True
                    Select Case type
                        Case &H12 ' PRELOGIN
                            PreLoginReply(reply)
                        Case &H10 ' LOGIN7
                            loggedIn = LoginReply(message, reply, packetSize)
                        Case &H1 ' SQL batch
                            BatchReply(message, reply)
                        Case &H6 ' attention
                            ' Attention is answered with DONE_ATTN at once, and since each batch
                            ' runs to completion before the next message is read, nothing is ever
                            ' cancelled here, unlike SQL Server.
                            Done(reply, &H20, 0, 0)
                        Case Else
                            ErrorToken(reply, 50000, "Unsupported request type " & type)
                            Done(reply, &H2, 0, 0)
                    End Select
                    SendMessage(stream, reply.ToArray(), packetSize)
                    ' A refused login ends the connection after its error.
                    If Not loggedIn Then Exit Do
                Loop
            End Using
        Catch ex As IOException
            ' The client went away.
        Finally
            client.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Reads the packets of one message up to the one marked end-of-message.
    ''' </summary>
    Private Shared Function ReadMessage(ByVal stream As Stream, ByRef type As Byte) As Byte()
        Dim message As New MemoryStream
        Do
            Dim header(7) As Byte
            If Not ReadFully(stream, header, 8) Then Return Nothing
            type = header(0)
            Dim length As Integer = header(2) * 256 + header(3)
            Dim body(length - 9) As Byte
            If Not ReadFully(stream, body, length - 8) Then Return Nothing
            message.Write(body, 0, body.Length)
            If (header(1) And 1) = 1 Then Return message.ToArray()
        Loop
    End Function

    Private Shared Function ReadFully(ByVal stream As Stream, ByVal buffer() As Byte, ByVal count As Integer) As Boolean
        Dim got As Integer = 0
        While got < count
            Dim n As Integer = stream.Read(buffer, got, count - got)
            If n = 0 Then Return False
            got += n
        End While
        Return True
    End Function

    ''' <summary>
    ''' Sends a reply as tabular-result packets of at most the negotiated size.
    ''' </summary>
    Private Shared Sub SendMessage(ByVal stream As Stream, ByVal data() As Byte, ByVal packetSize As Integer)
        Dim offset As Integer = 0
        Dim id As Byte = 1
        Do
            Dim count As Integer = Math.Min(packetSize - 8, data.Length - offset)
            Dim last As Boolean = offset + count >= data.Length
            Dim packet(count + 7) As Byte
            packet(0) = 4
            packet(1) = If(last, CByte(1), CByte(0))
            packet(2) = CByte((count + 8) >> 8)
            packet(3) = CByte((count + 8) And 255)
            packet(6) = id
            Array.Copy(data, offset, packet, 8, count)
            stream.Write(packet, 0, packet.Length)
            offset += count
            id = CByte((id + 1) Mod 256)
            If last Then Exit Do
        Loop
    End Sub

    Private Shared Sub PreLoginReply(ByVal w As MemoryStream)
        ' Options: version, encryption (2: not supported), instance, thread id, MARS; then their data.
        Dim options()() As Byte = {New Byte() {0, 0, 0, 0, 0, 0}, New Byte() {2}, New Byte() {0}, New Byte() {}, New Byte() {0}}
        Dim offset As Integer = options.Length * 5 + 1
        For i As Integer = 0 To options.Length - 1
            w.WriteByte(CByte(i))
            w.WriteByte(CByte(offset >> 8)) : w.WriteByte(CByte(offset And 255))
            w.WriteByte(0) : w.WriteByte(CByte(options(i).Length))
            offset += options(i).Length
        Next
        w.WriteByte(&HFF)
        For Each o As Byte() In options
            w.Write(o, 0, o.Length)
        Next
    End Sub

    Private Shared Function LoginReply(ByVal packet() As Byte, ByVal w As MemoryStream, ByRef packetSize As Integer) As Boolean
        Dim user As String = LoginText(packet, 40, False)
        Dim pass As String = LoginText(packet, 44, True)
        Dim database As String = LoginText(packet, 68, False)
        If user <> Login OrElse pass <> Password Then
            ErrorToken(w, 18456, "Login failed for user '" & user & "'.", 14)
            Done(w, &H2, 0, 0)
            Return False
        End If
        If database <> "" AndAlso Not String.Equals(database, DatabaseName, StringComparison.OrdinalIgnoreCase) Then
            ErrorToken(w, 4060, "Cannot open database """ & database & """ requested by the login.", 11)
            Done(w, &H2, 0, 0)
            Return False
        End If
        packetSize = Math.Max(512, Math.Min(32767, BitConverter.ToInt32(packet, 8)))

        EnvChange(w, 1, BVarChar(DatabaseName), BVarChar("master"))
        Dim collationValue(Collation.Length) As Byte
        collationValue(0) = CByte(Collation.Length)
        Collation.CopyTo(collationValue, 1)
        EnvChange(w, 7, collationValue, New Byte() {0})
        EnvChange(w, 4, BVarChar(packetSize.ToString()), BVarChar("4096"))

        Dim ack As New MemoryStream
        ack.WriteByte(1)                                 ' T-SQL interface
        ack.Write(New Byte() {&H74, 0, 0, 4}, 0, 4)      ' TDS 7.4
        Dim name() As Byte = BVarChar("SQL Server stand-in")
        ack.Write(name, 0, name.Length)
        ack.Write(New Byte() {11, 0, 0, 0}, 0, 4)
        w.WriteByte(&HAD)
        WriteUInt16(w, CInt(ack.Length))
        ack.WriteTo(w)
        Done(w, 0, 0, 0)
        Return True
    End Function

    ''' <summary>
    ''' A LOGIN7 text field from its offset and length (in characters) at position at.
    ''' </summary>
    Private Shared Function LoginText(ByVal packet() As Byte, ByVal at As Integer, ByVal isPassword As Boolean) As String
        Dim offset As Integer = BitConverter.ToUInt16(packet, at)
        Dim chars As Integer = BitConverter.ToUInt16(packet, at + 2)
        Dim bytes(chars * 2 - 1) As Byte
        Array.Copy(packet, offset, bytes, 0, bytes.Length)
        If isPassword Then
            For i As Integer = 0 To bytes.Length - 1
                Dim b As Integer = bytes(i) Xor &HA5
                bytes(i) = CByte(((b And &HF) << 4) Or (b >> 4))
            Next
        End If
        Return Encoding.Unicode.GetString(bytes)
    End Function

    Private Shared Sub BatchReply(ByVal batch() As Byte, ByVal w As MemoryStream)
        ' The batch starts with its headers, their total length first.
        Dim headers As Integer = BitConverter.ToInt32(batch, 0)
        Dim sql As String = Encoding.Unicode.GetString(batch, headers, batch.Length - headers)
        Dim result As New MemoryStream
        Try
            SyncLock db
                Using cmd As New SqliteCommand(sql, db), reader As SqliteDataReader = cmd.ExecuteReader()
                    Do
                        If reader.FieldCount > 0 Then
                            Dim rows As Long = WriteResult(reader, result)
                            Done(result, &H11, &HC1, rows)
                        End If
                    Loop While reader.NextResult()
                    Done(result, &H10, &HC3, Math.Max(0, reader.RecordsAffected))
                End Using
            End SyncLock
            result.WriteTo(w)
        Catch ex As SqliteException
            ErrorToken(w, 50000, ex.Message)
            Done(w, &H2, 0, 0)
        End Try
    End Sub

    Private Enum ColumnType
        Int
        NVarChar
        Money
    End Enum

    ''' <summary>
    ''' Writes the column metadata and rows of one result; returns the row count.
    ''' </summary>
    Private Shared Function WriteResult(ByVal reader As SqliteDataReader, ByVal w As MemoryStream) As Long
        Dim types(reader.FieldCount - 1) As ColumnType
        w.WriteByte(&H81)
        WriteUInt16(w, reader.FieldCount)
        For i As Integer = 0 To reader.FieldCount - 1
            Dim declared As String = reader.GetDataTypeName(i).ToLowerInvariant()
            w.Write(New Byte() {0, 0, 0, 0, 1, 0}, 0, 6)   ' user type, flags: nullable
            If declared.StartsWith("int") Then
                types(i) = ColumnType.Int
                w.WriteByte(&H26) : w.WriteByte(4)
            ElseIf declared = "money" Then
                types(i) = ColumnType.Money
                w.WriteByte(&H6E) : w.WriteByte(8)
            Else
                types(i) = ColumnType.NVarChar
                w.WriteByte(&HE7) : WriteUInt16(w, 8000)
                w.Write(Collation, 0, Collation.Length)
            End If
            Dim name() As Byte = BVarChar(reader.GetName(i))
            w.Write(name, 0, name.Length)
        Next
        Dim rows As Long = 0
        While reader.Read()
            w.WriteByte(&HD1)
            For i As Integer = 0 To reader.FieldCount - 1
                Dim value As Object = reader.GetValue(i)
                If IsDBNull(value) Then
                    If types(i) = ColumnType.NVarChar Then WriteUInt16(w, &HFFFF) Else w.WriteByte(0)
                    Continue For
                End If
                Select Case types(i)
                    Case ColumnType.Int
                        w.WriteByte(4)
                        w.Write(BitConverter.GetBytes(Convert.ToInt32(value)), 0, 4)
                    Case ColumnType.Money
                        Dim units As Long = CLng(Math.Round(Convert.ToDecimal(value) * 10000D))
                        w.WriteByte(8)
                        w.Write(BitConverter.GetBytes(CInt(units >> 32)), 0, 4)
                        w.Write(BitConverter.GetBytes(CUInt(units And &HFFFFFFFFL)), 0, 4)
                    Case Else
                        Dim text() As Byte = Encoding.Unicode.GetBytes(Convert.ToString(value))
                        WriteUInt16(w, text.Length)
                        w.Write(text, 0, text.Length)
                End Select
            Next
            rows += 1
        End While
        Return rows
    End Function

    Private Shared Sub Done(ByVal w As MemoryStream, ByVal status As Integer, ByVal command As Integer, ByVal rows As Long)
        w.WriteByte(&HFD)
        WriteUInt16(w, status)
        WriteUInt16(w, command)
        w.Write(BitConverter.GetBytes(rows), 0, 8)
    End Sub

    Private Shared Sub ErrorToken(ByVal w As MemoryStream, ByVal number As Integer, ByVal text As String, Optional ByVal severity As Byte = 16)
        Dim body As New MemoryStream
        body.Write(BitConverter.GetBytes(number), 0, 4)
        body.WriteByte(1)
        body.WriteByte(severity)
        WriteUInt16(body, text.Length)
        Dim msg() As Byte = Encoding.Unicode.GetBytes(text)
        body.Write(msg, 0, msg.Length)
        Dim server() As Byte = BVarChar("localhost")
        body.Write(server, 0, server.Length)
        body.WriteByte(0)                                 ' no procedure
        body.Write(BitConverter.GetBytes(1), 0, 4)        ' line
        w.WriteByte(&HAA)
        WriteUInt16(w, CInt(body.Length))
        body.WriteTo(w)
    End Sub

    Private Shared Sub EnvChange(ByVal w As MemoryStream, ByVal type As Byte, ByVal newValue() As Byte, ByVal oldValue() As Byte)
        w.WriteByte(&HE3)
        WriteUInt16(w, 1 + newValue.Length + oldValue.Length)
        w.WriteByte(type)
        w.Write(newValue, 0, newValue.Length)
        w.Write(oldValue, 0, oldValue.Length)
    End Sub

    ''' <summary>A string as its length in characters (one byte), then UCS-2.</summary>
    Private Shared Function BVarChar(ByVal s As String) As Byte()
        Dim text() As Byte = Encoding.Unicode.GetBytes(s)
        Dim result(text.Length) As Byte
        result(0) = CByte(s.Length)
        text.CopyTo(result, 1)
        Return result
    End Function

    Private Shared Sub WriteUInt16(ByVal w As Stream, ByVal value As Integer)
        w.WriteByte(CByte(value And 255))
        w.WriteByte(CByte((value >> 8) And 255))
    End Sub

End Class
