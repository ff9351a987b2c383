''' <summary>Employee permissions, bulk permissions and the repair of the permission data.</summary>
<Collection("Program")>
Public Class UprawnieniaTests
    <Fact>
    Public Sub Uprawnienia_pracownika_zapisuje_zaznaczenia_i_magazyn_domyslny()
        Uruchom()
        Dim upr, magazyn As Integer
        NaUI(Sub()
                 Kliknij("bt_I_Upraw")
                 ' Nowak has a default register and warehouse and may change the register; Zając has none of them.
                 WybierzPracownika(3)
                 WybierzPracownika(6)
                 Assert.Equal(0, Okno.cmbMKasa.WybraneId)
                 Assert.True(Okno.cmbMmagazyn.WybranaOpcjaDowolny)
                 Assert.EndsWith("NIE", Okno.lb_ZmianaKasy.Text)
                 WybierzPracownika(2)
                 ' The permission menu item tagged 2 shows only unticked permissions, so ticking
                 ' the first one is a real change.
                 Okno.cmbMupraw.Menu.Items.Cast(Of ToolStripItem).First(Function(i) Equals(i.Tag, 2)).PerformClick()
                 Assert.All(Form1.DtLeft.DefaultView.Cast(Of DataRowView), Sub(w) Assert.False(CBool(w("uz_check"))))
                 Dim wiersz = Form1.DtLeft.DefaultView(0).Row
                 upr = CInt(wiersz("upr_id"))
                 wiersz("uz_check") = True
                 ' The last warehouse item whose tag differs from the current choice guarantees
                 ' the default warehouse changes.
                 Dim pozycja = Okno.cmbMmagazyn.Menu.Items.Cast(Of ToolStripItem).Last(Function(i) Not Equals(i.Tag, Okno.cmbMmagazyn.WybraneId))
                 magazyn = CInt(pozycja.Tag)
                 pozycja.PerformClick()
                 ' Editing alone does not set zapisane; only bt_Lok saves.
                 Assert.False(Okno.zapisane)
                 Kliknij("bt_Lok")
                 ' The permission filter is reset after saving.
                 Okno.cmbMupraw.WybierzDowolny()
             End Sub)
        ' Lista returns text, so exactly one row for the new permission reads as "1".
        Assert.Equal("1", Lista("SELECT COUNT(*) FROM dbo.pd_UzytkUpraw WHERE uzup_UzytkId=2 AND uzup_UprawId=" & upr).Single())
        Assert.Equal(magazyn, CInt(Wartosc("SELECT uz_IdMagazynu FROM dbo.pd_Uzytkownik WHERE uz_Id=2")))
    End Sub

    <Fact>
    Public Sub Szef_jest_tylko_do_odczytu()
        Uruchom()
        CzyscKomunikaty()
        NaUI(Sub()
                 Kliknij("bt_I_Upraw")
                 WybierzPracownika(1)
                 Assert.False(Okno.bt_Lok.Enabled)
                 ' Employee 1 is shown with saving disabled and the tick column read-only, and a
                 ' warning names the boss.
                 Assert.True(Pole(Of DataGridView)("DGVdaneLeft").Columns("uz_check").ReadOnly)
             End Sub)
        Assert.Contains(Komunikaty, Function(k) k.StartsWith("Uwaga ! Wybrano jako użytkownika Szefa"))
    End Sub

    <Fact>
    Public Sub Zbiorcze_dodaje_i_zabiera_uprawnienia()
        Uruchom()
        ' The first two permission ids from the table are the ones granted and then taken away.
        Dim upr As List(Of Integer) = IdsZBazy("SELECT upr_Id FROM dbo.pd_Uprawnienie").Take(2).ToList()
        NaUI(Sub()
                 Kliknij("bt_I_ZbiorczeUpr")
                 Zaznacz(Form1.DtLeft, "uz_check", upr.ToArray())
                 ' Employee 2 is the only target ticked on the right.
                 Zaznacz(Form1.DtRight, "uz_check", 2)
                 CzyscKomunikaty()
                 Kliknij("bt_Lok")
                 Kliknij("bt_Lok")
             End Sub)
        ' Neither save may raise a message.
        Assert.Empty(Komunikaty)
        Assert.Equal(upr, IdsZBazy("SELECT uzup_UprawId FROM dbo.pd_UzytkUpraw WHERE uzup_UzytkId=2 AND uzup_UprawId IN (" & String.Join(",", upr) & ")"))
        ' bt_Zabierz takes away the same ticked permissions from the same employee.
        NaUI(Sub() Kliknij("bt_Zabierz"))
        Assert.Empty(Komunikaty)
        Assert.Empty(Lista("SELECT uzup_Id FROM dbo.pd_UzytkUpraw WHERE uzup_UzytkId=2 AND uzup_UprawId IN (" & String.Join(",", upr) & ")"))
    End Sub

    <Fact>
    Public Sub Naprawa_bazy_za_kontrola_DEMO_usuwa_duble()
        Uruchom()
        Dim upr = CInt(Wartosc("SELECT MIN(upr_Id) FROM dbo.pd_Uprawnienie"))
        ' The new ids continue past the current maximum, so the inserts cannot clash with an
        ' existing uzup_Id.
        Dim nowe = CInt(Wartosc("SELECT MAX(uzup_Id) FROM dbo.pd_UzytkUpraw")) + 1
        ' The same pair of employee 3 and permission is inserted twice, so a duplicate exists
        ' whether or not the pair was already stored.
        Wykonaj("INSERT INTO dbo.pd_UzytkUpraw (uzup_Id, uzup_UzytkId, uzup_UprawId) VALUES (" & nowe & ",3," & upr & ")")
        Wykonaj("INSERT INTO dbo.pd_UzytkUpraw (uzup_Id, uzup_UzytkId, uzup_UprawId) VALUES (" & nowe + 1 & ",3," & upr & ")")
        ' Lists every employee-permission pair that is stored more than once.
        Dim duble = "SELECT uzup_UzytkId FROM dbo.pd_UzytkUpraw GROUP BY uzup_UzytkId, uzup_UprawId HAVING COUNT(*)>1"
        CzyscKomunikaty()
        NaUI(Sub() Kliknij("NaprawaBazyDanychdaneUprawnieńToolStripMenuItem"))
        Assert.Contains("Funkcja naprawy bazy danych nie jest dostępna w wersji DEMO", Komunikaty)
        ' The DEMO refusal must leave the duplicates in place.
        Assert.NotEmpty(Lista(duble))
        Try
            Form1.Demo = False
            NaUI(Sub() Kliknij("NaprawaBazyDanychdaneUprawnieńToolStripMenuItem"))
        Finally
            Form1.Demo = True
        End Try
        Assert.Contains("Baza danych naprawiona", Komunikaty)
        Assert.Empty(Lista(duble))
        ' The repair keeps exactly one row of the duplicated pair rather than deleting all of
        ' them.
        Assert.Equal("1", Lista("SELECT COUNT(*) FROM dbo.pd_UzytkUpraw WHERE uzup_UzytkId=3 AND uzup_UprawId=" & upr).Single())
    End Sub
End Class
