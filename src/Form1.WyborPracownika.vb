' Lets the user pick an employee and reloads the panels for the current mode (opcje), shows that
' employee's default till, warehouse and group, sets up the mode that copies one employee's
' settings to others, and builds the row filters for the left and right grids. Most work starts
' from cmb_Pracownik_SelectedIndexChanged, which first checks the shared loaded and zapisane flags
' and then picks a loader for opcje. The shared DataTables hold the state: DtPracownicy rows match
' the items of cmb_Pracownik by index, and DtLeft and DtRight are what ustaw_filtr and
' ustaw2_filtr filter. The employee lists are read with Wspolne_RALSAZA.sql_Select and bound to a
' grid by column position or by column name.
Partial Public Class Form1

    ''' <summary>
    ''' Gates the selection and filter handlers, so changes raised while controls are still being
    ''' filled do nothing until this is True.
    ''' </summary>
    Public Shared loaded As Boolean
    ''' <summary>
    ''' Index in cmb_Pracownik to go back to when the user cancels a switch with unsaved changes;
    ''' only the UrzFiskUsr branch updates it here.
    ''' </summary>
    Public Shared pracIdx As Integer
    ''' <summary>
    ''' Search text for the left grid, added as a Like clause on Zst_Nazwa; ustaw_filtr calls Trim
    ''' on it, so it must hold a string.
    ''' </summary>
    Public Shared left_filtr_f8 As String
    ''' <summary>
    ''' Search text for the right grid, used by ustaw2_filtr in the same way and only in
    ''' ZestawieniaUsr mode.
    ''' </summary>
    Public Shared right_filtr_f8 As String
#Region "kopiowanie ustawien uzytkownika"


    ''' <summary>
    ''' Switches the form into settings-copy mode: the pattern employee is picked in cmb_Pracownik2,
    ''' the setting kinds are ticked in the left grid and the target employees in the right grid.
    ''' </summary>
    Private Sub MN_Kopiowanie_Ustawien()
        ' Goes ahead when the settings are saved, or when the user answers anything other than No;
        ' the default button is the second one (No).
        If zapisane OrElse MsgBox("Nie zapisane są aktualne ustawienia. Kontynuować ?", MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, "Profile GT") <> MsgBoxResult.No Then
            filtry_vis_off()
            wylacz_linki(2)
            LPanelFill_Top.Visible = True
            LPanelFill_Top_F8.Visible = False
            LPanelFill_Top_Filtr.Visible = False
            LPanelFill_Fill.Visible = True
            LPanelFill_Down2_ZAPISZ.Visible = True
            LPanelFill_Down2_Zaznacz.Visible = True

            RPanelFill_Top.Visible = True
            RPanelFill_Top_F8.Visible = False
            RPanelFill_Top_Filtr.Visible = False
            RPanelFill_Left.Visible = True
            RPanelFill_Fill.Visible = True
            RPanelFill_Down.Visible = True
            RPanelFill_Down2_Zaznacz.Visible = True

            ' The splitters are set as fixed fractions of the current panel widths, so the layout
            ' scales with the window size.
            PanelTop.SplitterDistance = Int(PanelTop.Width * 0.38306451612903225)
            PanelFill.SplitterDistance = Int(PanelFill.Width * 0.45463709677419356)
            DGVdaneLeft.ContextMenuStrip = left_context_clippboard
            DGVdaneRight.ContextMenuStrip = right_context_clippboard
            DGVdaneLeft.MultiSelect = True
            DGVdaneRight.MultiSelect = True
            RPanelFill_Top_Fiskalne.Visible = False
            LinkiPracownik(True, False, False)
            ' Lets the pending layout and visibility changes run before the employee combo is
            ' reloaded.
            System.Windows.Forms.Application.DoEvents()
            load_cmb_mgx_pracownicy(-9898, False)

            ' The new mode starts as saved, so entering it doesn't count as an unsaved change.
            zapisane = True
            ' cmb_Pracownik2_SelectedIndexChanged reloads only once opcje is KopiowanieUstawien,
            ' and that is set here, after load_cmb_mgx_pracownicy has run.
            opcje = opcjeEnum.KopiowanieUstawien
            bt_DodajProfilowanieWszystkie.Visible = False
            bt_DodajProfilowanie.Visible = False
            bt_UsunProfilowanie.Visible = False
            bt_UsunProfilowanieWszystkie.Visible = False
            bt_kopiuj.Visible = False

            bt_Lok.Text = "&Zapisz ustawienia"
            bt_Lok.Visible = True

            lb_cmb_Pracownik.Visible = True
            lb_cmb_Pracownik.Text = "Ustawienia wzorcowe," & Global.System.Environment.NewLine & "pracownik:"
            lb_ROpis.Text = "Skopiuj dla pracowników:"
            lb_LOpis.Text = "Co kopiować"
            lb_opis.Text = "Kopiowanie ustawień" & Global.System.Environment.NewLine & "pracowników"
            DGVdaneRight.EditMode = DataGridViewEditMode.EditOnKeystrokeOrF2
            DGVdaneRight.ReadOnly = False

            DGVdaneLeft.EditMode = DataGridViewEditMode.EditOnKeystrokeOrF2
            DGVdaneLeft.ReadOnly = False
            ' PokazTooltip is False, so no "no employee chosen" hint pops up when the mode first
            ' opens.
            DtPrcCpy = load_prac_dt("Nie wybrano pracownika....", DGVdaneRight, False, True)
            ' When ch_SQLSrc is checked, only the first two kinds of settings are offered (see
            ' jakie_kopiowac_ustawienia).
            jakie_kopiowac_ustawienia(DGVdaneLeft, ch_SQLSrc.Checked)
            cmb_Pracownik2.Location = New Point(170, cmb_Pracownik.Location.Y)
            ' The combo fills what is left of the left side of PanelTop, minus a 10-pixel margin;
            ' e.g. with PanelTop 1000 wide and the splitter at 383, the width is 1000-383-170-10 =
            ' 437.
            cmb_Pracownik2.Width = PanelTop.Width - PanelTop.SplitterDistance - cmb_Pracownik2.Location.X - 10


            cmb_Pracownik.Visible = False
            cmb_Pracownik2.Visible = True
            ' A narrow combo still opens a dropdown at least 291 pixels wide, so long names stay
            ' readable.
            If cmb_Pracownik2.Width < 291 Then
                cmb_Pracownik2.DropDownWidth = 291
            End If
            ' The resize handler is called directly with Nothing for both arguments, so it must not
            ' use sender or e.
            LPanelFill_Down2_ZAPISZ_Resize(Nothing, Nothing)
        End If
    End Sub

