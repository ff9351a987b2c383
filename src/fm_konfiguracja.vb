''' <summary>
''' Lets the user pick active users (status 1, excluding ID 1) from the database, preselects the IDs
''' saved in Form1.konf.VStr6, and on save writes the new selection back to the configuration.
''' KonfigDB tells the caller, once the form closes, whether database configuration was requested;
''' save and cancel both leave it False.
''' </summary>
Public Class fm_konfiguracja
    Public KonfigDB As Boolean = False
    Private ReadOnly usrSt As New Wybor_Opcji

    Private Sub fm_konfiguracja_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If usrSt.Init(lk_StartProgramu, "Wybierz użytkowników", Form1.Myconn.SqlConn, "SELECT TOP 10000 uz_id, LTRIM (RTRIM (uz_Nazwisko+' '+uz_Imie)) as uz_nazwa FROM dbo.pd_Uzytkownik WHERE uz_Status=1 AND uz_id<>1",
                    True, False, "dowolny", True, ToolTip1, Nothing, False) Then

            '### Uzupełnienie
            If Not usrSt.ZaznaczID(Form1.konf.VStr6) Then
                '### Jeszcze nie było, to zaznacza ID 0
                usrSt.ZaznaczID(0, True)
            End If
            '### Przypisz do Menu, że ma być odznaczany brak dla wszystkich (bo w radio buttonach jest i brak chcemy przełączać)
            usrSt.DodajUruchomienieProceduryPoKliknieciu(AddressOf OdznaczBrak)
        End If
    End Sub


    Private Sub bt_zapisz_Click(sender As Object, e As EventArgs) Handles bt_zapisz.Click
        ' The joined ID string's length is checked, not the number of IDs, so how many users fit
        ' depends on how long their IDs are.
        If (usrSt.ZaznaczoneIdStrToSplit.Length > 254) Then
            TipShowUni(lk_StartProgramu, ToolTip1, "Wybierz mniej użytkowników", True, 1.5D)
        ElseIf (usrSt.ZaznaczoneID.Length = 0) Then
            TipShowUni(lk_StartProgramu, ToolTip1, "Wybierz użytkowników", True, 1.5D)
        Else
            ' Reached only with a non-empty selection whose joined string is at most 254
            ' characters.
            Form1.konf.VStr6 = usrSt.ZaznaczoneIdStrToSplit
            Form1.konf.WriteConfig(Nothing, Nothing)
            KonfigDB = False
            Me.Close()
        End If
    End Sub

    Private Sub OdznaczBrak()
        ' Runs after each click, so checking a user while ID 0 is checked (say {0, 5}, length 2)
        ' unchecks 0, but ID 0 alone stays selected.
        If usrSt.ZaznaczoneID.Length > 1 AndAlso usrSt.IsBrakChecked Then
            usrSt.OdZnaczID(0)
        End If
    End Sub

    Private Sub bt_anuluj_Click(sender As Object, e As EventArgs) Handles bt_anuluj.Click
        KonfigDB = False
        Me.Close()
    End Sub

    Private Sub bt_konfigDB_Click(sender As Object, e As EventArgs) Handles bt_konfigDB.Click
        ' The caller reads this flag after the form closes.
        KonfigDB = True
        Me.Close()
    End Sub
End Class
