Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ' to są zmienne które trzymają służbowe dane programu takie jak: licencja, wersja, i dane aplikacyjne w DB_Administracja
    Public LicInfo As RALSAZALicense
    Public Shared pdm_idx As Short
    Public Shared Data_Waznosci_Hasla As DateTime
    Public Shared Liczba_Stanowisk As Integer
    'pobranie danych konfiguracyjnych do struktury konf
    Public Shared konf As Konfiguracja_RALSAZA


    Public Const Reg_Proj_Update_Url As String = "https://updates.example/dane/AktualneWersje/Profile.xml"
    '  declaration of all global variables
    '**************************************
    Public opcje As opcjeEnum
    Public opcjaTbc As Byte
    Public opcja_tbl As String
    ''' <summary>
    ''' True while the grids hold no changes that need saving. Every profile load sets it, and
    ''' FormClosing and mnu_zmienpdm_Click ask before discarding when it is False.
    ''' </summary>
    Public zapisane As Boolean

    'zmienne określające które pracowniki wyszukujemy a które nie ukazują się na liście ( ComboMenuBox)
    Public cmbMupraw As ComboMenuBox
    Public cmbMprac As ComboMenuBox
    Public cmbMUFstat As ComboMenuBox
    Public cmbMKasa As ComboMenuBox
    Public cmbMmagazyn As ComboMenuBox
    Public cmbMGrupaUzytk As ComboMenuBox


    ' wybór rodzaju urządzeń fiskalnych
    Public opcUFrodz As Wybor_Opcji
    ' objekt obsługi bazy danych
    Public Myconn As Wspolne_RALSAZA.StructBazaSQL_NonCOM
    ''' <summary>
    ''' Second connection, used as the template database. load_cmb_mgx_pracownicy reads employees
    ''' from it only when ch_SQLSrc is ticked and InitOK is True. WybierzBazeGlowna points it at
    ''' Myconn for the length of the connection dialog and then puts it back.
    ''' </summary>
    Public MyConn2 As Wspolne_RALSAZA.StructBazaSQL_NonCOM
    '  obiekty tworzone na podstawie niektórych tabel
    Public NowaWersja As UpdateProgramVersion
    ''' <summary>
    ''' These arrays are filled in Form1_Load. TblDB, BtCopyStr, MgxStr and SQLPoz all share one
    ''' index, the object kind n from 0 to 7, which MN_profilowanie_user and profile_user_db use to
    ''' read them.
    ''' </summary>
    Public TblDB() As String
    Public NaglowekTekstowStr() As String
    Public Rstr() As String
    Public MgxStr() As String
    Public BtCopyStr() As String
    Public SQLPoz() As String
    Public FiskalnaTicks As Integer

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents mnuLZaznaczWszystko As ToolStripMenuItem
    Friend WithEvents mnuLOdznaczWszystko As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As ToolStripSeparator
    Friend WithEvents mnuLOdwrocZaznaczenie As ToolStripMenuItem
    Friend WithEvents lk_cmbMUprawnienia As LinkLabel
    Friend WithEvents lb_FiltrPrac As Label
    Friend WithEvents RPanelFill_Top_Fiskalne As FlowLayoutPanel
    Friend WithEvents lb_UF_Status As Label
    Friend WithEvents lk_UF_Status As LinkLabel
    Friend WithEvents lb_UF_Rodzaj As Label
    Friend WithEvents lk_UF_Rodzaj As LinkLabel
    Friend WithEvents ToolTip2 As ToolTip
    Friend WithEvents ToolTip3 As ToolTip
    Friend WithEvents pic_nowaWersja As PictureBox
    Friend WithEvents lk_SQLSrc As LinkLabel
    Friend WithEvents ch_SQLSrc As CheckBox
    Friend WithEvents cmb_Pracownik2 As ComboBox
    Friend WithEvents UstawDomyslneMenuItem As ToolStripMenuItem
    Friend WithEvents bt_FiskUstawDomyslne As Button
    Friend WithEvents LPanelFill_Down2_InfoFiskalna As Panel
    Friend WithEvents tx_infoFisk As TextBox
    Friend WithEvents Timer_InfoFiskalna As Timer
    Friend WithEvents LPanelFill_Down2_NalMag As Panel
    Friend WithEvents tx_infoNalMag As TextBox
    Friend WithEvents ToolStripSeparator4 As ToolStripSeparator
    Friend WithEvents MnuNalRozMagON As ToolStripMenuItem
    Friend WithEvents MnuNalRozMagOFF As ToolStripMenuItem
    Friend WithEvents lb_DefMagazyn As Label
    Friend WithEvents lk_DefMagazyn As LinkLabel
    Friend WithEvents lb_defKasa As Label
    Friend WithEvents lk_DefKasa As LinkLabel
    Friend WithEvents lk_FiltrPrac As LinkLabel
    Friend WithEvents lb_ZmianaKasy As Label
    Friend WithEvents lb_ZmianaMagazynu As Label
    Friend WithEvents lb_GrupaPrac As Label
    Friend WithEvents lk_GrupaPrac As LinkLabel
    Friend WithEvents mnu_sl_Oddzial As ToolStripMenuItem
    Friend WithEvents mnu_sl_GrupaUzytk As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As ToolStripSeparator
    ' dane logowania serwisowego i licencji (lic_login, check_lic_login)
    Public Haslo_Serwis As String = ""
    Public Login_Serwis As String = ""
    Public okNip As String = ""
    Public loginOk As Boolean
    Public reg_proj As String = "Profile GT"
    Public licNazwa As String = ""
    ' pracownicy bazy wzorcowej (kopiowanie ustawień, cmb_Pracownik2)
    Public Shared DtPracownicy2 As DataTable

