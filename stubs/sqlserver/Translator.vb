' Stand-in for Microsoft SQL Server: T-SQL tokenizer, batch splitter and rewriter into PostgreSQL's dialect.
Imports System.Text

Public Enum TK
    Word
    QIdent
    Str
    Num
    Var
    SysVar
    Op
    WS
End Enum

Public Class Tok
    Public Kind As TK, Text As String, NL As Boolean
    Public Sub New(k As TK, t As String, Optional nl As Boolean = False)
        Kind = k : Text = t : Me.NL = nl
    End Sub
    Public ReadOnly Property U As String
        Get
            Return If(Kind = TK.Word, Text.ToUpperInvariant(), "")
        End Get
    End Property
    Public Function IsOp(s As String) As Boolean
        Return Kind = TK.Op AndAlso Text = s
    End Function
    Public Function IsWord(ParamArray ws As String()) As Boolean
        Return Kind = TK.Word AndAlso ws.Contains(Text.ToUpperInvariant())
    End Function
End Class

Public Class SqlError
    Inherits Exception
    Public Number As Integer
    Public Sub New(num As Integer, msg As String)
        MyBase.New(msg) : Number = num
    End Sub
End Class

Public Module Translator
    ' Known databases: SQL Server name (as listed) by lower-case name; schema name is the lower-case name.
    Public Databases As New Dictionary(Of String, String) From {{"master", "master"}, {"gt_firma", "gt_firma"}, {"gt_wzor", "gt_wzor"}}
    ' Canonical spelling of identifiers from the schema files, by lower-case name.
    Public Canon As New Dictionary(Of String, String)

    Public Function Tokenize(sql As String) As List(Of Tok)
        Dim r As New List(Of Tok), i = 0, n = sql.Length
        While i < n
            Dim c = sql(i)
            If Char.IsWhiteSpace(c) Then
                Dim j = i
                While j < n AndAlso Char.IsWhiteSpace(sql(j)) : j += 1 : End While
                r.Add(New Tok(TK.WS, " ", sql.Substring(i, j - i).Contains(vbLf) OrElse sql.Substring(i, j - i).Contains(vbCr))) : i = j
            ElseIf c = "-"c AndAlso i + 1 < n AndAlso sql(i + 1) = "-"c Then
                While i < n AndAlso sql(i) <> vbLf(0) AndAlso sql(i) <> vbCr(0) : i += 1 : End While
                r.Add(New Tok(TK.WS, " "))
            ElseIf c = "/"c AndAlso i + 1 < n AndAlso sql(i + 1) = "*"c Then
                Dim j = sql.IndexOf("*/", i + 2)
                i = If(j < 0, n, j + 2)
                r.Add(New Tok(TK.WS, " "))
            ElseIf c = "'"c OrElse ((c = "N"c OrElse c = "n"c) AndAlso i + 1 < n AndAlso sql(i + 1) = "'"c) Then
                If c <> "'"c Then i += 1
                Dim sb As New StringBuilder(), j = i + 1
                While j < n
                    If sql(j) = "'"c Then
                        If j + 1 < n AndAlso sql(j + 1) = "'"c Then sb.Append("'"c) : j += 2 : Continue While
                        Exit While
                    End If
                    sb.Append(sql(j)) : j += 1
                End While
                If j >= n Then Throw New SqlError(105, "Unclosed quotation mark after the character string '" & sb.ToString() & "'.")
                r.Add(New Tok(TK.Str, sb.ToString())) : i = j + 1
            ElseIf c = "["c OrElse c = """"c Then
                Dim close = If(c = "["c, "]"c, """"c), sb As New StringBuilder(), j = i + 1
                While j < n
                    If sql(j) = close Then
                        If j + 1 < n AndAlso sql(j + 1) = close Then sb.Append(close) : j += 2 : Continue While
                        Exit While
                    End If
                    sb.Append(sql(j)) : j += 1
                End While
                r.Add(New Tok(TK.QIdent, sb.ToString())) : i = j + 1
            ElseIf c = "@"c Then
                Dim j = i + 1
                If j < n AndAlso sql(j) = "@"c Then j += 1
                While j < n AndAlso (Char.IsLetterOrDigit(sql(j)) OrElse "_#$@".Contains(sql(j))) : j += 1 : End While
                Dim t = sql.Substring(i, j - i)
                r.Add(New Tok(If(t.StartsWith("@@"), TK.SysVar, TK.Var), t)) : i = j
            ElseIf Char.IsDigit(c) OrElse (c = "."c AndAlso i + 1 < n AndAlso Char.IsDigit(sql(i + 1))) Then
                Dim j = i
                If c = "0"c AndAlso i + 1 < n AndAlso (sql(i + 1) = "x"c OrElse sql(i + 1) = "X"c) Then
                    j = i + 2
                    While j < n AndAlso Uri.IsHexDigit(sql(j)) : j += 1 : End While
                Else
                    While j < n AndAlso (Char.IsDigit(sql(j)) OrElse sql(j) = "."c) : j += 1 : End While
                    If j < n AndAlso (sql(j) = "e"c OrElse sql(j) = "E"c) AndAlso j + 1 < n AndAlso (Char.IsDigit(sql(j + 1)) OrElse sql(j + 1) = "-"c OrElse sql(j + 1) = "+"c) Then
                        j += 2
                        While j < n AndAlso Char.IsDigit(sql(j)) : j += 1 : End While
                    End If
                End If
                r.Add(New Tok(TK.Num, sql.Substring(i, j - i))) : i = j
            ElseIf Char.IsLetter(c) OrElse c = "_"c OrElse c = "#"c Then
                Dim j = i
                While j < n AndAlso (Char.IsLetterOrDigit(sql(j)) OrElse "_#$@".Contains(sql(j))) : j += 1 : End While
                r.Add(New Tok(TK.Word, sql.Substring(i, j - i))) : i = j
            Else
                Dim two = If(i + 1 < n, sql.Substring(i, 2), "")
                If {"<=", ">=", "<>", "!=", "!<", "!>", "::", "||"}.Contains(two) Then
                    r.Add(New Tok(TK.Op, two)) : i += 2
                Else
                    r.Add(New Tok(TK.Op, c.ToString())) : i += 1
                End If
            End If
        End While
        Return r
    End Function

    Private ReadOnly AlwaysStart As String() = {"INSERT", "DELETE", "UPDATE", "USE", "DECLARE", "IF", "ELSE", "BEGIN", "END", "COMMIT", "ROLLBACK", "SAVE", "EXEC", "EXECUTE", "TRUNCATE", "CREATE", "DROP", "ALTER", "PRINT", "RETURN", "WHILE", "RAISERROR", "SELECT", "SET", "GRANT", "MERGE"}

    ' Splits a batch into statements: ';', or a statement keyword at paren depth 0 that cannot continue the current one.
    Public Function SplitBatch(toks As List(Of Tok)) As List(Of List(Of Tok))
        Dim res As New List(Of List(Of Tok)), cur As New List(Of Tok), depth = 0
        Dim firstU = "", seenSet = False, seenValues = False, prevSig As Tok = Nothing, caseDepth = 0
        Dim flush = Sub()
                        While cur.Count > 0 AndAlso cur(cur.Count - 1).Kind = TK.WS : cur.RemoveAt(cur.Count - 1) : End While
                        If cur.Count > 0 Then res.Add(cur)
                        cur = New List(Of Tok) : firstU = "" : seenSet = False : seenValues = False : caseDepth = 0
                    End Sub
        For Each t In toks
            If t.Kind = TK.WS AndAlso cur.Count = 0 Then Continue For
            If t.IsOp("(") Then depth += 1
            If t.IsOp(")") Then depth = Math.Max(0, depth - 1)
            If depth = 0 AndAlso t.IsOp(";") Then flush() : prevSig = Nothing : Continue For
            If depth = 0 AndAlso t.Kind = TK.Word AndAlso cur.Count > 0 Then
                Dim u = t.U, start = AlwaysStart.Contains(u)
                If u = "CASE" Then caseDepth += 1
                If caseDepth > 0 AndAlso (u = "ELSE" OrElse u = "END") Then
                    start = False
                    If u = "END" Then caseDepth -= 1
                End If
                If u = "SELECT" AndAlso ((firstU = "INSERT" AndAlso Not seenValues) OrElse prevSig IsNot Nothing AndAlso (prevSig.IsWord("UNION", "ALL", "EXCEPT", "INTERSECT") OrElse prevSig.IsOp("("))) Then start = False
                If u = "SET" AndAlso firstU = "UPDATE" AndAlso Not seenSet Then start = False
                If u = "UPDATE" AndAlso prevSig IsNot Nothing AndAlso prevSig.IsWord("FOR", "ON") Then start = False
                If (u = "COMMIT" OrElse u = "ROLLBACK") AndAlso prevSig IsNot Nothing AndAlso prevSig.IsWord("ON") Then start = False
                If u = "INSERT" AndAlso firstU = "EXEC" Then start = False
                If firstU = "BEGIN" AndAlso cur.Count > 0 AndAlso (u = "TRAN" OrElse u = "TRANSACTION") Then start = False
                If start Then flush()
                If u = "SET" Then seenSet = True
                If u = "VALUES" OrElse u = "SELECT" Then seenValues = True
            End If
            If cur.Count = 0 AndAlso t.Kind = TK.Word Then firstU = t.U : If firstU = "CASE" Then caseDepth = 1
            cur.Add(t)
            If t.Kind <> TK.WS Then prevSig = t
        Next
        flush()
        Return res
    End Function

    Public Function IsSimpleName(s As String) As Boolean
        If s.Length = 0 OrElse Not (Char.IsLetter(s(0)) OrElse s(0) = "_"c) Then Return False
        For Each ch In s
            If Not (Char.IsLetterOrDigit(ch) OrElse ch = "_"c) Then Return False
        Next
        Return True
    End Function
    Public Function QuoteLit(s As String) As String
        Return "'" & s.Replace("'", "''") & "'"
    End Function
    Public Function QuoteIdent(s As String) As String
        Return """" & s.Replace("""", """""") & """"
    End Function
    Public Function SchemaOf(db As String) As String
        Dim k = db.ToLowerInvariant()
        If Databases.ContainsKey(k) Then Return k
        Return Nothing
    End Function

    ' Maps a T-SQL data type (word plus optional arguments) to PostgreSQL.
    Public Function MapType(name As String, args As String) As String
        Dim u = name.ToUpperInvariant()
        Dim isMax = args IsNot Nothing AndAlso args.ToUpperInvariant().Contains("MAX")
        Select Case u
            Case "BIT" : Return "boolean"
            Case "NVARCHAR", "VARCHAR", "SYSNAME" : Return If(isMax OrElse args Is Nothing, "varchar", "varchar" & args)
            Case "NCHAR", "CHAR" : Return If(args Is Nothing, "char", "char" & args)
            Case "NTEXT", "TEXT", "SQL_VARIANT", "XML" : Return "text"
            Case "DATETIME", "DATETIME2", "SMALLDATETIME" : Return "timestamp"
            Case "DATETIMEOFFSET" : Return "timestamptz"
            Case "TINYINT" : Return "smallint"
            Case "IMAGE", "VARBINARY", "BINARY", "TIMESTAMP", "ROWVERSION" : Return "bytea"
            Case "UNIQUEIDENTIFIER" : Return "uuid"
            Case "MONEY", "SMALLMONEY" : Return "numeric(19,4)"
            Case "FLOAT" : Return "float8"
            Case "REAL" : Return "float4"
            Case Else : Return name & If(args, "")
        End Select
    End Function
