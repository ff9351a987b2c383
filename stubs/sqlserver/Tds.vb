' Stand-in for Microsoft SQL Server: TDS 7.x wire format (packets, response tokens, LOGIN7 and RPC parsing).
Imports System.IO
Imports System.Numerics
Imports System.Text

Public Module TdsConst
    ' Polish_CI_AS: LCID 0x0415, ignore case/kana/width, code page 1250.
    Public ReadOnly Collation As Byte() = {&H15, &H4, &HD0, &H0, &H0}
    Public Const DoneMore As Integer = 1, DoneError As Integer = 2, DoneCount As Integer = &H10, DoneAttn As Integer = &H20
    Public Function CodePageOf(coll As Byte(), off As Integer) As Encoding
        Dim lcid = (coll(off) Or (CInt(coll(off + 1)) << 8) Or ((CInt(coll(off + 2)) And &HF) << 16))
        Select Case lcid
            Case &H405, &H415, &H40E, &H418, &H41A, &H41B, &H424, &H41C : Return Encoding.GetEncoding(1250)
            Case &H419, &H402, &H422, &H423 : Return Encoding.GetEncoding(1251)
            Case Else : Return Encoding.GetEncoding(1252)
        End Select
    End Function
End Module

' Reads and writes whole TDS messages over a stream, splitting replies into packets.
Public Class TdsStream
    Private ReadOnly _s As Stream
    Public PacketSize As Integer = 4096
    Public Spid As Integer
    Public Sub New(s As Stream)
        _s = s
    End Sub
    Private Function ReadExact(n As Integer) As Byte()
        Dim b(n - 1) As Byte, got = 0
        While got < n
            Dim r = _s.Read(b, got, n - got)
            If r <= 0 Then Return Nothing
            got += r
        End While
        Return b
    End Function
    Public Function ReadMessage(ByRef type As Byte, ByRef status As Byte) As Byte()
        Dim ms As New MemoryStream(), first = True
        Do
            Dim hdr = ReadExact(8)
            If hdr Is Nothing Then Return Nothing
            Dim len = (CInt(hdr(2)) << 8) Or hdr(3)
            If first Then type = hdr(0) : status = hdr(1) : first = False
            If len > 8 Then
                Dim body = ReadExact(len - 8)
                If body Is Nothing Then Return Nothing
                ms.Write(body, 0, body.Length)
            End If
            If (hdr(1) And 1) <> 0 Then Exit Do
        Loop
        Return ms.ToArray()
    End Function
    Public Sub Send(type As Byte, data As Byte())
        Dim max = PacketSize - 8, off = 0, id = 1
        Do
            Dim n = Math.Min(max, data.Length - off)
            Dim last = off + n >= data.Length
            Dim buf(n + 7) As Byte
            buf(0) = type : buf(1) = If(last, 1, 0)
            buf(2) = CByte((n + 8) >> 8) : buf(3) = CByte((n + 8) And &HFF)
            buf(4) = CByte((Spid >> 8) And &HFF) : buf(5) = CByte(Spid And &HFF)
            buf(6) = CByte(id And &HFF) : buf(7) = 0
            Buffer.BlockCopy(data, off, buf, 8, n)
            _s.Write(buf, 0, buf.Length)
            off += n : id += 1
        Loop While off < data.Length
        _s.Flush()
    End Sub
End Class

Public Enum ColKind
    Bit
    Int
    BigInt
    Float
    Real
    Dec
    NVar
    NVarMax
    VarBin
    VarBinMax
    DateTime
End Enum

Public Class ColInfo
    Public Name As String, Kind As ColKind, Scale As Integer
End Class