#End Region

#Region "changes"

    ''' <summary>
    ''' Each new pattern employee rebuilds the target list in copy mode and shows the hint if
    ''' nothing is selected.
    ''' </summary>
    Private Sub cmb_Pracownik2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_Pracownik2.SelectedIndexChanged
        If opcje = opcjeEnum.KopiowanieUstawien Then
            DtPrcCpy = load_prac_dt("Nie wybrano pracownika....", DGVdaneRight, True, True)
        End If

    End Sub

    ''' <summary>
    ''' Changing the default warehouse or till marks the settings unsaved only on tab option 17, the
    ''' only option where the links that edit them are enabled.
    ''' </summary>
    Private Sub ZmianaDefMagKasa()

        If opcjaTbc = 17 Then
            zapisane = False
        End If
    End Sub

    ''' <summary>
    ''' Reads the selected employee's default till, warehouse and group, plus two permission flags,
    ''' and shows them in the combos and labels.
    ''' </summary>
    Private Sub UstawDanePracownikaMagazynKasaUpr()
        Dim uz_id As Integer
        Dim DtDomyslnePrac As New DataTable
        If cmb_Pracownik.SelectedIndex > -1 Then
            ' The row in DtPracownicy is found by the combo's index, so the table rows and the
            ' combo items must stay in the same order.
            uz_id = CType(DtPracownicy.Rows(cmb_Pracownik.SelectedIndex).Item("uz_id"), Integer)
            ' A missing warehouse becomes -1 and a missing group becomes 0; ZmMag and ZmKas are 1
            ' only if the user has permission row 1025 or 1219 respectively.
            Dim sqlstring As String = "SELECT uz_id, uz_idKasy, ISNULL (uz_IdMagazynu,-1) as IdMag, ISNULL (uz_IdGrupy,0) as IdGrp, " & _
                    "CAST (ISNULL ((SELECT uzup_UprawId FROM dbo.pd_UzytkUpraw WHERE uzup_UzytkId=" & _
                    uz_id.ToString & " AND uzup_UprawId=1025),0) as bit) as ZmMag, " & _
                    "CAST (ISNULL ((SELECT uzup_UprawId FROM dbo.pd_UzytkUpraw WHERE uzup_UzytkId=" & uz_id.ToString() & _
                    " AND uzup_UprawId=1219),0) as bit) as ZmKas " & _
                    "FROM dbo.pd_Uzytkownik WHERE uz_id=" & uz_id.ToString

            ' The controls are filled only when the query succeeds and returns exactly one row,
            ' which is the case when uz_id exists.
            If Wspolne_RALSAZA.sql_Select(Myconn.SqlConn, True, DtDomyslnePrac, sqlstring, "Błąd odczytu danych domyślnych pracownika", Nothing, 1500, Nothing) AndAlso DtDomyslnePrac.Rows.Count = 1 Then
                Try
                    ' The till selection is cleared before a new one is chosen; a NULL till
                    ' becomes id 0.
                    cmbMKasa.CzyscWybor()
                    cmbMKasa.WybierzOpcjeID(If(IsDBNull(DtDomyslnePrac.Rows(0).Item("uz_idKasy")), 0, CInt(DtDomyslnePrac.Rows(0).Item("uz_idKasy"))))
                    cmbMmagazyn.WybierzOpcjeID(CInt(DtDomyslnePrac.Rows(0).Item("IdMag")))
                    cmbMGrupaUzytk.WybierzOpcjeID(CInt(DtDomyslnePrac.Rows(0).Item("IdGrp")))
                    lb_ZmianaKasy.Text = "Upr. Zmiana Kasy: " & If(CBool(DtDomyslnePrac.Rows(0).Item("ZmKas")), "TAK", "NIE")
                    lb_ZmianaMagazynu.Text = "Upr. Zmiana Magazynu: " & If(CBool(DtDomyslnePrac.Rows(0).Item("ZmMag")), "TAK", "NIE")
                    ' The edit links are enabled only on tab option 17; the UprawnieniaPracownika
                    ' branch of the selection handler turns the till and warehouse links back on
                    ' afterwards.
                    lk_DefKasa.Enabled = (opcjaTbc = 17)
                    lk_DefMagazyn.Enabled = (opcjaTbc = 17)
                    lk_GrupaPrac.Enabled = (opcjaTbc = 17)
                Catch ex As Exception
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reloads the panels for the current mode when another employee is picked, first asking before
    ''' it throws away unsaved changes.
    ''' </summary>
    Private Sub cmb_Pracownik_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_Pracownik.SelectedIndexChanged
        If loaded Then
            If Not zapisane Then
                ' Setting SelectedIndex back to pracIdx below raises this event again; this check
                ' makes that second call return at once, without asking again.
                If cmb_Pracownik.SelectedIndex = pracIdx Then
                    Return
                End If
                If MsgBox("Nie zapisane są aktualne ustawienia. Kontynuować ?", MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, "Profile GT") = MsgBoxResult.No Then
                    cmb_Pracownik.SelectedIndex = pracIdx
                    Return
                End If
            End If

            Select Case opcje
                ' These modes need no reload when the employee changes.
                Case opcjeEnum.Update, opcjeEnum.Delete, opcjeEnum.Insert, opcjeEnum.ZmianaUf, _
                    opcjeEnum.Enable, opcjeEnum.Disable, opcjeEnum.SMSTest, opcjeEnum.SendSMS
                Case opcjeEnum.ZestawieniaUsr
                    zestawienia_db()
                    UstawDanePracownikaMagazynKasaUpr()
                Case opcjeEnum.MagazynyUsr
                    magazyny_db()
                    UstawDanePracownikaMagazynKasaUpr()
                Case opcjeEnum.MagazynyMmUsr
                    magazyny_db_mm()
                    UstawDanePracownikaMagazynKasaUpr()
                Case opcjeEnum.KasyTransferUsr
                    kasy_trans_db()
                    UstawDanePracownikaMagazynKasaUpr()
                Case opcjeEnum.KasyUsr
                    kasy_db()
                    UstawDanePracownikaMagazynKasaUpr()
                ' Copy mode and ZbiorczeUprawnienia both rebuild the right-hand employee list with
                ' the tooltip shown; only copy mode passes CzyKopiowanieUstawien as True.
                Case opcjeEnum.KopiowanieUstawien
                    DtPrcCpy = load_prac_dt("Nie wybrano pracownika....", DGVdaneRight, True, True)
                Case opcjeEnum.ZbiorczeUprawnienia
                    DtPrcCpy = load_prac_dt("Nie wybrano pracownika....", DGVdaneRight, True, False)
                Case opcjeEnum.TransformatyF9Usr
                    transformacje_db()
                    UstawDanePracownikaMagazynKasaUpr()
                Case opcjeEnum.SlownikiUsr
                    slowniki_db()
                    UstawDanePracownikaMagazynKasaUpr()
                ' The links are enabled after UstawDanePracownikaMagazynKasaUpr has run, which
                ' overrides its opcjaTbc = 17 check, and zapisane is reset because the permissions
                ' were just reloaded.
                Case opcjeEnum.UprawnieniaPracownika
                    reload_uprawnienia()
                    UstawDanePracownikaMagazynKasaUpr()
                    lk_DefKasa.Enabled = True
                    lk_DefMagazyn.Enabled = True
                    zapisane = True
                Case opcjeEnum.UrzFiskUsr
                    ' Remembers the new index; with no selection (-1), device data is loaded for
                    ' employee id 0.
                    pracIdx = cmb_Pracownik.SelectedIndex
                    Dim IdPracownika As Integer
                    If pracIdx >= 0 Then
                        IdPracownika = DtPracownicy.Rows(pracIdx)("uz_id")
                    Else
                        IdPracownika = 0
                    End If

                    urzadzenia_db(IdPracownika, True)
                    cmbMUF_Zmiana()
                    UstawDanePracownikaMagazynKasaUpr()
                ' Object-profile modes pass a fixed number for each profile kind to
                ' profile_user_db and don't refresh the till and warehouse details.
                Case opcjeEnum.ZestawieniaObj
                    profile_user_db(0)
                Case opcjeEnum.MagazynyObj
                    profile_user_db(1)
                Case opcjeEnum.MagazynyMmObj
                    profile_user_db(5)
                Case opcjeEnum.KasyObj
                    profile_user_db(2)
                Case opcjeEnum.KasyTransferObj
                    profile_user_db(6)
                Case opcjeEnum.TransformatyF9Obj
                    profile_user_db(3)
                Case opcjeEnum.SlownikiObj
                    profile_user_db(4)
                Case opcjeEnum.UrzFiskObj
                    profile_user_db(7)
            End Select


        End If
    End Sub


