' The tokens of one TDS response (MS-TDS 2.2.7), built in memory and then sent whole, so that an
' error found halfway through a result never leaves half a result on the wire.
Class TdsResponse

    Public Const DoneFinal As Integer = &H0
    Public Const DoneMore As Integer = &H1
    Public Const DoneError As Integer = &H2
    Public Const DoneCount As Integer = &H10

    Public Const TokenDone As Byte = &HFD
    Public Const TokenDoneProc As Byte = &HFE
    Public Const TokenDoneInProc As Byte = &HFF

    Public Const CommandSelect As Integer = &HC1

    ' SQL_Latin1_General_CP1_CI_AS: LCID 0x0409, flags 0xD0, sort id 0x34.
    Public Shared ReadOnly Collation As Byte() = {&H9, &H4, &HD0, &H0, &H34}

    Private ReadOnly buffer As New MemoryStream()
    Private ReadOnly w As New BinaryWriter(buffer, Encoding.Unicode)
    Private lastDoneStatus As Integer = -1

    Public Function ToArray() As Byte()
        Return buffer.ToArray()
    End Function

    Public Sub Clear()
        buffer.SetLength(0)
        lastDoneStatus = -1
    End Sub

    ''' <summary>Marks the last DONE token as the final one of the response.</summary>
    Public Sub EndWithLastDone()
        buffer.GetBuffer()(lastDoneStatus) = buffer.GetBuffer()(lastDoneStatus) And CByte(Not DoneMore And &HFF)
    End Sub

    Public Sub Raw(bytes As Byte())
        w.Write(bytes)
    End Sub

    ''' <summary>A string with a one-byte length in characters.</summary>
    Private Sub BVarChar(s As String)
        w.Write(CByte(s.Length))
        w.Write(Encoding.Unicode.GetBytes(s))
    End Sub

    ''' <summary>A string with a two-byte length in characters.</summary>
    Private Sub UsVarChar(s As String)
        w.Write(CUShort(s.Length))
        w.Write(Encoding.Unicode.GetBytes(s))
    End Sub

    Public Sub LoginAck(tdsVersion As Byte(), programName As String)
        w.Write(CByte(&HAD))
        w.Write(CUShort(1 + 4 + 1 + programName.Length * 2 + 4))
        w.Write(CByte(1))               ' interface: SQL_TSQL
        w.Write(tdsVersion)
        BVarChar(programName)
        w.Write(New Byte() {11, 0, 0, 0}) ' program version 11.0.0.0
    End Sub

    Public Sub EnvChange(type As Byte, newValue As String, oldValue As String)
        w.Write(CByte(&HE3))
        w.Write(CUShort(1 + 1 + newValue.Length * 2 + 1 + oldValue.Length * 2))
        w.Write(type)
        BVarChar(newValue)
        BVarChar(oldValue)
    End Sub

    Public Sub EnvChangeCollation()
        w.Write(CByte(&HE3))
        w.Write(CUShort(1 + 1 + Collation.Length + 1))
        w.Write(CByte(7))
        w.Write(CByte(Collation.Length))
        w.Write(Collation)
        w.Write(CByte(0))
    End Sub

    Public Sub [Error](number As Integer, severity As Byte, message As String)
        Const serverName = "GalaxyTrackServer"
        If message.Length > 4000 Then message = message.Substring(0, 4000)
        w.Write(CByte(&HAA))
        w.Write(CUShort(4 + 1 + 1 + 2 + message.Length * 2 + 1 + serverName.Length * 2 + 1 + 4))
        w.Write(number)
        w.Write(CByte(1))               ' state
        w.Write(severity)
        UsVarChar(message)
        BVarChar(serverName)
        BVarChar("")                    ' procedure name
        w.Write(1)                      ' line number
    End Sub

    Public Sub Done(token As Byte, status As Integer, command As Integer, rowCount As Long)
        w.Write(token)
        lastDoneStatus = CInt(buffer.Position)
        w.Write(CUShort(status))
        w.Write(CUShort(command))
        w.Write(rowCount)
    End Sub

    Public Sub ReturnStatus(value As Integer)
        w.Write(CByte(&H79))
        w.Write(value)
    End Sub

    Public Sub ColumnMetadata(columns As List(Of Column))
        w.Write(CByte(&H81))
        w.Write(CUShort(columns.Count))
        For Each c In columns
            w.Write(0)                  ' user type
            w.Write(CUShort(&H9))       ' flags: nullable, updatable unknown
            w.Write(c.Type)
            If c.Type = Column.NVarChar Then
                w.Write(CUShort(c.Size))
                w.Write(Collation)
            Else
                w.Write(CByte(c.Size))
            End If
            BVarChar(c.Name)
        Next
    End Sub

    Public Sub Row(columns As List(Of Column), values As Object())
        w.Write(CByte(&HD1))
        For i = 0 To columns.Count - 1
            Dim c = columns(i)
            Dim v = values(i)
            If c.Type = Column.NVarChar Then
                If IsDBNull(v) Then
                    w.Write(UShort.MaxValue)
                Else
                    Dim bytes = Encoding.Unicode.GetBytes(Convert.ToString(v, CultureInfo.InvariantCulture))
                    w.Write(CUShort(bytes.Length))
                    w.Write(bytes)
                End If
            ElseIf IsDBNull(v) Then
                w.Write(CByte(0))
            Else
                w.Write(CByte(c.Size))
                Select Case c.Type
                    Case Column.IntN
                        Select Case c.Size
                            Case 1 : w.Write(Convert.ToByte(v))
                            Case 2 : w.Write(Convert.ToInt16(v))
                            Case 4 : w.Write(Convert.ToInt32(v))
                            Case Else : w.Write(Convert.ToInt64(v))
                        End Select
                    Case Column.BitN
                        w.Write(If(Convert.ToBoolean(v), CByte(1), CByte(0)))
                    Case Column.FloatN
                        w.Write(Convert.ToDouble(v))
                    Case Column.DateTimeN
                        DateTimeValue(Convert.ToDateTime(v, CultureInfo.InvariantCulture))
                End Select
            End If
        Next
    End Sub

    ''' <summary>DATETIME: days since 1900-01-01, then the time of day in 1/300 seconds.</summary>
    Private Sub DateTimeValue(d As Date)
        Dim days = (d.Date - New Date(1900, 1, 1)).Days
        Dim ticks = CInt(Math.Round(d.TimeOfDay.Ticks / (TimeSpan.TicksPerSecond / 300.0)))
        If ticks = 300 * 86400 Then
            days += 1
            ticks = 0
        End If
        w.Write(days)
        w.Write(ticks)
    End Sub

