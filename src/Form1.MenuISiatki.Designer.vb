Partial Class Form1
    Inherits System.Windows.Forms.Form

    Friend WithEvents bt_Lok As System.Windows.Forms.Button
    Friend WithEvents bt_Rend As System.Windows.Forms.Button
    Friend WithEvents bt_kopiuj As System.Windows.Forms.Button
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents DaneToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_exit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PomocToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_oprg As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_konfiguracja As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents lb_cmb_Pracownik As System.Windows.Forms.Label
    Friend WithEvents cmb_Pracownik As System.Windows.Forms.ComboBox
    Private WithEvents DGVdaneLeft As System.Windows.Forms.DataGridView
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents mnu_zmienpdm As ToolStripMenuItem
    Friend WithEvents werDem As Label
    Private WithEvents DGVdaneRight As DataGridView
    Friend WithEvents lb_ROpis As Label
    Friend WithEvents lb_LOpis As Label
    Friend WithEvents bt_DodajProfilowanie As Button
    Friend WithEvents bt_UsunProfilowanie As Button
    Friend WithEvents bt_DodajProfilowanieWszystkie As Button
    Friend WithEvents bt_UsunProfilowanieWszystkie As Button
    Friend WithEvents ch_Sub As CheckBox
    Friend WithEvents ch_mGrat As CheckBox
    Friend WithEvents ch_Grat As CheckBox
    Friend WithEvents ch_Rew As CheckBox
    Friend WithEvents ch_Rach As CheckBox
    Friend WithEvents ToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents MenuOsoba_ProfilowanieZestawien As ToolStripMenuItem
    Friend WithEvents MenuOsoba_ProfilowanieMagazynów As ToolStripMenuItem
    Friend WithEvents lb_opis As Label
    Friend WithEvents MenuOsoba_ProfilowanieKas As ToolStripMenuItem
    Friend WithEvents MenuOsoba_KopiowanieUstawienPracowników As ToolStripMenuItem
    Friend WithEvents MenuOsoba_ZbiorczeUprawnienia As ToolStripMenuItem
    Friend WithEvents MenuOsoba_ProfilowanieMagazynówMM As ToolStripMenuItem
    Friend WithEvents MenuOsoba_ProfilowanieKasDlaTransferów As ToolStripMenuItem
    Friend WithEvents MenuOsoba_TransformatyF9 As ToolStripMenuItem
    Friend WithEvents MenuOsoba_ProfilowanieSlownikow As ToolStripMenuItem
    Friend WithEvents ch_Gest As CheckBox
    Friend WithEvents ch2_Gest As CheckBox
    Friend WithEvents ch2_Rach As CheckBox
    Friend WithEvents ch2_Rew As CheckBox
End Class