#End Region

#Region "Filtry"


    ''' <summary>
    ''' Source tables for the left and right grids; the filter methods set only their
    ''' DefaultView.RowFilter, so the data itself is never changed.
    ''' </summary>
    Public Shared DtLeft As DataTable
    Public Shared DtRight As DataTable

    ''' <summary>
    ''' Builds the left grid's RowFilter from the checked type boxes, the F8 search text and, in
    ''' permissions mode, cmbMupraw.
    ''' </summary>
    Private Sub ustaw_filtr()

        Dim filtr As String = ""
        Dim filtr_dod As String = ""

        If loaded Then
            ' The checked types are joined with "or", so a row matching any checked type is shown.
            If ch_Sub.Checked Then filtr = "zst_sub='Sub'"
            If ch_Rew.Checked Then filtr = filtr & IIf(filtr.Length > 0, " or zst_Rew='Rew'", "zst_rew='Rew'")
            If ch_Rach.Checked Then filtr = filtr & IIf(filtr.Length > 0, " or zst_Rach='Rach'", "zst_rach='Rach'")
            If ch_Grat.Checked Then filtr = filtr & IIf(filtr.Length > 0, " or zst_Grat='Grat'", "zst_Grat='Grat'")
            If ch_mGrat.Checked Then filtr = filtr & IIf(filtr.Length > 0, " or zst_mGrat='mGrat'", "zst_mGrat='mGrat'")
            If ch_Gest.Checked Then filtr = filtr & IIf(filtr.Length > 0, " or zst_Gest='Gest'", "zst_Gest='Gest'")

            ' The search text is used only in ZbiorczeUprawnienia, ZestawieniaUsr and
            ' UprawnieniaPracownika modes, and is ANDed with the type clause when one exists.
            If Not String.IsNullOrEmpty(left_filtr_f8.Trim) AndAlso (opcje = opcjeEnum.ZbiorczeUprawnienia Or opcje = opcjeEnum.ZestawieniaUsr Or opcje = opcjeEnum.UprawnieniaPracownika) Then
                If Not String.IsNullOrEmpty(filtr) Then filtr_dod = "(" & filtr & ") AND "
                ' Quotes, percent signs, asterisks and brackets are stripped so the search text
                ' cannot end the Like literal early or make the pattern invalid. For example, with
                ' Sub and Rach checked and text "ab", the filter is
                ' "(zst_sub='Sub' or zst_rach='Rach') AND Zst_Nazwa Like '%ab%'".
                filtr = filtr_dod & "Zst_Nazwa Like '%" & left_filtr_f8.Trim.Replace("'", "").Replace("%", "").Replace("*", "").Replace("[", "").Replace("]", "") & "%'"
            End If

            ' With no type checked and no search text, "1=0" hides every row, not showing them
            ' all.
            If filtr = "" Then filtr = "1=0"

            ' Because filtr is never empty at this point, the permission clause is always ANDed
            ' onto it; e.g. no boxes, no text and id 1 give "(1=0) AND uz_check", which shows
            ' nothing.
            If opcje = opcjeEnum.UprawnieniaPracownika Then

                If Not String.IsNullOrEmpty(filtr) Then filtr_dod = "(" & filtr & ") AND "
                ' Id -1 keeps every row, 1 keeps checked rows and 2 keeps unchecked ones; any
                ' other id leaves filtr as built above.
                Select Case cmbMupraw.WybraneId
                    Case -1
                        filtr = filtr_dod & "(1=1)"
                    Case 1
                        filtr = filtr_dod & "uz_check"
                    Case 2
                        filtr = filtr_dod & "NOT uz_check"
                End Select
            End If
            DtLeft.DefaultView.RowFilter = filtr
        End If
    End Sub
    ''' <summary>
    ''' Same as ustaw_filtr for the right grid with the ch2_ boxes, but the search text is used only
    ''' in ZestawieniaUsr mode and there is no permission clause.
    ''' </summary>
    Private Sub ustaw2_filtr()
        Dim filtr As String = ""
        Dim filtr_dod As String = ""

        If loaded Then
            If ch2_Sub.Checked Then filtr = "zst_sub='Sub'"
            If ch2_Rew.Checked Then filtr = filtr & IIf(filtr.Length > 0, " or zst_Rew='Rew'", "zst_rew='Rew'")
            If ch2_Rach.Checked Then filtr = filtr & IIf(filtr.Length > 0, " or zst_Rach='Rach'", "zst_rach='Rach'")
            If ch2_Grat.Checked Then filtr = filtr & IIf(filtr.Length > 0, " or zst_Grat='Grat'", "zst_Grat='Grat'")
            If ch2_mGrat.Checked Then filtr = filtr & IIf(filtr.Length > 0, " or zst_mGrat='mGrat'", "zst_mGrat='mGrat'")
            If ch2_Gest.Checked Then filtr = filtr & IIf(filtr.Length > 0, " or zst_Gest='Gest'", "zst_Gest='Gest'")

            If Not String.IsNullOrEmpty(right_filtr_f8.Trim) AndAlso (opcje = opcjeEnum.ZestawieniaUsr) Then
                If Not String.IsNullOrEmpty(filtr) Then filtr_dod = "(" & filtr & ") AND "
                filtr = filtr_dod & "Zst_Nazwa Like '%" & right_filtr_f8.Trim.Replace("'", "").Replace("%", "").Replace("*", "").Replace("[", "").Replace("]", "") & "%'"
            End If
            ' An empty filter again becomes "1=0", which hides every row of DtRight.
            If filtr = "" Then filtr = "1=0"

            DtRight.DefaultView.RowFilter = filtr
        End If
    End Sub

    ''' <summary>
    ''' Any of the six left-hand type checkboxes reapplies the left filter.
    ''' </summary>
    Private Sub ch_LeftFiltrChange(sender As Object, e As EventArgs) Handles ch_Sub.CheckedChanged, ch_mGrat.CheckedChanged, ch_Grat.CheckedChanged, ch_Rew.CheckedChanged, ch_Rach.CheckedChanged, ch_Gest.CheckedChanged
        ustaw_filtr()
    End Sub


    ''' <summary>
    ''' Employee list behind cmb_Pracownik, indexed by SelectedIndex.
    ''' </summary>
    Public Shared DtPracownicy As DataTable
    ''' <summary>
    ''' Target-employee list shown in the right grid, with a check column for marking which
    ''' employees get the copy.
    ''' </summary>
    Public Shared DtPrcCpy As DataTable

