' Edits one lookup table shown in DVGrid. The caller fills the public fields before showing the
' form: key column, display column, select query, table name, title and kind. On Shown the grid is
' loaded with sSQLSelect. Add and edit go through DodajWartosc and delete through UsunWartosc;
' each builds an SQL batch, runs it in a transaction on Form1.Myconn.SqlConn, and reloads the grid
' only after a commit. Kind 1 works on so_ columns and also keeps an adr__Ewid row of type 16 and
' three link tables in step, while kind 2 edits only the display column.
Imports System.Data.SqlClient

Public Class fm_SlownikEdit
    ''' <summary>
    ''' Key column name. It is used both as a grid column name to read the selected id and as the
    ''' SQL key column in UPDATE and DELETE statements.
    ''' </summary>
    Public sColId As String = ""
    ''' <summary>
    ''' Display column. ReloadSlownik makes it the only visible grid column, and kind 2 reads and
    ''' writes only this column.
    ''' </summary>
    Public sColDane As String = ""
    Public sSQLSelect As String = ""
    Public sTblSQL As String = ""
    Public sSlownik As String = ""
    ''' <summary>
    ''' Stays -1 unless the caller sets it, and fm_SlownikEdit_shown closes the form unless it is
    ''' above zero. Value 1 uses the so_ columns plus address and link rows; value 2 uses only
    ''' sColDane.
    ''' </summary>
    Public iJakiSlownik As Integer = -1
    ''' <summary>
    ''' Refilled and rebound by every ReloadSlownik call.
    ''' </summary>
    Private DtDane As New DataTable

    Private Sub bt_dodaj_Click(sender As Object, e As EventArgs) Handles bt_dodaj.Click
        DodajWartosc(True)
    End Sub
    Private Sub bt_usun_Click(sender As Object, e As EventArgs) Handles bt_usun.Click
        UsunWartosc()
    End Sub

    Private Sub bt_edytuj_Click(sender As Object, e As EventArgs) Handles bt_edytuj.Click
        DodajWartosc(False)
        DVGrid.Focus()
    End Sub

    ''' <summary>
    ''' Loads every store (IdCo 1), cash desk (2) or user (3) into the list. Each row yields id, the
    ''' label Dane and a bit jest, which is 1 when a link row to branch IdOddz exists, so items
    ''' start checked for existing links. For any other IdCo the query string stays empty. DTobj
    ''' stays with the caller because ZapiszChl maps item index i back to DTobj row i.
    ''' </summary>
    Private Sub WypelnijChl(ByRef fmchl As CheckedListBox, IdCo As Integer, IdOddz As Integer, ByRef DTobj As DataTable)
        Dim sSQL As String = ""
        Select Case IdCo
            Case 1 ' Magazyny
                sSQL = "SELECT mag_id as id, mag_symbol+' - '+mag_Nazwa as Dane, CAST (CASE WHEN mag_Id IN (SELECT som_IdMagazyn FROM dbo.sl_OddzialMagazyn " &
                    "WHERE som_IdOddzial=" & IdOddz.ToString & ") THEN 1 ELSE 0 END as bit) as jest FROM dbo.sl_Magazyn ORDER BY mag_symbol"
            Case 2 ' Kasy
                sSQL = "SELECT ks_Id as id, ks_Symbol+' - '+ks_Nazwa as Dane, CAST (CASE WHEN ks_Id IN (SELECT sok_IdKasa FROM dbo.sl_OddzialKasa " &
                    "WHERE sok_IdOddzial=" & IdOddz.ToString & ") THEN 1 ELSE 0 END as bit) as jest FROM dbo.dks_Kasa ORDER BY ks_Symbol"
            Case 3 ' Użytkownicy
                sSQL = "SELECT uz_Id as id, uz_Nazwisko+' '+uz_Imie as Dane, CAST (CASE WHEN uz_Id IN (SELECT pduo_IdUzytkownik FROM dbo.pd_UzytkownikOddzial " &
                    "WHERE pduo_IdOddzial=" & IdOddz.ToString & ") THEN 1 ELSE 0 END as bit) as jest FROM dbo.pd_Uzytkownik ORDER BY uz_Nazwisko, uz_imie"
        End Select

        If sql_Select(Form1.Myconn.SqlConn, True, DTobj, sSQL, "Błąd odczytania wartości obiektu " & IdCo.ToString) Then
            ' The list is cleared only after a successful read, so a failed read leaves its old
            ' items.
            fmchl.Items.Clear()
            For Each dRow As DataRow In DTobj.Rows
                fmchl.Items.Add(dRow.Item("dane"), dRow.Item("jest"))
            Next
        End If
    End Sub

    ''' <summary>
    ''' Syncs one link table with the list for branch IdOddz. Items and DTobj rows must be in the
    ''' same order, as WypelnijChl makes them. A checked item gets an INSERT only when no link row
    ''' is found. An unchecked item always gets a DELETE, whether or not a row exists. All
    ''' statements run as one batch in trans, and the function returns False if that batch fails or
    ''' any step throws.
    ''' </summary>
    Private Function ZapiszChl(fmchl As CheckedListBox, IdOddz As Integer, DTobj As DataTable, colId As String, colOdz As String, colObj As String, tblName As String,
                               trans As SqlClient.SqlTransaction) As Boolean
        ZapiszChl = False
        Dim bOK As Boolean = False
        Dim i, iNew, iExist, IdObj As Integer
        Dim sSQL As String = ""
        Try
            For i = 0 To fmchl.Items.Count - 1
                ' Reset on every item so that a value read for a previous item cannot suppress the
                ' INSERT for this one. The value stays below zero when the lookup finds no link
                ' row.
                iExist = -1
                IdObj = DTobj.Rows(i).Item("id")
                If fmchl.GetItemChecked(i) Then ' Wartość zaznaczona - musi istnieć
                    If sql_Select_Value(Form1.Myconn.SqlConn, True, iExist, "SELECT " & colObj & " FROM dbo." & tblName & " WHERE " & colOdz & "=" & IdOddz.ToString &
                                     " AND " & colObj & "=" & IdObj.ToString, colObj, "Błąd sprawdzania istnienia obiektu: " & tblName, trans) Then
                        If iExist < 0 Then
                            iNew = tbl_insIdent_max_id(Form1.Myconn.SqlConn, tblName, 1, trans)
                            sSQL &= "INSERT INTO dbo." & tblName & "(" & colId &
                                "," & colOdz & "," & colObj & ") VALUES (" & iNew.ToString & "," & IdOddz.ToString & "," & IdObj.ToString & ")" & NewLine(1)
                        End If
                    End If
                Else ' Musi być skasowane
                    sSQL &= "DELETE FROM dbo." & tblName & " WHERE " & colOdz & "=" & IdOddz.ToString & " AND " & colObj & "=" & DTobj.Rows(i).Item("id").ToString & NewLine(1)
                End If
            Next
            If sql_Exec(Form1.Myconn.SqlConn, True, sSQL, "Błąd aktualizowania tabeli " & tblName, trans) Then
                bOK = True
            End If
        Catch ex As Exception
            blad("Błąd aktualizowania tabeli " & tblName, ex)
        End Try

        Return bOK
    End Function
    ''' <summary>
    ''' Adds a value (bNowaWart True) or edits the single selected row. It sets up the dialog for
    ''' the kind, prefills it when editing, and shows it modally. Unless the dialog was cancelled,
    ''' it writes the value, and for kind 1 the address row and the three link lists, all in one
    ''' transaction.
    ''' </summary>
    Private Sub DodajWartosc(bNowaWart As Boolean)
        ' Passed only to the main sql_Exec; the link-table batches run without it.
        Const myTimeOut As Integer = 1500
        Dim iIdWart As Integer = -1
        Dim fmEdit As New fm_SlownikEditNowaWart
        Dim trans As SqlClient.SqlTransaction = Nothing
        Dim DTMag As New DataTable
        Dim DTKas As New DataTable
        Dim DTUzy As New DataTable
        Dim bOK As Boolean
        Dim sSQL As String
        ' Kind 2 stores only a name, so the symbol, description and active fields and the three
        ' link tabs are removed.
        If iJakiSlownik = 2 Then
            fmEdit.lb_Symbol.Visible = False
            fmEdit.tx_Symbol.Visible = False
            fmEdit.lb_Opis.Visible = False
            fmEdit.tx_Opis.Visible = False
            fmEdit.ch_Aktywny.Visible = False
            fmEdit.tbc.TabPages.Remove(fmEdit.tb_magazyny)
            fmEdit.tbc.TabPages.Remove(fmEdit.tb_kasy)
            fmEdit.tbc.TabPages.Remove(fmEdit.tb_uzytkownicy)
        Else
            fmEdit.Size = New Size(650, 650)
        End If
        If bNowaWart = False Then
            ' Editing needs exactly one selected row; otherwise a tip is shown and nothing opens.
            If DVGrid.SelectedRows.Count = 1 Then
                iIdWart = DVGrid.SelectedRows.Item(0).Cells(sColId).Value
                Select Case iJakiSlownik
                    Case 1
                        fmEdit.tx_Symbol.Text = DVGrid.SelectedRows.Item(0).Cells("so_Symbol").Value
                        fmEdit.tx_Nazwa.Text = DVGrid.SelectedRows.Item(0).Cells("so_Nazwa").Value
                        fmEdit.tx_Opis.Text = DVGrid.SelectedRows.Item(0).Cells("so_Opis").Value
                        fmEdit.ch_Aktywny.Checked = DVGrid.SelectedRows.Item(0).Cells("so_Aktywny").Value
                        ' The link lists are loaded only when editing. For a new branch the lists
                        ' and tables stay empty, so ZapiszChl finds no items to save.
                        WypelnijChl(fmEdit.chl_Magazyny, 1, iIdWart, DTMag)
                        WypelnijChl(fmEdit.chl_Kasy, 2, iIdWart, DTKas)
                        WypelnijChl(fmEdit.chl_Uzytkownicy, 3, iIdWart, DTUzy)
                    Case 2
                        fmEdit.tx_Nazwa.Text = DVGrid.SelectedRows.Item(0).Cells(sColDane).Value
                End Select
            Else
                TipShowUni(DVGrid, ToolTip1, "Wybierz 1 pozycję")
                Exit Sub
            End If
        Else
            ' A new branch is always saved as active, and the user cannot change that.
            If iJakiSlownik = 1 Then
                fmEdit.ch_Aktywny.Checked = True
                fmEdit.ch_Aktywny.Visible = False
            End If
        End If
        fmEdit.ShowDialog(Me)
        Try
            If Not fmEdit.bAnulowano Then
                ' The transaction opens only after the dialog has been confirmed, so a cancelled
                ' dialog touches nothing.
                trans = Form1.Myconn.SqlConn.BeginTransaction
                If bNowaWart Then
                    iIdWart = tbl_insIdent_max_id(Form1.Myconn.SqlConn, sTblSQL, 1, trans)
                End If
                ' An id not above zero, whether read from the grid or returned for a new row,
                ' rolls back without writing anything.
                If iIdWart > 0 Then
                    If bNowaWart Then
                        sSQL = "INSERT INTO dbo." & sTblSQL & "(" & sColId
                        Select Case iJakiSlownik
                            Case 1
                                Dim iEwidencja As Integer
                                iEwidencja = tbl_insIdent_max_id(Form1.Myconn.SqlConn, "adr__Ewid", 1, trans)
                                sSQL &= ",so_Symbol,so_Nazwa,so_Opis,so_Aktywny) VALUES (" & iIdWart.ToString & "," &
                                        str2sqlQuot(fmEdit.tx_Symbol.Text) & "," & str2sqlQuot(fmEdit.tx_Nazwa.Text) & "," &
                                        str2sqlQuot(fmEdit.tx_Opis.Text) & "," & If(fmEdit.ch_Aktywny.Checked, "1", "0") & ")" & NewLine(1)
                                ' The address row is added only when its own id came back above
                                ' zero; otherwise the branch is inserted without one.
                                If iEwidencja > 0 Then
                                    ' Type 16 marks a branch's address row. The update below and
                                    ' the delete in UsunWartosc find it by the same type and
                                    ' adr_IdObiektu, with the name copied into both name columns.
                                    sSQL &= "INSERT INTO dbo.adr__Ewid (adr_Id,adr_IdObiektu,adr_TypAdresu,adr_Nazwa,adr_NazwaPelna) VALUES (" & iEwidencja.ToString & "," &
                                        iIdWart.ToString & ",16," & str2sqlQuot(fmEdit.tx_Nazwa.Text) & "," & str2sqlQuot(fmEdit.tx_Nazwa.Text) & ")"
                                End If
                            Case 2
                                sSQL &= "," & sColDane & ") VALUES (" & iIdWart.ToString & "," &
                                        str2sqlQuot(fmEdit.tx_Nazwa.Text) & ")"
                        End Select
                    Else
                        sSQL = "UPDATE dbo." & sTblSQL & " SET "
                        Select Case iJakiSlownik
                            Case 1
                                sSQL &= "so_Symbol=" & str2sqlQuot(fmEdit.tx_Symbol.Text) & ",so_Nazwa=" & str2sqlQuot(fmEdit.tx_Nazwa.Text) &
                                    ",so_Opis=" & str2sqlQuot(fmEdit.tx_Opis.Text) & ",so_Aktywny=" & If(fmEdit.ch_Aktywny.Checked, "1", "0")
                            Case 2
                                sSQL &= sColDane & "=" & str2sqlQuot(fmEdit.tx_Nazwa.Text)
                        End Select
                        sSQL &= " WHERE " & sColId & "=" & iIdWart.ToString
                        If iJakiSlownik = 1 Then ' Tu trzeba zmieniać nazwę oddziału na ewidencji
                            sSQL &= NewLine(1) & "UPDATE dbo.adr__Ewid SET adr_Nazwa=" & str2sqlQuot(fmEdit.tx_Nazwa.Text) & ", adr_NazwaPelna=" & str2sqlQuot(fmEdit.tx_Nazwa.Text) &
                                " WHERE adr_TypAdresu=16 AND adr_idObiektu=" & iIdWart.ToString
                        End If
                    End If
                    ' The main statements run first. Each link table is saved only if everything
                    ' before it succeeded, all in the same transaction, so a failed link save also
                    ' undoes the branch insert or update.
                    bOK = sql_Exec(Form1.Myconn.SqlConn, True, sSQL, "Błąd " & If(bNowaWart, "dodania", "edycji") & " pozycji słownika " & sSlownik,
                                   trans, Nothing, myTimeOut)
                    If bOK Then
                        If iJakiSlownik = 1 Then
                            bOK = ZapiszChl(fmEdit.chl_Magazyny, iIdWart, DTMag, "som_Id", "som_IdOddzial", "som_IdMagazyn", "sl_OddzialMagazyn", trans)
                            If bOK Then bOK = ZapiszChl(fmEdit.chl_Kasy, iIdWart, DTKas, "sok_Id", "sok_IdOddzial", "sok_IdKasa", "sl_OddzialKasa", trans)
                            If bOK Then bOK = ZapiszChl(fmEdit.chl_Uzytkownicy, iIdWart, DTUzy, "pduo_Id", "pduo_IdOddzial", "pduo_IdUzytkownik", "pd_UzytkownikOddzial", trans)
                        End If
                    End If
                    If bOK Then
                        trans.Commit()
                        ' Cleared after commit or rollback so the Catch block does not roll back a
                        ' finished transaction.
                        trans = Nothing
                        ReloadSlownik()
                    Else
                        trans.Rollback()
                        trans = Nothing
                    End If
                Else
                    trans.Rollback()
                    trans = Nothing
                End If
            End If
        Catch ex As Exception
            blad("Błąd " & If(bNowaWart, "dodania", "edycji") & " pozycji słownika " & sSlownik, ex)
            If Not (trans Is Nothing) Then
                ' The rollback has its own Try so that a second failure cannot escape after blad
                ' has already reported the first one.
                Try
                    trans.Rollback()
                Catch exTrans As Exception
                End Try
            End If
        End Try
        ' Reached after both a confirmed and a cancelled dialog.
        fmEdit.Close()
        fmEdit.Dispose()
    End Sub
    ''' <summary>
    ''' Deletes the single selected row after confirmation. Kind 1 row with id 1 is refused as the
    ''' default branch. For kind 1, the address row and all three link tables' rows for the branch
    ''' are removed first in the same batch.
    ''' </summary>
    Private Sub UsunWartosc()
        Dim sSQL As String = ""
        Dim iIdWart As Integer
        If DVGrid.SelectedRows.Count = 1 Then
            iIdWart = DVGrid.SelectedRows.Item(0).Cells(sColId).Value
            If iJakiSlownik = 1 AndAlso iIdWart = 1 Then
                MsgBox("Nie można usunąć domyślnego oddziału", MsgBoxStyle.Critical, "UWAGA")
                Exit Sub
            End If
            If MsgBox("Czy na pewno usunąć zaznaczoną pozycję ?" & vbCrLf & vbCrLf & "UWAGA !!! Jeśli wartość jest już użyta na obiektach będzie błąd usunięcia",
                      MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Pytanie") = MsgBoxResult.Yes Then
                If iJakiSlownik = 1 Then ' odldanie nazwy z ewidencji
                    ' The branch's address row and link rows are deleted before the branch row, so
                    ' the branch row is deleted last, in one transaction: a branch that cannot be
                    ' deleted keeps them.
                    sSQL = "DELETE FROM dbo.adr__Ewid WHERE adr_TypAdresu=16 AND adr_IdObiektu=" & iIdWart.ToString & NewLine(1) &
                            "DELETE FROM [dbo].[sl_OddzialMagazyn] WHERE [som_IdOddzial]=" & iIdWart.ToString & NewLine(1) &
                            "DELETE FROM [dbo].[sl_OddzialKasa] WHERE [sok_IdOddzial]=" & iIdWart.ToString & NewLine(1) &
                            "DELETE FROM [dbo].[pd_UzytkownikOddzial] WHERE [pduo_IdOddzial]=" & iIdWart.ToString & NewLine(1)
                End If
                ' Appended after any kind 1 deletes; for kind 2 this is the whole batch.
                sSQL &= "DELETE FROM dbo." & sTblSQL & " WHERE " & sColId & "=" & iIdWart.ToString
                Dim trans As SqlTransaction = Form1.Myconn.SqlConn.BeginTransaction
                ' Only a commit reloads the grid; on failure the rollback leaves the grid and the
                ' data unchanged.
                If sql_Exec(Form1.Myconn.SqlConn, True, sSQL, "Błąd usuwania wartości", trans) Then
                    trans.Commit()
                    ReloadSlownik()
                Else
                    trans.Rollback()
                End If
            End If
        Else
            TipShowUni(bt_usun, ToolTip1, "Zaznacz 1 pozycję")
        End If
        DVGrid.Focus()
    End Sub
    ''' <summary>
    ''' Works on KeyUp. Insert adds a new value and Delete removes the selection, and both need at
    ''' least one selected row.
    ''' </summary>
    Private Sub dane_Key(sender As Object, e As KeyEventArgs) Handles DVGrid.KeyUp
        If e.KeyCode = Keys.Insert AndAlso DVGrid.SelectedRows.Count > 0 Then
            DodajWartosc(True)
        End If
        If e.KeyCode = Keys.Delete AndAlso DVGrid.SelectedRows.Count <> 0 Then
            UsunWartosc()
        End If
    End Sub
    Private Sub dane_DblClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DVGrid.CellMouseDoubleClick
        ' Ignores header cells (index -1) and rows whose key cell holds DBNull.
        If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 AndAlso Not IsDBNull(DVGrid.Rows(e.RowIndex).Cells(sColId).Value) Then
            DodajWartosc(False)
        End If
    End Sub
    Private Sub fm_SlownikEdit_shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Closes with an error when the caller left the kind or the select query unset, and closes
        ' silently when the first load fails.
        If iJakiSlownik > 0 AndAlso Not String.IsNullOrEmpty(sSQLSelect) Then
            Me.Text = "Edycja danych słownika " & sSlownik
            lb_Opis.Text = "Edycja danych słownika " & sSlownik
            If Not ReloadSlownik() Then
                Me.Close()
            End If
        Else
            blad("Nie wypełnione poprawnie dane słownika " & sSlownik)
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Unbinds and clears the grid, rereads DtDane with sSQLSelect and rebinds it. Every returned
    ''' column is hidden and read-only except sColDane, which is shown first and fills the width.
    ''' Column lookup by name requires sSQLSelect to return sColDane and sColId. Returns False when
    ''' the read fails, leaving the grid empty.
    ''' </summary>
    Private Function ReloadSlownik() As Boolean
        ReloadSlownik = False
        Dim bOK As Boolean = False
        DVGrid.DataSource = Nothing
        DVGrid.Rows.Clear()
        If sql_Select(Form1.Myconn.SqlConn, True, DtDane, sSQLSelect, "Błąd odczytu danych słownika " & sSlownik) Then
            DVGrid.DataSource = DtDane
            For Each dc As DataColumn In DtDane.Columns
                DVGrid.Columns(dc.ColumnName).Visible = False
                DVGrid.Columns(dc.ColumnName).ReadOnly = True
            Next
            DVGrid.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            DVGrid.Columns(sColDane).Visible = True
            DVGrid.Columns(sColDane).HeaderText = "Pozycja słownika " & sSlownik
            DVGrid.Columns(sColDane).DisplayIndex = 0
            DVGrid.Columns(sColDane).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            bOK = True
        End If

        Return bOK
    End Function
    Private Sub bt_exit_Click(sender As Object, e As EventArgs) Handles bt_exit.Click
        Me.Close()
    End Sub
End Class
