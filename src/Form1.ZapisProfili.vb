' Saves per-employee settings in SQL Server: it copies one employee's list and grid configuration
' to another, and stores profile assignments that link objects to a user. The OK button handler
' dispatches on the current mode `opcje`. In per-employee modes it calls `zapisz_profil`, which
' leads to `zapisz_profil_user`. In per-object modes it calls `zapisz_profil_pozycja`, and other
' modes call their own routines. `Kopiuj_GRID` and `zapisz_profil_user` each work
' delete-then-insert inside one transaction on `Myconn`, so a failure rolls back to the previous
' rows. The shared `Demo` and `DemoIdPrac` fields restrict writes to a single employee.
Imports System.Data.SqlClient

Partial Public Class Form1

    ''' <summary>
    ''' Holds the only employee id that `wolno_uzytkownik` and `zapisz_profil_user` let through
    ''' while `Demo` is True.
    ''' </summary>
    Public Shared DemoIdPrac As Integer

    ''' <summary>
    ''' When True, saving is refused for every employee except `DemoIdPrac`.
    ''' </summary>
    Public Shared Demo As Boolean

    ''' <summary>
    ''' Returns True only when every delete and copy step succeeded and the transaction was
    ''' committed. Any False result or exception rolls everything back, so the destination keeps its
    ''' old configuration. Tables are handled in order: gr__Konfiguracja, vw__Konfiguracja, then
    ''' gr__KonfiguracjaEx if it exists.
    ''' </summary>
    Private Function Kopiuj_GRID(IdPracWzr As Integer, IdPracDst As Integer, prac_dst_nazwa As String, prac_wzr_nazwa As String, ZewnetrznaDB As Boolean) As Boolean
        Dim DtKonfUsr As New DataTable
        Dim prmU(6) As SqlParameter
        Dim prmVU(4) As SqlParameter
        Dim prmUex(9) As SqlParameter
        Dim wynik As Boolean
        Dim GridExist As Boolean
        Dim trans As SqlTransaction = Nothing

        Dim KolumnyTblStr As String
        Dim Sql As String
        Dim IDPracWzrStr As String
        Dim IDPracDstStr As String

        ' Source rows are read through this connection: `MyConn2` in external mode, otherwise the
        ' same `Myconn` that receives the writes.
        Dim SqlConnWzr As SqlConnection

        If ZewnetrznaDB Then
            SqlConnWzr = MyConn2.SqlConn
        Else
            SqlConnWzr = Myconn.SqlConn
        End If

        ' The copy is refused if either employee is running the program. The destination is
        ' checked on `Myconn` and the source on its own connection.
        If pracuje_uzytkownik(IdPracDst, Myconn.SqlConn) Then
            blad("Pracownik docelowy: " & prac_dst_nazwa.Replace("--- ", "") & " ma uruchomiony program Insert GT. Kopiowanie list nie możliwe")
            Return False
        ElseIf pracuje_uzytkownik(IdPracWzr, SqlConnWzr) Then
            blad("Pracownik źródłowy: " & prac_wzr_nazwa.Replace("--- ", "") & " ma uruchomionego program Insert GT. Kopiowanie list nie możliwe")
            Return False
        End If

        IDPracWzrStr = IdPracWzr.ToString
        IDPracDstStr = IdPracDst.ToString
        ' This is checked before the transaction starts and only against `Myconn`'s database. It
        ' decides whether the extended table is cleared and copied at the end.
        GridExist = grid_rozszerzony()
        Try
            ' The transaction belongs to `Myconn` only. Reads through `SqlConnWzr` in external
            ' mode are given no transaction.
            trans = Myconn.SqlConn.BeginTransaction
            ' Destination rows are deleted first so the copy replaces rather than merges. If a
            ' later step fails, the rollback brings these rows back.
            wynik = sql_Exec(Myconn.SqlConn, True, "DELETE FROM dbo.gr__Konfiguracja WHERE cg_User=" & IDPracDstStr, "Bład kasowania docelowej konfiguracji", trans)
            If wynik = True Then wynik = sql_Exec(Myconn.SqlConn, True, "DELETE FROM dbo.vw__Konfiguracja WHERE vwcg_User=" & IDPracDstStr, "Bład kasowania docelowej konfiguracji 2", trans)
            If wynik = True Then
                If ZewnetrznaDB = True Then
                    ' In external mode, source rows are loaded into memory and inserted one at a
                    ' time with parameters. A single INSERT ... SELECT on `Myconn` cannot read
                    ' through the other connection.
                    wynik = sql_Select(SqlConnWzr, wynik, DtKonfUsr, "SELECT * FROM [dbo].[gr__Konfiguracja] WHERE cg_User=" & IDPracWzrStr, "Błąd odczytu danych z bazy SQL.")
                    If wynik = True Then
                        ' This guards the fixed seven-column INSERT below against a different
                        ' table layout in the source database: the whole copy is rolled back.
                        If DtKonfUsr.Columns.Count <> 7 Then
                            blad("Zmieniła sie struktura bazy danych, proszę zaktualizować program")
                            wynik = False
                        Else
                            Sql = "INSERT INTO [dbo].[gr__Konfiguracja] (cg_Section,cg_User,cg_Version,cg_BinListInfo,cg_BinColumns,cg_BinTables,cg_BinVisibility)" & " VALUES (@cgSec,@cgUsr,@cgVer,@cgLI,@cgBC,@cgBT,@cgBV)"
                            For Each rekord As DataRow In DtKonfUsr.Rows
                                prmU(0) = New SqlParameter("@cgSec", If(IsDBNull(rekord("cg_Section")), DBNull.Value, rekord("cg_Section"))) With {.SqlDbType = SqlDbType.VarChar}
                                ' Every copied row is reassigned to the destination employee. All
                                ' other columns keep their source values, and DBNull stays DBNull.
                                prmU(1) = New SqlParameter("@cgUsr", IdPracDst) With {.SqlDbType = SqlDbType.Int}    '<- IdPracDst
                                prmU(2) = New SqlParameter("@cgVer", If(IsDBNull(rekord("cg_Version")), DBNull.Value, rekord("cg_Version"))) With {.SqlDbType = SqlDbType.VarChar}
                                prmU(3) = New SqlParameter("@cgLI", If(IsDBNull(rekord("cg_BinListInfo")), DBNull.Value, rekord("cg_BinListInfo"))) With {.SqlDbType = SqlDbType.Image}
                                prmU(4) = New SqlParameter("@cgBC", If(IsDBNull(rekord("cg_BinColumns")), DBNull.Value, rekord("cg_BinColumns"))) With {.SqlDbType = SqlDbType.Image}
                                prmU(5) = New SqlParameter("@cgBT", If(IsDBNull(rekord("cg_BinTables")), DBNull.Value, rekord("cg_BinTables"))) With {.SqlDbType = SqlDbType.Image}
                                prmU(6) = New SqlParameter("@cgBV", If(IsDBNull(rekord("cg_BinVisibility")), DBNull.Value, rekord("cg_BinVisibility"))) With {.SqlDbType = SqlDbType.Image}
                                wynik = sql_Exec(Myconn.SqlConn, wynik, Sql, "Błąd kopiowania ustawień GRID", trans, prmU)
                                ' Stops at the first failed row. `wynik` stays False, which skips
                                ' every later step and leads to the rollback below.
                                If wynik = False Then Exit For
                            Next rekord
                        End If
                    End If
                Else

                    ' In same-database mode, the column list is read from the table itself, so
                    ' INSERT ... SELECT copies every column whatever the layout. For destination
                    ' 42, "cg_Section, cg_User, cg_Version" becomes "cg_Section, CAST (42 As INT)
                    ' As cg_User, cg_Version".
                    KolumnyTblStr = PodajKolumnyTabeli("dbo.gr__Konfiguracja", trans)
                    If Not String.IsNullOrEmpty(KolumnyTblStr) Then
                        Sql = "INSERT INTO dbo.gr__Konfiguracja (" & KolumnyTblStr & ") Select " & KolumnyTblStr.Replace("cg_User", "CAST (" & IDPracDstStr & " As INT) As cg_User") & " FROM dbo.gr__Konfiguracja WHERE cg_User=" & IDPracWzrStr
                        wynik = sql_Exec(Myconn.SqlConn, True, Sql, "Bład dodawania konfiguracji list", trans)
                    Else
                        ' An empty column list means the structure could not be read. This is
                        ' treated as a failure, so the transaction is rolled back.
                        wynik = False
                    End If

                End If
            End If
            If wynik = True Then
                If ZewnetrznaDB Then
                    ' The second table follows the same pattern as gr__Konfiguracja. It reuses the
                    ' `DtKonfUsr` table and expects exactly five columns.
                    wynik = sql_Select(SqlConnWzr, wynik, DtKonfUsr, "SELECT * FROM [dbo].[vw__Konfiguracja] WHERE vwcg_User=" & IDPracWzrStr, "Błąd odczytu danych z bazy SQL.")
                    If wynik = True Then
                        If DtKonfUsr.Columns.Count <> 5 Then
                            blad("Zmieniła sie struktura bazy danych, proszę zaktualizować program")
                            wynik = False
                        Else
                            Sql = "INSERT INTO [dbo].[vw__Konfiguracja] (vwcg_Section,vwcg_User,vwcg_Service,vwcg_Data,vwcg_FiltersData)" & " VALUES (@vgSec,@vgUsr,@vgSrv,@vgDt,@vgFDt)"
                            For Each rekord As DataRow In DtKonfUsr.Rows
                                prmVU(0) = New SqlParameter("@vgSec", If(IsDBNull(rekord("vwcg_Section")), DBNull.Value, rekord("vwcg_Section"))) With {.SqlDbType = SqlDbType.VarChar}
                                ' The user column is again replaced by the destination id.
                                prmVU(1) = New SqlParameter("@vgUsr", IdPracDst) With {.SqlDbType = SqlDbType.Int}     '<- IdPracDst
                                prmVU(2) = New SqlParameter("@vgSrv", If(IsDBNull(rekord("vwcg_Service")), DBNull.Value, rekord("vwcg_Service"))) With {.SqlDbType = SqlDbType.Int}
                                prmVU(3) = New SqlParameter("@vgDt", If(IsDBNull(rekord("vwcg_Data")), DBNull.Value, rekord("vwcg_Data"))) With {.SqlDbType = SqlDbType.Image}
                                prmVU(4) = New SqlParameter("@vgFDt", If(IsDBNull(rekord("vwcg_FiltersData")), DBNull.Value, rekord("vwcg_FiltersData"))) With {.SqlDbType = SqlDbType.Image}

                                wynik = sql_Exec(Myconn.SqlConn, wynik, Sql, "Błąd kopiowania ustawień GRID/Konfiguracja", trans, prmVU)
                                If wynik = False Then Exit For
                            Next rekord
                        End If
                    End If
                Else
                    KolumnyTblStr = PodajKolumnyTabeli("dbo.vw__Konfiguracja", trans)
                    If Not String.IsNullOrEmpty(KolumnyTblStr) Then
                        Sql = "INSERT INTO dbo.vw__Konfiguracja (" & KolumnyTblStr & ") Select " & KolumnyTblStr.Replace("vwcg_User", "CAST (" & IDPracDstStr & " As int) As vwcg_User") & " FROM dbo.vw__Konfiguracja WHERE vwcg_User=" & IDPracWzrStr
                        wynik = sql_Exec(Myconn.SqlConn, True, Sql, "Bład dodawania konfiguracji list 2", trans)
                    Else
                        wynik = False
                    End If
                End If
            End If
            ' Reached only when both earlier tables copied successfully. The extended table's
            ' delete therefore runs after those inserts, but still inside the same transaction.
            If wynik = True Then
                If GridExist Then
                    wynik = sql_Exec(Myconn.SqlConn, True, "DELETE FROM dbo.gr__KonfiguracjaEx WHERE cge_User=" & IDPracDstStr, "Bład kasowania docelowej konfiguracji rozszerzonej", trans)

                    If wynik = True Then
                        If ZewnetrznaDB Then
                            wynik = sql_Select(SqlConnWzr, wynik, DtKonfUsr, "SELECT * FROM [dbo].[gr__KonfiguracjaEx] WHERE cge_User=" & IDPracWzrStr, "Błąd odczytu danych z bazy SQL.")
                            If wynik = True Then

                                ' The fixed ten-column INSERT below depends on this count, just as
                                ' the earlier tables depend on theirs.
                                If DtKonfUsr.Columns.Count <> 10 Then
                                    blad("Zmieniła sie struktura bazy danych, proszę zaktualizować program")
                                    wynik = False
                                Else

                                    Sql = "INSERT INTO [dbo].[gr__KonfiguracjaEx] (cge_Section,cge_User,cge_Service,cge_Version,cge_BinListInfo,cge_BinColumns,cge_BinTables,cge_BinVisibility,cge_Sql,cge_LastUpdateVersion)" & " VALUES (@cgeSec,@cgeUsr,@cgeSrv,@cgeVer,@cgeLI,@cgeBC,@cgeBT,@cgeBV,@cgeSQ,@cgeLUV)"
                                    For Each rekord As DataRow In DtKonfUsr.Rows
                                        prmUex(0) = New SqlParameter("@cgeSec", If(IsDBNull(rekord("cge_Section")), DBNull.Value, rekord("cge_Section"))) With {.SqlDbType = SqlDbType.VarChar}
                                        prmUex(1) = New SqlParameter("@cgeUsr", IdPracDst) With {.SqlDbType = SqlDbType.Int}    '<- ID pracDst
                                        prmUex(2) = New SqlParameter("@cgeSrv", If(IsDBNull(rekord("cge_Service")), DBNull.Value, rekord("cge_Service"))) With {.SqlDbType = SqlDbType.Int}
                                        prmUex(3) = New SqlParameter("@cgeVer", If(IsDBNull(rekord("cge_Version")), DBNull.Value, rekord("cge_Version"))) With {.SqlDbType = SqlDbType.VarChar}
                                        prmUex(4) = New SqlParameter("@cgeLI", If(IsDBNull(rekord("cge_BinListInfo")), DBNull.Value, rekord("cge_BinListInfo"))) With {.SqlDbType = SqlDbType.Image}
                                        prmUex(5) = New SqlParameter("@cgeBC", If(IsDBNull(rekord("cge_BinColumns")), DBNull.Value, rekord("cge_BinColumns"))) With {.SqlDbType = SqlDbType.Image}
                                        prmUex(6) = New SqlParameter("@cgeBT", If(IsDBNull(rekord("cge_BinTables")), DBNull.Value, rekord("cge_BinTables"))) With {.SqlDbType = SqlDbType.Image}
                                        prmUex(7) = New SqlParameter("@cgeBV", If(IsDBNull(rekord("cge_BinVisibility")), DBNull.Value, rekord("cge_BinVisibility"))) With {.SqlDbType = SqlDbType.Image}
                                        prmUex(8) = New SqlParameter("@cgeSQ", If(IsDBNull(rekord("cge_Sql")), DBNull.Value, rekord("cge_Sql"))) With {.SqlDbType = SqlDbType.Text}
                                        prmUex(9) = New SqlParameter("@cgeLUV", If(IsDBNull(rekord("cge_LastUpdateVersion")), DBNull.Value, rekord("cge_LastUpdateVersion"))) With {.SqlDbType = SqlDbType.VarChar}
                                        wynik = sql_Exec(Myconn.SqlConn, wynik, Sql, "Błąd kopiowania ustawień GRID Rozszerzony", trans, prmUex)
                                        If wynik = False Then Exit For
                                    Next rekord

                                End If
                            End If
                        Else
                            KolumnyTblStr = PodajKolumnyTabeli("dbo.gr__KonfiguracjaEx", trans)
                            If Not String.IsNullOrEmpty(KolumnyTblStr) Then
                                ' Same CAST substitution as above, here applied to cge_User.
                                Sql = "INSERT INTO gr__KonfiguracjaEx (" & KolumnyTblStr & ") Select " & KolumnyTblStr.Replace("cge_User", "CAST (" & IDPracDstStr & " As INT) As cge_User") & " FROM dbo.gr__KonfiguracjaEx WHERE cge_User=" & IDPracWzrStr
                                wynik = sql_Exec(Myconn.SqlConn, wynik, Sql, "Bład dodawania listy rozszerzonej", trans)
                            Else
                                wynik = False
                            End If
                        End If
                    End If
                End If
            End If
            ' This is the single commit point. Any False result on the way here ends in a rollback
            ' with no commit.
            If wynik = True Then trans.Commit() Else trans.Rollback()
        Catch ex As Exception
            ' `trans` is Nothing if `BeginTransaction` itself threw, so there is nothing to roll
            ' back.
            If trans IsNot Nothing Then trans.Rollback()
            blad("Błąd zapisu danych ustawień list. ", ex)
            wynik = False
        End Try
        ' Runs on both the success and the failure path before the result is returned.
        czysc_polaczenie()
        Return wynik
    End Function

    ''' <summary>
    ''' Returns True when the employee id exists in pd_Uzytkownik, after the demo check. The query
    ''' goes to `SqlConn2` when given, otherwise to `Myconn`. A missing row gives False with no
    ''' message.
    ''' </summary>
    Public Function wolno_uzytkownik(id As String, Optional trans As SqlTransaction = Nothing, Optional SqlConn2 As SqlConnection = Nothing) As Boolean

        Dim dt As New DataTable
        ' `id` must equal the trimmed text of `DemoIdPrac`. With `DemoIdPrac` = 5, "5" passes and
        ' "7" is refused.
        If Demo And DemoIdPrac.ToString.Trim <> id Then
            blad("Zapis danych dla tego pracownika w wersji DEMO jest nie możliwy")
            Return False
        End If
        If Not sql_Select(If(SqlConn2, Myconn.SqlConn), True, dt, "Select uz_id, uz_Nazwisko, uz_imie FROM pd_Uzytkownik WHERE uz_id=" & id, "Błąd ustawienia odczytu danych pracownikow.", trans) Then Return False
        If dt.Rows.Count < 1 Then Return False

        Return True
    End Function

    ''' <summary>
    ''' Returns the table's column names joined by ", ", for example "A, B, C". It returns "" when
    ''' the schema query fails. Because of WHERE 1=0, no rows come back, but the DataTable still
    ''' receives every column.
    ''' </summary>
    Public Function PodajKolumnyTabeli(NazwaTabeli As String, Optional trans As SqlTransaction = Nothing) As String
        Dim wynik As String = ""
        Dim dt As New DataTable
        Dim dc As DataColumn
        If sql_Select(Myconn.SqlConn, True, dt, "Select * FROM " & NazwaTabeli & " WHERE 1=0", "Błąd odczytu struktury tabeli " & NazwaTabeli, trans) Then
            For Each dc In dt.Columns
                ' The separator is added only once the string is non-empty, so the first column
                ' has no leading comma.
                wynik += IIf(String.IsNullOrEmpty(wynik), "", ", ") & dc.ColumnName
            Next
        End If
        Return wynik
    End Function

    ''' <summary>
    ''' Runs the save for the current mode. Per-employee modes (Usr) write a profile table for the
    ''' chosen employee. Per-object modes (Obj) pass the mgx_id of the chosen object to
    ''' `zapisz_profil_pozycja`.
    ''' </summary>
    Private Sub bt_ok_Click(sender As Object, e As EventArgs) Handles bt_Lok.Click
        ' The *Obj modes (above 100) open with no object chosen: as on the employee's side, nothing to save.
        If opcje > 100 AndAlso cmb_Pracownik.SelectedIndex < 0 Then
            tipshow(bt_Lok, "Nie ma co zapisać....")
            Exit Sub
        End If
        ' Any mode not listed, including an unset `opcje`, falls through to the Case Else message.
        Select Case opcje
            Case opcjeEnum.ZestawieniaUsr
                zapisz_profil("zst_EwidProfil")
            Case opcjeEnum.MagazynyUsr
                zapisz_profil("sl_MagazynProfil")
            Case opcjeEnum.KasyUsr
                zapisz_profil("dks_KasaProfil")
            Case opcjeEnum.KopiowanieUstawien
                kopiuj_ustawienia()
            Case opcjeEnum.ZbiorczeUprawnienia
                dodaj_uprawnienia()
            Case opcjeEnum.TransformatyF9Usr
                zapisz_profil("gt_TransformacjaProfil")
            Case opcjeEnum.SlownikiUsr
                zapisz_profil("sl__SlownikProfil")
            Case opcjeEnum.UprawnieniaPracownika
                zapisz_uprawnienia()
            Case opcjeEnum.UrzFiskUsr
                zapisz_profil("uf_KonfiguracjaProfil")
            Case opcjeEnum.MagazynyMmUsr 'Magazyny Przesunięcia MeM
                zapisz_profil("sl_MagazynPrzesunieciaProfil")
            Case opcjeEnum.KasyTransferUsr
                zapisz_profil("dks_KasaTransferProfil")

            Case opcjeEnum.ZestawieniaObj
                ' The combo box index is used directly as a row index into `DtMgx`, so the combo
                ' items must stay in the same order as `DtMgx` rows.
                zapisz_profil_pozycja(DtMgx.Rows(cmb_Pracownik.SelectedIndex)("mgx_id").ToString)
            Case opcjeEnum.MagazynyObj
                zapisz_profil_pozycja(DtMgx.Rows(cmb_Pracownik.SelectedIndex)("mgx_id").ToString)
            Case opcjeEnum.KasyObj
                zapisz_profil_pozycja(DtMgx.Rows(cmb_Pracownik.SelectedIndex)("mgx_id").ToString)
            Case opcjeEnum.TransformatyF9Obj
                zapisz_profil_pozycja(DtMgx.Rows(cmb_Pracownik.SelectedIndex)("mgx_id").ToString)
            Case opcjeEnum.SlownikiObj
                zapisz_profil_pozycja(DtMgx.Rows(cmb_Pracownik.SelectedIndex)("mgx_id").ToString)
            Case opcjeEnum.MagazynyMmObj
                zapisz_profil_pozycja(DtMgx.Rows(cmb_Pracownik.SelectedIndex)("mgx_id").ToString)
            Case opcjeEnum.KasyTransferObj
                zapisz_profil_pozycja(DtMgx.Rows(cmb_Pracownik.SelectedIndex)("mgx_id").ToString)
            Case opcjeEnum.UrzFiskObj
                zapisz_profil_pozycja(DtMgx.Rows(cmb_Pracownik.SelectedIndex)("mgx_id").ToString)
            Case Else
                tipshow(bt_Lok, "Ale co zrobić....")
        End Select
    End Sub

    ''' <summary>
    ''' Counts sessions in master.dbo.sysprocesses that are connected to the current database and
    ''' whose hostprocess differs from this process id. It returns True when there is at least one.
    ''' A failed query also returns False.
    ''' </summary>
    Private Function pracuje_subiekt() As Boolean
        Dim procesy As New DataTable
        Dim wynik As Boolean
        ' Apostrophes in the database name are doubled so the name stays one quoted literal in
        ' db_id('...').
        wynik = sql_Select(Myconn.SqlConn, True, procesy, "SELECT count(*) as wynik from master.dbo.sysprocesses WHERE dbid=db_id('" & Replace(Myconn.SqlBaza, "'", "''") & "') and hostprocess<>" & Process.GetCurrentProcess.Id.ToString.Trim, "Błąd ustawienia odczytu pracy innych Insert GT.")
        If wynik = True Then
            ' COUNT(*) always returns one row, so Rows(0) is present whenever the query succeeds.
            If procesy.Rows(0)("wynik") > 0 Then
                wynik = True
            Else
                wynik = False
            End If
        End If
        Return wynik
    End Function

    ''' <summary>
    ''' Returns True only when a user table (xtype 'u') named gr__KonfiguracjaEx exists in
    ''' `Myconn`'s database. No row, or a failed query, gives False.
    ''' </summary>
    Private Function grid_rozszerzony() As Boolean
        Dim dt As New DataTable
        Dim wynik As Boolean
        wynik = sql_Select(Myconn.SqlConn, True, dt, "select name from sysobjects WHERE xtype='u' and name = 'gr__KonfiguracjaEx'", "Błąd ustawienia odczytu tabel rozszerzonych.")
        If wynik = True Then
            If dt.Rows.Count > 0 AndAlso dt.Rows(0)("name").ToString.Trim = "gr__KonfiguracjaEx" Then wynik = True Else wynik = False
        End If

        Return wynik
    End Function

    ''' <summary>
    ''' Reads uz_id from the `DtPracownicy` row at the combo index, in both string and integer form.
    ''' The combo box and `DtPracownicy` rows must stay in the same order.
    ''' </summary>
    Private Function zapisz_profil(tbl As String) As Boolean
        Dim wynik As Boolean = False
        If cmb_Pracownik.SelectedIndex >= 0 Then
            wynik = zapisz_profil_user(DtPracownicy.Rows(cmb_Pracownik.SelectedIndex)("uz_id").ToString.Trim, CInt(DtPracownicy.Rows(cmb_Pracownik.SelectedIndex)("uz_id")), tbl)
        Else
            tipshow(bt_Lok, "Nie ma co zapisać....")
        End If
        Return wynik
    End Function

    ''' <summary>
    ''' Replaces every row of `tbl` for this user with one row per `DtLeft` row, all in one
    ''' transaction. The button tip shows the outcome, and `zapisane` is set to True only on
    ''' success.
    ''' </summary>
    Private Function zapisz_profil_user(idstr As String, id As Integer, tbl As String) As Boolean
        Dim wynik = True
        Dim user As String
        Dim obiekt As String
        Dim tran As SqlTransaction = Nothing
        Dim CMD As New SqlCommand
        Dim rekord As DataRow
        Dim filter As String
        Dim prmObj As SqlParameter
        ' This demo check repeats the rule in `wolno_uzytkownik`, but compares the integer id.
        If Demo And id <> DemoIdPrac Then
            blad("Zapis danych dla tego pracownika w wersji DEMO jest nie możliwy")
            Return False
        End If

        ' The fiscal-device profile table uses its own column names. Every other profile table
        ' shares pf_idUzytkownika and pf_idObiektu.
        If tbl = "uf_KonfiguracjaProfil" Then
            user = "ukp_UzytkId"
            obiekt = "ukp_KonfiguracjaId"
        Else
            user = "pf_idUzytkownika"
            obiekt = "pf_idObiektu"
        End If

        ' The view's row filter is cleared for the save and restored afterwards on both the
        ' success and the failure path.
        filter = DtLeft.DefaultView.RowFilter
        DtLeft.DefaultView.RowFilter = ""
        Try
            tran = Myconn.SqlConn.BeginTransaction
            CMD.Connection = Myconn.SqlConn
            ' The timeout is 1300 seconds and applies to the delete and to each insert.
            CMD.CommandTimeout = 1300
            CMD.Transaction = tran
            CMD.CommandType = CommandType.Text
            ' @usr is added once and stays on the command for the delete and for every insert.
            CMD.Parameters.AddWithValue("@usr", idstr)
            CMD.CommandText = "DELETE FROM dbo." & tbl & " WHERE " & user & "=@usr"
            CMD.ExecuteNonQuery()
            ' @obj is added once, and only its value changes for each row.
            prmObj = CMD.Parameters.Add("@obj", SqlDbType.VarChar)
            For Each rekord In DtLeft.Rows
                ' The first column of each `DtLeft` row is taken as the object id, trimmed.
                prmObj.Value = rekord(0).ToString.Trim
                CMD.CommandText = "INSERT INTO dbo." & tbl & " (" & obiekt & ", " & user & ") VALUES (@obj,@usr)"
                ' Fiscal devices keep the default flag set in the grid.
                If tbl = "uf_KonfiguracjaProfil" Then
                    CMD.CommandText = "INSERT INTO dbo.uf_KonfiguracjaProfil (ukp_KonfiguracjaId, ukp_UzytkId, ukp_Domyslna) VALUES (@obj,@usr,@dom)"
                    ' Parameters persist on the command, so @dom is added only on the first row
                    ' and reused afterwards.
                    If Not CMD.Parameters.Contains("@dom") Then CMD.Parameters.Add("@dom", SqlDbType.Bit)
                    ' uko_D must be convertible by CBool. A DBNull there throws, and the whole
                    ' save is rolled back.
                    CMD.Parameters("@dom").Value = CBool(rekord("uko_D"))
                End If
                CMD.ExecuteNonQuery()
            Next
            tran.Commit()
        Catch ex As Exception
            ' `tran` is Nothing only if `BeginTransaction` failed.
            If tran IsNot Nothing Then tran.Rollback()
            blad("Błąd zapisu danych profilu.", ex)
            wynik = False
        End Try
        ' The command is disposed on both paths. The connection itself is left open for other
        ' callers.
        CMD.Dispose()

        DtLeft.DefaultView.RowFilter = filter
        If wynik Then
            tipshow(bt_Lok, "Zapisane....")
            zapisane = True
        Else
            tipshow(bt_Lok, "Błąd zapisu....")
        End If
        Return wynik
    End Function

End Class
