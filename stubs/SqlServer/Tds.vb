' SQL Server stand-in for this project: the TDS 7.4 wire format (MS-TDS) that Mono's System.Data.SqlClient
' speaks: packets, the reading of LOGIN7/RPC payloads, and the tokens of a server's reply.
Imports System.Numerics

' One TDS connection: reads whole messages and sends replies split into packets.
Class Packets
    Public NetStream As Stream, Size As Integer = 4096, Id As Byte

    Function Read(ByRef type As Byte, ByRef status As Byte) As Byte()
        Dim ms As New MemoryStream, h(7) As Byte, first = True
        Do
            If Not Fill(h) Then Return Nothing
            If first Then type = h(0) : status = h(1) : first = False
            Dim b(h(2) * 256 + h(3) - 9) As Byte
            If Not Fill(b) Then Return Nothing
            ms.Write(b, 0, b.Length)
            If (h(1) And 1) = 1 Then Return ms.ToArray()
        Loop
    End Function

    Function Fill(b As Byte()) As Boolean
        Dim n = 0
        While n < b.Length
            Dim k = NetStream.Read(b, n, b.Length - n)
            If k <= 0 Then Return False
            n += k
        End While
        Return True
    End Function

    Sub Send(type As Byte, data As Byte())
        Dim p = 0, last = False
        Do
            Dim n = Math.Min(Size - 8, data.Length - p)
            last = p + n >= data.Length
            ' The SPID bytes (4 and 5) and the window byte are always sent as zero here, whereas
            ' SQL Server puts the session's SPID in the header of each packet it sends.
            Dim h As Byte() = {type, If(last, 1, 0), (n + 8) >> 8, (n + 8) And 255, 0, 0, Id, 0}
            Id = CByte((Id + 1) And 255)
            NetStream.Write(h, 0, 8) : NetStream.Write(data, p, n) : p += n
        Loop Until last
        NetStream.Flush()
    End Sub
End Class