End Module

' Rewrites one statement's tokens into PostgreSQL SQL. Collects the spellings of names it saw.
Public Class Rewriter
    Public Spell As New Dictionary(Of String, String)
    Public Vars As Func(Of String, String)      ' variable/parameter name -> SQL literal
    Public SysVars As Func(Of String, String)   ' @@name -> SQL expression
    Private T As List(Of Tok)

    Public Function Rewrite(toks As List(Of Tok)) As String
        T = toks
        Return Range(0, toks.Count)
    End Function

    Private Function NextSig(i As Integer, b As Integer) As Integer
        Dim j = i + 1
        While j < b AndAlso T(j).Kind = TK.WS : j += 1 : End While
        Return j
    End Function
    Private Function FindClose(i As Integer) As Integer
        Dim d = 0
        For j = i To T.Count - 1
            If T(j).IsOp("(") Then d += 1
            If T(j).IsOp(")") Then
                d -= 1
                If d = 0 Then Return j
            End If
        Next
        Throw New SqlError(102, "Incorrect syntax: missing ')'.")
    End Function
    ' Top-level comma-separated argument ranges inside (a, b).
    Private Function Args(a As Integer, b As Integer) As List(Of Integer())
        Dim r As New List(Of Integer()), d = 0, s = a
        For j = a To b - 1
            If T(j).IsOp("(") Then d += 1
            If T(j).IsOp(")") Then d -= 1
            If d = 0 AndAlso T(j).IsOp(",") Then r.Add({s, j}) : s = j + 1
        Next
        r.Add({s, b})
        Return r
    End Function
    Private Function ArgText(a As Integer(), Optional asWord As Boolean = False) As String
        If asWord Then
            Dim j = NextSig(a(0) - 1, a(1))
            If j < a(1) Then Return QuoteLit(T(j).Text.ToLowerInvariant())
        End If
        Return Range(a(0), a(1)).Trim()
    End Function
    Private _aliases As New HashSet(Of String)
    ' Remembers how the statement spells a name: an alias (after AS) wins over the first other occurrence.
    Private Sub Note(name As String, Optional isAlias As Boolean = False)
        Dim k = name.ToLowerInvariant()
        If isAlias AndAlso Not _aliases.Contains(k) Then Spell(k) = name : _aliases.Add(k)
        If Not Spell.ContainsKey(k) Then Spell(k) = name
    End Sub
    Private Function NamePart(tok As Tok) As String
        Note(tok.Text)
        If tok.Kind = TK.Word OrElse IsSimpleName(tok.Text) Then Return tok.Text
        Return QuoteIdent(tok.Text)
    End Function

    Private Function Range(a As Integer, b As Integer) As String
        Dim sb As New StringBuilder(), limit As String = Nothing, prev As Tok = Nothing, i = a
        While i < b
            Dim tok = T(i)
            Select Case tok.Kind
                Case TK.WS
                    sb.Append(If(tok.NL, vbLf, " "))
                Case TK.Str
                    If prev IsNot Nothing AndAlso prev.IsWord("AS") Then sb.Append(QuoteIdent(tok.Text)) Else sb.Append(QuoteLit(tok.Text))
                Case TK.Num
                    If tok.Text.Length > 1 AndAlso (tok.Text(1) = "x"c OrElse tok.Text(1) = "X"c) Then
                        sb.Append("'\x" & tok.Text.Substring(2) & "'::bytea")
                    Else
                        sb.Append(tok.Text)
                    End If
                Case TK.Var
                    sb.Append(Vars(tok.Text))
                Case TK.SysVar
                    sb.Append(SysVars(tok.Text.ToUpperInvariant()))
                Case TK.Op
                    If tok.Text = "(" Then
                        Dim j = FindClose(i)
                        sb.Append("(" & Range(i + 1, j) & ")") : i = j
                    ElseIf tok.Text = "!<" Then
                        sb.Append(">=")
                    ElseIf tok.Text = "!>" Then
                        sb.Append("<=")
                    Else
                        sb.Append(tok.Text)
                    End If
                Case TK.Word, TK.QIdent
                    If prev IsNot Nothing AndAlso prev.IsWord("AS") Then Note(tok.Text, True)
                    i = NameOrWord(i, b, sb, limit)
            End Select
            If tok.Kind <> TK.WS Then prev = tok
            i += 1
        End While
        If limit IsNot Nothing Then sb.Append(" LIMIT " & limit)
        Return sb.ToString()
    End Function

    ' Handles a word or a (multi-part) name starting at i; returns the index of the last token consumed.
    Private Function NameOrWord(i As Integer, b As Integer, sb As StringBuilder, ByRef limit As String) As Integer
        Dim tok = T(i), u = tok.U
        ' multi-part name chain
        Dim parts As New List(Of Tok) From {tok}, j = i
        While j + 1 < b AndAlso T(j + 1).IsOp(".")
            If j + 2 < b AndAlso (T(j + 2).Kind = TK.Word OrElse T(j + 2).Kind = TK.QIdent) Then
                parts.Add(T(j + 2)) : j += 2
            ElseIf j + 2 < b AndAlso T(j + 2).IsOp(".") Then
                parts.Add(New Tok(TK.Word, "dbo")) : j += 1
            ElseIf j + 2 < b AndAlso T(j + 2).IsOp("*") Then
                parts.Add(T(j + 2)) : j += 2 : Exit While
            Else
                Exit While
            End If
        End While
        If parts.Count > 1 Then
            If parts.Count = 4 Then parts.RemoveAt(0)
            Dim p0 = parts(0).Text.ToLowerInvariant()
            If parts.Count = 3 Then
                Dim sch = SchemaOf(parts(0).Text)
                If sch IsNot Nothing Then
                    parts.RemoveAt(0) : parts(0) = New Tok(TK.Word, sch)
                ElseIf p0 = "dbo" Then
                    parts.RemoveAt(0)
                End If
            ElseIf p0 = "dbo" OrElse p0 = "sys" Then
                parts.RemoveAt(0)
            End If
            If parts.Count = 2 AndAlso (parts(0).Text.ToLowerInvariant() = "dbo" OrElse parts(0).Text.ToLowerInvariant() = "sys") Then parts.RemoveAt(0)
            sb.Append(String.Join(".", parts.Select(Function(p) If(p.IsOp("*"), "*", NamePart(p)))))
            Return j
        End If
        If tok.Kind = TK.QIdent Then sb.Append(NamePart(tok)) : Return i
        Dim nx = NextSig(i, b)
        Dim isCall = nx < b AndAlso T(nx).IsOp("(")
        If isCall AndAlso u = "WITH" Then Return FindClose(nx) ' table hints: WITH (NOLOCK)
        If isCall Then
            Dim c = FindClose(nx), ar = Args(nx + 1, c)
            Select Case u
                Case "ISNULL" : sb.Append("COALESCE(" & Range(nx + 1, c) & ")") : Return c
                Case "LEN" : sb.Append("length(rtrim(" & Range(nx + 1, c) & "))") : Return c
                Case "GETDATE", "SYSDATETIME", "GETUTCDATE", "CURRENT_TIMESTAMP" : sb.Append("compat.getdate()") : Return c
                Case "DATEDIFF", "DATEADD", "DATEPART", "DATENAME"
                    sb.Append("compat." & u.ToLowerInvariant() & "(" & ArgText(ar(0), True) & ", " & String.Join(", ", ar.Skip(1).Select(Function(x) ArgText(x))) & ")") : Return c
                Case "CAST", "TRY_CAST"
                    Dim asAt = -1, d = 0
                    For k = nx + 1 To c - 1
                        If T(k).IsOp("(") Then d += 1
                        If T(k).IsOp(")") Then d -= 1
                        If d = 0 AndAlso T(k).IsWord("AS") Then asAt = k
                    Next
                    If asAt < 0 Then Throw New SqlError(102, "Incorrect syntax near 'CAST'.")
                    sb.Append("CAST(" & Range(nx + 1, asAt).Trim() & " AS " & TypeText(asAt + 1, c) & ")") : Return c
                Case "CONVERT", "TRY_CONVERT"
                    sb.Append("CAST(" & ArgText(ar(1)) & " AS " & TypeText(ar(0)(0), ar(0)(1)) & ")") : Return c
                Case "IIF"
                    sb.Append("(CASE WHEN " & ArgText(ar(0)) & " THEN " & ArgText(ar(1)) & " ELSE " & ArgText(ar(2)) & " END)") : Return c
                Case "DATABASEPROPERTYEX"
                    Dim prop = If(ar.Count > 1, ArgText(ar(1)).Trim("'"c).ToLowerInvariant(), "")
                    sb.Append(If(prop = "status" OrElse prop = "collation" OrElse prop = "recovery" OrElse prop = "updateability" OrElse prop = "useraccess", "compat.databasepropertyex", "compat.databasepropertyex_int"))
                    sb.Append("(" & Range(nx + 1, c) & ")") : Return c
                Case "SCOPE_IDENTITY", "IDENT_CURRENT" : sb.Append("NULL::int") : Return c
                Case "NEWID" : sb.Append("gen_random_uuid()") : Return c
                Case "CHARINDEX" : sb.Append("strpos(" & ArgText(ar(1)) & ", " & ArgText(ar(0)) & ")") : Return c
                Case "COUNT_BIG" : sb.Append("count(" & Range(nx + 1, c) & ")") : Return c
            End Select
            Note(tok.Text) : sb.Append(tok.Text) : Return i
        End If
        Select Case u
            Case "SELECT"
                sb.Append(tok.Text)
                Dim k = NextSig(i, b)
                If k < b AndAlso T(k).IsWord("DISTINCT", "ALL") Then sb.Append(" " & T(k).Text) : i = k : k = NextSig(k, b)
                If k < b AndAlso T(k).IsWord("TOP") Then
                    Dim v = NextSig(k, b)
                    If T(v).IsOp("(") Then
                        Dim cl = FindClose(v)
                        limit = Range(v + 1, cl).Trim() : i = cl
                    Else
                        limit = Range(v, v + 1) : i = v
                    End If
                    Dim pc = NextSig(i, b)
                    If pc < b AndAlso T(pc).IsWord("PERCENT") Then i = pc
                End If
                Return i
            Case "LIKE" : sb.Append("ILIKE") : Return i
            Case "CURRENT_TIMESTAMP" : sb.Append("compat.getdate()") : Return i
        End Select
        If tok.Kind = TK.Word Then Note(tok.Text)
        sb.Append(tok.Text)
        Return i
    End Function

    Private Function TypeText(a As Integer, b As Integer) As String
        Dim k = NextSig(a - 1, b)
        Dim name = T(k).Text, argsTxt As String = Nothing
        Dim k2 = NextSig(k, b)
        If k2 < b AndAlso T(k2).IsOp("(") Then argsTxt = "(" & String.Join("", T.Skip(k2 + 1).Take(FindClose(k2) - k2 - 1).Select(Function(x) x.Text)) & ")"
        Return MapType(name, argsTxt)
    End Function
End Class
