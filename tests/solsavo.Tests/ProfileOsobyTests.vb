''' <summary>Profiles from the employee's side.</summary>
<Collection("Program")>
Public Class ProfileOsobyTests
    ''' <summary>
    ''' The fiscal devices are absent here because their table uses other column names and has its
    ''' own test below.
    ''' </summary>
    <Theory>
    <InlineData("bt_O_Zestwienia", "zst_EwidProfil")>
    <InlineData("bt_O_Magazyny", "sl_MagazynProfil")>
    <InlineData("bt_O_MagazynyMM", "sl_MagazynPrzesunieciaProfil")>
    <InlineData("bt_O_Kasy", "dks_KasaProfil")>
    <InlineData("bt_O_KasyTransfer", "dks_KasaTransferProfil")>
    <InlineData("bt_O_F9Podgl", "gt_TransformacjaProfil")>
    <InlineData("bt_O_Slowniki", "sl__SlownikProfil")>
    Public Sub Zapisz_ustawienia_zapisuje_profil_pracownika(przycisk As String, tabela As String)
        Uruchom()
        Dim lewa As List(Of Integer) = Nothing
        NaUI(Sub()
                 Kliknij(przycisk)
                 WybierzPracownika(2)
                 ' Adding everything and then removing the first id means the save holds both kept
                 ' and removed objects; the NotEmpty check therefore needs at least two objects in
                 ' the table.
                 Kliknij("bt_DodajProfilowanieWszystkie")
                 ZaznaczWiersze(Pole(Of DataGridView)("DGVdaneLeft"), Ids(Form1.DtLeft)(0))
                 Kliknij("bt_UsunProfilowanie")
                 Kliknij("bt_Lok")
                 lewa = Ids(Form1.DtLeft)
             End Sub)
        Assert.NotEmpty(lewa)
        ' The stored objects for employee 2 must match the left list exactly, not just overlap it.
        Assert.Equal(lewa, IdsZBazy("SELECT pf_idObiektu FROM dbo." & tabela & " WHERE pf_idUzytkownika=2"))
        ' A successful save sets zapisane.
        Assert.True(Okno.zapisane)
    End Sub

    <Fact>
    Public Sub Urzadzenia_fiskalne_tylko_DF_i_TP_z_domyslnym()
        Uruchom()
        Dim lewa As List(Of Integer) = Nothing
        NaUI(Sub()
                 Kliknij("bt_O_Fiskalne")
                 WybierzPracownika(2)
                 Kliknij("bt_DodajProfilowanieWszystkie")
                 ' Adding all fiscal configurations may bring only those whose driver type ust_Typ
                 ' is 2 or 32.
                 Assert.All(Form1.DtLeft.Rows.Cast(Of DataRow), Sub(w) Assert.Contains(CInt(w("ust_Typ")), {2, 32}))
                 ' The last id on the left becomes the default, so the check below knows which one
                 ' to expect.
                 Dim domyslna = Ids(Form1.DtLeft).Last()
                 ZaznaczWiersze(Pole(Of DataGridView)("DGVdaneLeft"), domyslna)
                 Kliknij("bt_FiskUstawDomyslne")
                 Kliknij("bt_Lok")
                 lewa = Ids(Form1.DtLeft)
             End Sub)
        Assert.Equal(lewa, IdsZBazy("SELECT ukp_KonfiguracjaId FROM dbo.uf_KonfiguracjaProfil WHERE ukp_UzytkId=2"))
        ' Lista returns text, so the id is compared as a string; Single also requires exactly one
        ' row flagged ukp_Domyslna.
        Assert.Equal(lewa.Last().ToString, Lista("SELECT ukp_KonfiguracjaId FROM dbo.uf_KonfiguracjaProfil WHERE ukp_UzytkId=2 AND ukp_Domyslna=1").Single())
        ' The join runs from profile to configuration, device and driver, and finds any stored
        ' profile row whose driver type is outside 2 and 32; there must be none.
        Assert.Empty(Lista("SELECT K.uko_Id FROM dbo.uf_KonfiguracjaProfil P INNER JOIN dbo.uf_Konfiguracja K ON K.uko_Id=P.ukp_KonfiguracjaId INNER JOIN dbo.uf_Urzadzenie U ON U.uur_Id=K.uko_IdUrzadzenie INNER JOIN dbo.uf_Sterownik S ON S.ust_Id=U.uur_IdSterownik WHERE P.ukp_UzytkId=2 AND S.ust_Typ NOT IN (2,32)"))
    End Sub

    <Fact>
    Public Sub Kopiuj_dla_innych_pracownikow_zapisuje_ten_sam_profil()
        Uruchom()
        ' Employee 3 starts with exactly object 2 in dks_KasaProfil, the baseline that every
        ' unchanged check compares with.
        Wykonaj("DELETE FROM dbo.dks_KasaProfil WHERE pf_idUzytkownika=3; INSERT INTO dbo.dks_KasaProfil (pf_idObiektu, pf_idUzytkownika) VALUES (2, 3)")
        ' Nothing closes the window with no button, as its close box does.
        Dim wybor = Sub(anuluj As Boolean?) NaOkno(Of WybierzPrac)(Sub(f)
                                                                       ' Employee 3 is ticked as the copy target in each
                                                                       ' dialog.
                                                                       Zaznacz(CType(f.danePrac.DataSource, DataTable), "uz_check", 3)
                                                                       If anuluj Is Nothing Then f.Close() Else Call If(anuluj.Value, f.bt_anuluj, f.bt_ok).PerformClick()
                                                                   End Sub)
        Dim lewa As List(Of Integer) = Nothing
        Try
            ' DEMO is switched off because, as the last test here shows, DEMO refuses to save
            ' another employee's profile; Finally restores it even when an assertion fails, so
            ' later tests in the collection still run in DEMO.
            Form1.Demo = False
            NaUI(Sub()
                     Kliknij("bt_O_Kasy")
                     wybor(False)
                     Kliknij("bt_kopiuj")
                 End Sub)
            ' This first copy, made before any employee is picked, must leave employee 3 at just
            ' object 2.
            Assert.Equal({2}, IdsZBazy("SELECT pf_idObiektu FROM dbo.dks_KasaProfil WHERE pf_idUzytkownika=3"))
            NaUI(Sub()
                     WybierzPracownika(2)
                     Kliknij("bt_DodajProfilowanieWszystkie")
                     ' The left list is captured after adding all objects but without saving,
                     ' because the copy is expected to write this on-screen list.
                     lewa = Ids(Form1.DtLeft)
                     ' Cancelling and then closing the window both happen before the check, and
                     ' neither may change employee 3.
                     wybor(True)
                     Kliknij("bt_kopiuj")
                     wybor(Nothing)
                     Kliknij("bt_kopiuj")
                 End Sub)
            Assert.Equal({2}, IdsZBazy("SELECT pf_idObiektu FROM dbo.dks_KasaProfil WHERE pf_idUzytkownika=3"))
            NaUI(Sub()
                     wybor(False)
                     Kliknij("bt_kopiuj")
                 End Sub)
        Finally
            Form1.Demo = True
        End Try
        ' Only the confirmed copy replaces employee 3's profile with employee 2's list.
        Assert.Equal(lewa, IdsZBazy("SELECT pf_idObiektu FROM dbo.dks_KasaProfil WHERE pf_idUzytkownika=3"))
    End Sub

    <Fact>
    Public Sub Filtry_programow_F8_oraz_statusu_i_rodzaju_urzadzen()
        Uruchom()
        NaUI(Sub()
                 Kliknij("bt_O_Zestwienia")
                 WybierzPracownika(2)
                 ' The employee menu item tagged 1 filters the employee list: employee 6 drops out
                 ' while the selected employee 2 stays selected; the item tagged -1 clears the
                 ' filter.
                 Okno.cmbMprac.Menu.Items.Cast(Of ToolStripItem).First(Function(i) Equals(i.Tag, 1)).PerformClick()
                 Assert.DoesNotContain(6, Ids(Form1.DtPracownicy))
                 Assert.Equal(2, CInt(Form1.DtPracownicy.Rows(Okno.cmb_Pracownik.SelectedIndex)("uz_id")))
                 Okno.cmbMprac.Menu.Items.Cast(Of ToolStripItem).First(Function(i) Equals(i.Tag, -1)).PerformClick()
                 Kliknij("bt_DodajProfilowanieWszystkie")
                 ' Report 1 is only "Sub": with "Sub" and "Rachm." unticked on the right it moves there hidden.
                 Okno.ch2_Sub.Checked = False
                 Okno.ch2_Rach.Checked = False
                 ZaznaczWiersze(Pole(Of DataGridView)("DGVdaneLeft"), 1)
                 Kliknij("bt_UsunProfilowanie")
                 ' The removed report is in DtRight, but the unticked boxes hide it from the view.
                 Assert.Equal({1}, Ids(Form1.DtRight))
                 Assert.Empty(Form1.DtRight.DefaultView)
                 Okno.ch2_Sub.Checked = True
                 Okno.ch2_Rach.Checked = True
                 Kliknij("FiltrujF8ToolStripMenuItem")
                 ' F8 with a name that matches nothing empties the right view.
                 Okno.tx_right_filtr.Text = "brak takiej nazwy"
                 Okno.bt_right_filtr_ok.PerformClick()
                 Assert.Empty(Form1.DtRight.DefaultView)
                 Kliknij("SzukajF7ToolStripMenuItem")
                 ' After F7, Ids called with True lists report 1 again.
                 Assert.Equal({1}, Ids(Form1.DtRight, True))
                 Okno.bt_right_filtr_cancel.PerformClick()
                 ' With every type box on the left unticked, some but not all rows stay visible,
                 ' and each has Zst_Gest set to "Gest".
                 For Each ch In {Okno.ch_Sub, Okno.ch_Rew, Okno.ch_Rach, Okno.ch_Grat, Okno.ch_mGrat}
                     ch.Checked = False
                 Next
                 Assert.InRange(Form1.DtLeft.DefaultView.Count, 1, Form1.DtLeft.Rows.Count - 1)
                 Assert.All(Form1.DtLeft.DefaultView.Cast(Of DataRowView), Sub(w) Assert.Equal("Gest", w("Zst_Gest")))
                 Dim nazwa As String = Form1.DtLeft.DefaultView(0)("Zst_Nazwa")
                 Kliknij("FiltrujF8ToolStripMenuItem1")
                 ' The filter is three characters from the second position, lowercased, and the
                 ' check compares in upper case, so matching ignores case: for the name "Abcdef"
                 ' the text is "bcd" and every visible name must contain "BCD".
                 Okno.tx_left_filtr.Text = nazwa.Substring(1, 3).ToLower
                 Okno.bt_left_filtr_ok.PerformClick()
                 Assert.All(Form1.DtLeft.DefaultView.Cast(Of DataRowView), Sub(w) Assert.Contains(nazwa.Substring(1, 3).ToUpper, w("Zst_Nazwa").ToString.ToUpper))
                 ' An asterisk or a bracket in the text makes no invalid pattern.
                 Okno.tx_left_filtr.Text = nazwa.Substring(1, 1) & "*[" & nazwa.Substring(2, 2)
                 Okno.bt_left_filtr_ok.PerformClick()
                 Assert.All(Form1.DtLeft.DefaultView.Cast(Of DataRowView), Sub(w) Assert.Contains(nazwa.Substring(1, 3).ToUpper, w("Zst_Nazwa").ToString.ToUpper))
                 For Each ch In {Okno.ch_Sub, Okno.ch_Rew, Okno.ch_Rach, Okno.ch_Grat, Okno.ch_mGrat}
                     ch.Checked = True
                 Next

                 Kliknij("bt_O_Fiskalne")
                 WybierzPracownika(2)
                 ' The status menu item tagged 2 leaves only configurations marked uko_Usunieta,
                 ' checked across both lists.
                 Okno.cmbMUFstat.Menu.Items.Cast(Of ToolStripItem).First(Function(i) Equals(i.Tag, 2)).PerformClick()
                 ' A function rather than a list, so each call reads the views after the latest
                 ' filter change.
                 Dim widoczne = Function() Form1.DtLeft.DefaultView.Cast(Of DataRowView).Concat(Form1.DtRight.DefaultView.Cast(Of DataRowView)).ToList()
                 Assert.NotEmpty(widoczne())
                 Assert.All(widoczne(), Sub(w) Assert.True(CBool(w("uko_Usunieta"))))
                 Okno.cmbMUFstat.Menu.Items.Cast(Of ToolStripItem).First(Function(i) Equals(i.Tag, -1)).PerformClick()
                 ' The kind item tagged 32 limits both lists to ust_Typ 32; clicking it a second
                 ' time switches that filter off again.
                 Okno.opcUFrodz.Menu.Items.Cast(Of ToolStripItem).First(Function(i) Equals(i.Tag, 32)).PerformClick()
                 Assert.NotEmpty(widoczne())
                 Assert.All(widoczne(), Sub(w) Assert.Equal(32, CInt(w("ust_Typ"))))
                 Okno.opcUFrodz.Menu.Items.Cast(Of ToolStripItem).First(Function(i) Equals(i.Tag, 32)).PerformClick()
                 ' Set by hand so the window counts as saved, although nothing was stored.
                 Okno.zapisane = True
             End Sub)
    End Sub

    <Fact>
    Public Sub DEMO_odmawia_zapisu_profilu_innego_pracownika()
        Uruchom()
        ' The profile of employee 3 is read before the attempt, so the final check proves nothing
        ' was written.
        Dim przed = IdsZBazy("SELECT pf_idObiektu FROM dbo.sl_MagazynProfil WHERE pf_idUzytkownika=3")
        ' Messages are cleared so the assertion sees only those raised by this save.
        CzyscKomunikaty()
        NaUI(Sub()
                 Kliknij("bt_O_Magazyny")
                 WybierzPracownika(3)
                 Kliknij("bt_UsunProfilowanieWszystkie")
                 Kliknij("bt_Lok")
                 ' The refused save leaves zapisane False.
                 Assert.False(Okno.zapisane)
                 Okno.zapisane = True
             End Sub)
        Assert.Contains("Zapis danych dla tego pracownika w wersji DEMO jest nie możliwy", Komunikaty)
        Assert.Equal(przed, IdsZBazy("SELECT pf_idObiektu FROM dbo.sl_MagazynProfil WHERE pf_idUzytkownika=3"))
    End Sub
End Class
