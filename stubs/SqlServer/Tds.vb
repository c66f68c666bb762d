' SQL Server stand-in: the TDS 7.4 wire format that Mono's SqlClient speaks - packets, the
' tokens of a reply, and the typed values of RPC parameters and bulk-load rows.
Imports System.IO
Imports System.Numerics
Imports System.Text

''' <summary>Reads whole messages (one or more packets) and sends replies split into packets.</summary>
Public Class TdsChannel
    Public Const SqlBatch As Byte = 1, Rpc As Byte = 3, Reply As Byte = 4, Attention As Byte = 6
    Public Const BulkLoad As Byte = 7, Login7 As Byte = 16, PreLogin As Byte = 18
    Private ReadOnly s As Stream
    Public PacketSize As Integer = 4096

    Public Sub New(stream As Stream)
        s = stream
    End Sub

    ''' <summary>The next message: its type, whether the reset-connection flag is set, and its data; Nothing when the client has gone.</summary>
    Public Function ReadMessage(ByRef type As Byte, ByRef reset As Boolean) As Byte()
        Dim ms As New MemoryStream, hdr(7) As Byte, first = True
        Do
            If Not ReadFull(hdr) Then Return Nothing
            If first Then type = hdr(0) : reset = (hdr(1) And 8) <> 0 : first = False
            Dim body(hdr(2) * 256 + hdr(3) - 9) As Byte
            If Not ReadFull(body) Then Return Nothing
            ms.Write(body, 0, body.Length)
            If (hdr(1) And 1) <> 0 Then Return ms.ToArray()
        Loop
    End Function

    Private Function ReadFull(buf As Byte()) As Boolean
        Dim got = 0
        While got < buf.Length
            Dim n = s.Read(buf, got, buf.Length - got)
            If n <= 0 Then Return False
            got += n
        End While
        Return True
    End Function

    Public Sub Send(payload As Byte())
        Dim pos = 0, id = 1, room = PacketSize - 8
        Do
            Dim n = Math.Min(room, payload.Length - pos), size = n + 8
            Dim last = pos + n >= payload.Length
            ' Every packet goes out with zero in the header's server process ID field, unlike SQL
            ' Server, which puts the session's SPID there.
            s.Write(New Byte() {Reply, CByte(If(last, 1, 0)), CByte(size >> 8), CByte(size And 255), 0, 0, CByte(id And 255), 0}, 0, 8)
            s.Write(payload, pos, n)
            pos += n : id += 1
        Loop Until pos >= payload.Length
        s.Flush()
    End Sub
End Class

