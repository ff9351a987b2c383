''' <summary>
''' Login dialog that sets Form1.loginOk only when the typed login and password match values held on
''' Form1. OK and Enter in the password box both run chkpsw, which counts attempts in iln.
''' Cancelling, or failing too often, ends the whole application.
''' </summary>
Public Class lic_login
    Private Sub bt_ok_Click(sender As Object, e As EventArgs) Handles bt_ok.Click
        chkpsw()
    End Sub
    Public gt_pass_coded As String
    Public iln As Byte = 0
    Private Sub chkpsw()
        Dim Haslo As String = "AlaMaKoTa2011"
        iln += 1
        ' With no service password set, the expected password is Form1.okNip without dashes and
        ' spaces, the same stripping applied to the typed text.
        If String.IsNullOrEmpty(Form1.Haslo_Serwis) Then
            Haslo = Form1.okNip.Replace("-", "").Replace(" ", "")
        Else
            Haslo = Form1.Haslo_Serwis
        End If
        If gt_pass.Text.Trim.Replace(" ", "").Replace("-", "") = Haslo _
            And gt_login.Text.ToString.Trim.Replace(" ", "").ToUpper = Form1.Login_Serwis.Trim.ToUpper.Replace(" ", "") Then
            Form1.loginOk = True
            Close()
        Else
            ' iln is raised before the check, so the first three failures show the tooltip and the
            ' fourth ends the program.
            If iln > 3 Then
                End
            Else
                Wspolne_RALSAZA.TipShowUni(bt_ok, ToolTip1, "Błędne" & vbCrLf & "login/hasło", True, 1.5D)
                gt_pass.Text = ""
                gt_pass.Focus()
            End If
        End If
    End Sub
    Private Sub bt_anuluj_Click(sender As Object, e As EventArgs) Handles bt_anuluj.Click
        End
    End Sub
    Private Sub gt_pass_TextChanged(sender As Object, e As KeyEventArgs) Handles gt_pass.KeyDown
        If e.KeyCode = Keys.Enter Then
            chkpsw()
        End If
    End Sub
    Private Sub lic_login_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim licfont As Single = 15
        lb_prg.Text = Form1.reg_proj
        Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 15, System.Drawing.FontStyle.Bold)
        Label3.Text = lb_lic.Text.Trim
        Application.DoEvents()
        ' Label3 measures the licence text. Its font drops 0.25 pt per step from 15 until the text
        ' fits in 460 pixels or the size reaches 5, and lb_lic then takes that font.
        While Label3.Width > 460 And licfont > 5
            licfont = licfont - 0.25
            Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", licfont, System.Drawing.FontStyle.Bold)
            Me.Refresh()
            Application.DoEvents()
        End While
        lb_lic.Font = Label3.Font
        Label3.Text = "Logowanie do programu"
        Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular)
        Application.DoEvents()
    End Sub
End Class
