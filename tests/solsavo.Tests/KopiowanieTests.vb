''' <summary>Copying settings between employees.</summary>
<Collection("Program")>
Public Class KopiowanieTests
    Private Shared ReadOnly Profile As String() = {"zst_EwidProfil", "sl_MagazynProfil", "sl_MagazynPrzesunieciaProfil", "dks_KasaProfil", "dks_KasaTransferProfil", "gt_TransformacjaProfil", "sl__SlownikProfil"}

    ''' <summary>Kopiowanie mode: template employee, ticked kinds (ids of the left grid) and employees.</summary>
    Private Shared Sub Kopiuj(wzorzec As Integer, rodzaje As Integer(), ParamArray dla() As Integer)
        ' Runs on the UI thread, since every caller wraps it in NaUI. Clicking bt_I_KopiowUstaw
        ' first puts the form in copy mode, so the template combo, the left grid and DtPrcCpy are
        ' filled before they are ticked; bt_Lok then starts the copy with what was ticked.
        Kliknij("bt_I_KopiowUstaw")
        ' The index is the row's position in DtPracownicy2. For example, if uz_id=3 is the fourth
        ' row, the index is 3; an id missing from the table makes Select(...)(0) throw.
        Okno.cmb_Pracownik2.SelectedIndex = Form1.DtPracownicy2.Rows.IndexOf(Form1.DtPracownicy2.Select("uz_id=" & wzorzec)(0))
        ' The left grid's DataSource is treated as a DataTable, and the kind ids are matched
        ' against its column 0.
        Zaznacz(CType(Pole(Of DataGridView)("DGVdaneLeft").DataSource, DataTable), "uz_check", rodzaje)
        Zaznacz(Form1.DtPrcCpy, "uz_check", dla)
        Kliknij("bt_Lok")
    End Sub

    <Fact>
    Public Sub Kopiowanie_kazdego_rodzaju_w_jednej_bazie()
        Uruchom()
        Try
            ' Demo is switched off only around the copy and restored in Finally. The other tests
            ' share the one running program, so they find Demo=True even when the copy throws.
            Form1.Demo = False
            ' Ids 0 to 9 tick each row of the left grid whose column 0 is in that range; employee
            ' 3 is the template and 4 the target.
            NaUI(Sub() Kopiuj(3, Enumerable.Range(0, 10).ToArray(), 4))
        Finally
            Form1.Demo = True
        End Try
        ' Only the template side is made distinct, so the target must hold each of the template's
        ' permissions exactly once. IdsZBazy sorts both lists, so row order does not matter.
        Assert.Equal(IdsZBazy("SELECT uzup_UprawId FROM dbo.pd_UzytkUpraw WHERE uzup_UzytkId=3").Distinct(), IdsZBazy("SELECT uzup_UprawId FROM dbo.pd_UzytkUpraw WHERE uzup_UzytkId=4"))
        ' Lista joins each row's columns with "|", so section and version are compared together.
        Assert.Equal(Lista("SELECT cg_Section, cg_Version FROM dbo.gr__Konfiguracja WHERE cg_User=3 ORDER BY cg_Section"), Lista("SELECT cg_Section, cg_Version FROM dbo.gr__Konfiguracja WHERE cg_User=4 ORDER BY cg_Section"))
        Assert.Equal(Lista("SELECT vwcg_Section FROM dbo.vw__Konfiguracja WHERE vwcg_User=3 ORDER BY vwcg_Section"), Lista("SELECT vwcg_Section FROM dbo.vw__Konfiguracja WHERE vwcg_User=4 ORDER BY vwcg_Section"))
        Assert.Equal(Lista("SELECT cge_Section FROM dbo.gr__KonfiguracjaEx WHERE cge_User=3 ORDER BY cge_Section"), Lista("SELECT cge_Section FROM dbo.gr__KonfiguracjaEx WHERE cge_User=4 ORDER BY cge_Section"))
        For Each tabela In Profile
            Assert.Equal(IdsZBazy("SELECT pf_idObiektu FROM dbo." & tabela & " WHERE pf_idUzytkownika=3"), IdsZBazy("SELECT pf_idObiektu FROM dbo." & tabela & " WHERE pf_idUzytkownika=4"))
        Next
        Assert.Equal(IdsZBazy("SELECT ukp_KonfiguracjaId FROM dbo.uf_KonfiguracjaProfil WHERE ukp_UzytkId=3"), IdsZBazy("SELECT ukp_KonfiguracjaId FROM dbo.uf_KonfiguracjaProfil WHERE ukp_UzytkId=4"))
        ' An empty ins_blokada after the copy shows that no lock row was left behind.
        Assert.Empty(Lista("SELECT obid FROM dbo.ins_blokada"))

        ' A failed step (ins_ident behind pd_UzytkUpraw, so the new id is taken) rolls the whole
        ' permission copy back, and both locks are released.
        Dim przed = IdsZBazy("SELECT uzup_Id FROM dbo.pd_UzytkUpraw WHERE uzup_UzytkId=5")
        Wykonaj("UPDATE dbo.ins_ident SET ido_Wartosc=0 WHERE ido_Nazwa='pd_UzytkUpraw'")
        Try
            Form1.Demo = False
            NaUI(Sub() Kopiuj(2, {0}, 5))
        Finally
            Form1.Demo = True
            ' The counter is set back to the highest uzup_Id whether or not the copy failed, so
            ' later inserts into pd_UzytkUpraw get fresh ids.
            Wykonaj("UPDATE dbo.ins_ident SET ido_Wartosc=(SELECT MAX(uzup_Id) FROM dbo.pd_UzytkUpraw) WHERE ido_Nazwa='pd_UzytkUpraw'")
        End Try
        ' Employee 5 has exactly the same permission rows as before, so nothing of the failed copy
        ' was kept.
        Assert.Equal(przed, IdsZBazy("SELECT uzup_Id FROM dbo.pd_UzytkUpraw WHERE uzup_UzytkId=5"))
        Assert.Empty(Lista("SELECT obid FROM dbo.ins_blokada"))
    End Sub

    <Fact>
    Public Sub Kopiowanie_list_odmowione_gdy_pracownik_ma_uruchomiony_program()
        Uruchom()
        ' This snapshot is taken before the refused copy and compared at the end.
        Dim przed = Lista("SELECT cg_Section FROM dbo.gr__Konfiguracja WHERE cg_User=5 ORDER BY cg_Section")
        ' Clearing here limits the Contains check below to messages shown during this copy.
        CzyscKomunikaty()
        ' A second connection of the test's own, with Pooling=false, so that disposing it really
        ' ends its server session. It stays open for the whole copy.
        Using program As New SqlConnection("server=" & Serwer & ";uid=" & Login & ";pwd=" & Haslo & ";database=GT_FIRMA;Pooling=false;Application Name=InsERT GT;Workstation ID=STANOWISKO5")
            program.Open()
            ' Registers a session row for employee 5 under this connection's own spid and login
            ' time, read from sysprocesses, so it matches a process that is alive while the copy
            ' runs.
            Using cmd As New SqlCommand("INSERT INTO dbo.pd_sesja (ss_spid, ss_hid, ss_uid, ss_apid, ss_data) SELECT @@spid, 'STANOWISKO5', 5, 8, login_time FROM master.dbo.sysprocesses WHERE spid=@@spid", program)
                cmd.ExecuteNonQuery()
            End Using
            Try
                Form1.Demo = False
                ' No answer is queued, so the watcher answers the expected refusal message with
                ' Yes.
                NaUI(Sub() Kopiuj(3, {1}, 5))
            Finally
                Form1.Demo = True
            End Try
        End Using
        Assert.Contains(Komunikaty, Function(k) k.StartsWith("Pracownik docelowy: ") AndAlso k.Contains("Kopiowanie list nie możliwe"))
        Assert.Equal(przed, Lista("SELECT cg_Section FROM dbo.gr__Konfiguracja WHERE cg_User=5 ORDER BY cg_Section"))
    End Sub

    <Fact>
    Public Sub Kopiowanie_z_innej_bazy_za_kontrola_DEMO()
        Uruchom()
        CzyscKomunikaty()
        ' Demo is still True here, so ticking ch_SQLSrc is expected to be undone at once, with the
        ' DEMO message shown.
        NaUI(Sub()
                 Kliknij("bt_I_KopiowUstaw")
                 Okno.ch_SQLSrc.Checked = True
                 Assert.False(Okno.ch_SQLSrc.Checked)
             End Sub)
        Assert.Contains("W wersji DEMO opcja kopiowania danych z innej bazy nie jest dostępna", Komunikaty)

        ' The smallest id above 1 in GT_WZOR that owns lists in gr__Konfiguracja, so the list
        ' comparison at the end is not between two empty lists.
        Dim wzorzec = CInt(Wartosc("SELECT MIN(uz_Id) FROM dbo.pd_Uzytkownik WHERE uz_Id>1 AND uz_Id IN (SELECT cg_User FROM dbo.gr__Konfiguracja)", "GT_WZOR"))
        ' Registered before ch_SQLSrc is ticked at 362, which is expected to open the connection
        ' dialog; the handler then picks GT_WZOR.
        WybierzBazeWOknie("GT_WZOR")
        Try
            ' Both flags are set only for the cross-base copy and reset in the outer Finally,
            ' after ch_SQLSrc is unticked.
            Form1.WersjaDoPisania = True
            Form1.Demo = False
            NaUI(Sub()
                     Okno.ch_SQLSrc.Checked = True
                     Assert.Equal("Firma Wzorcowa", Okno.lk_SQLSrc.Text)
                     Okno.cmb_Pracownik2.SelectedIndex = Form1.DtPracownicy2.Rows.IndexOf(Form1.DtPracownicy2.Select("uz_id=" & wzorzec)(0))
                     Zaznacz(CType(Pole(Of DataGridView)("DGVdaneLeft").DataSource, DataTable), "uz_check", 0, 1)
                     Zaznacz(Form1.DtPrcCpy, "uz_check", 2)
                     Kliknij("bt_Lok")
                 End Sub)
            ' A source table of another layout stops the copy: employee 2 keeps all his lists.
            Dim listy = Function() Lista("SELECT cg_Section FROM dbo.gr__Konfiguracja WHERE cg_User=2").Concat(Lista("SELECT vwcg_Section FROM dbo.vw__Konfiguracja WHERE vwcg_User=2")).Concat(Lista("SELECT cge_Section FROM dbo.gr__KonfiguracjaEx WHERE cge_User=2")).ToList()
            ' Each pass adds a column to one source table in GT_WZOR, so that table's layout
            ' differs from GT_FIRMA's.
            For Each tabela In {"gr__Konfiguracja", "vw__Konfiguracja", "gr__KonfiguracjaEx"}
                Dim przed = listy()
                CzyscKomunikaty()
                Wykonaj("ALTER TABLE dbo." & tabela & " ADD test_Kolumna int", "GT_WZOR")
                Try
                    NaUI(Sub()
                             Zaznacz(CType(Pole(Of DataGridView)("DGVdaneLeft").DataSource, DataTable), "uz_check", 1)
                             Zaznacz(Form1.DtPrcCpy, "uz_check", 2)
                             Kliknij("bt_Lok")
                         End Sub)
                Finally
                    ' The column is dropped in Finally, before the assertions, so GT_WZOR has its
                    ' own layout again even if the copy throws.
                    Wykonaj("ALTER TABLE dbo." & tabela & " DROP COLUMN test_Kolumna", "GT_WZOR")
                End Try
                Assert.Contains("Zmieniła sie struktura bazy danych, proszę zaktualizować program", Komunikaty)
                Assert.Equal(przed, listy())
            Next
        Finally
            NaUI(Sub() Okno.ch_SQLSrc.Checked = False)
            Form1.WersjaDoPisania = False
            Form1.Demo = True
        End Try
        Assert.Equal(Lista("SELECT cg_Section FROM dbo.gr__Konfiguracja WHERE cg_User=" & wzorzec & " ORDER BY cg_Section", "GT_WZOR"), Lista("SELECT cg_Section FROM dbo.gr__Konfiguracja WHERE cg_User=2 ORDER BY cg_Section"))
        ' The intersection keeps only permission ids that also exist in GT_FIRMA's pd_Uprawnienie.
        ' For example, template ids 1, 2 and 7 against known ids 1 and 2 give an expected 1, 2.
        Assert.Equal(IdsZBazy("SELECT DISTINCT uzup_UprawId FROM dbo.pd_UzytkUpraw WHERE uzup_UzytkId=" & wzorzec, "GT_WZOR").Intersect(IdsZBazy("SELECT upr_Id FROM dbo.pd_Uprawnienie")),
                     IdsZBazy("SELECT uzup_UprawId FROM dbo.pd_UzytkUpraw WHERE uzup_UzytkId=2"))
    End Sub
End Class
