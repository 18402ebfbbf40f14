' Stand-in for Microsoft SQL Server used to run MiviRel on this machine.
' A catalog: one SQLite file, created from the db/ script named by the catalog's prefix; runs T-SQL batches,
' procedure calls and sp_executesql, writing the replies as TDS tokens.
Imports System.Globalization
Imports System.IO
Imports System.Text.RegularExpressions
Imports Microsoft.Data.Sqlite

Partial Public Class Catalog
    Public Shared DataDir, ScriptDir As String
    Shared ReadOnly Creating As New Object

    Public Out As New TdsOut, Depth As Integer, NoCount As Boolean
    ReadOnly Conn As SqliteConnection
    Public Cols As New Dictionary(Of String, String)(CI)  ' column or view alias -> declared type
    ReadOnly Tabs As New Dictionary(Of String, Dictionary(Of String, String))(CI)

    Class RetEx
        Inherits Exception
    End Class

    ' Opens a catalog, creating it from its script the first time; Nothing when there is no such catalog.
    Public Shared Function Open(name As String) As Catalog
        Dim file = Path.Combine(DataDir, name & ".sqlite")
        SyncLock Creating
            If Not IO.File.Exists(file) Then
                Dim prefix = name.Split("_"c)(0)
                Dim script = Directory.GetFiles(ScriptDir, "*.sql").FirstOrDefault(Function(f) CI.Equals(Path.GetFileNameWithoutExtension(f), prefix))
                If name = "" OrElse script Is Nothing Then Return Nothing
                Dim d As New Catalog(file)
                Try
                    d.Exec("PRAGMA journal_mode=WAL") : d.Exec("BEGIN")
                    For Each batch In Regex.Split(IO.File.ReadAllText(script), "^\s*GO\s*$", RegexOptions.Multiline Or RegexOptions.IgnoreCase)
                        d.Out = New TdsOut
                        d.Run(batch, New Dictionary(Of String, Object)(CI))
                        If d.Failed Then Throw New Exception(d.LastError & " in: " & batch.Trim())
                    Next
                    d.Exec("COMMIT")
                    d.Close()
                Catch ex As Exception
                    Console.WriteLine("creating " & name & " from " & script & " failed: " & ex.Message)
                    d.Close() : IO.File.Delete(file) : IO.File.Delete(file & "-wal") : IO.File.Delete(file & "-shm")
                    Return Nothing
                End Try
            End If
        End SyncLock
        Return New Catalog(file)
    End Function

    Sub New(file As String)
        Conn = New SqliteConnection("Data Source=" & file & ";Pooling=False")
        Conn.Open()
        Conn.CreateCollation("CI", Function(a, b) String.Compare(a.TrimEnd(" "c), b.TrimEnd(" "c), StringComparison.OrdinalIgnoreCase))
        Conn.CreateCollation("DT", Function(a, b) String.CompareOrdinal(CStr(TdsOut.NormDT(a)), CStr(TdsOut.NormDT(b))))
        ' A negative length gives an empty string here, while SQL Server's LEFT and RIGHT raise an
        ' invalid length error.
        Conn.CreateFunction(Of Object, Object, Object)("tleft", Function(s, n) If(s Is Nothing OrElse n Is Nothing, Nothing, Str(s).Substring(0, Math.Min(Str(s).Length, Math.Max(0, CInt(n))))), True)
        Conn.CreateFunction(Of Object, Object, Object)("tright", Function(s, n) If(s Is Nothing OrElse n Is Nothing, Nothing, Str(s).Substring(Math.Max(0, Str(s).Length - Math.Max(0, CInt(n))))), True)
        Conn.CreateFunction(Of Object, Object)("tlen", Function(s) If(s Is Nothing, Nothing, CObj(CLng(Str(s).TrimEnd(" "c).Length))), True)
        Conn.CreateFunction(Of Object, Object)("upper", Function(s) If(s Is Nothing, Nothing, Str(s).ToUpperInvariant()), True)
        Conn.CreateFunction(Of Object, Object)("lower", Function(s) If(s Is Nothing, Nothing, Str(s).ToLowerInvariant()), True)
        Conn.CreateFunction(Of Object, Object)("todt", Function(v) TdsOut.NormDT(v), True)
        Conn.CreateFunction(Of Object, Object)("todec", Function(v) If(TypeOf v Is String, CObj(CDbl(TdsOut.Num(v))), v), True)
        Conn.CreateFunction(Of Object)("getdate", Function() TdsOut.DT(Now), False)
        Exec("PRAGMA busy_timeout=10000")
        LoadSchema()
    End Sub

    Shared Function Str(v As Object) As String
        Return If(TypeOf v Is Double, CDbl(v).ToString("R", CultureInfo.InvariantCulture), Convert.ToString(v, CultureInfo.InvariantCulture))
    End Function

    Public Sub Close()
        Conn.Close()
    End Sub

    Sub Exec(sql As String)
        Using c = Conn.CreateCommand()
            c.CommandText = sql : c.ExecuteNonQuery()
        End Using
    End Sub

    ' Declared column types of the tables, and the types of the views' computed columns.
    Sub LoadSchema()
        Tabs.Clear() : Cols.Clear()
        Dim views As New List(Of String)
        For Each r In Query("SELECT type, name, sql FROM sqlite_master WHERE type IN ('table','view') AND name NOT LIKE '\_%' ESCAPE '\' AND name NOT LIKE 'sqlite%'", Nothing, Nothing)
            If CStr(r(0)) = "view" Then views.Add(CStr(r(2))) : Continue For
            Dim tc As New Dictionary(Of String, String)(CI)
            For Each c In Query("PRAGMA table_info(""" & CStr(r(1)) & """)", Nothing, Nothing)
                tc(CStr(c(1))) = CStr(c(2)) : Cols(CStr(c(1))) = CStr(c(2))
            Next
            Tabs(CStr(r(1))) = tc
        Next
        For Each v In views : AddHints(Lex(v), Cols) : Next
    End Sub

    Function TableCols(name As String) As Dictionary(Of String, String)
        Dim r As Dictionary(Of String, String) = Nothing
        If Tabs.TryGetValue(name, r) Then Return r
        Throw New SqlErr(208, "Invalid object name '" & name & "'.")
    End Function

    ' Runs one SQLite statement with the @variables it names; rows come back, and the columns' types when asked.
    Function Query(sql As String, vars As Dictionary(Of String, Object), types As List(Of ColT), Optional ByRef changes As Integer = 0) As List(Of Object())
        Dim rows As New List(Of Object())
        Using c = Conn.CreateCommand()
            c.CommandText = sql
            For Each w In Lex(sql).Where(Function(x) x.K = "w"c AndAlso x.T.StartsWith("@")).Select(Function(x) x.T).Distinct(CI)
                Dim v As Object = Nothing
                If vars IsNot Nothing Then vars.TryGetValue(w, v)
                ' Decimal arguments become Double before binding, so values with more than about
                ' 15 significant digits lose precision. SQL Server keeps decimal values exact.
                If TypeOf v Is Decimal Then v = CDbl(v)
                c.Parameters.AddWithValue(w, If(v, DBNull.Value))
            Next
            Try
                Using r = c.ExecuteReader()
                    Dim decl(r.FieldCount - 1) As String
                    For i = 0 To r.FieldCount - 1
                        decl(i) = r.GetDataTypeName(i)
                        If {"INTEGER", "REAL", "TEXT", "BLOB"}.Contains(decl(i)) Then decl(i) = Nothing
                    Next
                    While r.Read()
                        Dim row(r.FieldCount - 1) As Object
                        r.GetValues(row) : rows.Add(row)
                    End While
                    changes = r.RecordsAffected
                    If types IsNot Nothing Then
                        Dim h As New Dictionary(Of String, String)(Cols, CI)
                        AddHints(Lex(sql), h)
                        For i = 0 To r.FieldCount - 1
                            Dim n = r.GetName(i), hint As String = Nothing
                            h.TryGetValue(n, hint)
                            Dim t = If(decl(i) IsNot Nothing, ColT.FromDecl(decl(i)), FromValues(If(hint Is Nothing, Nothing, ColT.FromDecl(hint)), rows, i))
                            t.Name = If(Regex.IsMatch(n, "^[A-Za-z_#@][\w#@$]*$"), n, "")
                            types.Add(t)
                        Next
                    End If
                End Using
            Catch ex As SqliteException
                Dim msg = Regex.Replace(ex.Message, "^SQLite Error \d+: '(.*)'\.$", "$1", RegexOptions.Singleline)
                If msg.StartsWith("no such table: ") Then Throw New SqlErr(208, "Invalid object name '" & msg.Substring(15) & "'.")
                ' Any SQLite error other than a missing table becomes error 50000 with SQLite's
                ' text. SQL Server reports its own number instead, such as 2627 for a duplicate
                ' key.
                Throw New SqlErr(50000, msg)
            End Try
        End Using
        Return rows
    End Function

    ' A computed column: its hint when there is one, else what its values are.
    Shared Function FromValues(hint As ColT, rows As List(Of Object()), i As Integer) As ColT
        Dim real = False, txt = False, dates = True, big = False, scale = 0
        For Each r In rows
            Dim v = r(i)
            If TypeOf v Is Double Then
                real = True
                Dim d = CDec(CDbl(v)) / 1.0000000000000000000000000000D
                scale = Math.Max(scale, Math.Min(10, (Decimal.GetBits(d)(3) >> 16) And 255))
            ElseIf TypeOf v Is Long Then
                big = big OrElse CLng(v) > Integer.MaxValue OrElse CLng(v) < Integer.MinValue
            ElseIf TypeOf v Is String Then
                txt = True : dates = dates AndAlso Regex.IsMatch(CStr(v), "^\d{4}-\d\d-\d\d \d\d:\d\d:\d\d\.\d{3}$")
            End If
        Next
        Dim c = hint
        If c Is Nothing Then
            c = New ColT With {.K = If(txt, If(dates, "t"c, "s"c), If(real, "d"c, If(rows.Any(Function(r) TypeOf r(i) Is Long), "i"c, "s"c)))}
            c.S = CByte(scale)
        ElseIf c.K = "i"c AndAlso real Then
            c = New ColT With {.K = "d"c, .S = CByte(scale)}
        End If
        If c.K = "d"c Then c.P = 38
        If c.K = "i"c AndAlso big Then c.L = 8
        Return c
    End Function

    ' ---- batches ----

    Public Failed As Boolean, LastError As String

    ' Runs a batch (or the text of sp_executesql, at Depth 1); an error ends it with an ERROR token.
    Public Sub Run(sql As String, vars As Dictionary(Of String, Object))
        Failed = False
        ' Any error ends the whole batch here. SQL Server continues after many statement-level
        ' errors, such as a constraint violation.
        Try
            RunAll(Statements(Lex(sql)), vars)
        Catch ex As RetEx
        Catch ex As SqlErr
            Failed = True : LastError = ex.Message : Out.Err(ex.Num, ex.Cls, ex.Message)
        Catch ex As Exception
            Failed = True : LastError = ex.Message : Out.Err(50000, 16, ex.Message)
        End Try
    End Sub

    Sub RunAll(stmts As List(Of List(Of Tok)), vars As Dictionary(Of String, Object))
        For Each s In stmts
            Dim n = 0
            Select Case s(0).T.ToUpperInvariant()
                Case "SELECT"
                    If s.Count > 2 AndAlso s(1).T.StartsWith("@") AndAlso s(2).Op("=") Then
                        Dim rows = Query("SELECT " & Render(Tx(s.Skip(3).ToList(), vars)), vars, Nothing)
                        If rows.Count > 0 Then vars(s(1).T) = rows.Last()(0)
                        Continue For
                    End If
                    Dim cols As New List(Of ColT)
                    Dim rs = Query(Render(Tx(s, vars)), vars, cols)
                    Out.ColMeta(cols)
                    For Each r In rs : Out.Row(cols, r) : Next
                    Done(1, &HC1, rs.Count)
                Case "INSERT"
                    For Each q In TxInsert(Tx(s, vars))
                        Dim c = 0 : Query(q, vars, Nothing, c) : n += c
                    Next
                    Done(1, &HC3, n)
                Case "UPDATE"
                    Query(TxUpdate(Tx(s, vars)), vars, Nothing, n) : Done(1, &HC5, n)
                Case "DELETE"
                    Dim t = Tx(s, vars)
                    If Not t(1).IsWord("FROM") Then t.Insert(1, New Tok("w"c, "FROM"))
                    Query(Render(t), vars, Nothing, n) : Done(1, &HC4, n)
                Case "EXEC", "EXECUTE"
                    Dim i = 2, args As New List(Of KeyValuePair(Of String, Object))
                    For Each a In Items(s, i)
                        Dim named = a.Count > 2 AndAlso a(1).Op("=")
                        args.Add(New KeyValuePair(Of String, Object)(If(named, a(0).T, ""), Value(If(named, a.Skip(2).ToList(), a), vars)))
                    Next
                    CallProc(s(1).T, args)
                Case "DECLARE"
                    Dim i = 1
                    For Each d In Items(s, i)
                        Dim eq = d.FindIndex(Function(x) x.Op("="))
                        vars(d(0).T) = If(eq < 0, Nothing, Coerce(Render(d.Skip(1).Take(eq - 1)), Value(d.Skip(eq + 1).ToList(), vars)))
                    Next
                Case "SET"
                    If s(1).T.StartsWith("@") Then vars(s(1).T) = Value(s.Skip(3).ToList(), vars)
                    If s(1).IsWord("NOCOUNT") Then NoCount = s(2).IsWord("ON")
                Case "CREATE", "DROP", "ALTER"
                    Ddl(s)
                Case "RETURN"
                    Throw New RetEx
                ' These are accepted and do nothing. ROLLBACK undoes no work, USE switches no
                ' database and PRINT sends no message, unlike SQL Server.
                Case "BEGIN", "END", "COMMIT", "ROLLBACK", "USE", "PRINT", "GO"
                ' IF, WHILE and any other statement kind not listed above fail with error 102,
                ' though SQL Server runs them.
                Case Else
                    Throw New SqlErr(102, "Incorrect syntax near '" & s(0).T & "'.", 15)
            End Select
        Next
    End Sub

    ' DONE, or DONEINPROC inside a procedure or sp_executesql; with the row count unless NOCOUNT is on.
    Sub Done(status As Integer, cmd As Integer, n As Long)
        Out.Done(If(Depth > 0, CByte(&HFF), CByte(&HFD)), status Or If(NoCount, 0, &H10), cmd, n)
    End Sub

    ' A literal, NULL or @variable as it is; any other expression through SQLite.
    Function Value(t As List(Of Tok), vars As Dictionary(Of String, Object)) As Object
        If t.Count = 1 Then
            Dim x = t(0)
            If x.K = "s"c Then Return x.T
            If x.IsWord("NULL") Then Return Nothing
            If x.K = "w"c AndAlso x.T.StartsWith("@") Then
                Dim v As Object = Nothing : vars.TryGetValue(x.T, v) : Return v
            End If
        End If
        Dim rows = Query("SELECT " & Render(Tx(t, vars)), vars, Nothing)
        Return If(rows.Count = 0 OrElse TypeOf rows(0)(0) Is DBNull, Nothing, rows(0)(0))
    End Function

    ' A value given to a variable or parameter of the declared T-SQL type, as SQL Server converts it.
    Shared Function Coerce(decl As String, v As Object) As Object
        If v Is Nothing Then Return Nothing
        Select Case ColT.FromDecl(decl.Replace(" ", "")).K
            ' Text is not cut to the declared length. SQL Server truncates a longer value assigned
            ' to a varchar(n) variable or parameter.
            Case "s"c : Return Str(v)
            Case "i"c, "b"c : Return CLng(TdsOut.Num(v))
            Case "d"c, "f"c : Return CDbl(TdsOut.Num(v))
            Case "t"c : Return TdsOut.NormDT(v)
        End Select
        Return v
    End Function

    Sub Ddl(s As List(Of Tok))
        Dim what = s(1).T.ToUpperInvariant()
        If s(1).IsWord("UNIQUE") Then what = s(2).T.ToUpperInvariant()
        Select Case what
            Case "TABLE"
                If s(0).IsWord("CREATE") Then Exec(TxTable(s)) Else Exec(Render(s))
            Case "VIEW"
                Dim i = s.FindIndex(Function(x) x.IsWord("AS"))
                If s(0).IsWord("ALTER") Then Exec("DROP VIEW " & s(2).ToString())
                If s(0).IsWord("DROP") Then Exec(Render(s)) Else Exec("CREATE VIEW " & s(2).ToString() & " AS " & Render(Tx(s.Skip(i + 1).ToList(), Nothing)))
            Case "PROC", "PROCEDURE"
                Exec("CREATE TABLE IF NOT EXISTS _procs (name TEXT PRIMARY KEY COLLATE NOCASE, src TEXT)")
                Using c = Conn.CreateCommand()
                    c.CommandText = If(s(0).IsWord("DROP"), "DELETE FROM _procs WHERE name = @n", "INSERT OR REPLACE INTO _procs VALUES (@n, @s)")
                    c.Parameters.AddWithValue("@n", s(2).T) : c.Parameters.AddWithValue("@s", Render(s))
                    c.ExecuteNonQuery()
                End Using
            Case "INDEX", "NONCLUSTERED", "CLUSTERED"
                s.RemoveAll(Function(x) x.IsWord("CLUSTERED", "NONCLUSTERED"))
                Exec(Render(s))
            ' Other object kinds, such as triggers and functions, fail with error 102 although SQL
            ' Server creates them.
            Case Else
                Throw New SqlErr(102, "Incorrect syntax near '" & s(1).T & "'.", 15)
        End Select
        LoadSchema()
    End Sub

    ' Runs a stored procedure: arguments bound to its parameters by position or @name, else their defaults.
    Public Sub CallProc(name As String, args As List(Of KeyValuePair(Of String, Object)))
        Dim src = Query("SELECT src FROM _procs WHERE name = @n", New Dictionary(Of String, Object) From {{"@n", name}}, Nothing)
        If src.Count = 0 Then Throw New SqlErr(2812, "Could not find stored procedure '" & name & "'.")
        Dim t = Lex(CStr(src(0)(0))), i = 3, vars As New Dictionary(Of String, Object)(CI), k = 0
        If t(i).Op("(") Then t.RemoveAt(i) : t.RemoveAt(t.FindIndex(Function(x) x.IsWord("AS")) - 1)
        For Each p In Items(t, i, "AS")
            ' OUTPUT is dropped, so output parameters are never sent back to the client. SQL
            ' Server returns their values.
            p.RemoveAll(Function(x) x.IsWord("OUTPUT", "OUT", "READONLY") OrElse x.Op(")"))
            If p.Count = 0 Then Continue For
            Dim eq = p.FindIndex(Function(x) x.Op("=")), decl = Render(p.Skip(1).Take(If(eq < 0, p.Count, eq) - 1))
            Dim v As Object = If(eq < 0, Nothing, Value(p.Skip(eq + 1).ToList(), vars))
            Dim a = args.FindIndex(Function(x) CI.Equals(x.Key, p(0).T))
            If a < 0 AndAlso k < args.Count AndAlso args(k).Key = "" Then a = k
            ' A parameter with no argument and no default gets NULL, and an argument whose name
            ' matches no parameter is ignored. SQL Server raises an error for each.
            If a >= 0 Then v = args(a).Value
            vars(p(0).T) = Coerce(decl, v) : k += 1
        Next
        Dim saved = NoCount
        Depth += 1
        Try
            RunAll(Statements(t.Skip(i + 1).ToList()), vars)
        Catch ex As RetEx
        Finally
            Depth -= 1 : NoCount = saved
        End Try
        If Depth = 0 Then Out.Done(&HFE, 1, &HE0, 0)
    End Sub

    ' An RPC request: sp_executesql (its text, its declaration string, its @parameters) or a procedure by name.
    Public Sub Rpc(m As Byte())
        Depth = 1 : Failed = False
        Try
            Dim r As New TdsIn With {.D = m, .P = BitConverter.ToInt32(m, 0)}
            Dim nl = r.U16(), name = If(nl = &HFFFF, If(r.U16() = 10, "sp_executesql", "?"), r.Str(nl))
            r.U16()
            Dim ps As New List(Of KeyValuePair(Of String, Object))
            While r.P < m.Length
                Dim pn = r.Str(r.B())
                r.B()
                ps.Add(New KeyValuePair(Of String, Object)(If(pn = "" OrElse pn.StartsWith("@"), pn, "@" & pn), r.Value()))
            End While
            If CI.Equals(name, "sp_executesql") Then
                Dim vars As New Dictionary(Of String, Object)(CI)
                For Each p In ps.Skip(2) : vars(p.Key) = p.Value : Next
                Run(CStr(ps(0).Value), vars)
            Else
                CallProc(Regex.Replace(name, "^\[?dbo\]?\.", "", RegexOptions.IgnoreCase).Trim("["c, "]"c), ps)
            End If
        Catch ex As Exception
            Failed = True : Out.Err(If(TypeOf ex Is SqlErr, CType(ex, SqlErr).Num, 50000), 16, ex.Message)
        End Try
        Depth = 0
        ' The return status is always 0, or -6 after an error. A value given by RETURN in the
        ' procedure is discarded, unlike SQL Server, which sends it.
        Out.B(&H79) : Out.I32(If(Failed, -6, 0))
        Out.Done(&HFE, If(Failed, 2, 0), &HE0, 0)
    End Sub
End Class
