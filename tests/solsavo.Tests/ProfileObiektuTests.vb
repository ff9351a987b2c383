''' <summary>Profiles from the object's side (issue 6).</summary>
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
        Dim uzytk = If(tabela.StartsWith("uf_"), "ukp_UzytkId", "pf_idUzytkownika")
        Dim obj = If(tabela.StartsWith("uf_"), "ukp_KonfiguracjaId", "pf_idObiektu")
        Dim inni As List(Of Integer) = Nothing
        NaUI(Sub()
                 Kliknij(przycisk)
                 obiekt = CInt(Form1.DtMgx.Rows(0)("mgx_id"))
                 WybierzObiekt(obiekt)
                 If Ids(Form1.DtLeft).Contains(2) Then
                     ZaznaczWiersze(Pole(Of DataGridView)("DGVdaneLeft"), 2)
                     Kliknij("bt_UsunProfilowanie")
                 End If
                 ZaznaczWiersze(Pole(Of DataGridView)("DGVdaneRight"), 2)
                 Kliknij("bt_DodajProfilowanie")
                 Kliknij("bt_Lok")
                 inni = Ids(Form1.DtLeft)
             End Sub)
        Assert.Contains(2, inni)
        Assert.Contains(2, IdsZBazy("SELECT " & uzytk & " FROM dbo." & tabela & " WHERE " & obj & "=" & obiekt))
        Assert.Equal(inni, IdsZBazy("SELECT " & uzytk & " FROM dbo." & tabela & " WHERE " & obj & "=" & obiekt))
    End Sub

    <Fact>
    Public Sub Kopiuj_zapisuje_tych_samych_pracownikow_dla_zaznaczonych_obiektow()
        Uruchom()
        Dim zrodlo, cel As Integer
        NaOkno(Of WybierzPrac)(Sub(f)
                                   Dim dt = CType(f.danePrac.DataSource, DataTable)
                                   dt.Rows(0)("mbx_check") = True
                                   cel = CInt(dt.Rows(0)("mgx_id"))
                                   f.bt_ok.PerformClick()
                               End Sub)
        NaUI(Sub()
                 Kliknij("bt_U_Magazyn")
                 zrodlo = CInt(Form1.DtMgx.Rows(1)("mgx_id"))
                 WybierzObiekt(zrodlo)
                 If Not Ids(Form1.DtLeft).Contains(2) Then
                     ZaznaczWiersze(Pole(Of DataGridView)("DGVdaneRight"), 2)
                     Kliknij("bt_DodajProfilowanie")
                 End If
                 Kliknij("bt_kopiuj")
             End Sub)
        Assert.NotEqual(zrodlo, cel)
        Assert.Contains(2, IdsZBazy("SELECT pf_idUzytkownika FROM dbo.sl_MagazynProfil WHERE pf_idObiektu=" & cel))
    End Sub
End Class
