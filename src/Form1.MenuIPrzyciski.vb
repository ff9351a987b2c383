' Switches the form between its profiling modes and runs the fiscal-device/terminal profiling
' view, plus small grid, dictionary and source-database helpers. Each mode button's Click handler
' passes a mode number to SetButtonPressed, and the profiling menu items re-raise those button
' clicks, so they all share one path. SetButtonPressed checks for unsaved changes, highlights the
' button, stores the mode in opcjaTbc, sets which controls are visible and calls the matching MN_
' routine. The routines share form state: the zapisane flag, opcje, opcjaTbc, DtLeft/DtRight and
' the secondary connection MyConn2.
Imports RALSAZALicenseOffline
Partial Public Class Form1

    ''' <summary>
    ''' Shared by all instances. Copying from another database is refused only when this is False,
    ''' the source checkbox is ticked and the licence reports a demo version.
    ''' </summary>
    Public Shared WersjaDoPisania As Boolean


    ''' <summary>
    ''' Shared source of the column layout: urzadzenia_db clones its structure into DtLeft and
    ''' DtRight before each device load.
    ''' </summary>
    Public Shared DtSlowniki As DataTable
    ''' <summary>
    ''' Refilled from sl_Oddzialy each time the branch dictionary editor closes.
    ''' </summary>
    Public Shared DtOddzial As DataTable
    ''' <summary>
    ''' Refilled after the user-group dictionary editor closes and then loaded into cmbMGrupaUzytk.
    ''' </summary>
    Public Shared DtGrupaUzytk As DataTable


