<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fm_WybierzBazeSQL
    Inherits System.Windows.Forms.Form

    'Formularz przesłania metodę dispose, aby wyczyścić listę składników.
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

    'Wymagane przez Projektanta formularzy systemu Windows
    Private components As System.ComponentModel.IContainer

    'UWAGA: następująca procedura jest wymagana przez Projektanta formularzy systemu Windows
    'Możesz to zmodyfikować, używając Projektanta formularzy systemu Windows. 
    'Nie należy modyfikować za pomocą edytora kodu.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fm_WybierzBazeSQL))
        Me.ch_InnySQL = New System.Windows.Forms.CheckBox()
        Me.lb_SrvSQL = New System.Windows.Forms.Label()
        Me.tx_SrvSQL = New System.Windows.Forms.TextBox()
        Me.lb_SrvLogin = New System.Windows.Forms.Label()
        Me.lb_SrvHaslo = New System.Windows.Forms.Label()
        Me.tx_SrvLogin = New System.Windows.Forms.TextBox()
        Me.tx_SrvHaslo = New System.Windows.Forms.TextBox()
        Me.ch_SrvWinAuth = New System.Windows.Forms.CheckBox()
        Me.PanelTop1 = New System.Windows.Forms.Panel()
        Me.tx_info = New System.Windows.Forms.TextBox()
        Me.PanelSQL = New System.Windows.Forms.Panel()
        Me.bt_srvLogin = New System.Windows.Forms.Button()
        Me.PanelBt = New System.Windows.Forms.Panel()
        Me.bt_Anuluj = New System.Windows.Forms.Button()
        Me.bt_OK = New System.Windows.Forms.Button()
        Me.PanelDB = New System.Windows.Forms.Panel()
        Me.lb_BazaSQL = New System.Windows.Forms.Label()
        Me.cmb_BazaInsert = New System.Windows.Forms.ComboBox()
        Me.SS1 = New System.Windows.Forms.StatusStrip()
        Me.ss_pg = New System.Windows.Forms.ToolStripProgressBar()
        Me.ss_label = New System.Windows.Forms.ToolStripStatusLabel()
        Me.PanelTop1.SuspendLayout()
        Me.PanelSQL.SuspendLayout()
        Me.PanelBt.SuspendLayout()
        Me.PanelDB.SuspendLayout()
        Me.SS1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ch_InnySQL
        '
        Me.ch_InnySQL.AutoSize = True
        Me.ch_InnySQL.Location = New System.Drawing.Point(13, 34)
        Me.ch_InnySQL.Name = "ch_InnySQL"
        Me.ch_InnySQL.Size = New System.Drawing.Size(260, 17)
        Me.ch_InnySQL.TabIndex = 0
        Me.ch_InnySQL.Text = "Baza danych znajduje się na innym serwerze SQL"
        Me.ch_InnySQL.UseVisualStyleBackColor = True
        '
        'lb_SrvSQL
        '
        Me.lb_SrvSQL.AutoSize = True
        Me.lb_SrvSQL.Location = New System.Drawing.Point(12, 18)
        Me.lb_SrvSQL.Name = "lb_SrvSQL"
        Me.lb_SrvSQL.Size = New System.Drawing.Size(70, 13)
        Me.lb_SrvSQL.TabIndex = 0
        Me.lb_SrvSQL.Text = "Serwer SQL: "
        '
        'tx_SrvSQL
        '
        Me.tx_SrvSQL.Location = New System.Drawing.Point(95, 15)
        Me.tx_SrvSQL.Name = "tx_SrvSQL"
        Me.tx_SrvSQL.Size = New System.Drawing.Size(312, 20)
        Me.tx_SrvSQL.TabIndex = 1
        '
        'lb_SrvLogin
        '
        Me.lb_SrvLogin.AutoSize = True
        Me.lb_SrvLogin.Location = New System.Drawing.Point(50, 70)
        Me.lb_SrvLogin.Name = "lb_SrvLogin"
        Me.lb_SrvLogin.Size = New System.Drawing.Size(36, 13)
        Me.lb_SrvLogin.TabIndex = 2
        Me.lb_SrvLogin.Text = "Login:"
        '
        'lb_SrvHaslo
        '
        Me.lb_SrvHaslo.AutoSize = True
        Me.lb_SrvHaslo.Location = New System.Drawing.Point(50, 96)
        Me.lb_SrvHaslo.Name = "lb_SrvHaslo"
        Me.lb_SrvHaslo.Size = New System.Drawing.Size(39, 13)
        Me.lb_SrvHaslo.TabIndex = 3
        Me.lb_SrvHaslo.Text = "Hasło:"
        '
        'tx_SrvLogin
        '
        Me.tx_SrvLogin.Location = New System.Drawing.Point(95, 67)
        Me.tx_SrvLogin.Name = "tx_SrvLogin"
        Me.tx_SrvLogin.Size = New System.Drawing.Size(312, 20)
        Me.tx_SrvLogin.TabIndex = 4
        '
        'tx_SrvHaslo
        '
        Me.tx_SrvHaslo.Location = New System.Drawing.Point(95, 93)
        Me.tx_SrvHaslo.Name = "tx_SrvHaslo"
        Me.tx_SrvHaslo.Size = New System.Drawing.Size(312, 20)
        Me.tx_SrvHaslo.TabIndex = 5
        '
        'ch_SrvWinAuth
        '
        Me.ch_SrvWinAuth.AutoSize = True
        Me.ch_SrvWinAuth.Location = New System.Drawing.Point(95, 44)
        Me.ch_SrvWinAuth.Name = "ch_SrvWinAuth"
        Me.ch_SrvWinAuth.Size = New System.Drawing.Size(135, 17)
        Me.ch_SrvWinAuth.TabIndex = 2
        Me.ch_SrvWinAuth.Text = "&Autentykacja Windows"
        Me.ch_SrvWinAuth.UseVisualStyleBackColor = True
        '
        'PanelTop1
        '
        Me.PanelTop1.Controls.Add(Me.tx_info)
        Me.PanelTop1.Controls.Add(Me.ch_InnySQL)
        Me.PanelTop1.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelTop1.Location = New System.Drawing.Point(0, 0)
        Me.PanelTop1.Name = "PanelTop1"
        Me.PanelTop1.Size = New System.Drawing.Size(584, 59)
        Me.PanelTop1.TabIndex = 2
        '
        'tx_info
        '
        Me.tx_info.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tx_info.BackColor = System.Drawing.SystemColors.Window
        Me.tx_info.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tx_info.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.tx_info.Location = New System.Drawing.Point(12, 4)
        Me.tx_info.Name = "tx_info"
        Me.tx_info.ReadOnly = True
        Me.tx_info.Size = New System.Drawing.Size(560, 15)
        Me.tx_info.TabIndex = 1
        Me.tx_info.Text = "Wybierz bazę danych, z której skopiowane będą ustawienia"
        Me.tx_info.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PanelSQL
        '
        Me.PanelSQL.Controls.Add(Me.bt_srvLogin)
        Me.PanelSQL.Controls.Add(Me.tx_SrvSQL)
        Me.PanelSQL.Controls.Add(Me.ch_SrvWinAuth)
        Me.PanelSQL.Controls.Add(Me.lb_SrvSQL)
        Me.PanelSQL.Controls.Add(Me.tx_SrvHaslo)
        Me.PanelSQL.Controls.Add(Me.lb_SrvLogin)
        Me.PanelSQL.Controls.Add(Me.tx_SrvLogin)
        Me.PanelSQL.Controls.Add(Me.lb_SrvHaslo)
        Me.PanelSQL.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelSQL.Location = New System.Drawing.Point(0, 59)
        Me.PanelSQL.Name = "PanelSQL"
        Me.PanelSQL.Size = New System.Drawing.Size(584, 127)
        Me.PanelSQL.TabIndex = 3
        Me.PanelSQL.Visible = False
        '
        'bt_srvLogin
        '
        Me.bt_srvLogin.Image = My.Resources.Resources.login_ico_24
        Me.bt_srvLogin.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bt_srvLogin.Location = New System.Drawing.Point(453, 44)
        Me.bt_srvLogin.Name = "bt_srvLogin"
        Me.bt_srvLogin.Size = New System.Drawing.Size(100, 39)
        Me.bt_srvLogin.TabIndex = 6
        Me.bt_srvLogin.Text = "&Zaloguj do serwera SQL"
        Me.bt_srvLogin.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.bt_srvLogin.UseVisualStyleBackColor = True
        '
        'PanelBt
        '
        Me.PanelBt.Controls.Add(Me.bt_Anuluj)
        Me.PanelBt.Controls.Add(Me.bt_OK)
        Me.PanelBt.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelBt.Location = New System.Drawing.Point(0, 244)
        Me.PanelBt.Name = "PanelBt"
        Me.PanelBt.Size = New System.Drawing.Size(584, 47)
        Me.PanelBt.TabIndex = 4
        '
        'bt_Anuluj
        '
        Me.bt_Anuluj.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bt_Anuluj.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.bt_Anuluj.Image = My.Resources.Resources.Delete_16x16
        Me.bt_Anuluj.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bt_Anuluj.Location = New System.Drawing.Point(470, 11)
        Me.bt_Anuluj.Name = "bt_Anuluj"
        Me.bt_Anuluj.Size = New System.Drawing.Size(90, 25)
        Me.bt_Anuluj.TabIndex = 8
        Me.bt_Anuluj.Text = "A&nuluj"
        Me.bt_Anuluj.UseVisualStyleBackColor = True
        '
        'bt_OK
        '
        Me.bt_OK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bt_OK.Image = My.Resources.Resources.Check_16x16
        Me.bt_OK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bt_OK.Location = New System.Drawing.Point(374, 11)
        Me.bt_OK.Name = "bt_OK"
        Me.bt_OK.Size = New System.Drawing.Size(90, 25)
        Me.bt_OK.TabIndex = 7
        Me.bt_OK.Text = "&OK"
        Me.bt_OK.UseVisualStyleBackColor = True
        '
        'PanelDB
        '
        Me.PanelDB.Controls.Add(Me.lb_BazaSQL)
        Me.PanelDB.Controls.Add(Me.cmb_BazaInsert)
        Me.PanelDB.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelDB.Location = New System.Drawing.Point(0, 186)
        Me.PanelDB.Name = "PanelDB"
        Me.PanelDB.Size = New System.Drawing.Size(584, 127)
        Me.PanelDB.TabIndex = 5
        '
        'lb_BazaSQL
        '
        Me.lb_BazaSQL.AutoSize = True
        Me.lb_BazaSQL.Location = New System.Drawing.Point(12, 19)
        Me.lb_BazaSQL.Name = "lb_BazaSQL"
        Me.lb_BazaSQL.Size = New System.Drawing.Size(63, 13)
        Me.lb_BazaSQL.TabIndex = 3
        Me.lb_BazaSQL.Text = "Baza Insert:"
        '
        'cmb_BazaInsert
        '
        Me.cmb_BazaInsert.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmb_BazaInsert.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_BazaInsert.FormattingEnabled = True
        Me.cmb_BazaInsert.Location = New System.Drawing.Point(95, 16)
        Me.cmb_BazaInsert.Name = "cmb_BazaInsert"
        Me.cmb_BazaInsert.Size = New System.Drawing.Size(465, 21)
        Me.cmb_BazaInsert.TabIndex = 0
        '
        'SS1
        '
        Me.SS1.BackColor = System.Drawing.SystemColors.Window
        Me.SS1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ss_label, Me.ss_pg})
        Me.SS1.Location = New System.Drawing.Point(0, 291)
        Me.SS1.Name = "SS1"
        Me.SS1.Size = New System.Drawing.Size(584, 22)
        Me.SS1.TabIndex = 4
        Me.SS1.Text = "SS1"
        '
        'ss_pg
        '
        Me.ss_pg.Name = "ss_pg"
        Me.ss_pg.Size = New System.Drawing.Size(100, 16)
        Me.ss_pg.Visible = False
        '
        'ss_label
        '
        Me.ss_label.Name = "ss_label"
        Me.ss_label.Size = New System.Drawing.Size(76, 17)
        Me.ss_label.Text = "Wybierz Bazę"
        '
        'fm_WybierzBazeSQL
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.CancelButton = Me.bt_Anuluj
        Me.ClientSize = New System.Drawing.Size(584, 313)
        Me.Controls.Add(Me.PanelBt)
        Me.Controls.Add(Me.SS1)
        Me.Controls.Add(Me.PanelDB)
        Me.Controls.Add(Me.PanelSQL)
        Me.Controls.Add(Me.PanelTop1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(600, 352)
        Me.Name = "fm_WybierzBazeSQL"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Wybór wzorcowej bazy SQL Insert"
        Me.PanelTop1.ResumeLayout(False)
        Me.PanelTop1.PerformLayout()
        Me.PanelSQL.ResumeLayout(False)
        Me.PanelSQL.PerformLayout()
        Me.PanelBt.ResumeLayout(False)
        Me.PanelDB.ResumeLayout(False)
        Me.PanelDB.PerformLayout()
        Me.SS1.ResumeLayout(False)
        Me.SS1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ch_InnySQL As Windows.Forms.CheckBox
    Friend WithEvents tx_SrvHaslo As Windows.Forms.TextBox
    Friend WithEvents tx_SrvLogin As Windows.Forms.TextBox
    Friend WithEvents lb_SrvHaslo As Windows.Forms.Label
    Friend WithEvents lb_SrvLogin As Windows.Forms.Label
    Friend WithEvents tx_SrvSQL As Windows.Forms.TextBox
    Friend WithEvents lb_SrvSQL As Windows.Forms.Label
    Friend WithEvents ch_SrvWinAuth As Windows.Forms.CheckBox
    Friend WithEvents bt_srvLogin As Windows.Forms.Button
    Friend WithEvents PanelTop1 As Windows.Forms.Panel
    Friend WithEvents tx_info As Windows.Forms.TextBox
    Friend WithEvents PanelSQL As Windows.Forms.Panel
    Friend WithEvents PanelBt As Windows.Forms.Panel
    Friend WithEvents bt_Anuluj As Windows.Forms.Button
    Friend WithEvents bt_OK As Windows.Forms.Button
    Friend WithEvents PanelDB As Windows.Forms.Panel
    Friend WithEvents lb_BazaSQL As Windows.Forms.Label
    Friend WithEvents cmb_BazaInsert As Windows.Forms.ComboBox
    Friend WithEvents SS1 As Windows.Forms.StatusStrip
    Friend WithEvents ss_pg As Windows.Forms.ToolStripProgressBar
    Friend WithEvents ss_label As Windows.Forms.ToolStripStatusLabel
End Class
