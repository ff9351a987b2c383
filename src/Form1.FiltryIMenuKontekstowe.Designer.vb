Partial Class Form1
    Inherits System.Windows.Forms.Form

    Friend WithEvents ch2_Grat As System.Windows.Forms.CheckBox
    Friend WithEvents ch2_mGrat As System.Windows.Forms.CheckBox
    Friend WithEvents ch2_Sub As System.Windows.Forms.CheckBox
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents lk_Lzaznacz As System.Windows.Forms.LinkLabel
    Friend WithEvents lk_Rzaznacz As System.Windows.Forms.LinkLabel
    Friend WithEvents bt_Zabierz As System.Windows.Forms.Button
    Friend WithEvents left_context As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents SzukajF7ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FiltrujF8ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents right_context As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents SzukajF7ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FiltrujF8ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lb_left_filtr As System.Windows.Forms.Label
    Friend WithEvents tx_left_filtr As System.Windows.Forms.TextBox
    Friend WithEvents lb_right_filtr As System.Windows.Forms.Label
    Friend WithEvents tx_right_filtr As System.Windows.Forms.TextBox
    Friend WithEvents bt_left_filtr_cancel As System.Windows.Forms.Button
    Friend WithEvents bt_right_filtr_cancel As System.Windows.Forms.Button
    Friend WithEvents bt_left_filtr_ok As System.Windows.Forms.Button
    Friend WithEvents bt_right_filtr_ok As System.Windows.Forms.Button
    Friend WithEvents ZarządzanieOdStronyObiektuToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProfilowanieZestawienToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProfilowanieMagazynowToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProfilowanieMagazynowMMToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProfilowanieKasToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProfilowanieKasTransferówToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProfilowanieiPodglądówF9ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProfilowanieSlownikowToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Left_KopiujDoSchowkaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Right_KopiujDoSchowkaToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents left_context_clippboard As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents Left_KopiujDoSchowkaToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents right_context_clippboard As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents Right_KopiujDoSchowkaToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuOsoba_UprawnieniaPracownika As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lb_uprawnienia As System.Windows.Forms.Label
    Friend WithEvents InstrukcjaObsługiToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuOsoba_ProfilowanieUrzadzeńfiskalnych As System.Windows.Forms.ToolStripMenuItem
End Class