''' <summary>One column of a result set: its TDS type and size.</summary>
Public Class TdsColumn
    Public Name As String
    Public Type As Byte      ' IntN, BitN, FltN, DateTimeN, DecimalN, NVarChar, VarBinary
    Public Size As Integer   ' bytes for IntN/FltN; maximum bytes for strings and binary (&HFFFF = max)
    Public Scale As Byte
    Public Identity As Boolean
End Class

''' <summary>Builds the token stream of one reply.</summary>
Public Class TdsReply
    Public Const IntN As Byte = &H26, BitN As Byte = &H68, FltN As Byte = &H6D, DateTimeN As Byte = &H6F
    Public Const DecimalN As Byte = &H6A, NVarChar As Byte = &HE7, VarBinary As Byte = &HA5
    Public Const DoneMore As Integer = 1, DoneError As Integer = 2, DoneCount As Integer = &H10, DoneAttn As Integer = &H20
    ' SQL_Latin1_General_CP1_CI_AS: LCID 0x0409, case- and accent-insensitive flags, sort order 52.
    Public Shared ReadOnly Collation As Byte() = {&H9, &H4, &HD0, &H0, &H34}
    Private ReadOnly ms As New MemoryStream
    Private ReadOnly w As New BinaryWriter(ms, Encoding.Unicode)
    Private pendingDone As Byte() = Nothing
    Private cols As List(Of TdsColumn)

    Public Function ToArray() As Byte()
        FlushDone(False)
        Return ms.ToArray()
    End Function

    Private Sub BVarChar(s As String)
        If s.Length > 255 Then s = s.Substring(0, 255)
        w.Write(CByte(s.Length)) : w.Write(Encoding.Unicode.GetBytes(s))
    End Sub

    Private Sub UsVarChar(s As String)
        w.Write(CUShort(s.Length)) : w.Write(Encoding.Unicode.GetBytes(s))
    End Sub

    ''' <summary>ENVCHANGE with string values (database 1, language 2, packet size 4).</summary>
    Public Sub EnvChange(kind As Byte, newValue As String, oldValue As String)
        FlushDone(True)
        w.Write(CByte(&HE3)) : w.Write(CUShort(3 + 2 * (newValue.Length + oldValue.Length)))
        w.Write(kind) : BVarChar(newValue) : BVarChar(oldValue)
    End Sub

    Public Sub CollationChange()
        w.Write(CByte(&HE3)) : w.Write(CUShort(8)) : w.Write(CByte(7))
        w.Write(CByte(5)) : w.Write(Collation) : w.Write(CByte(0))
    End Sub

    Public Sub LoginAck()
        Dim prog = "Microsoft SQL Server"
        w.Write(CByte(&HAD)) : w.Write(CUShort(1 + 4 + 1 + 2 * prog.Length + 4))
        ' The TDS version and program version sent here are always the same fixed bytes, where SQL
        ' Server reports its own.
        w.Write(CByte(1)) : w.Write(New Byte() {&H74, 0, 0, 4})
        BVarChar(prog) : w.Write(New Byte() {15, 0, 7, &HD0})
    End Sub

    Public Sub [Error](message As String, Optional number As Integer = 50000)
        FlushDone(True)
        If message.Length > 4000 Then message = message.Substring(0, 4000)
        Dim server = "SqlServer"
        w.Write(CByte(&HAA)) : w.Write(CUShort(4 + 1 + 1 + 2 + 2 * message.Length + 1 + 2 * server.Length + 1 + 4))
        ' State is always 1, severity always 16, the server name always SqlServer, the procedure
        ' name empty and the line number 1, while SQL Server fills each of these from the actual
        ' error and where it was raised.
        w.Write(number) : w.Write(CByte(1)) : w.Write(CByte(16))
        UsVarChar(message) : BVarChar(server) : BVarChar("") : w.Write(1)
    End Sub

    Public Sub ReturnStatus(value As Integer)
        FlushDone(True)
        w.Write(CByte(&H79)) : w.Write(value)
    End Sub

    ''' <summary>DONE (&HFD), DONEPROC (&HFE) or DONEINPROC (&HFF). It is held back so that the
    ''' DONE_MORE bit can be set on every one but the last.</summary>
    Public Sub Done(token As Byte, status As Integer, curCmd As Integer, count As Long)
        FlushDone(True)
        Dim b As New MemoryStream, bw As New BinaryWriter(b)
        bw.Write(token) : bw.Write(CUShort(status)) : bw.Write(CUShort(curCmd)) : bw.Write(count)
        pendingDone = b.ToArray()
    End Sub

    Private Sub FlushDone(more As Boolean)
        If pendingDone Is Nothing Then Return
        If more Then pendingDone(1) = pendingDone(1) Or CByte(DoneMore)
        w.Write(pendingDone) : pendingDone = Nothing
    End Sub

    Public ReadOnly Property HasDone As Boolean
        Get
            Return pendingDone IsNot Nothing
        End Get
    End Property

    Public Sub ColMetadata(columns As List(Of TdsColumn))
        FlushDone(True)
        cols = columns
        w.Write(CByte(&H81)) : w.Write(CUShort(columns.Count))
        For Each c In columns
            ' Every column except an identity column is flagged nullable, and an identity column
            ' is flagged not nullable, whatever the column's definition; SQL Server reports each
            ' column's own nullability.
            w.Write(0) : w.Write(CUShort(If(c.Identity, &H10, 1)))
            w.Write(c.Type)
            Select Case c.Type
                Case IntN, BitN, FltN, DateTimeN : w.Write(CByte(c.Size))
                ' Decimal columns are always described as 17 bytes with precision 38, so a client
                ' sees precision 38 whatever the column declares, unlike SQL Server.
                Case DecimalN : w.Write(CByte(17)) : w.Write(CByte(38)) : w.Write(c.Scale)
                Case NVarChar : w.Write(CUShort(c.Size)) : w.Write(Collation)
                Case VarBinary : w.Write(CUShort(c.Size))
            End Select
            BVarChar(If(c.Name, ""))
        Next
    End Sub

    Public Sub Row(values As Object())
        w.Write(CByte(&HD1))
        For i = 0 To cols.Count - 1
            WriteValue(cols(i), values(i))
        Next
    End Sub

    Private Sub WriteValue(c As TdsColumn, v As Object)
        Dim isNull = v Is Nothing OrElse TypeOf v Is DBNull
        Select Case c.Type
            Case IntN
                w.Write(CByte(If(isNull, 0, c.Size)))
                If isNull Then Return
                Select Case c.Size
                    Case 1 : w.Write(CByte(v))
                    Case 2 : w.Write(CShort(v))
                    Case 4 : w.Write(CInt(v))
                    Case Else : w.Write(CLng(v))
                End Select
            Case BitN
                w.Write(CByte(If(isNull, 0, 1)))
                If Not isNull Then w.Write(CByte(If(CBool(v), 1, 0)))
            Case FltN
                w.Write(CByte(If(isNull, 0, c.Size)))
                If isNull Then Return
                If c.Size = 4 Then w.Write(CSng(v)) Else w.Write(CDbl(v))
            Case DateTimeN
                w.Write(CByte(If(isNull, 0, 8)))
                If isNull Then Return
                Dim d As DateTime = If(TypeOf v Is DateTimeOffset, CType(v, DateTimeOffset).LocalDateTime, CDate(v))
                If d.Kind = DateTimeKind.Utc Then d = d.ToLocalTime()
                Dim days = (d.Date - New DateTime(1900, 1, 1)).Days
                Dim ticks = CInt(Math.Round((d - d.Date).Ticks / (TimeSpan.TicksPerSecond / 300.0)))
                If ticks >= 300 * 86400 Then days += 1 : ticks = 0
                w.Write(days) : w.Write(ticks)
            Case DecimalN
                w.Write(CByte(If(isNull, 0, 17)))
                If isNull Then Return
                ' ScaledInteger drops digits beyond the column's scale by integer division (12.349
                ' at scale 2 is sent as 1234, read back as 12.34), where SQL Server rounds when a
                ' value goes to a smaller scale.
                Dim m = ScaledInteger(CDec(v), c.Scale)
                w.Write(CByte(If(m.Sign < 0, 0, 1)))
                Dim bytes = BigInteger.Abs(m).ToByteArray(), buf(15) As Byte
                Array.Copy(bytes, buf, Math.Min(16, bytes.Length))
                w.Write(buf)
            Case Else ' NVarChar, VarBinary
                Dim data As Byte() = Nothing
                If Not isNull Then data = If(c.Type = VarBinary, CType(v, Byte()), Encoding.Unicode.GetBytes(CStr(v)))
                If c.Size <> &HFFFF Then
                    If isNull Then w.Write(CUShort(&HFFFF)) : Return
                    w.Write(CUShort(data.Length)) : w.Write(data)
                ElseIf isNull Then
                    w.Write(ULong.MaxValue)
                Else
                    w.Write(CULng(data.Length))
                    If data.Length > 0 Then w.Write(data.Length) : w.Write(data)
                    w.Write(0)
                End If
        End Select
    End Sub

    ''' <summary>The decimal's digits as an integer at the given scale (12.5 at scale 2 is 1250).</summary>
    Private Shared Function ScaledInteger(d As Decimal, scale As Integer) As BigInteger
        Dim bits = Decimal.GetBits(d)
        Dim m = (New BigInteger(CUInt(bits(2))) << 64) + (New BigInteger(CUInt(bits(1))) << 32) + New BigInteger(CUInt(bits(0)))
        Dim have = (bits(3) >> 16) And 255
        If scale >= have Then m *= BigInteger.Pow(10, scale - have) Else m = BigInteger.Divide(m, BigInteger.Pow(10, have - scale))
        Return If(bits(3) < 0, -m, m)
    End Function
