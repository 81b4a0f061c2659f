' Stand-in for SQL Server, which can't be had on these machines. It speaks as much of the TDS
' protocol as System.Data.SqlClient uses with the plug-in: PRELOGIN (no encryption), LOGIN7 (any
' user and password) and RPC calls of stored procedures. A call of dbo.sp_x with @a, @b runs
' SELECT * FROM dbo.sp_x(a => $1, b => $2) on PostgreSQL and sends back its rows or its error.
' Usage: SqlServer PORT NPGSQL-CONNECTION-STRING (it listens on 127.0.0.1:PORT).
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports Npgsql

''' <summary>
''' Listens on a loopback port and serves each client on its own task, turning every
''' stored-procedure call into a PostgreSQL function call and sending the rows back in TDS form. It
''' does less than SQL Server: any login is accepted, the connection is never encrypted, and every
''' PostgreSQL error reaches the client as the one error number written below, where SQL Server
''' would give each error its own number.
''' </summary>
Module SqlServer
    Private Postgres As String
    Private Ansi As Encoding
    ' SQL_Latin1_General_CP1_CI_AS: the client encodes VARCHAR parameters with code page 1252.
    Private ReadOnly Collation As Byte() = {9, 4, &HD0, 0, &H34}

    Sub Main(args As String())
        Postgres = args(1)
        Encoding.RegisterProvider(CodePagesEncodingProvider.Instance)
        Ansi = Encoding.GetEncoding(1252)
        Dim listener As New TcpListener(IPAddress.Loopback, CInt(args(0)))
        listener.Start()
        Do
            Dim client = listener.AcceptTcpClient()
            Task.Run(Sub() Serve(client))
        Loop
    End Sub

    Private Sub Serve(client As TcpClient)
        Using client
            Dim s = client.GetStream()
            Try
                Do
                    Dim type As Byte
                    Dim message = Receive(s, type)
                    ' Other message types, such as SQL batches, get no reply here, so a client
                    ' that sends one waits; SQL Server answers them.
                    Select Case type
                        Case &H12 ' PRELOGIN: version 15.0, encryption not supported
                            Send(s, {0, 0, 11, 0, 6, 1, 0, 17, 0, 1, &HFF, 15, 0, 0, 0, 0, 0, 2})
                        Case &H10 ' LOGIN7
                            Send(s, Login())
                        Case 3 ' RPC
                            Send(s, Rpc(message))
                    End Select
                Loop
            Catch ex As IOException
            End Try
        End Using
    End Sub

    ' Reads the packets of one message; their header holds type, status (1 = last) and length.
    Private Function Receive(s As Stream, ByRef type As Byte) As Byte()
        Dim message As New MemoryStream
        Dim header(7) As Byte
        Do
            s.ReadExactly(header)
            type = header(0)
            Dim data(header(2) * 256 + header(3) - 9) As Byte
            s.ReadExactly(data)
            message.Write(data)
        Loop Until (header(1) And 1) = 1
        Return message.ToArray()
    End Function

    Private Sub Send(s As Stream, message As Byte())
        Dim offset = 0
        Do
            Dim size = Math.Min(4088, message.Length - offset)
            Dim last As Byte = If(offset + size = message.Length, 1, 0)
            s.Write({4, last, CByte((size + 8) >> 8), CByte((size + 8) And 255), 0, 0, 1, 0})
            s.Write(message, offset, size)
            offset += size
        Loop Until offset = message.Length
    End Sub

    Private Function Login() As Byte()
        Dim m As New MemoryStream, w As New BinaryWriter(m)
        w.Write(CByte(&HE3)) ' ENVCHANGE: SQL collation
        w.Write(CUShort(8))
        w.Write(New Byte() {7, 5})
        w.Write(Collation)
        w.Write(CByte(0))
        w.Write(CByte(&HAD)) ' LOGINACK: SQL interface, TDS 7.4
        w.Write(CUShort(26))
        w.Write(New Byte() {1, &H74, 0, 0, 4})
        WriteName(w, "stand-in")
        w.Write(New Byte() {15, 0, 0, 0})
        WriteDone(w, &HFD, 0, 0)
        Return m.ToArray()
    End Function

    Private Function Rpc(message As Byte()) As Byte()
        Dim r As New BinaryReader(New MemoryStream(message))
        r.ReadBytes(r.ReadInt32() - 4) ' ALL_HEADERS
        Dim procedure = Encoding.Unicode.GetString(r.ReadBytes(r.ReadUInt16() * 2))
        r.ReadUInt16() ' option flags
        Dim names As New List(Of String)
        Dim values As New List(Of Object)
        While r.BaseStream.Position < message.Length
            names.Add(Encoding.Unicode.GetString(r.ReadBytes(r.ReadByte() * 2)).TrimStart("@"c) & " => $" & (names.Count + 1))
            r.ReadByte() ' status flags
            Dim type = r.ReadByte()
            ' Only integer and string parameters are understood; any other type, such as a bit or
            ' a date, is read as if it were a string, where SQL Server accepts it.
            If type = &H26 Then ' INTN
                r.ReadByte()
                Select Case r.ReadByte()
                    Case 0 : values.Add(DBNull.Value)
                    Case 4 : values.Add(r.ReadInt32())
                    Case 8 : values.Add(r.ReadInt64())
                End Select
            Else ' NVARCHAR (&HE7) or VARCHAR (&HA7) up to 8000 bytes
                r.ReadBytes(7)
                Dim length = r.ReadUInt16()
                If length = &HFFFF Then
                    values.Add(DBNull.Value)
                Else
                    values.Add(If(type = &HE7, Encoding.Unicode, Ansi).GetString(r.ReadBytes(length)))
                End If
            End If
        End While

        Dim m As New MemoryStream, w As New BinaryWriter(m)
        Try
            Using con As New NpgsqlConnection(Postgres)
                con.Open()
                Using cmd As New NpgsqlCommand("SELECT * FROM " & procedure & "(" & String.Join(", ", names) & ")", con)
                    For Each value In values
                        cmd.Parameters.Add(New NpgsqlParameter With {.Value = value})
                    Next
                    Using reader = cmd.ExecuteReader()
                        WriteRows(w, reader)
                    End Using
                End Using
            End Using
        Catch ex As PostgresException
            m.SetLength(0)
            Dim text = Encoding.Unicode.GetBytes(ex.MessageText)
            w.Write(CByte(&HAA)) ' ERROR: number 50000, state 1, class 16
            w.Write(CUShort(4 + 1 + 1 + 2 + text.Length + 1 + 1 + 4))
            w.Write(50000)
            w.Write(New Byte() {1, 16})
            w.Write(CUShort(text.Length / 2))
            w.Write(text)
            w.Write(New Byte() {0, 0})
            w.Write(0)
            WriteDone(w, &HFE, 2, 0)
        End Try
        Return m.ToArray()
    End Function

    ' COLMETADATA, one ROW a row, DONEPROC. Integers go as INTN, bytes as VARBINARY(MAX) and
    ' everything else as NVARCHAR(MAX) text; the MAX types carry their values in PLP chunks.
    Private Sub WriteRows(w As BinaryWriter, reader As NpgsqlDataReader)
        w.Write(CByte(&H81))
        w.Write(CUShort(reader.FieldCount))
        For i = 0 To reader.FieldCount - 1
            w.Write(0)
            w.Write(CUShort(1)) ' nullable
            Select Case reader.GetFieldType(i)
                Case GetType(Integer), GetType(Short) : w.Write(New Byte() {&H26, 4})
                Case GetType(Long) : w.Write(New Byte() {&H26, 8})
                Case GetType(Byte()) : w.Write(New Byte() {&HA5, &HFF, &HFF})
                Case Else
                    w.Write(New Byte() {&HE7, &HFF, &HFF})
                    w.Write(Collation)
            End Select
            WriteName(w, reader.GetName(i))
        Next
        Dim count = 0
        While reader.Read()
            count += 1
            w.Write(CByte(&HD1))
            For i = 0 To reader.FieldCount - 1
                Dim value = reader.GetValue(i)
                Select Case reader.GetFieldType(i)
                    Case GetType(Integer), GetType(Short), GetType(Long)
                        If IsDBNull(value) Then
                            w.Write(CByte(0))
                        ElseIf TypeOf value Is Long Then
                            w.Write(CByte(8))
                            w.Write(CLng(value))
                        Else
                            w.Write(CByte(4))
                            w.Write(CInt(value))
                        End If
                    Case Else
                        If IsDBNull(value) Then
                            w.Write(ULong.MaxValue)
                        Else
                            Dim data = If(TypeOf value Is Byte(), value, Encoding.Unicode.GetBytes(value.ToString()))
                            w.Write(CULng(data.Length))
                            If data.Length > 0 Then
                                w.Write(data.Length)
                                w.Write(data)
                            End If
                            w.Write(0)
                        End If
                End Select
            Next
        End While
        WriteDone(w, &HFE, &H10, count)
    End Sub

    Private Sub WriteName(w As BinaryWriter, name As String)
        w.Write(CByte(name.Length))
        w.Write(Encoding.Unicode.GetBytes(name))
    End Sub

    Private Sub WriteDone(w As BinaryWriter, token As Byte, status As UShort, count As Long)
        w.Write(token)
        w.Write(status)
        w.Write(CUShort(0))
        w.Write(count)
    End Sub
End Module
