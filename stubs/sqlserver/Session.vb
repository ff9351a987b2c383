' Stand-in for Microsoft SQL Server: one client session (login, requests, transactions) executed on PostgreSQL.
Imports System.Globalization
Imports System.Net.Sockets
Imports System.Text
Imports Npgsql

Public Class ResultSet
    Public Cols As New List(Of ColInfo), Rows As New List(Of Object()), Affected As Long = -1
End Class

Public Class Session
    Private ReadOnly _client As TcpClient
    Private _tds As TdsStream
    Private _pg As NpgsqlConnection
    Public Spid As Integer
    Private _loginDb As String, _db As String
    Private _inTx As Boolean, _txId As Long, _iso As String
    Private _rowCount As Long, _noCount As Boolean, _fmtOnly As Boolean
    Private _vars As New Dictionary(Of String, String)
    Private _tw As TokenWriter, _doneTok As Byte

    Public Sub New(c As TcpClient, spid As Integer)
        _client = c : Me.Spid = spid
    End Sub

    Public Sub Run()
        Dim loggedIn = False
        Try
            _client.NoDelay = True
            _tds = New TdsStream(_client.GetStream()) With {.Spid = Spid}
            Dim type As Byte, status As Byte
            Dim msg = _tds.ReadMessage(type, status)
            If msg Is Nothing Then Return
            If type = &H12 Then
                _tds.Send(4, New Byte() {0, 0, 21, 0, 6, 1, 0, 27, 0, 1, 2, 0, 28, 0, 1, 4, 0, 29, 0, 1, &HFF, 15, 0, 7, &HD0, 0, 0, 2, 0, 0})
                msg = _tds.ReadMessage(type, status)
                If msg Is Nothing Then Return
            End If
            If type <> &H10 Then Return
            If Not Login(msg) Then Return
            loggedIn = True
            Do
                msg = _tds.ReadMessage(type, status)
                If msg Is Nothing Then Exit Do
                OnRequest(type, status, msg)
            Loop
        Catch ex As Exception When TypeOf ex Is IO.IOException OrElse TypeOf ex Is SocketException OrElse TypeOf ex Is ObjectDisposedException
        Catch ex As Exception
            Console.Error.WriteLine("spid " & Spid & ": " & ex.ToString())
        Finally
            Try
                If loggedIn Then Admin("DELETE FROM master.sysprocesses WHERE spid=" & Spid)
            Catch
            End Try
            Try : _pg?.Dispose() : Catch : End Try
            Try : _client.Close() : Catch : End Try
        End Try
    End Sub

    Private Shared Sub Admin(sql As String, ParamArray args As Object())
        Using c = Program.AdminSource.OpenConnection(), cmd = New NpgsqlCommand(sql, c)
            For k = 0 To args.Length - 1 : cmd.Parameters.AddWithValue("p" & k, args(k)) : Next
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Private Sub SendError(num As Integer, cls As Byte, msg As String)
        Dim tw As New TokenWriter()
        tw.Message(True, num, 1, cls, msg)
        tw.Done(&HFD, DoneError, 0, 0)
        _tds.Send(4, tw.Ms.ToArray())
    End Sub

    Private Function Login(d As Byte()) As Boolean
        Dim S = Function(off As Integer) Encoding.Unicode.GetString(d, BitConverter.ToUInt16(d, off), BitConverter.ToUInt16(d, off + 2) * 2)
        Dim pkt = BitConverter.ToInt32(d, 8), pid = If(PeerPid(), BitConverter.ToInt32(d, 16))
        Dim host = S(36), user = S(40), app = S(48), db = S(68)
        Dim pb = d.Skip(BitConverter.ToUInt16(d, 44)).Take(BitConverter.ToUInt16(d, 46) * 2).Select(Function(x) CByte((((x Xor &HA5) << 4) And &HF0) Or ((x Xor &HA5) >> 4))).ToArray()
        Dim pwd = Encoding.Unicode.GetString(pb)
        If (d(25) And &H80) <> 0 OrElse BitConverter.ToUInt16(d, 80) > 0 Then
            SendError(18452, 14, "Login failed. The login is from an untrusted domain and cannot be used with Integrated authentication.")
            Return False
        End If
        If Not String.Equals(user, Program.Login, StringComparison.OrdinalIgnoreCase) OrElse pwd <> Program.Password Then
            SendError(18456, 14, "Login failed for user '" & user & "'.")
            Return False
        End If
        If db = "" Then db = "master"
        Dim sch = SchemaOf(db)
        If sch Is Nothing Then
            Dim tw0 As New TokenWriter()
            tw0.Message(True, 4060, 1, 11, "Cannot open database """ & db & """ requested by the login. The login failed.")
            tw0.Message(True, 18456, 1, 14, "Login failed for user '" & user & "'.")
            tw0.Done(&HFD, DoneError, 0, 0)
            _tds.Send(4, tw0.Ms.ToArray())
            Return False
        End If
        _pg = New NpgsqlConnection(Program.PgConnString)
        _pg.Open()
        _db = Databases(sch) : _loginDb = _db
        Using cmd = New NpgsqlCommand("SELECT set_config('sqlstub.spid', @p0, false), set_config('sqlstub.host', @p1, false), set_config('sqlstub.app', @p2, false), set_config('sqlstub.login', @p3, false)", _pg)
            cmd.Parameters.AddWithValue("p0", Spid.ToString()) : cmd.Parameters.AddWithValue("p1", host)
            cmd.Parameters.AddWithValue("p2", app) : cmd.Parameters.AddWithValue("p3", user)
            cmd.ExecuteNonQuery()
        End Using
        ApplyDb()
        Admin("INSERT INTO master.sysprocesses (spid, dbid, hostname, program_name, hostprocess, loginame, login_time, last_batch) " &
              "VALUES (@p0, compat.db_id(@p1), @p2, @p3, @p4, @p5, localtimestamp, localtimestamp)", Spid, _db, host, app, pid, user)
        Dim tw As New TokenWriter()
        tw.EnvChange(1, _db, "master")
        tw.Message(False, 5701, 2, 0, "Changed database context to '" & _db & "'.")
        tw.EnvChangeBytes(7, Collation, New Byte() {})
        tw.EnvChange(2, "us_english", "")
        tw.Message(False, 5703, 1, 0, "Changed language setting to us_english.")
        tw.LoginAck()
        If pkt < 512 OrElse pkt > 32767 Then pkt = 4096
        tw.EnvChange(4, pkt.ToString(), "4096")
        If (d(27) And &H10) <> 0 Then tw.W.Write(CByte(&HAE)) : tw.W.Write(CByte(&HFF))
        tw.Done(&HFD, 0, 0, 0)
        _tds.Send(4, tw.Ms.ToArray())
        _tds.PacketSize = pkt
        Return True
    End Function

    ' The client is on loopback: find the process owning the client's socket (Mono's SqlClient sends a random
    ' number as the client PID, SQL Server on Windows shows the real one in sysprocesses.hostprocess).
    Private Function PeerPid() As Integer?
        Try
            Dim port = CType(_client.Client.RemoteEndPoint, Net.IPEndPoint).Port, inode As String = Nothing
            For Each f In {"/proc/net/tcp", "/proc/net/tcp6"}
                For Each line In IO.File.ReadLines(f).Skip(1)
                    Dim p = line.Split(" "c, StringSplitOptions.RemoveEmptyEntries)
                    If Convert.ToInt32(p(1).Split(":"c)(1), 16) = port AndAlso p(3) = "01" Then inode = p(9)
                Next
            Next
            If inode Is Nothing Then Return Nothing
            Dim target = "socket:[" & inode & "]"
            For Each pdir In IO.Directory.GetDirectories("/proc")
                Dim pid As Integer
                If Not Integer.TryParse(IO.Path.GetFileName(pdir), pid) OrElse pid = Environment.ProcessId Then Continue For
                Try
                    For Each fd In IO.Directory.GetFiles(pdir & "/fd")
                        If New IO.FileInfo(fd).LinkTarget = target Then Return pid
                    Next
                Catch
                End Try
            Next
        Catch
        End Try
        Return Nothing
    End Function

    Private Sub ApplyDb()
        Using cmd = New NpgsqlCommand("SELECT set_config('search_path', @p0, false), set_config('sqlstub.db', @p1, false)", _pg)
            cmd.Parameters.AddWithValue("p0", SchemaOf(_db) & ", compat, public") : cmd.Parameters.AddWithValue("p1", _db)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Private Sub PgExec(sql As String)
        Using cmd = New NpgsqlCommand(sql, _pg)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Private Sub OnRequest(type As Byte, status As Byte, d As Byte())
        If type = 6 Then
            Dim a As New TokenWriter() : a.Done(&HFD, DoneAttn, 0, 0) : _tds.Send(4, a.Ms.ToArray()) : Return
        End If
        If (status And &H18) <> 0 Then ResetConnection()
        Try
            Admin("UPDATE master.sysprocesses SET last_batch=localtimestamp WHERE spid=" & Spid)
        Catch
        End Try
        _tw = New TokenWriter()
        Dim r As New TdsReader(d, 0)
        r.SkipAllHeaders()
        Select Case type
            Case 1
                _doneTok = &HFD
                _vars = New Dictionary(Of String, String)
                RunBatch(Encoding.Unicode.GetString(d, r.Pos, d.Length - r.Pos))
                _tw.FinishDone()
            Case 3
                _doneTok = &HFF
                _vars = New Dictionary(Of String, String)
                Dim hadErr = False
                Try
                    Dim nl = r.U16(), name As String
                    If nl = &HFFFF Then
                        Dim id = r.U16()
                        name = If(id = 10, "sp_executesql", "proc#" & id)
                    Else
                        name = r.UStr(nl)
                    End If
                    r.U16()
                    Dim pars As New List(Of KeyValuePair(Of String, Object))
                    While Not r.Eof AndAlso r.D(r.Pos) <> &H80 AndAlso r.D(r.Pos) <> &HFF AndAlso r.D(r.Pos) <> &HFE
                        Dim pn = r.UStr(r.U8())
                        r.U8()
                        pars.Add(New KeyValuePair(Of String, Object)(pn, r.TypedValue()))
                    End While
                    Dim ln = name.ToLowerInvariant().Replace("[", "").Replace("]", "")
                    If ln.StartsWith("sys.") OrElse ln.StartsWith("dbo.") Then ln = ln.Substring(4)
                    Select Case ln
                        Case "sp_executesql"
                            For k = 2 To pars.Count - 1
                                _vars(pars(k).Key.ToLowerInvariant()) = Lit(pars(k).Value)
                            Next
                            hadErr = Not RunBatch(CStr(pars(0).Value))
                        Case "sp_reset_connection"
                            ResetConnection()
                        Case Else
                            Throw New SqlError(2812, "Could not find stored procedure '" & name & "'.")
                    End Select
                Catch ex As SqlError
                    _tw.Message(True, ex.Number, 1, 16, ex.Message) : hadErr = True
                Catch ex As NotSupportedException
                    _tw.Message(True, 50000, 1, 16, ex.Message) : hadErr = True
                End Try
                _tw.ReturnStatus(If(hadErr, -6, 0))
                _tw.Done(&HFE, If(hadErr, DoneError, 0), 0, 0)
            Case &HE
                Dim req = r.U16()
                Select Case req
                    Case 5
                        Dim iso = r.U8()
                        BeginTx(Choose(iso + 1, Nothing, "READ UNCOMMITTED", "READ COMMITTED", "REPEATABLE READ", "SERIALIZABLE", "REPEATABLE READ"))
                    Case 7, 8
                        Dim nm = If(r.Eof, "", r.UStr(r.U8()))
                        If req = 8 AndAlso nm <> "" AndAlso _inTx Then
                            TryPg("ROLLBACK TO SAVEPOINT " & QuoteIdent(nm))
                        Else
                            EndTx(req = 7)
                        End If
                        If Not r.Eof AndAlso (r.U8() And 1) <> 0 Then
                            Dim iso = r.U8()
                            BeginTx(Nothing)
                        End If
                    Case 9
                        Dim nm = r.UStr(r.U8())
                        If _inTx Then TryPg("SAVEPOINT " & QuoteIdent(nm))
                End Select
                _tw.Done(&HFD, 0, 0, 0)
            Case Else
                _tw.Message(True, 50000, 1, 16, "Unsupported TDS packet type " & type)
                _tw.Done(&HFD, DoneError, 0, 0)
        End Select
        _tds.Send(4, _tw.Ms.ToArray())
    End Sub

    Private Sub TryPg(sql As String)
        Try
            PgExec(sql)
        Catch ex As PostgresException
            _tw.Message(True, 3903, 1, 16, ex.MessageText)
        End Try
    End Sub

    Private Sub BeginTx(iso As String)
        If Not _inTx Then
            PgExec("BEGIN" & If(iso IsNot Nothing, " ISOLATION LEVEL " & iso, If(_iso IsNot Nothing, " ISOLATION LEVEL " & _iso, "")))
            _inTx = True
        End If
        _txId += 1
        _tw.EnvChangeBytes(8, BitConverter.GetBytes(_txId), New Byte() {})
    End Sub

    Private Sub EndTx(commit As Boolean)
        If _inTx Then
            Try
                PgExec(If(commit, "COMMIT", "ROLLBACK"))
            Catch ex As PostgresException
                _tw.Message(True, 3902, 1, 16, ex.MessageText)
            End Try
            _inTx = False
            If Not commit Then ApplyDb()
        End If
        _tw.EnvChangeBytes(If(commit, CByte(9), CByte(10)), New Byte() {}, BitConverter.GetBytes(_txId))
    End Sub

    Private Sub ResetConnection()
        If _inTx Then
            Try : PgExec("ROLLBACK") : Catch : End Try
            _inTx = False
        End If
        _noCount = False : _fmtOnly = False : _iso = Nothing
        If _db <> _loginDb Then _db = _loginDb : UpdateDbid()
        ApplyDb()
    End Sub

    Private Sub UpdateDbid()
        Admin("UPDATE master.sysprocesses SET dbid=compat.db_id(@p0) WHERE spid=" & Spid, _db)
    End Sub

    Public Shared Function Lit(v As Object) As String
        If v Is Nothing OrElse TypeOf v Is DBNull Then Return "NULL"
        If TypeOf v Is Boolean Then Return If(CBool(v), "'1'", "'0'")
        If TypeOf v Is Byte() Then Return "'\x" & Convert.ToHexString(DirectCast(v, Byte())) & "'"
        If TypeOf v Is Date Then Return "'" & CDate(v).ToString("yyyy-MM-dd HH:mm:ss.fff", CultureInfo.InvariantCulture) & "'"
        If TypeOf v Is IFormattable Then Return QuoteLit(DirectCast(v, IFormattable).ToString(Nothing, CultureInfo.InvariantCulture))
        Return QuoteLit(v.ToString())
    End Function

    Private Function NewRewriter() As Rewriter
        Dim rw As New Rewriter()
        rw.Vars = Function(n)
                      Dim v As String = Nothing
                      If _vars.TryGetValue(n.ToLowerInvariant(), v) Then Return v
                      Throw New SqlError(137, "Must declare the scalar variable """ & n & """.")
                  End Function
        rw.SysVars = Function(n)
                         Select Case n
                             Case "@@VERSION" : Return "compat.sqlversion()"
                             Case "@@SPID" : Return Spid.ToString()
                             Case "@@ROWCOUNT" : Return _rowCount.ToString()
                             Case "@@TRANCOUNT" : Return If(_inTx, "1", "0")
                             Case "@@SERVERNAME" : Return "'SQLSTUB'"
                             Case "@@SERVICENAME" : Return "'MSSQLSERVER'"
                             Case "@@ERROR", "@@OPTIONS" : Return "0"
                             Case "@@IDENTITY" : Return "NULL::int"
                             Case "@@LANGUAGE" : Return "'us_english'"
                             Case "@@MAX_PRECISION" : Return "38"
                         End Select
                         Throw New SqlError(137, "Must declare the scalar variable """ & n & """.")
                     End Function
        Return rw
    End Function

    ' Runs a batch; returns False when any statement failed.
    Private Function RunBatch(text As String) As Boolean
        _batch = text
        If Program.Trace Then Console.WriteLine("spid " & Spid & " [" & _db & "]: " & text)
        Dim stmts As List(Of List(Of Tok))
        Try
            stmts = SplitBatch(Tokenize(text))
        Catch ex As SqlError
            _tw.Message(True, ex.Number, 1, 16, ex.Message) : _tw.Done(_doneTok, DoneError Or DoneMore, 0, 0)
            Return False
        End Try
        Dim ok = True, i = 0
        While i < stmts.Count
            i = ExecAt(stmts, i, ok)
        End While
        Return ok
    End Function

    Private Function FirstU(s As List(Of Tok)) As String
        Return s(0).U
    End Function
    Private Function IsBlockBegin(s As List(Of Tok)) As Boolean
        Return FirstU(s) = "BEGIN" AndAlso Not s.Skip(1).Any(Function(t) t.IsWord("TRAN", "TRANSACTION", "TRY", "CATCH", "DISTRIBUTED"))
    End Function
    Private Function SkipAt(st As List(Of List(Of Tok)), i As Integer) As Integer
        If i >= st.Count Then Return i
        If FirstU(st(i)) = "IF" Then
            Dim n = SkipAt(st, i + 1)
            If n < st.Count AndAlso FirstU(st(n)) = "ELSE" Then n = SkipAt(st, n + 1)
            Return n
        End If
        If IsBlockBegin(st(i)) Then
            Dim j = i + 1
            While j < st.Count AndAlso FirstU(st(j)) <> "END" : j = SkipAt(st, j) : End While
            Return j + 1
        End If
        Return i + 1
    End Function

    Private Function ExecAt(st As List(Of List(Of Tok)), i As Integer, ByRef ok As Boolean) As Integer
        Dim s = st(i)
        If FirstU(s) = "IF" Then
            Dim cond As Boolean
            Try
                Dim rs = PgQuery("SELECT CASE WHEN " & NewRewriter().Rewrite(s.Skip(1).ToList()) & " THEN 1 ELSE 0 END")
                cond = CInt(rs(0).Rows(0)(0)) = 1
            Catch ex As SqlError
                WriteErr(ex) : ok = False
                Return SkipAt(st, i)
            End Try
            Dim n = If(cond, ExecAt(st, i + 1, ok), SkipAt(st, i + 1))
            If n < st.Count AndAlso FirstU(st(n)) = "ELSE" Then n = If(cond, SkipAt(st, n + 1), ExecAt(st, n + 1, ok))
            Return n
        End If
        If IsBlockBegin(s) Then
            Dim j = i + 1
            While j < st.Count AndAlso FirstU(st(j)) <> "END" : j = ExecAt(st, j, ok) : End While
            Return j + 1
        End If
        If FirstU(s) = "ELSE" OrElse FirstU(s) = "END" Then Return i + 1
        Try
            ExecStmt(s)
        Catch ex As SqlError
            WriteErr(ex) : ok = False
        End Try
        Return i + 1
    End Function

    Private _batch As String
    Private Sub WriteErr(ex As SqlError)
        Console.WriteLine("spid " & Spid & " error " & ex.Number & ": " & ex.Message & " -- in: " & _batch)
        _tw.Message(True, ex.Number, 1, If(ex.Number = 2627, CByte(14), CByte(16)), ex.Message)
        _tw.Done(_doneTok, DoneError Or DoneMore, 0, 0)
    End Sub

    Private Function Sig(s As List(Of Tok)) As List(Of Tok)
        Return s.Where(Function(t) t.Kind <> TK.WS).ToList()
    End Function

    Private Sub ExecStmt(s As List(Of Tok))
        Dim sg = Sig(s), u = FirstU(s)
        Select Case u
            Case "USE"
                Dim name = sg(1).Text, sch = SchemaOf(name)
                If sch Is Nothing Then Throw New SqlError(911, "Database '" & name & "' does not exist. Make sure that the name is entered correctly.")
                Dim old = _db
                _db = Databases(sch) : ApplyDb() : UpdateDbid()
                _tw.EnvChange(1, _db, old)
                _tw.Message(False, 5701, 1, 0, "Changed database context to '" & _db & "'.")
                _tw.Done(_doneTok, DoneMore, 0, 0)
                Return
            Case "SET"
                If sg.Count > 2 AndAlso sg(1).Kind = TK.Var Then
                    Dim eq = s.FindIndex(Function(t) t.IsOp("="))
                    _vars(sg(1).Text.ToLowerInvariant()) = Scalar(s.Skip(eq + 1).ToList())
                Else
                    Dim opt = If(sg.Count > 1, sg(1).U, ""), onOff = If(sg.Count > 2, sg(sg.Count - 1).U, "")
                    If opt = "NOCOUNT" Then _noCount = onOff = "ON"
                    If opt = "FMTONLY" Then _fmtOnly = onOff = "ON"
                    If opt = "TRANSACTION" AndAlso sg.Count > 4 Then
                        _iso = String.Join(" ", sg.Skip(4).Select(Function(t) t.U))
                        If _iso = "SNAPSHOT" Then _iso = "REPEATABLE READ"
                    End If
                End If
                _tw.Done(_doneTok, DoneMore, 0, 0)
                Return
            Case "DECLARE"
                Dim parts As New List(Of List(Of Tok)), cur As New List(Of Tok), d = 0
                For Each t In s.Skip(1)
                    If t.IsOp("(") Then d += 1
                    If t.IsOp(")") Then d -= 1
                    If d = 0 AndAlso t.IsOp(",") Then parts.Add(cur) : cur = New List(Of Tok) Else cur.Add(t)
                Next
                parts.Add(cur)
                For Each p In parts
                    Dim ps = Sig(p)
                    If ps.Count = 0 OrElse ps(0).Kind <> TK.Var Then Throw New SqlError(102, "Incorrect syntax near 'DECLARE'.")
                    Dim eq = p.FindIndex(Function(t) t.IsOp("="))
                    _vars(ps(0).Text.ToLowerInvariant()) = If(eq < 0, "NULL", Scalar(p.Skip(eq + 1).ToList()))
                Next
                Return
            Case "BEGIN"
                BeginTx(Nothing) : _tw.Done(_doneTok, DoneMore, 0, 0) : Return
            Case "COMMIT", "ROLLBACK"
                EndTx(u = "COMMIT") : _tw.Done(_doneTok, DoneMore, 0, 0) : Return
            Case "SAVE"
                If _inTx Then PgExec("SAVEPOINT " & QuoteIdent(sg.Last().Text))
                Return
            Case "PRINT"
                _tw.Message(False, 0, 1, 0, Scalar(s.Skip(1).ToList()).Trim("'"c)) : Return
            Case "EXEC", "EXECUTE", "RAISERROR", "WHILE", "RETURN", "MERGE", "GRANT"
                Throw New SqlError(50000, "The stand-in does not support " & u & " statements.")
        End Select
        ' SELECT @v = expr, ... [FROM ...]: assign variables from the last row
        If u = "SELECT" AndAlso sg.Count > 2 AndAlso sg(1).Kind = TK.Var AndAlso sg(2).IsOp("=") Then
            Dim body As New List(Of Tok), names As New List(Of String), d = 0, expectVar = True, k = 1
            body.Add(s(0)) : body.Add(New Tok(TK.WS, " "))
            While k < s.Count
                Dim t = s(k)
                If t.IsOp("(") Then d += 1
                If t.IsOp(")") Then d -= 1
                If d = 0 AndAlso t.IsWord("FROM", "WHERE", "ORDER", "GROUP") Then expectVar = False
                If expectVar AndAlso t.Kind = TK.Var AndAlso d = 0 Then
                    names.Add(t.Text.ToLowerInvariant())
                    k = s.FindIndex(k, Function(x) x.IsOp("=")) + 1 : Continue While
                End If
                If expectVar AndAlso d = 0 AndAlso t.IsOp(",") Then body.Add(t) : k += 1 : Continue While
                body.Add(t) : k += 1
            End While
            Dim rs = PgQuery(NewRewriter().Rewrite(body))
            If rs.Count > 0 AndAlso rs(0).Rows.Count > 0 Then
                Dim row = rs(0).Rows.Last()
                For n = 0 To names.Count - 1 : _vars(names(n)) = Lit(row(n)) : Next
            End If
            _rowCount = If(rs.Count > 0, rs(0).Rows.Count, 0)
            _tw.Done(_doneTok, DoneMore Or If(_noCount, 0, DoneCount), &HC1, _rowCount)
            Return
        End If
        ' plain statement
        Dim toks = s
        If u = "INSERT" AndAlso sg.Count > 1 AndAlso Not sg(1).IsWord("INTO") Then toks = New List(Of Tok)(s) : toks.Insert(1, New Tok(TK.Word, " INTO "))
        If u = "DELETE" AndAlso sg.Count > 1 AndAlso Not sg(1).IsWord("FROM") Then toks = New List(Of Tok)(s) : toks.Insert(1, New Tok(TK.Word, " FROM "))
        Dim rw = NewRewriter()
        Dim sql = rw.Rewrite(toks)
        If _fmtOnly AndAlso u <> "SELECT" Then Return
        Dim results = PgQuery(sql, rw.Spell)
        Dim curCmd = If(u = "INSERT", &HC3, If(u = "DELETE", &HC4, If(u = "UPDATE", &HC5, If(u = "SELECT", &HC1, 0))))
        For Each r In results
            If r.Cols.Count > 0 Then
                _tw.ColMetadata(r.Cols)
                If Not _fmtOnly Then
                    For Each row In r.Rows : _tw.Row(r.Cols, row) : Next
                End If
                _rowCount = r.Rows.Count
                _tw.Done(_doneTok, DoneMore Or If(_noCount, 0, DoneCount), &HC1, r.Rows.Count)
            Else
                _rowCount = Math.Max(0, r.Affected)
                Dim cnt = curCmd <> 0 AndAlso r.Affected >= 0 AndAlso Not _noCount
                _tw.Done(_doneTok, DoneMore Or If(cnt, DoneCount, 0), curCmd, _rowCount)
            End If
        Next
    End Sub

    ' Evaluates an expression (tokens) with PostgreSQL and returns it as an SQL literal.
    Private Function Scalar(expr As List(Of Tok)) As String
        Dim rs = PgQuery("SELECT " & NewRewriter().Rewrite(expr))
        If rs.Count = 0 OrElse rs(0).Rows.Count = 0 Then Return "NULL"
        Return Lit(rs(0).Rows(0)(0))
    End Function

    ' Runs one PostgreSQL statement; inside a transaction it is wrapped in a savepoint so that an error
    ' leaves the transaction usable, as SQL Server does.
    Private Function PgQuery(sql As String, Optional spell As Dictionary(Of String, String) = Nothing) As List(Of ResultSet)
        Dim res As New List(Of ResultSet)
        If _inTx Then PgExec("SAVEPOINT sqlstub_sp")
        Try
            Using cmd = New NpgsqlCommand(sql, _pg)
                cmd.CommandTimeout = 0
                Using rd = cmd.ExecuteReader()
                    Do
                        Dim r As New ResultSet()
                        If rd.FieldCount > 0 Then
                            Dim types(rd.FieldCount - 1) As Type
                            For c = 0 To rd.FieldCount - 1
                                types(c) = rd.GetFieldType(c)
                                Dim nm = rd.GetName(c), canonName As String = Nothing
                                If nm = "?column?" Then
                                    nm = ""
                                ElseIf nm = nm.ToLowerInvariant() Then
                                    If spell IsNot Nothing AndAlso spell.TryGetValue(nm, canonName) Then nm = canonName Else If Canon.TryGetValue(nm, canonName) Then nm = canonName
                                End If
                                r.Cols.Add(New ColInfo With {.Name = nm})
                            Next
                            While rd.Read()
                                Dim vals(rd.FieldCount - 1) As Object
                                For c = 0 To rd.FieldCount - 1
                                    Try
                                        vals(c) = rd.GetValue(c)
                                    Catch ex As Exception When Not TypeOf ex Is NpgsqlException
                                        vals(c) = rd.GetFieldValue(Of String)(c)
                                    End Try
                                    If TypeOf vals(c) Is DateOnly Then vals(c) = CType(vals(c), DateOnly).ToDateTime(TimeOnly.MinValue)
                                    If TypeOf vals(c) Is DateTimeOffset Then vals(c) = CType(vals(c), DateTimeOffset).LocalDateTime
                                    If TypeOf vals(c) Is Date AndAlso CDate(vals(c)).Kind = DateTimeKind.Utc Then vals(c) = CDate(vals(c)).ToLocalTime()
                                Next
                                r.Rows.Add(vals)
                            End While
                            For c = 0 To r.Cols.Count - 1
                                r.Cols(c).Kind = KindOf(types(c), r.Rows, c, r.Cols(c))
                            Next
                        Else
                            r.Affected = rd.RecordsAffected
                        End If
                        res.Add(r)
                    Loop While rd.NextResult()
                End Using
            End Using
            If _inTx Then PgExec("RELEASE SAVEPOINT sqlstub_sp")
        Catch ex As PostgresException
            If _inTx Then
                Try : PgExec("ROLLBACK TO SAVEPOINT sqlstub_sp") : PgExec("RELEASE SAVEPOINT sqlstub_sp") : Catch : End Try
            End If
            Dim num = 50000
            Select Case ex.SqlState
                Case "23505" : num = 2627
                Case "42P01" : num = 208
                Case "42703" : num = 207
                Case "23502" : num = 515
                Case "22012" : num = 8134
                Case "42601" : num = 102
                Case "23503" : num = 547
                Case "22P02", "22003" : num = 245
            End Select
            Throw New SqlError(num, ex.MessageText)
        End Try
        Return res
    End Function

    Private Shared Function KindOf(t As Type, rows As List(Of Object()), c As Integer, col As ColInfo) As ColKind
        Dim vals = rows.Select(Function(r) r(c)).Where(Function(v) v IsNot Nothing AndAlso Not TypeOf v Is DBNull)
        If t Is GetType(Boolean) Then Return ColKind.Bit
        If t Is GetType(Short) OrElse t Is GetType(Integer) OrElse t Is GetType(Byte) Then Return ColKind.Int
        If t Is GetType(Long) Then
            If vals.All(Function(v) CLng(v) >= Integer.MinValue AndAlso CLng(v) <= Integer.MaxValue) Then Return ColKind.Int
            Return ColKind.BigInt
        End If
        If t Is GetType(Decimal) Then
            col.Scale = If(vals.Any(), vals.Max(Function(v) (Decimal.GetBits(CDec(v))(3) >> 16) And &HFF), 0)
            Return ColKind.Dec
        End If
        If t Is GetType(Double) Then Return ColKind.Float
        If t Is GetType(Single) Then Return ColKind.Real
        If t Is GetType(Byte()) Then Return If(vals.Any(Function(v) DirectCast(v, Byte()).Length > 8000), ColKind.VarBinMax, ColKind.VarBin)
        If t Is GetType(Date) OrElse t Is GetType(DateTimeOffset) OrElse t Is GetType(DateOnly) Then Return ColKind.DateTime
        For Each r In rows
            If r(c) IsNot Nothing AndAlso Not TypeOf r(c) Is DBNull AndAlso Not TypeOf r(c) Is String Then r(c) = Convert.ToString(r(c), CultureInfo.InvariantCulture)
        Next
        Return If(rows.Any(Function(r) TypeOf r(c) Is String AndAlso CStr(r(c)).Length > 4000), ColKind.NVarMax, ColKind.NVar)
    End Function
End Class
