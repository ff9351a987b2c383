' Stand-in for Microsoft SQL Server: entry point (settings, canonical name spellings, TCP listener on loopback).
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text.RegularExpressions
Imports System.Threading
Imports Npgsql

Public Module Program
    Public Login As String, Password As String, PgConnString As String
    Public AdminSource As NpgsqlDataSource
    Public Trace As Boolean = Environment.GetEnvironmentVariable("SQLSTUB_TRACE") = "1"
    Private _nextSpid As Integer = 50

    Private Function Env(name As String, def As String) As String
        Dim v = Environment.GetEnvironmentVariable(name)
        Return If(String.IsNullOrEmpty(v), def, v)
    End Function

    Public Sub Main()
        Text.Encoding.RegisterProvider(Text.CodePagesEncodingProvider.Instance)
        Dim port = CInt(Env("SQLSTUB_PORT", "14330"))
        Login = Env("SQLSTUB_LOGIN", "sa") : Password = Env("SQLSTUB_PASSWORD", "Stub#Haslo1")
        PgConnString = "Host=127.0.0.1;Port=" & Env("SQLSTUB_PGPORT", "54329") & ";Username=postgres;Database=sqlstub;Pooling=false;Timeout=30;Command Timeout=0;No Reset On Close=true"
        AdminSource = NpgsqlDataSource.Create(PgConnString.Replace("Pooling=false", "Pooling=true"))
        ' Canonical spellings: every mixed-case identifier in the schema files (string literals left out).
        Dim dir = Env("SQLSTUB_DIR", AppContext.BaseDirectory)
        For Each f In Directory.GetFiles(dir, "*.sql")
            Dim txt = Regex.Replace(File.ReadAllText(f), "'([^']|'')*'|--[^\n]*", " ")
            For Each m As Match In Regex.Matches(txt, "\b[A-Za-z_][A-Za-z0-9_]*\b")
                Dim w = m.Value
                If w <> w.ToLowerInvariant() AndAlso w <> w.ToUpperInvariant() AndAlso Not Canon.ContainsKey(w.ToLowerInvariant()) Then Canon(w.ToLowerInvariant()) = w
            Next
        Next
        Using c = AdminSource.OpenConnection()
            Using cmd = New NpgsqlCommand("DELETE FROM master.sysprocesses; DELETE FROM compat.spelling", c) : cmd.ExecuteNonQuery() : End Using
            For Each kv In Canon
                Using cmd = New NpgsqlCommand("INSERT INTO compat.spelling VALUES (@a, @b)", c)
                    cmd.Parameters.AddWithValue("a", kv.Key) : cmd.Parameters.AddWithValue("b", kv.Value) : cmd.ExecuteNonQuery()
                End Using
            Next
            Databases.Clear()
            Using cmd = New NpgsqlCommand("SELECT name FROM master.sysdatabases", c), rd = cmd.ExecuteReader()
                While rd.Read() : Databases(rd.GetString(0).ToLowerInvariant()) = rd.GetString(0) : End While
            End Using
        End Using
        Dim listener As New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Console.WriteLine("SQL Server stand-in listening on 127.0.0.1:" & port)
        Do
            Dim client = listener.AcceptTcpClient()
            ' Session ids count up from 51 for the life of the process and are never reused,
            ' whereas SQL Server gives the ids of closed sessions to new ones.
            Dim spid = Interlocked.Increment(_nextSpid)
            Dim th As New Thread(AddressOf New Session(client, spid).Run) With {.IsBackground = True}
            th.Start()
        Loop
    End Sub
End Module
