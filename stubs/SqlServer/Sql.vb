' Stand-in for Microsoft SQL Server used to run MiviRel on this machine.
' T-SQL text: tokens, statements, and their translation to SQLite, as far as MiviRel and its db/ scripts need.
Imports System.Text

' A token. K: w word (names, keywords, @variables), q quoted name, s string literal, n number, o operator.
Public Class Tok
    Public K As Char, T As String
    Sub New(k As Char, t As String)
        Me.K = k : Me.T = t
    End Sub
    Function IsWord(ParamArray words As String()) As Boolean
        Return K = "w"c AndAlso words.Any(Function(w) String.Equals(T, w, StringComparison.OrdinalIgnoreCase))
    End Function
    Function Op(x As String) As Boolean
        Return K = "o"c AndAlso T = x
    End Function
    Function IsName() As Boolean
        Return (K = "w"c OrElse K = "q"c) AndAlso Not T.StartsWith("@")
    End Function
    Public Overrides Function ToString() As String
        If K = "s"c Then Return "'" & T.Replace("'", "''") & "'"
        If K = "q"c Then Return """" & T & """"
        Return T
    End Function
End Class

Public Module Sql
    Public ReadOnly CI As StringComparer = StringComparer.OrdinalIgnoreCase

    Public Function Lex(s As String) As List(Of Tok)
        Dim r As New List(Of Tok), i = 0
        Dim at = Function(k As Integer) If(k < s.Length, s(k), ChrW(0))
        While i < s.Length
            Dim c = s(i), j = i + 1
            If Char.IsWhiteSpace(c) Then
            ElseIf c = "-"c AndAlso at(j) = "-"c Then
                While j < s.Length AndAlso s(j) <> vbLf : j += 1 : End While
            ElseIf c = "/"c AndAlso at(j) = "*"c Then
                j = s.IndexOf("*/", j) : j = If(j < 0, s.Length, j + 2)
            ElseIf c = "'"c OrElse ((c = "N"c OrElse c = "n"c) AndAlso at(j) = "'"c) Then
                If c <> "'"c Then j += 1
                Dim sb As New StringBuilder
                Do While j < s.Length
                    If s(j) = "'"c AndAlso at(j + 1) = "'"c Then
                        sb.Append("'"c) : j += 2
                    ElseIf s(j) = "'"c Then
                        j += 1 : Exit Do
                    Else
                        sb.Append(s(j)) : j += 1
                    End If
                Loop
                r.Add(New Tok("s"c, sb.ToString()))
            ElseIf c = "["c OrElse c = """"c Then
                j = s.IndexOf(If(c = "["c, "]"c, """"c), j)
                Dim name = s.Substring(i + 1, j - i - 1)
                j += 1
                ' A bracketed or quoted name that fits the identifier pattern becomes a plain word
                ' token, so a bracketed keyword such as [END] or [SELECT] is still matched as a
                ' keyword by IsWord and Starts here, unlike SQL Server, where the delimiters make
                ' it an identifier.
                r.Add(New Tok(If(System.Text.RegularExpressions.Regex.IsMatch(name, "^[A-Za-z_][A-Za-z0-9_]*$"), "w"c, "q"c), name))
            ElseIf Char.IsLetter(c) OrElse c = "_"c OrElse c = "@"c OrElse c = "#"c Then
                While j < s.Length AndAlso (Char.IsLetterOrDigit(s(j)) OrElse "_@#$".Contains(s(j))) : j += 1 : End While
                r.Add(New Tok("w"c, s.Substring(i, j - i)))
            ElseIf Char.IsDigit(c) OrElse (c = "."c AndAlso Char.IsDigit(at(j))) Then
                ' Only digits and dots are taken, so an exponent form such as 1e5 lexes as the
                ' number 1 followed by the word e5, unlike SQL Server, which reads it as one float
                ' literal.
                While j < s.Length AndAlso (Char.IsDigit(s(j)) OrElse s(j) = "."c) : j += 1 : End While
                r.Add(New Tok("n"c, s.Substring(i, j - i)))
            Else
                Dim two = c & at(j)
                If {"<=", ">=", "<>", "!=", "||"}.Contains(two) Then j += 1 Else two = c
                r.Add(New Tok("o"c, two))
            End If
            i = j
        End While
        ' dbo. prefixes go
        For k = r.Count - 2 To 0 Step -1
            ' Only the dbo schema prefix is dropped, so dbo.T and T name the same table here;
            ' other schema prefixes stay in the tokens.
            If r(k).K <> "o"c AndAlso r(k).T.Equals("dbo", StringComparison.OrdinalIgnoreCase) AndAlso r(k + 1).Op(".") Then r.RemoveRange(k, 2)
        Next
        Return r
    End Function

    Public Function Render(t As IEnumerable(Of Tok)) As String
        Return String.Join(" ", t)
    End Function

    ' Splits a batch into statements, at ';' or where a statement keyword starts a new one (T-SQL needs no ';').
    Public Function Statements(t As List(Of Tok)) As List(Of List(Of Tok))
        Dim r As New List(Of List(Of Tok)), cur As New List(Of Tok), depth = 0, cases = 0
        For Each x In t
            If cur.Count > 1 AndAlso cur(0).IsWord("CREATE", "ALTER") AndAlso cur(1).IsWord("VIEW", "PROC", "PROCEDURE") Then cur.Add(x) : Continue For
            If x.Op(";") AndAlso depth = 0 Then
                If cur.Count > 0 Then r.Add(cur) : cur = New List(Of Tok)
                Continue For
            End If
            If depth = 0 AndAlso cur.Count > 0 AndAlso Starts(cur, x, cases) Then r.Add(cur) : cur = New List(Of Tok)
            If x.Op("(") Then depth += 1
            If x.Op(")") Then depth -= 1
            If x.IsWord("CASE") Then cases += 1
            If x.IsWord("END") AndAlso cases > 0 Then cases -= 1
            cur.Add(x)
        Next
        If cur.Count > 0 Then r.Add(cur)
        Return r
    End Function

    Function Starts(cur As List(Of Tok), x As Tok, cases As Integer) As Boolean
        ' GO is treated as a statement start inside a batch here, whereas SQL Server itself does
        ' not accept GO, which only client tools use to separate batches.
        If Not x.IsWord("SELECT", "INSERT", "UPDATE", "DELETE", "EXEC", "EXECUTE", "DECLARE", "SET", "CREATE", "DROP", "ALTER",
                    "IF", "RETURN", "PRINT", "USE", "BEGIN", "END", "COMMIT", "ROLLBACK", "GO") Then Return False
        Dim f = cur(0)
        If x.IsWord("END") Then Return cases = 0
        If x.IsWord("SELECT") Then
            If cur(cur.Count - 1).IsWord("UNION", "ALL", "EXCEPT", "INTERSECT") Then Return False
            If f.IsWord("INSERT") AndAlso Not cur.Exists(Function(y) y.IsWord("VALUES")) Then Return False
        End If
        If x.IsWord("SET") AndAlso f.IsWord("UPDATE") AndAlso Not cur.Exists(Function(y) y.IsWord("SET")) Then Return False
        Return True
    End Function

    ' Items of a parenthesised, comma-separated list starting at t(i); i ends past the ')'.
    Public Function Group(t As List(Of Tok), ByRef i As Integer) As List(Of List(Of Tok))
        Dim r As New List(Of List(Of Tok)), cur As New List(Of Tok), depth = 0
        i += 1
        While i < t.Count
            Dim x = t(i)
            i += 1
            If x.Op("(") Then depth += 1
            If x.Op(")") Then
                If depth = 0 Then Exit While
                depth -= 1
            End If
            If x.Op(",") AndAlso depth = 0 Then r.Add(cur) : cur = New List(Of Tok) Else cur.Add(x)
        End While
        r.Add(cur)
        Return r
    End Function

    ' Splits t(from..) at top-level commas, stopping at one of the given words.
    Public Function Items(t As List(Of Tok), ByRef i As Integer, ParamArray stops As String()) As List(Of List(Of Tok))
        Dim r As New List(Of List(Of Tok)), cur As New List(Of Tok), depth = 0
        While i < t.Count
            Dim x = t(i)
            If depth = 0 AndAlso x.IsWord(stops) Then Exit While
            If x.Op("(") Then depth += 1
            If x.Op(")") Then depth -= 1
            If x.Op(",") AndAlso depth = 0 Then r.Add(cur) : cur = New List(Of Tok) Else cur.Add(x)
            i += 1
        End While
        If cur.Count > 0 Then r.Add(cur)
        Return r
    End Function

    Function FnKind(name As String) As Char
        Select Case name.ToLowerInvariant()
            Case "tleft", "tright", "upper", "lower", "substr", "ltrim", "rtrim", "replace" : Return "s"c
            Case "tlen", "count", "charindex", "abs", "round" : Return "n"c
        End Select
        Return "?"c
    End Function