' Little-endian reader over a request payload.
Class PayloadReader
    Public Payload As Byte(), Pos As Integer
    Sub New(b As Byte(), Optional p As Integer = 0)
        Me.Payload = b : Me.Pos = p
    End Sub
    Function U8() As Integer
        Pos += 1 : Return Payload(Pos - 1)
    End Function
    Function U16() As Integer
        Pos += 2 : Return BitConverter.ToUInt16(Payload, Pos - 2)
    End Function
    Function I32() As Integer
        Pos += 4 : Return BitConverter.ToInt32(Payload, Pos - 4)
    End Function
    Function Bytes(n As Integer) As Byte()
        Dim r(n - 1) As Byte
        Array.Copy(Payload, Pos, r, 0, n) : Pos += n
        Return r
    End Function
    Function Str(chars As Integer) As String
        Pos += chars * 2 : Return Encoding.Unicode.GetString(Payload, Pos - chars * 2, chars * 2)
    End Function
    ' Skips ALL_HEADERS (transaction descriptor etc.) at the start of a batch, RPC or TM request.
    Shared Function AfterHeaders(m As Byte()) As PayloadReader
        Return New PayloadReader(m, BitConverter.ToInt32(m, 0))
    End Function

    ' One RPC parameter value with its TYPE_INFO; t gets the PostgreSQL type it is sent as.
    Function Value(ByRef t As NpgsqlTypes.NpgsqlDbType) As Object
        Dim ty = U8(), n As Integer, data As Byte() = Nothing
        Select Case ty
            Case &H26, &H68, &H6D, &H6F ' INTN BITN FLTN DATETIMN
                Dim ml = U8()
                n = U8()
                Dim b = Bytes(n)
                Select Case ty
                    Case &H68 : t = NpgsqlTypes.NpgsqlDbType.Boolean : If n > 0 Then Return b(0) <> 0
                    Case &H6D : t = NpgsqlTypes.NpgsqlDbType.Double : If n > 0 Then Return If(n = 4, CDbl(BitConverter.ToSingle(b, 0)), BitConverter.ToDouble(b, 0))
                    Case &H6F
                        t = NpgsqlTypes.NpgsqlDbType.Timestamp
                        If n = 4 Then Return New DateTime(1900, 1, 1).AddDays(BitConverter.ToUInt16(b, 0)).AddMinutes(BitConverter.ToUInt16(b, 2))
                        If n = 8 Then Return New DateTime(1900, 1, 1).AddDays(BitConverter.ToInt32(b, 0)).AddMilliseconds(Math.Round(BitConverter.ToUInt32(b, 4) * 10 / 3.0))
                    Case Else
                        t = If(ml = 8, NpgsqlTypes.NpgsqlDbType.Bigint, If(ml = 4, NpgsqlTypes.NpgsqlDbType.Integer, NpgsqlTypes.NpgsqlDbType.Smallint))
                        If n = 8 Then Return BitConverter.ToInt64(b, 0)
                        If n = 4 Then Return BitConverter.ToInt32(b, 0)
                        If n = 2 Then Return BitConverter.ToInt16(b, 0)
                        If n = 1 Then Return CShort(b(0))
                End Select
                Return DBNull.Value
            Case &H6A, &H6C ' DECIMALN NUMERICN
                ' The length and precision bytes of the TYPE_INFO are read and dropped, so only
                ' the scale is used. A value with more digits than Decimal holds overflows in
                ' CDec, while SQL Server accepts up to 38 digits.
                U8() : U8()
                Dim scale = U8()
                n = U8()
                t = NpgsqlTypes.NpgsqlDbType.Numeric
                If n = 0 Then Return DBNull.Value
                Dim sign = U8(), mag = New BigInteger(Bytes(n - 1).Concat(New Byte() {0}).ToArray())
                Dim d = CDec(mag) / CDec(BigInteger.Pow(10, scale))
                Return If(sign = 1, d, -d)
            Case &HE7, &HEF, &HA7, &HAF, &HA5, &HAD ' NVARCHAR NCHAR VARCHAR CHAR VARBINARY BINARY
                Dim max = U16()
                If ty <> &HA5 And ty <> &HAD Then Pos += 5
                If max = &HFFFF Then ' PLP: total length (-1 = NULL), then chunks up to a zero-length one
                    Pos += 8
                    If BitConverter.ToInt64(Payload, Pos - 8) <> -1 Then
                        Dim ms As New MemoryStream
                        Do
                            n = I32()
                            ms.Write(Payload, Pos, n) : Pos += n
                        Loop While n > 0
                        data = ms.ToArray()
                    End If
                Else
                    n = U16()
                    If n <> &HFFFF Then data = Bytes(n)
                End If
            Case &H63, &H23, &H22 ' NTEXT TEXT IMAGE
                I32()
                If ty <> &H22 Then Pos += 5
                n = I32()
                If n <> -1 Then data = Bytes(n)
            Case Else
                ' Only the types listed above are read. Others that SQL Server accepts as RPC
                ' parameters, such as uniqueidentifier, money, date, time or datetime2, are
                ' refused with an exception here.
                Throw New NotSupportedException("parameter type 0x" & Hex(ty) & " is not supported")
        End Select
        If ty = &HA5 Or ty = &HAD Or ty = &H22 Then
            t = NpgsqlTypes.NpgsqlDbType.Bytea
            Return If(data, CObj(DBNull.Value))
        End If
        ' Strings go untyped, so PostgreSQL converts them as SQL Server converts nvarchar: 'True' to bit etc.
        t = NpgsqlTypes.NpgsqlDbType.Unknown
        If data Is Nothing Then Return DBNull.Value
        ' The five collation bytes skipped earlier are never examined, so VARCHAR, CHAR and TEXT
        ' values are always decoded as code page 936. SQL Server instead uses the collation sent
        ' with each value.
        Return If(ty = &HA7 Or ty = &HAF Or ty = &H23, Encoding.GetEncoding(936), Encoding.Unicode).GetString(data)
    End Function
End Class