#Region "Uruchomienie programu obsługa"
#Region "Właściwa obsługa urządzenia fiskalne"
    ''' <summary>
    ''' A direct call asks about unsaved settings itself. When reached through SetButtonPressed,
    ''' zapisane is already True after the user confirmed, so the question is not asked twice.
    ''' </summary>
    Private Sub MN_UrzadzenFiskalnych()
        If zapisane = False Then
            If MsgBox("Nie zapisane są aktualne ustawienia. Kontynuować ?", MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.YesNo, "Profile GT") = MsgBoxResult.No Then Exit Sub
        End If
        UstawWygladProfileBezFiltrow(True)
        load_cmb_mgx_pracownicy(-9898, False)
        ' opcje must be set before the grids are filled, because both header tooltip handlers
        ' check it to pick their tooltip texts.
        opcje = opcjeEnum.UrzFiskUsr
        filtry_vis_off()
        wylacz_linki(2)
        zapisane = True
        ' Loads with -1 as the employee id, which goes straight into the profile subqueries, and
        ' shows the default column on the left grid.
        urzadzenia_db(-1, True)
        bt_Lok.Text = "&Zapisz ustawienia"
        lb_ROpis.Text = "Urządzenia fiskalne/terminale dostępne"
        lb_LOpis.Text = "Urządzenie fiskalne/terminale do wyboru dla Pracownika"
        lb_opis.Text = "Profilowanie " & NewLine(1) & "Urządzeń Fiskalnych/Terminali"

        ' Called directly rather than waiting for a resize, so the save button is repositioned
        ' using the opcjaTbc of the new mode.
        LPanelFill_Down2_ZAPISZ_Resize(Nothing, Nothing)
        LinkiPracownik(True, True, False)
    End Sub

    ''' <summary>
    ''' Header-only tooltips for the left grid's abbreviated columns. The indices follow the SELECT
    ''' order in urzadzenia_profil_load: 0 uko_Id, 1 uko_S, 2 uko_R, 3 uko_Usunieta, 4 ust_Typ, 5
    ''' uko_D. Reordering that query moves the tooltips to other columns. Cell tooltips are turned
    ''' off while a header tooltip shows and turned back on everywhere else.
    ''' </summary>
    Private Sub DGVdaneLeftTooltipHeader(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DGVdaneLeft.CellMouseEnter
        If (e.RowIndex = -1 AndAlso opcje = opcjeEnum.UrzFiskUsr) Then
            Select Case (e.ColumnIndex)
                Case 1
                    DGVdaneLeft.ShowCellToolTips = False
                    ToolTip2.SetToolTip(DGVdaneLeft, "Status")
                Case 2
                    DGVdaneLeft.ShowCellToolTips = False
                    ToolTip2.SetToolTip(DGVdaneLeft, "Typ")
                Case 5
                    DGVdaneLeft.ShowCellToolTips = False
                    ToolTip2.SetToolTip(DGVdaneLeft, "Domyślna")
                Case Else
                    DGVdaneLeft.ShowCellToolTips = True
                    ToolTip2.Hide(DGVdaneLeft)
            End Select
        Else
            DGVdaneLeft.ShowCellToolTips = True
            ToolTip2.Hide(DGVdaneLeft)
        End If
    End Sub
    ''' <summary>
    ''' Same scheme for the right grid. In device mode, columns 1 and 2 get tooltips (the right grid
    ''' hides uko_D). In UrzFiskObj mode, column 1 is labelled as the default flag instead.
    ''' </summary>
    Private Sub DGVdaneRightTooltipHeader(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DGVdaneRight.CellMouseEnter
        If (e.RowIndex = -1 AndAlso (opcje = opcjeEnum.UrzFiskUsr OrElse opcje = opcjeEnum.UrzFiskObj)) Then
            If opcje = opcjeEnum.UrzFiskUsr Then
                Select Case (e.ColumnIndex)
                    Case 1
                        DGVdaneRight.ShowCellToolTips = False
                        ToolTip3.SetToolTip(DGVdaneRight, "Status")
                    Case 2
                        DGVdaneRight.ShowCellToolTips = False
                        ToolTip3.SetToolTip(DGVdaneRight, "Typ")
                    Case Else
                        DGVdaneRight.ShowCellToolTips = True
                        ToolTip3.Hide(DGVdaneRight)
                End Select
            ElseIf opcje = opcjeEnum.UrzFiskObj Then
                If e.ColumnIndex = 1 Then
                    DGVdaneRight.ShowCellToolTips = False
                    ToolTip3.SetToolTip(DGVdaneRight, "Domyślna")
                Else
                    DGVdaneRight.ShowCellToolTips = True
                    ToolTip3.Hide(DGVdaneRight)
                End If

            End If
        Else
            DGVdaneRight.ShowCellToolTips = True
            ToolTip3.Hide(DGVdaneRight)
        End If
    End Sub
    ''' <summary>
    ''' Every column is looked up by name, so the query must return uko_Id, uko_S, uko_D, uko_R,
    ''' uko_Usunieta, ust_Typ, uko_Nazwa and uko_Komputer. A missing name makes Columns(...) return
    ''' Nothing, and the next property access throws.
    ''' </summary>
    Private Sub urzadzenia_db(ByVal IdPracownika As Integer, ByVal DomyslneWidoczne As Boolean)
        ' Clone copies only the schema, so both tables start empty before urzadzenia_profil_load
        ' fills them.
        DtRight = DtSlowniki.Clone
        DtLeft = DtSlowniki.Clone
        urzadzenia_profil_load(IdPracownika)

        DGVdaneLeft.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
        DGVdaneLeft.Columns("uko_Id").Visible = False
        DGVdaneLeft.Columns("uko_Usunieta").Visible = False
        DGVdaneLeft.Columns("ust_Typ").Visible = False

        DGVdaneLeft.Columns("uko_S").HeaderText = "S"
        ' S, D and R are taken out of Fill mode at a fixed pixel width. Only the name and computer
        ' columns share the rest, by FillWeight: on the left 200:100 gives the name two thirds of
        ' the remaining width.
        DGVdaneLeft.Columns("uko_S").AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        DGVdaneLeft.Columns("uko_S").Resizable = DataGridViewTriState.[NotSet]
        DGVdaneLeft.Columns("uko_S").Width = 30
        DGVdaneLeft.Columns("uko_S").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        DGVdaneLeft.Columns("uko_S").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

        DGVdaneLeft.Columns("uko_D").HeaderText = "D"
        DGVdaneLeft.Columns("uko_D").AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        DGVdaneLeft.Columns("uko_D").Resizable = DataGridViewTriState.[NotSet]
        DGVdaneLeft.Columns("uko_D").Width = 30
        DGVdaneLeft.Columns("uko_D").Visible = DomyslneWidoczne
        DGVdaneLeft.Columns("uko_D").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        DGVdaneLeft.Columns("uko_D").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

        DGVdaneLeft.Columns("uko_R").HeaderText = "R"
        DGVdaneLeft.Columns("uko_R").AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        DGVdaneLeft.Columns("uko_R").Resizable = DataGridViewTriState.[NotSet]
        DGVdaneLeft.Columns("uko_R").Width = 35
        DGVdaneLeft.Columns("uko_R").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        DGVdaneLeft.Columns("uko_R").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

        DGVdaneLeft.Columns("uko_Nazwa").HeaderText = "Urządzenie fiskalne/zewnętrzne"
        DGVdaneLeft.Columns("uko_Nazwa").FillWeight = 200
        DGVdaneLeft.Columns("uko_Komputer").HeaderText = "Komputer"
        DGVdaneLeft.Columns("uko_Komputer").FillWeight = 100

        DGVdaneRight.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
        DGVdaneRight.Columns("uko_Id").Visible = False
        DGVdaneRight.Columns("uko_Usunieta").Visible = False
        DGVdaneRight.Columns("ust_Typ").Visible = False

        DGVdaneRight.Columns("uko_S").HeaderText = "S"
        DGVdaneRight.Columns("uko_S").AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        DGVdaneRight.Columns("uko_S").Resizable = DataGridViewTriState.[NotSet]
        DGVdaneRight.Columns("uko_S").Width = 30
        DGVdaneRight.Columns("uko_S").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        DGVdaneRight.Columns("uko_S").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

        ' The right grid never shows the default flag, whatever DomyslneWidoczne says; that
        ' parameter applies only to the left grid.
        DGVdaneRight.Columns("uko_D").Visible = False

        DGVdaneRight.Columns("uko_R").HeaderText = "R"
        DGVdaneRight.Columns("uko_R").AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        DGVdaneRight.Columns("uko_R").Resizable = DataGridViewTriState.[NotSet]
        DGVdaneRight.Columns("uko_R").Width = 35
        DGVdaneRight.Columns("uko_R").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        DGVdaneRight.Columns("uko_R").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

        DGVdaneRight.Columns("uko_Nazwa").HeaderText = "Urządzenie fiskalne/terminale"
        ' 214:100 here against 200:100 on the left, so the name column takes slightly more of the
        ' free width than on the left.
        DGVdaneRight.Columns("uko_Nazwa").FillWeight = 214
        DGVdaneRight.Columns("uko_Komputer").HeaderText = "Komputer"
        DGVdaneRight.Columns("uko_Komputer").FillWeight = 100

        ustaw_wiersze()
    End Sub

    Private Sub urzadzenia_profil_load(ByVal IdPracownika As Integer)
        ' Only driver types 2 and 32 pass the WHERE clause, so uko_R is only ever 'DF' or 'TP';
        ' the other CASE branches yield nothing here. uko_S shows '---' for deleted
        ' configurations. uko_D comes from the employee's profile row, or bit 0 when there is
        ' none. The id is an Integer, so its ToString adds only digits to the SQL.
        Dim sQuery As String = "SELECT K.uko_Id, CASE WHEN uko_Usunieta=1 THEN '---' ELSE '' END as uko_S, CASE WHEN S.ust_Typ=1 THEN 'KF' WHEN S.ust_Typ=2 THEN 'DF' WHEN S.ust_Typ=8 THEN 'WE' WHEN S.ust_Typ=16 THEN 'BR' WHEN S.ust_Typ=32 THEN 'TP' END as uko_R,K.uko_Usunieta, S.ust_Typ, ISNULL ((SELECT ukp_Domyslna FROM dbo.uf_KonfiguracjaProfil WHERE ukp_KonfiguracjaId=K.uko_id AND ukp_UzytkId=" & IdPracownika.ToString & "),CAST (0 As bit)) As uko_D, K.uko_Nazwa+' ('+ U.uur_Nazwa +')' as uko_Nazwa, K.uko_Komputer FROM uf_Konfiguracja K INNER JOIN dbo.uf_Urzadzenie U ON K.uko_IdUrzadzenie=U.uur_id INNER JOIN dbo.uf_Sterownik S ON S.ust_Id=U.uur_IdSterownik WHERE S.ust_Typ IN (2,32) AND uko_Id "
        ' The shared query ends at "uko_Id". Two variants are built from it, IN and NOT IN the
        ' employee's profile configurations, and both are handed to ProfileLoad ending at
        ' "ukp_UzytkId=" with the subquery parenthesis still open.
        ProfileLoad(sQuery & "IN (SELECT ukp_KonfiguracjaId FROM uf_KonfiguracjaProfil WHERE ukp_UzytkId=", sQuery & " NOT IN (SELECT ukp_KonfiguracjaId FROM uf_KonfiguracjaProfil WHERE ukp_UzytkId=", "uko_Nazwa", "urządzeń")
        cmbMUF_Zmiana()
    End Sub
#End Region


    ''' <summary>
    ''' Menu entries call the button handler with the button as sender, so the button is highlighted
    ''' and the same mode switch runs as for a mouse click.
    ''' </summary>
    Private Sub ProfilowanieUrządzeńfiskalnychToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ProfilowanieUrządzeńfiskalnychToolStripMenuItem.Click
        bt_U_Fiskalne_Click(bt_U_Fiskalne, Nothing)
    End Sub

    Private Sub ProfilowanieKasToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ProfilowanieKasToolStripMenuItem.Click
        bt_U_Kasy_Click(bt_U_Kasy, Nothing)
    End Sub

    Private Sub ProfilowanieKasPrzyTworzeniuTransferówToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ProfilowanieKasTransferówToolStripMenuItem.Click
        bt_U_KasyTransfer_Click(bt_U_KasyTransfer, Nothing)
    End Sub

    Private Sub ProfilowanieTransoformacjiPodglądówKlawiszF9ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ProfilowanieiPodglądówF9ToolStripMenuItem.Click
        bt_U_F9Podgl_Click(bt_U_F9Podgl, Nothing)
    End Sub

    Private Sub ProfilowanieSłownikowToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ProfilowanieSlownikowToolStripMenuItem.Click
        bt_U_Slowniki_Click(bt_U_Slowniki, Nothing)
    End Sub

    Private Sub Right_KopiujDoSchowkaToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles Right_KopiujDoSchowkaToolStripMenuItem1.Click
        kopiuj_grid_do_schowka(DGVdaneRight, False)
    End Sub
    Private Sub left_KopiujDoSchowkaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles Left_KopiujDoSchowkaToolStripMenuItem.Click
        kopiuj_grid_do_schowka(DGVdaneLeft, False)
    End Sub

    ''' <summary>
    ''' sender is the button to highlight; Nothing leaves every button in the normal style.
    ''' WybranaOpcja selects the mode, 0–19; any other value falls through the Select and only
    ''' resets the buttons and panels.
    ''' </summary>
    Private Sub SetButtonPressed(Optional ByVal sender As Object = Nothing, Optional ByVal WybranaOpcja As Byte = 0)


        If zapisane = False Then
            If MsgBox("Nie zapisane są aktualne ustawienia. Kontynuować ?", MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.YesNo, "Profile GT") = MsgBoxResult.No Then Exit Sub
            ' Marked saved after confirmation, so the MN_ routine called below does not ask again.
            zapisane = True
        End If

        ' The loops cast every child control to Button, so these three panels must contain only
        ' buttons; any other control throws InvalidCastException.
        For Each bt As Button In PanelDwn_Inne.Controls
            bt.FlatStyle = FlatStyle.Standard
            bt.BackColor = SystemColors.Control
        Next bt
        For Each bt As Button In PanelDwn_Urz.Controls
            bt.FlatStyle = FlatStyle.Standard
            bt.BackColor = SystemColors.Control
        Next bt
        For Each bt As Button In PanelDwn_Osoba.Controls
            bt.FlatStyle = FlatStyle.Standard
            bt.BackColor = SystemColors.Control
        Next bt
        If (sender IsNot Nothing) Then
            Dim tempbut As Button = CType(sender, Button)
            tempbut.FlatStyle = FlatStyle.Flat
            tempbut.BackColor = Color.LightBlue
        End If

        LPanelFill_Down2_InfoFiskalna.Visible = False
        ' opcjaTbc must be set before the MN_ routine runs, because LPanelFill_Down2_ZAPISZ_Resize reads it
        ' when that routine positions the save button.
        opcjaTbc = WybranaOpcja

        ' The rozrachunki-to-magazyn info text is refreshed only for modes 2 and 10 (magazyny and
        ' their employee profiling) and follows konf.VBool4.
        If WybranaOpcja = 2 Or WybranaOpcja = 10 Then
            LPanelFill_Down2_NalMag.Visible = False
            If (konf.VBool4) Then
                tx_infoNalMag.Text = "Rozszerzenie ograniczenia widoczności rozrachunków do magazynu: WŁĄCZONE"
                tx_infoNalMag.ForeColor = Color.Green
            Else
                tx_infoNalMag.Text = "Rozszerzenie ograniczenia widoczności rozrachunków do magazynu: WYŁĄCZONE"
                tx_infoNalMag.ForeColor = Color.Black
            End If
        Else
            LPanelFill_Down2_NalMag.Visible = False
        End If

        ' Mode 18 (copying settings) swaps in the second employee combo and offers the
        ' source-database checkbox. Every other mode also hides the database link, so it cannot
        ' remain from mode 18.
        If WybranaOpcja = 18 Then
            cmb_Pracownik.Visible = False
            cmb_Pracownik2.Visible = True
            ch_SQLSrc.Visible = True
        Else
            cmb_Pracownik.Visible = True
            cmb_Pracownik2.Visible = False
            ch_SQLSrc.Visible = False
            lk_SQLSrc.Visible = False
        End If

        ' The set-default button and menu item appear only for the two fiscal-device modes, 8 and
        ' 16.
        If (WybranaOpcja = 8 OrElse WybranaOpcja = 16) Then
            bt_FiskUstawDomyslne.Visible = True
            UstawDomyslneMenuItem.Visible = True
        Else
            bt_FiskUstawDomyslne.Visible = False
            UstawDomyslneMenuItem.Visible = False
        End If

        ' Fits the combo into the top panel's second part with an 8-pixel margin. For example:
        ' width 800, splitter 300, combo at X 100 gives 800 − 300 − 100 − 8 = 392.
        cmb_Pracownik.Width = (PanelTop.Width - PanelTop.SplitterDistance) - cmb_Pracownik.Location.X - 8

        ' Modes 9–16 share MN_profilowanie_user, but the argument is not the mode order: 10→1,
        ' 11→5, 12→2, 13→6, 14→3, 15→4, 16→7.
        Select Case WybranaOpcja
            Case 0
                mn_START()
            Case 1
                MN_Zestawienia()
            Case 2
                MN_Magazyny()
            Case 3
                MN_magazyny_mm()
            Case 4
                MN_Kasy()
            Case 5
                MN_Kasy_Transfer()
            Case 6
                MN_TransformatyF9()
            Case 7
                MN_Slowniki()
            Case 8
                MN_UrzadzenFiskalnych()
            Case 9
                MN_profilowanie_user(0)
            Case 10
                MN_profilowanie_user(1)
            Case 11
                MN_profilowanie_user(5)
            Case 12
                MN_profilowanie_user(2)
            Case 13
                MN_profilowanie_user(6)
            Case 14
                MN_profilowanie_user(3)
            Case 15
                MN_profilowanie_user(4)
            Case 16
                MN_profilowanie_user(7)
            Case 17
                MN_Uprawnienia()
            Case 18
                MN_Kopiowanie_Ustawien()
            Case 19
                MN_Zbiorcze_Uprawnienia()
            Case Else

        End Select
    End Sub

    ''' <summary>
    ''' Button groups map to modes: bt_O_ buttons 0–8, bt_U_ buttons 9–16, bt_I_ buttons 17–19.
    ''' </summary>
    Private Sub bt_O_Start_Click(sender As Object, e As EventArgs) Handles bt_O_Start.Click
        SetButtonPressed(sender, 0)
    End Sub
    Private Sub bt_O_Zestwienia_Click(sender As Object, e As EventArgs) Handles bt_O_Zestwienia.Click
        SetButtonPressed(sender, 1)
    End Sub
    Private Sub bt_O_Magazyny_Click(sender As Object, e As EventArgs) Handles bt_O_Magazyny.Click
        SetButtonPressed(sender, 2)
    End Sub
    Private Sub bt_O_MagazynyMM_Click(sender As Object, e As EventArgs) Handles bt_O_MagazynyMM.Click
        SetButtonPressed(sender, 3)
    End Sub
    Private Sub bt_O_Kasy_Click(sender As Object, e As EventArgs) Handles bt_O_Kasy.Click
        SetButtonPressed(sender, 4)
    End Sub
    Private Sub bt_O_KasyTransfer_Click(sender As Object, e As EventArgs) Handles bt_O_KasyTransfer.Click
        SetButtonPressed(sender, 5)
    End Sub
    Private Sub bt_O_F9Podgl_Click(sender As Object, e As EventArgs) Handles bt_O_F9Podgl.Click
        SetButtonPressed(sender, 6)
    End Sub
    Private Sub bt_O_Slowniki_Click(sender As Object, e As EventArgs) Handles bt_O_Slowniki.Click
        SetButtonPressed(sender, 7)
    End Sub
    Private Sub bt_O_Fiskalne_Click(sender As Object, e As EventArgs) Handles bt_O_Fiskalne.Click
        SetButtonPressed(sender, 8)
    End Sub

    Private Sub bt_U_Zestaw_Click(sender As Object, e As EventArgs) Handles bt_U_Zestaw.Click
        SetButtonPressed(sender, 9)
    End Sub
    Private Sub bt_U_Magazyn_Click(sender As Object, e As EventArgs) Handles bt_U_Magazyn.Click
        SetButtonPressed(sender, 10)
    End Sub
    Private Sub bt_U_MagazynMM_Click(sender As Object, e As EventArgs) Handles bt_U_MagazynMM.Click
        SetButtonPressed(sender, 11)
    End Sub
    Private Sub bt_U_Kasy_Click(sender As Object, e As EventArgs) Handles bt_U_Kasy.Click
        SetButtonPressed(sender, 12)
    End Sub
    Private Sub bt_U_KasyTransfer_Click(sender As Object, e As EventArgs) Handles bt_U_KasyTransfer.Click
        SetButtonPressed(sender, 13)
    End Sub
    Private Sub bt_U_F9Podgl_Click(sender As Object, e As EventArgs) Handles bt_U_F9Podgl.Click
        SetButtonPressed(sender, 14)
    End Sub
    Private Sub bt_U_Slowniki_Click(sender As Object, e As EventArgs) Handles bt_U_Slowniki.Click
        SetButtonPressed(sender, 15)
    End Sub
    Private Sub bt_U_Fiskalne_Click(sender As Object, e As EventArgs) Handles bt_U_Fiskalne.Click
        SetButtonPressed(sender, 16)
    End Sub

    Private Sub bt_I_Upraw_Click(sender As Object, e As EventArgs) Handles bt_I_Upraw.Click
        SetButtonPressed(sender, 17)
    End Sub
    Private Sub bt_I_KopiowUstaw_Click(sender As Object, e As EventArgs) Handles bt_I_KopiowUstaw.Click
        SetButtonPressed(sender, 18)
    End Sub
    Private Sub bt_I_ZbiorczeUpr_Click(sender As Object, e As EventArgs) Handles bt_I_ZbiorczeUpr.Click
        SetButtonPressed(sender, 19)
    End Sub
#End Region

#Region "Wygod"

    Private Sub RPanelFill_Down_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles RPanelFill_Down.Resize
        If RPanelFill_Down.Visible Then
            ' "/" yields a Double, which is rounded to even when converted to an Integer. For
            ' example, a panel 301 wide and a button 100 wide give 100.5, and the button is placed
            ' at X 100.
            bt_Rend.Location = New Point((RPanelFill_Down.Width - bt_Rend.Width) / 2, bt_Rend.Location.Y)
        End If
    End Sub

    Private Sub LPanelFill_Down2_ZAPISZ_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles LPanelFill_Down2_ZAPISZ.Resize
        ' And binds tighter than Or, so this reads (1..16) Or 18. Modes 0, 17 and 19 instead place
        ' the button at a fixed fraction of the width, truncated by Int; width 900 puts it at X
        ' 97.
        If opcjaTbc > 0 And opcjaTbc < 17 Or opcjaTbc = 18 Then
            bt_Lok.Location = New Point((LPanelFill_Down2_ZAPISZ.Width - bt_Lok.Width) / 2, 10)
        Else
            bt_Lok.Location = New Point(Int(0.10864745011086474 * LPanelFill_Down2_ZAPISZ.Width), 10)
        End If
    End Sub

    Private Sub mnuROdwrocZaznaczenie_Click(sender As System.Object, e As System.EventArgs) Handles mnuROdwrocZaznaczenie.Click
        Dim zaznaczone As Boolean
        Dim row As DataGridViewRow
        For Each row In DGVdaneRight.Rows
            ' A DBNull check value counts as unchecked, so it becomes True after the inversion.
            If IsDBNull(row.Cells("uz_check").Value) = True Then
                zaznaczone = False
            Else
                zaznaczone = CBool(row.Cells("uz_check").Value)
            End If
            zaznaczone = Not zaznaczone
            row.Cells("uz_check").Value = zaznaczone
        Next
        ' Only column index 1 is redrawn, so the visible refresh assumes uz_check sits at that
        ' index.
        For i As Integer = 0 To DGVdaneRight.Rows.Count - 1
            DGVdaneRight.UpdateCellValue(1, i)
        Next
    End Sub

    Private Sub mnuROdzanaczWszystko_Click(sender As System.Object, e As System.EventArgs) Handles mnuROdzanaczWszystko.Click
        For Each row As DataGridViewRow In DGVdaneRight.Rows
            ' Setting False directly avoids the DBNull test; the same column-1 redraw follows.
            row.Cells("uz_check").Value = False
        Next
        For i As Integer = 0 To DGVdaneRight.Rows.Count - 1
            DGVdaneRight.UpdateCellValue(1, i)
        Next
    End Sub

#End Region

#Region "Słowniki"
    ''' <summary>
    ''' The editor runs modally. DtOddzial is re-read whatever the user did there, so other views
    ''' see any added or changed branches.
    ''' </summary>
    Private Sub mnu_sl_Oddzial_Click(sender As System.Object, e As System.EventArgs) Handles mnu_sl_Oddzial.Click
        Dim fm_Oddzial As New fm_SlownikEdit
        fm_Oddzial.sSlownik = "oddziałów firmy"
        fm_Oddzial.sSQLSelect = "SELECT so_id, so_Symbol, so_Nazwa, so_Opis, so_Aktywny, so_Symbol+' - '+so_Nazwa as so_Dane FROM dbo.sl_Oddzialy ORDER BY so_symbol"
        fm_Oddzial.sTblSQL = "sl_Oddzialy"
        fm_Oddzial.sColId = "so_id"
        fm_Oddzial.sColDane = "so_Dane"
        ' iJakiSlownik 1 here and 2 for user groups tells the same editor which dictionary it is
        ' editing.
        fm_Oddzial.iJakiSlownik = 1
        fm_Oddzial.ShowDialog()
        fm_Oddzial.Close()
        fm_Oddzial.Dispose()
        Dim bRezult As Boolean
        sql_Select(Myconn.SqlConn, bRezult, DtOddzial, "SELECT so_id, so_symbol, so_Nazwa, so_Opis, so_symbol+' - '+so_nazwa as so_dane, so_Aktywny FROM dbo.sl_Oddzialy", "Błąd odczytu danych oddziałów.", Nothing, 1500, Nothing)
    End Sub


    Private Sub mnu_sl_GrupaUzytk_Click(sender As Object, e As EventArgs) Handles mnu_sl_GrupaUzytk.Click
        Dim fm_GrupaUzytk As New fm_SlownikEdit
        fm_GrupaUzytk.sSlownik = "grupy użytkowników"
        fm_GrupaUzytk.sSQLSelect = "SELECT ug_Id, ug_Nazwa FROM dbo.sl_GrupaUz ORDER BY ug_Nazwa"
        fm_GrupaUzytk.sTblSQL = "sl_GrupaUz"
        fm_GrupaUzytk.sColId = "ug_Id"
        fm_GrupaUzytk.sColDane = "ug_Nazwa"
        fm_GrupaUzytk.iJakiSlownik = 2
        fm_GrupaUzytk.ShowDialog()
        fm_GrupaUzytk.Close()
        fm_GrupaUzytk.Dispose()

        ' An already-initialised combo is finished before it is re-initialised with the reloaded
        ' groups.
        If cmbMGrupaUzytk IsNot Nothing AndAlso cmbMGrupaUzytk.Zainicjowany Then cmbMGrupaUzytk.Zakoncz()

        Dim rez As Boolean = sql_Select(Myconn.SqlConn, True, DtGrupaUzytk, "SELECT ug_Id, ug_Nazwa FROM dbo.sl_GrupaUz ORDER BY ug_Nazwa", "Błąd odczytu danych Grup Użytkowników.", Nothing, 1500, Nothing)
        ' rez turns False if the query, Init or Dodaj fails. The employee reload and the change
        ' handler then both stay skipped.
        If rez AndAlso cmbMGrupaUzytk.Init(lk_GrupaPrac, False, "", True, "(brak)", False) Then
            rez = cmbMGrupaUzytk.Dodaj(DtGrupaUzytk, "ug_Id", "ug_Nazwa", 0, "ug_Nazwa")
        Else
            rez = False
        End If
        If rez Then load_cmb_mgx_pracownicy(-9898, False)
        ' ZmianaDefMagKasa is attached only after a successful rebuild, so it runs when the group
        ' choice changes.
        If rez Then cmbMGrupaUzytk.DodajUruchomienieProceduryPoZmianieWyboru(AddressOf ZmianaDefMagKasa)

    End Sub

    Private Sub ch_SQLSrc_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles ch_SQLSrc.CheckedChanged
        Try

            ' Any open secondary connection is closed, its pool is cleared and it is disposed
            ' before being replaced. Errors during this teardown are ignored, so a new MyConn2 is
            ' always created.
            If MyConn2 IsNot Nothing AndAlso MyConn2.SqlConn IsNot Nothing Then

                If MyConn2.SqlConn.State = ConnectionState.Open Then
                    MyConn2.SqlConn.Close()
                    SqlClient.SqlConnection.ClearPool(MyConn2.SqlConn)
                    MyConn2.SqlConn.Dispose()
                End If
            End If
        Catch ex As Exception

        End Try
        MyConn2 = New StructBazaSQL_NonCOM
        '------jeżeli to nie jest wersja do pisania (licencja Demo) to nie wolno kopiować danych-------
        If WersjaDoPisania = False AndAlso ch_SQLSrc.Checked = True AndAlso LicInfo.WersjaDemo Then
            blad("W wersji DEMO opcja kopiowania danych z innej bazy nie jest dostępna", Nothing, Nothing, Nothing)
            ' Setting Checked from inside its own handler raises CheckedChanged again. That nested
            ' run rebuilds MyConn2, hides the link and reloads employees before this call goes on
            ' with the box unchecked.
            ch_SQLSrc.Checked = False
            lk_SQLSrc.Visible = False
        Else
            lk_SQLSrc.Visible = ch_SQLSrc.Checked
            lk_SQLSrc.Enabled = ch_SQLSrc.Checked
        End If
        ' Ticking the box opens the database picker at once. Unticking reloads employees with True
        ' and resets the link caption.
        If ch_SQLSrc.Checked Then
            lk_SQLSrc_LinkClicked(Nothing, Nothing)
        Else
            load_cmb_mgx_pracownicy(-9898, True)
            lk_SQLSrc.Text = "Wybierz bazę SQL"
        End If
        ' Runs after both branches, so the left grid always matches the final checkbox state.
        jakie_kopiowac_ustawienia(DGVdaneLeft, ch_SQLSrc.Checked)
    End Sub

    Private Sub bt_I_Oddzialy_Click(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' On success the link shows the chosen database's entity name and the employee list is
    ''' reloaded. On cancel, the caption is reset and employees reloaded only when MyConn2 is
    ''' missing, not initialised or has no connection. A working earlier choice is kept unchanged.
    ''' </summary>
    Private Sub lk_SQLSrc_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lk_SQLSrc.LinkClicked
        Dim fm_WybSQL As New fm_WybierzBazeSQL
        fm_WybSQL.ShowDialog(Me)
        If fm_WybSQL.bWynik Then
            lk_SQLSrc.Text = MyConn2.GTNazwaPodmiotu
            load_cmb_mgx_pracownicy(-9898, True)
        ElseIf MyConn2 Is Nothing OrElse (Not MyConn2.InitOK) OrElse MyConn2.SqlConn Is Nothing Then
            lk_SQLSrc.Text = "Wybierz bazę SQL"
            load_cmb_mgx_pracownicy(-9898, True)
        End If
        fm_WybSQL.Close()
        fm_WybSQL.Dispose()
    End Sub

#End Region
End Class