End Module

Partial Public Class Catalog
    ' Function names, string '+', and numeric text compared with a number.
    Function Tx(t As List(Of Tok), vars As Dictionary(Of String, Object)) As List(Of Tok)
        Dim r As New List(Of Tok)
        For i = 0 To t.Count - 1
            Dim x = t(i)
            If x.K = "w"c AndAlso i + 1 < t.Count AndAlso t(i + 1).Op("(") Then
                Select Case x.T.ToUpperInvariant()
                    Case "ISNULL" : x = New Tok("w"c, "ifnull")
                    Case "LEFT" : x = New Tok("w"c, "tleft")
                    Case "RIGHT" : x = New Tok("w"c, "tright")
                    Case "LEN" : x = New Tok("w"c, "tlen")
                    Case "SUBSTRING" : x = New Tok("w"c, "substr")
                End Select
            End If
            r.Add(x)
        Next
        For i = 0 To r.Count - 1
            ' The '+' becomes concatenation only when one operand's kind resolves to "s"; when
            ' both sides are unknown it stays SQLite addition, unlike SQL Server, which
            ' concatenates any two string operands.
            If r(i).Op("+") AndAlso (Kind(r, i - 1, True, vars) = "s"c OrElse Kind(r, i + 1, False, vars) = "s"c) Then r(i) = New Tok("o"c, "||")
            If r(i).K = "s"c AndAlso Decimal.TryParse(r(i).T, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, Nothing) Then
                If (i >= 2 AndAlso IsCmp(r(i - 1)) AndAlso Kind(r, i - 2, True, vars) = "n"c) OrElse
                   (i + 2 < r.Count AndAlso IsCmp(r(i + 1)) AndAlso Kind(r, i + 2, False, vars) = "n"c) Then r(i) = New Tok("n"c, r(i).T.Trim())
            End If
        Next
        Return r
    End Function

    Shared Function IsCmp(x As Tok) As Boolean
        Return x.K = "o"c AndAlso {"=", "<", ">", "<=", ">=", "<>", "!="}.Contains(x.T)
    End Function

    ' Whether the operand that ends (back) or starts at r(i) is a string "s", a number "n", or unknown.
    Function Kind(r As List(Of Tok), i As Integer, back As Boolean, vars As Dictionary(Of String, Object)) As Char
        If i < 0 OrElse i >= r.Count Then Return "?"c
        Dim x = r(i)
        If back AndAlso x.Op(")") Then
            Dim d = 0
            For j = i To 0 Step -1
                If r(j).Op(")") Then d += 1
                If r(j).Op("(") Then d -= 1
                If d = 0 Then Return If(j > 0 AndAlso r(j - 1).K = "w"c, FnKind(r(j - 1).T), "?"c)
            Next
            Return "?"c
        End If
        If Not back AndAlso i + 1 < r.Count AndAlso x.IsName() Then
            If r(i + 1).Op("(") Then Return FnKind(x.T)
            If r(i + 1).Op(".") Then Return Kind(r, i + 2, False, vars)
        End If
        If x.K = "s"c Then Return "s"c
        If x.K = "n"c Then Return "n"c
        Dim v As Object = Nothing
        If x.K = "w"c AndAlso x.T.StartsWith("@") AndAlso vars IsNot Nothing AndAlso vars.TryGetValue(x.T, v) AndAlso v IsNot Nothing Then
            Return If(TypeOf v Is String, "s"c, "n"c)
        End If
        Dim decl As String = Nothing
        If x.IsName() AndAlso Cols.TryGetValue(x.T, decl) Then
            Select Case ColT.FromDecl(decl).K
                Case "s"c : Return "s"c
                Case "t"c : Return "?"c
                Case Else : Return "n"c
            End Select
        End If
        Return "?"c
    End Function

    ' INSERT [INTO] t [(cols)] VALUES (...)[, (...)]: the columns named (a positional insert skips IDENTITY columns,
    ' which get MAX+1), values into datetime and decimal columns converted. One SQLite statement per row.
    Function TxInsert(t As List(Of Tok)) As List(Of String)
        Dim i = If(t(1).IsWord("INTO"), 2, 1), tbl = t(i).ToString(), info = TableCols(t(i).T)
        i += 1
        Dim cols As List(Of String)
        If i < t.Count AndAlso t(i).Op("(") Then
            ' Columns named in the list are inserted as given, including an IDENTITY column, which
            ' SQL Server refuses unless IDENTITY_INSERT is on.
            cols = Group(t, i).Select(Function(c) c.Last().T).ToList()
        Else
            cols = info.Where(Function(c) Not c.Value.Contains("identity")).Select(Function(c) c.Key).ToList()
        End If
        Dim idn = info.Where(Function(c) c.Value.Contains("identity") AndAlso Not cols.Contains(c.Key, CI)).Select(Function(c) c.Key).ToList()
        Dim head = "INSERT INTO " & tbl & " (" & String.Join(", ", cols.Concat(idn)) & ") "
        If i >= t.Count OrElse Not t(i).IsWord("VALUES") Then Return New List(Of String) From {"INSERT INTO " & tbl & " (" & String.Join(", ", cols) & ") " & Render(t.Skip(i))}
        i += 1
        Dim r As New List(Of String)
        While i < t.Count
            If t(i).Op(",") Then i += 1 : Continue While
            Dim vals = Group(t, i).Select(Function(v, k) Conv(info, If(k < cols.Count, cols(k), ""), Render(v))).ToList()
            ' Each IDENTITY value is the table's current maximum plus one (1 for an empty table),
            ' so deleting the highest row lets its value be used again, and seed and increment
            ' play no part, unlike SQL Server.
            vals.AddRange(idn.Select(Function(c) "(SELECT ifnull(max(" & c & "), 0) + 1 FROM " & tbl & ")"))
            r.Add(head & "VALUES (" & String.Join(", ", vals) & ")")
        End While
        Return r
    End Function

    ' UPDATE t SET c = v, ...: values into datetime and decimal columns converted.
    Function TxUpdate(t As List(Of Tok)) As String
        Dim info = TableCols(t(1).T), i = 3
        Dim sets = Items(t, i, "WHERE", "FROM").Select(Function(it) Render(it.Take(2)) & " " & Conv(info, it(0).T, Render(it.Skip(2))))
        Return "UPDATE " & t(1).ToString() & " SET " & String.Join(", ", sets) & " " & Render(t.Skip(i))
    End Function

    Shared Function Conv(info As Dictionary(Of String, String), col As String, expr As String) As String
        Dim decl As String = Nothing
        If Not info.TryGetValue(col, decl) Then Return expr
        Select Case ColT.FromDecl(decl).K
            Case "t"c : Return "todt(" & expr & ")"
            Case "d"c : Return "todec(" & expr & ")"
        End Select
        Return expr
    End Function

    ' CREATE TABLE: types kept by name (decimal(18,2) -> decimal_18_2, so SQLite reports them whole), IDENTITY as a
    ' type suffix, datetime as text (sortable), collations that ignore case and trailing blanks.
    Function TxTable(t As List(Of Tok)) As String
        Dim i = 3, defs As New List(Of String)
        For Each it In Group(t, i)
            If it.Count = 0 Then Continue For
            it.RemoveAll(Function(x) x.IsWord("CLUSTERED", "NONCLUSTERED", "ROWGUIDCOL", "ASC"))
            If it(0).IsWord("CONSTRAINT", "PRIMARY", "UNIQUE", "FOREIGN", "CHECK") Then defs.Add(Render(it)) : Continue For
            Dim decl = it(1).T.ToLowerInvariant(), j = 2, rest As New List(Of Tok)
            ' text and ntext both become varchar and real becomes float, so later kind checks
            ' treat them like those types.
            If decl = "text" OrElse decl = "ntext" Then decl = "varchar"
            If decl = "real" Then decl = "float"
            If j < it.Count AndAlso it(j).Op("(") Then
                Dim args = Group(it, j)
                If Not args(0)(0).IsWord("MAX") Then decl &= "_" & String.Join("_", args.Select(Function(a) Render(a)))
            End If
            While j < it.Count
                If it(j).IsWord("IDENTITY") Then
                    decl &= "_identity" : j += 1
                    ' Any seed and increment given to IDENTITY are read past and discarded.
                    If j < it.Count AndAlso it(j).Op("(") Then Group(it, j)
                ElseIf it(j).IsWord("COLLATE") Then
                    ' Any declared COLLATE name is skipped, and every string column gets the
                    ' case-insensitive CI collation at the next steps, unlike SQL Server, which
                    ' keeps a case-sensitive collation when one is declared.
                    j += 2
                Else
                    rest.Add(it(j)) : j += 1
                End If
            End While
            Dim k = ColT.FromDecl(decl).K
            If k = "t"c Then decl &= "_text COLLATE DT"
            If k = "s"c Then decl &= " COLLATE CI"
            defs.Add(it(0).ToString() & " " & decl & " " & Render(Tx(rest, Nothing)))
        Next
        Return "CREATE TABLE " & t(2).ToString() & " (" & String.Join(", ", defs) & ")"
    End Function

    ' Types of computed columns, by their alias (or their text, as SQLite names an unaliased column), from the
    ' column they are computed from or the function that computes them.
    Sub AddHints(t As List(Of Tok), h As Dictionary(Of String, String))
        For i = 0 To t.Count - 1
            If Not t(i).IsWord("SELECT") Then Continue For
            Dim j = i + 1
            For Each it In Items(t, j, "FROM")
                Dim n = it.Count, name As String = Nothing
                If n = 0 Then Continue For
                If n >= 2 AndAlso it(n - 1).IsName() AndAlso (it(n - 2).K <> "o"c OrElse it(n - 2).Op(")")) Then
                    name = it(n - 1).T
                    it = it.Take(If(it(n - 2).IsWord("AS"), n - 2, n - 1)).ToList()
                Else
                    name = Render(it)
                End If
                Dim decl As String = Nothing
                If it.Count > 1 AndAlso it(0).K = "w"c AndAlso it(1).Op("(") AndAlso FnKind(it(0).T) <> "?"c Then
                    decl = If(FnKind(it(0).T) = "s"c, "varchar", "int")
                ElseIf it.Exists(Function(x) x.Op("||")) Then
                    decl = "varchar"
                Else
                    For k = 0 To it.Count - 1
                        If it(k).IsName() AndAlso Not (k + 1 < it.Count AndAlso (it(k + 1).Op("(") OrElse it(k + 1).Op("."))) AndAlso Cols.TryGetValue(it(k).T, decl) Then Exit For
                    Next
                End If
                If decl IsNot Nothing Then h(name) = decl
            Next
        Next
    End Sub
End Class