#End Region

#Region "iteracje z baza danych"
    ''' <summary>
    ''' Loads all employees except one into DGVPanel with an unticked check column, and returns the
    ''' table, or Nothing if the query fails.
    ''' </summary>
    Private Function load_prac_dt(ByVal InfoTooltip As String, ByRef DGVPanel As DataGridView, ByVal PokazTooltip As Boolean, ByVal CzyKopiowanieUstawien As Boolean) As DataTable
        Dim dtListaPrac As New DataTable
        Dim pracId As String
        ' In copy mode the excluded id is always -1; cmb_Pracownik2 only decides whether the hint
        ' is shown.
        If CzyKopiowanieUstawien Then
            If Not (cmb_Pracownik2.SelectedIndex >= 0) Then
                If PokazTooltip Then Wspolne_RALSAZA.TipShowUni(bt_kopiuj, ToolTip1, InfoTooltip, True, 1.5D)
            End If
            pracId = -1
        Else
            If (cmb_Pracownik.SelectedIndex >= 0) Then
                pracId = DtPracownicy.Rows(cmb_Pracownik.SelectedIndex).Item("uz_id").ToString.Trim
            Else
                If PokazTooltip Then Wspolne_RALSAZA.TipShowUni(bt_kopiuj, ToolTip1, InfoTooltip, True, 1.5D)
                pracId = -1
            End If
        End If


        ' Every row starts unticked; employees with uz_status 0 get a "--- " prefix, and rows are
        ' sorted by status, then by surname and first name.
        Dim sqlstring As String = "SELECT uz_id, cast (0 as bit) as uz_check, CASE WHEN uz_status=0 THEN '--- '+uz_Nazwisko+' '+uz_Imie ELSE uz_Nazwisko+' '+uz_Imie END as uz_prc " & _
                                  "from pd_uzytkownik WHERE uz_id<>" & pracId & " ORDER BY uz_status,uz_nazwisko+' '+uz_imie"

        ' On failure DGVPanel keeps its previous DataSource.
        If Not Wspolne_RALSAZA.sql_Select(Myconn.SqlConn, True, dtListaPrac, sqlstring, "Błąd ustawienia odczytu danych pracownikow.", Nothing, 1500, Nothing) Then
            Return Nothing
        Else
            ' Columns are set by position, so the SELECT must keep the order uz_id, uz_check,
            ' uz_prc.
            DGVPanel.DataSource = dtListaPrac
            DGVPanel.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            DGVPanel.Columns(0).Visible = False
            DGVPanel.Columns(1).HeaderText = "Wybór"
            DGVPanel.Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            DGVPanel.Columns(1).Resizable = DataGridViewTriState.[NotSet]
            DGVPanel.Columns(1).Width = 60
            DGVPanel.Columns(1).ReadOnly = False
            DGVPanel.Columns(1).Visible = True

            DGVPanel.Columns(2).ReadOnly = True
            DGVPanel.Columns(2).HeaderText = "Nazwisko i imię"

            Return dtListaPrac
        End If

    End Function

    ''' <summary>
    ''' Reloads all employees, plus uz_status, into the shared DtRight and binds it to the grid,
    ''' setting the columns up by name.
    ''' </summary>
    Private Function load_prac_dt_bezwar(ByVal dane As DataGridView, Optional Z_Szefem As Boolean = True) As DataTable
        Dim sqlstring As String = "SELECT uz_id, cast (0 as bit) as uz_check, CASE WHEN uz_status=0 THEN '--- '+uz_Nazwisko+' '+uz_Imie ELSE uz_Nazwisko+' '+uz_Imie END as uz_prc, uz_status FROM pd_uzytkownik "
        If Not Z_Szefem Then sqlstring += "WHERE uz_id<>1 " ' to jest moje, jest to szef wg serwisu, zbiorczo nie powinien byc edytowany
        sqlstring += "ORDER BY uz_status,uz_nazwisko+' '+uz_imie"
        ' The rows go into DtRight itself, so ustaw2_filtr works on this same table.
        If Not Wspolne_RALSAZA.sql_Select(Myconn.SqlConn, True, DtRight, sqlstring, "Błąd ustawienia odczytu danych pracownikow.", Nothing, 1500, Nothing) Then
            Return Nothing
        Else

            dane.DataSource = DtRight
            dane.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            dane.Columns("uz_id").Visible = False
            dane.Columns("uz_check").Visible = True
            dane.Columns("uz_check").HeaderText = "Wybierz"
            dane.Columns("uz_check").AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            dane.Columns("uz_check").Resizable = DataGridViewTriState.[NotSet]
            dane.Columns("uz_check").Width = 50
            dane.Columns("uz_check").ReadOnly = False

            dane.Columns("uz_prc").ReadOnly = True
            dane.Columns("uz_prc").HeaderText = "Nazwisko i imię"

            dane.Columns("uz_status").Visible = False

            ' Called after binding, so it sees the new employee rows.
            cmbMprac_Zmiana()

            Return DtRight
        End If

    End Function


    ''' <summary>
    ''' Fills the grid with one tickable row for each kind of setting that can be copied; the row id
    ''' is the index in uslugi.
    ''' </summary>
    Private Sub jakie_kopiowac_ustawienia(ByVal dane As DataGridView, ByVal CzyZewnetrznaBaza As Boolean)
        Dim dtProfile As New DataTable
        Dim i As Byte
        Dim opis0 As String = "Uprawnienia"
        Dim opis1 As String = "Ustawienia List i Gridów"
        Dim opis2 As String = "Profile Zestawień"
        Dim opis3 As String = "Profile Magazynów"
        Dim opis4 As String = "Profile Magazynów MM"
        Dim opis5 As String = "Profile Kas"
        Dim opis6 As String = "Profile Kas Transfer"
        Dim opis7 As String = "Profile Podglądów (F9)"
        Dim opis8 As String = "Profile Słowników"
        Dim opis9 As String = "Profile Urządzeń fisklanych/zewnętrznych"

        Dim uslugi() As String = {opis0, opis1, opis2, opis3, opis4, opis5, opis6, opis7, opis8, opis9}

        ' "WHERE 1=0" returns no rows, only the three typed columns, which gives an empty table to
        ' add rows to by hand.
        Dim sqlstring As String = "SELECT 0 as id, cast (0 as bit) as uz_check, '' as Opis WHERE 1=0"
        Dim Row As DataRow

        If Wspolne_RALSAZA.sql_Select(Myconn.SqlConn, True, dtProfile, sqlstring, "Błąd ustawienia odczytu danych pracownikow.", Nothing, 1500, Nothing) Then

            ' The Exit For runs after row 1 is added, so an external source gives two rows (ids 0
            ' and 1) and otherwise all ten are added.
            For i = 0 To uslugi.Length - 1
                Row = dtProfile.NewRow()
                Row("id") = i
                Row("uz_check") = 0
                Row("opis") = uslugi(i)
                dtProfile.Rows.Add(Row)
                If CzyZewnetrznaBaza AndAlso i > 0 Then Exit For
            Next

            ' The AutoSizeColumnsMode below is set on DGVdaneLeft, not on the dane argument; the
            ' column setup is by position: id, check, description.
            dane.DataSource = dtProfile
            DGVdaneLeft.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill

            dane.Columns(0).Visible = False
            dane.Columns(1).Visible = True
            dane.Columns(1).HeaderText = "Wybór"
            dane.Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            dane.Columns(1).Resizable = DataGridViewTriState.[NotSet]
            dane.Columns(1).Width = 60
            dane.Columns(1).ReadOnly = False
            dane.Columns(2).ReadOnly = True
            dane.Columns(2).HeaderText = "Jakie kopiować ustawienia"
        End If
    End Sub


#End Region

#Region "deklaracja kontrolek"


#End Region
End Class
