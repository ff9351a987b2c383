''' <summary>Profiles from the object's side.</summary>
<Collection("Program")>
Public Class ProfileObiektuTests
    <Theory>
    <InlineData("bt_U_Zestaw", "zst_EwidProfil")>
    <InlineData("bt_U_Magazyn", "sl_MagazynProfil")>
    <InlineData("bt_U_MagazynMM", "sl_MagazynPrzesunieciaProfil")>
    <InlineData("bt_U_Kasy", "dks_KasaProfil")>
    <InlineData("bt_U_KasyTransfer", "dks_KasaTransferProfil")>
    <InlineData("bt_U_F9Podgl", "gt_TransformacjaProfil")>
    <InlineData("bt_U_Slowniki", "sl__SlownikProfil")>
    <InlineData("bt_U_Fiskalne", "uf_KonfiguracjaProfil")>
    Public Sub Zapisz_ustawienia_zapisuje_pracownikow_obiektu(przycisk As String, tabela As String)
        Uruchom()
        Dim obiekt As Integer
        ' Tables prefixed "uf_" store the employee and the object under ukp_UzytkId and
        ' ukp_KonfiguracjaId; every other profile table uses pf_idUzytkownika and pf_idObiektu, so
        ' the queries below are built from whichever pair applies.
        Dim uzytk = If(tabela.StartsWith("uf_"), "ukp_UzytkId", "pf_idUzytkownika")
        Dim obj = If(tabela.StartsWith("uf_"), "ukp_KonfiguracjaId", "pf_idObiektu")
        Dim inni As List(Of Integer) = Nothing
        NaUI(Sub()
                 Kliknij(przycisk)
                 Kliknij("bt_Lok")
                 ' The object under test is the mgx_id of the first row in DtMgx, and the SQL
                 ' checks below are filtered by that same id.
                 obiekt = CInt(Form1.DtMgx.Rows(0)("mgx_id"))
                 WybierzObiekt(obiekt)
                 ' If employee 2 already sits on the left, it is removed first, so the add from
                 ' the right list always runs from the same starting point.
                 If Ids(Form1.DtLeft).Contains(2) Then
                     ZaznaczWiersze(Pole(Of DataGridView)("DGVdaneLeft"), 2)
                     Kliknij("bt_UsunProfilowanie")
                 End If
                 ZaznaczWiersze(Pole(Of DataGridView)("DGVdaneRight"), 2)
                 Kliknij("bt_DodajProfilowanie")
                 Kliknij("bt_Lok")
                 ' The left list is captured only after the second bt_Lok click, so it is the list
                 ' that was just saved.
                 inni = Ids(Form1.DtLeft)
             End Sub)
        Assert.Contains(2, inni)
        Assert.Contains(2, IdsZBazy("SELECT " & uzytk & " FROM dbo." & tabela & " WHERE " & obj & "=" & obiekt))
        ' Beyond containing employee 2, the stored rows for the object must equal the on-screen
        ' list as a whole, so no extra or missing employee is saved.
        Assert.Equal(inni, IdsZBazy("SELECT " & uzytk & " FROM dbo." & tabela & " WHERE " & obj & "=" & obiekt))
    End Sub

    <Fact>
    Public Sub Kopiuj_zapisuje_tych_samych_pracownikow_dla_zaznaczonych_obiektow()
        Uruchom()
        Dim zrodlo, cel As Integer
        ' The target row is ticked by a double click on its name, as a user ticks it.
        Dim wybor = Sub(anuluj As Boolean) NaOkno(Of WybierzPrac)(Sub(f)
                                                                      Dim dt = CType(f.danePrac.DataSource, DataTable)
                                                                      ' The grid row index is found by locating the
                                                                      ' target's mgx_id in the dialog's DataTable.
                                                                      Dim wiersz = dt.Rows.IndexOf(dt.Select("mgx_id=" & cel)(0))
                                                                      ' OnCellDoubleClick is protected, so it is invoked
                                                                      ' through reflection on column 2 of the target row.
                                                                      GetType(DataGridView).GetMethod("OnCellDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f.danePrac, {New DataGridViewCellEventArgs(2, wiersz)})
                                                                      Call If(anuluj, f.bt_anuluj, f.bt_ok).PerformClick()
                                                                  End Sub)
        NaUI(Sub()
                 Kliknij("bt_U_Magazyn")
                 ' The second object is the source and the first is the target, so the copy goes
                 ' between two different objects.
                 zrodlo = CInt(Form1.DtMgx.Rows(1)("mgx_id"))
                 cel = CInt(Form1.DtMgx.Rows(0)("mgx_id"))
             End Sub)
        ' Employee 2 is removed from the target beforehand, so a later match in the database can
        ' only come from the copy.
        Wykonaj("DELETE FROM dbo.sl_MagazynProfil WHERE pf_idUzytkownika=2 AND pf_idObiektu=" & cel)
        NaUI(Sub()
                 WybierzObiekt(zrodlo)
                 If Not Ids(Form1.DtLeft).Contains(2) Then
                     ZaznaczWiersze(Pole(Of DataGridView)("DGVdaneRight"), 2)
                     Kliknij("bt_DodajProfilowanie")
                 End If
                 ' The handler is set up before bt_kopiuj opens the dialog; this first pass
                 ' cancels.
                 wybor(True)
                 Kliknij("bt_kopiuj")
             End Sub)
        ' A cancelled dialog must leave the target without employee 2.
        Assert.DoesNotContain(2, IdsZBazy("SELECT pf_idUzytkownika FROM dbo.sl_MagazynProfil WHERE pf_idObiektu=" & cel))
        NaUI(Sub()
                 wybor(False)
                 Kliknij("bt_kopiuj")
             End Sub)
        Assert.Contains(2, IdsZBazy("SELECT pf_idUzytkownika FROM dbo.sl_MagazynProfil WHERE pf_idObiektu=" & cel))
    End Sub
End Class