End Class

''' <summary>A result column: its name and the TDS type it is sent as.</summary>
Class Column
    Public Const IntN As Byte = &H26
    Public Const BitN As Byte = &H68
    Public Const FloatN As Byte = &H6D
    Public Const DateTimeN As Byte = &H6F
    Public Const NVarChar As Byte = &HE7

    Public Name As String
    Public Type As Byte
    ''' <summary>The value length in bytes; for NVARCHAR, the maximum length in bytes.</summary>
    Public Size As Integer

    ''' <summary>
    ''' Types a column from its SQLite declared type, which Mono.Data.Sqlite has already mapped to a
    ''' .NET type; a column with no declared type gets the type of its first value.
    ''' </summary>
    Public Sub New(reader As SqliteDataReader, index As Integer)
        Name = reader.GetName(index)
        Select Case System.Type.GetTypeCode(reader.GetFieldType(index))
            Case TypeCode.Byte : Type = IntN : Size = 1
            Case TypeCode.Int16 : Type = IntN : Size = 2
            Case TypeCode.Int32 : Type = IntN : Size = 4
            Case TypeCode.Int64 : Type = IntN : Size = 8
            Case TypeCode.Boolean : Type = BitN : Size = 1
            Case TypeCode.Single, TypeCode.Double, TypeCode.Decimal : Type = FloatN : Size = 8
            Case TypeCode.DateTime : Type = DateTimeN : Size = 8
            Case Else
                Type = NVarChar
                Dim length = Regex.Match(reader.GetDataTypeName(index), "\((\d+)\)")
                Size = 2 * If(length.Success, Math.Min(CInt(length.Groups(1).Value), 4000), 4000)
        End Select
    End Sub
End Class