#Region "Start programu"
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The settings must be read before the connection loop, because PolaczMyconn builds its
        ' connection only from konf.
        konf = New Konfiguracja_RALSAZA
        konf.ReadConfig()
        ' Bez działającego połączenia użytkownik wybiera serwer i bazę, a wybór jest zapisywany.
        Do Until PolaczMyconn()
            ' Each confirmed dialog saves a new choice, and the loop then tries PolaczMyconn
            ' again. A cancelled dialog closes the form, and Return stops the rest of Load from
            ' running with no open connection.
            If Not WybierzBazeGlowna() Then
                Close()
                Return
            End If
        Loop
        LicInfo = New RALSAZALicense
        ' WersjaDoPisania is always the opposite of Demo. The license login check runs only
        ' outside the demo, and the werDem label is shown only in the demo.
        Demo = LicInfo.WersjaDemo
        WersjaDoPisania = Not Demo
        werDem.Visible = Demo
        If Not Demo Then check_lic_login()

        ' Keep these four arrays in the same order as the opcjeEnum array in MN_profilowanie_user.
        ' For example, n=1 gives the profile table sl_MagazynProfil, the button text "magazynów",
        ' the label "Magazyn" and the warehouse query. Index 7 (fiscal devices) is the only kind
        ' whose TblDB entry profile_user_db does not use: it queries uf_KonfiguracjaProfil
        ' directly.
        TblDB = {"zst_EwidProfil", "sl_MagazynProfil", "dks_KasaProfil", "gt_TransformacjaProfil", "sl__SlownikProfil", "sl_MagazynPrzesunieciaProfil", "dks_KasaTransferProfil", "uf_KonfiguracjaProfil"}
        BtCopyStr = {"zestawień", "magazynów", "kas", "podglądów F9", "słowników", "magazynów MM", "kas transferowych", "urządzeń fiskalnych"}
        MgxStr = {"Zestawienie", "Magazyn", "Kasa", "Podgląd F9", "Słownik", "Magazyn MM", "Kasa transferowa", "Urządzenie fiskalne"}
        ' Every query names its id mgx_id and its text mgx_nazwa, so DtMgx has the same columns
        ' whatever the kind. Indexes 1 and 5, and 2 and 6, list the same objects and differ only
        ' in their profile tables. Index 7 keeps only configurations whose driver type is 2 or 32,
        ' the same filter that opcUFrodz uses.
        SQLPoz = {"SELECT zst_Id as mgx_id, zst_Nazwa as mgx_nazwa FROM dbo.zst_Ewid ORDER BY zst_Nazwa",
                  "SELECT mag_Id as mgx_id, mag_Symbol+' - '+mag_Nazwa as mgx_nazwa FROM dbo.sl_Magazyn ORDER BY mag_Symbol",
                  "SELECT ks_Id as mgx_id, ks_Symbol+' - '+ks_Nazwa as mgx_nazwa FROM dbo.dks_Kasa ORDER BY ks_Symbol",
                  "SELECT tr_Id as mgx_id, tr_Nazwa as mgx_nazwa FROM dbo.gt_Transformacja ORDER BY tr_Nazwa",
                  "SELECT sl_Id as mgx_id, sl_Nazwa as mgx_nazwa FROM dbo.sl__Slownik ORDER BY sl_Nazwa",
                  "SELECT mag_Id as mgx_id, mag_Symbol+' - '+mag_Nazwa as mgx_nazwa FROM dbo.sl_Magazyn ORDER BY mag_Symbol",
                  "SELECT ks_Id as mgx_id, ks_Symbol+' - '+ks_Nazwa as mgx_nazwa FROM dbo.dks_Kasa ORDER BY ks_Symbol",
                  "SELECT K.uko_Id as mgx_id, K.uko_Nazwa+' ('+U.uur_Nazwa+')' as mgx_nazwa FROM dbo.uf_Konfiguracja K INNER JOIN dbo.uf_Urzadzenie U ON K.uko_IdUrzadzenie=U.uur_Id INNER JOIN dbo.uf_Sterownik S ON S.ust_Id=U.uur_IdSterownik WHERE S.ust_Typ IN (2,32) ORDER BY K.uko_Nazwa"}
        ' The F8 search texts start empty on both sides.
        left_filtr_f8 = ""
        right_filtr_f8 = ""
        UruchomProgram()
    End Sub

    ''' <summary>
    ''' Reads what every mode needs from the database behind Myconn, builds the link menus and shows
    ''' the Start screen. Runs at the start and after a change of the company database.
    ''' </summary>
    Private Sub UruchomProgram()
        Dim DtKasy As New DataTable
        Dim DtMagazyny As New DataTable
        ' loaded stays False until the Start screen is set at the end. The same method rebuilds
        ' everything when mnu_zmienpdm_Click changes the company database.
        loaded = False
        zapisane = True
        ' Fresh tables replace any left from a previous company database.
        DtLeft = New DataTable
        DtRight = New DataTable
        DtSlowniki = New DataTable
        Me.Text = "Profile GT - " & Myconn.GTNazwaPodmiotu
        ' DemoIdPrac is the lowest id among active users, leaving out id 1. With active ids 1, 4
        ' and 7 it becomes 4.
        sql_Select_Value(Myconn.SqlConn, True, DemoIdPrac, "SELECT MIN(uz_Id) as uz_Id FROM dbo.pd_Uzytkownik WHERE uz_Status=1 AND uz_Id<>1", "uz_Id", "Błąd odczytu danych pracowników.")
        sql_Select(Myconn.SqlConn, True, DtKasy, "SELECT ks_Id, ks_Symbol+' - '+ks_Nazwa as ks_Dane FROM dbo.dks_Kasa", "Błąd odczytu danych kas.")
        sql_Select(Myconn.SqlConn, True, DtMagazyny, "SELECT mag_Id, mag_Symbol+' - '+mag_Nazwa as mag_Dane FROM dbo.sl_Magazyn", "Błąd odczytu danych magazynów.")
        sql_Select(Myconn.SqlConn, True, DtGrupaUzytk, "SELECT ug_Id, ug_Nazwa FROM dbo.sl_GrupaUz ORDER BY ug_Nazwa", "Błąd odczytu danych Grup Użytkowników.")

        ' Menus left from a previous run are finished with Zakoncz before new ones are attached to
        ' the same link labels. On the first run every field is Nothing and is skipped.
        For Each cmbM As ComboMenuBox In {cmbMupraw, cmbMprac, cmbMUFstat, cmbMKasa, cmbMmagazyn, cmbMGrupaUzytk}
            If cmbM IsNot Nothing AndAlso cmbM.Zainicjowany Then cmbM.Zakoncz()
        Next
        cmbMupraw = New ComboMenuBox
        cmbMupraw.Init(lk_cmbMUprawnienia, True, "dowolne", False, "", False)
        ' cmbMprac_Zmiana and cmbMUF_Zmiana test only ids 1 and 2. Any other choice sets no
        ' filter.
        cmbMupraw.Dodaj(1, "zaznaczone")
        cmbMupraw.Dodaj(2, "niezaznaczone")
        ' The starting choice is made before the change handler is attached.
        cmbMupraw.WybierzDowolny()
        cmbMupraw.DodajUruchomienieProceduryPoZmianieWyboru(AddressOf cmbM_uprawnienia_SelectedIndexChanged)
        cmbMprac = New ComboMenuBox
        cmbMprac.Init(lk_FiltrPrac, True, "wszyscy", False, "", False)
        cmbMprac.Dodaj(1, "aktywni")
        cmbMprac.Dodaj(2, "nieaktywni")
        cmbMprac.WybierzDowolny()
        cmbMprac.DodajUruchomienieProceduryPoZmianieWyboru(AddressOf cmbMprac_Zmiana)
        cmbMUFstat = New ComboMenuBox
        cmbMUFstat.Init(lk_UF_Status, True, "dowolny", False, "", False)
        cmbMUFstat.Dodaj(1, "aktywne")
        cmbMUFstat.Dodaj(2, "usunięte")
        cmbMUFstat.WybierzDowolny()
        cmbMUFstat.DodajUruchomienieProceduryPoZmianieWyboru(AddressOf cmbMUF_Zmiana)
        cmbMKasa = New ComboMenuBox
        ' Items are added only when Init succeeds. The cash register, warehouse and user group
        ' menus all call the same handler, ZmianaDefMagKasa.
        If cmbMKasa.Init(lk_DefKasa, False, "", True, "(brak)", False) Then cmbMKasa.Dodaj(DtKasy, "ks_Id", "ks_Dane", 0, "ks_Dane")
        cmbMKasa.DodajUruchomienieProceduryPoZmianieWyboru(AddressOf ZmianaDefMagKasa)
        cmbMmagazyn = New ComboMenuBox
        If cmbMmagazyn.Init(lk_DefMagazyn, True, "dowolny", False, "", False) Then cmbMmagazyn.Dodaj(DtMagazyny, "mag_Id", "mag_Dane", -1, "mag_Dane")
        cmbMmagazyn.DodajUruchomienieProceduryPoZmianieWyboru(AddressOf ZmianaDefMagKasa)
        cmbMGrupaUzytk = New ComboMenuBox
        If cmbMGrupaUzytk.Init(lk_GrupaPrac, False, "", True, "(brak)", False) Then cmbMGrupaUzytk.Dodaj(DtGrupaUzytk, "ug_Id", "ug_Nazwa", 0, "ug_Nazwa")
        cmbMGrupaUzytk.DodajUruchomienieProceduryPoZmianieWyboru(AddressOf ZmianaDefMagKasa)
        opcUFrodz = New Wybor_Opcji
        ' The CASE labels type 2 as a fiscal printer and every other listed type (here only 32) as
        ' a payment terminal. ZaznaczoneID returns these ust_Typ values, and cmbMUF_Zmiana puts
        ' them in its row filter. The click handler is added only when Init succeeds.
        If opcUFrodz.Init(lk_UF_Rodzaj, "Rodzaj urządzenia", Myconn.SqlConn, "SELECT DISTINCT ust_Typ, CASE ust_Typ WHEN 2 THEN 'Drukarka fiskalna' ELSE 'Terminal płatniczy' END as ust_Rodzaj FROM dbo.uf_Sterownik WHERE ust_Typ IN (2,32)",
                          False, False, "dowolny", True, ToolTip1, Nothing, False) Then
            opcUFrodz.DodajUruchomienieProceduryPoKliknieciu(AddressOf cmbMUF_Zmiana)
        End If

        SetButtonPressed(bt_O_Start, 0)
        loaded = True
    End Sub

    ''' <summary>
    ''' Opens Myconn on the company database of the settings. False when the settings hold no working
    ''' connection or the database is not a GT database of that server.
    ''' </summary>
    Private Function PolaczMyconn() As Boolean
        Dim DtPodmioty As New DataTable
        ' The old connection is closed first. The null-conditional operators cover the first call,
        ' when Myconn is still Nothing.
        Myconn?.SqlConn?.Close()
        ' Myconn is rebuilt from the settings before any check. So even after a False result,
        ' WybierzBazeGlowna hands the dialog an object that holds the saved values.
        Myconn = New StructBazaSQL_NonCOM With {.SqlSrv = konf.SqlSrv, .SqlLogin = konf.SqlLogin, .SqlHaslo = konf.SqlHaslo, .WinAuth = konf.WinAuth, .SqlBaza = konf.SqlBaza}
        ' Missing settings, such as on a first start, fail at once without contacting a server.
        If String.IsNullOrEmpty(konf.SqlSrv) OrElse String.IsNullOrEmpty(konf.SqlBaza) Then Return False
        ' GTPodmiotList fills DtPodmioty with the company databases of the server. If it fails,
        ' the result is False.
        If Not fm_WybierzBazeSQL.GTPodmiotList(False, konf.SqlSrv, konf.SqlLogin, konf.SqlHaslo, konf.WinAuth, True, DtPodmioty, pg1, lb_status, ss1, Me, True) Then Return False
        For Each Podmiot As DataRow In DtPodmioty.Rows
            ' The first row whose pd_licEmail matches the saved database name, compared without
            ' regard to case, is used. If no row matches, the result is False.
            If String.Equals(Podmiot("pd_licEmail").ToString, konf.SqlBaza, StringComparison.OrdinalIgnoreCase) Then
                Try
                    ' NameConnStr is applied to each value of the connection string. Windows
                    ' authentication uses SSPI and sends no login or password. The timeout is 60
                    ' seconds.
                    Myconn.SqlConn = New SqlClient.SqlConnection("server=" & NameConnStr(konf.SqlSrv) & ";" & If(konf.WinAuth, "Integrated Security=SSPI", "uid=" & NameConnStr(konf.SqlLogin) & ";pwd=" & NameConnStr(konf.SqlHaslo)) & ";Connection Timeout=60;database=" & NameConnStr(konf.SqlBaza))
                    Myconn.SqlConn.Open()
                Catch ex As Exception
                    ' A failed Open shows the error and returns False, which sends Form1_Load back
                    ' to the dialog.
                    blad("Błąd uzyskania połaczenia z bazą danych.", ex)
                    Return False
                End Try
                Myconn.GTWersja = Podmiot("GTWersja")
                Myconn.GTNazwaPodmiotu = Podmiot("Nazwa_Podmiotu").ToString
                ' InitOK is set only on this successful path.
                Myconn.InitOK = True
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' The connection dialog fills MyConn2; for the main connection MyConn2 is Myconn for the time
    ''' of the dialog. The choice is saved in the settings. False when the user cancels.
    ''' </summary>
    Private Function WybierzBazeGlowna() As Boolean
        ' The template connection is kept here so that choosing the main database does not replace
        ' it.
        Dim BazaWzorcowa As StructBazaSQL_NonCOM = MyConn2
        Dim fm_WybSQL As New fm_WybierzBazeSQL
        fm_WybSQL.tx_info.Text = "Wybierz bazę danych, na której będzie pracował program"
        ' MyConn2 is compared with Nothing, so it is a reference type. After this line MyConn2 and
        ' Myconn are the same object, and whatever the dialog writes to MyConn2 lands in Myconn.
        Myconn = If(Myconn, New StructBazaSQL_NonCOM)
        MyConn2 = Myconn
        fm_WybSQL.ShowDialog(Me)
        MyConn2 = BazaWzorcowa
        WybierzBazeGlowna = fm_WybSQL.bWynik
        fm_WybSQL.Dispose()
        ' Only a confirmed choice copies the five values to konf and writes the settings. A cancel
        ' leaves the saved settings as they were.
        If WybierzBazeGlowna Then
            konf.SqlSrv = Myconn.SqlSrv
            konf.SqlLogin = Myconn.SqlLogin
            konf.SqlHaslo = Myconn.SqlHaslo
            konf.WinAuth = Myconn.WinAuth
            konf.SqlBaza = Myconn.SqlBaza
            konf.WriteConfig(Nothing, Nothing)
        End If
    End Function
