''' <summary>Settings and help menus, exit and the licence login.</summary>
<Collection("Program")>
Public Class MenuTests
    <Fact>
    Public Sub Zmien_podmiot_przeladowuje_program_na_innej_bazie_i_zapisuje_wybor()
        Uruchom()
        Try
            ' The handler must be in place before mnu_zmienpdm opens the connection dialog.
            WybierzBazeWOknie("GT_WZOR")
            NaUI(Sub()
                     ' Leaves the Start mode first, so the Equal on opcje shows that the base
                     ' change set the mode back to Start.
                     Kliknij("bt_O_Magazyny")
                     Kliknij("mnu_zmienpdm")
                     ' These checks run in the same UI action, right after the click, so the
                     ' reload is expected to be finished when the click returns.
                     Assert.Equal("GT_WZOR", Okno.Myconn.SqlConn.Database, ignoreCase:=True)
                     Assert.Equal(Form1.opcjeEnum.Start, Okno.opcje)
                     Assert.Equal(IdsZBazy("SELECT uz_Id FROM dbo.pd_Uzytkownik", "GT_WZOR"), Ids(Form1.DtPracownicy))
                 End Sub)
            Assert.Contains("SqlBaza=GT_WZOR", IO.File.ReadAllText(PlikKonfiguracji))
        Finally
            ' Always switches back, so later tests in the shared run find the program on GT_FIRMA.
            WybierzBazeWOknie("GT_FIRMA")
            NaUI(Sub() Kliknij("mnu_zmienpdm"))
        End Try
        Assert.Equal("GT_FIRMA", NaUI(Function() Okno.Myconn.SqlConn.Database), ignoreCase:=True)
    End Sub

    <Fact>
    Public Sub Konfiguracja_zapisuje_uzytkownikow_startu_i_otwiera_polaczenie()
        Uruchom()
        Dim uzytkownik As Integer
        Dim polaczenie As Boolean
        ' usrSt is a private field, read by reflection. The handler clicks the last menu item
        ' tagged with a positive Integer and keeps that id for the check below.
        NaOkno(Of fm_konfiguracja)(Sub(f)
                                       Dim usrSt = CType(GetType(fm_konfiguracja).GetField("usrSt", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f), Wybor_Opcji)
                                       Dim pozycja = usrSt.Menu.Items.Cast(Of ToolStripItem).Last(Function(i) TypeOf i.Tag Is Integer AndAlso CInt(i.Tag) > 0)
                                       uzytkownik = CInt(pozycja.Tag)
                                       pozycja.PerformClick()
                                       f.bt_zapisz.PerformClick()
                                   End Sub)
        NaUI(Sub() Kliknij("mnu_konfiguracja"))
        ' VStr6 holds comma-separated ids; each part is converted with CInt, and the chosen id
        ' must be among them.
        Assert.Contains(uzytkownik, Form1.konf.VStr6.Split(","c).Select(Function(s) CInt(s)))
        Assert.Contains("VStr6=" & Form1.konf.VStr6, IO.File.ReadAllText(PlikKonfiguracji))

        ' On the second opening, bt_konfigDB is expected to bring up the connection dialog. The
        ' zobaczone callback runs only once its list of bases has been read, which sets
        ' polaczenie.
        NaOkno(Of fm_konfiguracja)(Sub(f) f.bt_konfigDB.PerformClick())
        WybierzBazeWOknie("GT_FIRMA", Sub() polaczenie = True)
        NaUI(Sub() Kliknij("mnu_konfiguracja"))
        Assert.True(polaczenie)
    End Sub

    <Theory>
    <InlineData("mnu_sl_GrupaUzytk", "sl_GrupaUz", "ug_Nazwa")>
    <InlineData("mnu_sl_Oddzial", "sl_Oddzialy", "so_Nazwa")>
    Public Sub Slownik_dodaje_edytuje_i_usuwa(menu As String, tabela As String, kolumna As String)
        Uruchom()
        Dim odmowa As Boolean
        Dim linki = Function() Lista("SELECT som_Id FROM dbo.sl_OddzialMagazyn WHERE som_IdOddzial=2").Concat(Lista("SELECT pduo_Id FROM dbo.pd_UzytkownikOddzial WHERE pduo_IdOddzial=2")).ToList()
        Dim przed As List(Of String) = Nothing, po As List(Of String) = Nothing
        NaOkno(Of fm_SlownikEdit)(Sub(f)
                                      ' Nested handler for the value dialog that bt_dodaj opens at
                                      ' 460. It is registered inside the outer handler, because
                                      ' each handler is used for one dialog only.
                                      NaOkno(Of fm_SlownikEditNowaWart)(Sub(n)
                                                                            n.tx_Symbol.Text = ""
                                                                            n.tx_Nazwa.Text = "Nowa pozycja"
                                                                            n.bt_zapisz.PerformClick()
                                                                            ' Read after saving with an empty symbol: only the
                                                                            ' branch dictionary is expected to keep the dialog
                                                                            ' open.
                                                                            odmowa = n.Visible AndAlso (menu = "mnu_sl_Oddzial")
                                                                            n.tx_Symbol.Text = "NP"
                                                                            n.bt_zapisz.PerformClick()
                                                                        End Sub)
                                      f.bt_dodaj.PerformClick()
                                      ' First throws if the grid does not show the added row.
                                      Dim nowa = f.DVGrid.Rows.Cast(Of DataGridViewRow).First(Function(w) w.Cells(kolumna).Value.ToString = "Nowa pozycja")
                                      f.DVGrid.ClearSelection()
                                      nowa.Selected = True
                                      NaOkno(Of fm_SlownikEditNowaWart)(Sub(n)
                                                                            n.tx_Nazwa.Text = "Zmieniona pozycja"
                                                                            n.bt_zapisz.PerformClick()
                                                                        End Sub)
                                      f.bt_edytuj.PerformClick()
                                      ' An exception inside this handler does not fail the test
                                      ' directly. The watcher catches it and adds it to
                                      ' Komunikaty, so the effects are checked again after Kliknij
                                      ' returns.
                                      Assert.Single(Lista("SELECT " & kolumna & " FROM dbo." & tabela & " WHERE " & kolumna & "='Zmieniona pozycja'"))
                                      Dim zmieniona = f.DVGrid.Rows.Cast(Of DataGridViewRow).First(Function(w) w.Cells(kolumna).Value.ToString = "Zmieniona pozycja")
                                      f.DVGrid.ClearSelection()
                                      zmieniona.Selected = True
                                      ' Any confirmation shown takes the next queued answer, or
                                      ' Yes.
                                      f.bt_usun.PerformClick()
                                      If menu = "mnu_sl_Oddzial" Then
                                          ' A branch still used elsewhere is not deleted, and keeps its links.
                                          przed = linki()
                                          ' A row in a new table refers to branch 2 through a
                                          ' foreign key, so deleting so_Id 2 meets a reference.
                                          ' The table is dropped in Finally.
                                          Wykonaj("CREATE TABLE dbo.test_Dokument (dok_IdOddzial int REFERENCES dbo.sl_Oddzialy (so_Id)); INSERT INTO dbo.test_Dokument (dok_IdOddzial) VALUES (2)")
                                          Try
                                              f.DVGrid.ClearSelection()
                                              f.DVGrid.Rows.Cast(Of DataGridViewRow).First(Function(w) CInt(w.Cells("so_Id").Value) = 2).Selected = True
                                              f.bt_usun.PerformClick()
                                          Finally
                                              Wykonaj("DROP TABLE dbo.test_Dokument")
                                          End Try
                                          po = linki()
                                      End If
                                      ' Closing the dictionary lets Kliknij(menu) return; without
                                      ' this the NaUI at 489 waits until its timeout.
                                      f.bt_exit.PerformClick()
                                  End Sub)
        NaUI(Sub() Kliknij(menu))
        Assert.Equal(menu = "mnu_sl_Oddzial", odmowa)
        If menu = "mnu_sl_Oddzial" Then
            Assert.NotEmpty(przed)
            Assert.Equal(przed, po)
        End If
        ' Neither the added nor the renamed value is left in the table, so the delete went
        ' through.
        Assert.Empty(Lista("SELECT " & kolumna & " FROM dbo." & tabela & " WHERE " & kolumna & " IN ('Nowa pozycja','Zmieniona pozycja')"))
    End Sub

    <Fact>
    Public Sub Wyjscie_pyta_gdy_zmiany_nie_sa_zapisane()
        Uruchom()
        CzyscKomunikaty()
        ' The queued No answers the question about unsaved settings; the form still being visible
        ' after bt_Rend shows that the exit stopped.
        Odpowiedzi.Enqueue(DialogResult.No)
        NaUI(Sub()
                 Kliknij("bt_O_Magazyny")
                 ' zapisane is set back to True afterwards, so later tests that leave the program
                 ' are not asked.
                 Okno.zapisane = False
                 Kliknij("bt_Rend")
                 Assert.True(Okno.Visible)
                 Okno.zapisane = True
             End Sub)
        Assert.Contains("Nie zapisane są aktualne ustawienia. Kontynuować ?", Komunikaty)
    End Sub

    <Fact>
    Public Sub Instrukcja_bez_pliku_obok_programu_nic_nie_pokazuje()
        Uruchom()
        CzyscKomunikaty()
        NaUI(Sub() Kliknij("InstrukcjaObsługiToolStripMenuItem"))
        Assert.Empty(Komunikaty)
    End Sub

    <Fact>
    Public Sub O_programie_podaje_nazwe_wersje_i_stan_licencji()
        Uruchom()
        CzyscKomunikaty()
        NaUI(Sub() Kliknij("mnu_oprg"))
        Assert.Contains(Komunikaty, Function(k) k.StartsWith("Profile GT") AndAlso k.Contains("Wersja: ") AndAlso k.Contains("WERSJA DEMO"))
    End Sub

    <Fact>
    Public Sub Logowanie_licencji_przyjmuje_dane_serwisu()
        Uruchom()
        ' The wrong password must leave the dialog open. The second entry, "123-456", is then
        ' expected to be accepted against the service password set at 542.
        NaOkno(Of lic_login)(Sub(f)
                                 f.gt_login.Text = "serwis"
                                 f.gt_pass.Text = "zle"
                                 f.bt_ok.PerformClick()
                                 Assert.True(f.Visible)
                                 f.gt_pass.Text = "123-456"
                                 f.bt_ok.PerformClick()
                             End Sub)
        NaUI(Sub()
                 Okno.Login_Serwis = "Serwis"
                 Okno.Haslo_Serwis = "123456"
                 Okno.licNazwa = "Licencja testowa"
                 ' check_lic_login is called by reflection after the service login, password and
                 ' licence name are set on the form.
                 Wywolaj("check_lic_login")
             End Sub)
        ' loginOk is read from the test thread, after NaUI has waited for the login check to
        ' finish.
        Assert.True(Okno.loginOk)
    End Sub
End Class