' Builds the token stream of one reply.
Public Class TokenWriter
    Public ReadOnly Ms As New MemoryStream()
    Public ReadOnly W As BinaryWriter
    Public LastDonePos As Long = -1
    Public Sub New()
        W = New BinaryWriter(Ms)
    End Sub
    Public Sub BVarChar(s As String)
        s = If(s, "")
        If s.Length > 255 Then s = s.Substring(0, 255)
        W.Write(CByte(s.Length)) : W.Write(Encoding.Unicode.GetBytes(s))
    End Sub
    Public Sub USVarChar(s As String)
        s = If(s, "")
        W.Write(CUShort(Math.Min(s.Length, 65535))) : W.Write(Encoding.Unicode.GetBytes(s))
    End Sub
    Private Sub WithLen(token As Byte, body As Action(Of TokenWriter))
        Dim t As New TokenWriter()
        body(t)
        Dim b = t.Ms.ToArray()
        W.Write(token) : W.Write(CUShort(b.Length)) : W.Write(b)
    End Sub
    Public Sub EnvChange(type As Byte, newV As String, oldV As String)
        WithLen(&HE3, Sub(t)
                          t.W.Write(type) : t.BVarChar(newV) : t.BVarChar(oldV)
                      End Sub)
    End Sub
    Public Sub EnvChangeBytes(type As Byte, newB As Byte(), oldB As Byte())
        WithLen(&HE3, Sub(t)
                          t.W.Write(type)
                          t.W.Write(CByte(newB.Length)) : t.W.Write(newB)
                          t.W.Write(CByte(oldB.Length)) : t.W.Write(oldB)
                      End Sub)
    End Sub
    Public Sub Message(isError As Boolean, number As Integer, state As Byte, cls As Byte, msg As String)
        WithLen(If(isError, CByte(&HAA), CByte(&HAB)), Sub(t)
                                                           t.W.Write(number) : t.W.Write(state) : t.W.Write(cls)
                                                           t.USVarChar(msg) : t.BVarChar("SQLSTUB") : t.BVarChar("") : t.W.Write(1)
                                                       End Sub)
    End Sub
    Public Sub LoginAck()
        WithLen(&HAD, Sub(t)
                          t.W.Write(CByte(1)) : t.W.Write(New Byte() {&H74, 0, 0, 4})
                          t.BVarChar("Microsoft SQL Server") : t.W.Write(New Byte() {15, 0, 7, &HD0})
                      End Sub)
    End Sub
    Public Sub Done(token As Byte, status As Integer, curCmd As Integer, count As Long)
        W.Write(token)
        LastDonePos = Ms.Position
        W.Write(CUShort(status)) : W.Write(CUShort(curCmd)) : W.Write(count)
    End Sub
    ' Clears the MORE bit of the last DONE token written (end of the reply).
    Public Sub FinishDone()
        If LastDonePos < 0 Then Done(&HFD, 0, 0, 0) : Return
        W.Flush()
        Dim save = Ms.Position
        Ms.Position = LastDonePos
        Dim b1 = Ms.ReadByte()
        Ms.Position = LastDonePos
        Ms.WriteByte(CByte(b1 And &HFE))
        Ms.Position = save
    End Sub
    Public Sub ReturnStatus(v As Integer)
        W.Write(CByte(&H79)) : W.Write(v)
    End Sub

    Public Sub ColMetadata(cols As List(Of ColInfo))
        W.Write(CByte(&H81)) : W.Write(CUShort(cols.Count))
        For Each c In cols
            W.Write(0) : W.Write(CUShort(&H9))
            Select Case c.Kind
                Case ColKind.Bit : W.Write(CByte(&H68)) : W.Write(CByte(1))
                Case ColKind.Int : W.Write(CByte(&H26)) : W.Write(CByte(4))
                Case ColKind.BigInt : W.Write(CByte(&H26)) : W.Write(CByte(8))
                Case ColKind.Float : W.Write(CByte(&H6D)) : W.Write(CByte(8))
                Case ColKind.Real : W.Write(CByte(&H6D)) : W.Write(CByte(4))
                Case ColKind.Dec : W.Write(CByte(&H6A)) : W.Write(CByte(17)) : W.Write(CByte(38)) : W.Write(CByte(c.Scale))
                Case ColKind.NVar : W.Write(CByte(&HE7)) : W.Write(CUShort(8000)) : W.Write(Collation)
                Case ColKind.NVarMax : W.Write(CByte(&HE7)) : W.Write(CUShort(&HFFFF)) : W.Write(Collation)
                Case ColKind.VarBin : W.Write(CByte(&HA5)) : W.Write(CUShort(8000))
                Case ColKind.VarBinMax : W.Write(CByte(&HA5)) : W.Write(CUShort(&HFFFF))
                Case ColKind.DateTime : W.Write(CByte(&H6F)) : W.Write(CByte(8))
            End Select
            BVarChar(c.Name)
        Next
    End Sub

    Public Sub Row(cols As List(Of ColInfo), vals As Object())
        W.Write(CByte(&HD1))
        For i = 0 To cols.Count - 1
            Dim v = vals(i), c = cols(i), isNull = v Is Nothing OrElse TypeOf v Is DBNull
            Select Case c.Kind
                Case ColKind.Bit
                    If isNull Then W.Write(CByte(0)) Else W.Write(CByte(1)) : W.Write(CByte(If(CBool(v), 1, 0)))
                Case ColKind.Int
                    If isNull Then W.Write(CByte(0)) Else W.Write(CByte(4)) : W.Write(CInt(v))
                Case ColKind.BigInt
                    If isNull Then W.Write(CByte(0)) Else W.Write(CByte(8)) : W.Write(CLng(v))
                Case ColKind.Float
                    If isNull Then W.Write(CByte(0)) Else W.Write(CByte(8)) : W.Write(CDbl(v))
                Case ColKind.Real
                    If isNull Then W.Write(CByte(0)) Else W.Write(CByte(4)) : W.Write(CSng(v))
                Case ColKind.Dec
                    If isNull Then
                        W.Write(CByte(0))
                    Else
                        Dim d = CDec(v)
                        Dim bits = Decimal.GetBits(d), sc = (bits(3) >> 16) And &HFF
                        Dim mag = New BigInteger(CUInt(bits(0))) + (New BigInteger(CUInt(bits(1))) << 32) + (New BigInteger(CUInt(bits(2))) << 64)
                        If c.Scale > sc Then mag *= BigInteger.Pow(10, c.Scale - sc) Else If c.Scale < sc Then mag /= BigInteger.Pow(10, sc - c.Scale)
                        Dim mb = mag.ToByteArray(), buf(15) As Byte
                        Array.Copy(mb, buf, Math.Min(16, mb.Length))
                        W.Write(CByte(17)) : W.Write(CByte(If(d < 0, 0, 1))) : W.Write(buf)
                    End If
                Case ColKind.NVar
                    If isNull Then
                        W.Write(CUShort(&HFFFF))
                    Else
                        Dim b = Encoding.Unicode.GetBytes(CStr(v)) : W.Write(CUShort(b.Length)) : W.Write(b)
                    End If
                Case ColKind.NVarMax, ColKind.VarBinMax
                    If isNull Then
                        W.Write(ULong.MaxValue)
                    Else
                        Dim b = If(c.Kind = ColKind.NVarMax, Encoding.Unicode.GetBytes(CStr(v)), DirectCast(v, Byte()))
                        W.Write(CULng(b.Length))
                        If b.Length > 0 Then W.Write(b.Length) : W.Write(b)
                        W.Write(0)
                    End If
                Case ColKind.VarBin
                    If isNull Then
                        W.Write(CUShort(&HFFFF))
                    Else
                        Dim b = DirectCast(v, Byte()) : W.Write(CUShort(b.Length)) : W.Write(b)
                    End If
                Case ColKind.DateTime
                    If isNull Then
                        W.Write(CByte(0))
                    Else
                        Dim dt = CDate(v)
                        Dim days = CInt((dt.Date - New Date(1900, 1, 1)).TotalDays)
                        Dim ticks = CLng(Math.Round(dt.TimeOfDay.Ticks / 10000.0 * 0.3))
                        If ticks >= 25920000 Then days += 1 : ticks -= 25920000
                        W.Write(CByte(8)) : W.Write(days) : W.Write(CUInt(ticks))
                    End If
            End Select
        Next
    End Sub
