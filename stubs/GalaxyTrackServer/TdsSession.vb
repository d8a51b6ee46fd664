' One client connection: reads TDS messages (MS-TDS 2.2.3, 2.2.6), logs the client in and runs its
' SQL batches and sp_executesql requests on its own SQLite connection.
Class TdsSession

    Private Const PacketSqlBatch As Byte = 1
    Private Const PacketRpc As Byte = 3
    Private Const PacketReply As Byte = 4
    Private Const PacketLogin7 As Byte = 16
    Private Const PacketPrelogin As Byte = 18

    ' TDS 7.4, as SQL Server 2012 and later answer.
    Private Shared ReadOnly TdsVersion As Byte() = {&H74, &H0, &H0, &H4}

    Private ReadOnly client As TcpClient
    Private ReadOnly stream As NetworkStream
    Private ReadOnly connectionString As String
    Private ReadOnly user As String
    Private ReadOnly password As String
    Private db As SqliteConnection
    Private packetSize As Integer = 4096

    Public Sub New(client As TcpClient, connectionString As String, user As String, password As String)
        Me.client = client
        Me.stream = client.GetStream()
        Me.connectionString = connectionString
        Me.user = user
        Me.password = password
    End Sub

    Public Sub Run()
        Try
            Do
                Dim type As Byte
                Dim message = ReadMessage(type)
                If message Is Nothing Then Exit Do
                If type = PacketPrelogin Then
                    ' This stub always answers that encryption is not supported, whereas SQL
                    ' Server can negotiate TLS during PRELOGIN.
                    Send(PreloginReply())
                ElseIf type = PacketLogin7 Then
                    Send(Login(message))
                ElseIf db Is Nothing Then
                    Exit Do
                ElseIf type = PacketSqlBatch Then
                    Dim headersLength = BitConverter.ToInt32(message, 0)
                    Send(Execute(Encoding.Unicode.GetString(message, headersLength, message.Length - headersLength), New List(Of SqliteParameter), False))
                ElseIf type = PacketRpc Then
                    Send(Rpc(message))
                Else
                    ' SQL Server also accepts other message types, such as attention (cancel) and
                    ' transaction manager requests, but this stub closes the connection on any
                    ' type it does not handle.
                    Exit Do
                End If
            Loop
        Catch ex As IOException
            ' The client went away.
        Catch ex As Exception
            Console.Error.WriteLine("GalaxyTrackServer: " & ex.ToString())
        Finally
            If db IsNot Nothing Then db.Dispose()
            client.Close()
        End Try
    End Sub

    ''' <summary>Reads the packets of one message and returns their data, or Nothing at end of stream.</summary>
    Private Function ReadMessage(ByRef type As Byte) As Byte()
        Dim data As New MemoryStream()
        Dim header(7) As Byte
        Do
            If Not ReadExactly(header) Then Return Nothing
            type = header(0)
            Dim body(header(2) * 256 + header(3) - 9) As Byte
            If Not ReadExactly(body) Then Return Nothing
            data.Write(body, 0, body.Length)
        Loop Until (header(1) And 1) = 1
        Return data.ToArray()
    End Function

    Private Function ReadExactly(buffer As Byte()) As Boolean
        Dim done = 0
        While done < buffer.Length
            Dim n = stream.Read(buffer, done, buffer.Length - done)
            If n = 0 Then Return False
            done += n
        End While
        Return True
    End Function

    ''' <summary>Sends a response as packets of the negotiated size.</summary>
    Private Sub Send(response As TdsResponse)
        Dim data = response.ToArray()
        Dim offset = 0
        Dim packetId = 1
        Do
            Dim length = Math.Min(data.Length - offset, packetSize - 8)
            Dim last = offset + length = data.Length
            Dim header As Byte() = {PacketReply, If(last, CByte(1), CByte(0)), CByte((length + 8) >> 8), CByte((length + 8) And &HFF), 0, 0, CByte(packetId And &HFF), 0}
            stream.Write(header, 0, header.Length)
            stream.Write(data, offset, length)
            offset += length
            packetId += 1
        Loop Until offset = data.Length
    End Sub

    ''' <summary>PRELOGIN answer: server version, no encryption, no instance, no thread id, no MARS.</summary>
    Private Function PreloginReply() As TdsResponse
        Dim options = {
            New Byte() {0, 11, 0, 0, 0, 0, 0},  ' VERSION 11.0.0.0
            New Byte() {1, 2},                  ' ENCRYPTION: ENCRYPT_NOT_SUP
            New Byte() {2, 0},                  ' INSTOPT
            New Byte() {3},                     ' THREADID
            New Byte() {4, 0}                   ' MARS off
        }
        Dim response As New TdsResponse()
        Dim offset = options.Length * 5 + 1
        For Each o In options
            response.Raw({o(0), CByte(offset >> 8), CByte(offset And &HFF), 0, CByte(o.Length - 1)})
            offset += o.Length - 1
        Next
        response.Raw({&HFF})
        For Each o In options
            response.Raw(o.Skip(1).ToArray())
        Next
        Return response
    End Function

    ''' <summary>LOGIN7 (MS-TDS 2.2.6.4): checks user and password and opens the SQLite file.</summary>
    Private Function Login(m As Byte()) As TdsResponse
        Dim field = Function(position As Integer) New ArraySegment(Of Byte)(m, BitConverter.ToUInt16(m, position), 2 * BitConverter.ToUInt16(m, position + 2)).ToArray()
        Dim loginUser = Encoding.Unicode.GetString(field(40))
        ' The password is sent with the nibbles of each byte swapped and then XORed with 0xA5.
        Dim passwordBytes = field(44).Select(Function(b) CByte((((b Xor &HA5) << 4) Or ((b Xor &HA5) >> 4)) And &HFF)).ToArray()
        Dim database = Encoding.Unicode.GetString(field(68))

        Dim response As New TdsResponse()
        If Not loginUser.Equals(user, StringComparison.OrdinalIgnoreCase) OrElse Encoding.Unicode.GetString(passwordBytes) <> password Then
            response.Error(18456, 14, "Login failed for user '" & loginUser & "'.")
            response.Done(TdsResponse.TokenDone, TdsResponse.DoneError, 0, 0)
            Return response
        End If

        db = New SqliteConnection(connectionString)
        db.Open()
        ' The packet size the client asks for; this answer is small enough for one packet of any size.
        Dim requestedSize = BitConverter.ToInt32(m, 8)
        ' The database named in LOGIN7 is only echoed back, since every name reaches the same
        ' SQLite file, whereas SQL Server refuses a login to a database that does not exist.
        response.EnvChange(1, If(database = "", "GalaxyTrack", database), "master")
        ' SqlClient needs a default collation before it can send a string parameter.
        response.EnvChangeCollation()
        response.LoginAck(TdsVersion, "GalaxyTrackServer")
        response.EnvChange(4, CStr(If(requestedSize > 0, requestedSize, packetSize)), CStr(packetSize))
        response.Done(TdsResponse.TokenDone, TdsResponse.DoneFinal, 0, 0)
        If requestedSize > 0 Then packetSize = requestedSize
        Return response
    End Function

    ''' <summary>RPC request (MS-TDS 2.2.6.6): only sp_executesql, by name or as procedure id 10.</summary>
    Private Function Rpc(m As Byte()) As TdsResponse
        Dim r As New BinaryReader(New MemoryStream(m), Encoding.Unicode)
        r.ReadBytes(r.ReadInt32() - 4)  ' ALL_HEADERS
        Dim nameLength = r.ReadUInt16()
        Dim procedure = If(nameLength = &HFFFF, "#" & r.ReadUInt16(), Encoding.Unicode.GetString(r.ReadBytes(2 * nameLength)))
        r.ReadUInt16()                  ' option flags

        ' SQL Server runs any stored procedure it holds, but this stub runs only sp_executesql and
        ' answers every other name or id with error 2812.
        If procedure <> "#10" AndAlso Not procedure.EndsWith("sp_executesql", StringComparison.OrdinalIgnoreCase) Then
            Return RpcError(2812, "Could not find stored procedure '" & procedure & "'.")
        End If

        ' The statement, the declaration of its parameters, then the parameter values. SqlClient
        ' sends a parameter whose value is Nothing (not DBNull) as "default", which SQL Server
        ' refuses for sp_executesql, and so does this server.
        Dim values As New List(Of SqliteParameter)
        While r.BaseStream.Position < r.BaseStream.Length
            Dim name = Encoding.Unicode.GetString(r.ReadBytes(2 * r.ReadByte()))
            Dim status = r.ReadByte()
            Dim value As Object
            Try
                value = ReadValue(r)
            Catch ex As NotSupportedException
                Return RpcError(50000, ex.Message)
            End Try
            If (status And 2) <> 0 Then
                Return RpcError(8178, "The parameterized query '(" & CStr(values(1).Value) & ")" & CStr(values(0).Value) & "' expects the parameter '" & name & "', which was not supplied.")
            End If
            values.Add(New SqliteParameter(name, value))
        End While
        ' The parameter declaration is skipped here and never checked, unlike SQL Server, which
        ' parses it and converts each value to its declared type; SQLite receives each value as it
        ' was read.
        Return Execute(CStr(values(0).Value), values.Skip(2).ToList(), True)
    End Function

    Private Function RpcError(number As Integer, message As String) As TdsResponse
        Dim response As New TdsResponse()
        response.Error(number, 16, message)
        response.Done(TdsResponse.TokenDoneProc, TdsResponse.DoneError, 0, 0)
        Return response
    End Function

    ''' <summary>Reads a TYPE_INFO and the value that follows it (MS-TDS 2.2.5.4 to 2.2.5.6).</summary>
    Private Function ReadValue(r As BinaryReader) As Object
        Dim type = r.ReadByte()
        Select Case type
            Case &H26, &H68, &H6D, &H6F, &H6A, &H6C     ' INTN, BITN, FLTN, DATETIMN, DECIMALN, NUMERICN
                r.ReadByte()                            ' maximum length
                Dim scale = 0
                If type = &H6A OrElse type = &H6C Then
                    r.ReadByte()                        ' precision
                    scale = r.ReadByte()
                End If
                Dim length = r.ReadByte()
                If length = 0 Then Return DBNull.Value
                Select Case type
                    Case &H26
                        Select Case length
                            Case 1 : Return CLng(r.ReadByte())
                            Case 2 : Return CLng(r.ReadInt16())
                            Case 4 : Return CLng(r.ReadInt32())
                            Case Else : Return r.ReadInt64()
                        End Select
                    Case &H68
                        Return If(r.ReadByte() <> 0, 1L, 0L)
                    Case &H6D
                        Return If(length = 4, CDbl(r.ReadSingle()), r.ReadDouble())
                    Case &H6F
                        If length = 4 Then Return DateText(New Date(1900, 1, 1).AddDays(r.ReadUInt16()).AddMinutes(r.ReadUInt16()))
                        Return DateText(New Date(1900, 1, 1).AddDays(r.ReadInt32()).AddMilliseconds(r.ReadUInt32() * 10 / 3.0))
                    Case Else
                        Dim negative = r.ReadByte() = 0
                        ' DECIMAL and NUMERIC values become Double here, so digits beyond a
                        ' Double's precision are lost, whereas SQL Server keeps them exact.
                        Dim value = Unsigned(r.ReadBytes(length - 1)) / Math.Pow(10, scale)
                        Return If(negative, -value, value)
                End Select
            Case &H28, &H2A                             ' DATEN, DATETIME2N
                Dim scale = If(type = &H2A, r.ReadByte(), CByte(0))
                Dim length = r.ReadByte()
                If length = 0 Then Return DBNull.Value
                Dim time = CLng(Unsigned(r.ReadBytes(length - 3)))
                Dim days = CLng(Unsigned(r.ReadBytes(3)))
                Return DateText(New Date(1, 1, 1).AddDays(days).AddTicks(time * CLng(Math.Pow(10, 7 - scale))))
            Case &HE7, &HEF, &HA7, &HAF                 ' NVARCHAR, NCHAR, VARCHAR, CHAR
                Dim maxLength = r.ReadUInt16()
                r.ReadBytes(5)                          ' collation
                Dim bytes As Byte()
                If maxLength = &HFFFF Then
                    bytes = ReadPartiallyLengthPrefixed(r)
                Else
                    Dim length = r.ReadUInt16()
                    bytes = If(length = &HFFFF, Nothing, r.ReadBytes(length))
                End If
                If bytes Is Nothing Then Return DBNull.Value
                Return If(type = &HE7 OrElse type = &HEF, Encoding.Unicode, Encoding.GetEncoding(1252)).GetString(bytes)
            Case Else
                Throw New NotSupportedException("Parameter type 0x" & type.ToString("X2") & " is not supported.")
        End Select
    End Function

    ''' <summary>An unsigned little-endian integer of any length.</summary>
    Private Shared Function Unsigned(bytes As Byte()) As Double
        Dim value = 0.0
        For i = bytes.Length - 1 To 0 Step -1
            value = value * 256 + bytes(i)
        Next
        Return value
    End Function

    ''' <summary>A PLP value (MS-TDS 2.2.5.2.3): a total length, then chunks up to an empty one.</summary>
    Private Function ReadPartiallyLengthPrefixed(r As BinaryReader) As Byte()
        If r.ReadUInt64() = UInt64.MaxValue Then Return Nothing
        Dim data As New MemoryStream()
        Do
            Dim chunk = r.ReadUInt32()
            If chunk = 0 Then Return data.ToArray()
            data.Write(r.ReadBytes(CInt(chunk)), 0, CInt(chunk))
        Loop
    End Function

    ''' <summary>The text form datetimes are stored in, which sorts as the dates do.</summary>
    Private Shared Function DateText(d As Date) As String
        Return d.ToString("yyyy-MM-dd HH:mm:ss.fff", CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Runs a statement on SQLite and answers with a result set for each SELECT, a DONE carrying the
    ''' rows changed, or an error message from SQLite.
    ''' </summary>
    Private Function Execute(sql As String, parameters As List(Of SqliteParameter), rpc As Boolean) As TdsResponse
        Dim response As New TdsResponse()
        Dim doneToken = If(rpc, TdsResponse.TokenDoneInProc, TdsResponse.TokenDone)
        Dim failed = False
        Try
            Using command = db.CreateCommand()
                command.CommandText = sql
                command.Parameters.AddRange(parameters.ToArray())
                Using reader = command.ExecuteReader()
                    Dim resultSets = 0
                    Do
                        If reader.FieldCount > 0 Then
                            WriteResultSet(reader, response, doneToken)
                            resultSets += 1
                        End If
                    Loop While reader.NextResult()
                    If resultSets = 0 OrElse reader.RecordsAffected > 0 Then
                        response.Done(doneToken, TdsResponse.DoneMore Or TdsResponse.DoneCount, 0, reader.RecordsAffected)
                    End If
                End Using
            End Using
        Catch ex As Exception
            response.Clear()
            ' Every failure is reported as error 50000 at severity 16 with SQLite's message,
            ' rather than with the number and severity SQL Server would give.
            response.Error(50000, 16, String.Join(": ", ex.Message.Split({ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)))
            response.Done(doneToken, TdsResponse.DoneMore Or TdsResponse.DoneError, 0, 0)
            failed = True
        End Try
        If rpc Then
            response.ReturnStatus(If(failed, 1, 0))
            response.Done(TdsResponse.TokenDoneProc, If(failed, TdsResponse.DoneError, TdsResponse.DoneFinal), 0, 0)
        Else
            response.EndWithLastDone()
        End If
        Return response
    End Function

    Private Sub WriteResultSet(reader As SqliteDataReader, response As TdsResponse, doneToken As Byte)
        Dim columns As New List(Of Column)
        For i = 0 To reader.FieldCount - 1
            columns.Add(New Column(reader, i))
        Next
        response.ColumnMetadata(columns)
        Dim count = 0L
        While reader.Read()
            Dim values(reader.FieldCount - 1) As Object
            reader.GetValues(values)
            response.Row(columns, values)
            count += 1
        End While
        response.Done(doneToken, TdsResponse.DoneMore Or TdsResponse.DoneCount, TdsResponse.CommandSelect, count)
    End Sub

End Class
