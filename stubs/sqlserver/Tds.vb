' Stand-in for Microsoft SQL Server: TDS 7.x wire format (packets, response tokens, LOGIN7 and RPC parsing).
Imports System.IO
Imports System.Text

Public Module TdsConst
    ' Polish_CI_AS: LCID 0x0415, ignore case/kana/width, code page 1250.
    Public ReadOnly Collation As Byte() = {&H15, &H4, &HD0, &H0, &H0}
    Public Const DoneMore As Integer = 1, DoneError As Integer = 2, DoneCount As Integer = &H10, DoneAttn As Integer = &H20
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
    NVar
    VarBin
    DateTime
End Enum

Public Class ColInfo
    Public Name As String, Kind As ColKind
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
        W.Write(CByte(s.Length)) : W.Write(Encoding.Unicode.GetBytes(s))
    End Sub
    Public Sub USVarChar(s As String)
        W.Write(CUShort(s.Length)) : W.Write(Encoding.Unicode.GetBytes(s))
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
                Case ColKind.NVar : W.Write(CByte(&HE7)) : W.Write(CUShort(8000)) : W.Write(Collation)
                Case ColKind.VarBin : W.Write(CByte(&HA5)) : W.Write(CUShort(8000))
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
                Case ColKind.NVar
                    If isNull Then
                        W.Write(CUShort(&HFFFF))
                    Else
                        Dim b = Encoding.Unicode.GetBytes(CStr(v)) : W.Write(CUShort(b.Length)) : W.Write(b)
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
                        ' No range check is made here: SQL Server's datetime starts in 1753, but
                        ' an earlier date is sent as a negative day count from 1900.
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
        ' The ALL_HEADERS block, with its transaction descriptor, is skipped unread, whereas SQL
        ' Server uses that descriptor to tie the request to a transaction.
        Pos = BitConverter.ToInt32(D, 0)
    End Sub
    ' Reads TYPE_INFO followed by the value of one RPC parameter (the types Mono's SqlClient sends for the
    ' program's parameters: int, bit, nvarchar, varchar, image, text). Returns DBNull for NULL.
    Public Function TypedValue() As Object
        Dim t = U8()
        Select Case t
            Case &H26, &H68
                U8()
                Dim n = U8()
                If n = 0 Then Return DBNull.Value
                If t = &H68 Then Return U8() <> 0
                Return I32()
            Case &HE7, &HA7
                ' The collation bytes are skipped, so varchar text is always decoded as code page
                ' 1250 whatever collation the client sent, unlike in SQL Server.
                U16() : Pos += 5
                Dim n = U16()
                If n = &HFFFF Then Return DBNull.Value
                Return If(t = &HE7, Encoding.Unicode, Encoding.GetEncoding(1250)).GetString(Bytes(n))
            Case &H22, &H23
                I32()
                If t = &H23 Then Pos += 5
                Dim n = I32()
                If n = -1 Then Return DBNull.Value
                If t = &H22 Then Return Bytes(n)
                Return Encoding.GetEncoding(1250).GetString(Bytes(n))
            Case Else
                Throw New NotSupportedException("Parameter type 0x" & t.ToString("X2") & " is not supported by the stand-in")
        End Select
    End Function
End Class
