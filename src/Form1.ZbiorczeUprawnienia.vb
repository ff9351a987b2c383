' Manages the main form's bulk permission mode and replaces the user links stored for one object.
' The shared field opcje selects the current mode. MN_Zbiorcze_Uprawnienia sets it and fills
' DtLeft with permissions. bt_Zabierz_Click then reads the checked rows of both grids.
' zapisz_profil_pozycja and bt_Zabierz_Click each write through the shared Myconn.SqlConn inside
' their own transaction. Demo and DemoIdPrac limit those writes to one employee. The zapisane flag
' records whether the on-screen state has been saved; MN_Zbiorcze_Uprawnienia asks the user before
' discarding unsaved changes.
Imports System.Drawing.Printing
Imports System.Data.SqlClient

Partial Public Class Form1

    ''' <summary>
    ''' Replaces the whole user list of one object. All links for PozId are deleted (in demo mode only
    ''' DemoIdPrac's), then one row is inserted per user in DtLeft, all in one transaction. An unsupported opcje returns False
    ''' before the database is touched.
    ''' </summary>
    Private Function zapisz_profil_pozycja(ByVal PozId As String) As Boolean
        ' Starts as True and is cleared only by the fiscal rollback branch or the Catch, so it
        ' reflects whether the transaction was committed.
        Dim PoprawnyZapis As Boolean = True
        Dim TransSql As SqlTransaction = Nothing
        Dim Command As New SqlCommand

        Dim tb_profil As String
        Dim RekPf_Usr As String = "pf_idUzytkownika"
        Dim RekPf_Obj As String = "pf_idObiektu"
        ' Picks the profile table for the current mode. Only UrzFiskObj also switches the two
        ' column names, because its table uses different column names.
        Select Case opcje
            Case opcjeEnum.ZestawieniaObj
                tb_profil = "zst_EwidProfil"
            Case opcjeEnum.MagazynyObj
                tb_profil = "sl_MagazynProfil"
            Case opcjeEnum.KasyObj
                tb_profil = "dks_KasaProfil"
            Case opcjeEnum.TransformatyF9Obj
                tb_profil = "gt_TransformacjaProfil"
            Case opcjeEnum.SlownikiObj
                tb_profil = "sl__SlownikProfil"
            Case opcjeEnum.MagazynyMmObj
                tb_profil = "sl_MagazynPrzesunieciaProfil"
            Case opcjeEnum.KasyTransferObj
                tb_profil = "dks_KasaTransferProfil"
            Case opcjeEnum.UrzFiskObj
                tb_profil = "uf_KonfiguracjaProfil"
                RekPf_Usr = "ukp_UzytkId"
                RekPf_Obj = "ukp_KonfiguracjaId"
            Case Else
                Return False
        End Select
        'usuniecie profilu dla pozycji
        Dim zachowaj_filtr As String = DtLeft.DefaultView.RowFilter
        ' The filter saved on the line above is restored near the end, whether the save succeeded
        ' or not, so the user's view of the grid is unchanged afterwards.
        DtLeft.DefaultView.RowFilter = ""
        Try
            TransSql = Myconn.SqlConn.BeginTransaction
            With Command
                .Connection = Myconn.SqlConn
                .CommandTimeout = 1300
                .Transaction = TransSql
                .CommandType = CommandType.Text
                ' The delete must run before the inserts so the stored links end up equal to
                ' DtLeft. Table and column names cannot be parameters, so they come from the fixed
                ' Select Case values above. In demo mode only the DemoIdPrac link is replaced.
                .CommandText = "DELETE FROM dbo." & tb_profil & " WHERE " & RekPf_Obj & " = @PozId" & If(Demo, " AND " & RekPf_Usr & "=@DemoIdPrac", "")
                .Parameters.AddWithValue("@PozId", PozId)
                ' Both parameters are added unconditionally. When Demo is False the command text
                ' never references @DemoIdPrac.
                .Parameters.AddWithValue("@DemoIdPrac", DemoIdPrac)
                .ExecuteNonQuery()


                ' The loop reuses the same command and transaction, so every insert is committed
                ' or rolled back together with the delete above.
                For Each row As DataRow In DtLeft.Rows
                    ' In demo mode, a row whose first column differs from DemoIdPrac is skipped.
                    ' Outside demo mode, every row is inserted.
                    If Not (Demo And (row(0) <> DemoIdPrac)) Then
                        .Parameters.Clear()
                        .Parameters.AddWithValue("@PozId", PozId)
                        ' Column 0 of DtLeft holds the user id. It is trimmed before being bound.
                        .Parameters.AddWithValue("@UzId", row(0).ToString.Trim)
                        If opcje = opcjeEnum.UrzFiskObj Then
                            ' The default flag is written as a literal 1 or 0 taken from the row's
                            ' uko_D column. If uko_D held DBNull, CBool would throw, and the Catch
                            ' below would roll back everything.
                            .CommandText = "INSERT INTO dbo.uf_KonfiguracjaProfil (ukp_UzytkId, ukp_KonfiguracjaId,ukp_Domyslna) VALUES (@UzId,@PozId," & If(CBool(row("uko_D")), "1", "0") & ")"
                        Else
                            .CommandText = "INSERT INTO dbo." & tb_profil & " (" & RekPf_Obj & ", " & RekPf_Usr & ") VALUES (@PozId,@UzId)"
                        End If

                        .ExecuteNonQuery()
                    End If
                Next

                ' For fiscal devices, the default-device update runs inside the same transaction
                ' before the commit. If it fails, the delete and all inserts are undone as well.
                If opcje = opcjeEnum.UrzFiskObj Then
                    If UstawDomyslnaFiskalna(TransSql) Then
                        TransSql.Commit()
                        profile_user_db(7)
                        LPanelFill_Down2_InfoFiskalna.Visible = True
                        FiskalnaTicks = 0
                        Timer_InfoFiskalna.Enabled = True
                    Else
                        TransSql.Rollback()
                        PoprawnyZapis = False
                    End If
                Else
                    TransSql.Commit()
                End If
            End With

        Catch ex As Exception
            ' TransSql is still Nothing if BeginTransaction itself threw, so Rollback is only
            ' attempted once a transaction exists.
            If Not TransSql Is Nothing Then
                TransSql.Rollback()
            End If
            blad("Błąd zapisu danych profilu.", ex, Nothing, Nothing)
            PoprawnyZapis = False
        End Try
        ' Cleanup and the return value are set on every path that got past the Select Case,
        ' including failures.
        Command.Dispose()
        DtLeft.DefaultView.RowFilter = zachowaj_filtr
        zapisz_profil_pozycja = PoprawnyZapis

        ' The tip and the zapisane flag are set only when the save was committed.
        If PoprawnyZapis Then
            tipshow(bt_Lok, "Zapisane....")
            zapisane = True
        End If
    End Function

    Private Function UstawDomyslnaFiskalna(ByVal trans As SqlTransaction) As Boolean
        ' Marks ukp_Domyslna=1 for each user who has exactly one configuration row and no row
        ' already marked default. For example, user A with one row flagged 0 becomes 1. User B
        ' with two rows flagged 0 is left alone because COUNT is 2. User C whose single row is
        ' already 1 is excluded by the NOT IN.
        Dim ZapytanieSql As String = "UPDATE dbo.uf_KonfiguracjaProfil SET ukp_Domyslna=1 WHERE ukp_UzytkId IN (" &
            "SELECT ukp_UzytkId FROM dbo.uf_KonfiguracjaProfil " &
            "WHERE ukp_UzytkId NOT IN (SELECT ukp_UzytkId FROM dbo.uf_KonfiguracjaProfil WHERE ukp_Domyslna=1) " &
            "GROUP by ukp_UzytkId " &
            "HAVING COUNT (*)=1)"
        ' Runs on the caller's transaction, so the update is committed or rolled back with the
        ' profile rows. The Boolean result decides which.
        Return sql_Exec(Myconn.SqlConn, True, ZapytanieSql, "Błąd ustawienia domyślnego urządzenia", trans, Nothing, 1500)
    End Function


    Private Sub MenuOsoba_ZbiorczeUprawnienia_Click(sender As Object, e As EventArgs) Handles MenuOsoba_ZbiorczeUprawnienia.Click
        ' The menu entry reuses the toolbar button handler, passing that button as sender.
        bt_I_ZbiorczeUpr_Click(bt_I_ZbiorczeUpr, Nothing)
    End Sub

    Private Sub MN_Zbiorcze_Uprawnienia()
        ' The mode switch proceeds when the current state is saved, or when the user answers
        ' anything but No. No is not the default button, because DefaultButton2 puts the default
        ' on the second button.
        If zapisane OrElse MsgBox("Nie zapisane są aktualne ustawienia. Kontynuować ?", MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, "Profile GT") <> MsgBoxResult.No Then
            wylacz_linki(2)
            filtry_vis_off()
            RPanelFill_Top_Fiskalne.Visible = False
            LinkiPracownik(True, False, False)
            ch2_Sub.Visible = False
            ch2_Rew.Visible = False
            ch2_Rach.Visible = False
            ch2_Grat.Visible = False
            ch2_Gest.Visible = False
            ch2_mGrat.Visible = False

            LPanelFill_Top.Visible = True
            LPanelFill_Top_F8.Visible = False
            LPanelFill_Top_Filtr.Visible = True
            LPanelFill_Fill.Visible = True
            LPanelFill_Down2_ZAPISZ.Visible = True
            LPanelFill_Down2_Zaznacz.Visible = True
            RPanelFill_Top.Visible = True
            RPanelFill_Top_F8.Visible = False
            RPanelFill_Top_Filtr.Visible = True
            RPanelFill_Left.Visible = False
            RPanelFill_Fill.Visible = True
            RPanelFill_Down.Visible = True
            RPanelFill_Down2_Zaznacz.Visible = True
            ' Splitter positions are fixed fractions of the current panel widths, truncated by
            ' Int.
            PanelTop.SplitterDistance = Int(PanelTop.Width * 0.45463709677419356)

            PanelFill.SplitterDistance = Int(PanelFill.Width * 0.7056451612903226)
            DGVdaneLeft.ContextMenuStrip = Me.left_context
            DGVdaneRight.ContextMenuStrip = Me.right_context_clippboard
            DGVdaneLeft.MultiSelect = True
            DGVdaneRight.MultiSelect = True
            ' Reloads the employee combo with the same arguments mn_START uses.
            load_cmb_mgx_pracownicy(-9898, False)

            ' A freshly opened mode has nothing to save, so the unsaved-changes prompt stays quiet
            ' until something is edited.
            zapisane = True
            opcje = opcjeEnum.ZbiorczeUprawnienia
            bt_Zabierz.Visible = True
            bt_Zabierz.Text = "&Zabierz uprawnienie"
            bt_Zabierz.ImageIndex = 12
            bt_Lok.Text = "&Dodaj uprawnienie"
            bt_Lok.ImageIndex = 11
            bt_Lok.Visible = True
            lb_cmb_Pracownik.Visible = False
            cmb_Pracownik.Visible = False
            lb_ROpis.Text = "Wybierz pracowników:"
            lb_LOpis.Text = "Uprawnienia"
            lb_opis.Text = "Zbiorcza zmiana" & NewLine(1) & "uprawnień pracowników"

            DGVdaneRight.EditMode = DataGridViewEditMode.EditOnKeystrokeOrF2
            DGVdaneRight.ReadOnly = False
            DGVdaneLeft.EditMode = DataGridViewEditMode.EditOnKeystrokeOrF2
            DGVdaneLeft.ReadOnly = False

            ' Loads employees into the right grid and keeps the returned table in DtPrcCpy. The
            ' call is repeated with False once the permission query succeeds.
            DtPrcCpy = load_prac_dt_bezwar(Me.DGVdaneRight, True)

            ' Unbinds and empties both the left grid and DtLeft, including its columns, so the
            ' query below can rebuild the schema from scratch.
            DGVdaneLeft.DataSource = Nothing
            DGVdaneLeft.Columns.Clear()
            DGVdaneLeft.Rows.Clear()
            DtLeft.Clear()
            DtLeft.Columns.Clear()
            DGVdaneLeft.DataSource = Nothing
            DGVdaneRight.DataSource = Nothing

            ' Every permission starts unchecked through the constant uz_check. Each label column
            ' is derived from bits of upr_program. For example, upr_program=10 gives 10 & 257 = 0,
            ' so Sub is empty. It also gives 10 & 2 = 2 for Rach and 10 & 8 = 8 for Rew, while
            ' mGrat, Grat and Gest stay empty.
            Dim ZapytanieSql As String = "SELECT upr_id, cast (0 as bit) as uz_check, upr_Modul, upr_Nazwa as Zst_Nazwa, case when (upr_program & 257) >0 then 'Sub' else '' end as Zst_Sub, case when (upr_program & 2)=2 then 'Rach' else '' end as Zst_Rach,"
            ZapytanieSql &= "case  when (upr_program & 8)=8 then 'Rew' else '' end as Zst_Rew, case when (upr_program & 4)=4 then 'mGrat' else '' end as Zst_mGrat,"
            ZapytanieSql &= "case WHEN (upr_program & 16)=16 then 'Grat' else '' end as Zst_Grat, case (upr_program & 32) when 32 then 'Gest' else '' end as Zst_Gest"
            ZapytanieSql &= " FROM dbo.pd_Uprawnienie ORDER BY upr_Modul, upr_Nazwa"

            ' Grid columns are configured only when the read succeeded. On failure the left grid
            ' stays unbound and empty.
            If sql_Select(Myconn.SqlConn, True, DtLeft, ZapytanieSql, "Błąd odczytu danych uprawnień", Nothing, 1500, Nothing) Then
                DGVdaneLeft.DataSource = DtLeft
                DGVdaneLeft.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill

                DGVdaneLeft.Columns("upr_id").Visible = False

                DGVdaneLeft.Columns("uz_check").HeaderText = "Wybierz"
                DGVdaneLeft.Columns("uz_check").AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                DGVdaneLeft.Columns("uz_check").Resizable = DataGridViewTriState.NotSet
                DGVdaneLeft.Columns("uz_check").Width = 50

                DGVdaneLeft.Columns("upr_Modul").HeaderText = "Moduł"
                DGVdaneLeft.Columns("upr_Modul").FillWeight = 50

                DGVdaneLeft.Columns("Zst_Nazwa").HeaderText = "Uprawnienie"
                DGVdaneLeft.Columns("Zst_Nazwa").FillWeight = 100

                DGVdaneLeft.Columns("Zst_Sub").HeaderText = "Sub"
                DGVdaneLeft.Columns("Zst_Sub").AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                DGVdaneLeft.Columns("Zst_Sub").Resizable = DataGridViewTriState.NotSet
                DGVdaneLeft.Columns("Zst_Sub").Width = 33
                DGVdaneLeft.Columns("Zst_Sub").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

                DGVdaneLeft.Columns("Zst_Rach").HeaderText = "Rach"
                DGVdaneLeft.Columns("Zst_Rach").AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                DGVdaneLeft.Columns("Zst_Rach").Resizable = DataGridViewTriState.NotSet
                DGVdaneLeft.Columns("Zst_Rach").Width = 38
                DGVdaneLeft.Columns("Zst_Rach").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

                DGVdaneLeft.Columns("Zst_Rew").HeaderText = "Rew"
                DGVdaneLeft.Columns("Zst_Rew").AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                DGVdaneLeft.Columns("Zst_Rew").Resizable = DataGridViewTriState.NotSet
                DGVdaneLeft.Columns("Zst_Rew").Width = 33
                DGVdaneLeft.Columns("Zst_Rew").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

                DGVdaneLeft.Columns("Zst_mGrat").HeaderText = "mGrat"
                DGVdaneLeft.Columns("Zst_mGrat").AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                DGVdaneLeft.Columns("Zst_mGrat").Resizable = DataGridViewTriState.NotSet
                DGVdaneLeft.Columns("Zst_mGrat").Width = 40
                DGVdaneLeft.Columns("Zst_mGrat").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

                DGVdaneLeft.Columns("Zst_Grat").HeaderText = "Grat"
                DGVdaneLeft.Columns("Zst_Grat").AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                DGVdaneLeft.Columns("Zst_Grat").Resizable = DataGridViewTriState.NotSet
                DGVdaneLeft.Columns("Zst_Grat").Width = 33
                DGVdaneLeft.Columns("Zst_Grat").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

                DGVdaneLeft.Columns("Zst_Gest").HeaderText = "Gest"
                DGVdaneLeft.Columns("Zst_Gest").AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                DGVdaneLeft.Columns("Zst_Gest").Resizable = DataGridViewTriState.NotSet
                DGVdaneLeft.Columns("Zst_Gest").Width = 33
                DGVdaneLeft.Columns("Zst_Gest").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                ' Relies on the query's column order. uz_check comes before upr_Modul, so the
                ' checkbox stays editable while every column from the module through Gest is
                ' read-only.
                For i As Byte = DGVdaneLeft.Columns("upr_Modul").Index To DGVdaneLeft.Columns("Zst_Gest").Index
                    DGVdaneLeft.Columns(i).ReadOnly = True

                Next
                DtPrcCpy = load_prac_dt_bezwar(Me.DGVdaneRight, False)

            End If
            ' Runs whether or not the permission query succeeded, so the bottom panel is laid out
            ' for the new mode either way.
            LPanelFill_Down2_ZAPISZ_Resize(Nothing, Nothing)
        End If

    End Sub
    ''' <summary>
    ''' Shows the license login dialog modally, with licNazwa in its label, then disposes it.
    ''' </summary>
    Private Sub check_lic_login()
        'Logowanie
        Dim licLoguj As New lic_login
        licLoguj.lb_lic.Text = licNazwa
        licLoguj.ShowDialog(Me)
        licLoguj.Dispose()
        ' If the dialog left loginOk False, End terminates the whole application at once.
        If loginOk = False Then
            End
        End If
        okNip = ""
        Activate()
    End Sub
    Public Sub tipshow(ByVal obj As System.Windows.Forms.Control, ByVal tekst As String)
        TipShowUni(obj, ToolTip1, tekst, True, 1.5D)
    End Sub

    Private Function pracuje_subiekt(ByVal baza As String) As Boolean
        Dim dtQ As New DataTable
        ' Counts server sessions in master.dbo.sysprocesses attached to the named database whose
        ' hostprocess differs from this process's id. Single quotes in the name are doubled to
        ' keep the string literal intact.
        pracuje_subiekt = sql_Select(Myconn.SqlConn, True, dtQ, "Select count(*) As wynik from master.dbo.sysprocesses where dbid= db_id('" & baza.Replace("'", "''") & "') and hostprocess<>" & Process.GetCurrentProcess.Id.ToString.Trim, "Błąd ustawienia odczytu pracy innych programów.", Nothing, 1500, Nothing)
        ' If the query itself fails, sql_Select returns False and so does the function. Otherwise
        ' the result is True only when the count is above zero.
        If pracuje_subiekt Then
            If dtQ.Rows(0)("wynik") > 0 Then
                pracuje_subiekt = True
            Else
                pracuje_subiekt = False
            End If
        End If
    End Function


    ''' <summary>
    ''' Any of the six program checkboxes re-applies the left filter through ustaw2_filtr.
    ''' </summary>
    Private Sub ch2s_CheckedChanged(sender As Object, e As EventArgs) Handles ch2_Gest.CheckedChanged, ch2_Rach.CheckedChanged, ch2_Rew.CheckedChanged, ch2_Grat.CheckedChanged, ch2_mGrat.CheckedChanged, ch2_Sub.CheckedChanged
        ustaw2_filtr()
    End Sub
    ''' <summary>
    ''' Returns the form to its start state: all working panels are hidden, DtLeft is emptied and
    ''' unfiltered, and opcje becomes Start.
    ''' </summary>
    Private Sub mn_START()
        load_cmb_mgx_pracownicy(-9898, False)
        lb_opis.Text = "Wybierz co masz zamiar zrobić..."
        cmb_Pracownik.Visible = False
        lb_cmb_Pracownik.Visible = False
        LPanelFill_Top.Visible = False
        LPanelFill_Top_F8.Visible = False
        LPanelFill_Top_Filtr.Visible = False
        LPanelFill_Fill.Visible = False
        LPanelFill_Down2_ZAPISZ.Visible = False
        LPanelFill_Down2_Zaznacz.Visible = False
        RPanelFill_Top.Visible = False
        RPanelFill_Top_F8.Visible = False
        RPanelFill_Top_Filtr.Visible = False
        RPanelFill_Left.Visible = False
        RPanelFill_Fill.Visible = False
        RPanelFill_Down.Visible = False
        RPanelFill_Down2_Zaznacz.Visible = False
        PanelTop.SplitterDistance = Int(PanelTop.Width * 0.45463709677419356)
        ' Unlike MN_Zbiorcze_Uprawnienia, the lower splitter uses the same fraction as the upper
        ' one here.
        PanelFill.SplitterDistance = Int(PanelFill.Width * 0.45463709677419356)
        ' The Nothing checks let this run even before the grid or table exist.
        If DGVdaneLeft IsNot Nothing Then
            DGVdaneLeft.Columns.Clear()
        End If
        If DtLeft IsNot Nothing Then
            DtLeft.DefaultView.RowFilter = ""
            DtLeft.Clear()
        End If
        filtry_vis_off()
        opcje = opcjeEnum.Start
        RPanelFill_Down_Resize(Nothing, Nothing)
        LPanelFill_Down2_ZAPISZ_Resize(Nothing, Nothing)

        RPanelFill_Top_Fiskalne.Visible = False
        LinkiPracownik(False, False, False)
    End Sub
    Private Sub lk_left_zaznacz_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lk_Lzaznacz.LinkClicked
        With CType(sender, LinkLabel)
            ' Opens the selection menu directly under the link, offset by the link's height.
            LZaznacz.Show(CType(sender, LinkLabel), 0, .Height)
        End With
    End Sub
    Private Sub lk_right_zaznacz_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lk_Rzaznacz.LinkClicked
        With CType(sender, LinkLabel)
            RZaznacz.Show(CType(sender, LinkLabel), 0, .Height)
        End With

    End Sub
    ''' <summary>
    ''' Sets or toggles the uz_check flag for left-side rows. The target rows depend on the mode.
    ''' When Odwroc is True each flag is inverted, otherwise it is set to Wartosc.
    ''' </summary>
    Private Sub dgvLeft_UstawAll(ByVal Odwroc As Boolean, ByVal Wartosc As Boolean)
        Dim ID As New List(Of Integer)
        Dim Wartosc_stary As Boolean

        Select Case opcje
            Case opcjeEnum.KopiowanieUstawien
                For Each Row As DataGridViewRow In DGVdaneLeft.Rows
                    ' In KopiowanieUstawien mode the grid cells are always inverted, and Odwroc
                    ' and Wartosc are ignored. DBNull counts as unchecked.
                    If IsDBNull(Row.Cells("uz_check").Value) Then Wartosc_stary = False Else Wartosc_stary = Row.Cells("uz_check").Value
                    Row.Cells("uz_check").Value = Not Wartosc_stary
                Next
            Case opcjeEnum.UprawnieniaPracownika
                ID.Clear()
                ' Collects the upr_id of every row the grid shows, which follows the table's
                ' current view filter. Only matching DtLeft rows are changed.
                For Each Row As DataGridViewRow In DGVdaneLeft.Rows
                    ID.Add(Row.Cells("upr_id").Value)
                Next
                For Each RowID As Integer In ID
                    For Each RowLeft As DataRow In DtLeft.Rows
                        If RowLeft("upr_id") = RowID Then
                            If Odwroc = True Then
                                If IsDBNull(RowLeft("uz_check")) Then
                                    Wartosc_stary = False
                                Else
                                    Wartosc_stary = RowLeft("uz_check")
                                End If
                                RowLeft("uz_check") = Not Wartosc_stary
                            Else
                                RowLeft("uz_check") = Wartosc
                            End If
                            ' Stops at the first DtLeft row with that upr_id, so each visible id
                            ' affects one table row.
                            Exit For
                        End If
                    Next
                Next
            Case Else
                ' Select with the view's filter string returns exactly the rows the user currently
                ' sees.
                For Each RowLeft As DataRow In DtLeft.Select(DtLeft.DefaultView.RowFilter)
                    If Odwroc = True Then
                        If IsDBNull(RowLeft("uz_check")) Then
                            Wartosc_stary = False
                        Else
                            Wartosc_stary = RowLeft("uz_check")
                        End If
                        RowLeft("uz_check") = Not Wartosc_stary
                    Else
                        RowLeft("uz_check") = Wartosc
                    End If
                Next
        End Select


        ' Refreshes the column at index 1 of every grid row, so values changed directly in the
        ' DataTable appear on screen.
        For i = 0 To DGVdaneLeft.Rows.Count - 1 Step 1
            DGVdaneLeft.UpdateCellValue(1, i)
        Next
    End Sub
    ''' <summary>
    ''' Resets controls according to jakie. 0 hides only the right selection links and 1 hides only
    ''' the left ones. 2 performs the full reset. Any other value does only the two lines above the
    ''' Select Case.
    ''' </summary>
    Public Sub wylacz_linki(Optional ByVal jakie As Byte = 2)
        cmb_Pracownik.Location = New Point(106, cmb_Pracownik.Location.Y)
        bt_Lok.Enabled = True
        ' The combo position and the enabled bt_Lok are applied before the Select, so they take
        ' effect for every value of jakie.
        Select Case jakie
            Case 0
                RPanelFill_Down2_Zaznacz.Visible = False
                Exit Sub
            Case 1
                LPanelFill_Down2_Zaznacz.Visible = False
                Exit Sub
            Case 2
                lb_cmb_Pracownik.Text = "Pracownik:"
                bt_Zabierz.Visible = False
                bt_Lok.ImageIndex = 14

                RPanelFill_Down2_Zaznacz.Visible = False
                LPanelFill_Down2_Zaznacz.Visible = False
                LPanelFill_Top_F8.Visible = False
                RPanelFill_Top_F8.Visible = False
                tx_right_filtr.Text = ""
                tx_left_filtr.Text = ""
                Me.right_filtr_f8 = ""
                Me.left_filtr_f8 = ""

                Me.DGVdaneLeft.ContextMenuStrip = Me.left_context_clippboard
                Me.DGVdaneRight.ContextMenuStrip = Me.right_context_clippboard
                pg1.Visible = False
                bt_kopiuj.Text = "&Kopiuj uprawnienia dla innych pracowników"
                DGVdaneLeft.ReadOnly = True
                DGVdaneRight.ReadOnly = True
            Case Else
                Exit Sub
        End Select

    End Sub
    Private Sub bt_Zabierz_Click(sender As Object, e As EventArgs) Handles bt_Zabierz.Click
        'zabierz uprawnienia
        Dim row As DataGridViewRow
        Dim PracId As String
        Dim Uprawnienia As String
        Dim Uruchomione_filtry_GRID_Right As String
        Dim Uruchomione_filtry_GRID_Left As String
        Dim TransSql As SqlTransaction = Nothing
        Dim CommandSql As SqlCommand
        Dim Zatwierdz As Boolean = False


        ' In the single-employee mode the click is handed to bt_end_Click. The bulk branch below
        ' runs only when opcje is ZbiorczeUprawnienia.
        If opcje = opcjeEnum.UprawnieniaPracownika Then
            Call bt_end_Click(Nothing, Nothing)
        End If
        'ZBIORCZE uprawnienia
        If opcje = opcjeEnum.ZbiorczeUprawnienia Then
            ' Both grids are bound to their tables' default views. Clearing the filters makes the
            ' loops below visit every checked row, including ones the filter was hiding. The
            ' filters are restored afterwards.
            Uruchomione_filtry_GRID_Right = DtRight.DefaultView.RowFilter
            Uruchomione_filtry_GRID_Left = DtLeft.DefaultView.RowFilter
            DtRight.DefaultView.RowFilter = ""
            DtLeft.DefaultView.RowFilter = ""

            pg1.Visible = True
            pg1.Value = 0
            ss1.Refresh()
            ' DoEvents lets the status strip repaint the progress bar during the long loop.
            Application.DoEvents()

            Uprawnienia = ""
            ' Builds a comma-separated list of checked upr_id values, such as 3,7,12. An empty
            ' list makes every delete below skip, but the empty transaction is still committed.
            For Each row In DGVdaneLeft.Rows
                If row.Cells("uz_check").Value Then
                    Uprawnienia = IIf(Uprawnienia.Length = 0, row.Cells("upr_id").Value.ToString, Uprawnienia & "," & row.Cells("upr_id").Value.ToString)
                End If
            Next


            CommandSql = New SqlCommand
            Try
                TransSql = Myconn.SqlConn.BeginTransaction
                With CommandSql
                    .Connection = Myconn.SqlConn
                    .Transaction = TransSql
                    .CommandTimeout = 1300
                    .CommandType = CommandType.Text


                    Dim x As Integer = 0
                    ' With no employee rows the loop body never runs, so the division by
                    ' ile_pracownikow is never reached.
                    Dim ile_pracownikow As Integer = DGVdaneRight.Rows.Count
                    For Each row In DGVdaneRight.Rows
                        ' Progress runs from 10 to just under 100. For example, with 4 employees
                        ' it shows 10, 32, 55 and 77, and is set to 100 after the loop.
                        pg1.Value = 10 + Int(x / ile_pracownikow * 90)
                        ss1.Refresh()
                        Application.DoEvents()
                        PracId = row.Cells("uz_id").Value.ToString.Trim
                        ' AndAlso short-circuits, so wolno_uzytkownik is called only for checked
                        ' employees allowed by demo mode. It receives the open transaction. In
                        ' demo mode only the employee equal to DemoIdPrac passes.
                        If Uprawnienia.Length > 0 AndAlso row.Cells("uz_check").Value AndAlso (Not Demo Or (Demo And DemoIdPrac.ToString.Trim = PracId)) AndAlso wolno_uzytkownik(PracId, TransSql, Nothing) Then
                            .Parameters.Clear()
                            .Parameters.AddWithValue("@PracId", PracId)
                            ' Removes only the selected permissions from this employee. The id
                            ' list is built from the grid values, while the employee id is bound
                            ' as a parameter.
                            .CommandText = "DELETE FROM dbo.pd_UzytkUpraw WHERE uzup_UzytkId=@PracId AND uzup_UprawId IN (" & Uprawnienia & ")"
                            .ExecuteNonQuery()
                        End If
                        x = x + 1
                    Next
                    pg1.Value = 100
                    ss1.Refresh()
                    Application.DoEvents()
                    ' Zatwierdz is set only after Commit returns, so any earlier exception leads
                    ' to the rollback below.
                    TransSql.Commit()
                    Zatwierdz = True
                End With

            Catch ex As Exception
                blad("Błąd usuwania uprawnień", ex, Nothing, Nothing)

            End Try
            ' Rollback happens only when Commit did not succeed, and any error from it is ignored.
            If Zatwierdz = False Then
                Try
                    If Not TransSql Is Nothing Then TransSql.Rollback()
                Catch ex As Exception
                End Try
            Else
                tipshow(bt_Zabierz, "Wykonane...")
            End If
            CommandSql.Dispose()
            ' czysc_polaczenie is called on both the success and failure paths.
            Call czysc_polaczenie()
            DtRight.DefaultView.RowFilter = Uruchomione_filtry_GRID_Right
            DtLeft.DefaultView.RowFilter = Uruchomione_filtry_GRID_Left
            pg1.Visible = False
        End If

    End Sub

    Private Sub dane_left_key(sender As Object, e As KeyEventArgs) Handles DGVdaneLeft.KeyUp
        Dim statew As Boolean = False

        ' F8 and F7 open the left filter and the left search only in the listed modes.
        If (opcje = opcjeEnum.UprawnieniaPracownika Or opcje = opcjeEnum.ZbiorczeUprawnienia Or opcje = opcjeEnum.ZestawieniaUsr) And e.KeyCode = Keys.F8 Then Call left_filtr_on()
        If (opcje = opcjeEnum.UprawnieniaPracownika Or opcje = opcjeEnum.ZbiorczeUprawnienia Or opcje = opcjeEnum.ZestawieniaUsr) And e.KeyCode = Keys.F7 Then Call left_szukaj_on()
        If (opcje = opcjeEnum.UprawnieniaPracownika Or opcje = opcjeEnum.ZbiorczeUprawnienia Or opcje = opcjeEnum.KopiowanieUstawien) And (e.KeyCode = Keys.Space) Then
            ' Space sets every selected row to the opposite of the first selected row's value, so
            ' a mixed selection becomes uniform. For example, if the first row is checked and a
            ' second is unchecked, both end up unchecked.
            If DGVdaneLeft.SelectedRows.Count > 0 Then statew = DGVdaneLeft.SelectedRows(0).Cells("uz_check").Value
            For Each row As DataGridViewRow In DGVdaneLeft.SelectedRows
                row.Cells("uz_check").Value = Not statew
            Next
        End If

    End Sub
End Class
