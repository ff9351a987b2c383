Imports System.IO
Imports System.Text

' Ustawienia programu w pliku tekstowym klucz=wartość (UTF-8).
Public Class Konfiguracja_RALSAZA

    Public SqlSrv As String = ""
    Public SqlLogin As String = ""
    Public SqlHaslo As String = ""
    Public SqlBaza As String = ""
    Public WinAuth As Boolean
    ' Id użytkowników (poza Szefem) mogących uruchomić program, np. "0" lub "3,5".
    Public VStr6 As String = ""
    Public VBool4 As Boolean
    ' Ścieżka pliku konfiguracji.
    Public Plik As String

    ' plik Nothing = ProfileGT.cfg w katalogu programu.
    Public Sub New(Optional plik As String = Nothing)
        ' An empty string falls back to the default path the same way as Nothing.
        Me.Plik = If(String.IsNullOrEmpty(plik), Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ProfileGT.cfg"), plik)
    End Sub

    ' Wczytuje Plik (najpierw wartości domyślne); False gdy pliku brak lub nie da się go odczytać.
    Public Function ReadConfig() As Boolean
        ' Defaults are set before anything else, so keys missing from the file, a missing file, or
        ' a failed read all leave these empty or False values rather than values from an earlier
        ' read.
        SqlSrv = "" : SqlLogin = "" : SqlHaslo = "" : SqlBaza = "" : WinAuth = False : VStr6 = "" : VBool4 = False
        Try
            If Not File.Exists(Plik) Then Return False
            For Each linia As String In File.ReadAllLines(Plik, Encoding.UTF8)
                Dim poz As Integer = linia.IndexOf("="c)
                ' poz <= 0 skips lines with no '=' (-1) and lines with an empty key (0). Unknown
                ' keys are ignored, and a repeated key keeps its last value.
                If poz <= 0 OrElse linia.TrimStart.StartsWith("#") Then Continue For
                ' The value is everything after the first '=', so it may itself contain '=':
                ' "SqlHaslo=a=b" gives "a=b". Only VStr6 is trimmed, so " srv" keeps its leading
                ' space.
                Dim wart As String = linia.Substring(poz + 1)
                Select Case linia.Substring(0, poz).Trim.ToLowerInvariant
                    Case "sqlsrv" : SqlSrv = wart
                    Case "sqllogin" : SqlLogin = wart
                    Case "sqlhaslo" : SqlHaslo = wart
                    Case "sqlbaza" : SqlBaza = wart
                    Case "winauth" : WinAuth = NaBool(wart)
                    Case "vstr6" : VStr6 = wart.Trim
                    Case "vbool4" : VBool4 = NaBool(wart)
                End Select
            Next
            Return True
        Catch
            ' File.ReadAllLines reads the whole file before any field is assigned, so a read error
            ' leaves the defaults set above.
            Return False
        End Try
    End Function

    ' Zapisuje ustawienia do plik (Nothing = Plik); uwagi = komentarz na początku (Nothing = brak).
    Public Function WriteConfig(plik As String, uwagi As String) As Boolean
        If String.IsNullOrEmpty(plik) Then plik = Me.Plik
        Try
            Dim sb As New StringBuilder
            If uwagi IsNot Nothing Then
                ' CRLF is first turned into LF so that each line of uwagi becomes its own "# "
                ' line, which ReadConfig then skips.
                For Each l As String In uwagi.Replace(vbCrLf, vbLf).Split(vbLf(0))
                    sb.Append("# ").Append(l).Append(vbCrLf)
                Next
            End If
            ' Jedna keeps each value on one line. A line break inside a value would otherwise
            ' split it into separate lines that ReadConfig would parse on their own.
            sb.Append("SqlSrv=").Append(Jedna(SqlSrv)).Append(vbCrLf)
            sb.Append("SqlLogin=").Append(Jedna(SqlLogin)).Append(vbCrLf)
            sb.Append("SqlHaslo=").Append(Jedna(SqlHaslo)).Append(vbCrLf)
            sb.Append("SqlBaza=").Append(Jedna(SqlBaza)).Append(vbCrLf)
            ' Booleans are written as 1/0, which NaBool reads back.
            sb.Append("WinAuth=").Append(If(WinAuth, "1", "0")).Append(vbCrLf)
            sb.Append("VStr6=").Append(Jedna(VStr6)).Append(vbCrLf)
            sb.Append("VBool4=").Append(If(VBool4, "1", "0")).Append(vbCrLf)
            ' UTF8Encoding(False) writes no byte order mark. ReadConfig's Encoding.UTF8 reads the
            ' file either way.
            File.WriteAllText(plik, sb.ToString, New UTF8Encoding(False))
            Return True
        Catch ex As Exception
            blad("Błąd zapisu konfiguracji do pliku " & plik, ex)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Nothing becomes "", so an unset field is written as "Key=".
    ''' </summary>
    Private Shared Function Jedna(s As String) As String
        Return If(s, "").Replace(vbCr, "").Replace(vbLf, "")
    End Function

    Private Shared Function NaBool(s As String) As Boolean
        ' Matching is trimmed and case-insensitive, and only the listed tokens give True: " YES "
        ' is True, but "2" or "on" are False.
        Select Case s.Trim.ToLowerInvariant
            Case "1", "true", "tak", "t", "yes" : Return True
            Case Else : Return False
        End Select
    End Function

End Class
