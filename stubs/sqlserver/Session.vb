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
    Private _inTx As Boolean, _txId As Long
    Private _vars As New Dictionary(Of String, String)
    Private _tw As TokenWriter, _doneTok As Byte, _batch As String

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
        ' Only the single login and password from the settings pass, and the user name is compared
        ' without case; SQL Server checks against its own list of logins.
        If Not String.Equals(user, Program.Login, StringComparison.OrdinalIgnoreCase) OrElse Encoding.Unicode.GetString(pb) <> Program.Password Then
            SendError(18456, 14, "Login failed for user '" & user & "'.")
            Return False
        End If
        Dim sch = SchemaOf(db)
        If sch Is Nothing Then
            SendError(4060, 11, "Cannot open database """ & db & """ requested by the login. The login failed.")
            Return False
        End If
        _pg = New NpgsqlConnection(Program.PgConnString)
        _pg.Open()
        _db = Databases(sch) : _loginDb = _db
        ApplyDb()
        Admin("INSERT INTO master.sysprocesses (spid, dbid, hostname, program_name, hostprocess, loginame, login_time, last_batch) " &
              "VALUES (@p0, compat.db_id(@p1), @p2, @p3, @p4, @p5, localtimestamp, localtimestamp)", Spid, _db, host, app, pid, user)
        Dim tw As New TokenWriter()
        tw.EnvChange(1, _db, "master")
        tw.EnvChangeBytes(7, Collation, New Byte() {})
        tw.LoginAck()
        tw.EnvChange(4, pkt.ToString(), "4096")
        If (d(27) And &H10) <> 0 Then tw.W.Write(CByte(&HAE)) : tw.W.Write(CByte(&HFF)) ' FEATUREEXTACK, no features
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
        PgExec("SET search_path TO " & SchemaOf(_db) & ", compat")
    End Sub

    Private Sub PgExec(sql As String)
        Using cmd = New NpgsqlCommand(sql, _pg)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Private Sub OnRequest(type As Byte, status As Byte, d As Byte())
        ' Each request is read only after the reply to the one before it has been sent, so an
        ' attention is acknowledged but cancels nothing, unlike in SQL Server.
        If type = 6 Then ' attention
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
            Case 1 ' SQL batch
                _doneTok = &HFD
                _vars.Clear()
                RunBatch(Encoding.Unicode.GetString(d, r.Pos, d.Length - r.Pos))
                _tw.FinishDone()
            Case 3 ' RPC: the client calls only sp_executesql (procedure id 10)
                _doneTok = &HFF
                Dim hadErr = False
                Try
                    If r.U16() <> &HFFFF OrElse r.U16() <> 10 Then Throw New SqlError(2812, "The stand-in supports only sp_executesql.")
                    r.U16()
                    Dim pars As New List(Of KeyValuePair(Of String, Object))
                    While Not r.Eof
                        Dim pn = r.UStr(r.U8())
                        r.U8()
                        pars.Add(New KeyValuePair(Of String, Object)(pn, r.TypedValue()))
                    End While
                    _vars = New Dictionary(Of String, String)
                    ' Items 0 and 1 are the statement and the parameter declarations, and the
                    ' declarations go unread; each value is pasted into the text as a literal by
                    ' Lit instead of being bound as a typed parameter as in SQL Server.
                    For k = 2 To pars.Count - 1
                        _vars(pars(k).Key.ToLowerInvariant()) = Lit(pars(k).Value)
                    Next
                    hadErr = Not RunBatch(CStr(pars(0).Value))
                Catch ex As SqlError
                    _tw.Message(True, ex.Number, 1, 16, ex.Message) : hadErr = True
                Catch ex As NotSupportedException
                    _tw.Message(True, 50000, 1, 16, ex.Message) : hadErr = True
                End Try
                _tw.ReturnStatus(If(hadErr, -6, 0))
                _tw.Done(&HFE, If(hadErr, DoneError, 0), 0, 0)
            Case &HE ' transaction manager: begin, commit, rollback
                ' Only begin (5), commit (7) and rollback (8) do anything; other requests get a
                ' bare DONE, and the rest of a begin request is not read.
                Dim req = r.U16()
                If req = 5 Then BeginTx()
                If req = 7 OrElse req = 8 Then EndTx(req = 7)
                _tw.Done(&HFD, 0, 0, 0)
        End Select
        _tds.Send(4, _tw.Ms.ToArray())
    End Sub

    Private Sub BeginTx()
        PgExec("BEGIN")
        _inTx = True : _txId += 1
        _tw.EnvChangeBytes(8, BitConverter.GetBytes(_txId), New Byte() {})
    End Sub

    Private Sub EndTx(commit As Boolean)
        If _inTx Then
            PgExec(If(commit, "COMMIT", "ROLLBACK"))
            _inTx = False
            ' PostgreSQL undoes a SET made inside a rolled-back transaction, such as the one a USE
            ' issues, while SQL Server keeps the database change; setting the search path again
            ' keeps it in line with _db.
            If Not commit Then ApplyDb()
        End If
        _tw.EnvChangeBytes(If(commit, CByte(9), CByte(10)), New Byte() {}, BitConverter.GetBytes(_txId))
    End Sub

    Private Sub ResetConnection()
        If _inTx Then
            Try : PgExec("ROLLBACK") : Catch : End Try
            _inTx = False
        End If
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
        Return QuoteLit(Convert.ToString(v, CultureInfo.InvariantCulture))
    End Function

    Private Function NewRewriter() As Rewriter
        Dim rw As New Rewriter()
        rw.Vars = Function(n)
                      Dim v As String = Nothing
                      If _vars.TryGetValue(n.ToLowerInvariant(), v) Then Return v
                      Throw New SqlError(137, "Must declare the scalar variable """ & n & """.")
                  End Function
        rw.SysVars = Function(n)
                         If n = "@@VERSION" Then Return "compat.sqlversion()"
                         If n = "@@SPID" Then Return Spid.ToString()
                         Throw New SqlError(137, "Must declare the scalar variable """ & n & """.")
                     End Function
        Return rw
    End Function

    ' Runs a batch; returns False when any statement failed. IF runs or skips the one statement after it.
    Private Function RunBatch(text As String) As Boolean
        _batch = text
        If Program.Trace Then Console.WriteLine("spid " & Spid & " [" & _db & "]: " & text)
        Dim stmts = SplitBatch(Tokenize(text)), ok = True, i = 0
        While i < stmts.Count
            Dim s = stmts(i)
            i += 1
            Try
                If s(0).U = "IF" Then
                    i += 1
                    Dim rs = PgQuery("SELECT CASE WHEN " & NewRewriter().Rewrite(s.Skip(1).ToList()) & " THEN 1 ELSE 0 END")
                    If CInt(rs.Rows(0)(0)) = 1 Then i -= 1
                Else
                    ExecStmt(s)
                End If
            Catch ex As SqlError
                Console.WriteLine("spid " & Spid & " error " & ex.Number & ": " & ex.Message & " -- in: " & _batch)
                ' Each failure is sent with severity 16 and state 1, and the loop goes on to the
                ' next statement, whereas SQL Server ends the whole batch on some errors.
                _tw.Message(True, ex.Number, 1, 16, ex.Message)
                _tw.Done(_doneTok, DoneError Or DoneMore, 0, 0)
                ok = False
            End Try
        End While
        Return ok
    End Function

    Private Sub ExecStmt(s As List(Of Tok))
        Dim u = s(0).U
        If u = "USE" Then
            Dim name = s.First(Function(t) t.Kind = TK.QIdent OrElse t.Kind = TK.Word AndAlso t.U <> "USE").Text, sch = SchemaOf(name)
            If sch Is Nothing Then Throw New SqlError(911, "Database '" & name & "' does not exist. Make sure that the name is entered correctly.")
            Dim old = _db
            _db = Databases(sch) : ApplyDb() : UpdateDbid()
            _tw.EnvChange(1, _db, old)
            _tw.Done(_doneTok, DoneMore, 0, 0)
            Return
        End If
        Dim rw = NewRewriter()
        Dim r = PgQuery(rw.Rewrite(s), rw.Spell)
        If r.Cols.Count > 0 Then
            _tw.ColMetadata(r.Cols)
            For Each row In r.Rows : _tw.Row(r.Cols, row) : Next
            _tw.Done(_doneTok, DoneMore Or DoneCount, &HC1, r.Rows.Count)
        Else
            Dim curCmd = If(u = "INSERT", &HC3, If(u = "DELETE", &HC4, &HC5))
            _tw.Done(_doneTok, DoneMore Or DoneCount, curCmd, Math.Max(0, r.Affected))
        End If
    End Sub

    ' Runs one PostgreSQL statement; inside a transaction it is wrapped in a savepoint so that an error
    ' leaves the transaction usable, as SQL Server does.
    Private Function PgQuery(sql As String, Optional spell As Dictionary(Of String, String) = Nothing) As ResultSet
        Dim r As New ResultSet()
        If _inTx Then PgExec("SAVEPOINT sqlstub_sp")
        Try
            Using cmd = New NpgsqlCommand(sql, _pg), rd = cmd.ExecuteReader()
                r.Affected = rd.RecordsAffected
                For c = 0 To rd.FieldCount - 1
                    Dim nm = rd.GetName(c), canonName As String = Nothing
                    If spell IsNot Nothing AndAlso spell.TryGetValue(nm, canonName) OrElse Canon.TryGetValue(nm, canonName) Then nm = canonName
                    r.Cols.Add(New ColInfo With {.Name = nm, .Kind = KindOf(rd.GetFieldType(c))})
                Next
                While rd.Read()
                    Dim vals(rd.FieldCount - 1) As Object
                    rd.GetValues(vals)
                    r.Rows.Add(vals)
                End While
            End Using
            If _inTx Then PgExec("RELEASE SAVEPOINT sqlstub_sp")
        Catch ex As PostgresException
            If _inTx Then PgExec("ROLLBACK TO SAVEPOINT sqlstub_sp") : PgExec("RELEASE SAVEPOINT sqlstub_sp")
            ' Every PostgreSQL error becomes number 50000 with PostgreSQL's message text, not the
            ' number SQL Server would raise.
            Throw New SqlError(50000, ex.MessageText)
        End Try
        Return r
    End Function

    ''' <summary>
    ''' Other types, such as Decimal or Double, go out as nvarchar text, so the client gets a string
    ''' where SQL Server sends a typed number.
    ''' </summary>
    Private Shared Function KindOf(t As Type) As ColKind
        If t Is GetType(Boolean) Then Return ColKind.Bit
        If t Is GetType(Integer) OrElse t Is GetType(Long) Then Return ColKind.Int
        If t Is GetType(Byte()) Then Return ColKind.VarBin
        If t Is GetType(Date) Then Return ColKind.DateTime
        Return ColKind.NVar
    End Function
End Class
