Imports System.Data.SqlClient
Imports System.Globalization
Imports System.Text

''' <summary>
''' Shared helpers used across the program: SQL query wrappers, id reservation, message boxes,
''' tooltips and text formatting.
''' </summary>
Public Module Wspolne_RALSAZA

    ''' <summary>
    ''' Used by blad when no title is given, and always by info.
    ''' </summary>
    Private Const TytulDomyslny As String = "Profile GT"
    ''' <summary>
    ''' Created on first use by the TipShowUni overload without a ToolTip, then reused by every
    ''' later call.
    ''' </summary>
    Private tipUni As ToolTip

    ' Dane połączenia z bazą firmy (SqlConn otwierane przez wywołującego).
    Public Class StructBazaSQL_NonCOM
        ''' <summary>
        ''' WykonajPolecenie and tbl_insIdent_max_id open this connection if it is closed but never
        ''' close it, so it stays open afterwards.
        ''' </summary>
        Public SqlConn As SqlConnection
        Public InitOK As Boolean
        Public SqlSrv As String
        Public SqlLogin As String
        Public SqlHaslo As String
        Public WinAuth As Boolean
        Public SqlBaza As String
        Public GTWersja As Integer
        Public GTNazwaPodmiotu As String
    End Class

    ' Zapytanie do nowej tabeli dt; run=False nic nie robi i zwraca False; błąd: blad(errorText) gdy errorText nie jest Nothing.
    Public Function sql_Select(conn As SqlConnection, run As Boolean, ByRef dt As DataTable, sql As String, errorText As String, Optional trans As SqlTransaction = Nothing, Optional timeout As Integer = 30, Optional parameters() As SqlParameter = Nothing) As Boolean
        ' With run=False, dt keeps whatever the caller passed. Otherwise dt is set to a new table
        ' before the query runs, so even after a failure it is not Nothing.
        If Not run Then Return False
        Dim wynik As New DataTable
        dt = wynik
        ' The lambda fills wynik, which is the same table object that was already assigned to dt.
        Return WykonajPolecenie(conn, sql, errorText, trans, parameters, timeout, Sub(cmd)
                                                                                        Using da As New SqlDataAdapter(cmd)
                                                                                            da.Fill(wynik)
                                                                                        End Using
                                                                                    End Sub)
    End Function

    ' ExecuteNonQuery; zasady run/błędów jak sql_Select; puste sql = True bez wykonania.
    Public Function sql_Exec(conn As SqlConnection, run As Boolean, sql As String, errorText As String, Optional trans As SqlTransaction = Nothing, Optional parameters() As SqlParameter = Nothing, Optional timeout As Integer = 30) As Boolean
        If Not run Then Return False
        ' A blank statement returns True without opening the connection.
        If String.IsNullOrWhiteSpace(sql) Then Return True
        Return WykonajPolecenie(conn, sql, errorText, trans, parameters, timeout, Sub(cmd) cmd.ExecuteNonQuery())
    End Function

    ' Polecenie na conn (otwieranym gdy zamknięte) w trans; parametry zdejmowane po wykonaniu, by wywołujący mógł ich użyć ponownie.
    Private Function WykonajPolecenie(conn As SqlConnection, sql As String, errorText As String, trans As SqlTransaction, parameters() As SqlParameter, timeout As Integer, akcja As Action(Of SqlCommand)) As Boolean
        Try
            If conn.State <> ConnectionState.Open Then conn.Open()
            Using cmd As New SqlCommand(sql, conn, trans)
                ' A negative timeout is clamped to 0, which SqlCommand treats as no time limit.
                cmd.CommandTimeout = Math.Max(0, timeout)
                If parameters IsNot Nothing Then cmd.Parameters.AddRange(parameters)
                Try
                    akcja(cmd)
                Finally
                    ' This runs in Finally, so it happens even when the command fails. An
                    ' SqlParameter can belong to only one parameter collection at a time, so
                    ' reusing the array in another command would otherwise throw.
                    cmd.Parameters.Clear()
                End Try
            End Using
            Return True
        Catch ex As Exception
            ' Passing errorText = Nothing makes failures silent: the caller only sees False.
            If errorText IsNot Nothing Then blad(errorText, ex)
            Return False
        End Try
    End Function

    ' value = kolumna pierwszego wiersza (bez wiersza/NULL value bez zmian); True gdy zapytanie się wykonało.
    Public Function sql_Select_Value(conn As SqlConnection, run As Boolean, ByRef value As Integer, sql As String, column As String, errorText As String, Optional trans As SqlTransaction = Nothing) As Boolean
        Dim dt As DataTable = Nothing
        If Not sql_Select(conn, run, dt, sql, errorText, trans) Then Return False
        Try
            ' With no row or a NULL value, value keeps the caller's initial value, which therefore
            ' acts as a default. A missing column or a non-numeric value throws and returns False.
            If dt.Rows.Count > 0 AndAlso Not IsDBNull(dt.Rows(0).Item(column)) Then value = CInt(dt.Rows(0).Item(column))
            Return True
        Catch ex As Exception
            If errorText IsNot Nothing Then blad(errorText, ex)
            Return False
        End Try
    End Function

    ' Rezerwuje count kolejnych id tabeli w ins_ident i zwraca pierwsze; 0 przy błędzie lub gdy nie ma czego rezerwować.
    Public Function tbl_insIdent_max_id(conn As SqlConnection, table As String, count As Integer, Optional trans As SqlTransaction = Nothing) As Integer
        ' count < 1 returns before touching the database. Because 0 is also the error result,
        ' callers cannot tell the two apart.
        If count < 1 Then Return 0
        Try
            If conn.State <> ConnectionState.Open Then conn.Open()
            ' Example: if ido_Wartosc is 100 and count is 5, the update makes it 105 and the
            ' function returns 105 - 5 + 1 = 101, reserving ids 101 to 105.
            Using cmd As New SqlCommand("UPDATE dbo.ins_ident SET ido_Wartosc=ido_Wartosc+@ile WHERE ido_Nazwa=@tbl", conn, trans)
                cmd.Parameters.Add("@ile", SqlDbType.Int).Value = count
                cmd.Parameters.Add("@tbl", SqlDbType.VarChar).Value = table
                If cmd.ExecuteNonQuery() = 0 Then
                    ' For a table not yet listed, the row starts at count, so with count 5 the
                    ' function returns 1 and reserves ids 1 to 5.
                    cmd.CommandText = "INSERT INTO dbo.ins_ident (ido_Nazwa, ido_Wartosc) VALUES (@tbl, @ile)"
                    cmd.ExecuteNonQuery()
                End If
                ' The SELECT uses only @tbl, so @ile is dropped and @tbl is kept.
                cmd.Parameters.RemoveAt("@ile")
                cmd.CommandText = "SELECT ido_Wartosc FROM dbo.ins_ident WHERE ido_Nazwa=@tbl"
                Dim wynik As Object = cmd.ExecuteScalar()
                ' The exception is caught below and reported like any other error.
                If wynik Is Nothing OrElse IsDBNull(wynik) Then Throw New InvalidOperationException("Brak wartości " & table & " w ins_ident")
                Return CInt(wynik) - count + 1
            End Using
        Catch ex As Exception
            ' Unlike the sql_ helpers, errors here are always shown to the user.
            blad("Błąd rezerwacji identyfikatorów dla tabeli " & table, ex)
            Return 0
        End Try
    End Function

    ' Okno błędu (ikona Error, tytuł domyślny "Profile GT"); wiodący "~" jest usuwany, ex.Message dopisywany.
    Public Sub blad(tekst As String, Optional ex As Exception = Nothing, Optional tytul As String = Nothing, Optional wlasciciel As IWin32Window = Nothing)
        Dim t As String = If(tekst, "")
        ' Only one leading "~" is removed.
        If t.StartsWith("~") Then t = t.Substring(1)
        ' NewLine(2) adds two CRLFs, which leaves a blank line between the text and the exception
        ' message.
        If ex IsNot Nothing Then t &= NewLine(2) & ex.Message
        If String.IsNullOrEmpty(tytul) Then tytul = TytulDomyslny
        If wlasciciel IsNot Nothing Then
            ' With an owner, the box is modal to that window.
            MessageBox.Show(wlasciciel, t, tytul, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            MessageBox.Show(t, tytul, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    ' Okno informacyjne (tytuł "Profile GT").
    Public Sub info(tekst As String)
        Dim t As String = If(tekst, "")
        If t.StartsWith("~") Then t = t.Substring(1)
        MessageBox.Show(t, TytulDomyslny, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ' Podpowiedź pod kontrolką na sekundy; balon=True: w dymku.
    Public Sub TipShowUni(ctl As Control, tip As ToolTip, tekst As String, Optional balon As Boolean = False, Optional sekundy As Decimal = 1.5D)
        If ctl Is Nothing OrElse tip Is Nothing Then Return
        Try
            tip.IsBalloon = balon
            ' The tip is placed at x 0, y ctl.Height relative to the control, which is just below
            ' it. sekundy is converted to milliseconds (1.5 gives 1500), and zero or a negative
            ' value also gives 1500. Any exception, such as CInt overflowing on a huge value, is
            ' swallowed, and then no tip is shown.
            tip.Show(If(tekst, ""), ctl, 0, ctl.Height, If(sekundy > 0, CInt(sekundy * 1000), 1500))
        Catch
        End Try
    End Sub

    ' Jak wyżej, na wspólnym ToolTipie modułu.
    Public Sub TipShowUni(ctl As Control, tekst As String, Optional balon As Boolean = False, Optional sekundy As Decimal = 1.5D)
        If tipUni Is Nothing Then tipUni = New ToolTip
        TipShowUni(ctl, tipUni, tekst, balon, sekundy)
    End Sub

    ' n razy vbCrLf.
    Public Function NewLine(n As Integer) As String
        If n <= 0 Then Return ""
        ' Example: NewLine(2) gives vbCrLf & vbCrLf.
        Return String.Concat(Enumerable.Repeat(vbCrLf, n))
    End Function

    ' Literał SQL: 'tekst' z podwojonym '; Nothing = ''.
    Public Function str2sqlQuot(tekst As String) As String
        ' Example: O'Brien becomes 'O''Brien'.
        Return "'" & If(tekst, "").Replace("'", "''") & "'"
    End Function

    ' Wartość do connection stringa: w cudzysłowie (z podwojonym ") gdy zawiera ; ' " lub spacje na brzegach.
    Public Function NameConnStr(tekst As String) As String
        Dim t As String = If(tekst, "")
        ' Example: pa;ss becomes "pa;ss", a"b becomes "a""b", and " x" is quoted because trimming
        ' changes it. Plain text, including "", is returned unchanged.
        If t.IndexOfAny({";"c, "'"c, """"c}) >= 0 OrElse t <> t.Trim Then Return """" & t.Replace("""", """""") & """"
        Return t
    End Function

    ' Wersja bazy GT "M.m[.p]" -> M*1000+m*100+p (m 0-9, p 0-99); niepoprawna = 0.
    Public Function WersjaGT(wersja As String) As Integer
        If wersja Is Nothing Then Return 0
        ' Only the whole string is trimmed. Under NumberStyles.None a part with spaces or a sign,
        ' such as " 2" or "-1", or an empty part as in "10.", fails, and the result is 0.
        Dim cz() As String = wersja.Trim.Split("."c)
        If cz.Length < 2 OrElse cz.Length > 3 Then Return 0
        Dim w(2) As Integer
        For i As Integer = 0 To cz.Length - 1
            If Not Integer.TryParse(cz(i), NumberStyles.None, CultureInfo.InvariantCulture, w(i)) Then Return 0
        Next
        If w(1) > 9 OrElse w(2) > 99 Then Return 0
        ' Example: "10.2.15" gives 10*1000 + 2*100 + 15 = 10215. "10.2" gives 10200, because w(2)
        ' stays 0. "10.10" gives 0, because the minor part exceeds 9.
        Return w(0) * 1000 + w(1) * 100 + w(2)
    End Function

    ' Widoczne kolumny (nagłówki) i wiersze (wszystkie lub zaznaczone) do schowka, Tab/CRLF.
    Public Sub kopiuj_grid_do_schowka(grid As DataGridView, TylkoZaznaczone As Boolean)
        If grid Is Nothing Then Return
        Try
            ' Columns follow their on-screen order (DisplayIndex), not their order in the Columns
            ' collection.
            Dim kol = grid.Columns.Cast(Of DataGridViewColumn).Where(Function(c) c.Visible).OrderBy(Function(c) c.DisplayIndex).ToList
            ' The new-row placeholder is excluded. With TylkoZaznaczone, a row counts when it is
            ' selected or when any of its cells is, which covers both row and cell selection
            ' modes. Rows keep grid order, not selection order.
            Dim wiersze = grid.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow AndAlso
                              (Not TylkoZaznaczone OrElse r.Selected OrElse r.Cells.Cast(Of DataGridViewCell).Any(Function(c) c.Selected))).ToList
            ' When there is nothing to copy, the clipboard is left unchanged.
            If kol.Count = 0 OrElse wiersze.Count = 0 Then Return
            Dim sb As New StringBuilder
            sb.Append(String.Join(vbTab, kol.Select(Function(c) CzystyTekst(c.HeaderText)))).Append(vbCrLf)
            For Each r In wiersze
                ' c.Index is used because kol is sorted by DisplayIndex, which can differ from the
                ' cell position.
                sb.Append(String.Join(vbTab, kol.Select(Function(c) CzystyTekst(r.Cells(c.Index).Value)))).Append(vbCrLf)
            Next
            Clipboard.SetText(sb.ToString)
        Catch ex As Exception
            blad("Błąd kopiowania danych do schowka", ex)
        End Try
    End Sub

    Private Function CzystyTekst(o As Object) As String
        ' CR, LF and Tab become spaces so that each value stays in one field of the Tab/CRLF
        ' layout. Example: "a<Tab>b" becomes "a b".
        If o Is Nothing OrElse IsDBNull(o) Then Return ""
        Return o.ToString.Replace(vbCr, " ").Replace(vbLf, " ").Replace(vbTab, " ")
    End Function

End Module
