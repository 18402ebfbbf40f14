' Stand-in for Microsoft SQL Server used to run MiviRel on this machine.
' TDS 7.4 pieces: packets, the tokens sent back to SqlClient, and the typed RPC parameters it sends.
Imports System.Globalization
Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions

' The type of a result column. K: s string, i int, d decimal, t datetime, b bit, f float.
Public Class ColT
    Public Name As String = "", K As Char = "s"c, P As Byte = 18, S As Byte = 0, L As Byte = 4

    ' From a declared type as the SQLite file keeps it (see Catalog.TxTable): varchar, int, decimal_18_2, datetime_text...
    Public Shared Function FromDecl(decl As String) As ColT
        Dim d = decl.ToLowerInvariant(), c As New ColT
        If d.Contains("date") OrElse d.Contains("time") Then
            c.K = "t"c
        ElseIf d.Contains("char") OrElse d.Contains("text") Then
            c.K = "s"c
        ElseIf d.Contains("int") Then
            c.K = "i"c : If d.StartsWith("bigint") Then c.L = 8
        ElseIf d.StartsWith("bit") Then
            c.K = "b"c
        ElseIf d.Contains("money") Then
            c.K = "d"c : c.P = 19 : c.S = 4
        ElseIf d.StartsWith("dec") OrElse d.StartsWith("numeric") Then
            c.K = "d"c
            Dim m = Regex.Match(d, "(\d+)(?:_(\d+))?")
            If m.Success Then c.P = CByte(m.Groups(1).Value) : c.S = If(m.Groups(2).Success, CByte(m.Groups(2).Value), 0)
        ElseIf d.StartsWith("float") OrElse d.StartsWith("real") Then
            c.K = "f"c
        End If
        Return c
    End Function
End Class

