Partial Class Form1
    Inherits System.Windows.Forms.Form

    'UWAGA: następująca procedura jest wymagana przez Projektanta formularzy systemu Windows
    'Możesz to zmodyfikować za pomocą Projektanta formularzy Windows.  
    'Nie należy modyfikować za pomocą edytora kodu.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.bt_kopiuj = New System.Windows.Forms.Button()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.DaneToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_zmienpdm = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_konfiguracja = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.MnuNalRozMagON = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuNalRozMagOFF = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnu_sl_Oddzial = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_sl_GrupaUzytk = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.NaprawaBazyDanychdaneUprawnieńToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnu_exit = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuOsoba_ProfilowanieZestawien = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuOsoba_ProfilowanieMagazynów = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuOsoba_ProfilowanieMagazynówMM = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuOsoba_ProfilowanieKas = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuOsoba_ProfilowanieKasDlaTransferów = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuOsoba_TransformatyF9 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuOsoba_ProfilowanieSlownikow = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuOsoba_ProfilowanieUrzadzeńfiskalnych = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuOsoba_KopiowanieUstawienPracowników = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuOsoba_ZbiorczeUprawnienia = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuOsoba_UprawnieniaPracownika = New System.Windows.Forms.ToolStripMenuItem()
        Me.ZarządzanieOdStronyObiektuToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProfilowanieZestawienToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProfilowanieMagazynowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProfilowanieMagazynowMMToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProfilowanieKasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProfilowanieKasTransferówToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProfilowanieiPodglądówF9ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProfilowanieSlownikowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProfilowanieUrządzeńfiskalnychToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PomocToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InstrukcjaObsługiToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnu_oprg = New System.Windows.Forms.ToolStripMenuItem()
        Me.lb_cmb_Pracownik = New System.Windows.Forms.Label()
        Me.cmb_Pracownik = New System.Windows.Forms.ComboBox()
        Me.DGVdaneLeft = New System.Windows.Forms.DataGridView()
        Me.left_context_clippboard = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.Left_KopiujDoSchowkaToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.UstawDomyslneMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.left_context = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.SzukajF7ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.FiltrujF8ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.Left_KopiujDoSchowkaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.bt_DodajProfilowanie = New System.Windows.Forms.Button()
        Me.bt_UsunProfilowanie = New System.Windows.Forms.Button()
        Me.bt_DodajProfilowanieWszystkie = New System.Windows.Forms.Button()
        Me.bt_UsunProfilowanieWszystkie = New System.Windows.Forms.Button()
        Me.werDem = New System.Windows.Forms.Label()
        Me.DGVdaneRight = New System.Windows.Forms.DataGridView()
        Me.right_context_clippboard = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.Right_KopiujDoSchowkaToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.right_context = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.SzukajF7ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FiltrujF8ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.Right_KopiujDoSchowkaToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.lb_ROpis = New System.Windows.Forms.Label()
        Me.lb_LOpis = New System.Windows.Forms.Label()
        Me.ch_Sub = New System.Windows.Forms.CheckBox()
        Me.ch_mGrat = New System.Windows.Forms.CheckBox()
        Me.ch_Grat = New System.Windows.Forms.CheckBox()
        Me.ch_Rew = New System.Windows.Forms.CheckBox()
        Me.ch_Rach = New System.Windows.Forms.CheckBox()
        Me.lb_opis = New System.Windows.Forms.Label()
        Me.ch_Gest = New System.Windows.Forms.CheckBox()
        Me.ch2_Gest = New System.Windows.Forms.CheckBox()
        Me.ch2_Rach = New System.Windows.Forms.CheckBox()
        Me.ch2_Rew = New System.Windows.Forms.CheckBox()
        Me.ch2_Grat = New System.Windows.Forms.CheckBox()
        Me.ch2_mGrat = New System.Windows.Forms.CheckBox()
        Me.ch2_Sub = New System.Windows.Forms.CheckBox()
        Me.lk_Lzaznacz = New System.Windows.Forms.LinkLabel()
        Me.lk_Rzaznacz = New System.Windows.Forms.LinkLabel()
        Me.lb_left_filtr = New System.Windows.Forms.Label()
        Me.tx_left_filtr = New System.Windows.Forms.TextBox()
        Me.lb_right_filtr = New System.Windows.Forms.Label()
        Me.tx_right_filtr = New System.Windows.Forms.TextBox()
        Me.lb_uprawnienia = New System.Windows.Forms.Label()
        Me.ss1 = New System.Windows.Forms.StatusStrip()
        Me.lb_status = New System.Windows.Forms.ToolStripStatusLabel()
        Me.pg1 = New System.Windows.Forms.ToolStripProgressBar()
        Me.PanelDwn_Inne = New System.Windows.Forms.FlowLayoutPanel()
        Me.bt_I_Upraw = New System.Windows.Forms.Button()
        Me.bt_I_KopiowUstaw = New System.Windows.Forms.Button()
        Me.bt_I_ZbiorczeUpr = New System.Windows.Forms.Button()
        Me.PanelDwn_Urz = New System.Windows.Forms.FlowLayoutPanel()
        Me.bt_U_Zestaw = New System.Windows.Forms.Button()
        Me.bt_U_Magazyn = New System.Windows.Forms.Button()
        Me.bt_U_MagazynMM = New System.Windows.Forms.Button()
        Me.bt_U_Kasy = New System.Windows.Forms.Button()
        Me.bt_U_KasyTransfer = New System.Windows.Forms.Button()
        Me.bt_U_F9Podgl = New System.Windows.Forms.Button()
        Me.bt_U_Slowniki = New System.Windows.Forms.Button()
        Me.bt_U_Fiskalne = New System.Windows.Forms.Button()
        Me.PanelDwn_Osoba = New System.Windows.Forms.FlowLayoutPanel()
        Me.bt_O_Start = New System.Windows.Forms.Button()
        Me.bt_O_Zestwienia = New System.Windows.Forms.Button()
        Me.bt_O_Magazyny = New System.Windows.Forms.Button()
        Me.bt_O_MagazynyMM = New System.Windows.Forms.Button()
        Me.bt_O_Kasy = New System.Windows.Forms.Button()
        Me.bt_O_KasyTransfer = New System.Windows.Forms.Button()
        Me.bt_O_F9Podgl = New System.Windows.Forms.Button()
        Me.bt_O_Slowniki = New System.Windows.Forms.Button()
        Me.bt_O_Fiskalne = New System.Windows.Forms.Button()
        Me.PanelTop = New System.Windows.Forms.SplitContainer()
        Me.lb_GrupaPrac = New System.Windows.Forms.Label()
        Me.lk_GrupaPrac = New System.Windows.Forms.LinkLabel()
        Me.lb_ZmianaKasy = New System.Windows.Forms.Label()
        Me.lb_ZmianaMagazynu = New System.Windows.Forms.Label()
        Me.lb_DefMagazyn = New System.Windows.Forms.Label()
        Me.lk_DefMagazyn = New System.Windows.Forms.LinkLabel()
        Me.lb_defKasa = New System.Windows.Forms.Label()
        Me.lk_DefKasa = New System.Windows.Forms.LinkLabel()
        Me.lk_SQLSrc = New System.Windows.Forms.LinkLabel()
        Me.ch_SQLSrc = New System.Windows.Forms.CheckBox()
        Me.lb_FiltrPrac = New System.Windows.Forms.Label()
        Me.lk_FiltrPrac = New System.Windows.Forms.LinkLabel()
        Me.cmb_Pracownik2 = New System.Windows.Forms.ComboBox()
        Me.PanelFill = New System.Windows.Forms.SplitContainer()
        Me.LPanelFill_Fill = New System.Windows.Forms.Panel()
        Me.LPanelFill_Top_F8 = New System.Windows.Forms.Panel()
        Me.bt_left_filtr_ok = New System.Windows.Forms.Button()
        Me.bt_left_filtr_cancel = New System.Windows.Forms.Button()
        Me.LPanelFill_Top_Filtr = New System.Windows.Forms.FlowLayoutPanel()
        Me.lk_cmbMUprawnienia = New System.Windows.Forms.LinkLabel()
        Me.LPanelFill_Top = New System.Windows.Forms.Panel()
        Me.LPanelFill_Down2_NalMag = New System.Windows.Forms.Panel()
        Me.tx_infoNalMag = New System.Windows.Forms.TextBox()
        Me.LPanelFill_Down2_InfoFiskalna = New System.Windows.Forms.Panel()
        Me.tx_infoFisk = New System.Windows.Forms.TextBox()
        Me.LPanelFill_Down2_Zaznacz = New System.Windows.Forms.Panel()
        Me.LPanelFill_Down2_ZAPISZ = New System.Windows.Forms.Panel()
        Me.bt_Lok = New System.Windows.Forms.Button()
        Me.bt_Zabierz = New System.Windows.Forms.Button()
        Me.RPanelFill_Fill = New System.Windows.Forms.Panel()
        Me.RPanelFill_Top_F8 = New System.Windows.Forms.Panel()
        Me.bt_right_filtr_cancel = New System.Windows.Forms.Button()
        Me.bt_right_filtr_ok = New System.Windows.Forms.Button()
        Me.RPanelFill_Top_Fiskalne = New System.Windows.Forms.FlowLayoutPanel()
        Me.lb_UF_Status = New System.Windows.Forms.Label()
        Me.lk_UF_Status = New System.Windows.Forms.LinkLabel()
        Me.lb_UF_Rodzaj = New System.Windows.Forms.Label()
        Me.lk_UF_Rodzaj = New System.Windows.Forms.LinkLabel()
        Me.RPanelFill_Top_Filtr = New System.Windows.Forms.FlowLayoutPanel()
        Me.RPanelFill_Top = New System.Windows.Forms.Panel()
        Me.RPanelFill_Down2_Zaznacz = New System.Windows.Forms.Panel()
        Me.RPanelFill_Down = New System.Windows.Forms.Panel()
        Me.bt_Rend = New System.Windows.Forms.Button()
        Me.RPanelFill_Left = New System.Windows.Forms.Panel()
        Me.bt_FiskUstawDomyslne = New System.Windows.Forms.Button()
        Me.RZaznacz = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuRZaznaczWszystko = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuROdzanaczWszystko = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuROdwrocZaznaczenie = New System.Windows.Forms.ToolStripMenuItem()
        Me.LZaznacz = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuLZaznaczWszystko = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLOdznaczWszystko = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuLOdwrocZaznaczenie = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolTip2 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ToolTip3 = New System.Windows.Forms.ToolTip(Me.components)
        Me.pic_nowaWersja = New System.Windows.Forms.PictureBox()
        Me.Timer_InfoFiskalna = New System.Windows.Forms.Timer(Me.components)
        Me.MenuStrip1.SuspendLayout()
        CType(Me.DGVdaneLeft, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.left_context_clippboard.SuspendLayout()
        Me.left_context.SuspendLayout()
        CType(Me.DGVdaneRight, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.right_context_clippboard.SuspendLayout()
        Me.right_context.SuspendLayout()
        Me.ss1.SuspendLayout()
        Me.PanelDwn_Inne.SuspendLayout()
        Me.PanelDwn_Urz.SuspendLayout()
        Me.PanelDwn_Osoba.SuspendLayout()
        CType(Me.PanelTop, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelTop.Panel1.SuspendLayout()
        Me.PanelTop.Panel2.SuspendLayout()
        Me.PanelTop.SuspendLayout()
        CType(Me.PanelFill, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelFill.Panel1.SuspendLayout()
        Me.PanelFill.Panel2.SuspendLayout()
        Me.PanelFill.SuspendLayout()
        Me.LPanelFill_Fill.SuspendLayout()
        Me.LPanelFill_Top_F8.SuspendLayout()
        Me.LPanelFill_Top_Filtr.SuspendLayout()
        Me.LPanelFill_Top.SuspendLayout()
        Me.LPanelFill_Down2_NalMag.SuspendLayout()
        Me.LPanelFill_Down2_InfoFiskalna.SuspendLayout()
        Me.LPanelFill_Down2_Zaznacz.SuspendLayout()
        Me.LPanelFill_Down2_ZAPISZ.SuspendLayout()
        Me.RPanelFill_Fill.SuspendLayout()
        Me.RPanelFill_Top_F8.SuspendLayout()
        Me.RPanelFill_Top_Fiskalne.SuspendLayout()
        Me.RPanelFill_Top_Filtr.SuspendLayout()
        Me.RPanelFill_Top.SuspendLayout()
        Me.RPanelFill_Down2_Zaznacz.SuspendLayout()
        Me.RPanelFill_Down.SuspendLayout()
        Me.RPanelFill_Left.SuspendLayout()
        Me.RZaznacz.SuspendLayout()
        Me.LZaznacz.SuspendLayout()
        CType(Me.pic_nowaWersja, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "User_16x16.png")
        Me.ImageList1.Images.SetKeyName(1, "Column-Chart-icon.png")
        Me.ImageList1.Images.SetKeyName(2, "fork-1-icon.png")
        Me.ImageList1.Images.SetKeyName(3, "icontexto-webdev-home-032x032.png")
        Me.ImageList1.Images.SetKeyName(4, "invoice.png")
        Me.ImageList1.Images.SetKeyName(5, "palet-02-icon.png")
        Me.ImageList1.Images.SetKeyName(6, "Strong box money.png")
        Me.ImageList1.Images.SetKeyName(7, "Strong box robbed.png")
        Me.ImageList1.Images.SetKeyName(8, "cle a molette.png")
        Me.ImageList1.Images.SetKeyName(9, "molecule1.ico")
        Me.ImageList1.Images.SetKeyName(10, "fichier images BMP .png")
        Me.ImageList1.Images.SetKeyName(11, "Add_16x16.png")
        Me.ImageList1.Images.SetKeyName(12, "Delete_16x16.png")
        Me.ImageList1.Images.SetKeyName(13, "Log Out_16x16.png")
        Me.ImageList1.Images.SetKeyName(14, "Save.ico")
        Me.ImageList1.Images.SetKeyName(15, "Check_14x14.png")
        Me.ImageList1.Images.SetKeyName(16, "Find_16x16.png")
        Me.ImageList1.Images.SetKeyName(17, "printer.ico")
        Me.ImageList1.Images.SetKeyName(18, "department_16x16.png")
        '
        'bt_kopiuj
        '
        Me.bt_kopiuj.Location = New System.Drawing.Point(5, 302)
        Me.bt_kopiuj.Name = "bt_kopiuj"
        Me.bt_kopiuj.Size = New System.Drawing.Size(81, 81)
        Me.bt_kopiuj.TabIndex = 5
        Me.bt_kopiuj.Text = "&Kopiuj uprawnienia dla innych pracowników"
        Me.bt_kopiuj.UseVisualStyleBackColor = True
        Me.bt_kopiuj.Visible = False
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DaneToolStripMenuItem, Me.ToolStripMenuItem1, Me.ZarządzanieOdStronyObiektuToolStripMenuItem, Me.PomocToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1088, 24)
        Me.MenuStrip1.TabIndex = 6
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'DaneToolStripMenuItem
        '
        Me.DaneToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_zmienpdm, Me.mnu_konfiguracja, Me.ToolStripSeparator4, Me.MnuNalRozMagON, Me.MnuNalRozMagOFF, Me.mnu_ToolStripSeparator1, Me.mnu_sl_Oddzial, Me.mnu_sl_GrupaUzytk, Me.ToolStripSeparator5, Me.NaprawaBazyDanychdaneUprawnieńToolStripMenuItem, Me.ToolStripSeparator7, Me.mnu_exit})
        Me.DaneToolStripMenuItem.Name = "DaneToolStripMenuItem"
        Me.DaneToolStripMenuItem.Size = New System.Drawing.Size(76, 20)
        Me.DaneToolStripMenuItem.Text = "&Ustawienia"
        '
        'mnu_zmienpdm
        '
        Me.mnu_zmienpdm.Name = "mnu_zmienpdm"
        Me.mnu_zmienpdm.Size = New System.Drawing.Size(397, 22)
        Me.mnu_zmienpdm.Text = "&Zmień podmiot"
        '
        'mnu_konfiguracja
        '
        Me.mnu_konfiguracja.Image = My.Resources.Resources.Settings_16x16
        Me.mnu_konfiguracja.Name = "mnu_konfiguracja"
        Me.mnu_konfiguracja.Size = New System.Drawing.Size(397, 22)
        Me.mnu_konfiguracja.Text = "&Konfiguracja"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(394, 6)
        Me.ToolStripSeparator4.Visible = False
        '
        'MnuNalRozMagON
        '
        Me.MnuNalRozMagON.Name = "MnuNalRozMagON"
        Me.MnuNalRozMagON.Size = New System.Drawing.Size(397, 22)
        Me.MnuNalRozMagON.Text = "Instalacja rozszerzenia filtrowania rozrachunków o magazyn"
        Me.MnuNalRozMagON.Visible = False
        '
        'MnuNalRozMagOFF
        '
        Me.MnuNalRozMagOFF.Name = "MnuNalRozMagOFF"
        Me.MnuNalRozMagOFF.Size = New System.Drawing.Size(397, 22)
        Me.MnuNalRozMagOFF.Text = "Wyłączenie rozszerzenia filtrowania rozrachunków o magazyn"
        Me.MnuNalRozMagOFF.Visible = False
        '
        'mnu_ToolStripSeparator1
        '
        Me.mnu_ToolStripSeparator1.Name = "mnu_ToolStripSeparator1"
        Me.mnu_ToolStripSeparator1.Size = New System.Drawing.Size(394, 6)
        '
        'mnu_sl_Oddzial
        '
        Me.mnu_sl_Oddzial.Name = "mnu_sl_Oddzial"
        Me.mnu_sl_Oddzial.Size = New System.Drawing.Size(397, 22)
        Me.mnu_sl_Oddzial.Text = "Edycja słownika &Oddziałów"
        '
        'mnu_sl_GrupaUzytk
        '
        Me.mnu_sl_GrupaUzytk.Name = "mnu_sl_GrupaUzytk"
        Me.mnu_sl_GrupaUzytk.Size = New System.Drawing.Size(397, 22)
        Me.mnu_sl_GrupaUzytk.Text = "Edycja słownika &Grup Użytkowników"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(394, 6)
        '
        'NaprawaBazyDanychdaneUprawnieńToolStripMenuItem
        '
        Me.NaprawaBazyDanychdaneUprawnieńToolStripMenuItem.Name = "NaprawaBazyDanychdaneUprawnieńToolStripMenuItem"
        Me.NaprawaBazyDanychdaneUprawnieńToolStripMenuItem.Size = New System.Drawing.Size(397, 22)
        Me.NaprawaBazyDanychdaneUprawnieńToolStripMenuItem.Text = "&Naprawa bazy danych (dane uprawnień)"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(394, 6)
        '
        'mnu_exit
        '
        Me.mnu_exit.Image = My.Resources.Resources.Log_Out_16x16
        Me.mnu_exit.Name = "mnu_exit"
        Me.mnu_exit.Size = New System.Drawing.Size(397, 22)
        Me.mnu_exit.Text = "&Wyjście"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuOsoba_ProfilowanieZestawien, Me.MenuOsoba_ProfilowanieMagazynów, Me.MenuOsoba_ProfilowanieMagazynówMM, Me.MenuOsoba_ProfilowanieKas, Me.MenuOsoba_ProfilowanieKasDlaTransferów, Me.MenuOsoba_TransformatyF9, Me.MenuOsoba_ProfilowanieSlownikow, Me.MenuOsoba_ProfilowanieUrzadzeńfiskalnych, Me.MenuOsoba_KopiowanieUstawienPracowników, Me.MenuOsoba_ZbiorczeUprawnienia, Me.MenuOsoba_UprawnieniaPracownika})
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(169, 20)
        Me.ToolStripMenuItem1.Text = "&Zarządzanie od strony osoby"
        '
        'MenuOsoba_ProfilowanieZestawien
        '
        Me.MenuOsoba_ProfilowanieZestawien.Name = "MenuOsoba_ProfilowanieZestawien"
        Me.MenuOsoba_ProfilowanieZestawien.Size = New System.Drawing.Size(341, 22)
        Me.MenuOsoba_ProfilowanieZestawien.Text = "Profilowanie &Zestawień"
        '
        'MenuOsoba_ProfilowanieMagazynów
        '
        Me.MenuOsoba_ProfilowanieMagazynów.Name = "MenuOsoba_ProfilowanieMagazynów"
        Me.MenuOsoba_ProfilowanieMagazynów.Size = New System.Drawing.Size(341, 22)
        Me.MenuOsoba_ProfilowanieMagazynów.Text = "Profilowanie &Magazynów"
        '
        'MenuOsoba_ProfilowanieMagazynówMM
        '
        Me.MenuOsoba_ProfilowanieMagazynówMM.Name = "MenuOsoba_ProfilowanieMagazynówMM"
        Me.MenuOsoba_ProfilowanieMagazynówMM.Size = New System.Drawing.Size(341, 22)
        Me.MenuOsoba_ProfilowanieMagazynówMM.Text = "Profilowanie Magazynów dla do&kumentów MM"
        '
        'MenuOsoba_ProfilowanieKas
        '
        Me.MenuOsoba_ProfilowanieKas.Name = "MenuOsoba_ProfilowanieKas"
        Me.MenuOsoba_ProfilowanieKas.Size = New System.Drawing.Size(341, 22)
        Me.MenuOsoba_ProfilowanieKas.Text = "Profilowanie &Kas"
        '
        'MenuOsoba_ProfilowanieKasDlaTransferów
        '
        Me.MenuOsoba_ProfilowanieKasDlaTransferów.Name = "MenuOsoba_ProfilowanieKasDlaTransferów"
        Me.MenuOsoba_ProfilowanieKasDlaTransferów.Size = New System.Drawing.Size(341, 22)
        Me.MenuOsoba_ProfilowanieKasDlaTransferów.Text = "Profilowanie Kas przy tworzeniu &Transferów"
        '
        'MenuOsoba_TransformatyF9
        '
        Me.MenuOsoba_TransformatyF9.Name = "MenuOsoba_TransformatyF9"
        Me.MenuOsoba_TransformatyF9.Size = New System.Drawing.Size(341, 22)
        Me.MenuOsoba_TransformatyF9.Text = "Profilowanie Transformacji podglądów (Klawisz &F9)"
        '
        'MenuOsoba_ProfilowanieSlownikow
        '
        Me.MenuOsoba_ProfilowanieSlownikow.Name = "MenuOsoba_ProfilowanieSlownikow"
        Me.MenuOsoba_ProfilowanieSlownikow.Size = New System.Drawing.Size(341, 22)
        Me.MenuOsoba_ProfilowanieSlownikow.Text = "Profilowanie &Słownikow"
        '
        'MenuOsoba_ProfilowanieUrzadzeńfiskalnych
        '
        Me.MenuOsoba_ProfilowanieUrzadzeńfiskalnych.Name = "MenuOsoba_ProfilowanieUrzadzeńfiskalnych"
        Me.MenuOsoba_ProfilowanieUrzadzeńfiskalnych.Size = New System.Drawing.Size(341, 22)
        Me.MenuOsoba_ProfilowanieUrzadzeńfiskalnych.Text = "Profilowanie Urządzeń &Fiskalnych"
        '
        'MenuOsoba_KopiowanieUstawienPracowników
        '
        Me.MenuOsoba_KopiowanieUstawienPracowników.Name = "MenuOsoba_KopiowanieUstawienPracowników"
        Me.MenuOsoba_KopiowanieUstawienPracowników.Size = New System.Drawing.Size(341, 22)
        Me.MenuOsoba_KopiowanieUstawienPracowników.Text = "Kopiowanie Us&tawień Pracowników"
        '
        'MenuOsoba_ZbiorczeUprawnienia
        '
        Me.MenuOsoba_ZbiorczeUprawnienia.Name = "MenuOsoba_ZbiorczeUprawnienia"
        Me.MenuOsoba_ZbiorczeUprawnienia.Size = New System.Drawing.Size(341, 22)
        Me.MenuOsoba_ZbiorczeUprawnienia.Text = "Zbiorcze &Uprawnienia"
        '
        'MenuOsoba_UprawnieniaPracownika
        '
        Me.MenuOsoba_UprawnieniaPracownika.Name = "MenuOsoba_UprawnieniaPracownika"
        Me.MenuOsoba_UprawnieniaPracownika.Size = New System.Drawing.Size(341, 22)
        Me.MenuOsoba_UprawnieniaPracownika.Text = "Uprawnienia &pracownika"
        '
        'ZarządzanieOdStronyObiektuToolStripMenuItem
        '
        Me.ZarządzanieOdStronyObiektuToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ProfilowanieZestawienToolStripMenuItem, Me.ProfilowanieMagazynowToolStripMenuItem, Me.ProfilowanieMagazynowMMToolStripMenuItem1, Me.ProfilowanieKasToolStripMenuItem, Me.ProfilowanieKasTransferówToolStripMenuItem, Me.ProfilowanieiPodglądówF9ToolStripMenuItem, Me.ProfilowanieSlownikowToolStripMenuItem, Me.ProfilowanieUrządzeńfiskalnychToolStripMenuItem})
        Me.ZarządzanieOdStronyObiektuToolStripMenuItem.Name = "ZarządzanieOdStronyObiektuToolStripMenuItem"
        Me.ZarządzanieOdStronyObiektuToolStripMenuItem.Size = New System.Drawing.Size(177, 20)
        Me.ZarządzanieOdStronyObiektuToolStripMenuItem.Text = "Zarządzanie od strony &obiektu"
        '
        'ProfilowanieZestawienToolStripMenuItem
        '
        Me.ProfilowanieZestawienToolStripMenuItem.Name = "ProfilowanieZestawienToolStripMenuItem"
        Me.ProfilowanieZestawienToolStripMenuItem.Size = New System.Drawing.Size(341, 22)
        Me.ProfilowanieZestawienToolStripMenuItem.Text = "Profilowanie Zestawień"
        '
        'ProfilowanieMagazynowToolStripMenuItem
        '
        Me.ProfilowanieMagazynowToolStripMenuItem.Name = "ProfilowanieMagazynowToolStripMenuItem"
        Me.ProfilowanieMagazynowToolStripMenuItem.Size = New System.Drawing.Size(341, 22)
        Me.ProfilowanieMagazynowToolStripMenuItem.Text = "Profilowanie &Magazynów"
        '
        'ProfilowanieMagazynowMMToolStripMenuItem1
        '
        Me.ProfilowanieMagazynowMMToolStripMenuItem1.Name = "ProfilowanieMagazynowMMToolStripMenuItem1"
        Me.ProfilowanieMagazynowMMToolStripMenuItem1.Size = New System.Drawing.Size(341, 22)
        Me.ProfilowanieMagazynowMMToolStripMenuItem1.Text = "Profilowanie Magazynów dla do&kumentów MM"
        '
        'ProfilowanieKasToolStripMenuItem
        '
        Me.ProfilowanieKasToolStripMenuItem.Name = "ProfilowanieKasToolStripMenuItem"
        Me.ProfilowanieKasToolStripMenuItem.Size = New System.Drawing.Size(341, 22)
        Me.ProfilowanieKasToolStripMenuItem.Text = "Profilowanie &Kas"
        '
        'ProfilowanieKasTransferówToolStripMenuItem
        '
        Me.ProfilowanieKasTransferówToolStripMenuItem.Name = "ProfilowanieKasTransferówToolStripMenuItem"
        Me.ProfilowanieKasTransferówToolStripMenuItem.Size = New System.Drawing.Size(341, 22)
        Me.ProfilowanieKasTransferówToolStripMenuItem.Text = "Profilowanie Kas przy tworzeniu &Transferów"
        '
        'ProfilowanieiPodglądówF9ToolStripMenuItem
        '
        Me.ProfilowanieiPodglądówF9ToolStripMenuItem.Name = "ProfilowanieiPodglądówF9ToolStripMenuItem"
        Me.ProfilowanieiPodglądówF9ToolStripMenuItem.Size = New System.Drawing.Size(341, 22)
        Me.ProfilowanieiPodglądówF9ToolStripMenuItem.Text = "Profilowanie Transformacji podglądów (Klawisz &F9)"
        '
        'ProfilowanieSlownikowToolStripMenuItem
        '
        Me.ProfilowanieSlownikowToolStripMenuItem.Name = "ProfilowanieSlownikowToolStripMenuItem"
        Me.ProfilowanieSlownikowToolStripMenuItem.Size = New System.Drawing.Size(341, 22)
        Me.ProfilowanieSlownikowToolStripMenuItem.Text = "Profilowanie &Słownikow"
        '
        'ProfilowanieUrządzeńfiskalnychToolStripMenuItem
        '
        Me.ProfilowanieUrządzeńfiskalnychToolStripMenuItem.Name = "ProfilowanieUrządzeńfiskalnychToolStripMenuItem"
        Me.ProfilowanieUrządzeńfiskalnychToolStripMenuItem.Size = New System.Drawing.Size(341, 22)
        Me.ProfilowanieUrządzeńfiskalnychToolStripMenuItem.Text = "Profilowanie Urządzeń &Fiskalnych"
        '
        'PomocToolStripMenuItem
        '
        Me.PomocToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.InstrukcjaObsługiToolStripMenuItem, Me.ToolStripSeparator6, Me.mnu_oprg})
        Me.PomocToolStripMenuItem.Name = "PomocToolStripMenuItem"
        Me.PomocToolStripMenuItem.Size = New System.Drawing.Size(57, 20)
        Me.PomocToolStripMenuItem.Text = "&Pomoc"
        '
        'InstrukcjaObsługiToolStripMenuItem
        '
        Me.InstrukcjaObsługiToolStripMenuItem.Name = "InstrukcjaObsługiToolStripMenuItem"
        Me.InstrukcjaObsługiToolStripMenuItem.Size = New System.Drawing.Size(167, 22)
        Me.InstrukcjaObsługiToolStripMenuItem.Text = "&Instrukcja obsługi"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(164, 6)
        '
        'mnu_oprg
        '
        Me.mnu_oprg.Name = "mnu_oprg"
        Me.mnu_oprg.Size = New System.Drawing.Size(167, 22)
        Me.mnu_oprg.Text = "&O programie"
        '
        'lb_cmb_Pracownik
        '
        Me.lb_cmb_Pracownik.AutoSize = True
        Me.lb_cmb_Pracownik.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lb_cmb_Pracownik.Location = New System.Drawing.Point(12, 33)
        Me.lb_cmb_Pracownik.Name = "lb_cmb_Pracownik"
        Me.lb_cmb_Pracownik.Size = New System.Drawing.Size(81, 15)
        Me.lb_cmb_Pracownik.TabIndex = 0
        Me.lb_cmb_Pracownik.Text = "Pracownik: "
        Me.lb_cmb_Pracownik.Visible = False
        '
        'cmb_Pracownik
        '
        Me.cmb_Pracownik.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmb_Pracownik.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Pracownik.DropDownWidth = 385
        Me.cmb_Pracownik.Location = New System.Drawing.Point(106, 32)
        Me.cmb_Pracownik.Name = "cmb_Pracownik"
        Me.cmb_Pracownik.Size = New System.Drawing.Size(500, 21)
        Me.cmb_Pracownik.TabIndex = 1
        Me.cmb_Pracownik.Visible = False
        '
        'DGVdaneLeft
        '
        Me.DGVdaneLeft.AllowUserToAddRows = False
        Me.DGVdaneLeft.AllowUserToDeleteRows = False
        Me.DGVdaneLeft.AllowUserToResizeColumns = False
        Me.DGVdaneLeft.AllowUserToResizeRows = False
        Me.DGVdaneLeft.BackgroundColor = System.Drawing.SystemColors.Window
        Me.DGVdaneLeft.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DGVdaneLeft.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.DGVdaneLeft.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.DGVdaneLeft.ContextMenuStrip = Me.left_context_clippboard
        Me.DGVdaneLeft.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGVdaneLeft.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DGVdaneLeft.Location = New System.Drawing.Point(10, 5)
        Me.DGVdaneLeft.Name = "DGVdaneLeft"
        Me.DGVdaneLeft.ReadOnly = True
        Me.DGVdaneLeft.RowHeadersVisible = False
        Me.DGVdaneLeft.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.DGVdaneLeft.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.DGVdaneLeft.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGVdaneLeft.ShowCellErrors = False
        Me.DGVdaneLeft.ShowEditingIcon = False
        Me.DGVdaneLeft.ShowRowErrors = False
        Me.DGVdaneLeft.Size = New System.Drawing.Size(475, 249)
        Me.DGVdaneLeft.TabIndex = 0
        '
        'left_context_clippboard
        '
        Me.left_context_clippboard.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Left_KopiujDoSchowkaToolStripMenuItem2, Me.UstawDomyslneMenuItem})
        Me.left_context_clippboard.Name = "left_context_clippboard"
        Me.left_context_clippboard.Size = New System.Drawing.Size(285, 48)
        '
        'Left_KopiujDoSchowkaToolStripMenuItem2
        '
        Me.Left_KopiujDoSchowkaToolStripMenuItem2.Name = "Left_KopiujDoSchowkaToolStripMenuItem2"
        Me.Left_KopiujDoSchowkaToolStripMenuItem2.Size = New System.Drawing.Size(284, 22)
        Me.Left_KopiujDoSchowkaToolStripMenuItem2.Text = "&Kopiuj do schowka"
        '
        'UstawDomyslneMenuItem
        '
        Me.UstawDomyslneMenuItem.Name = "UstawDomyslneMenuItem"
        Me.UstawDomyslneMenuItem.Size = New System.Drawing.Size(284, 22)
        Me.UstawDomyslneMenuItem.Text = "&Zmień ustawienie: domyślne urządzenie"
        '
        'left_context
        '
        Me.left_context.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SzukajF7ToolStripMenuItem1, Me.FiltrujF8ToolStripMenuItem1, Me.ToolStripSeparator2, Me.Left_KopiujDoSchowkaToolStripMenuItem})
        Me.left_context.Name = "left_context"
        Me.left_context.Size = New System.Drawing.Size(175, 76)
        '
        'SzukajF7ToolStripMenuItem1
        '
        Me.SzukajF7ToolStripMenuItem1.Name = "SzukajF7ToolStripMenuItem1"
        Me.SzukajF7ToolStripMenuItem1.Size = New System.Drawing.Size(174, 22)
        Me.SzukajF7ToolStripMenuItem1.Text = "&Szukaj (F7)"
        '
        'FiltrujF8ToolStripMenuItem1
        '
        Me.FiltrujF8ToolStripMenuItem1.Name = "FiltrujF8ToolStripMenuItem1"
        Me.FiltrujF8ToolStripMenuItem1.Size = New System.Drawing.Size(174, 22)
        Me.FiltrujF8ToolStripMenuItem1.Text = "&Filtruj (F8)"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(171, 6)
        '
        'Left_KopiujDoSchowkaToolStripMenuItem
        '
        Me.Left_KopiujDoSchowkaToolStripMenuItem.Name = "Left_KopiujDoSchowkaToolStripMenuItem"
        Me.Left_KopiujDoSchowkaToolStripMenuItem.Size = New System.Drawing.Size(174, 22)
        Me.Left_KopiujDoSchowkaToolStripMenuItem.Text = "&Kopiuj do schowka"
        '
        'ToolTip1
        '
        Me.ToolTip1.IsBalloon = True
        '
        'bt_DodajProfilowanie
        '
        Me.bt_DodajProfilowanie.Location = New System.Drawing.Point(25, 63)
        Me.bt_DodajProfilowanie.Name = "bt_DodajProfilowanie"
        Me.bt_DodajProfilowanie.Size = New System.Drawing.Size(43, 25)
        Me.bt_DodajProfilowanie.TabIndex = 0
        Me.bt_DodajProfilowanie.Text = "<--"
        Me.ToolTip1.SetToolTip(Me.bt_DodajProfilowanie, "Przenieś wybrany")
        Me.bt_DodajProfilowanie.UseVisualStyleBackColor = True
        Me.bt_DodajProfilowanie.Visible = False
        '
        'bt_UsunProfilowanie
        '
        Me.bt_UsunProfilowanie.Location = New System.Drawing.Point(25, 94)
        Me.bt_UsunProfilowanie.Name = "bt_UsunProfilowanie"
        Me.bt_UsunProfilowanie.Size = New System.Drawing.Size(43, 25)
        Me.bt_UsunProfilowanie.TabIndex = 1
        Me.bt_UsunProfilowanie.Text = "-->"
        Me.ToolTip1.SetToolTip(Me.bt_UsunProfilowanie, "Przenieś wybrany")
        Me.bt_UsunProfilowanie.UseVisualStyleBackColor = True
        Me.bt_UsunProfilowanie.Visible = False
        '
        'bt_DodajProfilowanieWszystkie
        '
        Me.bt_DodajProfilowanieWszystkie.Location = New System.Drawing.Point(25, 145)
        Me.bt_DodajProfilowanieWszystkie.Name = "bt_DodajProfilowanieWszystkie"
        Me.bt_DodajProfilowanieWszystkie.Size = New System.Drawing.Size(43, 25)
        Me.bt_DodajProfilowanieWszystkie.TabIndex = 2
        Me.bt_DodajProfilowanieWszystkie.Text = "<<<"
        Me.ToolTip1.SetToolTip(Me.bt_DodajProfilowanieWszystkie, "Przenieś wszystkie wyświetlone")
        Me.bt_DodajProfilowanieWszystkie.UseVisualStyleBackColor = True
        Me.bt_DodajProfilowanieWszystkie.Visible = False
        '
        'bt_UsunProfilowanieWszystkie
        '
        Me.bt_UsunProfilowanieWszystkie.Location = New System.Drawing.Point(25, 176)
        Me.bt_UsunProfilowanieWszystkie.Name = "bt_UsunProfilowanieWszystkie"
        Me.bt_UsunProfilowanieWszystkie.Size = New System.Drawing.Size(43, 25)
        Me.bt_UsunProfilowanieWszystkie.TabIndex = 3
        Me.bt_UsunProfilowanieWszystkie.Text = ">>>"
        Me.ToolTip1.SetToolTip(Me.bt_UsunProfilowanieWszystkie, "Przenieś wszystkie wyświetlone")
        Me.bt_UsunProfilowanieWszystkie.UseVisualStyleBackColor = True
        Me.bt_UsunProfilowanieWszystkie.Visible = False
        '
        'werDem
        '
        Me.werDem.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.werDem.AutoSize = True
        Me.werDem.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.werDem.ForeColor = System.Drawing.Color.Red
        Me.werDem.Location = New System.Drawing.Point(599, 0)
        Me.werDem.Name = "werDem"
        Me.werDem.Size = New System.Drawing.Size(161, 24)
        Me.werDem.TabIndex = 2
        Me.werDem.Text = "WERSJA DEMO"
        '
        'DGVdaneRight
        '
        Me.DGVdaneRight.AllowUserToAddRows = False
        Me.DGVdaneRight.AllowUserToDeleteRows = False
        Me.DGVdaneRight.AllowUserToResizeColumns = False
        Me.DGVdaneRight.AllowUserToResizeRows = False
        Me.DGVdaneRight.BackgroundColor = System.Drawing.SystemColors.Window
        Me.DGVdaneRight.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DGVdaneRight.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.DGVdaneRight.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.DGVdaneRight.ContextMenuStrip = Me.right_context_clippboard
        Me.DGVdaneRight.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGVdaneRight.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DGVdaneRight.Location = New System.Drawing.Point(5, 5)
        Me.DGVdaneRight.Name = "DGVdaneRight"
        Me.DGVdaneRight.ReadOnly = True
        Me.DGVdaneRight.RowHeadersVisible = False
        Me.DGVdaneRight.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.DGVdaneRight.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.DGVdaneRight.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGVdaneRight.ShowCellErrors = False
        Me.DGVdaneRight.ShowEditingIcon = False
        Me.DGVdaneRight.ShowRowErrors = False
        Me.DGVdaneRight.Size = New System.Drawing.Size(495, 294)
        Me.DGVdaneRight.TabIndex = 0
        '
        'right_context_clippboard
        '
        Me.right_context_clippboard.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Right_KopiujDoSchowkaToolStripMenuItem3})
        Me.right_context_clippboard.Name = "right_context_clippboard"
        Me.right_context_clippboard.Size = New System.Drawing.Size(175, 26)
        '
        'Right_KopiujDoSchowkaToolStripMenuItem3
        '
        Me.Right_KopiujDoSchowkaToolStripMenuItem3.Name = "Right_KopiujDoSchowkaToolStripMenuItem3"
        Me.Right_KopiujDoSchowkaToolStripMenuItem3.Size = New System.Drawing.Size(174, 22)
        Me.Right_KopiujDoSchowkaToolStripMenuItem3.Text = "&Kopiuj do schowka"
        '
        'right_context
        '
        Me.right_context.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SzukajF7ToolStripMenuItem, Me.FiltrujF8ToolStripMenuItem, Me.ToolStripSeparator3, Me.Right_KopiujDoSchowkaToolStripMenuItem1})
        Me.right_context.Name = "right_context"
        Me.right_context.Size = New System.Drawing.Size(175, 76)
        '
        'SzukajF7ToolStripMenuItem
        '
        Me.SzukajF7ToolStripMenuItem.Name = "SzukajF7ToolStripMenuItem"
        Me.SzukajF7ToolStripMenuItem.Size = New System.Drawing.Size(174, 22)
        Me.SzukajF7ToolStripMenuItem.Text = "&Szukaj (F7)"
        '
        'FiltrujF8ToolStripMenuItem
        '
        Me.FiltrujF8ToolStripMenuItem.Name = "FiltrujF8ToolStripMenuItem"
        Me.FiltrujF8ToolStripMenuItem.Size = New System.Drawing.Size(174, 22)
        Me.FiltrujF8ToolStripMenuItem.Text = "&Filtruj (F8)"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(171, 6)
        '
        'Right_KopiujDoSchowkaToolStripMenuItem1
        '
        Me.Right_KopiujDoSchowkaToolStripMenuItem1.Name = "Right_KopiujDoSchowkaToolStripMenuItem1"
        Me.Right_KopiujDoSchowkaToolStripMenuItem1.Size = New System.Drawing.Size(174, 22)
        Me.Right_KopiujDoSchowkaToolStripMenuItem1.Text = "&Kopiuj do schowka"
        '
        'lb_ROpis
        '
        Me.lb_ROpis.AutoSize = True
        Me.lb_ROpis.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lb_ROpis.Location = New System.Drawing.Point(5, 8)
        Me.lb_ROpis.Name = "lb_ROpis"
        Me.lb_ROpis.Size = New System.Drawing.Size(253, 15)
        Me.lb_ROpis.TabIndex = 0
        Me.lb_ROpis.Text = "Zestawienia dostępne dla Pracownika:"
        '
        'lb_LOpis
        '
        Me.lb_LOpis.AutoSize = True
        Me.lb_LOpis.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lb_LOpis.Location = New System.Drawing.Point(10, 8)
        Me.lb_LOpis.Name = "lb_LOpis"
        Me.lb_LOpis.Size = New System.Drawing.Size(187, 15)
        Me.lb_LOpis.TabIndex = 0
        Me.lb_LOpis.Text = "Zestawienia dostępne w GT:"
        '
        'ch_Sub
        '
        Me.ch_Sub.AutoSize = True
        Me.ch_Sub.Checked = True
        Me.ch_Sub.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ch_Sub.Location = New System.Drawing.Point(10, 3)
        Me.ch_Sub.Name = "ch_Sub"
        Me.ch_Sub.Size = New System.Drawing.Size(62, 17)
        Me.ch_Sub.TabIndex = 0
        Me.ch_Sub.Text = "&Subiekt"
        Me.ch_Sub.UseVisualStyleBackColor = True
        '
        'ch_mGrat
        '
        Me.ch_mGrat.AutoSize = True
        Me.ch_mGrat.Checked = True
        Me.ch_mGrat.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ch_mGrat.Location = New System.Drawing.Point(211, 3)
        Me.ch_mGrat.Name = "ch_mGrat"
        Me.ch_mGrat.Size = New System.Drawing.Size(75, 17)
        Me.ch_mGrat.TabIndex = 3
        Me.ch_mGrat.Text = "&miniGratyf."
        Me.ch_mGrat.UseVisualStyleBackColor = True
        '
        'ch_Grat
        '
        Me.ch_Grat.AutoSize = True
        Me.ch_Grat.Checked = True
        Me.ch_Grat.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ch_Grat.Location = New System.Drawing.Point(78, 3)
        Me.ch_Grat.Name = "ch_Grat"
        Me.ch_Grat.Size = New System.Drawing.Size(57, 17)
        Me.ch_Grat.TabIndex = 1
        Me.ch_Grat.Text = "&Gartyf."
        Me.ch_Grat.UseVisualStyleBackColor = True
        '
        'ch_Rew
        '
        Me.ch_Rew.AutoSize = True
        Me.ch_Rew.Checked = True
        Me.ch_Rew.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ch_Rew.Location = New System.Drawing.Point(141, 3)
        Me.ch_Rew.Name = "ch_Rew"
        Me.ch_Rew.Size = New System.Drawing.Size(64, 17)
        Me.ch_Rew.TabIndex = 2
        Me.ch_Rew.Text = "&Rewizor"
        Me.ch_Rew.UseVisualStyleBackColor = True
        '
        'ch_Rach
        '
        Me.ch_Rach.AutoSize = True
        Me.ch_Rach.Checked = True
        Me.ch_Rach.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ch_Rach.Location = New System.Drawing.Point(355, 3)
        Me.ch_Rach.Name = "ch_Rach"
        Me.ch_Rach.Size = New System.Drawing.Size(63, 17)
        Me.ch_Rach.TabIndex = 5
        Me.ch_Rach.Text = "R&achm."
        Me.ch_Rach.UseVisualStyleBackColor = True
        '
        'lb_opis
        '
        Me.lb_opis.AutoSize = True
        Me.lb_opis.Font = New System.Drawing.Font("Verdana", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lb_opis.Location = New System.Drawing.Point(10, 15)
        Me.lb_opis.Name = "lb_opis"
        Me.lb_opis.Size = New System.Drawing.Size(144, 29)
        Me.lb_opis.TabIndex = 0
        Me.lb_opis.Text = "Profile GT"
        '
        'ch_Gest
        '
        Me.ch_Gest.AutoSize = True
        Me.ch_Gest.Checked = True
        Me.ch_Gest.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ch_Gest.Location = New System.Drawing.Point(292, 3)
        Me.ch_Gest.Name = "ch_Gest"
        Me.ch_Gest.Size = New System.Drawing.Size(57, 17)
        Me.ch_Gest.TabIndex = 4
        Me.ch_Gest.Text = "Ges&tor"
        Me.ch_Gest.UseVisualStyleBackColor = True
        '
        'ch2_Gest
        '
        Me.ch2_Gest.AutoSize = True
        Me.ch2_Gest.Checked = True
        Me.ch2_Gest.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ch2_Gest.Location = New System.Drawing.Point(8, 3)
        Me.ch2_Gest.Name = "ch2_Gest"
        Me.ch2_Gest.Size = New System.Drawing.Size(57, 17)
        Me.ch2_Gest.TabIndex = 0
        Me.ch2_Gest.Text = "Ges&tor"
        Me.ch2_Gest.UseVisualStyleBackColor = True
        '
        'ch2_Rach
        '
        Me.ch2_Rach.AutoSize = True
        Me.ch2_Rach.Checked = True
        Me.ch2_Rach.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ch2_Rach.Location = New System.Drawing.Point(272, 3)
        Me.ch2_Rach.Name = "ch2_Rach"
        Me.ch2_Rach.Size = New System.Drawing.Size(63, 17)
        Me.ch2_Rach.TabIndex = 4
        Me.ch2_Rach.Text = "R&achm."
        Me.ch2_Rach.UseVisualStyleBackColor = True
        '
        'ch2_Rew
        '
        Me.ch2_Rew.AutoSize = True
        Me.ch2_Rew.Checked = True
        Me.ch2_Rew.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ch2_Rew.Location = New System.Drawing.Point(202, 3)
        Me.ch2_Rew.Name = "ch2_Rew"
        Me.ch2_Rew.Size = New System.Drawing.Size(64, 17)
        Me.ch2_Rew.TabIndex = 3
        Me.ch2_Rew.Text = "&Rewizor"
        Me.ch2_Rew.UseVisualStyleBackColor = True
        '
        'ch2_Grat
        '
        Me.ch2_Grat.AutoSize = True
        Me.ch2_Grat.Checked = True
        Me.ch2_Grat.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ch2_Grat.Location = New System.Drawing.Point(139, 3)
        Me.ch2_Grat.Name = "ch2_Grat"
        Me.ch2_Grat.Size = New System.Drawing.Size(57, 17)
        Me.ch2_Grat.TabIndex = 2
        Me.ch2_Grat.Text = "&Gartyf."
        Me.ch2_Grat.UseVisualStyleBackColor = True
        '
        'ch2_mGrat
        '
        Me.ch2_mGrat.AutoSize = True
        Me.ch2_mGrat.Checked = True
        Me.ch2_mGrat.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ch2_mGrat.Location = New System.Drawing.Point(341, 3)
        Me.ch2_mGrat.Name = "ch2_mGrat"
        Me.ch2_mGrat.Size = New System.Drawing.Size(75, 17)
        Me.ch2_mGrat.TabIndex = 5
        Me.ch2_mGrat.Text = "&miniGratyf."
        Me.ch2_mGrat.UseVisualStyleBackColor = True
        '
        'ch2_Sub
        '
        Me.ch2_Sub.AutoSize = True
        Me.ch2_Sub.Checked = True
        Me.ch2_Sub.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ch2_Sub.Location = New System.Drawing.Point(71, 3)
        Me.ch2_Sub.Name = "ch2_Sub"
        Me.ch2_Sub.Size = New System.Drawing.Size(62, 17)
        Me.ch2_Sub.TabIndex = 1
        Me.ch2_Sub.Text = "&Subiekt"
        Me.ch2_Sub.UseVisualStyleBackColor = True
        '
        'lk_Lzaznacz
        '
        Me.lk_Lzaznacz.AutoSize = True
        Me.lk_Lzaznacz.LinkColor = System.Drawing.Color.Black
        Me.lk_Lzaznacz.Location = New System.Drawing.Point(12, 3)
        Me.lk_Lzaznacz.Name = "lk_Lzaznacz"
        Me.lk_Lzaznacz.Size = New System.Drawing.Size(48, 13)
        Me.lk_Lzaznacz.TabIndex = 0
        Me.lk_Lzaznacz.TabStop = True
        Me.lk_Lzaznacz.Text = "Zaznacz"
        Me.lk_Lzaznacz.VisitedLinkColor = System.Drawing.Color.Black
        '
        'lk_Rzaznacz
        '
        Me.lk_Rzaznacz.AutoSize = True
        Me.lk_Rzaznacz.LinkColor = System.Drawing.Color.Black
        Me.lk_Rzaznacz.Location = New System.Drawing.Point(3, 3)
        Me.lk_Rzaznacz.Name = "lk_Rzaznacz"
        Me.lk_Rzaznacz.Size = New System.Drawing.Size(48, 13)
        Me.lk_Rzaznacz.TabIndex = 0
        Me.lk_Rzaznacz.TabStop = True
        Me.lk_Rzaznacz.Text = "Zaznacz"
        Me.lk_Rzaznacz.VisitedLinkColor = System.Drawing.Color.Black
        '
        'lb_left_filtr
        '
        Me.lb_left_filtr.AutoSize = True
        Me.lb_left_filtr.Location = New System.Drawing.Point(10, 7)
        Me.lb_left_filtr.Name = "lb_left_filtr"
        Me.lb_left_filtr.Size = New System.Drawing.Size(26, 13)
        Me.lb_left_filtr.TabIndex = 0
        Me.lb_left_filtr.Text = "Filtr:"
        '
        'tx_left_filtr
        '
        Me.tx_left_filtr.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tx_left_filtr.Location = New System.Drawing.Point(55, 4)
        Me.tx_left_filtr.MaxLength = 80
        Me.tx_left_filtr.Name = "tx_left_filtr"
        Me.tx_left_filtr.Size = New System.Drawing.Size(430, 20)
        Me.tx_left_filtr.TabIndex = 1
        '
        'lb_right_filtr
        '
        Me.lb_right_filtr.AutoSize = True
        Me.lb_right_filtr.Location = New System.Drawing.Point(5, 7)
        Me.lb_right_filtr.Name = "lb_right_filtr"
        Me.lb_right_filtr.Size = New System.Drawing.Size(26, 13)
        Me.lb_right_filtr.TabIndex = 0
        Me.lb_right_filtr.Text = "Filtr:"
        '
        'tx_right_filtr
        '
        Me.tx_right_filtr.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tx_right_filtr.Location = New System.Drawing.Point(52, 4)
        Me.tx_right_filtr.MaxLength = 80
        Me.tx_right_filtr.Name = "tx_right_filtr"
        Me.tx_right_filtr.Size = New System.Drawing.Size(324, 20)
        Me.tx_right_filtr.TabIndex = 1
        '
        'lb_uprawnienia
        '
        Me.lb_uprawnienia.AutoSize = True
        Me.lb_uprawnienia.Location = New System.Drawing.Point(10, 23)
        Me.lb_uprawnienia.Name = "lb_uprawnienia"
        Me.lb_uprawnienia.Padding = New System.Windows.Forms.Padding(0, 5, 0, 0)
        Me.lb_uprawnienia.Size = New System.Drawing.Size(109, 18)
        Me.lb_uprawnienia.TabIndex = 6
        Me.lb_uprawnienia.Text = "Uprawnienia o stanie:"
        Me.lb_uprawnienia.Visible = False
        '
        'ss1
        '
        Me.ss1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lb_status, Me.pg1})
        Me.ss1.Location = New System.Drawing.Point(0, 689)
        Me.ss1.Name = "ss1"
        Me.ss1.Size = New System.Drawing.Size(1088, 22)
        Me.ss1.TabIndex = 3
        Me.ss1.Text = "StatusStrip1"
        '
        'lb_status
        '
        Me.lb_status.Name = "lb_status"
        Me.lb_status.Size = New System.Drawing.Size(64, 17)
        Me.lb_status.Text = "Zaloguj się"
        '
        'pg1
        '
        Me.pg1.Name = "pg1"
        Me.pg1.Size = New System.Drawing.Size(200, 16)
        Me.pg1.Visible = False
        '
        'PanelDwn_Inne
        '
        Me.PanelDwn_Inne.BackColor = System.Drawing.SystemColors.Control
        Me.PanelDwn_Inne.Controls.Add(Me.bt_I_Upraw)
        Me.PanelDwn_Inne.Controls.Add(Me.bt_I_KopiowUstaw)
        Me.PanelDwn_Inne.Controls.Add(Me.bt_I_ZbiorczeUpr)
        Me.PanelDwn_Inne.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelDwn_Inne.Location = New System.Drawing.Point(0, 665)
        Me.PanelDwn_Inne.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelDwn_Inne.Name = "PanelDwn_Inne"
        Me.PanelDwn_Inne.Size = New System.Drawing.Size(1088, 24)
        Me.PanelDwn_Inne.TabIndex = 2
        '
        'bt_I_Upraw
        '
        Me.bt_I_Upraw.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bt_I_Upraw.ImageIndex = 0
        Me.bt_I_Upraw.ImageList = Me.ImageList1
        Me.bt_I_Upraw.Location = New System.Drawing.Point(3, 1)
        Me.bt_I_Upraw.Margin = New System.Windows.Forms.Padding(3, 1, 3, 0)
        Me.bt_I_Upraw.Name = "bt_I_Upraw"
        Me.bt_I_Upraw.Size = New System.Drawing.Size(95, 23)
        Me.bt_I_Upraw.TabIndex = 0
        Me.bt_I_Upraw.Text = "Uprawnienia"
        Me.bt_I_Upraw.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.bt_I_Upraw.UseVisualStyleBackColor = True
        '
        'bt_I_KopiowUstaw
        '
        Me.bt_I_KopiowUstaw.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bt_I_KopiowUstaw.ImageIndex = 8
        Me.bt_I_KopiowUstaw.ImageList = Me.ImageList1
        Me.bt_I_KopiowUstaw.Location = New System.Drawing.Point(104, 1)
        Me.bt_I_KopiowUstaw.Margin = New System.Windows.Forms.Padding(3, 1, 3, 0)
        Me.bt_I_KopiowUstaw.Name = "bt_I_KopiowUstaw"
        Me.bt_I_KopiowUstaw.Size = New System.Drawing.Size(140, 23)
        Me.bt_I_KopiowUstaw.TabIndex = 1
        Me.bt_I_KopiowUstaw.Text = "Kopiowanie Ustawień"
        Me.bt_I_KopiowUstaw.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.bt_I_KopiowUstaw.UseVisualStyleBackColor = True
        '
        'bt_I_ZbiorczeUpr
        '
        Me.bt_I_ZbiorczeUpr.BackColor = System.Drawing.SystemColors.Control
        Me.bt_I_ZbiorczeUpr.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bt_I_ZbiorczeUpr.ImageIndex = 9
        Me.bt_I_ZbiorczeUpr.ImageList = Me.ImageList1
        Me.bt_I_ZbiorczeUpr.Location = New System.Drawing.Point(250, 1)
        Me.bt_I_ZbiorczeUpr.Margin = New System.Windows.Forms.Padding(3, 1, 3, 0)
        Me.bt_I_ZbiorczeUpr.Name = "bt_I_ZbiorczeUpr"
        Me.bt_I_ZbiorczeUpr.Size = New System.Drawing.Size(135, 23)
        Me.bt_I_ZbiorczeUpr.TabIndex = 2
        Me.bt_I_ZbiorczeUpr.Text = "Zbiorcze uprawnienia"
        Me.bt_I_ZbiorczeUpr.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.bt_I_ZbiorczeUpr.UseVisualStyleBackColor = False
        '
        'PanelDwn_Urz
        '
        Me.PanelDwn_Urz.BackColor = System.Drawing.SystemColors.Control
        Me.PanelDwn_Urz.Controls.Add(Me.bt_U_Zestaw)
        Me.PanelDwn_Urz.Controls.Add(Me.bt_U_Magazyn)
        Me.PanelDwn_Urz.Controls.Add(Me.bt_U_MagazynMM)
        Me.PanelDwn_Urz.Controls.Add(Me.bt_U_Kasy)
        Me.PanelDwn_Urz.Controls.Add(Me.bt_U_KasyTransfer)
        Me.PanelDwn_Urz.Controls.Add(Me.bt_U_F9Podgl)
        Me.PanelDwn_Urz.Controls.Add(Me.bt_U_Slowniki)
        Me.PanelDwn_Urz.Controls.Add(Me.bt_U_Fiskalne)
        Me.PanelDwn_Urz.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelDwn_Urz.Location = New System.Drawing.Point(0, 641)
        Me.PanelDwn_Urz.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelDwn_Urz.Name = "PanelDwn_Urz"
        Me.PanelDwn_Urz.Size = New System.Drawing.Size(1088, 24)
        Me.PanelDwn_Urz.TabIndex = 1
        '
        'bt_U_Zestaw
        '
        Me.bt_U_Zestaw.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bt_U_Zestaw.ImageIndex = 1
        Me.bt_U_Zestaw.ImageList = Me.ImageList1
        Me.bt_U_Zestaw.Location = New System.Drawing.Point(3, 1)
        Me.bt_U_Zestaw.Margin = New System.Windows.Forms.Padding(3, 1, 3, 0)
        Me.bt_U_Zestaw.Name = "bt_U_Zestaw"
        Me.bt_U_Zestaw.Size = New System.Drawing.Size(95, 23)
        Me.bt_U_Zestaw.TabIndex = 0
        Me.bt_U_Zestaw.Text = "Zestawienia"
        Me.bt_U_Zestaw.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.bt_U_Zestaw.UseVisualStyleBackColor = True
        '
        'bt_U_Magazyn
        '
        Me.bt_U_Magazyn.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bt_U_Magazyn.ImageIndex = 5
        Me.bt_U_Magazyn.ImageList = Me.ImageList1
        Me.bt_U_Magazyn.Location = New System.Drawing.Point(104, 1)
        Me.bt_U_Magazyn.Margin = New System.Windows.Forms.Padding(3, 1, 3, 0)
        Me.bt_U_Magazyn.Name = "bt_U_Magazyn"
        Me.bt_U_Magazyn.Size = New System.Drawing.Size(90, 23)
        Me.bt_U_Magazyn.TabIndex = 1
        Me.bt_U_Magazyn.Text = "Magazyny"
        Me.bt_U_Magazyn.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.bt_U_Magazyn.UseVisualStyleBackColor = True
        '
        'bt_U_MagazynMM
        '
        Me.bt_U_MagazynMM.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bt_U_MagazynMM.ImageIndex = 2
        Me.bt_U_MagazynMM.ImageList = Me.ImageList1
        Me.bt_U_MagazynMM.Location = New System.Drawing.Point(200, 1)
        Me.bt_U_MagazynMM.Margin = New System.Windows.Forms.Padding(3, 1, 3, 0)
        Me.bt_U_MagazynMM.Name = "bt_U_MagazynMM"
        Me.bt_U_MagazynMM.Size = New System.Drawing.Size(105, 23)
        Me.bt_U_MagazynMM.TabIndex = 2
        Me.bt_U_MagazynMM.Text = "Magazyny MM"
        Me.bt_U_MagazynMM.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.bt_U_MagazynMM.UseVisualStyleBackColor = True
        '
        'bt_U_Kasy
        '
        Me.bt_U_Kasy.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bt_U_Kasy.ImageIndex = 6
        Me.bt_U_Kasy.ImageList = Me.ImageList1
        Me.bt_U_Kasy.Location = New System.Drawing.Point(311, 1)
        Me.bt_U_Kasy.Margin = New System.Windows.Forms.Padding(3, 1, 3, 0)
        Me.bt_U_Kasy.Name = "bt_U_Kasy"
        Me.bt_U_Kasy.Size = New System.Drawing.Size(65, 23)
        Me.bt_U_Kasy.TabIndex = 3
        Me.bt_U_Kasy.Text = "Kasy"
        Me.bt_U_Kasy.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.bt_U_Kasy.UseVisualStyleBackColor = True
        '
        'bt_U_KasyTransfer
        '
        Me.bt_U_KasyTransfer.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bt_U_KasyTransfer.ImageIndex = 7
        Me.bt_U_KasyTransfer.ImageList = Me.ImageList1
        Me.bt_U_KasyTransfer.Location = New System.Drawing.Point(382, 1)
        Me.bt_U_KasyTransfer.Margin = New System.Windows.Forms.Padding(3, 1, 3, 0)
        Me.bt_U_KasyTransfer.Name = "bt_U_KasyTransfer"
        Me.bt_U_KasyTransfer.Size = New System.Drawing.Size(105, 23)
        Me.bt_U_KasyTransfer.TabIndex = 4
        Me.bt_U_KasyTransfer.Text = "Kasy Transfer"
        Me.bt_U_KasyTransfer.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.bt_U_KasyTransfer.UseVisualStyleBackColor = True
        '
        'bt_U_F9Podgl
        '
        Me.bt_U_F9Podgl.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bt_U_F9Podgl.ImageIndex = 4
        Me.bt_U_F9Podgl.ImageList = Me.ImageList1
        Me.bt_U_F9Podgl.Location = New System.Drawing.Point(493, 1)
        Me.bt_U_F9Podgl.Margin = New System.Windows.Forms.Padding(3, 1, 3, 0)
        Me.bt_U_F9Podgl.Name = "bt_U_F9Podgl"
        Me.bt_U_F9Podgl.Size = New System.Drawing.Size(95, 23)
        Me.bt_U_F9Podgl.TabIndex = 5
        Me.bt_U_F9Podgl.Text = "Podgląd F9"
        Me.bt_U_F9Podgl.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.bt_U_F9Podgl.UseVisualStyleBackColor = True
        '
        'bt_U_Slowniki
        '
        Me.bt_U_Slowniki.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bt_U_Slowniki.ImageIndex = 10
        Me.bt_U_Slowniki.ImageList = Me.ImageList1
        Me.bt_U_Slowniki.Location = New System.Drawing.Point(594, 1)
        Me.bt_U_Slowniki.Margin = New System.Windows.Forms.Padding(3, 1, 3, 0)
        Me.bt_U_Slowniki.Name = "bt_U_Slowniki"
        Me.bt_U_Slowniki.Size = New System.Drawing.Size(80, 23)
        Me.bt_U_Slowniki.TabIndex = 6
        Me.bt_U_Slowniki.Text = "Słowniki"
        Me.bt_U_Slowniki.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.bt_U_Slowniki.UseVisualStyleBackColor = True
        '
        'bt_U_Fiskalne
        '
        Me.bt_U_Fiskalne.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bt_U_Fiskalne.ImageIndex = 17
        Me.bt_U_Fiskalne.ImageList = Me.ImageList1
        Me.bt_U_Fiskalne.Location = New System.Drawing.Point(680, 1)
        Me.bt_U_Fiskalne.Margin = New System.Windows.Forms.Padding(3, 1, 3, 0)
        Me.bt_U_Fiskalne.Name = "bt_U_Fiskalne"
        Me.bt_U_Fiskalne.Size = New System.Drawing.Size(130, 23)
        Me.bt_U_Fiskalne.TabIndex = 7
        Me.bt_U_Fiskalne.Text = "Urządzenia Fiskalne"
        Me.bt_U_Fiskalne.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.bt_U_Fiskalne.UseVisualStyleBackColor = True
        '
        'PanelDwn_Osoba
        '
        Me.PanelDwn_Osoba.BackColor = System.Drawing.SystemColors.Control
        Me.PanelDwn_Osoba.Controls.Add(Me.bt_O_Start)
        Me.PanelDwn_Osoba.Controls.Add(Me.bt_O_Zestwienia)
        Me.PanelDwn_Osoba.Controls.Add(Me.bt_O_Magazyny)
        Me.PanelDwn_Osoba.Controls.Add(Me.bt_O_MagazynyMM)
        Me.PanelDwn_Osoba.Controls.Add(Me.bt_O_Kasy)
        Me.PanelDwn_Osoba.Controls.Add(Me.bt_O_KasyTransfer)
        Me.PanelDwn_Osoba.Controls.Add(Me.bt_O_F9Podgl)
        Me.PanelDwn_Osoba.Controls.Add(Me.bt_O_Slowniki)
        Me.PanelDwn_Osoba.Controls.Add(Me.bt_O_Fiskalne)
        Me.PanelDwn_Osoba.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelDwn_Osoba.Location = New System.Drawing.Point(0, 617)
        Me.PanelDwn_Osoba.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelDwn_Osoba.Name = "PanelDwn_Osoba"
        Me.PanelDwn_Osoba.Size = New System.Drawing.Size(1088, 24)
        Me.PanelDwn_Osoba.TabIndex = 0
        '
        'bt_O_Start
        '
        Me.bt_O_Start.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bt_O_Start.ImageIndex = 3
        Me.bt_O_Start.ImageList = Me.ImageList1
        Me.bt_O_Start.Location = New System.Drawing.Point(3, 1)
        Me.bt_O_Start.Margin = New System.Windows.Forms.Padding(3, 1, 3, 0)
        Me.bt_O_Start.Name = "bt_O_Start"
        Me.bt_O_Start.Size = New System.Drawing.Size(60, 23)
        Me.bt_O_Start.TabIndex = 0
        Me.bt_O_Start.Text = "Start"
        Me.bt_O_Start.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.bt_O_Start.UseVisualStyleBackColor = True
        '
        'bt_O_Zestwienia
        '
        Me.bt_O_Zestwienia.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bt_O_Zestwienia.ImageIndex = 0
        Me.bt_O_Zestwienia.ImageList = Me.ImageList1
        Me.bt_O_Zestwienia.Location = New System.Drawing.Point(69, 1)
        Me.bt_O_Zestwienia.Margin = New System.Windows.Forms.Padding(3, 1, 3, 0)
        Me.bt_O_Zestwienia.Name = "bt_O_Zestwienia"
        Me.bt_O_Zestwienia.Size = New System.Drawing.Size(95, 23)
        Me.bt_O_Zestwienia.TabIndex = 1
        Me.bt_O_Zestwienia.Text = "Zestawienia"
        Me.bt_O_Zestwienia.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.bt_O_Zestwienia.UseVisualStyleBackColor = True
        '
        'bt_O_Magazyny
        '
        Me.bt_O_Magazyny.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bt_O_Magazyny.ImageIndex = 0
        Me.bt_O_Magazyny.ImageList = Me.ImageList1
        Me.bt_O_Magazyny.Location = New System.Drawing.Point(170, 1)
        Me.bt_O_Magazyny.Margin = New System.Windows.Forms.Padding(3, 1, 3, 0)
        Me.bt_O_Magazyny.Name = "bt_O_Magazyny"
        Me.bt_O_Magazyny.Size = New System.Drawing.Size(85, 23)
        Me.bt_O_Magazyny.TabIndex = 2
        Me.bt_O_Magazyny.Text = "Magazyny"
        Me.bt_O_Magazyny.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.bt_O_Magazyny.UseVisualStyleBackColor = True
        '
        'bt_O_MagazynyMM
        '
        Me.bt_O_MagazynyMM.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bt_O_MagazynyMM.ImageIndex = 0
        Me.bt_O_MagazynyMM.ImageList = Me.ImageList1
        Me.bt_O_MagazynyMM.Location = New System.Drawing.Point(261, 1)
        Me.bt_O_MagazynyMM.Margin = New System.Windows.Forms.Padding(3, 1, 3, 0)
        Me.bt_O_MagazynyMM.Name = "bt_O_MagazynyMM"
        Me.bt_O_MagazynyMM.Size = New System.Drawing.Size(100, 23)
        Me.bt_O_MagazynyMM.TabIndex = 3
        Me.bt_O_MagazynyMM.Text = "Magazyny MM"
        Me.bt_O_MagazynyMM.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.bt_O_MagazynyMM.UseVisualStyleBackColor = True
        '
        'bt_O_Kasy
        '
        Me.bt_O_Kasy.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bt_O_Kasy.ImageIndex = 0
        Me.bt_O_Kasy.ImageList = Me.ImageList1
        Me.bt_O_Kasy.Location = New System.Drawing.Point(367, 1)
        Me.bt_O_Kasy.Margin = New System.Windows.Forms.Padding(3, 1, 3, 0)
        Me.bt_O_Kasy.Name = "bt_O_Kasy"
        Me.bt_O_Kasy.Size = New System.Drawing.Size(60, 23)
        Me.bt_O_Kasy.TabIndex = 4
        Me.bt_O_Kasy.Text = "Kasy"
        Me.bt_O_Kasy.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.bt_O_Kasy.UseVisualStyleBackColor = True
        '
        'bt_O_KasyTransfer
        '
        Me.bt_O_KasyTransfer.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bt_O_KasyTransfer.ImageIndex = 0
        Me.bt_O_KasyTransfer.ImageList = Me.ImageList1
        Me.bt_O_KasyTransfer.Location = New System.Drawing.Point(433, 1)
        Me.bt_O_KasyTransfer.Margin = New System.Windows.Forms.Padding(3, 1, 3, 0)
        Me.bt_O_KasyTransfer.Name = "bt_O_KasyTransfer"
        Me.bt_O_KasyTransfer.Size = New System.Drawing.Size(100, 23)
        Me.bt_O_KasyTransfer.TabIndex = 5
        Me.bt_O_KasyTransfer.Text = "Kasy Transfer"
        Me.bt_O_KasyTransfer.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.bt_O_KasyTransfer.UseVisualStyleBackColor = True
        '
        'bt_O_F9Podgl
        '
        Me.bt_O_F9Podgl.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bt_O_F9Podgl.ImageIndex = 0
        Me.bt_O_F9Podgl.ImageList = Me.ImageList1
        Me.bt_O_F9Podgl.Location = New System.Drawing.Point(539, 1)
        Me.bt_O_F9Podgl.Margin = New System.Windows.Forms.Padding(3, 1, 3, 0)
        Me.bt_O_F9Podgl.Name = "bt_O_F9Podgl"
        Me.bt_O_F9Podgl.Size = New System.Drawing.Size(90, 23)
        Me.bt_O_F9Podgl.TabIndex = 6
        Me.bt_O_F9Podgl.Text = "Podgląd F9"
        Me.bt_O_F9Podgl.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.bt_O_F9Podgl.UseVisualStyleBackColor = True
        '
        'bt_O_Slowniki
        '
        Me.bt_O_Slowniki.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bt_O_Slowniki.ImageIndex = 0
        Me.bt_O_Slowniki.ImageList = Me.ImageList1
        Me.bt_O_Slowniki.Location = New System.Drawing.Point(635, 1)
        Me.bt_O_Slowniki.Margin = New System.Windows.Forms.Padding(3, 1, 3, 0)
        Me.bt_O_Slowniki.Name = "bt_O_Slowniki"
        Me.bt_O_Slowniki.Size = New System.Drawing.Size(80, 23)
        Me.bt_O_Slowniki.TabIndex = 7
        Me.bt_O_Slowniki.Text = "Słowniki"
        Me.bt_O_Slowniki.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.bt_O_Slowniki.UseVisualStyleBackColor = True
        '
        'bt_O_Fiskalne
        '
        Me.bt_O_Fiskalne.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bt_O_Fiskalne.ImageIndex = 0
        Me.bt_O_Fiskalne.ImageList = Me.ImageList1
        Me.bt_O_Fiskalne.Location = New System.Drawing.Point(721, 1)
        Me.bt_O_Fiskalne.Margin = New System.Windows.Forms.Padding(3, 1, 3, 0)
        Me.bt_O_Fiskalne.Name = "bt_O_Fiskalne"
        Me.bt_O_Fiskalne.Size = New System.Drawing.Size(130, 23)
        Me.bt_O_Fiskalne.TabIndex = 8
        Me.bt_O_Fiskalne.Text = "Urządzenia Fiskalne"
        Me.bt_O_Fiskalne.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.bt_O_Fiskalne.UseVisualStyleBackColor = True
        '
        'PanelTop
        '
        Me.PanelTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelTop.Location = New System.Drawing.Point(0, 24)
        Me.PanelTop.Name = "PanelTop"
        '
        'PanelTop.Panel1
        '
        Me.PanelTop.Panel1.Controls.Add(Me.lb_GrupaPrac)
        Me.PanelTop.Panel1.Controls.Add(Me.lk_GrupaPrac)
        Me.PanelTop.Panel1.Controls.Add(Me.lb_opis)
        '
        'PanelTop.Panel2
        '
        Me.PanelTop.Panel2.Controls.Add(Me.lb_ZmianaKasy)
        Me.PanelTop.Panel2.Controls.Add(Me.lb_ZmianaMagazynu)
        Me.PanelTop.Panel2.Controls.Add(Me.lb_DefMagazyn)
        Me.PanelTop.Panel2.Controls.Add(Me.lk_DefMagazyn)
        Me.PanelTop.Panel2.Controls.Add(Me.lb_defKasa)
        Me.PanelTop.Panel2.Controls.Add(Me.lk_DefKasa)
        Me.PanelTop.Panel2.Controls.Add(Me.lk_SQLSrc)
        Me.PanelTop.Panel2.Controls.Add(Me.ch_SQLSrc)
        Me.PanelTop.Panel2.Controls.Add(Me.lb_FiltrPrac)
        Me.PanelTop.Panel2.Controls.Add(Me.lk_FiltrPrac)
        Me.PanelTop.Panel2.Controls.Add(Me.cmb_Pracownik)
        Me.PanelTop.Panel2.Controls.Add(Me.lb_cmb_Pracownik)
        Me.PanelTop.Panel2.Controls.Add(Me.cmb_Pracownik2)
        Me.PanelTop.Size = New System.Drawing.Size(1088, 105)
        Me.PanelTop.SplitterDistance = 419
        Me.PanelTop.SplitterWidth = 1
        Me.PanelTop.TabIndex = 4
        '
        'lb_GrupaPrac
        '
        Me.lb_GrupaPrac.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lb_GrupaPrac.AutoSize = True
        Me.lb_GrupaPrac.Location = New System.Drawing.Point(158, 83)
        Me.lb_GrupaPrac.Name = "lb_GrupaPrac"
        Me.lb_GrupaPrac.Size = New System.Drawing.Size(39, 13)
        Me.lb_GrupaPrac.TabIndex = 1
        Me.lb_GrupaPrac.Text = "Grupa:"
        Me.lb_GrupaPrac.Visible = False
        '
        'lk_GrupaPrac
        '
        Me.lk_GrupaPrac.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lk_GrupaPrac.AutoSize = True
        Me.lk_GrupaPrac.Enabled = False
        Me.lk_GrupaPrac.LinkColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lk_GrupaPrac.Location = New System.Drawing.Point(208, 83)
        Me.lk_GrupaPrac.MaximumSize = New System.Drawing.Size(192, 15)
        Me.lk_GrupaPrac.Name = "lk_GrupaPrac"
        Me.lk_GrupaPrac.Size = New System.Drawing.Size(45, 13)
        Me.lk_GrupaPrac.TabIndex = 2
        Me.lk_GrupaPrac.TabStop = True
        Me.lk_GrupaPrac.Text = "Wybierz"
        Me.lk_GrupaPrac.Visible = False
        '
        'lb_ZmianaKasy
        '
        Me.lb_ZmianaKasy.AutoSize = True
        Me.lb_ZmianaKasy.Location = New System.Drawing.Point(469, 62)
        Me.lb_ZmianaKasy.Name = "lb_ZmianaKasy"
        Me.lb_ZmianaKasy.Size = New System.Drawing.Size(94, 13)
        Me.lb_ZmianaKasy.TabIndex = 14
        Me.lb_ZmianaKasy.Text = "Upr. Zmiana Kasy:"
        Me.lb_ZmianaKasy.Visible = False
        '
        'lb_ZmianaMagazynu
        '
        Me.lb_ZmianaMagazynu.AutoSize = True
        Me.lb_ZmianaMagazynu.Location = New System.Drawing.Point(298, 62)
        Me.lb_ZmianaMagazynu.Name = "lb_ZmianaMagazynu"
        Me.lb_ZmianaMagazynu.Size = New System.Drawing.Size(120, 13)
        Me.lb_ZmianaMagazynu.TabIndex = 13
        Me.lb_ZmianaMagazynu.Text = "Upr. Zmiana Magazynu:"
        Me.lb_ZmianaMagazynu.Visible = False
        '
        'lb_DefMagazyn
        '
        Me.lb_DefMagazyn.AutoSize = True
        Me.lb_DefMagazyn.Location = New System.Drawing.Point(298, 83)
        Me.lb_DefMagazyn.Name = "lb_DefMagazyn"
        Me.lb_DefMagazyn.Size = New System.Drawing.Size(100, 13)
        Me.lb_DefMagazyn.TabIndex = 9
        Me.lb_DefMagazyn.Text = "Domyślny magazyn:"
        Me.lb_DefMagazyn.Visible = False
        '
        'lk_DefMagazyn
        '
        Me.lk_DefMagazyn.AutoSize = True
        Me.lk_DefMagazyn.Enabled = False
        Me.lk_DefMagazyn.LinkColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lk_DefMagazyn.Location = New System.Drawing.Point(401, 83)
        Me.lk_DefMagazyn.Name = "lk_DefMagazyn"
        Me.lk_DefMagazyn.Size = New System.Drawing.Size(45, 13)
        Me.lk_DefMagazyn.TabIndex = 10
        Me.lk_DefMagazyn.TabStop = True
        Me.lk_DefMagazyn.Text = "Wybierz"
        Me.lk_DefMagazyn.Visible = False
        '
        'lb_defKasa
        '
        Me.lb_defKasa.AutoSize = True
        Me.lb_defKasa.Location = New System.Drawing.Point(12, 83)
        Me.lb_defKasa.Name = "lb_defKasa"
        Me.lb_defKasa.Size = New System.Drawing.Size(82, 13)
        Me.lb_defKasa.TabIndex = 7
        Me.lb_defKasa.Text = "Domyślna kasa:"
        Me.lb_defKasa.Visible = False
        '
        'lk_DefKasa
        '
        Me.lk_DefKasa.AutoSize = True
        Me.lk_DefKasa.Enabled = False
        Me.lk_DefKasa.LinkColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lk_DefKasa.Location = New System.Drawing.Point(102, 83)
        Me.lk_DefKasa.MaximumSize = New System.Drawing.Size(192, 15)
        Me.lk_DefKasa.Name = "lk_DefKasa"
        Me.lk_DefKasa.Size = New System.Drawing.Size(45, 13)
        Me.lk_DefKasa.TabIndex = 8
        Me.lk_DefKasa.TabStop = True
        Me.lk_DefKasa.Text = "Wybierz"
        Me.lk_DefKasa.Visible = False
        '
        'lk_SQLSrc
        '
        Me.lk_SQLSrc.AutoSize = True
        Me.lk_SQLSrc.Enabled = False
        Me.lk_SQLSrc.LinkColor = System.Drawing.Color.Black
        Me.lk_SQLSrc.Location = New System.Drawing.Point(194, 9)
        Me.lk_SQLSrc.MaximumSize = New System.Drawing.Size(350, 15)
        Me.lk_SQLSrc.Name = "lk_SQLSrc"
        Me.lk_SQLSrc.Size = New System.Drawing.Size(95, 13)
        Me.lk_SQLSrc.TabIndex = 12
        Me.lk_SQLSrc.TabStop = True
        Me.lk_SQLSrc.Text = "Wybierz bazę SQL"
        Me.lk_SQLSrc.Visible = False
        '
        'ch_SQLSrc
        '
        Me.ch_SQLSrc.AutoSize = True
        Me.ch_SQLSrc.Location = New System.Drawing.Point(15, 9)
        Me.ch_SQLSrc.Name = "ch_SQLSrc"
        Me.ch_SQLSrc.Size = New System.Drawing.Size(170, 17)
        Me.ch_SQLSrc.TabIndex = 11
        Me.ch_SQLSrc.Text = "Skopiuj dane z innej bazy SQL"
        Me.ch_SQLSrc.UseVisualStyleBackColor = True
        Me.ch_SQLSrc.Visible = False
        '
        'lb_FiltrPrac
        '
        Me.lb_FiltrPrac.AutoSize = True
        Me.lb_FiltrPrac.Location = New System.Drawing.Point(103, 62)
        Me.lb_FiltrPrac.Name = "lb_FiltrPrac"
        Me.lb_FiltrPrac.Size = New System.Drawing.Size(91, 13)
        Me.lb_FiltrPrac.TabIndex = 3
        Me.lb_FiltrPrac.Text = "Pracownik status:"
        Me.lb_FiltrPrac.Visible = False
        '
        'lk_FiltrPrac
        '
        Me.lk_FiltrPrac.AutoSize = True
        Me.lk_FiltrPrac.LinkColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lk_FiltrPrac.Location = New System.Drawing.Point(200, 62)
        Me.lk_FiltrPrac.Name = "lk_FiltrPrac"
        Me.lk_FiltrPrac.Size = New System.Drawing.Size(45, 13)
        Me.lk_FiltrPrac.TabIndex = 4
        Me.lk_FiltrPrac.TabStop = True
        Me.lk_FiltrPrac.Text = "Wybierz"
        Me.lk_FiltrPrac.Visible = False
        '
        'cmb_Pracownik2
        '
        Me.cmb_Pracownik2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmb_Pracownik2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Pracownik2.DropDownWidth = 385
        Me.cmb_Pracownik2.Location = New System.Drawing.Point(349, 6)
        Me.cmb_Pracownik2.Name = "cmb_Pracownik2"
        Me.cmb_Pracownik2.Size = New System.Drawing.Size(257, 21)
        Me.cmb_Pracownik2.TabIndex = 2
        Me.cmb_Pracownik2.Visible = False
        '
        'PanelFill
        '
        Me.PanelFill.BackColor = System.Drawing.SystemColors.Window
        Me.PanelFill.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelFill.Location = New System.Drawing.Point(0, 129)
        Me.PanelFill.Name = "PanelFill"
        '
        'PanelFill.Panel1
        '
        Me.PanelFill.Panel1.Controls.Add(Me.LPanelFill_Fill)
        Me.PanelFill.Panel1.Controls.Add(Me.LPanelFill_Top_F8)
        Me.PanelFill.Panel1.Controls.Add(Me.LPanelFill_Top_Filtr)
        Me.PanelFill.Panel1.Controls.Add(Me.LPanelFill_Top)
        Me.PanelFill.Panel1.Controls.Add(Me.LPanelFill_Down2_NalMag)
        Me.PanelFill.Panel1.Controls.Add(Me.LPanelFill_Down2_InfoFiskalna)
        Me.PanelFill.Panel1.Controls.Add(Me.LPanelFill_Down2_Zaznacz)
        Me.PanelFill.Panel1.Controls.Add(Me.LPanelFill_Down2_ZAPISZ)
        '
        'PanelFill.Panel2
        '
        Me.PanelFill.Panel2.Controls.Add(Me.RPanelFill_Fill)
        Me.PanelFill.Panel2.Controls.Add(Me.RPanelFill_Top_F8)
        Me.PanelFill.Panel2.Controls.Add(Me.RPanelFill_Top_Fiskalne)
        Me.PanelFill.Panel2.Controls.Add(Me.RPanelFill_Top_Filtr)
        Me.PanelFill.Panel2.Controls.Add(Me.RPanelFill_Top)
        Me.PanelFill.Panel2.Controls.Add(Me.RPanelFill_Down2_Zaznacz)
        Me.PanelFill.Panel2.Controls.Add(Me.RPanelFill_Down)
        Me.PanelFill.Panel2.Controls.Add(Me.RPanelFill_Left)
        Me.PanelFill.Size = New System.Drawing.Size(1088, 488)
        Me.PanelFill.SplitterDistance = 490
        Me.PanelFill.SplitterWidth = 1
        Me.PanelFill.TabIndex = 5
        '
        'LPanelFill_Fill
        '
        Me.LPanelFill_Fill.Controls.Add(Me.DGVdaneLeft)
        Me.LPanelFill_Fill.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LPanelFill_Fill.Location = New System.Drawing.Point(0, 83)
        Me.LPanelFill_Fill.Name = "LPanelFill_Fill"
        Me.LPanelFill_Fill.Padding = New System.Windows.Forms.Padding(10, 5, 5, 5)
        Me.LPanelFill_Fill.Size = New System.Drawing.Size(490, 259)
        Me.LPanelFill_Fill.TabIndex = 3
        Me.LPanelFill_Fill.Visible = False
        '
        'LPanelFill_Top_F8
        '
        Me.LPanelFill_Top_F8.Controls.Add(Me.bt_left_filtr_ok)
        Me.LPanelFill_Top_F8.Controls.Add(Me.lb_left_filtr)
        Me.LPanelFill_Top_F8.Controls.Add(Me.bt_left_filtr_cancel)
        Me.LPanelFill_Top_F8.Controls.Add(Me.tx_left_filtr)
        Me.LPanelFill_Top_F8.Dock = System.Windows.Forms.DockStyle.Top
        Me.LPanelFill_Top_F8.Location = New System.Drawing.Point(0, 55)
        Me.LPanelFill_Top_F8.Name = "LPanelFill_Top_F8"
        Me.LPanelFill_Top_F8.Size = New System.Drawing.Size(490, 28)
        Me.LPanelFill_Top_F8.TabIndex = 2
        '
        'bt_left_filtr_ok
        '
        Me.bt_left_filtr_ok.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bt_left_filtr_ok.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.bt_left_filtr_ok.ImageIndex = 15
        Me.bt_left_filtr_ok.ImageList = Me.ImageList1
        Me.bt_left_filtr_ok.Location = New System.Drawing.Point(512, 4)
        Me.bt_left_filtr_ok.Name = "bt_left_filtr_ok"
        Me.bt_left_filtr_ok.Size = New System.Drawing.Size(20, 21)
        Me.bt_left_filtr_ok.TabIndex = 2
        Me.bt_left_filtr_ok.UseVisualStyleBackColor = True
        '
        'bt_left_filtr_cancel
        '
        Me.bt_left_filtr_cancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bt_left_filtr_cancel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.bt_left_filtr_cancel.ImageIndex = 12
        Me.bt_left_filtr_cancel.ImageList = Me.ImageList1
        Me.bt_left_filtr_cancel.Location = New System.Drawing.Point(534, 4)
        Me.bt_left_filtr_cancel.Name = "bt_left_filtr_cancel"
        Me.bt_left_filtr_cancel.Size = New System.Drawing.Size(20, 21)
        Me.bt_left_filtr_cancel.TabIndex = 3
        Me.bt_left_filtr_cancel.UseVisualStyleBackColor = True
        '
        'LPanelFill_Top_Filtr
        '
        Me.LPanelFill_Top_Filtr.Controls.Add(Me.ch_Sub)
        Me.LPanelFill_Top_Filtr.Controls.Add(Me.ch_Grat)
        Me.LPanelFill_Top_Filtr.Controls.Add(Me.ch_Rew)
        Me.LPanelFill_Top_Filtr.Controls.Add(Me.ch_mGrat)
        Me.LPanelFill_Top_Filtr.Controls.Add(Me.ch_Gest)
        Me.LPanelFill_Top_Filtr.Controls.Add(Me.ch_Rach)
        Me.LPanelFill_Top_Filtr.Controls.Add(Me.lb_uprawnienia)
        Me.LPanelFill_Top_Filtr.Controls.Add(Me.lk_cmbMUprawnienia)
        Me.LPanelFill_Top_Filtr.Dock = System.Windows.Forms.DockStyle.Top
        Me.LPanelFill_Top_Filtr.Location = New System.Drawing.Point(0, 30)
        Me.LPanelFill_Top_Filtr.Name = "LPanelFill_Top_Filtr"
        Me.LPanelFill_Top_Filtr.Padding = New System.Windows.Forms.Padding(7, 0, 0, 0)
        Me.LPanelFill_Top_Filtr.Size = New System.Drawing.Size(490, 25)
        Me.LPanelFill_Top_Filtr.TabIndex = 1
        '
        'lk_cmbMUprawnienia
        '
        Me.lk_cmbMUprawnienia.AutoSize = True
        Me.lk_cmbMUprawnienia.LinkColor = System.Drawing.Color.Black
        Me.lk_cmbMUprawnienia.Location = New System.Drawing.Point(125, 23)
        Me.lk_cmbMUprawnienia.Name = "lk_cmbMUprawnienia"
        Me.lk_cmbMUprawnienia.Padding = New System.Windows.Forms.Padding(0, 4, 0, 0)
        Me.lk_cmbMUprawnienia.Size = New System.Drawing.Size(45, 17)
        Me.lk_cmbMUprawnienia.TabIndex = 7
        Me.lk_cmbMUprawnienia.TabStop = True
        Me.lk_cmbMUprawnienia.Text = "Wybierz"
        Me.lk_cmbMUprawnienia.VisitedLinkColor = System.Drawing.Color.Black
        '
        'LPanelFill_Top
        '
        Me.LPanelFill_Top.Controls.Add(Me.lb_LOpis)
        Me.LPanelFill_Top.Dock = System.Windows.Forms.DockStyle.Top
        Me.LPanelFill_Top.Location = New System.Drawing.Point(0, 0)
        Me.LPanelFill_Top.Name = "LPanelFill_Top"
        Me.LPanelFill_Top.Size = New System.Drawing.Size(490, 30)
        Me.LPanelFill_Top.TabIndex = 0
        Me.LPanelFill_Top.Visible = False
        '
        'LPanelFill_Down2_NalMag
        '
        Me.LPanelFill_Down2_NalMag.Controls.Add(Me.tx_infoNalMag)
        Me.LPanelFill_Down2_NalMag.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.LPanelFill_Down2_NalMag.Location = New System.Drawing.Point(0, 342)
        Me.LPanelFill_Down2_NalMag.Name = "LPanelFill_Down2_NalMag"
        Me.LPanelFill_Down2_NalMag.Size = New System.Drawing.Size(490, 34)
        Me.LPanelFill_Down2_NalMag.TabIndex = 7
        Me.LPanelFill_Down2_NalMag.Visible = False
        '
        'tx_infoNalMag
        '
        Me.tx_infoNalMag.BackColor = System.Drawing.SystemColors.Window
        Me.tx_infoNalMag.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tx_infoNalMag.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tx_infoNalMag.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.tx_infoNalMag.ForeColor = System.Drawing.Color.Green
        Me.tx_infoNalMag.Location = New System.Drawing.Point(0, 0)
        Me.tx_infoNalMag.Multiline = True
        Me.tx_infoNalMag.Name = "tx_infoNalMag"
        Me.tx_infoNalMag.ReadOnly = True
        Me.tx_infoNalMag.Size = New System.Drawing.Size(490, 34)
        Me.tx_infoNalMag.TabIndex = 1
        Me.tx_infoNalMag.Text = "Rozszerzenie ograniczenia widoczności rozrachunków do magazynu: WŁĄCZONE"
        Me.tx_infoNalMag.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'LPanelFill_Down2_InfoFiskalna
        '
        Me.LPanelFill_Down2_InfoFiskalna.Controls.Add(Me.tx_infoFisk)
        Me.LPanelFill_Down2_InfoFiskalna.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.LPanelFill_Down2_InfoFiskalna.Location = New System.Drawing.Point(0, 376)
        Me.LPanelFill_Down2_InfoFiskalna.Name = "LPanelFill_Down2_InfoFiskalna"
        Me.LPanelFill_Down2_InfoFiskalna.Size = New System.Drawing.Size(490, 35)
        Me.LPanelFill_Down2_InfoFiskalna.TabIndex = 6
        Me.LPanelFill_Down2_InfoFiskalna.Visible = False
        '
        'tx_infoFisk
        '
        Me.tx_infoFisk.BackColor = System.Drawing.SystemColors.Window
        Me.tx_infoFisk.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tx_infoFisk.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tx_infoFisk.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.tx_infoFisk.ForeColor = System.Drawing.Color.Tomato
        Me.tx_infoFisk.Location = New System.Drawing.Point(0, 0)
        Me.tx_infoFisk.Multiline = True
        Me.tx_infoFisk.Name = "tx_infoFisk"
        Me.tx_infoFisk.ReadOnly = True
        Me.tx_infoFisk.Size = New System.Drawing.Size(490, 35)
        Me.tx_infoFisk.TabIndex = 0
        Me.tx_infoFisk.Text = "Wszystkim pracownikom, którzy maja przypisane w profilowaniu tylko" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "1 urządzenie, us" &
    "tawiono je jako domyślne"
        Me.tx_infoFisk.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'LPanelFill_Down2_Zaznacz
        '
        Me.LPanelFill_Down2_Zaznacz.Controls.Add(Me.lk_Lzaznacz)
        Me.LPanelFill_Down2_Zaznacz.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.LPanelFill_Down2_Zaznacz.Location = New System.Drawing.Point(0, 411)
        Me.LPanelFill_Down2_Zaznacz.Name = "LPanelFill_Down2_Zaznacz"
        Me.LPanelFill_Down2_Zaznacz.Size = New System.Drawing.Size(490, 22)
        Me.LPanelFill_Down2_Zaznacz.TabIndex = 4
        Me.LPanelFill_Down2_Zaznacz.Visible = False
        '
        'LPanelFill_Down2_ZAPISZ
        '
        Me.LPanelFill_Down2_ZAPISZ.AutoScroll = True
        Me.LPanelFill_Down2_ZAPISZ.BackColor = System.Drawing.SystemColors.Window
        Me.LPanelFill_Down2_ZAPISZ.Controls.Add(Me.bt_Lok)
        Me.LPanelFill_Down2_ZAPISZ.Controls.Add(Me.bt_Zabierz)
        Me.LPanelFill_Down2_ZAPISZ.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.LPanelFill_Down2_ZAPISZ.Location = New System.Drawing.Point(0, 433)
        Me.LPanelFill_Down2_ZAPISZ.Name = "LPanelFill_Down2_ZAPISZ"
        Me.LPanelFill_Down2_ZAPISZ.Size = New System.Drawing.Size(490, 55)
        Me.LPanelFill_Down2_ZAPISZ.TabIndex = 5
        Me.LPanelFill_Down2_ZAPISZ.Visible = False
        '
        'bt_Lok
        '
        Me.bt_Lok.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bt_Lok.ImageKey = "Save.ico"
        Me.bt_Lok.ImageList = Me.ImageList1
        Me.bt_Lok.Location = New System.Drawing.Point(49, 10)
        Me.bt_Lok.Name = "bt_Lok"
        Me.bt_Lok.Size = New System.Drawing.Size(145, 30)
        Me.bt_Lok.TabIndex = 0
        Me.bt_Lok.Text = "&Zapisz ustawienia"
        Me.bt_Lok.UseVisualStyleBackColor = True
        '
        'bt_Zabierz
        '
        Me.bt_Zabierz.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bt_Zabierz.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bt_Zabierz.ImageIndex = 12
        Me.bt_Zabierz.ImageList = Me.ImageList1
        Me.bt_Zabierz.Location = New System.Drawing.Point(311, 10)
        Me.bt_Zabierz.Name = "bt_Zabierz"
        Me.bt_Zabierz.Size = New System.Drawing.Size(145, 30)
        Me.bt_Zabierz.TabIndex = 1
        Me.bt_Zabierz.Text = "&Zabierz uprawnienie"
        Me.bt_Zabierz.UseVisualStyleBackColor = True
        Me.bt_Zabierz.Visible = False
        '
        'RPanelFill_Fill
        '
        Me.RPanelFill_Fill.Controls.Add(Me.DGVdaneRight)
        Me.RPanelFill_Fill.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RPanelFill_Fill.Location = New System.Drawing.Point(90, 107)
        Me.RPanelFill_Fill.Name = "RPanelFill_Fill"
        Me.RPanelFill_Fill.Padding = New System.Windows.Forms.Padding(5, 5, 7, 5)
        Me.RPanelFill_Fill.Size = New System.Drawing.Size(507, 304)
        Me.RPanelFill_Fill.TabIndex = 5
        Me.RPanelFill_Fill.Visible = False
        '
        'RPanelFill_Top_F8
        '
        Me.RPanelFill_Top_F8.Controls.Add(Me.bt_right_filtr_cancel)
        Me.RPanelFill_Top_F8.Controls.Add(Me.tx_right_filtr)
        Me.RPanelFill_Top_F8.Controls.Add(Me.lb_right_filtr)
        Me.RPanelFill_Top_F8.Controls.Add(Me.bt_right_filtr_ok)
        Me.RPanelFill_Top_F8.Dock = System.Windows.Forms.DockStyle.Top
        Me.RPanelFill_Top_F8.Location = New System.Drawing.Point(90, 79)
        Me.RPanelFill_Top_F8.Name = "RPanelFill_Top_F8"
        Me.RPanelFill_Top_F8.Size = New System.Drawing.Size(507, 28)
        Me.RPanelFill_Top_F8.TabIndex = 4
        '
        'bt_right_filtr_cancel
        '
        Me.bt_right_filtr_cancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bt_right_filtr_cancel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.bt_right_filtr_cancel.ImageIndex = 12
        Me.bt_right_filtr_cancel.ImageList = Me.ImageList1
        Me.bt_right_filtr_cancel.Location = New System.Drawing.Point(404, 4)
        Me.bt_right_filtr_cancel.Name = "bt_right_filtr_cancel"
        Me.bt_right_filtr_cancel.Size = New System.Drawing.Size(20, 21)
        Me.bt_right_filtr_cancel.TabIndex = 3
        Me.bt_right_filtr_cancel.UseVisualStyleBackColor = True
        '
        'bt_right_filtr_ok
        '
        Me.bt_right_filtr_ok.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bt_right_filtr_ok.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.bt_right_filtr_ok.ImageIndex = 15
        Me.bt_right_filtr_ok.ImageList = Me.ImageList1
        Me.bt_right_filtr_ok.Location = New System.Drawing.Point(382, 4)
        Me.bt_right_filtr_ok.Name = "bt_right_filtr_ok"
        Me.bt_right_filtr_ok.Size = New System.Drawing.Size(20, 21)
        Me.bt_right_filtr_ok.TabIndex = 2
        Me.bt_right_filtr_ok.UseVisualStyleBackColor = True
        '
        'RPanelFill_Top_Fiskalne
        '
        Me.RPanelFill_Top_Fiskalne.Controls.Add(Me.lb_UF_Status)
        Me.RPanelFill_Top_Fiskalne.Controls.Add(Me.lk_UF_Status)
        Me.RPanelFill_Top_Fiskalne.Controls.Add(Me.lb_UF_Rodzaj)
        Me.RPanelFill_Top_Fiskalne.Controls.Add(Me.lk_UF_Rodzaj)
        Me.RPanelFill_Top_Fiskalne.Dock = System.Windows.Forms.DockStyle.Top
        Me.RPanelFill_Top_Fiskalne.Location = New System.Drawing.Point(90, 55)
        Me.RPanelFill_Top_Fiskalne.Name = "RPanelFill_Top_Fiskalne"
        Me.RPanelFill_Top_Fiskalne.Padding = New System.Windows.Forms.Padding(3, 4, 0, 0)
        Me.RPanelFill_Top_Fiskalne.Size = New System.Drawing.Size(507, 24)
        Me.RPanelFill_Top_Fiskalne.TabIndex = 3
        Me.RPanelFill_Top_Fiskalne.Visible = False
        '
        'lb_UF_Status
        '
        Me.lb_UF_Status.AutoSize = True
        Me.lb_UF_Status.Location = New System.Drawing.Point(6, 4)
        Me.lb_UF_Status.Name = "lb_UF_Status"
        Me.lb_UF_Status.Size = New System.Drawing.Size(97, 13)
        Me.lb_UF_Status.TabIndex = 0
        Me.lb_UF_Status.Text = "Urządzenia status: "
        '
        'lk_UF_Status
        '
        Me.lk_UF_Status.AutoSize = True
        Me.lk_UF_Status.LinkColor = System.Drawing.Color.Black
        Me.lk_UF_Status.Location = New System.Drawing.Point(109, 4)
        Me.lk_UF_Status.Name = "lk_UF_Status"
        Me.lk_UF_Status.Size = New System.Drawing.Size(45, 13)
        Me.lk_UF_Status.TabIndex = 1
        Me.lk_UF_Status.TabStop = True
        Me.lk_UF_Status.Text = "Wybierz"
        '
        'lb_UF_Rodzaj
        '
        Me.lb_UF_Rodzaj.AutoSize = True
        Me.lb_UF_Rodzaj.Location = New System.Drawing.Point(160, 4)
        Me.lb_UF_Rodzaj.Name = "lb_UF_Rodzaj"
        Me.lb_UF_Rodzaj.Size = New System.Drawing.Size(40, 13)
        Me.lb_UF_Rodzaj.TabIndex = 2
        Me.lb_UF_Rodzaj.Text = "Rodzaj"
        '
        'lk_UF_Rodzaj
        '
        Me.lk_UF_Rodzaj.AutoSize = True
        Me.lk_UF_Rodzaj.LinkColor = System.Drawing.Color.Black
        Me.lk_UF_Rodzaj.Location = New System.Drawing.Point(206, 4)
        Me.lk_UF_Rodzaj.Name = "lk_UF_Rodzaj"
        Me.lk_UF_Rodzaj.Size = New System.Drawing.Size(45, 13)
        Me.lk_UF_Rodzaj.TabIndex = 3
        Me.lk_UF_Rodzaj.TabStop = True
        Me.lk_UF_Rodzaj.Text = "Wybierz"
        '
        'RPanelFill_Top_Filtr
        '
        Me.RPanelFill_Top_Filtr.Controls.Add(Me.ch2_Gest)
        Me.RPanelFill_Top_Filtr.Controls.Add(Me.ch2_Sub)
        Me.RPanelFill_Top_Filtr.Controls.Add(Me.ch2_Grat)
        Me.RPanelFill_Top_Filtr.Controls.Add(Me.ch2_Rew)
        Me.RPanelFill_Top_Filtr.Controls.Add(Me.ch2_Rach)
        Me.RPanelFill_Top_Filtr.Controls.Add(Me.ch2_mGrat)
        Me.RPanelFill_Top_Filtr.Dock = System.Windows.Forms.DockStyle.Top
        Me.RPanelFill_Top_Filtr.Location = New System.Drawing.Point(90, 30)
        Me.RPanelFill_Top_Filtr.Name = "RPanelFill_Top_Filtr"
        Me.RPanelFill_Top_Filtr.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.RPanelFill_Top_Filtr.Size = New System.Drawing.Size(507, 25)
        Me.RPanelFill_Top_Filtr.TabIndex = 2
        '
        'RPanelFill_Top
        '
        Me.RPanelFill_Top.Controls.Add(Me.lb_ROpis)
        Me.RPanelFill_Top.Dock = System.Windows.Forms.DockStyle.Top
        Me.RPanelFill_Top.Location = New System.Drawing.Point(90, 0)
        Me.RPanelFill_Top.Name = "RPanelFill_Top"
        Me.RPanelFill_Top.Size = New System.Drawing.Size(507, 30)
        Me.RPanelFill_Top.TabIndex = 1
        Me.RPanelFill_Top.Visible = False
        '
        'RPanelFill_Down2_Zaznacz
        '
        Me.RPanelFill_Down2_Zaznacz.BackColor = System.Drawing.SystemColors.Window
        Me.RPanelFill_Down2_Zaznacz.Controls.Add(Me.lk_Rzaznacz)
        Me.RPanelFill_Down2_Zaznacz.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.RPanelFill_Down2_Zaznacz.Location = New System.Drawing.Point(90, 411)
        Me.RPanelFill_Down2_Zaznacz.Name = "RPanelFill_Down2_Zaznacz"
        Me.RPanelFill_Down2_Zaznacz.Size = New System.Drawing.Size(507, 22)
        Me.RPanelFill_Down2_Zaznacz.TabIndex = 6
        Me.RPanelFill_Down2_Zaznacz.Visible = False
        '
        'RPanelFill_Down
        '
        Me.RPanelFill_Down.BackColor = System.Drawing.SystemColors.Window
        Me.RPanelFill_Down.Controls.Add(Me.bt_Rend)
        Me.RPanelFill_Down.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.RPanelFill_Down.Location = New System.Drawing.Point(90, 433)
        Me.RPanelFill_Down.Name = "RPanelFill_Down"
        Me.RPanelFill_Down.Size = New System.Drawing.Size(507, 55)
        Me.RPanelFill_Down.TabIndex = 6
        Me.RPanelFill_Down.Visible = False
        '
        'bt_Rend
        '
        Me.bt_Rend.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bt_Rend.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bt_Rend.ImageIndex = 13
        Me.bt_Rend.ImageList = Me.ImageList1
        Me.bt_Rend.Location = New System.Drawing.Point(130, 10)
        Me.bt_Rend.Name = "bt_Rend"
        Me.bt_Rend.Size = New System.Drawing.Size(145, 30)
        Me.bt_Rend.TabIndex = 0
        Me.bt_Rend.Text = "&Wyjście"
        Me.bt_Rend.UseVisualStyleBackColor = True
        '
        'RPanelFill_Left
        '
        Me.RPanelFill_Left.Controls.Add(Me.bt_FiskUstawDomyslne)
        Me.RPanelFill_Left.Controls.Add(Me.bt_kopiuj)
        Me.RPanelFill_Left.Controls.Add(Me.bt_DodajProfilowanie)
        Me.RPanelFill_Left.Controls.Add(Me.bt_UsunProfilowanieWszystkie)
        Me.RPanelFill_Left.Controls.Add(Me.bt_DodajProfilowanieWszystkie)
        Me.RPanelFill_Left.Controls.Add(Me.bt_UsunProfilowanie)
        Me.RPanelFill_Left.Dock = System.Windows.Forms.DockStyle.Left
        Me.RPanelFill_Left.Location = New System.Drawing.Point(0, 0)
        Me.RPanelFill_Left.Name = "RPanelFill_Left"
        Me.RPanelFill_Left.Size = New System.Drawing.Size(90, 488)
        Me.RPanelFill_Left.TabIndex = 0
        Me.RPanelFill_Left.Visible = False
        '
        'bt_FiskUstawDomyslne
        '
        Me.bt_FiskUstawDomyslne.Location = New System.Drawing.Point(5, 218)
        Me.bt_FiskUstawDomyslne.Name = "bt_FiskUstawDomyslne"
        Me.bt_FiskUstawDomyslne.Size = New System.Drawing.Size(81, 73)
        Me.bt_FiskUstawDomyslne.TabIndex = 4
        Me.bt_FiskUstawDomyslne.Text = "Zmień ustawienie: domyśl&ne urządzenie"
        Me.bt_FiskUstawDomyslne.UseVisualStyleBackColor = True
        Me.bt_FiskUstawDomyslne.Visible = False
        '
        'RZaznacz
        '
        Me.RZaznacz.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuRZaznaczWszystko, Me.mnuROdzanaczWszystko, Me.ToolStripSeparator1, Me.mnuROdwrocZaznaczenie})
        Me.RZaznacz.Name = "RZaznacz"
        Me.RZaznacz.Size = New System.Drawing.Size(182, 76)
        '
        'mnuRZaznaczWszystko
        '
        Me.mnuRZaznaczWszystko.Name = "mnuRZaznaczWszystko"
        Me.mnuRZaznaczWszystko.Size = New System.Drawing.Size(181, 22)
        Me.mnuRZaznaczWszystko.Text = "&Zaznacz wszystko"
        '
        'mnuROdzanaczWszystko
        '
        Me.mnuROdzanaczWszystko.Name = "mnuROdzanaczWszystko"
        Me.mnuROdzanaczWszystko.Size = New System.Drawing.Size(181, 22)
        Me.mnuROdzanaczWszystko.Text = "&Odznacz wszystko"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(178, 6)
        '
        'mnuROdwrocZaznaczenie
        '
        Me.mnuROdwrocZaznaczenie.Name = "mnuROdwrocZaznaczenie"
        Me.mnuROdwrocZaznaczenie.Size = New System.Drawing.Size(181, 22)
        Me.mnuROdwrocZaznaczenie.Text = "O&dwróć zaznaczenie"
        '
        'LZaznacz
        '
        Me.LZaznacz.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuLZaznaczWszystko, Me.mnuLOdznaczWszystko, Me.ToolStripSeparator8, Me.mnuLOdwrocZaznaczenie})
        Me.LZaznacz.Name = "LZaznacz"
        Me.LZaznacz.Size = New System.Drawing.Size(182, 76)
        '
        'mnuLZaznaczWszystko
        '
        Me.mnuLZaznaczWszystko.Name = "mnuLZaznaczWszystko"
        Me.mnuLZaznaczWszystko.Size = New System.Drawing.Size(181, 22)
        Me.mnuLZaznaczWszystko.Text = "&Zaznacz wszystko"
        '
        'mnuLOdznaczWszystko
        '
        Me.mnuLOdznaczWszystko.Name = "mnuLOdznaczWszystko"
        Me.mnuLOdznaczWszystko.Size = New System.Drawing.Size(181, 22)
        Me.mnuLOdznaczWszystko.Text = "&Odznacz wszystko"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(178, 6)
        '
        'mnuLOdwrocZaznaczenie
        '
        Me.mnuLOdwrocZaznaczenie.Name = "mnuLOdwrocZaznaczenie"
        Me.mnuLOdwrocZaznaczenie.Size = New System.Drawing.Size(181, 22)
        Me.mnuLOdwrocZaznaczenie.Text = "O&dwróć zaznaczenie"
        '
        'ToolTip2
        '
        '
        'ToolTip3
        '
        '
        'pic_nowaWersja
        '
        Me.pic_nowaWersja.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pic_nowaWersja.Image = My.Resources.Resources.NowaWersjaPlaska_270x25
        Me.pic_nowaWersja.Location = New System.Drawing.Point(817, -1)
        Me.pic_nowaWersja.Name = "pic_nowaWersja"
        Me.pic_nowaWersja.Size = New System.Drawing.Size(270, 25)
        Me.pic_nowaWersja.TabIndex = 7
        Me.pic_nowaWersja.TabStop = False
        Me.pic_nowaWersja.Visible = False
        '
        'Timer_InfoFiskalna
        '
        Me.Timer_InfoFiskalna.Interval = 1000
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1088, 711)
        Me.Controls.Add(Me.pic_nowaWersja)
        Me.Controls.Add(Me.werDem)
        Me.Controls.Add(Me.PanelFill)
        Me.Controls.Add(Me.PanelTop)
        Me.Controls.Add(Me.PanelDwn_Osoba)
        Me.Controls.Add(Me.PanelDwn_Urz)
        Me.Controls.Add(Me.PanelDwn_Inne)
        Me.Controls.Add(Me.ss1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MinimumSize = New System.Drawing.Size(1008, 700)
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Profile GT"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        CType(Me.DGVdaneLeft, System.ComponentModel.ISupportInitialize).EndInit()
        Me.left_context_clippboard.ResumeLayout(False)
        Me.left_context.ResumeLayout(False)
        CType(Me.DGVdaneRight, System.ComponentModel.ISupportInitialize).EndInit()
        Me.right_context_clippboard.ResumeLayout(False)
        Me.right_context.ResumeLayout(False)
        Me.ss1.ResumeLayout(False)
        Me.ss1.PerformLayout()
        Me.PanelDwn_Inne.ResumeLayout(False)
        Me.PanelDwn_Urz.ResumeLayout(False)
        Me.PanelDwn_Osoba.ResumeLayout(False)
        Me.PanelTop.Panel1.ResumeLayout(False)
        Me.PanelTop.Panel1.PerformLayout()
        Me.PanelTop.Panel2.ResumeLayout(False)
        Me.PanelTop.Panel2.PerformLayout()
        CType(Me.PanelTop, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelTop.ResumeLayout(False)
        Me.PanelFill.Panel1.ResumeLayout(False)
        Me.PanelFill.Panel2.ResumeLayout(False)
        CType(Me.PanelFill, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelFill.ResumeLayout(False)
        Me.LPanelFill_Fill.ResumeLayout(False)
        Me.LPanelFill_Top_F8.ResumeLayout(False)
        Me.LPanelFill_Top_F8.PerformLayout()
        Me.LPanelFill_Top_Filtr.ResumeLayout(False)
        Me.LPanelFill_Top_Filtr.PerformLayout()
        Me.LPanelFill_Top.ResumeLayout(False)
        Me.LPanelFill_Top.PerformLayout()
        Me.LPanelFill_Down2_NalMag.ResumeLayout(False)
        Me.LPanelFill_Down2_NalMag.PerformLayout()
        Me.LPanelFill_Down2_InfoFiskalna.ResumeLayout(False)
        Me.LPanelFill_Down2_InfoFiskalna.PerformLayout()
        Me.LPanelFill_Down2_Zaznacz.ResumeLayout(False)
        Me.LPanelFill_Down2_Zaznacz.PerformLayout()
        Me.LPanelFill_Down2_ZAPISZ.ResumeLayout(False)
        Me.RPanelFill_Fill.ResumeLayout(False)
        Me.RPanelFill_Top_F8.ResumeLayout(False)
        Me.RPanelFill_Top_F8.PerformLayout()
        Me.RPanelFill_Top_Fiskalne.ResumeLayout(False)
        Me.RPanelFill_Top_Fiskalne.PerformLayout()
        Me.RPanelFill_Top_Filtr.ResumeLayout(False)
        Me.RPanelFill_Top_Filtr.PerformLayout()
        Me.RPanelFill_Top.ResumeLayout(False)
        Me.RPanelFill_Top.PerformLayout()
        Me.RPanelFill_Down2_Zaznacz.ResumeLayout(False)
        Me.RPanelFill_Down2_Zaznacz.PerformLayout()
        Me.RPanelFill_Down.ResumeLayout(False)
        Me.RPanelFill_Left.ResumeLayout(False)
        Me.RZaznacz.ResumeLayout(False)
        Me.LZaznacz.ResumeLayout(False)
        CType(Me.pic_nowaWersja, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
