''' <summary>
''' Dialog for ticking rows of the danePrac grid in its uz_check column. Double-click and Space
''' toggle ticks, and the buttons set the public anuluj flag before closing, so the caller reads
''' anuluj once the form has closed.
''' </summary>
Public Class WybierzPrac
    ''' <summary>
    ''' Starts True, so closing the form by any route other than OK counts as cancelled.
    ''' </summary>
    Public anuluj As Boolean = True
    Private Sub bt_ok_Click(sender As Object, e As EventArgs) Handles bt_ok.Click
        anuluj = False
        Close()
    End Sub

    Private Sub bt_anuluj_Click(sender As Object, e As EventArgs) Handles bt_anuluj.Click
        anuluj = True
        Close()
    End Sub

    Private Sub daneprac_CellDbl(sender As Object, e As DataGridViewCellEventArgs) Handles danePrac.CellDoubleClick
        ' Header cells (negative indexes) and the uz_check column itself are skipped.
        If e.ColumnIndex >= 0 AndAlso e.RowIndex >= 0 AndAlso danePrac.Columns(e.ColumnIndex).Name <> "uz_check" Then
            Dim Zaznaczony As Boolean = CBool(danePrac.Rows(e.RowIndex).Cells("uz_check").Value)
            danePrac.Rows(e.RowIndex).Cells("uz_check").Value = Not Zaznaczony
        End If
    End Sub
    Private Sub daneprac_CellKey(sender As Object, e As KeyEventArgs) Handles danePrac.KeyUp
        Dim Zaznaczony As Boolean = False
        If e.KeyCode = Keys.Space Then
            If danePrac.SelectedRows.Count > 0 Then
                Zaznaczony = CBool(danePrac.SelectedRows(0).Cells("uz_check").Value)
            End If
            ' Every selected row takes the opposite of the first selected row's tick, so a mixed
            ' selection becomes uniform.
            For Each Wiersz As DataGridViewRow In danePrac.SelectedRows
                Wiersz.Cells("uz_check").Value = Not Zaznaczony
            Next
            danePrac.Update()
        End If
    End Sub
End Class
