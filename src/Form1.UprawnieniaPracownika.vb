' Drives the form's employee-permissions mode, along with a few unrelated menu, timer and grid
' handlers. MN_Uprawnienia switches the panels into that mode and calls reload_uprawnienia, which
' runs one query twice: once into the shared DtRight as a snapshot of the stored state, and once
' into DtLeft, which is bound to the editable left grid. Edits to uz_check clear zapisane through
' dane_left_CellValueChanged, but only once the shared loaded flag is True. zapisz_uprawnienia
' then compares DtLeft with DtRight by upr_id and, inside one transaction, inserts or deletes only
' the rows that differ. It also updates the employee's warehouse, cash desk and group, and copies
' the saved state back into DtRight.
Imports System.Data.SqlClient
Imports System.Data
Imports System.IO

Partial Public Class Form1

    ''' <summary>
    ''' Flips uko_D on every selected left-grid row. In UrzFiskUsr mode only one row may be
    ''' selected, and every other row of DtLeft is forced to False, so at most one device stays
    ''' default. For example, selecting the row with id 5 toggles its flag and clears the flag on
    ''' all other rows.
    ''' </summary>
    Private Sub UstawDomyslneMenuItem_Click(sender As Object, e As EventArgs) Handles UstawDomyslneMenuItem.Click
        Dim listaId As New List(Of Integer)
        If (Me.DGVdaneLeft.SelectedRows.Count = 0) Then
            TipShowUni(Me.DGVdaneLeft, Me.ToolTip1, "Nie ma co ustawiać", True, 1.5)
            Exit Sub
        End If
        If (opcje = Form1.opcjeEnum.UrzFiskUsr AndAlso Me.DGVdaneLeft.SelectedRows.Count > 1) Then
            TipShowUni(Me.DGVdaneLeft, Me.ToolTip1, "Tylko jedno urządzenie może być domyślne", True, 1.5)
            Exit Sub
        End If

        ' The column index is read up front because the refresh loop at the end needs it for
        ' UpdateCellValue.
        Dim indexColKolumnwDataGridView As Integer = Me.DGVdaneLeft.Columns("uko_D").Index

        For Each row As DataGridViewRow In Me.DGVdaneLeft.SelectedRows
            row.Cells("uko_D").Value = Not row.Cells("uko_D").Value
            ' Ids come from the first column, both in the grid and in DtLeft, so the clearing loop
            ' below skips exactly the rows that were just toggled.
            listaId.Add(row.Cells(0).Value)
        Next

        If (opcje = Form1.opcjeEnum.UrzFiskUsr) Then
            For Each serchedRow As DataRow In Form1.DtLeft.Rows
                If listaId.Contains(CType(serchedRow(0), Integer)) = False Then
                    serchedRow("uko_D") = False
                End If
            Next
        End If

        ' The clearing loop writes to DtLeft rather than to grid cells, so each row's uko_D cell
        ' is repainted explicitly.
        For i = 0 To Me.DGVdaneLeft.Rows.Count - 1
            Me.DGVdaneLeft.UpdateCellValue(indexColKolumnwDataGridView, i)
        Next

    End Sub

    Private Sub bt_FiskUstawDomyslne_Click(sender As Object, e As EventArgs) Handles bt_FiskUstawDomyslne.Click
        ' The shared handler ignores sender and e, so passing Nothing is enough.
        UstawDomyslneMenuItem_Click(Nothing, Nothing)
    End Sub
    ''' <summary>
    ''' Hides the fiscal info panel and stops the timer on the tick that brings the counter to
    ''' exactly 10. The counter is not reset here.
    ''' </summary>
    Private Sub Timer_InfoFiskalna_Tick(sender As Object, e As EventArgs) Handles Timer_InfoFiskalna.Tick
        FiskalnaTicks += 1
        If (FiskalnaTicks = 10) Then
            Me.LPanelFill_Down2_InfoFiskalna.Visible = False
            Me.Timer_InfoFiskalna.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Checks uz_check on every right-grid row, then repaints column index 1 of each row so the new
    ''' values show.
    ''' </summary>
    Private Sub mnuRZaznaczWszystko_Click(sender As Object, e As EventArgs) Handles mnuRZaznaczWszystko.Click
        For Each row As DataGridViewRow In Me.DGVdaneRight.Rows
            row.Cells("uz_check").Value = True
        Next

        For i = 0 To Me.DGVdaneRight.Rows.Count - 1
            Me.DGVdaneRight.UpdateCellValue(1, i)
        Next
    End Sub

    ''' <summary>
    ''' The three left-grid menu items differ only in the two flags they pass to dgvLeft_UstawAll.
    ''' </summary>
    Private Sub mnuLZaznaczWszystko_Click(sender As Object, e As EventArgs) Handles mnuLZaznaczWszystko.Click
        dgvLeft_UstawAll(False, True)
    End Sub

    Private Sub mnuLOdznaczWszystko_Click(sender As Object, e As EventArgs) Handles mnuLOdznaczWszystko.Click
        dgvLeft_UstawAll(False, False)
    End Sub

    Private Sub mnuLOdwrocZaznaczenie_Click(sender As Object, e As EventArgs) Handles mnuLOdwrocZaznaczenie.Click
        dgvLeft_UstawAll(True, True)
    End Sub
    Private Sub WczytajDaneLicencjiToolStripMenuItem_Click(sender As Object, e As EventArgs)
        ' Loads license data through the form's open SQL connection.
        LicInfo.WybierzWczytajLicenseDB(Myconn.SqlConn)
    End Sub

    Private Sub Left_KopiujDoSchowkaToolStripMenuItem2_Click(sender As Object, e As EventArgs) Handles Left_KopiujDoSchowkaToolStripMenuItem2.Click
        Wspolne_RALSAZA.kopiuj_grid_do_schowka(DGVdaneLeft, False)
    End Sub

    Private Sub Right_KopiujDoSchowkaToolStripMenuItem3_Click(sender As Object, e As EventArgs) Handles Right_KopiujDoSchowkaToolStripMenuItem3.Click
        Wspolne_RALSAZA.kopiuj_grid_do_schowka(Me.DGVdaneRight, False)
    End Sub

    Private Sub MenuOsoba_UprawnieniaPracownika_Click(sender As Object, e As EventArgs) Handles MenuOsoba_UprawnieniaPracownika.Click
        ' Passes the button as sender, so the button handler runs as if it had been clicked.
        bt_I_Upraw_Click(bt_I_Upraw, Nothing)
    End Sub
    ''' <summary>
    ''' Switches the form into permissions mode. It first asks before dropping unsaved changes, then
    ''' configures the panels and buttons, and finally loads the data for the selected employee.
    ''' </summary>
    Private Sub MN_Uprawnienia()
        If (zapisane = False) Then
            ' Pressing Enter answers No and keeps the unsaved edits.
            If (MsgBox("Nie zapisane są aktualne ustawienia. Kontynuować ?", _
                       MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2 _
                       , "Profile GT") = vbNo) Then Exit Sub
        End If

        wylacz_linki(2)
        filtry_vis_off()

        Me.LPanelFill_Top.Visible = True
        Me.LPanelFill_Top_F8.Visible = False
        Me.LPanelFill_Top_Filtr.Visible = True

        Me.LPanelFill_Fill.Visible = True
        Me.LPanelFill_Down2_ZAPISZ.Visible = True
        Me.LPanelFill_Down2_Zaznacz.Visible = True

        Me.RPanelFill_Top.Visible = False
        Me.RPanelFill_Top_F8.Visible = False
        Me.RPanelFill_Top_Filtr.Visible = False
        Me.RPanelFill_Left.Visible = False
        Me.RPanelFill_Fill.Visible = False
        Me.RPanelFill_Down.Visible = False
        Me.RPanelFill_Down2_Zaznacz.Visible = False

        ' Sets the top splitter to the 225/496 share of the width; for a width of 992 that gives
        ' 450. The fill splitter gets the full width, so the left side occupies the whole area.
        Me.PanelTop.SplitterDistance = CInt(Int(Me.PanelTop.Width * (225 / 496)))
        Me.PanelFill.SplitterDistance = CInt(Int(Me.PanelFill.Width * (1 / 1.0)))

        Me.DGVdaneLeft.ContextMenuStrip = Me.left_context
        Me.DGVdaneLeft.MultiSelect = True

        load_cmb_mgx_pracownicy(-9898, False)
        ' zapisane is set to True and the shared loaded flag to False before the reload. Cell
        ' changes made while the grid is refilled therefore do not mark the form as unsaved;
        ' reload_uprawnienia sets loaded back to True when it finishes.
        Me.zapisane = True
        Form1.loaded = False

        opcje = Form1.opcjeEnum.UprawnieniaPracownika

        Me.bt_Zabierz.Visible = True
        Me.bt_Zabierz.Text = "&Wyjście"
        Me.bt_Zabierz.ImageIndex = 13
        Me.lk_cmbMUprawnienia.Visible = True
        Me.lb_uprawnienia.Visible = True

        Me.cmbMupraw.WybierzDowolny()

        Me.bt_Lok.Text = "&Zapisz ustawienia"
        Me.bt_Lok.ImageIndex = 14
        Me.bt_Lok.Visible = True
        Me.lb_cmb_Pracownik.Visible = True
        Me.cmb_Pracownik.Visible = True
        ' Keeps the dropdown list at least 291 pixels wide even when the combo itself is narrower.
        If Me.cmb_Pracownik.Width < 291 Then
            Me.cmb_Pracownik.DropDownWidth = 291
        End If

        ' Only the uz_check column stays editable; reload_uprawnienia marks the other visible
        ' columns read-only.
        Me.DGVdaneLeft.EditMode = DataGridViewEditMode.EditOnKeystrokeOrF2
        Me.DGVdaneLeft.ReadOnly = False

        Me.lb_LOpis.Text = "Uprawnienia"
        Me.lb_opis.Text = "Zmiana uprawnień pracownika"

        Me.RPanelFill_Top_Fiskalne.Visible = False

        LinkiPracownik(True, True, True)

        Me.reload_uprawnienia()

        LPanelFill_Down2_ZAPISZ_Resize(Nothing, Nothing)

    End Sub
    ''' <summary>
    ''' Saves the permission differences between DtLeft and DtRight, together with the employee's
    ''' warehouse, cash desk and group, in a single transaction.
    ''' </summary>
    Private Sub zapisz_uprawnienia()

        Dim Transakcjacommit As SqlTransaction = Nothing
        Dim komenda As SqlCommand
        Dim test As Boolean = False
        Dim zm As Integer

        Dim nextrow As Integer
        ' Requires a selected employee, because the combo index is used directly as a row index
        ' into DtPracownicy. reload_uprawnienia disables bt_Lok when nothing is selected.
        Dim Wybrany_Uz_id As String = Form1.DtPracownicy.Rows(cmb_Pracownik.SelectedIndex)("uz_id").ToString.Trim
        Dim Id_apr_Uzyt, id_upr As Integer

        Dim zmiana_Stanu As Boolean
        Dim zaznacz As Boolean

        If opcje = Form1.opcjeEnum.UprawnieniaPracownika Then

            zm = 0
            ' In demo mode only the employee whose id equals DemoIdPrac can be saved.
            If Form1.Demo And Form1.DemoIdPrac.ToString.Trim <> Wybrany_Uz_id Then
                blad("Zapis danych dla tego pracownika w wersji DEMO jest nie możliwy", Nothing, Nothing, Nothing)
                Exit Sub
            End If
            Me.DGVdaneLeft.Update()
            Me.Refresh()
            Application.DoEvents()
            ' Ends the current edit so a checkbox the user is still editing is written into DtLeft
            ' before the comparison runs; without this, the last click could be missed.
            Me.DGVdaneLeft.BindingContext(Form1.DtLeft).EndCurrentEdit()
            Me.DGVdaneLeft.EndEdit()
            Me.Refresh()

            Application.DoEvents()

            komenda = New SqlCommand

            Try
                Transakcjacommit = Me.Myconn.SqlConn.BeginTransaction ' rozpoczynamy Transakcje
                komenda.Connection = Me.Myconn.SqlConn
                komenda.CommandTimeout = 1300
                komenda.CommandType = CommandType.Text
                komenda.Transaction = Transakcjacommit

                ' For each permission, finds the first DtRight row with the same upr_id and
                ' compares uz_check. Only a mismatch leads to a database statement.
                For Each row As DataRow In Form1.DtLeft.Rows
                    id_upr = CType(row("upr_id"), Integer)
                    zaznacz = CType(row("uz_check"), Boolean)

                    zmiana_Stanu = False
                    For Each pr_row As DataRow In Form1.DtRight.Rows
                        If pr_row("upr_id") = id_upr Then
                            If pr_row("uz_check") <> zaznacz Then
                                zmiana_Stanu = True
                                Exit For
                            Else
                                Exit For ' nie bylo zmian wiec nie potrzebna aktualizacja
                            End If

                        End If
                    Next
                    If zmiana_Stanu = True Then

                        komenda.Parameters.Clear()
                        ' For example, permission 7 checked in DtLeft but unchecked in DtRight
                        ' inserts a link row with a new id from upr_max_id, read inside the same
                        ' transaction, and zm becomes 1. The opposite mismatch deletes the link
                        ' row instead.
                        If zaznacz = True Then
                            'wstawiany wiersz
                            Id_apr_Uzyt = upr_max_id(1, Transakcjacommit)
                            komenda.CommandText = "INSERT INTO dbo.pd_UzytkUpraw (uzup_id, uzup_UzytkId, uzup_UprawId) " & "VALUES (@uzup_id, @uz_id, @upr_id)"
                            komenda.Parameters.AddWithValue("@uzup_id", Id_apr_Uzyt)
                        Else
                            komenda.CommandText = "DELETE FROM dbo.pd_UzytkUpraw WHERE uzup_Uzytkid=@uz_id And uzup_UprawId=@upr_id"
                        End If
                        komenda.Parameters.AddWithValue("@uz_id", Wybrany_Uz_id)
                        komenda.Parameters.AddWithValue("@upr_id", id_upr)
                        komenda.ExecuteNonQuery()
                        zm += 1
                        ' Copies the saved value into the DtRight snapshot, so a later save does
                        ' not repeat this statement.
                        For Each pr_row As DataRow In Form1.DtRight.Rows
                            If pr_row("upr_id") = id_upr Then
                                If pr_row("uz_check") <> zaznacz Then
                                    pr_row("uz_check") = zaznacz
                                End If
                                Exit For
                            End If
                        Next
                    End If
                Next

                ' Runs on every save, even when no permission changed; zm does not count this
                ' update.
                komenda.Parameters.Clear()
                komenda.CommandText = "UPDATE dbo.pd_Uzytkownik SET " & _
                                      "uz_IdMagazynu=@uz_IdMagazynu" & _
                                     ", uz_IdKasy=@uz_IdKasy" & _
                                     ", uz_IdGrupy=@uz_IdGrupy" & _
                                     " WHERE uz_Id=@uz_id"
                ' The warehouse is stored as NULL when the "any" option is chosen, the cash desk
                ' when its id is below 1, and the group when "any" or "none" is chosen or its id
                ' is negative. For example, cash desk id 0 is written as NULL.
                komenda.Parameters.AddWithValue("@uz_IdMagazynu", If(Me.cmbMmagazyn.WybranaOpcjaDowolny = True, DBNull.Value, CObj(Me.cmbMmagazyn.WybraneId)))
                komenda.Parameters.AddWithValue("@uz_IdKasy", If(Me.cmbMKasa.WybraneId < 1, DBNull.Value, CObj(Me.cmbMKasa.WybraneId)))
                komenda.Parameters.AddWithValue("@uz_IdGrupy", If(Me.cmbMGrupaUzytk.WybranaOpcjaDowolny = True OrElse Me.cmbMGrupaUzytk.WybranaOpcjaBrak OrElse Me.cmbMGrupaUzytk.WybraneId < 0, DBNull.Value, CObj(Me.cmbMGrupaUzytk.WybraneId)))
                komenda.Parameters.AddWithValue("@uz_id", Wybrany_Uz_id)

                komenda.ExecuteNonQuery()
                Me.Refresh()
                Transakcjacommit.Commit()
                ' Set only after every statement and the commit have succeeded. While it is
                ' False, the branch below rolls the transaction back.
                test = True

            Catch ex As Exception
                blad("Błąd zmiany uprawnień", ex, Nothing, Nothing)

            End Try
            If test = False Then 'error
                ' Errors from the rollback itself are swallowed, because blad has already reported
                ' the original failure.
                Try
                    If Transakcjacommit IsNot Nothing Then
                        Transakcjacommit.Rollback()

                    End If
                Catch ex As Exception

                End Try

            ElseIf zm > 0 Then
                ' With zm at 0 the tooltip says nothing changed, even though the warehouse, cash
                ' and group update above still ran.
                tipshow(Me.bt_Lok, "Wykonane...")
            Else
                TipShowUni(bt_Lok, ToolTip1, "Nie było zmian", True, 1.5)

            End If

            Me.DGVdaneLeft.Update()
            Application.DoEvents()
            If nextrow > 0 Then Me.DGVdaneLeft.FirstDisplayedScrollingRowIndex = nextrow
            Me.DGVdaneLeft.Update()
            Application.DoEvents()

            komenda.Dispose()

            ' These closing steps run whether the save succeeded or failed.
            Me.pg1.Visible = False
            Me.UstawDanePracownikaMagazynKasaUpr()
            czysc_polaczenie()
            Me.zapisane = True

        End If
    End Sub
    ''' <summary>
    ''' Rebuilds both DataTables and the grid for the selected employee. Columns are cleared as well
    ''' as rows, so each load takes its schema from the query.
    ''' </summary>
    Private Sub reload_uprawnienia()

        Me.DGVdaneLeft.DataSource = Nothing
        Me.DGVdaneLeft.Columns.Clear()
        Me.DGVdaneLeft.Rows.Clear()
        Form1.DtLeft.Clear()
        Form1.DtLeft.Columns.Clear()

        Form1.DtRight.Clear()
        Form1.DtRight.Columns.Clear()

        Me.DGVdaneLeft.DataSource = Nothing
        Dim Prac_Id As String

        Dim sQuery As String
        If Me.cmb_Pracownik.SelectedIndex >= 0 Then
            Prac_Id = Form1.DtPracownicy.Rows(Me.cmb_Pracownik.SelectedIndex)("uz_id").ToString.Trim
            Me.bt_Lok.Enabled = True
        Else
            ' With no employee selected, "-1" matches no link rows; the loaded rows are discarded
            ' further down, leaving only the column layout.
            Prac_Id = "-1"
            Me.bt_Lok.Enabled = False

        End If
        ' uz_check is 1 when a link row exists for this employee. The Zst_ columns decode bits of
        ' upr_program: 257 gives Sub when either of its bits is set, and 2, 8, 4, 16 and 32 give
        ' Rach, Rew, mGrat, Grat and Gest. For example, upr_program 18 shows Rach and Grat but not
        ' Sub.
        sQuery = "Select upr_id, Case When uzup_UprawId Is NULL Then cast (0 As bit) Else cast (1 As bit) End As uz_check, upr_Modul, upr_Nazwa As Zst_Nazwa, Case When (upr_program & 257) >0 Then 'Sub' else '' end as Zst_Sub, case when (upr_program & 2)=2 then 'Rach' else '' end as Zst_Rach,"
        sQuery &= "case  when (upr_program & 8)=8 then 'Rew' else '' end as Zst_Rew, case when (upr_program & 4)=4 then 'mGrat' else '' end as Zst_mGrat,"
        sQuery &= "case WHEN (upr_program & 16)=16 then 'Grat' else '' end as Zst_Grat, case (upr_program & 32) when 32 then 'Gest' else '' end as Zst_Gest"
        ' The employee id is placed into the query text, so the join filters link rows to that one
        ' employee.
        sQuery &= " FROM dbo.pd_Uprawnienie LEFT JOIN dbo.pd_UzytkUpraw ON upr_id=uzup_UprawId AND uzup_UzytkId=" & Prac_Id
        sQuery &= " ORDER BY upr_Modul, upr_Nazwa"
        If Prac_Id = "-1" Then
            Me.DGVdaneLeft.Rows.Clear()
        End If
        ' The employee with id 1 gets a warning, the save button disabled and, further down, a
        ' read-only uz_check column.
        If Prac_Id = "1" Then
            blad("Uwaga ! Wybrano jako użytkownika Szefa. Nie jest możliwe modyfikowanie uprawnień dla tego użytkownika", Nothing, Nothing, Nothing)
            Me.bt_Lok.Enabled = False
        End If
        ' The same query fills DtRight as the comparison snapshot and DtLeft for editing. AndAlso
        ' loads DtLeft only if DtRight loaded.
        If sql_Select(Me.Myconn.SqlConn, True, Form1.DtRight, sQuery, "Błąd odczytu danych uprawnień", Nothing, 1500, Nothing) AndAlso sql_Select(Me.Myconn.SqlConn, True, Form1.DtLeft, sQuery, "Błąd odczytu danych uprawnień", Nothing, 1500, Nothing) Then

            If Prac_Id = "-1" Then
                Form1.DtLeft.Rows.Clear()
                Form1.DtRight.Rows.Clear()
            End If
            Me.DGVdaneLeft.DataSource = Form1.DtLeft

            Me.DGVdaneLeft.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill

            Me.DGVdaneLeft.Columns("upr_id").Visible = False
            Me.DGVdaneLeft.Columns("uz_check").HeaderText = "Stan"
            Me.DGVdaneLeft.Columns("uz_check").AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            Me.DGVdaneLeft.Columns("uz_check").Resizable = DataGridViewTriState.NotSet
            Me.DGVdaneLeft.Columns("uz_check").Width = 50

            Me.DGVdaneLeft.Columns("upr_Modul").HeaderText = "Moduł"
            Me.DGVdaneLeft.Columns("upr_Modul").FillWeight = 50
            Me.DGVdaneLeft.Columns("Zst_Nazwa").HeaderText = "Uprawnienie"
            Me.DGVdaneLeft.Columns("Zst_Nazwa").FillWeight = 100 ' nazwa

            Me.DGVdaneLeft.Columns("Zst_Sub").HeaderText = "Sub"
            Me.DGVdaneLeft.Columns("Zst_Sub").AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            Me.DGVdaneLeft.Columns("Zst_Sub").Resizable = DataGridViewTriState.NotSet
            Me.DGVdaneLeft.Columns("Zst_Sub").Width = 33
            Me.DGVdaneLeft.Columns("Zst_Sub").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            Me.DGVdaneLeft.Columns("Zst_Rach").HeaderText = "Rach"
            Me.DGVdaneLeft.Columns("Zst_Rach").AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            Me.DGVdaneLeft.Columns("Zst_Rach").Resizable = DataGridViewTriState.NotSet
            Me.DGVdaneLeft.Columns("Zst_Rach").Width = 38
            Me.DGVdaneLeft.Columns("Zst_Rach").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            Me.DGVdaneLeft.Columns("Zst_Rew").HeaderText = "Rew"
            Me.DGVdaneLeft.Columns("Zst_Rew").AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            Me.DGVdaneLeft.Columns("Zst_Rew").Resizable = DataGridViewTriState.NotSet
            Me.DGVdaneLeft.Columns("Zst_Rew").Width = 33
            Me.DGVdaneLeft.Columns("Zst_Rew").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            Me.DGVdaneLeft.Columns("Zst_mGrat").HeaderText = "mGrat"
            Me.DGVdaneLeft.Columns("Zst_mGrat").AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            Me.DGVdaneLeft.Columns("Zst_mGrat").Resizable = DataGridViewTriState.NotSet
            Me.DGVdaneLeft.Columns("Zst_mGrat").Width = 40
            Me.DGVdaneLeft.Columns("Zst_mGrat").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            Me.DGVdaneLeft.Columns("Zst_Grat").HeaderText = "Grat"
            Me.DGVdaneLeft.Columns("Zst_Grat").AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            Me.DGVdaneLeft.Columns("Zst_Grat").Resizable = DataGridViewTriState.NotSet
            Me.DGVdaneLeft.Columns("Zst_Grat").Width = 33
            Me.DGVdaneLeft.Columns("Zst_Grat").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            Me.DGVdaneLeft.Columns("Zst_Gest").HeaderText = "Gest"
            Me.DGVdaneLeft.Columns("Zst_Gest").AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            Me.DGVdaneLeft.Columns("Zst_Gest").Resizable = DataGridViewTriState.NotSet
            Me.DGVdaneLeft.Columns("Zst_Gest").Width = 33
            Me.DGVdaneLeft.Columns("Zst_Gest").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            ' Marks every column from upr_Modul through Zst_Gest read-only by index. This relies
            ' on those columns being contiguous in the query order, which leaves only uz_check
            ' editable.
            For a As Byte = CType(Me.DGVdaneLeft.Columns("upr_Modul").Index, Byte) To CByte(Me.DGVdaneLeft.Columns("Zst_Gest").Index)
                Me.DGVdaneLeft.Columns(CType(a, Integer)).ReadOnly = True
            Next
            If Prac_Id = "1" Then
                Me.DGVdaneLeft.Columns("uz_check").ReadOnly = True
            End If
        End If
        zapisane = True
        ' Setting loaded last means only edits the user makes from now on clear zapisane.
        loaded = True
        ustaw_filtr()

    End Sub
    ''' <summary>
    ''' Only uz_check edits in permissions mode, after loading has finished, mark the form as unsaved.
    ''' </summary>
    Private Sub dane_left_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles DGVdaneLeft.CellValueChanged
        If opcje = Form1.opcjeEnum.UprawnieniaPracownika And Form1.loaded = True Then
            If e.ColumnIndex = Me.DGVdaneLeft.Columns("uz_check").Index Then
                zapisane = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reapplies the filter, but only in permissions mode.
    ''' </summary>
    Private Sub cmbM_uprawnienia_SelectedIndexChanged()
        If opcje = Form1.opcjeEnum.UprawnieniaPracownika Then
            ustaw_filtr()
        End If
    End Sub

    Private Sub InstrukcjaObsługiToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InstrukcjaObsługiToolStripMenuItem.Click
        ' Takes the directory of the executable from the first command-line argument, with quotes
        ' stripped, and falls back to the current directory when that comes out empty. For
        ' example, a program started from C:\App looks for C:\App\Instrukcja do Profile GT.pdf.
        Dim PatchPdf As String = Path.GetDirectoryName(Environment.GetCommandLineArgs(0).Replace(ControlChars.Quote, "").Trim)
        If String.IsNullOrEmpty(PatchPdf) Then
            PatchPdf = Environment.CurrentDirectory
        End If
        PatchPdf &= "\" & "Instrukcja do Profile GT.pdf"
        ' Paths of 250 characters or more are reported instead of opened.
        If PatchPdf.Length < 250 Then 'Mam nadzieję że tyle wystarczy.
            Try
                If File.Exists(PatchPdf) Then
                    ' Opens the PDF with the shell's associated program. A missing file does
                    ' nothing.
                    Process.Start(PatchPdf)
                End If
            Catch ex As Exception
                blad("Błąd uruchomienia opisu", ex, Nothing, Nothing)
            End Try
        Else
            blad("Zbyt długa ścieżka-katalog dostępu do pliku pomocy" & System.Environment.NewLine & PatchPdf, Nothing, Nothing, Nothing)
        End If
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Disposes the designer components container before the base form.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
