' Stand-in for the host's SQL Server database server: a small TDS 7.4 listener on 127.0.0.1 that answers
' the program's own System.Data.SqlClient. Not SQL Server; it runs the procedures in Procedures.vb.
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

Namespace ZalnevelDb

    ''' <summary>A column of a result set: its name and its type code (i int, s nvarchar, b bit, d datetime).</summary>
    Public Class Column
        Public Name As String
        Public Kind As Char
        Public Sub New(name As String, kind As Char)
            Me.Name = name
            Me.Kind = kind
        End Sub
    End Class

    ''' <summary>What a request returns: result sets and a count of rows affected.</summary>
    Public Class Reply
        Public ReadOnly Sets As New List(Of KeyValuePair(Of List(Of Column), List(Of Object())))
        Public RowsAffected As Integer = -1
    End Class

    Public Class TdsServer
        Private ReadOnly _listener As TcpListener
        Private ReadOnly _db As Database

        Public Sub New(port As Integer, db As Database)
            _db = db
            _listener = New TcpListener(IPAddress.Loopback, port)
        End Sub

        Public ReadOnly Property Port As Integer
            Get
                Return CType(_listener.LocalEndpoint, IPEndPoint).Port
            End Get
        End Property

        Public Sub Start()
            _listener.Start()
            Dim t As New Thread(Sub()
                                    Try
                                        While True
                                            Dim client = _listener.AcceptTcpClient()
                                            Dim worker As New Thread(Sub() Serve(client)) With {.IsBackground = True}
                                            worker.Start()
                                        End While
                                    Catch ex As SocketException
                                    Catch ex As ObjectDisposedException
                                    End Try
                                End Sub) With {.IsBackground = True}
            t.Start()
        End Sub

        Public Sub [Stop]()
            _listener.Stop()
        End Sub

        Private Sub Serve(client As TcpClient)
            Dim session As New Session(_db)
            Using client
                Dim stream = client.GetStream()
                Try
                    While True
                        Dim type As Byte
                        Dim message = ReadMessage(stream, type)
                        If message Is Nothing Then Exit While
                        Dim answer As Byte()
                        Select Case type
                            Case &H12 : answer = PreLoginAnswer()
                            ' The login packet is never read, so any user name, password or
                            ' database gets this same successful reply, unlike SQL Server, which
                            ' checks the credentials.
                            Case &H10 : answer = LoginAnswer()
                            Case &H1, &H3, &HE : answer = session.Answer(type, message)
                            Case &H6 : answer = Done(&HFD, &H20, 0, 0)
                            Case Else : answer = ErrorAnswer("Unsupported request " & type, &HFD)
                        End Select
                        WriteMessage(stream, 4, answer)
                    End While
                Catch ex As IOException
                End Try
            End Using
            session.Close()
        End Sub

        Private Shared Function ReadMessage(stream As Stream, ByRef type As Byte) As Byte()
            Dim body As New MemoryStream()
            Dim header(7) As Byte
            Do
                If Not ReadExactly(stream, header, 8) Then Return Nothing
                type = header(0)
                Dim length = header(2) * 256 + header(3)
                Dim data(length - 9) As Byte
                If Not ReadExactly(stream, data, length - 8) Then Return Nothing
                body.Write(data, 0, data.Length)
            Loop Until (header(1) And 1) = 1
            Return body.ToArray()
        End Function

        Private Shared Function ReadExactly(stream As Stream, buffer As Byte(), count As Integer) As Boolean
            Dim offset = 0
            While offset < count
                Dim n = stream.Read(buffer, offset, count - offset)
                If n = 0 Then Return False
                offset += n
            End While
            Return True
        End Function

        Private Shared Sub WriteMessage(stream As Stream, type As Byte, body As Byte())
            ' Replies are cut into 4096-byte packets whatever packet size the client asked for at
            ' login. SQL Server honours the size the client requests.
            Const size = 4096
            Dim offset = 0
            Dim packetId As Byte = 1
            Do
                Dim part = Math.Min(size - 8, body.Length - offset)
                Dim last = offset + part >= body.Length
                Dim packet(part + 7) As Byte
                packet(0) = type
                packet(1) = If(last, CByte(1), CByte(0))
                packet(2) = CByte((part + 8) >> 8)
                packet(3) = CByte((part + 8) And &HFF)
                packet(6) = packetId
                Array.Copy(body, offset, packet, 8, part)
                stream.Write(packet, 0, packet.Length)
                offset += part
                packetId = CByte((packetId + 1) And &HFF)
                If last Then Exit Do
            Loop
            stream.Flush()
        End Sub

        Private Shared Function PreLoginAnswer() As Byte()
            ' VERSION (6 bytes) and ENCRYPTION (1 byte: 2 = not supported), then the terminator.
            Return New Byte() {0, 0, 11, 0, 6, 1, 0, 17, 0, 1, &HFF, 14, 0, 0, 0, 0, 0, 2}
        End Function

        Private Shared Function LoginAnswer() As Byte()
            Dim w As New TokenWriter()
            w.EnvChange(1, "Zalnevel", "master")
            Dim ack As New TokenWriter()
            ack.Byte(1)
            ack.Bytes(New Byte() {&H74, 0, 0, 4})
            ack.BVarChar("Zalnevel stand-in")
            ack.Bytes(New Byte() {14, 0, 0, 0})
            w.Byte(&HAD)
            w.Word(ack.Length)
            w.Bytes(ack.ToArray())
            w.EnvChange(7, New Byte() {9, 4, &HD0, 0, &H34}, New Byte() {})
            w.EnvChange(4, "4096", "4096")
            w.Done(&HFD, 0, 0, 0)
            Return w.ToArray()
        End Function

        Friend Shared Function Done(token As Byte, status As Integer, command As Integer, count As Long) As Byte()
            Dim w As New TokenWriter()
            w.Done(token, status, command, count)
            Return w.ToArray()
        End Function

        ''' <summary>
        ''' Every failure, whatever its cause, is reported with the same fixed error number and
        ''' severity. SQL Server's numbers tell errors apart.
        ''' </summary>
        Friend Shared Function ErrorAnswer(message As String, doneToken As Byte) As Byte()
            Dim w As New TokenWriter()
            Dim e As New TokenWriter()
            e.Int(50000)
            e.Byte(1)
            e.Byte(16)
            e.Word(message.Length)
            e.Bytes(Encoding.Unicode.GetBytes(message))
            e.BVarChar("Zalnevel")
            e.BVarChar("")
            e.Int(1)
            w.Byte(&HAA)
            w.Word(e.Length)
            w.Bytes(e.ToArray())
            w.Done(doneToken, 2, 0, 0)
            Return w.ToArray()
        End Function
    End Class

    ''' <summary>One client connection: its requests and its open transaction.</summary>
    Friend Class Session
        Private ReadOnly _db As Database
        Private _transaction As Database.State
        Private _transactionId As Long

        Public Sub New(db As Database)
            _db = db
        End Sub

        Public Sub Close()
            _transaction = Nothing
        End Sub

        Public Function Answer(type As Byte, message As Byte()) As Byte()
            Dim r As New BinaryReader(New MemoryStream(message), Encoding.Unicode)
            Dim headers = r.ReadInt32()
            r.BaseStream.Position = headers
            Try
                Select Case type
                    Case &HE : Return TransactionAnswer(r)
                    Case &H1
                        ' The text runs against the committed tables even while this session has a
                        ' transaction open. In SQL Server, a batch inside a transaction sees that
                        ' transaction's own uncommitted changes.
                        Dim text = Encoding.Unicode.GetString(message, headers, message.Length - headers)
                        Return ReplyTokens(_db.RunText(text), &HFD)
                    Case Else
                        Dim nameLength = r.ReadUInt16()
                        Dim name = New String(r.ReadChars(nameLength))
                        r.ReadUInt16()
                        Dim parameters As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
                        While r.BaseStream.Position < r.BaseStream.Length
                            Dim pName = New String(r.ReadChars(r.ReadByte()))
                            ' Each parameter's status byte is skipped, so an output parameter is
                            ' read like an input one and no value is ever sent back for it, unlike
                            ' SQL Server.
                            r.ReadByte()
                            parameters(pName.TrimStart("@"c)) = ReadValue(r)
                        End While
                        Dim reply As Reply
                        If _transaction IsNot Nothing Then
                            reply = _db.Run(name.Trim("["c, "]"c), parameters, _transaction)
                        Else
                            reply = _db.RunAndSave(name.Trim("["c, "]"c), parameters)
                        End If
                        Return ReplyTokens(reply, &HFE)
                End Select
            Catch ex As Exception
                Return TdsServer.ErrorAnswer(ex.Message, If(type = &H3, CByte(&HFE), CByte(&HFD)))
            End Try
        End Function

        Private Function TransactionAnswer(r As BinaryReader) As Byte()
            Dim request = r.ReadUInt16()
            Dim w As New TokenWriter()
            Select Case request
                Case 5
                    _transaction = _db.Snapshot()
                    _transactionId += 1
                    w.EnvChange(8, BitConverter.GetBytes(_transactionId), New Byte() {})
                Case 7
                    _db.Commit(_transaction)
                    _transaction = Nothing
                    w.EnvChange(9, New Byte() {}, BitConverter.GetBytes(_transactionId))
                Case 8
                    _transaction = Nothing
                    w.EnvChange(10, New Byte() {}, BitConverter.GetBytes(_transactionId))
                Case Else
                    Throw New NotSupportedException("Transaction request " & request)
            End Select
            w.Done(&HFD, 0, 0, 0)
            Return w.ToArray()
        End Function

        ''' <summary>
        ''' Only integer, bit, datetime and character parameters are understood, and any other type,
        ''' such as decimal or varbinary, throws, while SQL Server accepts them. The collation bytes
        ''' are skipped, so single-byte text is decoded as ASCII whatever its code page.
        ''' </summary>
        Private Shared Function ReadValue(r As BinaryReader) As Object
            Dim type = r.ReadByte()
            Select Case type
                Case &H26, &H68, &H6F
                    r.ReadByte()
                    Dim length = r.ReadByte()
                    If length = 0 Then Return Nothing
                    If type = &H68 Then Return r.ReadByte() <> 0
                    If type = &H6F Then Return New Date(1900, 1, 1).AddDays(r.ReadInt32()).AddMilliseconds(Math.Round(r.ReadUInt32() * 10 / 3.0))
                    Select Case length
                        Case 1 : Return CInt(r.ReadByte())
                        Case 2 : Return CInt(r.ReadInt16())
                        Case 4 : Return r.ReadInt32()
                        Case Else : Return r.ReadInt64()
                    End Select
                Case &HE7, &HEF, &HA7, &HAF
                    Dim maxLength = r.ReadUInt16()
                    r.ReadBytes(5)
                    Dim data As Byte()
                    If maxLength = &HFFFF Then
                        If r.ReadUInt64() = &HFFFFFFFFFFFFFFFFUL Then Return Nothing
                        Dim buffer As New MemoryStream()
                        Do
                            Dim chunk = r.ReadInt32()
                            If chunk = 0 Then Exit Do
                            buffer.Write(r.ReadBytes(chunk), 0, chunk)
                        Loop
                        data = buffer.ToArray()
                    Else
                        Dim length = r.ReadUInt16()
                        If length = &HFFFF Then Return Nothing
                        data = r.ReadBytes(length)
                    End If
                    Return If(type = &HE7 OrElse type = &HEF, Encoding.Unicode.GetString(data), Encoding.ASCII.GetString(data))
                Case Else
                    Throw New NotSupportedException("Parameter type " & type)
            End Select
        End Function

        Private Shared Function ReplyTokens(reply As Reply, doneToken As Byte) As Byte()
            Dim w As New TokenWriter()
            For Each resultSet In reply.Sets
                w.ColumnMetadata(resultSet.Key)
                For Each row In resultSet.Value
                    w.Row(resultSet.Key, row)
                Next
                w.Done(&HFF, &H10, &HC1, resultSet.Value.Count)
            Next
            If doneToken = &HFE Then
                w.Byte(&H79)
                w.Int(0)
            End If
            If reply.RowsAffected >= 0 Then
                w.Done(doneToken, &H10, &HC3, reply.RowsAffected)
            Else
                w.Done(doneToken, 0, &HC1, 0)
            End If
            Return w.ToArray()
        End Function
    End Class

    ''' <summary>Writes TDS tokens in little-endian order.</summary>
    Friend Class TokenWriter
        Private ReadOnly _stream As New MemoryStream()

        Public ReadOnly Property Length As Integer
            Get
                Return CInt(_stream.Length)
            End Get
        End Property

        Public Function ToArray() As Byte()
            Return _stream.ToArray()
        End Function

        Public Sub [Byte](value As Integer)
            _stream.WriteByte(CByte(value))
        End Sub

        Public Sub Bytes(value As Byte())
            _stream.Write(value, 0, value.Length)
        End Sub

        Public Sub Word(value As Integer)
            Bytes(BitConverter.GetBytes(CUShort(value)))
        End Sub

        Public Sub Int(value As Integer)
            Bytes(BitConverter.GetBytes(value))
        End Sub

        Public Sub BVarChar(value As String)
            [Byte](value.Length)
            Bytes(Encoding.Unicode.GetBytes(value))
        End Sub

        Public Sub EnvChange(type As Integer, newValue As String, oldValue As String)
            Dim body As New TokenWriter()
            body.Byte(type)
            body.BVarChar(newValue)
            body.BVarChar(oldValue)
            [Byte](&HE3)
            Word(body.Length)
            Bytes(body.ToArray())
        End Sub

        Public Sub EnvChange(type As Integer, newValue As Byte(), oldValue As Byte())
            [Byte](&HE3)
            Word(3 + newValue.Length + oldValue.Length)
            [Byte](type)
            [Byte](newValue.Length)
            Bytes(newValue)
            [Byte](oldValue.Length)
            Bytes(oldValue)
        End Sub

        Public Sub Done(token As Byte, status As Integer, command As Integer, count As Long)
            [Byte](token)
            Word(status)
            Word(command)
            Bytes(BitConverter.GetBytes(count))
        End Sub

        Public Sub ColumnMetadata(columns As List(Of Column))
            [Byte](&H81)
            Word(columns.Count)
            For Each c In columns
                Int(0)
                Word(1)
                Select Case c.Kind
                    Case "i"c : [Byte](&H26) : [Byte](4)
                    Case "b"c : [Byte](&H68) : [Byte](1)
                    Case "d"c : [Byte](&H6F) : [Byte](8)
                    Case Else
                        [Byte](&HE7)
                        Word(8000)
                        Bytes(New Byte() {9, 4, &HD0, 0, &H34})
                End Select
                BVarChar(c.Name)
            Next
        End Sub

        Public Sub Row(columns As List(Of Column), values As Object())
            [Byte](&HD1)
            For i = 0 To columns.Count - 1
                Dim v = values(i)
                Select Case columns(i).Kind
                    Case "i"c
                        If v Is Nothing Then [Byte](0) Else [Byte](4) : Int(Convert.ToInt32(v))
                    Case "b"c
                        If v Is Nothing Then [Byte](0) Else [Byte](1) : [Byte](If(Convert.ToBoolean(v), 1, 0))
                    Case "d"c
                        If v Is Nothing Then
                            [Byte](0)
                        Else
                            Dim d = Convert.ToDateTime(v)
                            Dim start As New Date(1900, 1, 1)
                            [Byte](8)
                            Int(CInt((d.Date - start).TotalDays))
                            Int(CInt(Math.Round(d.TimeOfDay.TotalMilliseconds * 0.3)))
                        End If
                    Case Else
                        If v Is Nothing Then
                            Word(&HFFFF)
                        Else
                            Dim data = Encoding.Unicode.GetBytes(Convert.ToString(v))
                            Word(data.Length)
                            Bytes(data)
                        End If
                End Select
            Next
        End Sub
    End Class

End Namespace
