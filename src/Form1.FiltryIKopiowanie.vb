' Drives the search and filter bars of the two grids, bulk granting of permissions, copying of
' settings between employees, and a repair that removes duplicate permission rows. F7/F8 keys,
' menu items and buttons all reach the *_on routines. These show a panel and set the OK button's
' ImageIndex to 15 for filter mode or 16 for search mode. The *_szukaj_filtr routines read that
' index back: in filter mode they store the text in left_filtr_f8/right_filtr_f8 and reapply it
' through ustaw_filtr/ustaw2_filtr, and in search mode they move to the next matching row.
' dodaj_uprawnienia and kopiuj_ustawienia work over the rows checked in the "uz_check" columns of
' both grids, and the double-click handlers either run the add/remove profile buttons or toggle
' those checks, depending on opcjaTbc.
Imports System.Data.SqlClient

Partial Public Class Form1

    ''' <summary>
    ''' F7 and F8 act only in ZestawieniaUsr mode, while Space toggles checks in ZbiorczeUprawnienia
    ''' and KopiowanieUstawien modes. On KeyUp, so the grid has already updated its selection.
    ''' </summary>
    Private Sub dane_right_key(sender As Object, e As KeyEventArgs) Handles DGVdaneRight.KeyUp
        Dim v As Boolean = False
        If opcje = opcjeEnum.ZestawieniaUsr AndAlso e.KeyCode = Keys.F8 Then
            right_filtr_on()
        End If
        If opcje = opcjeEnum.ZestawieniaUsr AndAlso e.KeyCode = Keys.F7 Then
            right_szukaj_on()
        End If


        If opcje = opcjeEnum.ZbiorczeUprawnienia Or opcje = opcjeEnum.KopiowanieUstawien Then
            If e.KeyCode = Keys.Space Then
                If DGVdaneRight.SelectedRows.Count > 0 Then
                    ' The first selected row decides the new state and every selected row gets its
                    ' inverse, so a mixed selection becomes uniform. If the first row is checked,
                    ' all selected rows become unchecked.
                    v = DGVdaneRight.SelectedRows(0).Cells("uz_check").Value
                End If

                For Each r As DataGridViewRow In DGVdaneRight.SelectedRows
                    r.Cells("uz_check").Value = Not v
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' The handlers without the "1" suffix open search or filter on the right grid, and those with
    ''' it open them on the left grid.
    ''' </summary>
    Private Sub SzukajF7ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SzukajF7ToolStripMenuItem.Click
        right_szukaj_on()
    End Sub
    Private Sub FiltrujF8ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FiltrujF8ToolStripMenuItem.Click
        right_filtr_on()
    End Sub
    Private Sub SzukajF7ToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles SzukajF7ToolStripMenuItem1.Click
        left_szukaj_on()
    End Sub
    Private Sub FiltrujF8ToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles FiltrujF8ToolStripMenuItem1.Click
        left_filtr_on()
    End Sub

    Private Sub tx_left_filtr_keydown(sender As Object, e As KeyEventArgs) Handles tx_left_filtr.KeyDown
        ' Enter and Escape act only in these three modes; in any other mode typing in the box does
        ' nothing beyond editing the text.
        If e.KeyCode = Keys.Enter And (opcje = opcjeEnum.UprawnieniaPracownika Or opcje = opcjeEnum.ZbiorczeUprawnienia Or opcje = opcjeEnum.ZestawieniaUsr) Then
            left_szukaj_filtr()
        End If
        If e.KeyCode = Keys.Escape And (opcje = opcjeEnum.UprawnieniaPracownika Or opcje = opcjeEnum.ZbiorczeUprawnienia Or opcje = opcjeEnum.ZestawieniaUsr) Then
            bt_left_filtr_cancel_Click(Nothing, Nothing)
        End If
    End Sub
    ''' <summary>
    ''' Applies the typed text either as a filter or as a search step, depending on the mode set by
    ''' left_filtr_on or left_szukaj_on.
    ''' </summary>
    Private Sub left_szukaj_filtr()
        Dim i As Integer

        Dim s As String = tx_left_filtr.Text.Trim.ToUpper
        ' ImageIndex 15 is set only by left_filtr_on, so it marks filter mode. The stored filter
        ' keeps the text's original case, while the search branch upper-cases both sides to
        ' compare without regard to case.
        If bt_left_filtr_ok.ImageIndex = 15 Then
            left_filtr_f8 = tx_left_filtr.Text.Trim
            ustaw_filtr()
            DGVdaneLeft.Focus()
        Else
            Dim ok As Boolean = False
            ' Searching starts at the row after the current one and does not wrap, so each Enter
            ' steps to the next match. With the current row at 3 and matches at 1 and 5, it goes
            ' to 5; a second Enter finds nothing after 5 and shows the tip. A current cell is
            ' required, since its RowIndex is read.
            For i = DGVdaneLeft.CurrentCell.RowIndex + 1 To DGVdaneLeft.Rows.Count - 1
                If DGVdaneLeft.Rows(i).Cells("Zst_Nazwa").Value.ToString.ToUpper.Contains(s) Then
                    DGVdaneLeft.CurrentCell = DGVdaneLeft.Rows(i).Cells("Zst_Nazwa")
                    ok = True
                    Exit For
                End If
            Next
            If Not ok Then tipshow(tx_left_filtr, "Nie znaleziono")
        End If

    End Sub

    ''' <summary>
    ''' Mirror of left_szukaj_filtr for the right grid, using ImageIndex 15 on bt_right_filtr_ok and
    ''' the same "Zst_Nazwa" column.
    ''' </summary>
    Private Sub right_szukaj_filtr()
        Dim i As Integer

        Dim s As String = tx_right_filtr.Text.Trim.ToUpper
        If bt_right_filtr_ok.ImageIndex = 15 Then
            right_filtr_f8 = tx_right_filtr.Text.Trim
            ustaw2_filtr()
            DGVdaneRight.Focus()
        Else
            Dim ok As Boolean = False
            For i = DGVdaneRight.CurrentCell.RowIndex + 1 To DGVdaneRight.Rows.Count - 1
                If DGVdaneRight.Rows(i).Cells("Zst_Nazwa").Value.ToString.ToUpper.Contains(s) Then
                    DGVdaneRight.CurrentCell = DGVdaneRight.Rows(i).Cells("Zst_Nazwa")
                    ok = True
                    Exit For
                End If
            Next
            If Not ok Then tipshow(tx_right_filtr, "Nie znaleziono")
        End If

    End Sub
    ''' <summary>
    ''' The right box reacts to Enter and Escape only in ZestawieniaUsr mode, which is also the only
    ''' mode where F7/F8 open it from the grid.
    ''' </summary>
    Private Sub tx_right_filtr_keydown(sender As Object, e As KeyEventArgs) Handles tx_right_filtr.KeyDown
        If e.KeyCode = Keys.Enter And opcje = opcjeEnum.ZestawieniaUsr Then
            right_szukaj_filtr()
        End If
        If e.KeyCode = Keys.Escape And opcje = opcjeEnum.ZestawieniaUsr Then
            bt_right_filtr_cancel_Click(Nothing, Nothing)
        End If

    End Sub

    ''' <summary>
    ''' Also called from the Escape handler with Nothing arguments, so it must not use sender or e.
    ''' It clears both the box and the stored filter before reapplying, so the grid returns to its
    ''' unfiltered rows.
    ''' </summary>
    Private Sub bt_left_filtr_cancel_Click(sender As Object, e As EventArgs) Handles bt_left_filtr_cancel.Click
        tx_left_filtr.Text = ""
        left_filtr_f8 = ""
        LPanelFill_Top_F8.Visible = False
        ustaw_filtr()
        DGVdaneLeft.Focus()
    End Sub
    Private Sub bt_right_filtr_cancel_Click(sender As Object, e As EventArgs) Handles bt_right_filtr_cancel.Click
        tx_right_filtr.Text = ""
        right_filtr_f8 = ""
        RPanelFill_Top_F8.Visible = False
        ustaw2_filtr()
        DGVdaneRight.Focus()
    End Sub
    ''' <summary>
    ''' Works as a toggle: when the panel is already open in filter mode, F8 hides it and reapplies
    ''' an empty filter. Otherwise it opens the panel in filter mode; the new text is applied only
    ''' later, on Enter or the OK button.
    ''' </summary>
    Private Sub left_filtr_on()
        If LPanelFill_Top_F8.Visible = True AndAlso bt_left_filtr_ok.ImageIndex = 15 Then
            left_filtr_f8 = ""
            LPanelFill_Top_F8.Visible = False
            ustaw_filtr()
        Else
            LPanelFill_Top_F8.Visible = True
            lb_left_filtr.Text = "Filtr:"
            bt_left_filtr_cancel.ImageIndex = 12
            bt_left_filtr_ok.ImageIndex = 15
            tx_left_filtr.Text = ""
            left_filtr_f8 = ""
            tx_left_filtr.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Search mode always opens rather than toggles, and it reapplies an empty filter first, so the
    ''' search walks over all rows rather than a filtered subset.
    ''' </summary>
    Private Sub left_szukaj_on()
        LPanelFill_Top_F8.Visible = True
        lb_left_filtr.Text = "Szukaj:"
        bt_left_filtr_cancel.ImageIndex = 12
        bt_left_filtr_ok.ImageIndex = 16
        tx_left_filtr.Text = ""
        left_filtr_f8 = ""
        ustaw_filtr()
        tx_left_filtr.Focus()
    End Sub


    ''' <summary>
    ''' Mirror of left_szukaj_on for the right grid: the panel opens in search mode and any
    ''' right-side filter is cleared before focusing the box.
    ''' </summary>
    Private Sub right_szukaj_on()
        RPanelFill_Top_F8.Visible = True
        lb_right_filtr.Text = "Szukaj:"
        bt_right_filtr_cancel.ImageIndex = 12
        bt_right_filtr_ok.ImageIndex = 16
        tx_right_filtr.Text = ""
        right_filtr_f8 = ""
        ustaw2_filtr()

        tx_right_filtr.Focus()
    End Sub

    ''' <summary>
    ''' Mirror of left_filtr_on for the right grid, including the toggle when the panel is already
    ''' open in filter mode.
    ''' </summary>
    Private Sub right_filtr_on()
        If RPanelFill_Top_F8.Visible = True AndAlso bt_right_filtr_ok.ImageIndex = 15 Then
            right_filtr_f8 = ""
            RPanelFill_Top_F8.Visible = False
            ustaw2_filtr()
        Else
            lb_right_filtr.Text = "Filtr:"
            RPanelFill_Top_F8.Visible = True
            bt_right_filtr_cancel.ImageIndex = 12
            bt_right_filtr_ok.ImageIndex = 15
            tx_right_filtr.Text = ""
            right_filtr_f8 = ""
            tx_right_filtr.Focus()
        End If
    End Sub

    ''' <summary>
    ''' The OK buttons take the same path as Enter in the text boxes, so mode handling lives only in
    ''' the *_szukaj_filtr routines.
    ''' </summary>
    Private Sub bt_left_filtr_ok_Click(sender As Object, e As EventArgs) Handles bt_left_filtr_ok.Click
        left_szukaj_filtr()
    End Sub

    Private Sub bt_right_filtr_ok_Click(sender As Object, e As EventArgs) Handles bt_right_filtr_ok.Click
        right_szukaj_filtr()
    End Sub


    ''' <summary>
    ''' Resets pooled connections after batch work: if the shared connection is open it is closed,
    ''' the pools are cleared and the connection is reopened, and the pools are cleared once more.
    ''' Every exception is swallowed, so callers always continue.
    ''' </summary>
    Private Sub czysc_polaczenie()
        Try
            If Myconn.SqlConn.State = ConnectionState.Open Then
                Try

                    Myconn.SqlConn.Close()
                    SqlConnection.ClearAllPools()
                    Myconn.SqlConn.Open()
                Catch ex As Exception

                End Try
            End If
            SqlConnection.ClearAllPools()

        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Returns True when any current server session of this connection's database is linked to a
    ''' user whose uz_id equals UzytkownikId. It returns False when no row matches or the query
    ''' fails.
    ''' </summary>
    Private Function pracuje_uzytkownik(UzytkownikId As Integer, SqlConn As SqlConnection) As Boolean
        Dim Wynik As Boolean = False
        Dim DtWork As New DataTable
        Dim S As String
        ' The database name is taken from SqlConn.Database, so the connection passed in decides
        ' whose sessions are read. The inner query links server processes to session rows whose
        ' time is within 30 seconds of the login, and collapses them per hostprocess. The HAVING
        ' clause filters out processes with no session user that share a hostprocess with a
        ' process that has one.
        S = "SELECT" & _
        " LTRIM (RTRIM (ISNULL (ss_hid,hostname))) as 'Nazwa komputera'," & _
        " '' as 'Adres IP'," & _
        " LTRIM (RTRIM (program_name)) as 'Nazwa procesu'," & _
            " RTRIM (uz_Nazwisko+' '+uz_Imie) as 'Użytkownik GT', uz_id, " & _
        " CASE ss_apid WHEN 8 THEN 'Subiekt' WHEN 9 THEN 'Rachmistrz' WHEN 10 THEN 'mikroGratyfikant' WHEN 19 THEN 'Rewizor' WHEN 12 THEN 'Kasiarz' WHEN 20 THEN 'Gratyfikant' WHEN 21 THEN 'Gestor' WHEN 50 THEN 'Gestor' ELSE 'Inny program ID='+cast (ss_apid as varchar) END as 'Program GT', " &
        " min (login_time) as 'Czas zalogowania', max (last_batch) as 'Ostatnia akcja' ," & _
        " RTRIM (loginame) as 'Nazwa logowania NT', count (*) as 'Ilość uruchomionych programów', hostprocess" & _
        " FROM" & _
        " (SELECT MIN (spid) as spid, ss_hid, ss_uid, ss_apid, MIN (login_time) as login_time, MAX (last_batch) as last_batch, LTRIM (RTRIM (hostname)) as hostname, LTRIM (RTRIM (program_name)) as program_name, hostprocess, loginame" & _
        " FROM master.dbo.sysprocesses" & _
        " LEFT JOIN " & SqlConn.Database & ".dbo.pd_sesja ON (spid=ss_spid and LTRIM (RTRIM (program_name))='InsERT GT' and LTRIM (RTRIM (hostname))=LTRIM(RTRIM(ss_hid))) AND DATEDIFF(second, ss_data, login_time)<30" & _
        " WHERE dbid=db_id('" & SqlConn.Database & "') and NOT (LTRIM(RTRIM(hostname))='DEVHOST.example' AND ss_uid=NULL)" & _
        " GROUP BY hostprocess, ss_hid, ss_uid, ss_apid, loginame, LTRIM (RTRIM (hostname)), LTRIM (RTRIM (program_name))" & _
        " HAVING NOT (ISNULL (ss_uid,-1)=-1 and hostprocess IN (" & _
        " SELECT hostprocess FROM master.dbo.sysprocesses" & _
        " LEFT JOIN " & SqlConn.Database & ".dbo.pd_sesja ON (spid=ss_spid and LTRIM (RTRIM (program_name))='InsERT GT' and LTRIM (RTRIM (hostname))=LTRIM(RTRIM(ss_hid)))" & _
        " WHERE dbid=db_id('" & SqlConn.Database & "') and ISNULL (ss_uid,-1)>0)) OR (ISNULL (ss_hid,'__!!__')='__!!__' and LTRIM (RTRIM (program_name))<>'InsERT GT')) as tmp" & _
        " LEFT JOIN " & SqlConn.Database & ".dbo.pd_Uzytkownik ON ss_uid=uz_id" & _
        " GROUP BY LTRIM (RTRIM (ISNULL (ss_hid,hostname))), ss_apid, LTRIM (RTRIM (program_name)), RTRIM (loginame), RTRIM (uz_Nazwisko+' '+uz_Imie), uz_id, hostprocess"
        If sql_Select(SqlConn, True, DtWork, S, "Błąd ustawienia odczytu kto pracuje na bazie Insert GT.", Nothing, 1500, Nothing) Then

            For Each r As DataRow In DtWork.Rows
                ' Rows without a linked user have DBNull in uz_id and are skipped before the
                ' comparison, which would otherwise fail.
                If Not IsDBNull(r.Item("uz_id")) Then
                    If r.Item("uz_id") = UzytkownikId Then
                        Wynik = True
                    End If

                End If
            Next

        End If
        Return Wynik
    End Function
    ''' <summary>
    ''' Runs only in ZbiorczeUprawnienia mode. It grants every permission checked on the left to
    ''' every checked employee on the right in one transaction, adding only the rows each employee
    ''' lacks.
    ''' </summary>
    Private Sub dodaj_uprawnienia()
        If opcje = opcjeEnum.ZbiorczeUprawnienia Then
            Dim OK As Boolean = False
            Dim S As String
            Dim RightTxt As String
            Dim LeftTxt As String
            Dim LeftU As String = ""
            Dim kolejneIdUzup As Integer
            Dim Uzytkownik_id As String
            Dim DtWork As New DataTable
            Dim t As SqlTransaction = Nothing
            Dim cmd As SqlCommand
            Dim iTmp As Integer
            Dim iMax As Integer
            ' The view filters are saved and cleared so the grids expose all their rows, including
            ' checked rows hidden by a filter. Both branches after the Try put the filters back.
            RightTxt = DtRight.DefaultView.RowFilter
            LeftTxt = DtLeft.DefaultView.RowFilter
            DtRight.DefaultView.RowFilter = ""
            DtLeft.DefaultView.RowFilter = ""
            pg1.Visible = True
            pg1.Value = 0
            ss1.Refresh()
            ' DoEvents lets the status strip repaint the progress bar while this long loop runs on
            ' the UI thread.
            Application.DoEvents()
            'Wyciagam zaznaczone Id Uprawnien
            For Each gv1 As DataGridViewRow In DGVdaneLeft.Rows
                ' Builds a comma list of the checked upr_id values, such as "3,7,12", for the IN
                ' clause below. If nothing is checked the list stays empty, and the loop only
                ' advances the progress bar.
                If gv1.Cells("uz_check").Value Then
                    If LeftU.Length = 0 Then
                        LeftU = gv1.Cells("upr_id").Value.ToString
                    Else
                        LeftU = LeftU & "," & gv1.Cells("upr_id").Value.ToString
                    End If
                End If
            Next

            'i dla wszystkich pracowników zaznaczonych w prawym gridzie dodaje uprawnienia
            cmd = New SqlCommand
            Try
                ' Every query and insert below is enlisted in t, including the checks made through
                ' wolno_uzytkownik and upr_max_id.
                t = Myconn.SqlConn.BeginTransaction
                iTmp = 0
                iMax = DGVdaneRight.Rows.Count
                cmd.Connection = Myconn.SqlConn
                cmd.CommandTimeout = 1300
                cmd.CommandType = CommandType.Text
                cmd.Transaction = t
                For Each gv2 As DataGridViewRow In DGVdaneRight.Rows
                    ' Progress runs from 10 to 100 by grid position: at row 5 of 20 it is 10 +
                    ' Int(5 / 20 * 90) = 10 + 22 = 32. With no rows the loop body never runs, so
                    ' iMax is never used as a divisor.
                    pg1.Value = 10 + Int(iTmp / iMax * 90)
                    ss1.Refresh()
                    Application.DoEvents()
                    ' The id is kept as a string because it is spliced into the SELECT text and
                    ' compared with DemoIdPrac as text.
                    Uzytkownik_id = gv2.Cells("uz_id").Value.ToString.Trim
                    ' wolno_uzytkownik is asked, inside transaction t, only for checked rows that
                    ' may be written. In demo mode only the demo employee can be changed.
                    If LeftU.Length > 0 AndAlso gv2.Cells("uz_check").Value AndAlso ((Not Demo) Or (Demo And DemoIdPrac.ToString.Trim = Uzytkownik_id)) AndAlso wolno_uzytkownik(Uzytkownik_id, t, Nothing) Then
                        'Wyszukuje użytkownik nie posiadające wybranych uprawnień
                        S = "SELECT upr_id FROM dbo.pd_Uprawnienie LEFT JOIN dbo.pd_UzytkUpraw ON (upr_id=uzup_UprawId and uzup_UzytkId=" & Uzytkownik_id & ") WHERE ISNULL (uzup_UprawId,-1)<0 AND upr_id IN (" & LeftU & ")"
                        'pobieram je do datatable
                        If sql_Select(Myconn.SqlConn, True, DtWork, S, "Błąd sprawdzania uprawnień", t, 1500, Nothing) Then
                            ' upr_max_id gives the first uzup_id for this user's new rows, and it
                            ' is asked for room for DtWork.Rows.Count rows. Each insert below then
                            ' takes the next number, so a user gaining 3 permissions starting at
                            ' 500 gets ids 500, 501 and 502.
                            kolejneIdUzup = upr_max_id(DtWork.Rows.Count, t)
                            'dodaje uprawnienia do użytkownika
                            For Each dr As DataRow In DtWork.Rows
                                ' The same command object serves every insert, so the parameters
                                ' are cleared before each one. Otherwise the names would be added
                                ' a second time.
                                cmd.CommandText = "INSERT INTO dbo.pd_UzytkUpraw (uzup_id, uzup_UzytkId, uzup_UprawId) VALUES (@uzup_id, @uzup_UzytkId, @uzup_UprawId)"
                                cmd.Parameters.Clear()
                                cmd.Parameters.AddWithValue("@uzup_id", kolejneIdUzup)
                                cmd.Parameters.AddWithValue("@uzup_UzytkId", Uzytkownik_id)
                                cmd.Parameters.AddWithValue("@uzup_UprawId", dr.Item("upr_id"))
                                cmd.ExecuteNonQuery()
                                kolejneIdUzup = kolejneIdUzup + 1
                            Next
                        End If
                    End If
                    ' Every row is counted, checked or not, so the progress bar follows the row's
                    ' position in the grid rather than the amount of work done.
                    iTmp = iTmp + 1
                Next
                pg1.Value = 100
                ss1.Refresh()
                Application.DoEvents()
                ' The commit happens only after every user has been processed. Any exception
                ' before or in it leaves OK False, and the whole batch is rolled back below.
                t.Commit()
                OK = True


            Catch ex As Exception
                ' Errors are only reported here; the rollback and the restoring of the filters
                ' happen in the Not OK branch below.
                blad("Błąd dodawania uprawnień", ex, Nothing, Nothing)
            End Try
            If Not OK Then
                DtRight.DefaultView.RowFilter = RightTxt
                DtLeft.DefaultView.RowFilter = LeftTxt
                Try
                    ' Errors from the rollback itself are ignored, so the cleanup after it still
                    ' runs.
                    If Not t Is Nothing Then t.Rollback()
                Catch ex As Exception
                End Try
            Else

                DtRight.DefaultView.RowFilter = RightTxt
                DtLeft.DefaultView.RowFilter = LeftTxt
                tipshow(bt_Lok, "Wykonane...")
            End If
            ' These steps run on success and on failure alike, so the connection pools are reset
            ' after every batch.
            cmd.Dispose()
            pg1.Visible = False
            czysc_polaczenie()

        End If
    End Sub

    ''' <summary>
    ''' Copies the checked kinds of settings from the employee chosen in cmb_Pracownik2 to each
    ''' checked employee in the right grid.
    ''' </summary>
    Private Sub kopiuj_ustawienia()

        ' When the source is another database, MyConn2 must exist, be initialized and hold a
        ' connection. If any of these checks fails, it stops with a tip before anything is copied.
        If ch_SQLSrc.Checked Then
            If MyConn2 Is Nothing Then
                TipShowUni(lk_SQLSrc, ToolTip1, "Wybierz bazę wzrocową", True, 1.5D)
                Exit Sub
            Else
                If Not MyConn2.InitOK Then
                    TipShowUni(lk_SQLSrc, ToolTip1, "Wybierz bazę wzrocową", True, 1.5D)
                    Exit Sub
                Else
                    If MyConn2.SqlConn Is Nothing Then
                        TipShowUni(lk_SQLSrc, ToolTip1, "Wybierz bazę wzrocową", True, 1.5D)
                        Exit Sub
                    End If
                End If

            End If

        End If
        Dim PracDst As Integer
        Dim PracWzr As Integer
        If cmb_Pracownik2.SelectedIndex >= 0 Then
            ' SelectedIndex is used as a row index into DtPracownicy2, so the combo items must be
            ' in the same order as that table.
            PracWzr = DtPracownicy2.Rows(cmb_Pracownik2.SelectedIndex).Item("uz_id")
        Else
            TipShowUni(cmb_Pracownik2, ToolTip1, "Wybierz pracownika", True, 1.5D)
            Exit Sub
        End If
        pg1.Visible = True
        pg1.Value = 0
        Dim ia = 0
        Dim iMax = DGVdaneRight.Rows.Count
        For Each D1 As DataGridViewRow In DGVdaneRight.Rows
            ' During the loop the bar reaches at most 99: at row 3 of 4 it shows Int(3 / 4 * 100)
            ' = 75. It is set to 100 only after the loop.
            pg1.Value = Int(ia / iMax * 100)
            ss1.Refresh()
            Me.Refresh()
            If D1.Cells("uz_check").Value Then
                ' Every checked employee on the right is passed as PracDst, and the employee
                ' chosen in the combo is passed as PracWzr, for each checked item on the left.
                PracDst = D1.Cells("uz_id").Value
                ' In demo mode only the employee whose id is DemoIdPrac can receive settings;
                ' every other checked row is skipped.
                If Not (Demo And (Not DemoIdPrac = PracDst)) Then
                    ' D2 is typed As Object, so its Cells access is resolved at run time.
                    For Each D2 As Object In DGVdaneLeft.Rows
                        If D2.Cells("uz_check").Value Then

                            ' The ids 0 to 9 in the left grid's "id" column choose the copy
                            ' routine. The first argument to kopiuj_profile does not follow the id
                            ' order: id 4 passes 5, id 5 passes 2 and id 7 passes 3.
                            Select Case D2.Cells("id").Value

                                Case 0 'uprawnienia
                                    Kopiuj_Uprawnienia(PracWzr, PracDst, ch_SQLSrc.Checked)
                                Case 1 'Grid
                                    ' Only Kopiuj_Uprawnienia and Kopiuj_GRID receive
                                    ' ch_SQLSrc.Checked. Kopiuj_GRID also gets the destination's
                                    ' uz_prc and the pattern employee's name as shown in the
                                    ' combo.
                                    Kopiuj_GRID(PracWzr, PracDst, D1.Cells("uz_prc").Value.ToString, cmb_Pracownik2.Text.Trim, ch_SQLSrc.Checked)
                                Case 2 'zestawienia
                                    kopiuj_profile(0, PracWzr, PracDst, D1.Cells("uz_prc").Value.ToString)
                                Case 3 'urzadzenia ksiegowe
                                    kopiuj_profile(1, PracWzr, PracDst, D1.Cells("uz_prc").Value.ToString)
                                Case 4 'urzadzenia Fiskalne
                                    kopiuj_profile(5, PracWzr, PracDst, D1.Cells("uz_prc").Value.ToString)
                                Case 5 'Raporty
                                    kopiuj_profile(2, PracWzr, PracDst, D1.Cells("uz_prc").Value.ToString)
                                Case 6 'Magazyn
                                    kopiuj_profile(6, PracWzr, PracDst, D1.Cells("uz_prc").Value.ToString)
                                Case 7 'MagazynMM
                                    kopiuj_profile(3, PracWzr, PracDst, D1.Cells("uz_prc").Value.ToString)
                                Case 8 'Skladniki
                                    kopiuj_profile(4, PracWzr, PracDst, D1.Cells("uz_prc").Value.ToString)
                                Case 9 'Magazyny Kasowe
                                    kopiuj_profile(7, PracWzr, PracDst, D1.Cells("uz_prc").Value.ToString)
                            End Select
                        End If
                    Next
                End If

            End If
            ia = ia + 1
        Next
        pg1.Value = 100
        ss1.Refresh()
        Application.DoEvents()
        ' The short pause keeps the full bar visible before it is hidden. The closing tip is shown
        ' whatever the copy routines did, since no result of theirs is read here.
        Threading.Thread.Sleep(200)
        pg1.Visible = False
        TipShowUni(bt_Lok, ToolTip1, "Skopiowane...", True, 1.5D)
    End Sub
    ''' <summary>
    ''' Each of these menu items reuses its button's Click handler, passing the button as sender and
    ''' Nothing as e.
    ''' </summary>
    Private Sub ProfilowanieZestawieńToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ProfilowanieZestawienToolStripMenuItem.Click
        bt_U_Zestaw_Click(bt_U_Zestaw, Nothing)
    End Sub
    Private Sub ProfilowanieMagazynówToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ProfilowanieMagazynowToolStripMenuItem.Click
        bt_U_Magazyn_Click(bt_U_Magazyn, Nothing)
    End Sub
    Private Sub ProfilowanieMagazynówDlaDokumentówMMToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ProfilowanieMagazynowMMToolStripMenuItem1.Click
        bt_U_MagazynMM_Click(bt_U_MagazynMM, Nothing)
    End Sub
    Private Sub MenuOsoba_ProfilowanieUrzadzeńfiskalnych_Click(sender As Object, e As EventArgs) Handles MenuOsoba_ProfilowanieUrzadzeńfiskalnych.Click
        bt_O_Fiskalne_Click(bt_O_Fiskalne, Nothing)
    End Sub

    Private Sub NaprawaBazyDanychdaneUprawnieńToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NaprawaBazyDanychdaneUprawnieńToolStripMenuItem.Click
        Dim DtW As New DataTable
        Dim trak As SqlTransaction = Nothing
        ' Looks for user and permission pairs that occur more than once in pd_UzytkUpraw; the
        ' repair is offered only when such pairs are found.
        If sql_Select(Myconn.SqlConn, True, DtW, "SELECT uzup_UzytkId, uzup_UprawId, Count (*) as Ilosc FROM dbo.pd_UzytkUpraw GROUP BY uzup_UzytkId, uzup_UprawId Having count (*)>1", "Bład sprawdzania błędów bazy danych", Nothing, 1500, Nothing) AndAlso DtW.Rows.Count > 0 Then
            ' DefaultButton2 makes No the default, so pressing Enter does not start the repair.
            If MsgBox("Znaleziono błędy w bazie danych uprawnień. Zaleca się wykonanie naprawy bazy danych." & Environment.NewLine & Environment.NewLine & "UWAGA ! Podczas naprawy nikt nie może pracować na bazie danych" & Environment.NewLine & Environment.NewLine & "Czy wykonać naprawę bazy danych ?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, "Profile GT Naprawa bazy") = MsgBoxResult.Yes Then
                If Demo Then
                    blad("Funkcja naprawy bazy danych nie jest dostępna w wersji DEMO", Nothing, Nothing, Nothing)
                    Exit Sub
                End If
                ' The repair goes ahead only when pracuje_subiekt reports that no other programs
                ' are working on the database.
                If pracuje_subiekt() Then
                    blad("W dalszym ciągu są uruchomione programy i podłączone do bazy danych. Naprawa nie jest możliwa", Nothing, Nothing, Nothing)
                    Exit Sub
                End If
                Dim s As String
                ' For each duplicated pair, this keeps the row with the smallest uzup_id and
                ' deletes the rest. If user 4 has permission 9 under ids 120 and 305, only row 305
                ' is removed.
                s = "DELETE FROM dbo.pd_UzytkUpraw WHERE uzup_ID IN (SELECT U.uzup_id FROM dbo.pd_UzytkUpraw U INNER JOIN (SELECT uzup_UzytkId, uzup_UprawId FROM dbo.pd_UzytkUpraw GROUP BY uzup_UzytkId, uzup_UprawId Having count (*)>1) as BAD ON (U.uzup_UzytkId=BAD.uzup_UzytkId AND U.uzup_UprawId=BAD.uzup_UprawId) " & Environment.NewLine
                s = s & "WHERE uzup_Id NOT IN (SELECT min (uzup_Id) FROM (SELECT U2.uzup_id, U2.uzup_UzytkId, U2.UzUp_UprawId FROM dbo.pd_UzytkUpraw U2 INNER JOIN (SELECT uzup_UzytkId, uzup_UprawId FROM dbo.pd_UzytkUpraw GROUP BY uzup_UzytkId, uzup_UprawId Having count (*)>1) as BD2 " & Environment.NewLine
                s = s & "ON U2.uzup_UzytkId=BD2.uzup_UzytkId AND U2.uzup_UprawId=BD2.uzup_UprawId) Z GROUP BY uzup_UzytkId, uzup_UprawId))"
                Try
                    trak = Myconn.SqlConn.BeginTransaction

                    ' The delete runs inside trak, so it is committed only when sql_Exec reports
                    ' success and is rolled back otherwise.
                    If sql_Exec(Myconn.SqlConn, True, s, "Błąd naprawy bazy danych", trak, Nothing, 1500) Then
                        trak.Commit()
                        info("Baza danych naprawiona")
                    Else
                        trak.Rollback()
                    End If
                Catch ex As Exception
                    If Not trak Is Nothing Then
                        trak.Rollback()
                    End If
                    blad("Bład naprawy bazy danych", ex, Nothing, Nothing)
                End Try


            End If


        Else
            info("Nie wykryto żadnych błędów w bazie danych")
        End If

    End Sub

    Private Sub dane_right_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DGVdaneRight.CellDoubleClick
        ' Header cells report an index of -1 and are ignored. When opcjaTbc is 1 to 16, a
        ' double-click on the right grid runs the add-profile button, provided that button is
        ' visible.
        If e.ColumnIndex >= 0 AndAlso e.RowIndex >= 0 Then
            If opcjaTbc > 0 AndAlso opcjaTbc <= 16 Then
                If bt_DodajProfilowanie.Visible Then bt_DodajProfilowanie_Click(Nothing, Nothing)
            ElseIf opcjaTbc > 16 AndAlso opcjaTbc < 20 Then
                ' When opcjaTbc is 17 to 19, a double-click on any column except "uz_check"
                ' toggles the row's check. Clicks on "uz_check" itself are left to the check-box
                ' cell.
                If Not DGVdaneRight.Columns.Item(e.ColumnIndex).Name = "uz_check" Then
                    Dim t As Boolean = DGVdaneRight.Rows(e.RowIndex).Cells("uz_check").Value
                    DGVdaneRight.Rows(e.RowIndex).Cells("uz_check").Value = Not t
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same as the right grid, but when opcjaTbc is 1 to 16 it runs the remove-profile button, so
    ''' each side does the action that takes items away from it.
    ''' </summary>
    Private Sub dane_left_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DGVdaneLeft.CellDoubleClick
        If e.ColumnIndex >= 0 AndAlso e.RowIndex >= 0 Then
            If opcjaTbc > 0 AndAlso opcjaTbc <= 16 Then
                If bt_UsunProfilowanie.Visible Then bt_UsunProfilowanie_Click(Nothing, Nothing)
            ElseIf opcjaTbc > 16 AndAlso opcjaTbc < 20 Then
                If Not DGVdaneLeft.Columns.Item(e.ColumnIndex).Name = "uz_check" Then
                    Dim t As Boolean = DGVdaneLeft.Rows(e.RowIndex).Cells("uz_check").Value
                    DGVdaneLeft.Rows(e.RowIndex).Cells("uz_check").Value = Not t
                End If

            End If
        End If

    End Sub


End Class
