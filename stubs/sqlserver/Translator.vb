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
    Public Kind As TK, Text As String
    Public Sub New(k As TK, t As String)
        Kind = k : Text = t
    End Sub
    Public ReadOnly Property U As String
        Get
            Return If(Kind = TK.Word, Text.ToUpperInvariant(), "")
        End Get
    End Property
    Public Function IsOp(s As String) As Boolean
        Return Kind = TK.Op AndAlso Text = s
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
    Public Databases As New Dictionary(Of String, String)
    ' Canonical spelling of identifiers from the schema files, by lower-case name.
    Public Canon As New Dictionary(Of String, String)

    Public Function Tokenize(sql As String) As List(Of Tok)
        Dim r As New List(Of Tok), i = 0, n = sql.Length
        While i < n
            Dim c = sql(i), j = i + 1
            If Char.IsWhiteSpace(c) Then
                While j < n AndAlso Char.IsWhiteSpace(sql(j)) : j += 1 : End While
                r.Add(New Tok(TK.WS, " "))
            ElseIf c = "'"c Then
                Dim sb As New StringBuilder()
                While j < n
                    If sql(j) = "'"c Then
                        If j + 1 < n AndAlso sql(j + 1) = "'"c Then sb.Append("'"c) : j += 2 : Continue While
                        Exit While
                    End If
                    sb.Append(sql(j)) : j += 1
                End While
                r.Add(New Tok(TK.Str, sb.ToString())) : j += 1
            ElseIf c = "["c Then
                j = sql.IndexOf("]"c, i)
                r.Add(New Tok(TK.QIdent, sql.Substring(i + 1, j - i - 1))) : j += 1
            ElseIf c = "@"c OrElse Char.IsLetter(c) OrElse c = "_"c Then
                If c = "@"c AndAlso j < n AndAlso sql(j) = "@"c Then j += 1
                While j < n AndAlso (Char.IsLetterOrDigit(sql(j)) OrElse sql(j) = "_"c) : j += 1 : End While
                Dim t = sql.Substring(i, j - i)
                r.Add(New Tok(If(c <> "@"c, TK.Word, If(t.StartsWith("@@"), TK.SysVar, TK.Var)), t))
            ElseIf Char.IsDigit(c) Then
                While j < n AndAlso Char.IsDigit(sql(j)) : j += 1 : End While
                r.Add(New Tok(TK.Num, sql.Substring(i, j - i)))
            Else
                r.Add(New Tok(TK.Op, c.ToString()))
            End If
            i = j
        End While
        Return r
    End Function

    ''' <summary>
    ''' A batch is split only before these keywords, so a statement that begins with any other
    ''' keyword, such as SET or DECLARE, stays joined to the one before it; for example "SELECT 1
    ''' SELECT 2" gives two statements and "INSERT INTO t SELECT a FROM u" gives one.
    ''' </summary>
    Private ReadOnly Starters As String() = {"SELECT", "INSERT", "UPDATE", "DELETE", "USE", "IF"}

    ' Splits a batch into statements at a statement keyword at paren depth 0 (except the SELECT of INSERT ... SELECT).
    Public Function SplitBatch(toks As List(Of Tok)) As List(Of List(Of Tok))
        Dim res As New List(Of List(Of Tok)), cur As New List(Of Tok), depth = 0
        For Each t In toks
            If t.IsOp("(") Then depth += 1
            If t.IsOp(")") Then depth -= 1
            If depth = 0 AndAlso cur.Count > 0 AndAlso Starters.Contains(t.U) AndAlso Not (t.U = "SELECT" AndAlso cur(0).U = "INSERT") Then
                res.Add(cur) : cur = New List(Of Tok)
            End If
            If cur.Count > 0 OrElse t.Kind <> TK.WS Then cur.Add(t)
        Next
        If cur.Count > 0 Then res.Add(cur)
        Return res
    End Function

    Public Function QuoteLit(s As String) As String
        Return "'" & s.Replace("'", "''") & "'"
    End Function
    Public Function QuoteIdent(s As String) As String
        Return """" & s.Replace("""", """""") & """"
    End Function
    Public Function SchemaOf(db As String) As String
        Dim k = db.ToLowerInvariant()
        Return If(Databases.ContainsKey(k), k, Nothing)
    End Function
End Module

' Rewrites one statement's tokens into PostgreSQL SQL. Collects the spellings of names it saw.
Public Class Rewriter
    Public Spell As New Dictionary(Of String, String)
    Public Vars As Func(Of String, String)      ' parameter name -> SQL literal
    Public SysVars As Func(Of String, String)   ' @@name -> SQL expression
    Private T As List(Of Tok)
    Private ReadOnly _aliases As New HashSet(Of String)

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
    Private Function ArgText(a As Integer()) As String
        Return Range(a(0), a(1)).Trim()
    End Function
    ' Remembers how the statement spells a name: an alias (after AS) wins over the first other occurrence.
    Private Sub Note(name As String, Optional isAlias As Boolean = False)
        Dim k = name.ToLowerInvariant()
        If isAlias AndAlso _aliases.Add(k) Then Spell(k) = name
        If Not Spell.ContainsKey(k) Then Spell(k) = name
    End Sub

    Private Function Range(a As Integer, b As Integer) As String
        Dim sb As New StringBuilder(), limit As String = Nothing, prev As Tok = Nothing, i = a
        While i < b
            Dim tok = T(i), afterAs = prev IsNot Nothing AndAlso prev.U = "AS"
            Select Case tok.Kind
                Case TK.Str
                    sb.Append(If(afterAs, QuoteIdent(tok.Text), QuoteLit(tok.Text)))
                Case TK.Var
                    sb.Append(Vars(tok.Text))
                Case TK.SysVar
                    sb.Append(SysVars(tok.Text.ToUpperInvariant()))
                Case TK.Word, TK.QIdent
                    If afterAs Then Note(tok.Text, True)
                    i = NameOrWord(i, b, sb, limit)
                Case Else
                    If tok.IsOp("(") Then
                        Dim j = FindClose(i)
                        sb.Append("(" & Range(i + 1, j) & ")") : i = j
                    Else
                        sb.Append(tok.Text)
                    End If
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
        ' multi-part name: db.dbo.name -> schema.name, dbo.name / sys.name -> name, alias.column stays
        Dim parts As New List(Of Tok) From {tok}, j = i
        While j + 2 < b AndAlso T(j + 1).IsOp(".") AndAlso (T(j + 2).Kind = TK.Word OrElse T(j + 2).Kind = TK.QIdent)
            parts.Add(T(j + 2)) : j += 2
        End While
        If parts.Count = 3 Then parts.RemoveAt(1)
        If parts.Count = 2 AndAlso {"dbo", "sys"}.Contains(parts(0).Text.ToLowerInvariant()) Then parts.RemoveAt(0)
        If j > i OrElse tok.Kind = TK.QIdent Then
            For Each p In parts : Note(p.Text) : Next
            sb.Append(String.Join(".", parts.Select(Function(p) p.Text)))
            Return j
        End If
        Dim nx = NextSig(i, b)
        If nx < b AndAlso T(nx).IsOp("(") Then
            Dim c = FindClose(nx), ar = Args(nx + 1, c)
            ' Only these four calls are rewritten; any other function reaches PostgreSQL under its
            ' T-SQL name.
            Select Case u
                Case "ISNULL" : sb.Append("COALESCE(" & Range(nx + 1, c) & ")") : Return c
                Case "DATEDIFF"
                    sb.Append("compat.datediff(" & QuoteLit(T(NextSig(nx, c)).Text.ToLowerInvariant()) & ", " & ArgText(ar(1)) & ", " & ArgText(ar(2)) & ")") : Return c
                Case "CAST"
                    Dim asAt = c - 1
                    While T(asAt).U <> "AS" : asAt -= 1 : End While
                    Dim typ = T(NextSig(asAt, c))
                    ' Only the first token of the type is kept, so CAST(x AS varchar(10)) becomes
                    ' CAST(x AS varchar), and the value is not cut to 10 characters as SQL Server
                    ' would cut it.
                    sb.Append("CAST(" & Range(nx + 1, asAt).Trim() & " AS " & If(typ.U = "BIT", "boolean", typ.Text) & ")") : Return c
                Case "DATABASEPROPERTYEX"
                    Dim isStatus = ArgText(ar(1)).Trim("'"c).ToLowerInvariant() = "status"
                    sb.Append(If(isStatus, "compat.databasepropertyex", "compat.databasepropertyex_int") & "(" & Range(nx + 1, c) & ")") : Return c
            End Select
        ElseIf u = "SELECT" Then
            sb.Append(tok.Text)
            Dim k = NextSig(i, b)
            If k < b AndAlso T(k).U = "TOP" Then
                ' The token after TOP is taken as the row count, and LIMIT goes at the end of the
                ' enclosing range, so "SELECT TOP 5 a FROM t" becomes "SELECT a FROM t LIMIT 5";
                ' PERCENT and WITH TIES get no handling.
                i = NextSig(k, b) : limit = T(i).Text
            End If
            Return i
        End If
        Note(tok.Text) : sb.Append(tok.Text)
        Return i
    End Function
End Class