' A result column as COLMETADATA describes it, with its browse-mode (COLINFO) data.
Class ResultColumn
    Public Name As String, TypeId As Byte, Size As Integer, Prec As Integer, Scale As Integer
    Public Flags As Integer = 9, TableNum As Integer, Status As Integer, Base As String
    Public Oid As UInteger, Att As Integer

    ' PostgreSQL column -> the SQL Server type it is shown as.
    Sub New(c As Npgsql.Schema.NpgsqlDbColumn)
        Name = c.ColumnName : Oid = c.TableOID : Att = If(c.ColumnAttributeNumber, 0)
        Select Case Type.GetTypeCode(c.DataType)
            Case TypeCode.Boolean : TypeId = &H68 : Size = 1
            Case TypeCode.Byte, TypeCode.Int16 : TypeId = &H26 : Size = 2
            Case TypeCode.Int32 : TypeId = &H26 : Size = 4
            Case TypeCode.Int64 : TypeId = &H26 : Size = 8
            Case TypeCode.Single, TypeCode.Double : TypeId = &H6D : Size = 8
            Case TypeCode.Decimal
                TypeId = &H6A : Size = 17 : Prec = Math.Min(If(c.NumericPrecision, 38), 38) : Scale = Math.Min(If(c.NumericScale, 10), Prec)
            Case TypeCode.DateTime : TypeId = &H6F : Size = 8
            Case Else
                If c.DataType Is GetType(Byte()) Then
                    TypeId = &HA5 : Size = &HFFFF
                Else
                    TypeId = &HE7 : Size = If(If(c.ColumnSize, 0) > 0 AndAlso c.ColumnSize <= 4000, c.ColumnSize * 2, &HFFFF)
                End If
        End Select
    End Sub
End Class

