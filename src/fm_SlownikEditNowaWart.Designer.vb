<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fm_SlownikEditNowaWart
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fm_SlownikEditNowaWart))
        Me.bt_Anuluj = New System.Windows.Forms.Button
        Me.bt_zapisz = New System.Windows.Forms.Button
        Me.lb_Symbol = New System.Windows.Forms.Label
        Me.tx_Symbol = New System.Windows.Forms.TextBox
        Me.tx_Nazwa = New System.Windows.Forms.TextBox
        Me.lb_Nazwa = New System.Windows.Forms.Label
        Me.tx_Opis = New System.Windows.Forms.TextBox
        Me.lb_Opis = New System.Windows.Forms.Label
        Me.ch_Aktywny = New System.Windows.Forms.CheckBox
        Me.tbc = New System.Windows.Forms.TabControl
        Me.tb1 = New System.Windows.Forms.TabPage
        Me.tb_magazyny = New System.Windows.Forms.TabPage
        Me.chl_Magazyny = New System.Windows.Forms.CheckedListBox
        Me.tb_kasy = New System.Windows.Forms.TabPage
        Me.chl_Kasy = New System.Windows.Forms.CheckedListBox
        Me.tb_uzytkownicy = New System.Windows.Forms.TabPage
        Me.chl_Uzytkownicy = New System.Windows.Forms.CheckedListBox
        Me.lb_info = New System.Windows.Forms.Label
        Me.tbc.SuspendLayout()
        Me.tb1.SuspendLayout()
        Me.tb_magazyny.SuspendLayout()
        Me.tb_kasy.SuspendLayout()
        Me.tb_uzytkownicy.SuspendLayout()
        Me.SuspendLayout()
        '
        'bt_Anuluj
        '
        Me.bt_Anuluj.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bt_Anuluj.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.bt_Anuluj.Image = My.Resources.Resources.Delete_16x16
        Me.bt_Anuluj.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bt_Anuluj.Location = New System.Drawing.Point(524, 178)
        Me.bt_Anuluj.Name = "bt_Anuluj"
        Me.bt_Anuluj.Size = New System.Drawing.Size(98, 24)
        Me.bt_Anuluj.TabIndex = 2
        Me.bt_Anuluj.Text = "&Anuluj"
        Me.bt_Anuluj.UseVisualStyleBackColor = True
        '
        'bt_zapisz
        '
        Me.bt_zapisz.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bt_zapisz.Image = My.Resources.Resources.Save_16x16
        Me.bt_zapisz.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bt_zapisz.Location = New System.Drawing.Point(420, 178)
        Me.bt_zapisz.Name = "bt_zapisz"
        Me.bt_zapisz.Size = New System.Drawing.Size(98, 24)
        Me.bt_zapisz.TabIndex = 1
        Me.bt_zapisz.Text = "&Zapisz"
        Me.bt_zapisz.UseVisualStyleBackColor = True
        '
        'lb_Symbol
        '
        Me.lb_Symbol.AutoSize = True
        Me.lb_Symbol.Location = New System.Drawing.Point(8, 19)
        Me.lb_Symbol.Name = "lb_Symbol"
        Me.lb_Symbol.Size = New System.Drawing.Size(41, 13)
        Me.lb_Symbol.TabIndex = 6
        Me.lb_Symbol.Text = "Symbol"
        '
        'tx_Symbol
        '
        Me.tx_Symbol.Location = New System.Drawing.Point(65, 16)
        Me.tx_Symbol.MaxLength = 3
        Me.tx_Symbol.Name = "tx_Symbol"
        Me.tx_Symbol.Size = New System.Drawing.Size(66, 20)
        Me.tx_Symbol.TabIndex = 0
        '
        'tx_Nazwa
        '
        Me.tx_Nazwa.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tx_Nazwa.Location = New System.Drawing.Point(65, 43)
        Me.tx_Nazwa.MaxLength = 50
        Me.tx_Nazwa.Name = "tx_Nazwa"
        Me.tx_Nazwa.Size = New System.Drawing.Size(519, 20)
        Me.tx_Nazwa.TabIndex = 2
        '
        'lb_Nazwa
        '
        Me.lb_Nazwa.AutoSize = True
        Me.lb_Nazwa.Location = New System.Drawing.Point(8, 46)
        Me.lb_Nazwa.Name = "lb_Nazwa"
        Me.lb_Nazwa.Size = New System.Drawing.Size(40, 13)
        Me.lb_Nazwa.TabIndex = 1
        Me.lb_Nazwa.Text = "Nazwa"
        '
        'tx_Opis
        '
        Me.tx_Opis.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tx_Opis.Location = New System.Drawing.Point(65, 70)
        Me.tx_Opis.MaxLength = 255
        Me.tx_Opis.Name = "tx_Opis"
        Me.tx_Opis.Size = New System.Drawing.Size(519, 20)
        Me.tx_Opis.TabIndex = 4
        '
        'lb_Opis
        '
        Me.lb_Opis.AutoSize = True
        Me.lb_Opis.Location = New System.Drawing.Point(8, 73)
        Me.lb_Opis.Name = "lb_Opis"
        Me.lb_Opis.Size = New System.Drawing.Size(28, 13)
        Me.lb_Opis.TabIndex = 3
        Me.lb_Opis.Text = "Opis"
        '
        'ch_Aktywny
        '
        Me.ch_Aktywny.AutoSize = True
        Me.ch_Aktywny.Location = New System.Drawing.Point(65, 105)
        Me.ch_Aktywny.Name = "ch_Aktywny"
        Me.ch_Aktywny.Size = New System.Drawing.Size(66, 17)
        Me.ch_Aktywny.TabIndex = 5
        Me.ch_Aktywny.Text = "Aktywny"
        Me.ch_Aktywny.UseVisualStyleBackColor = True
        '
        'tbc
        '
        Me.tbc.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbc.Controls.Add(Me.tb1)
        Me.tbc.Controls.Add(Me.tb_magazyny)
        Me.tbc.Controls.Add(Me.tb_kasy)
        Me.tbc.Controls.Add(Me.tb_uzytkownicy)
        Me.tbc.Location = New System.Drawing.Point(10, 12)
        Me.tbc.Name = "tbc"
        Me.tbc.SelectedIndex = 0
        Me.tbc.Size = New System.Drawing.Size(608, 154)
        Me.tbc.TabIndex = 0
        '
        'tb1
        '
        Me.tb1.BackColor = System.Drawing.SystemColors.Window
        Me.tb1.Controls.Add(Me.tx_Symbol)
        Me.tb1.Controls.Add(Me.ch_Aktywny)
        Me.tb1.Controls.Add(Me.lb_Symbol)
        Me.tb1.Controls.Add(Me.tx_Opis)
        Me.tb1.Controls.Add(Me.lb_Nazwa)
        Me.tb1.Controls.Add(Me.lb_Opis)
        Me.tb1.Controls.Add(Me.tx_Nazwa)
        Me.tb1.Location = New System.Drawing.Point(4, 22)
        Me.tb1.Name = "tb1"
        Me.tb1.Padding = New System.Windows.Forms.Padding(3)
        Me.tb1.Size = New System.Drawing.Size(600, 128)
        Me.tb1.TabIndex = 0
        Me.tb1.Text = "Dane"
        '
        'tb_magazyny
        '
        Me.tb_magazyny.Controls.Add(Me.chl_Magazyny)
        Me.tb_magazyny.Location = New System.Drawing.Point(4, 22)
        Me.tb_magazyny.Name = "tb_magazyny"
        Me.tb_magazyny.Padding = New System.Windows.Forms.Padding(3)
        Me.tb_magazyny.Size = New System.Drawing.Size(600, 128)
        Me.tb_magazyny.TabIndex = 1
        Me.tb_magazyny.Text = "Magazyny"
        Me.tb_magazyny.UseVisualStyleBackColor = True
        '
        'chl_Magazyny
        '
        Me.chl_Magazyny.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chl_Magazyny.CheckOnClick = True
        Me.chl_Magazyny.FormattingEnabled = True
        Me.chl_Magazyny.Location = New System.Drawing.Point(7, 7)
        Me.chl_Magazyny.Name = "chl_Magazyny"
        Me.chl_Magazyny.Size = New System.Drawing.Size(587, 109)
        Me.chl_Magazyny.TabIndex = 0
        '
        'tb_kasy
        '
        Me.tb_kasy.Controls.Add(Me.chl_Kasy)
        Me.tb_kasy.Location = New System.Drawing.Point(4, 22)
        Me.tb_kasy.Name = "tb_kasy"
        Me.tb_kasy.Size = New System.Drawing.Size(600, 128)
        Me.tb_kasy.TabIndex = 2
        Me.tb_kasy.Text = "Kasy"
        Me.tb_kasy.UseVisualStyleBackColor = True
        '
        'chl_Kasy
        '
        Me.chl_Kasy.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chl_Kasy.CheckOnClick = True
        Me.chl_Kasy.FormattingEnabled = True
        Me.chl_Kasy.Location = New System.Drawing.Point(7, 7)
        Me.chl_Kasy.Name = "chl_Kasy"
        Me.chl_Kasy.Size = New System.Drawing.Size(587, 109)
        Me.chl_Kasy.TabIndex = 1
        '
        'tb_uzytkownicy
        '
        Me.tb_uzytkownicy.Controls.Add(Me.chl_Uzytkownicy)
        Me.tb_uzytkownicy.Location = New System.Drawing.Point(4, 22)
        Me.tb_uzytkownicy.Name = "tb_uzytkownicy"
        Me.tb_uzytkownicy.Size = New System.Drawing.Size(600, 128)
        Me.tb_uzytkownicy.TabIndex = 3
        Me.tb_uzytkownicy.Text = "Użytkownicy"
        Me.tb_uzytkownicy.UseVisualStyleBackColor = True
        '
        'chl_Uzytkownicy
        '
        Me.chl_Uzytkownicy.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chl_Uzytkownicy.CheckOnClick = True
        Me.chl_Uzytkownicy.FormattingEnabled = True
        Me.chl_Uzytkownicy.Location = New System.Drawing.Point(7, 7)
        Me.chl_Uzytkownicy.Name = "chl_Uzytkownicy"
        Me.chl_Uzytkownicy.Size = New System.Drawing.Size(587, 109)
        Me.chl_Uzytkownicy.TabIndex = 1
        '
        'lb_info
        '
        Me.lb_info.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lb_info.AutoSize = True
        Me.lb_info.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lb_info.ForeColor = System.Drawing.Color.Red
        Me.lb_info.Location = New System.Drawing.Point(12, 169)
        Me.lb_info.Name = "lb_info"
        Me.lb_info.Size = New System.Drawing.Size(286, 30)
        Me.lb_info.TabIndex = 0
        Me.lb_info.Text = "Słownik można wykorzystać tylko" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "we własnych rozwiązaniach / zestawieniach"
        '
        'fm_SlownikEditNowaWart
        '
        Me.AcceptButton = Me.bt_zapisz
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.bt_Anuluj
        Me.ClientSize = New System.Drawing.Size(630, 211)
        Me.Controls.Add(Me.lb_info)
        Me.Controls.Add(Me.tbc)
        Me.Controls.Add(Me.bt_zapisz)
        Me.Controls.Add(Me.bt_Anuluj)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(600, 190)
        Me.Name = "fm_SlownikEditNowaWart"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Wartosc"
        Me.tbc.ResumeLayout(False)
        Me.tb1.ResumeLayout(False)
        Me.tb1.PerformLayout()
        Me.tb_magazyny.ResumeLayout(False)
        Me.tb_kasy.ResumeLayout(False)
        Me.tb_uzytkownicy.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents bt_Anuluj As System.Windows.Forms.Button
    Friend WithEvents bt_zapisz As System.Windows.Forms.Button
    Friend WithEvents lb_Symbol As System.Windows.Forms.Label
    Friend WithEvents tx_Symbol As System.Windows.Forms.TextBox
    Friend WithEvents tx_Nazwa As System.Windows.Forms.TextBox
    Friend WithEvents lb_Nazwa As System.Windows.Forms.Label
    Friend WithEvents tx_Opis As System.Windows.Forms.TextBox
    Friend WithEvents lb_Opis As System.Windows.Forms.Label
    Friend WithEvents ch_Aktywny As System.Windows.Forms.CheckBox
    Friend WithEvents tbc As System.Windows.Forms.TabControl
    Friend WithEvents tb1 As System.Windows.Forms.TabPage
    Friend WithEvents tb_magazyny As System.Windows.Forms.TabPage
    Friend WithEvents tb_kasy As System.Windows.Forms.TabPage
    Friend WithEvents tb_uzytkownicy As System.Windows.Forms.TabPage
    Friend WithEvents chl_Magazyny As System.Windows.Forms.CheckedListBox
    Friend WithEvents chl_Kasy As System.Windows.Forms.CheckedListBox
    Friend WithEvents chl_Uzytkownicy As System.Windows.Forms.CheckedListBox
    Friend WithEvents lb_info As System.Windows.Forms.Label
End Class
