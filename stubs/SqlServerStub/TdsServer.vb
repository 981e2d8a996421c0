' A stand-in for SQL Server, which can't be had on these machines; it is not SQL Server.
' It speaks the part of TDS 7.4 that System.Data.SqlClient uses for AlbumTableAdapter's calls
' (PRELOGIN without encryption, LOGIN7, SQL batches, sp_executesql RPCs) on a loopback port,
' and runs their SQL on one in-memory SQLite database, which does the real work.
Public Class TdsServer
    Private Const PacketSize As Integer = 4096
    Private Const NVarChar As Byte = &HE7, DateTimeN As Byte = &H6F, BitN As Byte = &H68, IntN As Byte = &H26
    Private Const DoneCount As UShort = &H10, DoneError As UShort = &H2
    ' SQL_Latin1_General_CP1_CI_AS: LCID 1033, case-insensitive, sort id 52 (code page 1252).
    Private Shared ReadOnly Collation As Byte() = {&H9, &H4, &HD0, &H0, &H34}

    Private ReadOnly _listener As TcpListener
    Private ReadOnly _database As SqliteConnection
    Private ReadOnly _ansi As Encoding

    Public Sub New(port As Integer, schemaFile As String)
        Encoding.RegisterProvider(CodePagesEncodingProvider.Instance)
        _ansi = Encoding.GetEncoding(1252)
        _database = New SqliteConnection("Data Source=:memory:")
        _database.Open()
        _database.CreateFunction("GETDATE", Function() Date.Now)
        Using command As SqliteCommand = _database.CreateCommand()
            command.CommandText = File.ReadAllText(schemaFile)
            command.ExecuteNonQuery()
        End Using
        _listener = New TcpListener(IPAddress.Loopback, port)
    End Sub

    '''<summary>Listens and serves each connection on a thread of its own, in the background.</summary>
    Public Sub Start()
        _listener.Start()
        Dim acceptor As New Thread(
            Sub()
                Do
                    Dim client As TcpClient = _listener.AcceptTcpClient()
                    Dim session As New Thread(Sub() Serve(client)) With {.IsBackground = True}
                    session.Start()
                Loop
            End Sub) With {.IsBackground = True}
        acceptor.Start()
    End Sub

    Private Sub Serve(client As TcpClient)
        Using client
            Dim stream As NetworkStream = client.GetStream()
            Try
                Do
                    Dim type As Byte
                    Dim message As Byte() = Receive(stream, type)
                    Dim reply As New BinaryWriter(New MemoryStream())
                    Select Case type
                        Case &H12 ' PRELOGIN: VERSION 16.0, ENCRYPTION not supported
                            reply.Write(New Byte() {0, 0, 11, 0, 6, 1, 0, 17, 0, 1, &HFF, 16, 0, 0, 0, 0, 0, 2})
                        Case &H10 ' LOGIN7: its contents are not checked
                            WriteToken(reply, &HE3, Sub(w)
                                                        w.Write(CByte(4))
                                                        WriteBVarChar(w, PacketSize.ToString())
                                                        WriteBVarChar(w, PacketSize.ToString())
                                                    End Sub)
                            WriteToken(reply, &HE3, Sub(w)
                                                        w.Write(New Byte() {7, 5})
                                                        w.Write(Collation)
                                                        w.Write(CByte(0))
                                                    End Sub)
                            WriteToken(reply, &HAD, Sub(w)
                                                        w.Write(New Byte() {1, &H74, 0, 0, 4})
                                                        WriteBVarChar(w, "SqlServerStub")
                                                        w.Write(New Byte() {16, 0, 0, 0})
                                                    End Sub)
                            WriteDone(reply, &HFD, 0, 0)
                        Case &H1 ' SQL batch: ALL_HEADERS, then the text
                            Dim headers As Integer = BitConverter.ToInt32(message, 0)
                            Execute(Encoding.Unicode.GetString(message, headers, message.Length - headers), New List(Of Object()), reply, &HFD)
                        Case &H3 ' RPC: sp_executesql with @stmt, @params, then the named values
                            Dim r As New BinaryReader(New MemoryStream(message))
                            r.BaseStream.Position = r.ReadInt32()
                            ' The procedure id read here is skipped, so every RPC runs as
                            ' sp_executesql with its first value as the statement; SQL Server runs
                            ' whichever procedure the id names, and also accepts one by name,
                            ' which throws here.
                            If r.ReadUInt16() = &HFFFF Then r.ReadUInt16() Else Throw New NotSupportedException("RPC by name")
                            r.ReadUInt16()
                            Dim values As New List(Of Object())
                            Do While r.BaseStream.Position < r.BaseStream.Length
                                Dim name As String = Encoding.Unicode.GetString(r.ReadBytes(r.ReadByte() * 2))
                                r.ReadByte()
                                values.Add(New Object() {name, ReadValue(r)})
                            Loop
                            Execute(CStr(values(0)(1)), values.Skip(2).ToList(), reply, &HFE)
                        Case Else
                            Throw New NotSupportedException("TDS packet type " & type)
                    End Select
                    Send(stream, CType(reply.BaseStream, MemoryStream).ToArray())
                Loop
            Catch ex As IOException
            End Try
        End Using
    End Sub

    Private Shared Function Receive(stream As Stream, ByRef type As Byte) As Byte()
        Dim message As New MemoryStream()
        Dim header(7) As Byte
        Do
            stream.ReadExactly(header)
            type = header(0)
            Dim payload((header(2) * 256 + header(3)) - 9) As Byte
            stream.ReadExactly(payload)
            message.Write(payload)
        Loop Until (header(1) And 1) = 1
        Return message.ToArray()
    End Function

    Private Shared Sub Send(stream As Stream, data As Byte())
        Dim offset As Integer = 0
        Dim packetId As Integer = 1
        Do
            Dim size As Integer = Math.Min(PacketSize - 8, data.Length - offset)
            Dim last As Boolean = offset + size = data.Length
            stream.Write(New Byte() {4, If(last, 1, 0), (size + 8) >> 8, (size + 8) And 255, 0, 0, packetId And 255, 0})
            stream.Write(data, offset, size)
            offset += size
            packetId += 1
        Loop Until offset = data.Length
    End Sub

    Private Function ReadValue(r As BinaryReader) As Object
        Dim type As Byte = r.ReadByte()
        Select Case type
            ' Only nvarchar, char, varchar, date and bit parameters are read; any other type
            ' throws NotSupportedException, where SQL Server would accept it.
            Case NVarChar, &HAF, &HA7 ' nvarchar, char, varchar
                Dim maxLength As UShort = r.ReadUInt16()
                r.ReadBytes(5)
                Dim bytes As Byte()
                If maxLength = &HFFFF Then ' (max): chunks
                    If r.ReadUInt64() = UInt64.MaxValue Then Return DBNull.Value
                    Dim chunks As New MemoryStream()
                    Dim chunk As Integer = r.ReadInt32()
                    Do While chunk > 0
                        chunks.Write(r.ReadBytes(chunk))
                        chunk = r.ReadInt32()
                    Loop
                    bytes = chunks.ToArray()
                Else
                    Dim length As UShort = r.ReadUInt16()
                    If length = &HFFFF Then Return DBNull.Value
                    bytes = r.ReadBytes(length)
                End If
                Return If(type = NVarChar, Encoding.Unicode, _ansi).GetString(bytes)
            Case &H28 ' date: days since 0001-01-01
                If r.ReadByte() = 0 Then Return DBNull.Value
                Return DateOnly.FromDayNumber(r.ReadUInt16() + (CInt(r.ReadByte()) << 16))
            Case BitN
                r.ReadByte()
                If r.ReadByte() = 0 Then Return DBNull.Value
                Return r.ReadByte() <> 0
            Case Else
                Throw New NotSupportedException("parameter type " & type)
        End Select
    End Function

    Private Sub Execute(sql As String, values As List(Of Object()), reply As BinaryWriter, doneToken As Byte)
        SyncLock _database
            Try
                Using command As SqliteCommand = _database.CreateCommand()
                    ' SQLite parses and runs the text, so T-SQL that SQLite does not understand
                    ' fails here even though SQL Server would run it.
                    command.CommandText = sql
                    For Each value As Object() In values
                        command.Parameters.AddWithValue(CStr(value(0)), value(1))
                    Next
                    Using reader As SqliteDataReader = command.ExecuteReader()
                        Dim count As Integer = If(reader.FieldCount > 0, WriteRows(reader, reply), reader.RecordsAffected)
                        WriteDone(reply, doneToken, DoneCount, count)
                    End Using
                End Using
            Catch ex As SqliteException
                WriteToken(reply, &HAA, Sub(w)
                                            ' The error number sent is SQLite's error code, not
                                            ' SQL Server's, so a duplicate aid reaches
                                            ' SqlException with a different Number than SQL Server
                                            ' would give.
                                            w.Write(ex.SqliteErrorCode)
                                            w.Write(New Byte() {1, 16})
                                            w.Write(CUShort(ex.Message.Length))
                                            w.Write(Encoding.Unicode.GetBytes(ex.Message))
                                            WriteBVarChar(w, "SqlServerStub")
                                            WriteBVarChar(w, "")
                                            w.Write(1)
                                        End Sub)
                WriteDone(reply, doneToken, DoneError, 0)
            End Try
        End SyncLock
    End Sub

    ' COLMETADATA, each column typed from its declared type, then a ROW token a row; gives the row count.
    Private Shared Function WriteRows(reader As SqliteDataReader, w As BinaryWriter) As Integer
        Dim types(reader.FieldCount - 1) As Byte
        w.Write(CByte(&H81))
        w.Write(CUShort(reader.FieldCount))
        For i As Integer = 0 To reader.FieldCount - 1
            Dim declared As String = reader.GetDataTypeName(i).ToUpperInvariant()
            ' Column types come only from SQLite's declared type name: any CHAR type goes out as
            ' nvarchar(8000), any type starting with DATE as datetime, BIT as bit, and all others
            ' as a four-byte int, whereas SQL Server sends each column's own type and length.
            types(i) = If(declared.Contains("CHAR"), NVarChar, If(declared.StartsWith("DATE"), DateTimeN, If(declared = "BIT", BitN, IntN)))
            w.Write(0)
            w.Write(CUShort(1)) ' nullable
            w.Write(types(i))
            Select Case types(i)
                Case NVarChar
                    w.Write(CUShort(8000))
                    w.Write(Collation)
                Case DateTimeN
                    w.Write(CByte(8))
                Case BitN
                    w.Write(CByte(1))
                Case IntN
                    w.Write(CByte(4))
            End Select
            WriteBVarChar(w, reader.GetName(i))
        Next
        Dim rows As Integer = 0
        Do While reader.Read()
            w.Write(CByte(&HD1))
            For i As Integer = 0 To reader.FieldCount - 1
                Dim value As Object = reader.GetValue(i)
                If value Is DBNull.Value Then
                    If types(i) = NVarChar Then w.Write(UShort.MaxValue) Else w.Write(CByte(0))
                    Continue For
                End If
                Select Case types(i)
                    Case NVarChar
                        Dim bytes As Byte() = Encoding.Unicode.GetBytes(CStr(value))
                        w.Write(CUShort(bytes.Length))
                        w.Write(bytes)
                    Case DateTimeN ' days since 1900-01-01, then 1/300 seconds since midnight
                        Dim time As Date = Date.Parse(CStr(value), CultureInfo.InvariantCulture)
                        w.Write(CByte(8))
                        w.Write(CInt((time.Date - New Date(1900, 1, 1)).TotalDays))
                        w.Write(CInt(Math.Round(time.TimeOfDay.TotalMilliseconds * 0.3)))
                    Case BitN
                        w.Write(New Byte() {1, If(Convert.ToBoolean(value), 1, 0)})
                    Case IntN
                        w.Write(CByte(4))
                        w.Write(Convert.ToInt32(value))
                End Select
            Next
            rows += 1
        Loop
        Return rows
    End Function

    Private Shared Sub WriteDone(w As BinaryWriter, token As Byte, status As UShort, count As Integer)
        w.Write(token)
        w.Write(status)
        w.Write(CUShort(0))
        w.Write(CLng(count))
    End Sub

    ' A token of a type that carries its length: the token byte, USHORT length, then the body.
    Private Shared Sub WriteToken(w As BinaryWriter, token As Byte, body As Action(Of BinaryWriter))
        Dim part As New MemoryStream()
        body(New BinaryWriter(part))
        w.Write(token)
        w.Write(CUShort(part.Length))
        w.Write(part.ToArray())
    End Sub

    Private Shared Sub WriteBVarChar(w As BinaryWriter, text As String)
        w.Write(CByte(text.Length))
        w.Write(Encoding.Unicode.GetBytes(text))
    End Sub
End Class