' A reply being built: tokens written in order, then sent as one tabular-result message.
Class Tokens
    Public Buffer As New MemoryStream, Writer As BinaryWriter, LastDone As Long = -1, Failed As Boolean
    Shared ReadOnly Collation As Byte() = {4, 8, &HD0, 0, 0} ' Chinese_PRC_CI_AS (code page 936)
    Shared ReadOnly Day0 As New DateTime(1900, 1, 1)

    Sub New()
        Writer = New BinaryWriter(Buffer)
    End Sub
    Sub WriteUnicode(s As String)
        Writer.Write(Encoding.Unicode.GetBytes(If(s, "")))
    End Sub
    Sub BVar(s As String)
        Writer.Write(CByte(Len(s))) : WriteUnicode(s)
    End Sub
    ' A token with a USHORT length before its body.
    Sub Tok(type As Byte, body As Action)
        Writer.Write(type)
        Dim at = Buffer.Position
        Writer.Write(CUShort(0)) : body()
        Dim e = Buffer.Position
        Buffer.Position = at : Writer.Write(CUShort(e - at - 2)) : Buffer.Position = e
    End Sub
    Sub EnvStr(type As Byte, nv As String, ov As String)
        Tok(&HE3, Sub()
                      Writer.Write(type) : BVar(nv) : BVar(ov)
                  End Sub)
    End Sub
    Sub EnvBin(type As Byte, nv As Byte(), ov As Byte())
        Tok(&HE3, Sub()
                      Writer.Write(type) : Writer.Write(CByte(nv.Length)) : Writer.Write(nv) : Writer.Write(CByte(ov.Length)) : Writer.Write(ov)
                  End Sub)
    End Sub
    Sub Err(num As Integer, cls As Integer, msg As String, Optional state As Integer = 1)
        Failed = True
        Tok(&HAA, Sub()
                      Writer.Write(num) : Writer.Write(CByte(state)) : Writer.Write(CByte(cls))
                      ' SQL Server reports its own server name, the procedure that raised the
                      ' error and the failing line. This stub always sends the same fixed server
                      ' name, an empty procedure name and line number 1.
                      Writer.Write(CUShort(Len(msg))) : WriteUnicode(msg) : BVar("studkq") : BVar("") : Writer.Write(1)
                  End Sub)
    End Sub
    Sub Done(tok As Byte, status As Integer, cmd As Integer, count As Long)
        LastDone = Buffer.Position
        Writer.Write(tok) : Writer.Write(CUShort(status)) : Writer.Write(CUShort(cmd)) : Writer.Write(count)
    End Sub
    ' The last DONE of a reply says no more results follow.
    Function Final() As Byte()
        Dim b = Buffer.ToArray()
        If LastDone >= 0 Then b(LastDone + 1) = CByte(b(LastDone + 1) And &HFE)
        Return b
    End Function
    Sub LoginAck(prog As String, ver As Version)
        Tok(&HAD, Sub()
                      ' The TDS version is always sent as 7.4 and the two build bytes as zero,
                      ' whatever the client's LOGIN7 asked for. SQL Server answers with the
                      ' version it agrees to and its real build number.
                      Writer.Write(CByte(1)) : Writer.Write(New Byte() {&H74, 0, 0, 4}) : BVar(prog)
                      Writer.Write(New Byte() {CByte(ver.Major), CByte(Math.Max(ver.Minor, 0)), 0, 0})
                  End Sub)
    End Sub
    Sub Collate()
        EnvBin(7, Collation, {})
    End Sub

    Sub ColMetadata(cols As List(Of ResultColumn))
        Writer.Write(CByte(&H81)) : Writer.Write(CUShort(cols.Count))
        For Each c In cols
            Writer.Write(0) : Writer.Write(CUShort(c.Flags)) : Writer.Write(c.TypeId)
            Select Case c.TypeId
                Case &H6A : Writer.Write(CByte(17)) : Writer.Write(CByte(c.Prec)) : Writer.Write(CByte(c.Scale))
                Case &HE7 : Writer.Write(CUShort(c.Size)) : Writer.Write(Collation)
                Case &HA5 : Writer.Write(CUShort(c.Size))
                Case Else : Writer.Write(CByte(c.Size))
            End Select
            BVar(c.Name)
        Next
    End Sub

    ' Browse mode (SET NO_BROWSETABLE ON): TABNAME and COLINFO after COLMETADATA.
    Sub BrowseInfo(cols As List(Of ResultColumn), tables As List(Of String))
        Tok(&HA4, Sub()
                      For Each t In tables
                          Writer.Write(CByte(1)) : Writer.Write(CUShort(t.Length)) : WriteUnicode(t)
                      Next
                  End Sub)
        Tok(&HA5, Sub()
                      For i = 0 To cols.Count - 1
                          Writer.Write(CByte(i + 1)) : Writer.Write(CByte(cols(i).TableNum)) : Writer.Write(CByte(cols(i).Status))
                          If (cols(i).Status And &H20) <> 0 Then BVar(cols(i).Base)
                      Next
                  End Sub)
    End Sub

    Sub Row(cols As List(Of ResultColumn), r As NpgsqlDataReader)
        Writer.Write(CByte(&HD1))
        For i = 0 To cols.Count - 1
            Dim c = cols(i), v = If(r.IsDBNull(i), Nothing, r.GetValue(i))
            If c.TypeId = &HE7 Or c.TypeId = &HA5 Then
                Dim b As Byte() = Nothing
                If v IsNot Nothing Then b = If(TryCast(v, Byte()), Encoding.Unicode.GetBytes(Convert.ToString(v, Globalization.CultureInfo.InvariantCulture)))
                If c.Size <> &HFFFF Then
                    Writer.Write(CUShort(If(b Is Nothing, &HFFFF, b.Length)))
                    If b IsNot Nothing Then Writer.Write(b)
                ElseIf b Is Nothing Then
                    Writer.Write(-1L)
                Else
                    Writer.Write(CLng(b.Length))
                    If b.Length > 0 Then Writer.Write(b.Length) : Writer.Write(b)
                    Writer.Write(0)
                End If
            ElseIf v Is Nothing Then
                Writer.Write(CByte(0))
            Else
                Writer.Write(CByte(c.Size))
                Select Case c.TypeId
                    Case &H68 : Writer.Write(CByte(If(CBool(v), 1, 0)))
                    Case &H6D : Writer.Write(CDbl(v))
                    Case &H26
                        If c.Size = 2 Then Writer.Write(CShort(v)) Else If c.Size = 4 Then Writer.Write(CInt(v)) Else Writer.Write(CLng(v))
                    Case &H6F
                        Dim d As DateTime = v, ticks = CLng(Math.Round(d.TimeOfDay.Ticks * 3 / 100000.0)) ' 1/300 s
                        Writer.Write((d.Date - Day0).Days + CInt(ticks \ 25920000)) : Writer.Write(CUInt(ticks Mod 25920000))
                    Case &H6A
                        Dim d = Math.Round(CDec(v), c.Scale), m = BigInteger.Abs(New BigInteger(d * CDec(Math.Pow(10, c.Scale))))
                        Dim b(15) As Byte, mb = m.ToByteArray()
                        Array.Copy(mb, b, Math.Min(16, mb.Length))
                        Writer.Write(CByte(If(d < 0, 0, 1))) : Writer.Write(b)
                End Select
            End If
        Next
    End Sub
End Class
