''' <summary>
''' Dialog that collects a name, and a symbol when the symbol box is shown; saving refuses empty
''' required fields with a tip, and callers check bAnulowano after closing to tell a save from a
''' cancel.
''' </summary>
Public Class fm_SlownikEditNowaWart
    ''' <summary>
    ''' Starts True, so closing the form any other way than a valid save counts as cancelled.
    ''' </summary>
    Public bAnulowano As Boolean = True

    Private Sub bt_zapisz_Click(sender As Object, e As System.EventArgs) Handles bt_zapisz.Click
        If Me.tx_Symbol.Visible = True Then
            If String.IsNullOrEmpty(Me.tx_Symbol.Text) Then
                Wspolne_RALSAZA.TipShowUni(Me.tx_Symbol, "Symbol nie może być pusty", True, 1.5D)
                Exit Sub
            End If
        End If
        If String.IsNullOrEmpty(Me.tx_Nazwa.Text) Then
            Wspolne_RALSAZA.TipShowUni(Me.tx_Nazwa, "Nazwa nie może być pusta", True, 1.5D)
            Exit Sub
        End If
        Me.bAnulowano = False
        Me.Close()
    End Sub

    Private Sub bt_Anuluj_Click(sender As System.Object, e As System.EventArgs) Handles bt_Anuluj.Click
        Me.bAnulowano = True
        Me.Close()
    End Sub

    Private Sub fm_SlownikEditNowaWart_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' A hidden symbol box needs no input, so the cursor starts in the name box.
        If Me.tx_Symbol.Visible = False Then
            Me.tx_Nazwa.Focus()
        End If
    End Sub
End Class