' Builds the token stream of one reply.
Public Class TdsOut
    Public M As New MemoryStream
    Shared ReadOnly Coll As Byte() = {&H9, &H4, &HD0, &H0, &H34} ' SQL_Latin1_General_CP1_CI_AS

    Sub B(ParamArray v As Byte())
        M.Write(v, 0, v.Length)
    End Sub
    Sub U16(v As Integer)
        B(CByte(v And 255), CByte((v >> 8) And 255))
    End Sub
    Sub I32(v As Integer)
        B(BitConverter.GetBytes(v))
    End Sub
    Sub Chars(s As String)
        B(Encoding.Unicode.GetBytes(s))
    End Sub
    Sub BVar(s As String)
        B(CByte(s.Length)) : Chars(s)
    End Sub

    Sub Env(type As Byte, nv As String, ov As String)
        B(&HE3) : U16(3 + 2 * (nv.Length + ov.Length)) : B(type) : BVar(nv) : BVar(ov)
    End Sub
    Sub EnvCollation()
        B(&HE3) : U16(8) : B(7, 5) : B(Coll) : B(0)
    End Sub
    Sub LoginAck()
        Const prog = "Microsoft SQL Server"
        B(&HAD) : U16(10 + 2 * prog.Length) : B(1, &H74, 0, 0, 4) : BVar(prog) : B(16, 0, 0, 0)
    End Sub
    ' DONE (&HFD), DONEPROC (&HFE) or DONEINPROC (&HFF). Status: 1 more, 2 error, &H10 count, &H20 attention.
    Sub Done(tok As Byte, status As Integer, cmd As Integer, count As Long)
        B(tok) : U16(status) : U16(cmd) : B(BitConverter.GetBytes(count))
    End Sub
    Sub Err(num As Integer, cls As Byte, msg As String)
        B(&HAA) : U16(16 + 2 * msg.Length + 2 * Environment.MachineName.Length)
        I32(num) : B(1, cls) : U16(msg.Length) : Chars(msg) : BVar(Environment.MachineName) : BVar("") : I32(1)
    End Sub

    Sub ColMeta(cols As List(Of ColT))
        B(&H81) : U16(cols.Count)
        For Each c In cols
            ' Each column goes out with user type 0 and flags 1, so every column is marked
            ' nullable, whereas SQL Server marks columns declared NOT NULL as not nullable.
            I32(0) : U16(1)
            Select Case c.K
                ' Every string column is described as nvarchar of 8000 bytes (4000 characters)
                ' with the single collation in Coll, whatever its declared length. SQL Server
                ' describes each column with its own type, length and collation.
                Case "s"c : B(&HE7) : U16(8000) : B(Coll)
                Case "i"c : B(&H26, c.L)
                Case "d"c : B(&H6A, 17, c.P, c.S)
                Case "t"c : B(&H6F, 8)
                Case "b"c : B(&H68, 1)
                Case "f"c : B(&H6D, 8)
            End Select
            BVar(c.Name)
        Next
    End Sub

    Sub Row(cols As List(Of ColT), vals As Object())
        B(&HD1)
        For i = 0 To cols.Count - 1
            Dim c = cols(i), v = vals(i)
            If v Is Nothing OrElse TypeOf v Is DBNull Then
                If c.K = "s"c Then U16(&HFFFF) Else B(0)
                Continue For
            End If
            Select Case c.K
                Case "s"c
                    Dim s = If(TypeOf v Is Double, CDbl(v).ToString("R", CultureInfo.InvariantCulture), Convert.ToString(v, CultureInfo.InvariantCulture))
                    ' Text longer than 4000 characters is cut off without any error or warning,
                    ' whereas SQL Server returns the stored value whole.
                    If s.Length > 4000 Then s = s.Substring(0, 4000)
                    U16(2 * s.Length) : Chars(s)
                Case "i"c
                    Dim n = CLng(Num(v))
                    If c.L = 8 Then B(8) : B(BitConverter.GetBytes(n)) Else B(4) : I32(CInt(n))
                Case "b"c : B(1, If(Num(v) <> 0, 1, 0))
                Case "f"c : B(8) : B(BitConverter.GetBytes(CDbl(Num(v))))
                Case "d"c
                    Dim d = Math.Round(Num(v), c.S, MidpointRounding.AwayFromZero)
                    Dim bits = Decimal.GetBits(Decimal.Truncate(Math.Abs(d) * CDec(10 ^ c.S)))
                    B(17, If(d < 0, 0, 1)) : I32(bits(0)) : I32(bits(1)) : I32(bits(2)) : I32(0)
                Case "t"c
                    Dim t As DateTime
                    If Not ParseDT(v.ToString(), t) Then B(0) : Continue For
                    B(8) : I32((t.Date - New DateTime(1900, 1, 1)).Days)
                    I32(CInt(Math.Round(t.TimeOfDay.TotalMilliseconds * 0.3)))
            End Select
        Next
    End Sub

    ' A number stored by SQLite (integer, real, or text such as '4,525.00') as a Decimal.
    Shared Function Num(v As Object) As Decimal
        If TypeOf v Is String Then
            Dim d As Decimal
            Decimal.TryParse(CStr(v).Replace(",", "").Trim(), NumberStyles.Float, CultureInfo.InvariantCulture, d)
            Return d
        End If
        Return Convert.ToDecimal(v, CultureInfo.InvariantCulture)
    End Function

    Shared ReadOnly Fmts As String() = {"yyyy-MM-dd HH:mm:ss.fff", "yyyyMMdd", "yyyy-MM-dd", "yyyy-MM-dd HH:mm:ss",
        "yyyyMMdd HH:mm:ss", "yyyyMMdd HH:mm:ss.fff", "yyyy-MM-ddTHH:mm:ss", "yyyy-MM-ddTHH:mm:ss.fff", "yyyy-MM-dd HH:mm"}
    Shared Function ParseDT(s As String, ByRef t As DateTime) As Boolean
        Return DateTime.TryParseExact(s.Trim(), Fmts, CultureInfo.InvariantCulture, DateTimeStyles.None, t) OrElse
               DateTime.TryParse(s, CultureInfo.InvariantCulture, DateTimeStyles.None, t)
    End Function
    ' Datetimes are stored as sortable text; anything else is left as it is.
    Shared Function NormDT(v As Object) As Object
        Dim t As DateTime
        If TypeOf v Is String AndAlso ParseDT(CStr(v), t) Then Return DT(t)
        Return v
    End Function
    Shared Function DT(t As DateTime) As String
        Return t.ToString("yyyy-MM-dd HH:mm:ss.fff", CultureInfo.InvariantCulture)
    End Function