End Class

''' <summary>Type information and value of one RPC parameter or bulk-load column, as the client sent it.</summary>
Public Class TdsType
    Public Type As Byte, Size As Integer, Precision As Byte, Scale As Byte

    Private Shared ReadOnly Latin As Encoding = Encoding.GetEncoding(1252)

    Public Shared Function Read(r As BinaryReader) As TdsType
        Dim t As New TdsType With {.Type = r.ReadByte()}
        Select Case t.Type
            Case &H1F : t.Size = 0                          ' NULL
            Case &H30 : t.Size = 1                          ' tinyint
            Case &H32 : t.Size = 1                          ' bit
            Case &H34 : t.Size = 2                          ' smallint
            Case &H38, &H3A, &H3B, &H7A : t.Size = 4        ' int, smalldatetime, real, smallmoney
            Case &H3C, &H3D, &H3E, &H7F : t.Size = 8        ' money, datetime, float, bigint
            Case &H24, &H26, &H68, &H6D, &H6E, &H6F : t.Size = r.ReadByte()
            Case &H6A, &H6C : t.Size = r.ReadByte() : t.Precision = r.ReadByte() : t.Scale = r.ReadByte()
            Case &H28 : t.Size = 3                          ' date
            Case &H29, &H2A, &H2B : t.Scale = r.ReadByte()  ' time, datetime2, datetimeoffset
            Case &HA5, &HAD : t.Size = r.ReadUInt16()
            ' The five collation bytes that come with char, varchar, text and their N forms are
            ' read past and ignored, and Decode reads the non-Unicode ones as code page 1252
            ' whatever collation was sent, where SQL Server uses that collation's code page.
            Case &HA7, &HAF, &HE7, &HEF : t.Size = r.ReadUInt16() : r.ReadBytes(5)
            Case &H22 : t.Size = r.ReadInt32()
            Case &H23, &H63 : t.Size = r.ReadInt32() : r.ReadBytes(5)
            ' Types outside this list, such as xml, sql_variant, user-defined and table-valued
            ' types, throw here, though SQL Server accepts them as parameters.
            Case Else : Throw New NotSupportedException("TDS type 0x" & t.Type.ToString("X2") & " is not supported.")
        End Select
        Return t
    End Function

    ''' <summary>Reads a value of this type; Nothing for NULL.</summary>
    Public Function ReadValue(r As BinaryReader) As Object
        Select Case Type
            Case &H1F : Return Nothing
            Case &H30, &H32, &H34, &H38, &H3A, &H3B, &H7A, &H3C, &H3D, &H3E, &H7F : Return Fixed(r, Type, Size)
            Case &H24, &H26, &H68, &H6D, &H6E, &H6F
                Dim n = r.ReadByte()
                If n = 0 Then Return Nothing
                Select Case Type
                    Case &H24 : Return New Guid(r.ReadBytes(16))
                    Case &H26 : Return Fixed(r, If(n = 1, &H30, If(n = 2, &H34, If(n = 4, &H38, &H7F))), n)
                    Case &H68 : Return r.ReadByte() <> 0
                    Case &H6D : Return Fixed(r, If(n = 4, &H3B, &H3E), n)
                    Case &H6E : Return Fixed(r, If(n = 4, &H7A, &H3C), n)
                    Case Else : Return Fixed(r, If(n = 4, &H3A, &H3D), n)
                End Select
            Case &H6A, &H6C
                Dim n = r.ReadByte()
                If n = 0 Then Return Nothing
                Dim sign = r.ReadByte(), mag = r.ReadBytes(n - 1)
                Dim m As New BigInteger(mag.Concat(New Byte() {0}).ToArray())
                Dim d = CDec(m) / CDec(BigInteger.Pow(10, Scale))
                Return If(sign = 0, -d, d)
            Case &H28, &H29, &H2A, &H2B
                Dim n = r.ReadByte()
                If n = 0 Then Return Nothing
                Dim b = r.ReadBytes(n), timeLen = If(Type = &H28, 0, If(Scale <= 2, 3, If(Scale <= 4, 4, 5)))
                Dim ticks As Long = 0
                For i = timeLen - 1 To 0 Step -1 : ticks = ticks * 256 + b(i) : Next
                ticks *= CLng(Math.Pow(10, 7 - Scale))
                If Type = &H29 Then Return New TimeSpan(ticks)
                Dim days = b(timeLen) + b(timeLen + 1) * 256 + b(timeLen + 2) * 65536
                Dim d = New DateTime(1, 1, 1).AddDays(days).AddTicks(ticks)
                If Type <> &H2B Then Return d
                Return New DateTimeOffset(d, TimeSpan.Zero).ToOffset(TimeSpan.FromMinutes(BitConverter.ToInt16(b, timeLen + 3)))
            Case &H22, &H23, &H63
                Dim n = r.ReadInt32()
                If n < 0 Then Return Nothing
                Return Decode(r.ReadBytes(n))
            Case Else
                Dim data As Byte()
                If Size = &HFFFF Then
                    data = ReadPlp(r)
                Else
                    Dim n = r.ReadUInt16()
                    data = If(n = &HFFFF, Nothing, r.ReadBytes(n))
                End If
                Return If(data Is Nothing, Nothing, Decode(data))
        End Select
    End Function

    Private Function Decode(data As Byte()) As Object
        Select Case Type
            Case &HE7, &HEF, &H63 : Return Encoding.Unicode.GetString(data)
            Case &HA7, &HAF, &H23 : Return Latin.GetString(data)
            Case Else : Return data
        End Select
    End Function

    Private Shared Function ReadPlp(r As BinaryReader) As Byte()
        Dim total = r.ReadUInt64()
        If total = ULong.MaxValue Then Return Nothing
        Dim ms As New MemoryStream
        Do
            Dim n = r.ReadInt32()
            If n = 0 Then Return ms.ToArray()
            ms.Write(r.ReadBytes(n), 0, n)
        Loop
    End Function

    Private Shared Function Fixed(r As BinaryReader, type As Byte, size As Integer) As Object
        Select Case type
            Case &H30 : Return CShort(r.ReadByte())
            Case &H32 : Return r.ReadByte() <> 0
            Case &H34 : Return r.ReadInt16()
            Case &H38 : Return r.ReadInt32()
            Case &H7F : Return r.ReadInt64()
            Case &H3B : Return r.ReadSingle()
            Case &H3E : Return r.ReadDouble()
            Case &H7A : Return CDec(r.ReadInt32()) / 10000D
            Case &H3C
                Dim hi As Long = r.ReadInt32(), lo As Long = r.ReadUInt32()
                Return CDec((hi << 32) Or lo) / 10000D
            Case &H3A
                Dim days = r.ReadUInt16(), mins = r.ReadUInt16()
                Return New DateTime(1900, 1, 1).AddDays(days).AddMinutes(mins)
            Case Else ' datetime
                Dim days = r.ReadInt32(), ticks = r.ReadInt32()
                Return New DateTime(1900, 1, 1).AddDays(days).AddTicks(CLng(Math.Round(ticks * (TimeSpan.TicksPerSecond / 300.0))))
        End Select
    End Function
End Class
