' A stand-in for Microsoft SQL Server, for trying and testing Quick-SQL here; it is not SQL Server.
' It listens on 127.0.0.1 at the port given first on its command line and speaks the part of TDS 7.4
' that System.Data.SqlClient uses: PRELOGIN (answered without encryption), LOGIN7 (accepted as it
' comes), SQL batches and RPC sp_executesql. Each statement runs on SQLite, on the database file given
' second; the rows go back with their column names, every value as NVARCHAR.
'   dotnet SqlServerStub.dll <port> <database file>
Imports System.Globalization
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading
Imports Microsoft.Data.Sqlite

Module SqlServerStub
    Private Const DONE_MORE As Integer = &H1, DONE_ERROR As Integer = &H2, DONE_COUNT As Integer = &H10, DONE_ATTN As Integer = &H20
    Private Const TOKEN_DONE As Byte = &HFD, TOKEN_DONEPROC As Byte = &HFE, TOKEN_DONEINPROC As Byte = &HFF
    ' Latin1_General_CI_AS: LCID 0x0409, sort id 52.
    Private ReadOnly COLLATION As Byte() = {&H9, &H4, &HD0, &H0, &H34}

    Sub Main(args As String())
        Dim listener As New TcpListener(IPAddress.Loopback, Integer.Parse(args(0)))
        listener.Start()
        Console.WriteLine("SqlServerStub listening on 127.0.0.1," & args(0) & " with " & args(1))
        Do
            Dim client As TcpClient = listener.AcceptTcpClient()
            Dim t As New Thread(Sub() Serve(client, args(1)))
            t.IsBackground = True
            t.Start()
        Loop
    End Sub

    Private Sub Serve(client As TcpClient, db_file As String)
        Try
            Using db As New SqliteConnection("Data Source=" & db_file)
                db.Open()
                Dim st As NetworkStream = client.GetStream()
                Do
                    Dim type As Byte
                    Dim body As Byte() = ReadMessage(st, type)
                    If body Is Nothing Then Exit Do
                    Dim reply As New MemoryStream()
                    Dim w As New BinaryWriter(reply)
                    Select Case type
                        Case &H12 : Prelogin(w)
                        Case &H10 : LoginAck(w)
                        Case &H1
                            Dim headers As Integer = BitConverter.ToInt32(body, 0)
                            Execute(w, db, Encoding.Unicode.GetString(body, headers, body.Length - headers), New Dictionary(Of String, Object), False)
                        Case &H3 : Rpc(w, db, body)
                        Case &H6 : Done(w, TOKEN_DONE, DONE_ATTN, 0, 0)
                        Case Else : Throw New InvalidDataException("TDS packet type " & type & " is not served")
                    End Select
                    SendMessage(st, reply.ToArray())
                Loop
            End Using
        Catch ex As Exception
            Console.WriteLine("connection ended: " & ex.Message)
        End Try
        client.Close()
    End Sub

    ' A message is one or more packets: an 8-byte header (type, status, big-endian length) then data,
    ' the last packet marked by status bit 1.
    Private Function ReadMessage(st As Stream, ByRef type As Byte) As Byte()
        Dim body As New MemoryStream()
        Dim head(7) As Byte
        Do
            If Not ReadFull(st, head) Then Return Nothing
            type = head(0)
            Dim part(head(2) * 256 + head(3) - 9) As Byte
            If Not ReadFull(st, part) Then Return Nothing
            body.Write(part, 0, part.Length)
            If (head(1) And 1) = 1 Then Return body.ToArray()
        Loop
    End Function

    Private Function ReadFull(st As Stream, buf As Byte()) As Boolean
        Dim n As Integer = 0
        While n < buf.Length
            Dim r As Integer = st.Read(buf, n, buf.Length - n)
            If r = 0 Then Return False
            n += r
        End While
        Return True
    End Function

    ' Replies go as tabular-result packets (type 4) of at most 4096 bytes, the smallest packet size a
    ' client may ask for.
    Private Sub SendMessage(st As Stream, data As Byte())
        Dim pos As Integer = 0
        Dim id As Byte = 1
        Do
            Dim n As Integer = Math.Min(4088, data.Length - pos)
            Dim last As Boolean = pos + n = data.Length
            Dim len As Integer = n + 8
            st.Write(New Byte() {4, If(last, 1, 0), CByte(len >> 8), CByte(len And &HFF), 0, 0, id, 0}, 0, 8)
            st.Write(data, pos, n)
            pos += n
            id = CByte((id + 1) And &HFF)
            If last Then Exit Do
        Loop
    End Sub

    Private Sub Prelogin(w As BinaryWriter)
        ' Options VERSION, ENCRYPTION, INSTOPT and MARS (token, big-endian offset and length), then their data.
        Dim table As Byte() = {0, 0, 21, 0, 6, 1, 0, 27, 0, 1, 2, 0, 28, 0, 1, 4, 0, 29, 0, 1, &HFF}
        w.Write(table)
        w.Write(New Byte() {15, 0, 7, &HD0, 0, 0}) ' version 15.0.2000
        w.Write(CByte(2)) ' ENCRYPT_NOT_SUP: the login and everything after it stay in plain TDS
        w.Write(CByte(0)) ' instance name accepted
        w.Write(CByte(0)) ' no MARS
    End Sub

    Private Sub LoginAck(w As BinaryWriter)
        ' The collation that SqlClient sends its string parameters with.
        Token(w, &HE3, Sub(t)
                             t.Write(CByte(7))
                             t.Write(CByte(COLLATION.Length))
                             t.Write(COLLATION)
                             t.Write(CByte(0))
                         End Sub)
        Token(w, &HAD, Sub(t)
                             t.Write(CByte(1))
                             t.Write(New Byte() {&H74, 0, 0, &H4}) ' TDS 7.4
                             BVarChar(t, "SqlServerStub")
                             t.Write(New Byte() {15, 0, 7, &HD0})
                         End Sub)
        Done(w, TOKEN_DONE, 0, 0, 0)
    End Sub

    ' RPC: ALL_HEADERS, the procedure (name or id; sp_executesql is id 10), option flags, then the
    ' parameters: name, status flags, type and value. sp_executesql takes the statement, the
    ' parameter declarations, then the values by name.
    Private Sub Rpc(w As BinaryWriter, db As SqliteConnection, body As Byte())
        Dim pos As Integer = BitConverter.ToInt32(body, 0)
        Dim name_len As Integer = BitConverter.ToUInt16(body, pos)
        pos += 2
        If name_len = &HFFFF Then
            pos += 2
        Else
            pos += name_len * 2
        End If
        pos += 2
        Dim values As New List(Of KeyValuePair(Of String, Object))
        While pos < body.Length
            Dim pname As String = Encoding.Unicode.GetString(body, pos + 1, body(pos) * 2)
            pos += 1 + body(pos) * 2 + 1
            values.Add(New KeyValuePair(Of String, Object)(pname, ReadValue(body, pos)))
        End While
        Dim named As New Dictionary(Of String, Object)
        For Each v In values.Skip(2)
            named(v.Key) = v.Value
        Next
        Execute(w, db, CStr(values(0).Value), named, True)
    End Sub

    ' The string types SqlClient sends: NVARCHAR (short, or PLP chunks for MAX) and NTEXT.
    Private Function ReadValue(body As Byte(), ByRef pos As Integer) As Object
        Dim type As Byte = body(pos)
        Select Case type
            Case &HE7
                Dim max_len As Integer = BitConverter.ToUInt16(body, pos + 1)
                pos += 1 + 2 + 5
                If max_len = &HFFFF Then
                    Dim total As ULong = BitConverter.ToUInt64(body, pos)
                    pos += 8
                    If total = ULong.MaxValue Then Return Nothing
                    Dim sb As New StringBuilder()
                    Do
                        Dim chunk As Integer = BitConverter.ToInt32(body, pos)
                        pos += 4
                        If chunk = 0 Then Return sb.ToString()
                        sb.Append(Encoding.Unicode.GetString(body, pos, chunk))
                        pos += chunk
                    Loop
                End If
                Dim len As Integer = BitConverter.ToUInt16(body, pos)
                pos += 2
                If len = &HFFFF Then Return Nothing
                pos += len
                Return Encoding.Unicode.GetString(body, pos - len, len)
            Case &H63
                pos += 1 + 4 + 5
                Dim len As Integer = BitConverter.ToInt32(body, pos)
                pos += 4
                If len = -1 Then Return Nothing
                pos += len
                Return Encoding.Unicode.GetString(body, pos - len, len)
            Case Else
                Throw New InvalidDataException("parameter type " & type & " is not served")
        End Select
    End Function

    Private Sub Execute(w As BinaryWriter, db As SqliteConnection, sql As String, values As Dictionary(Of String, Object), rpc As Boolean)
        Dim done_token As Byte = If(rpc, TOKEN_DONEINPROC, TOKEN_DONE)
        Try
            Using cmd As SqliteCommand = db.CreateCommand()
                cmd.CommandText = sql
                For Each v In values
                    cmd.Parameters.AddWithValue(v.Key, If(v.Value, DBNull.Value))
                Next
                Using rd As SqliteDataReader = cmd.ExecuteReader()
                    Do
                        If rd.FieldCount > 0 Then
                            Columns(w, rd)
                            Dim rows As Long = 0
                            While rd.Read()
                                Row(w, rd)
                                rows += 1
                            End While
                            Done(w, done_token, DONE_MORE Or DONE_COUNT, &HC1, rows)
                        End If
                    Loop While rd.NextResult()
                    If rd.RecordsAffected >= 0 Then Done(w, done_token, DONE_MORE Or DONE_COUNT, 0, rd.RecordsAffected)
                End Using
            End Using
            Finish(w, rpc, 0)
        Catch ex As SqliteException
            Token(w, &HAA, Sub(t)
                                 t.Write(50000)
                                 t.Write(CByte(1))
                                 t.Write(CByte(16))
                                 t.Write(CUShort(ex.Message.Length))
                                 t.Write(Encoding.Unicode.GetBytes(ex.Message))
                                 BVarChar(t, "SqlServerStub")
                                 BVarChar(t, "")
                                 t.Write(1)
                             End Sub)
            Finish(w, rpc, DONE_ERROR)
        End Try
    End Sub

    Private Sub Finish(w As BinaryWriter, rpc As Boolean, status As Integer)
        If rpc Then
            w.Write(CByte(&H79))
            w.Write(0)
            Done(w, TOKEN_DONEPROC, status, 0, 0)
        Else
            Done(w, TOKEN_DONE, status, 0, 0)
        End If
    End Sub

    ' Every column is NVARCHAR(4000), nullable.
    Private Sub Columns(w As BinaryWriter, rd As SqliteDataReader)
        w.Write(CByte(&H81))
        w.Write(CUShort(rd.FieldCount))
        For i As Integer = 0 To rd.FieldCount - 1
            w.Write(0)
            w.Write(CUShort(1))
            w.Write(CByte(&HE7))
            w.Write(CUShort(8000))
            w.Write(COLLATION)
            BVarChar(w, rd.GetName(i))
        Next
    End Sub

    Private Sub Row(w As BinaryWriter, rd As SqliteDataReader)
        w.Write(CByte(&HD1))
        For i As Integer = 0 To rd.FieldCount - 1
            If rd.IsDBNull(i) Then
                w.Write(CUShort(&HFFFF))
            Else
                Dim s As String = Convert.ToString(rd.GetValue(i), CultureInfo.InvariantCulture)
                If s.Length > 4000 Then s = s.Substring(0, 4000)
                w.Write(CUShort(s.Length * 2))
                w.Write(Encoding.Unicode.GetBytes(s))
            End If
        Next
    End Sub

    Private Sub Done(w As BinaryWriter, token As Byte, status As Integer, cur_cmd As Integer, count As Long)
        w.Write(token)
        w.Write(CUShort(status))
        w.Write(CUShort(cur_cmd))
        w.Write(count)
    End Sub

    ' A token with a 2-byte length before its content.
    Private Sub Token(w As BinaryWriter, type As Byte, content As Action(Of BinaryWriter))
        Dim ms As New MemoryStream()
        content(New BinaryWriter(ms))
        w.Write(type)
        w.Write(CUShort(ms.Length))
        w.Write(ms.ToArray())
    End Sub

    Private Sub BVarChar(w As BinaryWriter, s As String)
        w.Write(CByte(s.Length))
        w.Write(Encoding.Unicode.GetBytes(s))
    End Sub
End Module