End Class

' Little-endian reader over one request message.
Public Class TdsReader
    Public ReadOnly D As Byte()
    Public Pos As Integer
    Public Sub New(d As Byte(), pos As Integer)
        Me.D = d : Me.Pos = pos
    End Sub
    Public ReadOnly Property Eof As Boolean
        Get
            Return Pos >= D.Length
        End Get
    End Property
    Public Function U8() As Integer
        Pos += 1 : Return D(Pos - 1)
    End Function
    Public Function U16() As Integer
        Pos += 2 : Return BitConverter.ToUInt16(D, Pos - 2)
    End Function
    Public Function I32() As Integer
        Pos += 4 : Return BitConverter.ToInt32(D, Pos - 4)
    End Function
    Public Function Bytes(n As Integer) As Byte()
        Dim b(n - 1) As Byte
        Array.Copy(D, Pos, b, 0, n) : Pos += n : Return b
    End Function
    Public Function UStr(nChars As Integer) As String
        Dim s = Encoding.Unicode.GetString(D, Pos, nChars * 2) : Pos += nChars * 2 : Return s
    End Function
    Public Sub SkipAllHeaders()
        If D.Length >= 4 Then
            Dim total = BitConverter.ToInt32(D, 0)
            If total >= 4 AndAlso total <= D.Length Then Pos = total
        End If
    End Sub
    Private Function Plp() As Byte()
        Dim total = BitConverter.ToUInt64(D, Pos) : Pos += 8
        If total = ULong.MaxValue Then Return Nothing
        Dim ms As New MemoryStream()
        Do
            Dim n = I32()
            If n = 0 Then Exit Do
            ms.Write(D, Pos, n) : Pos += n
        Loop
        Return ms.ToArray()
    End Function
    Private Function IntOf(b As Byte()) As Object
        Select Case b.Length
            Case 1 : Return CInt(b(0))
            Case 2 : Return CInt(BitConverter.ToInt16(b, 0))
            Case 4 : Return BitConverter.ToInt32(b, 0)
            Case Else : Return BitConverter.ToInt64(b, 0)
        End Select
    End Function
    Private Shared Function DateTimeOf(b As Byte()) As Object
        If b.Length = 4 Then Return New Date(1900, 1, 1).AddDays(BitConverter.ToUInt16(b, 0)).AddMinutes(BitConverter.ToUInt16(b, 2))
        Return New Date(1900, 1, 1).AddDays(BitConverter.ToInt32(b, 0)).AddTicks(CLng(BitConverter.ToUInt32(b, 4) * 100000L / 3))
    End Function
    Private Shared Function DateOf(b As Byte(), off As Integer) As Date
        Return New Date(1, 1, 1).AddDays(b(off) Or (CInt(b(off + 1)) << 8) Or (CInt(b(off + 2)) << 16))
    End Function
    Private Shared Function TimeTicks(b As Byte(), n As Integer, scale As Integer) As Long
        Dim v As Long = 0
        For k = n - 1 To 0 Step -1 : v = (v << 8) Or b(k) : Next
        Return CLng(v * Math.Pow(10, 7 - scale))
    End Function

    ' Reads TYPE_INFO followed by the value of one RPC parameter. Returns DBNull for NULL.
    Public Function TypedValue() As Object
        Dim t = U8()
        Select Case t
            Case &H30 : Return CInt(U8())
            Case &H32 : Return U8() <> 0
            Case &H34 : Return CInt(BitConverter.ToInt16(Bytes(2), 0))
            Case &H38 : Return I32()
            Case &H7F : Return BitConverter.ToInt64(Bytes(8), 0)
            Case &H3E : Return BitConverter.ToDouble(Bytes(8), 0)
            Case &H3B : Return CDbl(BitConverter.ToSingle(Bytes(4), 0))
            Case &H3D : Return DateTimeOf(Bytes(8))
            Case &H3A : Return DateTimeOf(Bytes(4))
            Case &H26, &H68, &H6D, &H6F, &H6E, &H24
                U8()
                Dim n = U8()
                If n = 0 Then Return DBNull.Value
                Dim b = Bytes(n)
                Select Case t
                    Case &H26 : Return IntOf(b)
                    Case &H68 : Return b(0) <> 0
                    Case &H6D : Return If(n = 4, CDbl(BitConverter.ToSingle(b, 0)), BitConverter.ToDouble(b, 0))
                    Case &H6F : Return DateTimeOf(b)
                    Case &H24 : Return New Guid(b)
                    Case Else
                        If n = 4 Then Return BitConverter.ToInt32(b, 0) / 10000D
                        Return ((CLng(BitConverter.ToInt32(b, 0)) << 32) Or BitConverter.ToUInt32(b, 4)) / 10000D
                End Select
            Case &H6A, &H6C, &H37, &H3F
                U8() : U8()
                Dim scale = U8(), n = U8()
                If n = 0 Then Return DBNull.Value
                Dim sign = U8(), mb = Bytes(n - 1)
                Dim mag = New BigInteger(mb.Concat(New Byte() {0}).ToArray())
                Dim d = CDec(mag) / CDec(Math.Pow(10, scale))
                Return If(sign = 0, -d, d)
            Case &H28
                Dim n = U8()
                If n = 0 Then Return DBNull.Value
                Return DateOf(Bytes(3), 0)
            Case &H29, &H2A, &H2B
                Dim scale = U8(), n = U8()
                If n = 0 Then Return DBNull.Value
                Dim b = Bytes(n)
                Dim tl = If(scale <= 2, 3, If(scale <= 4, 4, 5))
                If t = &H29 Then Return New TimeSpan(TimeTicks(b, tl, scale))
                Return DateOf(b, tl).AddTicks(TimeTicks(b, tl, scale))
            Case &HE7, &HEF, &HA7, &HAF, &HA5, &HAD
                Dim maxLen = U16()
                Dim enc As Encoding = Nothing
                If t = &HE7 OrElse t = &HEF Then enc = Encoding.Unicode
                If t = &HA7 OrElse t = &HAF Then enc = CodePageOf(D, Pos)
                If enc IsNot Nothing Then Pos += 5
                Dim b As Byte()
                If maxLen = &HFFFF Then
                    b = Plp()
                Else
                    Dim n = U16()
                    b = If(n = &HFFFF, Nothing, Bytes(n))
                End If
                If b Is Nothing Then Return DBNull.Value
                If enc Is Nothing Then Return b
                Return enc.GetString(b)
            Case &H22, &H23, &H63
                I32()
                Dim enc As Encoding = Nothing
                If t = &H63 Then enc = Encoding.Unicode
                If t = &H23 Then enc = CodePageOf(D, Pos)
                If enc IsNot Nothing Then Pos += 5
                Dim n = I32()
                If n = -1 Then Return DBNull.Value
                Dim b = Bytes(n)
                If enc Is Nothing Then Return b
                Return enc.GetString(b)
            Case Else
                Throw New NotSupportedException("Parameter type 0x" & t.ToString("X2") & " is not supported by the stand-in")
        End Select
    End Function
End Class