#End Region

#Region "Tryby pracy"
    ''' <summary>
    ''' Common layout of the profile modes: two grids with the move buttons between them and no
    ''' program filters. Fiskalne shows the status and kind filters of the fiscal devices.
    ''' </summary>
    Private Sub UstawWygladProfileBezFiltrow(ByVal Fiskalne As Boolean)
        LPanelFill_Top.Visible = True
        LPanelFill_Top_F8.Visible = False
        LPanelFill_Top_Filtr.Visible = False
        LPanelFill_Fill.Visible = True
        LPanelFill_Down2_ZAPISZ.Visible = True
        LPanelFill_Down2_Zaznacz.Visible = False
        RPanelFill_Top.Visible = True
        RPanelFill_Top_F8.Visible = False
        RPanelFill_Top_Filtr.Visible = False
        RPanelFill_Top_Fiskalne.Visible = Fiskalne
        RPanelFill_Left.Visible = True
        RPanelFill_Fill.Visible = True
        RPanelFill_Down.Visible = True
        RPanelFill_Down2_Zaznacz.Visible = False
        ' Both splitters use the same fraction of their width, so the top panels line up with the
        ' grids below them.
        PanelTop.SplitterDistance = Int(PanelTop.Width * 0.45463709677419356)
        PanelFill.SplitterDistance = Int(PanelFill.Width * 0.45463709677419356)
        For Each bt As Button In {bt_DodajProfilowanie, bt_UsunProfilowanie, bt_DodajProfilowanieWszystkie, bt_UsunProfilowanieWszystkie}
            bt.Visible = True
        Next
        ' The copy button is hidden in the fiscal layout. bt_Lok becomes the save button.
        bt_kopiuj.Visible = Not Fiskalne
        bt_Zabierz.Visible = False
        bt_Lok.Text = "&Zapisz ustawienia"
        bt_Lok.Visible = True
        lb_cmb_Pracownik.Visible = True
        cmb_Pracownik.Visible = True
        ' Rows are moved between the grids with the buttons, never edited in place, so the grids
        ' are read-only and several rows can be selected.
        DGVdaneLeft.MultiSelect = True
        DGVdaneRight.MultiSelect = True
        DGVdaneLeft.ReadOnly = True
        DGVdaneRight.ReadOnly = True
    End Sub

    ''' <summary>
    ''' Hides the program and permission filters and shows every program box again.
    ''' </summary>
    Private Sub filtry_vis_off()
        LPanelFill_Top_Filtr.Visible = False
        RPanelFill_Top_Filtr.Visible = False
        lk_cmbMUprawnienia.Visible = False
        lb_uprawnienia.Visible = False
        ' Every program box is made visible again, whichever ones were hidden before.
        For Each ch As CheckBox In {ch_Sub, ch_Rew, ch_Rach, ch_Grat, ch_mGrat, ch_Gest, ch2_Sub, ch2_Rew, ch2_Rach, ch2_Grat, ch2_mGrat, ch2_Gest}
            ch.Visible = True
        Next
    End Sub

    ''' <summary>
    ''' Shows the employee links: the employee status filter, the default cash register and
    ''' warehouse with their change permissions, and the user group.
    ''' </summary>
    Private Sub LinkiPracownik(ByVal Filtr As Boolean, ByVal DomyslneMagKasa As Boolean, ByVal Grupa As Boolean)
        lb_FiltrPrac.Visible = Filtr
        lk_FiltrPrac.Visible = Filtr
        For Each ctl As Control In {lb_defKasa, lk_DefKasa, lb_DefMagazyn, lk_DefMagazyn, lb_ZmianaKasy, lb_ZmianaMagazynu}
            ctl.Visible = DomyslneMagKasa
        Next
        lb_GrupaPrac.Visible = Grupa
        lk_GrupaPrac.Visible = Grupa
        ' The menus are Nothing until UruchomProgram has built them. Clearing their choices means
        ' nothing chosen for an earlier employee or mode carries over.
        If cmbMKasa IsNot Nothing Then cmbMKasa.CzyscWybor()
        If cmbMmagazyn IsNot Nothing Then cmbMmagazyn.CzyscWybor()
        If cmbMGrupaUzytk IsNot Nothing Then cmbMGrupaUzytk.CzyscWybor()
    End Sub

    ''' <summary>
    ''' Fills cmb_Pracownik (DtPracownicy) with the employees of the status chosen in lk_FiltrPrac,
    ''' and cmb_Pracownik2 (DtPracownicy2) with the employees of the template database: MyConn2 when
    ''' ch_SQLSrc is ticked, else Myconn. Wzorcowi True refills only cmb_Pracownik2. IdWybrany is
    ''' selected when listed (-9898: nobody).
    ''' </summary>
    Private Sub load_cmb_mgx_pracownicy(ByVal IdWybrany As Integer, ByVal Wzorcowi As Boolean)
        ' loaded is False while the items are replaced, and afterwards goes back to the caller's
        ' value instead of being forced to True.
        Dim BylLoaded As Boolean = loaded
        ' Inactive employees (status 0) get a "--- " prefix and are sorted first, because the
        ' order is by status.
        Dim sqlPrac As String = "SELECT uz_id, CASE WHEN uz_status=0 THEN '--- '+uz_Nazwisko+' '+uz_Imie ELSE uz_Nazwisko+' '+uz_Imie END as uz_prc FROM dbo.pd_Uzytkownik "
        Dim ZrodloWzorca As SqlClient.SqlConnection = Myconn.SqlConn
        loaded = False
        If Not Wzorcowi Then
            Dim Warunek As String = ""
            ' The WHERE clause is added only for choice 1 or 2. Choice 1 passes status 1 and
            ' choice 2 passes status 0. With no filter, the parameter is passed but the SQL does
            ' not use it.
            If cmbMprac IsNot Nothing AndAlso cmbMprac.WybraneId > 0 Then Warunek = "WHERE uz_Status=@status "
            cmb_Pracownik.Items.Clear()
            If sql_Select(Myconn.SqlConn, True, DtPracownicy, sqlPrac & Warunek & "ORDER BY uz_status,uz_nazwisko+' '+uz_imie", "Błąd odczytu danych pracowników.", Nothing, 1500,
                          {New SqlClient.SqlParameter("@status", If(cmbMprac Is Nothing OrElse cmbMprac.WybraneId = 1, 1, 0))}) Then
                For Each Prac As DataRow In DtPracownicy.Rows
                    cmb_Pracownik.Items.Add(Prac("uz_prc"))
                    ' The combo items are added in DtPracownicy row order. ProfileLoad and
                    ' cmbMprac_Zmiana depend on this, since they read
                    ' DtPracownicy.Rows(SelectedIndex). An IdWybrany of -9898 matches no row, so
                    ' nothing is selected.
                    If Prac("uz_id") = IdWybrany Then cmb_Pracownik.SelectedIndex = cmb_Pracownik.Items.Count - 1
                Next
            End If
            ' pracIdx is -1 when no employee is selected.
            pracIdx = cmb_Pracownik.SelectedIndex
        End If
        If ch_SQLSrc.Checked AndAlso MyConn2 IsNot Nothing AndAlso MyConn2.InitOK Then ZrodloWzorca = MyConn2.SqlConn
        cmb_Pracownik2.Items.Clear()
        ' The template combo lists every employee of the source database, with no status filter.
        If sql_Select(ZrodloWzorca, True, DtPracownicy2, sqlPrac & "ORDER BY uz_status,uz_nazwisko+' '+uz_imie", "Błąd odczytu danych pracowników bazy wzorcowej.", Nothing, 1500) Then
            For Each Prac As DataRow In DtPracownicy2.Rows
                cmb_Pracownik2.Items.Add(Prac("uz_prc"))
            Next
        End If
        loaded = BylLoaded
    End Sub

    ''' <summary>
    ''' A profile mode from the employee's side without the program filters. zaladuj fills the
    ''' grids for the employee chosen in cmb_Pracownik.
    ''' </summary>
    Private Sub MN_Profil_Osoby(ByVal opcja As opcjeEnum, ByVal Opis As String, ByVal zaladuj As Action)
        UstawWygladProfileBezFiltrow(False)
        ' With -9898 no employee is selected, so zaladuj runs ProfileLoad with IdPrac -1.
        load_cmb_mgx_pracownicy(-9898, False)
        opcje = opcja
        filtry_vis_off()
        wylacz_linki(2)
        zapisane = True
        ' opcje is set before the grids load, because cmbMprac_Zmiana checks it.
        zaladuj()
        lb_LOpis.Text = Opis & " do wyboru dla pracownika"
        lb_ROpis.Text = Opis & " dostępne"
        lb_opis.Text = "Profilowanie" & NewLine(1) & Opis
        ' The resize handler is called directly to lay out the save panel after the visibility
        ' changes.
        LPanelFill_Down2_ZAPISZ_Resize(Nothing, Nothing)
        ' This runs last so the default cash register, warehouse and group choices are cleared
        ' after the load.
        LinkiPracownik(True, True, True)
    End Sub

    Private Sub MN_Zestawienia()
        MN_Profil_Osoby(opcjeEnum.ZestawieniaUsr, "Zestawienia", AddressOf zestawienia_db)
        ' Reports are narrowed by the program boxes and the F7 / F8 search on both sides.
        LPanelFill_Top_Filtr.Visible = True
        RPanelFill_Top_Filtr.Visible = True
        ' The context menus are attached only in the report mode.
        DGVdaneLeft.ContextMenuStrip = left_context
        DGVdaneRight.ContextMenuStrip = right_context
        ustaw_filtr()
        ustaw2_filtr()
    End Sub
    Private Sub MN_Magazyny()
        MN_Profil_Osoby(opcjeEnum.MagazynyUsr, "Magazyny", AddressOf magazyny_db)
    End Sub
    Private Sub MN_magazyny_mm()
        MN_Profil_Osoby(opcjeEnum.MagazynyMmUsr, "Magazyny MM", AddressOf magazyny_db_mm)
    End Sub
    Private Sub MN_Kasy()
        MN_Profil_Osoby(opcjeEnum.KasyUsr, "Kasy", AddressOf kasy_db)
    End Sub
    Private Sub MN_Kasy_Transfer()
        MN_Profil_Osoby(opcjeEnum.KasyTransferUsr, "Kasy transferów", AddressOf kasy_trans_db)
    End Sub
    Private Sub MN_TransformatyF9()
        MN_Profil_Osoby(opcjeEnum.TransformatyF9Usr, "Podglądy F9", AddressOf transformacje_db)
    End Sub
    Private Sub MN_Slowniki()
        MN_Profil_Osoby(opcjeEnum.SlownikiUsr, "Słowniki", AddressOf slowniki_db)
    End Sub

    ''' <summary>
    ''' A profile mode from the object's side: cmb_Pracownik lists the objects of kind n, the grids
    ''' the employees who have the chosen one (left) and the others (right).
    ''' </summary>
    Private Sub MN_profilowanie_user(ByVal n As Byte)
        UstawWygladProfileBezFiltrow(False)
        filtry_vis_off()
        wylacz_linki(2)
        ' Kind 7 (fiscal devices) has no copy button.
        bt_kopiuj.Visible = (n <> 7)
        LinkiPracownik(True, False, False)
        loaded = False
        ' n must be in the range 0 to 7. Any other value is outside this array.
        opcje = {opcjeEnum.ZestawieniaObj, opcjeEnum.MagazynyObj, opcjeEnum.KasyObj, opcjeEnum.TransformatyF9Obj, opcjeEnum.SlownikiObj, opcjeEnum.MagazynyMmObj, opcjeEnum.KasyTransferObj, opcjeEnum.UrzFiskObj}(n)
        cmb_Pracownik.Items.Clear()
        ' DtMgx rows follow the same order as the combo items, so profile_user_db can read the id
        ' at SelectedIndex.
        If sql_Select(Myconn.SqlConn, True, DtMgx, SQLPoz(n), "Błąd odczytu danych z bazy SQL.", Nothing, 1500) Then
            For Each Pozycja As DataRow In DtMgx.Rows
                cmb_Pracownik.Items.Add(Pozycja("mgx_nazwa"))
            Next
        End If
        loaded = True
        zapisane = True
        ' The combo has just been cleared and refilled with nothing selected, so the first load
        ' uses IdObj -1.
        profile_user_db(n)
        lb_cmb_Pracownik.Text = MgxStr(n) & ":"
        bt_kopiuj.Text = "&Kopiuj dla innych: " & BtCopyStr(n)
        lb_LOpis.Text = "Pracownicy z dostępem"
        lb_ROpis.Text = "Pozostali pracownicy"
        lb_opis.Text = "Profilowanie od strony obiektu:" & NewLine(1) & BtCopyStr(n)
        LPanelFill_Down2_ZAPISZ_Resize(Nothing, Nothing)
    End Sub
#End Region

#Region "Odczyt profili"
    ''' <summary>
    ''' Fills DtLeft (sqlIn) and DtRight (sqlNotIn) for the employee chosen in cmb_Pracownik (none:
    ''' -1) and binds them to the grids. Both queries end at the employee id's "=", which is given
    ''' here as a parameter together with the closing bracket.
    ''' </summary>
    Private Sub ProfileLoad(ByVal sqlIn As String, ByVal sqlNotIn As String, ByVal KolumnaSortowania As String, ByVal Czego As String)
        Dim IdPrac As Integer = -1
        pracIdx = cmb_Pracownik.SelectedIndex
        ' This depends on DtPracownicy rows matching the combo items one for one.
        If pracIdx >= 0 Then IdPrac = CInt(DtPracownicy.Rows(pracIdx)("uz_id"))
        ' Koniec closes the subquery. For example, "...WHERE pf_idUzytkownika=" becomes "...WHERE
        ' pf_idUzytkownika=@IdPrac) ORDER BY 2".
        Dim Koniec As String = "@IdPrac) ORDER BY " & KolumnaSortowania
        ' Because of AndAlso, the right side is read only if the left one succeeded. The grids are
        ' rebound only when both reads succeed.
        If sql_Select(Myconn.SqlConn, True, DtLeft, sqlIn & Koniec, "Błąd odczytu danych " & Czego, Nothing, 1500, {New SqlClient.SqlParameter("@IdPrac", IdPrac)}) AndAlso
           sql_Select(Myconn.SqlConn, True, DtRight, sqlNotIn & Koniec, "Błąd odczytu danych " & Czego, Nothing, 1500, {New SqlClient.SqlParameter("@IdPrac", IdPrac)}) Then
            For Each dgv As DataGridView In {DGVdaneLeft, DGVdaneRight}
                dgv.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
                dgv.DataSource = If(dgv Is DGVdaneLeft, DtLeft, DtRight)
            Next
        End If
        ' A fresh load counts as saved whether or not the queries succeeded.
        zapisane = True
    End Sub

    ''' <summary>
    ''' The objects of one table (id, name) in the employee's profile and the others.
    ''' </summary>
    Private Sub profil_obiektow_db(ByVal sqlObiekty As String, ByVal KolumnaId As String, ByVal TabelaProfilu As String, ByVal Naglowek As String)
        ' Sorting by the ordinal "2" means sorting by the name. This needs sqlObiekty to select
        ' the id first and the name second, because Columns(0) is hidden and Columns(1) gets the
        ' header. The error text uses the header in lower case, e.g. "magazyn".
        ProfileLoad(sqlObiekty & " WHERE " & KolumnaId & " IN (SELECT pf_idObiektu FROM dbo." & TabelaProfilu & " WHERE pf_idUzytkownika=",
                    sqlObiekty & " WHERE " & KolumnaId & " NOT IN (SELECT pf_idObiektu FROM dbo." & TabelaProfilu & " WHERE pf_idUzytkownika=", "2", Naglowek.ToLower)
        For Each dgv As DataGridView In {DGVdaneLeft, DGVdaneRight}
            dgv.Columns(0).Visible = False
            dgv.Columns(1).HeaderText = Naglowek
        Next
    End Sub

    Private Sub zestawienia_db()
        ' Each flag column holds its short label or an empty string. Sub tests whether the value
        ' ANDed with 257 is above zero, while the others test a single bit. For zst_Program=10,
        ' the result is Rach (10&2=2) and Rew (10&8=8), and Sub stays empty because 10&257=0.
        Dim sqlZestawienia As String = "SELECT zst_Id, zst_Nazwa as Zst_Nazwa, case when (zst_Program & 257) >0 then 'Sub' else '' end as Zst_Sub, case when (zst_Program & 2)=2 then 'Rach' else '' end as Zst_Rach, " &
            "case when (zst_Program & 8)=8 then 'Rew' else '' end as Zst_Rew, case when (zst_Program & 4)=4 then 'mGrat' else '' end as Zst_mGrat, " &
            "case when (zst_Program & 16)=16 then 'Grat' else '' end as Zst_Grat, case when (zst_Program & 32)=32 then 'Gest' else '' end as Zst_Gest FROM dbo.zst_Ewid"
        profil_obiektow_db(sqlZestawienia, "zst_Id", "zst_EwidProfil", "Zestawienie")
        For Each dgv As DataGridView In {DGVdaneLeft, DGVdaneRight}
            ' The loop starts at 2 to skip the id and name. Substring(4) drops the "Zst_" prefix,
            ' so Zst_Rach shows as Rach.
            For i As Integer = 2 To dgv.Columns.Count - 1
                dgv.Columns(i).HeaderText = dgv.Columns(i).Name.Substring(4)
                dgv.Columns(i).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                dgv.Columns(i).Width = 40
            Next
        Next
        ' Both filter routines run again after the new tables are bound.
        ustaw_filtr()
        ustaw2_filtr()
    End Sub
    Private Sub magazyny_db()
        profil_obiektow_db("SELECT mag_Id, mag_Symbol+' - '+mag_Nazwa as mag_Nazwa FROM dbo.sl_Magazyn", "mag_Id", "sl_MagazynProfil", "Magazyn")
    End Sub
    Private Sub magazyny_db_mm()
        ' This is the same warehouse query as magazyny_db, written to a separate profile table.
        profil_obiektow_db("SELECT mag_Id, mag_Symbol+' - '+mag_Nazwa as mag_Nazwa FROM dbo.sl_Magazyn", "mag_Id", "sl_MagazynPrzesunieciaProfil", "Magazyn MM")
    End Sub
    Private Sub kasy_db()
        profil_obiektow_db("SELECT ks_Id, ks_Symbol+' - '+ks_Nazwa as ks_Nazwa FROM dbo.dks_Kasa", "ks_Id", "dks_KasaProfil", "Kasa")
    End Sub
    Private Sub kasy_trans_db()
        profil_obiektow_db("SELECT ks_Id, ks_Symbol+' - '+ks_Nazwa as ks_Nazwa FROM dbo.dks_Kasa", "ks_Id", "dks_KasaTransferProfil", "Kasa transferów")
    End Sub
    Private Sub transformacje_db()
        profil_obiektow_db("SELECT tr_Id, tr_Nazwa FROM dbo.gt_Transformacja", "tr_Id", "gt_TransformacjaProfil", "Podgląd F9")
    End Sub
    Private Sub slowniki_db()
        profil_obiektow_db("SELECT sl_Id, sl_Nazwa FROM dbo.sl__Slownik", "sl_Id", "sl__SlownikProfil", "Słownik")
    End Sub

    ''' <summary>
    ''' Object's side: the employees who have the object chosen in cmb_Pracownik in profile n
    ''' (left) and the others (right). For fiscal devices uko_D carries the default flag.
    ''' </summary>
    Private Sub profile_user_db(ByVal n As Byte)
        Dim IdObj As Integer = -1
        Dim Kolumny As String = "U.uz_Id, CASE WHEN U.uz_Status=0 THEN '--- '+U.uz_Nazwisko+' '+U.uz_Imie ELSE U.uz_Nazwisko+' '+U.uz_Imie END as uz_prc, U.uz_Status"
        Dim sqlIn, sqlNotIn As String
        pracIdx = cmb_Pracownik.SelectedIndex
        ' The object id comes from the DtMgx row at the selected combo index. It is -1 when
        ' nothing is selected.
        If pracIdx >= 0 Then IdObj = CInt(DtMgx.Rows(pracIdx)("mgx_id"))
        If n = 7 Then
            ' Fiscal devices use uf_KonfiguracjaProfil with ukp_ columns in place of pf_. The
            ' right side gets a constant 0 bit as uko_D, so both tables have the same columns.
            sqlIn = "SELECT " & Kolumny & ", P.ukp_Domyslna as uko_D FROM dbo.pd_Uzytkownik U INNER JOIN dbo.uf_KonfiguracjaProfil P ON P.ukp_UzytkId=U.uz_Id AND P.ukp_KonfiguracjaId=@IdObj"
            sqlNotIn = "SELECT " & Kolumny & ", CAST (0 as bit) as uko_D FROM dbo.pd_Uzytkownik U WHERE U.uz_Id NOT IN (SELECT ukp_UzytkId FROM dbo.uf_KonfiguracjaProfil WHERE ukp_KonfiguracjaId=@IdObj)"
        Else
            sqlIn = "SELECT " & Kolumny & " FROM dbo.pd_Uzytkownik U WHERE U.uz_Id IN (SELECT pf_idUzytkownika FROM dbo." & TblDB(n) & " WHERE pf_idObiektu=@IdObj)"
            sqlNotIn = "SELECT " & Kolumny & " FROM dbo.pd_Uzytkownik U WHERE U.uz_Id NOT IN (SELECT pf_idUzytkownika FROM dbo." & TblDB(n) & " WHERE pf_idObiektu=@IdObj)"
        End If
        ' Both lists are sorted by status and then name, so inactive employees (status 0) come
        ' first.
        If sql_Select(Myconn.SqlConn, True, DtLeft, sqlIn & " ORDER BY uz_Status, uz_prc", "Błąd odczytu danych pracowników.", Nothing, 1500, {New SqlClient.SqlParameter("@IdObj", IdObj)}) AndAlso
           sql_Select(Myconn.SqlConn, True, DtRight, sqlNotIn & " ORDER BY uz_Status, uz_prc", "Błąd odczytu danych pracowników.", Nothing, 1500, {New SqlClient.SqlParameter("@IdObj", IdObj)}) Then
            ' The id is column 0 and the name column 1: the move buttons and the save read and sort by them.
            For Each dgv As DataGridView In {DGVdaneLeft, DGVdaneRight}
                dgv.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
                dgv.DataSource = If(dgv Is DGVdaneLeft, DtLeft, DtRight)
                dgv.Columns("uz_Id").Visible = False
                dgv.Columns("uz_Status").Visible = False
                dgv.Columns("uz_prc").HeaderText = "Pracownik"
                If n = 7 Then
                    dgv.Columns("uko_D").HeaderText = "D"
                    dgv.Columns("uko_D").AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                    dgv.Columns("uko_D").Width = 30
                End If
            Next
            ' This applies the lk_FiltrPrac status filter to the newly loaded employee tables.
            cmbMprac_Zmiana()
        End If
        zapisane = True
    End Sub

    ''' <summary>
    ''' Marks deleted fiscal devices in grey.
    ''' </summary>
    Private Sub ustaw_wiersze()
        For Each dgv As DataGridView In {DGVdaneLeft, DGVdaneRight}
            For Each Wiersz As DataGridViewRow In dgv.Rows
                ' This needs a uko_Usunieta column, which cmbMUF_Zmiana checks before calling.
                ' Rows are only turned grey here and never set back.
                If CBool(Wiersz.Cells("uko_Usunieta").Value) Then Wiersz.DefaultCellStyle.ForeColor = Color.Gray
            Next
        Next
    End Sub

    ''' <summary>
    ''' The status (lk_UF_Status) and kind (lk_UF_Rodzaj) filters of the fiscal device lists. No
    ''' kind ticked shows every kind.
    ''' </summary>
    Private Sub cmbMUF_Zmiana()
        ' It does nothing until a table with uko_Usunieta is loaded.
        If DtLeft Is Nothing OrElse Not DtLeft.Columns.Contains("uko_Usunieta") Then Exit Sub
        Dim Filtr As String = ""
        If cmbMUFstat.WybraneId = 1 Then Filtr = "uko_Usunieta=false"
        If cmbMUFstat.WybraneId = 2 Then Filtr = "uko_Usunieta=true"
        ' Status 1 with kinds 2 and 32 ticked gives "uko_Usunieta=false AND ust_Typ IN (2,32)".
        ' Any status with no kind ticked gives "", which removes the filter.
        If opcUFrodz.ZaznaczoneID.Length > 0 Then Filtr &= If(Filtr = "", "", " AND ") & "ust_Typ IN (" & String.Join(",", opcUFrodz.ZaznaczoneID) & ")"
        DtLeft.DefaultView.RowFilter = Filtr
        DtRight.DefaultView.RowFilter = Filtr
        ' The grey marking is applied again to the rows that the new filter shows.
        ustaw_wiersze()
    End Sub

    ''' <summary>
    ''' The employee status filter (lk_FiltrPrac) of the employee lists and of the "Pracownik" combo.
    ''' </summary>
    Private Sub cmbMprac_Zmiana()
        Dim Filtr As String = ""
        ' Choice 1 keeps status 1, choice 2 keeps status 0, and any other choice clears the
        ' filter.
        If cmbMprac.WybraneId = 1 Then Filtr = "uz_Status=1"
        If cmbMprac.WybraneId = 2 Then Filtr = "uz_Status=0"
        For Each dt As DataTable In {DtLeft, DtRight}
            ' Only tables with a uz_Status column, the employee lists of the object side, are
            ' filtered. The employee-side object tables are left as they are.
            If dt IsNot Nothing AndAlso dt.Columns.Contains("uz_Status") Then dt.DefaultView.RowFilter = Filtr
        Next
        ' On the employee's side the "Pracownik" combo lists the employees of that status; the chosen one stays when listed.
        If opcje < 100 AndAlso opcje <> opcjeEnum.KopiowanieUstawien AndAlso opcje <> opcjeEnum.ZbiorczeUprawnienia Then
            ' The id of the currently selected employee is read before the refill so that it can
            ' be selected again. When nothing is selected, -9898 is passed.
            load_cmb_mgx_pracownicy(If(cmb_Pracownik.SelectedIndex < 0, -9898, CInt(DtPracownicy.Rows(cmb_Pracownik.SelectedIndex)("uz_id"))), False)
        End If
    End Sub
#End Region

#Region "Menu"
    Private Sub bt_end_Click(sender As Object, e As EventArgs) Handles bt_Rend.Click, mnu_exit.Click
        Close()
    End Sub

    Private Sub Form1_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' DefaultButton2 makes No the default answer, and No cancels the closing.
        If Not zapisane AndAlso MsgBox("Nie zapisane są aktualne ustawienia. Kontynuować ?", MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.YesNo, "Profile GT") = MsgBoxResult.No Then
            e.Cancel = True
        End If
    End Sub

    Private Sub MenuOsoba_ProfilowanieZestawien_Click(sender As Object, e As EventArgs) Handles MenuOsoba_ProfilowanieZestawien.Click
        ' The menu items call the matching button handlers with the button as sender, so both
        ' paths behave the same.
        bt_O_Zestwienia_Click(bt_O_Zestwienia, Nothing)
    End Sub
    Private Sub MenuOsoba_ProfilowanieMagazynów_Click(sender As Object, e As EventArgs) Handles MenuOsoba_ProfilowanieMagazynów.Click
        bt_O_Magazyny_Click(bt_O_Magazyny, Nothing)
    End Sub
    Private Sub MenuOsoba_ProfilowanieMagazynówMM_Click(sender As Object, e As EventArgs) Handles MenuOsoba_ProfilowanieMagazynówMM.Click
        bt_O_MagazynyMM_Click(bt_O_MagazynyMM, Nothing)
    End Sub
    Private Sub MenuOsoba_ProfilowanieKas_Click(sender As Object, e As EventArgs) Handles MenuOsoba_ProfilowanieKas.Click
        bt_O_Kasy_Click(bt_O_Kasy, Nothing)
    End Sub
    Private Sub MenuOsoba_ProfilowanieKasDlaTransferów_Click(sender As Object, e As EventArgs) Handles MenuOsoba_ProfilowanieKasDlaTransferów.Click
        bt_O_KasyTransfer_Click(bt_O_KasyTransfer, Nothing)
    End Sub
    Private Sub MenuOsoba_TransformatyF9_Click(sender As Object, e As EventArgs) Handles MenuOsoba_TransformatyF9.Click
        bt_O_F9Podgl_Click(bt_O_F9Podgl, Nothing)
    End Sub
    Private Sub MenuOsoba_ProfilowanieSlownikow_Click(sender As Object, e As EventArgs) Handles MenuOsoba_ProfilowanieSlownikow.Click
        bt_O_Slowniki_Click(bt_O_Slowniki, Nothing)
    End Sub
    Private Sub MenuOsoba_KopiowanieUstawienPracowników_Click(sender As Object, e As EventArgs) Handles MenuOsoba_KopiowanieUstawienPracowników.Click
        bt_I_KopiowUstaw_Click(bt_I_KopiowUstaw, Nothing)
    End Sub

    Private Sub mnu_konfiguracja_Click(sender As Object, e As EventArgs) Handles mnu_konfiguracja.Click
        Dim fm_Konf As New fm_konfiguracja
        fm_Konf.ShowDialog(Me)
        fm_Konf.Dispose()
        ' When the settings dialog reports a database change, the same path as the company change
        ' menu runs.
        If fm_Konf.KonfigDB Then mnu_zmienpdm_Click(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Another company database: the program reloads on it and shows the Start screen. A cancelled
    ''' choice reconnects to the saved one.
    ''' </summary>
    Private Sub mnu_zmienpdm_Click(sender As Object, e As EventArgs) Handles mnu_zmienpdm.Click
        If Not zapisane AndAlso MsgBox("Nie zapisane są aktualne ustawienia. Kontynuować ?", MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.YesNo, "Profile GT") = MsgBoxResult.No Then Exit Sub
        ' Once the user has agreed, the unsaved state is dropped.
        zapisane = True
        ' The result is not used. After a cancel the settings are unchanged, so PolaczMyconn
        ' reconnects to the saved database.
        WybierzBazeGlowna()
        ' The program reloads only when the connection opens.
        If PolaczMyconn() Then UruchomProgram()
    End Sub

    Private Sub mnu_oprg_Click(sender As Object, e As EventArgs) Handles mnu_oprg.Click
        ' The About box shows the license name, or the demo notice when Demo is True, together
        ' with the company name from Myconn.
        info(reg_proj & NewLine(1) & "Wersja: " & Application.ProductVersion & NewLine(1) & "Licencja: " & If(Demo, "WERSJA DEMO", licNazwa) & NewLine(1) & "Podmiot: " & Myconn.GTNazwaPodmiotu)
    End Sub
#End Region
End Class
