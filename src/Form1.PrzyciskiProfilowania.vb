' Handles the profile buttons of Form1: copying the current profile to chosen users or items, and
' moving rows between the two profile tables. bt_kopiuj_Click maps opcje to a profile table and
' item kind, lets the user tick targets in a WybierzPrac dialog, then saves to each ticked one
' while driving the pg1 progress bar. The four move handlers shift rows by the id in column 0
' between DtRight and DtLeft, rebuild the receiving table in order of its second column, restore
' the row filters, and clear zapisane to mark unsaved changes. DtMgx is shared with the item
' combo, whose selected index picks its row.
Imports SqlTransaction = System.Data.SqlClient.SqlTransaction
Partial Public Class Form1

    ''' <summary>
    ''' Rows are looked up by cmb_Pracownik.SelectedIndex, so their order must match the combo's
    ''' items, and each row needs an mgx_id column.
    ''' </summary>
    Public Shared DtMgx As DataTable

    ''' <summary>
    ''' The Select Case maps opcje to the profile table name and, for item options, ModId, which
    ''' indexes SQLPoz and MgxStr. Any other opcje leaves at once. Values of opcje below 100 take
    ''' the user branch and the rest take the item branch.
    ''' </summary>
    Private Sub bt_kopiuj_Click(sender As Object, e As EventArgs) Handles bt_kopiuj.Click
        Dim Uzytk As New DataTable
        Dim UzWiersz As DataRow
        ' wyniki turns True once any row is ticked, and wynikineg turns False on any failed save.
        ' The closing tip needs both, so saving nothing, or any single failure, shows no tip.
        Dim wyniki As Boolean = False
        Dim wynikineg As Boolean = True
        Dim nazwa_tab As String
        ' &HFF stays for the user options, because only the item branch reads ModId.
        Dim ModId As Byte = &HFF
        Dim nr_wiersza As Integer
        Dim a_ilewierszy As Integer
        Dim WybPrac As New WybierzPrac
        Select Case opcje
            Case opcjeEnum.ZestawieniaUsr
                nazwa_tab = "zst_EwidProfil"
            Case opcjeEnum.MagazynyUsr
                nazwa_tab = "sl_MagazynProfil"
            Case opcjeEnum.KasyUsr
                nazwa_tab = "dks_KasaProfil"
            Case opcjeEnum.TransformatyF9Usr
                nazwa_tab = "gt_TransformacjaProfil"
            Case opcjeEnum.SlownikiUsr
                nazwa_tab = "sl__SlownikProfil"
            Case opcjeEnum.MagazynyMmUsr
                nazwa_tab = "sl_MagazynPrzesunieciaProfil"
            Case opcjeEnum.KasyTransferUsr
                nazwa_tab = "dks_KasaTransferProfil"
            Case opcjeEnum.ZestawieniaObj
                nazwa_tab = "zst_EwidProfil"
                ModId = 0
            Case opcjeEnum.MagazynyObj
                nazwa_tab = "sl_MagazynProfil"
                ModId = 1
            Case opcjeEnum.KasyObj
                nazwa_tab = "dks_KasaProfil"
                ModId = 2
            Case opcjeEnum.TransformatyF9Obj
                nazwa_tab = "gt_TransformacjaProfil"
                ModId = 3
            Case opcjeEnum.SlownikiObj
                nazwa_tab = "sl__SlownikProfil"
                ModId = 4
            Case opcjeEnum.MagazynyMmObj
                nazwa_tab = "sl_MagazynPrzesunieciaProfil"
                ModId = 5
            Case opcjeEnum.KasyTransferObj
                nazwa_tab = "dks_KasaTransferProfil"
                ModId = 6
            Case Else
                Exit Sub
        End Select
        If opcje < 100 Then
            'dla uzytkownikow
            'odczyt pracownikow.
            Uzytk = load_prac_dt("Nie ma co zapisać....", WybPrac.danePrac, True, opcje = opcjeEnum.KopiowanieUstawien)

            ' Without a selection in cmb_Pracownik the user branch does nothing and shows no
            ' message, unlike the item branch.
            If Uzytk Is Nothing = False AndAlso cmb_Pracownik.SelectedIndex >= 0 Then
                WybPrac.danePrac.DataSource = Uzytk

                WybPrac.ShowDialog(Me)
                ' Cancelling the dialog writes nothing and shows no "Zapisane" tip.
                If WybPrac.anuluj Then GoTo wyjscie

                pg1.Value = 0
                pg1.Visible = True
                ss1.Refresh()
                ' DoEvents lets the progress bar and status strip repaint while the saves run on
                ' the UI thread.
                System.Windows.Forms.Application.DoEvents()
                nr_wiersza = 0
                a_ilewierszy = Uzytk.Rows.Count()
                For Each UzWiersz In Uzytk.Rows

                    If UzWiersz("uz_check") Then
                        wyniki = True
                        ' The user id is passed both as text and as its raw value, together with
                        ' the table chosen above.
                        If zapisz_profil_user(UzWiersz("uz_id").ToString(), UzWiersz("uz_id"), nazwa_tab) = False Then
                            wynikineg = False
                        End If
                    End If
                    nr_wiersza += 1
                    ' Percentage of rows visited, ticked or not. With 8 rows, the third gives 3 /
                    ' 8 * 100 = 37.5, which Int cuts to 37, and the last row gives 100. An empty
                    ' table never enters the loop, so no division by zero occurs.
                    pg1.Value = Int(nr_wiersza / a_ilewierszy * 100)
                    ss1.Refresh()
                    System.Windows.Forms.Application.DoEvents()
                Next
            End If
        Else
            ' The item branch needs a selected source item, since its DtMgx row is what gets
            ' excluded from the targets.
            If cmb_Pracownik.SelectedIndex < 0 Then
                tipshow(cmb_Pracownik, "Wybierz pozycję")
                GoTo wyjscie
            End If

            Dim Wiersz As DataRow = Nothing
            ' Every "SELECT " in the query gets an unchecked bit column uz_check, which becomes
            ' column 0. The query therefore needs exactly one SELECT, and mgx_id must come next
            ' with the name after it, because the grid setup below relies on that column order.
            If sql_Select(Myconn.SqlConn, True, Uzytk, SQLPoz(ModId).Replace("SELECT ", "SELECT cast (0 as bit) as uz_check,"), "Błąd odczytu danych z bazy SQL.", Nothing, 1500, Nothing) Then
                ' Titles name the item kind, and the Replace changes the word Kasa to its form
                ' used after Wybierz.
                WybPrac.Text = "Profile GT - Wybierz " + MgxStr(ModId).Replace("Kasa", "Kasę")
                WybPrac.Label1.Text = "Wybierz " + MgxStr(ModId).Replace("Kasa", "Kasę")
                For Each UzWiersz In Uzytk.Rows
                    ' Finds the source item by mgx_id so it can be dropped from the list, and a
                    ' profile is never copied onto itself.
                    If UzWiersz("mgx_id") = DtMgx.Rows(cmb_Pracownik.SelectedIndex)("mgx_id") Then
                        Wiersz = UzWiersz
                        Exit For
                    End If
                Next
                If Wiersz Is Nothing = False Then
                    Uzytk.Rows.Remove(Wiersz)
                End If
                ' Grid setup runs only when rows remain. With none, the dialog still opens, but
                ' without Uzytk bound.
                If Uzytk.Rows.Count > 0 Then
                    WybPrac.danePrac.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
                    WybPrac.danePrac.DataSource = Uzytk
                    ' Only the tick column is left editable, the id column is hidden, and the name
                    ' column is read-only under the item kind's header.
                    WybPrac.danePrac.Columns(0).Visible = True
                    WybPrac.danePrac.Columns(0).HeaderText = "Wybór"
                    WybPrac.danePrac.Columns(0).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                    WybPrac.danePrac.Columns(0).Resizable = DataGridViewTriState.NotSet
                    WybPrac.danePrac.Columns(0).Width = 60
                    WybPrac.danePrac.Columns(0).ReadOnly = False
                    WybPrac.danePrac.Columns(1).Visible = False
                    WybPrac.danePrac.Columns(2).ReadOnly = True
                    WybPrac.danePrac.Columns(2).HeaderText = MgxStr(ModId)
                End If

                WybPrac.ShowDialog(Me)
                If WybPrac.anuluj Then GoTo wyjscie
                pg1.Value = 0
                pg1.Visible = True
                ss1.Refresh()
                System.Windows.Forms.Application.DoEvents()
                nr_wiersza = 0
                a_ilewierszy = Uzytk.Rows.Count
                For Each UzWiersz In Uzytk.Rows
                    If UzWiersz("uz_check") Then
                        wyniki = True
                        ' Each ticked item is saved by its mgx_id as text. One failure clears
                        ' wynikineg, but the loop goes on with the remaining items.
                        If zapisz_profil_pozycja(UzWiersz("mgx_id").ToString()) = False Then
                            wynikineg = False
                        End If
                    End If
                    nr_wiersza += 1
                    pg1.Value = Int(nr_wiersza / a_ilewierszy * 100)
                    ss1.Refresh()
                    System.Windows.Forms.Application.DoEvents()
                Next
            End If
        End If
' Cancel and the missing-selection exit jump here too, so on those paths the dialog is disposed
' and the progress bar hidden.
wyjscie:
        WybPrac.Dispose()
        pg1.Visible = False
        Me.Refresh()
        If wynikineg = True And wyniki = True Then
            tipshow(bt_Lok, "Zapisane....")
        End If
    End Sub
    ''' <summary>
    ''' Moves the rows selected in the right grid into DtLeft, matching them by the id in their
    ''' first cell.
    ''' </summary>
    Private Sub bt_DodajProfilowanie_Click(sender As Object, e As EventArgs) Handles bt_DodajProfilowanie.Click
        Dim DGVid As New List(Of Integer)
        If DGVdaneRight.Rows.Count = 0 Or DGVdaneRight.CurrentCell Is Nothing Or DGVdaneRight.SelectedRows.Count = 0 Then
            TipShowUni(bt_DodajProfilowanie, ToolTip1, "Nie zaznaczono żadnej pozycji do dodania", True, 1.5)
            Exit Sub
        End If
        Dim lastorder As String
        Dim lastcolOrder As SortOrder
        ' The sort of the left grid is remembered here and reapplied to it after the tables are
        ' rebuilt.
        If DGVdaneLeft.SortedColumn Is Nothing Then
            lastorder = ""
            lastcolOrder = SortOrder.None
        Else
            lastorder = DGVdaneLeft.SortedColumn.Name
            lastcolOrder = DGVdaneLeft.SortOrder
        End If
        For Each w_data As DataGridViewRow In DGVdaneRight.SelectedRows
            ' Ids are collected first, because the grid's rows change as the table rows are moved.
            DGVid.Add(w_data.Cells(0).Value)
        Next
        Dim DefftL As String
        Dim DefftR As String
        DefftL = DtLeft.DefaultView.RowFilter
        DefftR = DtRight.DefaultView.RowFilter
        ' Filters are cleared so that ToTable below copies every row of DtLeft. A filter left on
        ' would drop hidden rows when the table is emptied and refilled. The saved filters are put
        ' back afterward.
        DtLeft.DefaultView.RowFilter = ""
        DtRight.DefaultView.RowFilter = ""
        Dim dtLeftPoczEmpty As Boolean
        ' Taken before any row moves. For the UrzFisk options, every row added to an empty DtLeft
        ' gets uko_D True, and every row added to a nonempty one gets False.
        dtLeftPoczEmpty = DtLeft.Rows.Count = 0
        For Each rowid In DGVid
            For Each w_data As DataRow In DtRight.Rows
                ' Exit For after the move is required, because removing from DtRight.Rows while
                ' its For Each continues would throw on the next step.
                If w_data.Item(0) = rowid Then
                    If opcje = opcjeEnum.UrzFiskObj Or opcje = opcjeEnum.UrzFiskUsr Then
                        w_data.Item("uko_D") = dtLeftPoczEmpty
                    End If
                    DtLeft.ImportRow(w_data)
                    DtRight.Rows.Remove(w_data)
                    Exit For
                End If
            Next
        Next
        ' Rebuilds DtLeft in order of its second column. The sorted view is copied out, the sort
        ' removed, and the table emptied and refilled, so the rows themselves sit in that order.
        DtLeft.DefaultView.Sort = DtLeft.Columns(1).ColumnName
        Dim dtlQ As DataTable = DtLeft.DefaultView.ToTable
        DtLeft.DefaultView.Sort = ""
        DtLeft.Clear()
        DtLeft.PrimaryKey = Nothing
        For Each wierszQ As DataRow In dtlQ.Rows
            DtLeft.ImportRow(wierszQ)
        Next
        dtlQ.Dispose()
        DtLeft.DefaultView.RowFilter = DefftL
        DtRight.DefaultView.RowFilter = DefftR
        DtRight.PrimaryKey = Nothing
        If String.IsNullOrEmpty(lastorder) = False Then
            If lastcolOrder <> SortOrder.None Then
                Try
                    ' A failed sort, such as one on a column name no longer present, is ignored
                    ' and leaves the grid in table order.
                    DGVdaneLeft.Sort(DGVdaneLeft.Columns.Item(lastorder), If(lastcolOrder = SortOrder.Ascending, System.ComponentModel.ListSortDirection.Ascending, System.ComponentModel.ListSortDirection.Descending))
                Catch ex As Exception

                End Try
            End If
        End If
        ' Marks the profile as changed and not yet saved.
        zapisane = False
    End Sub
    ''' <summary>
    ''' Mirror of the add handler: selected left rows go back to DtRight, which is rebuilt in order
    ''' of its second column, and the right grid's sort is restored. For the UrzFisk options, each
    ''' returned row has uko_D cleared.
    ''' </summary>
    Private Sub bt_UsunProfilowanie_Click(sender As Object, e As EventArgs) Handles bt_UsunProfilowanie.Click
        Dim DGVid As New List(Of Integer)
        If DGVdaneLeft.Rows.Count = 0 Or DGVdaneLeft.CurrentCell Is Nothing Or DGVdaneLeft.SelectedRows.Count = 0 Then
            TipShowUni(bt_UsunProfilowanie, ToolTip1, "Nie zaznaczono żadnej pozycji do usunięcia", True, 1.5)
            Exit Sub
        End If
        Dim lastorder As String
        Dim lastcolOrder As SortOrder
        If DGVdaneRight.SortedColumn Is Nothing Then
            lastorder = ""
            lastcolOrder = SortOrder.None
        Else
            lastorder = DGVdaneRight.SortedColumn.Name
            lastcolOrder = DGVdaneRight.SortOrder
        End If
        For Each w_data As DataGridViewRow In DGVdaneLeft.SelectedRows
            DGVid.Add(w_data.Cells(0).Value)
        Next
        Dim DefftL As String
        Dim DefftR As String
        DefftL = DtLeft.DefaultView.RowFilter
        DefftR = DtRight.DefaultView.RowFilter
        DtLeft.DefaultView.RowFilter = ""
        DtRight.DefaultView.RowFilter = ""
        For Each rowid In DGVid
            For Each w_data As DataRow In DtLeft.Rows
                If w_data.Item(0) = rowid Then
                    If opcje = opcjeEnum.UrzFiskObj Or opcje = opcjeEnum.UrzFiskUsr Then
                        w_data.Item("uko_D") = False
                    End If


                    DtRight.ImportRow(w_data)
                    DtLeft.Rows.Remove(w_data)
                    Exit For
                End If
            Next
        Next
        DtRight.DefaultView.Sort = DtRight.Columns(1).ColumnName
        Dim dtlQ As DataTable = DtRight.DefaultView.ToTable
        DtRight.DefaultView.Sort = ""
        DtRight.Clear()
        DtRight.PrimaryKey = Nothing
        For Each wierszQ As DataRow In dtlQ.Rows
            DtRight.ImportRow(wierszQ)
        Next
        dtlQ.Dispose()
        DtLeft.DefaultView.RowFilter = DefftL
        DtRight.DefaultView.RowFilter = DefftR
        DtLeft.PrimaryKey = Nothing
        If String.IsNullOrEmpty(lastorder) = False Then
            If lastcolOrder <> SortOrder.None Then
                Try
                    DGVdaneRight.Sort(DGVdaneRight.Columns.Item(lastorder), If(lastcolOrder = SortOrder.Ascending, System.ComponentModel.ListSortDirection.Ascending, System.ComponentModel.ListSortDirection.Descending))
                Catch ex As Exception

                End Try
            End If
        End If
        zapisane = False
    End Sub
    ''' <summary>
    ''' Moves every row shown in the right grid to the left, so rows hidden by DtRight's filter stay
    ''' behind.
    ''' </summary>
    Private Sub bt_DodajProfilowanieWszystkie_Click(sender As Object, e As EventArgs) Handles bt_DodajProfilowanieWszystkie.Click
        Dim DGVid As New List(Of Integer)
        If opcje = opcjeEnum.ZestawieniaUsr Then
            ' For ZestawieniaUsr these run before the filters are read below, so the saved and
            ' restored filters are the ones present after them.
            ustaw_filtr()
            ustaw2_filtr()
        End If
        Dim DefftL, DefftR As String
        DefftL = DtLeft.DefaultView.RowFilter
        DefftR = DtRight.DefaultView.RowFilter
        DtLeft.DefaultView.RowFilter = ""

        For Each w_data As DataGridViewRow In DGVdaneRight.Rows
            DGVid.Add(w_data.Cells(0).Value)
        Next
        ' DtRight's filter is cleared only after the ids are read from the grid. Clearing it first
        ' would make every right row visible, and all of them would move.
        DtRight.DefaultView.RowFilter = ""
        For Each rowid In DGVid
            For Each w_data As DataRow In DtRight.Rows
                If w_data.Item(0) = rowid Then
                    DtLeft.ImportRow(w_data)
                    DtRight.Rows.Remove(w_data)
                    Exit For
                End If
            Next
        Next
        ' Rebuilds DtLeft sorted, as in the single add, but by the name of DtRight's second
        ' column, which DtLeft must also contain.
        DtLeft.DefaultView.Sort = DtRight.Columns(1).ColumnName
        Dim dtlQ As DataTable = DtLeft.DefaultView.ToTable
        DtLeft.DefaultView.Sort = ""
        DtLeft.Clear()
        For Each wierszQ As DataRow In dtlQ.Rows
            DtLeft.ImportRow(wierszQ)
        Next
        dtlQ.Dispose()
        DtRight.DefaultView.RowFilter = DefftR
        DtLeft.DefaultView.RowFilter = DefftL
        ' For the UrzFisk options, uko_D is set True only when DtLeft ends with exactly one row.
        ' Moving one row into an empty DtLeft flags it, while moving three flags none.
        If DtLeft.Rows.Count = 1 Then
            If opcje = opcjeEnum.UrzFiskObj Or opcje = opcjeEnum.UrzFiskUsr Then
                For Each w_data As DataRow In DtLeft.Rows
                    w_data("uko_D") = True
                Next
            End If
        End If
        zapisane = False

    End Sub
    ''' <summary>
    ''' Mirror of the add-all handler: every row shown in the left grid moves to DtRight, with uko_D
    ''' cleared for the UrzFisk options. DtLeft's filter is removed only after the ids are read, so
    ''' left rows hidden by it stay behind.
    ''' </summary>
    Private Sub bt_UsunProfilowanieWszystkie_Click(sender As Object, e As EventArgs) Handles bt_UsunProfilowanieWszystkie.Click
        Dim DGVid As New List(Of Integer)
        If opcje = opcjeEnum.ZestawieniaUsr Then
            ustaw_filtr()
            ustaw2_filtr()
        End If
        Dim DefftL, DefftR As String
        DefftL = DtLeft.DefaultView.RowFilter
        DefftR = DtRight.DefaultView.RowFilter
        DtRight.DefaultView.RowFilter = ""

        For Each w_data As DataGridViewRow In DGVdaneLeft.Rows
            DGVid.Add(w_data.Cells(0).Value)
        Next
        DtLeft.DefaultView.RowFilter = ""

        For Each rowid In DGVid
            For Each w_data As DataRow In DtLeft.Rows
                If w_data.Item(0) = rowid Then
                    If opcje = opcjeEnum.UrzFiskObj Or opcje = opcjeEnum.UrzFiskUsr Then
                        w_data.Item("uko_D") = False
                    End If
                    DtRight.ImportRow(w_data)
                    DtLeft.Rows.Remove(w_data)
                    Exit For
                End If
            Next
        Next
        DtRight.DefaultView.Sort = DtRight.Columns(1).ColumnName
        Dim dtlQ As DataTable = DtRight.DefaultView.ToTable
        DtRight.DefaultView.Sort = ""
        DtRight.Clear()
        For Each wierszQ As DataRow In dtlQ.Rows
            DtRight.ImportRow(wierszQ)
        Next
        dtlQ.Dispose()
        DtLeft.DefaultView.RowFilter = DefftL
        DtRight.DefaultView.RowFilter = DefftR
        zapisane = False
    End Sub

    ''' <summary>
    ''' Forwards to tbl_insIdent_max_id with the shared connection, the pd_UzytkUpraw table name and
    ''' ile, and returns its result. trans is passed on so that a caller inside a transaction can
    ''' supply it.
    ''' </summary>
    Public Function upr_max_id(ile As Integer, Optional trans As SqlTransaction = Nothing) As Integer
        Return tbl_insIdent_max_id(Myconn.SqlConn, "pd_UzytkUpraw", ile, trans)
    End Function
    ''' <summary>
    ''' Same as upr_max_id, but for the gr__KonfiguracjaEx table.
    ''' </summary>
    Public Function grk_max_id(ile As Integer, Optional trans As SqlTransaction = Nothing) As Integer
        Return tbl_insIdent_max_id(Myconn.SqlConn, "gr__KonfiguracjaEx", ile, trans)
    End Function
End Class