End Class

' Reads what the client sends: packets, and the typed values of RPC parameters.
Public Class TdsIn
    Public D As Byte(), P As Integer

    ' One message (one or more packets up to end-of-message); Nothing when the client has gone.
    Shared Function Read(s As Stream, ByRef type As Byte) As Byte()
        Dim m As New MemoryStream, h(7) As Byte
        Do
            If Not Fill(s, h) Then Return Nothing
            type = h(0)
            Dim body((h(2) * 256 + h(3)) - 9) As Byte
            If Not Fill(s, body) Then Return Nothing
            m.Write(body, 0, body.Length)
        Loop Until (h(1) And 1) <> 0
        Return m.ToArray()
    End Function
    Shared Function Fill(s As Stream, buf As Byte()) As Boolean
        Try
            s.ReadExactly(buf, 0, buf.Length) : Return True
        Catch ex As EndOfStreamException
            Return False
        End Try
    End Function
    Shared Sub Send(s As Stream, data As Byte())
        Dim i = 0, id = 1
        Do
            Dim n = Math.Min(4088, data.Length - i), last = i + n >= data.Length
            s.Write({4, If(last, 1, 0), CByte((n + 8) >> 8), CByte((n + 8) And 255), 0, 51, CByte(id And 255), 0}, 0, 8)
            s.Write(data, i, n) : i += n : id += 1
            If last Then Exit Do
        Loop
    End Sub

    Function B() As Byte
        P += 1 : Return D(P - 1)
    End Function
    Function U16() As Integer
        P += 2 : Return D(P - 2) Or (CInt(D(P - 1)) << 8)
    End Function
    Function Bytes(n As Integer) As Byte()
        Dim r(n - 1) As Byte
        Array.Copy(D, P, r, 0, n) : P += n : Return r
    End Function
    Function Str(chars As Integer) As String
        Return Encoding.Unicode.GetString(Bytes(2 * chars))
    End Function

    ' TYPE_INFO and value of one parameter, as Long, Double, String (datetimes as sortable text), Byte() or Nothing.
    Function Value() As Object
        Dim tp = B()
        Select Case tp
            Case &H26, &H68, &H6D, &H6E, &H6F ' INTN BITN FLTN MONEYN DATETIMN
                B() : Return Fixed(tp, Bytes(B()))
            Case &H30, &H32 : Return Fixed(tp, Bytes(1))
            Case &H34 : Return Fixed(tp, Bytes(2))
            Case &H38, &H3B, &H3A, &H7A : Return Fixed(tp, Bytes(4))
            Case &H7F, &H3E, &H3C, &H3D : Return Fixed(tp, Bytes(8))
            Case &H6A, &H6C ' DECIMALN NUMERICN
                B() : B() : Dim sc = B(), n = B()
                If n = 0 Then Return Nothing
                Dim pos = B() = 1, v As Decimal = 0, raw = Bytes(n - 1)
                For i = raw.Length - 1 To 0 Step -1 : v = v * 256 + raw(i) : Next
                v /= CDec(10 ^ sc)
                Return CDbl(If(pos, v, -v))
            Case &HE7, &HEF, &HA7, &HAF, &HA5, &HAD ' strings and binaries
                Dim max = U16()
                If tp <> &HA5 AndAlso tp <> &HAD Then Bytes(5)
                Dim data As Byte()
                If max = &HFFFF Then ' PLP
                    Dim total = BitConverter.ToInt64(Bytes(8), 0)
                    If total = -1 Then Return Nothing
                    Dim ms As New MemoryStream
                    Do
                        Dim n = BitConverter.ToInt32(Bytes(4), 0)
                        If n = 0 Then Exit Do
                        ms.Write(Bytes(n), 0, n)
                    Loop
                    data = ms.ToArray()
                Else
                    Dim n = U16()
                    If n = &HFFFF Then Return Nothing
                    data = Bytes(n)
                End If
                If tp = &HE7 OrElse tp = &HEF Then Return Encoding.Unicode.GetString(data)
                If tp = &HA7 OrElse tp = &HAF Then Return Encoding.GetEncoding(1252).GetString(data)
                Return data
            Case &H63, &H23, &H22 ' NTEXT TEXT IMAGE
                Bytes(4)
                If tp <> &H22 Then Bytes(5)
                Dim n = BitConverter.ToInt32(Bytes(4), 0)
                If n < 0 Then Return Nothing
                Dim data = Bytes(n)
                Return If(tp = &H63, Encoding.Unicode.GetString(data), If(tp = &H23, CObj(Encoding.GetEncoding(1252).GetString(data)), data))
            Case &H28 ' DATEN
                Dim n = B()
                If n = 0 Then Return Nothing
                Dim r = Bytes(3)
                Return TdsOut.DT(New DateTime(1, 1, 1).AddDays(r(0) + r(1) * 256 + r(2) * 65536))
            Case &H2A ' DATETIME2N
                Dim sc = B(), n = B()
                If n = 0 Then Return Nothing
                Dim r = Bytes(n), t As Long = 0
                For i = n - 4 To 0 Step -1 : t = t * 256 + r(i) : Next
                Return TdsOut.DT(New DateTime(1, 1, 1).AddDays(r(n - 3) + r(n - 2) * 256 + r(n - 1) * 65536).AddTicks(t * CLng(10 ^ (7 - sc))))
            Case &H24 ' GUID
                B() : Dim n = B()
                Return If(n = 0, Nothing, New Guid(Bytes(n)).ToString().ToUpperInvariant())
        End Select
        ' Parameter types not handled above, such as time, datetimeoffset or table-valued
        ' parameters, end in error 50000 here, while SQL Server accepts them.
        Throw New SqlErr(50000, "Parameter type " & tp & " is not supported.")
    End Function

    Shared Function Fixed(tp As Byte, r As Byte()) As Object
        Dim n = r.Length
        If n = 0 Then Return Nothing
        Select Case tp
            Case &H6D, &H3B, &H3E : Return If(n = 4, CDbl(BitConverter.ToSingle(r, 0)), BitConverter.ToDouble(r, 0))
            Case &H6E, &H3C, &H7A
                Return If(n = 4, BitConverter.ToInt32(r, 0), (CLng(BitConverter.ToInt32(r, 0)) << 32) Or BitConverter.ToUInt32(r, 4)) / 10000.0
            Case &H6F, &H3D, &H3A
                Dim t = New DateTime(1900, 1, 1)
                If n = 4 Then Return TdsOut.DT(t.AddDays(BitConverter.ToUInt16(r, 0)).AddMinutes(BitConverter.ToUInt16(r, 2)))
                Return TdsOut.DT(t.AddDays(BitConverter.ToInt32(r, 0)).AddMilliseconds(Math.Round(BitConverter.ToUInt32(r, 4) / 0.3)))
        End Select
        Select Case n
            Case 1 : Return CLng(r(0))
            Case 2 : Return CLng(BitConverter.ToInt16(r, 0))
            Case 4 : Return CLng(BitConverter.ToInt32(r, 0))
            Case Else : Return BitConverter.ToInt64(r, 0)
        End Select
    End Function
End Class

' An error sent to the client as an ERROR token.
Public Class SqlErr
    Inherits Exception
    Public Num As Integer, Cls As Byte
    Sub New(num As Integer, msg As String, Optional cls As Byte = 16)
        MyBase.New(msg) : Me.Num = num : Me.Cls = cls
    End Sub
End Class
