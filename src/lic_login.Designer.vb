<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class lic_login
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(lic_login))
        Me.lb_lic = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.gt_login = New System.Windows.Forms.TextBox()
        Me.gt_pass = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.bt_anuluj = New System.Windows.Forms.Button()
        Me.bt_ok = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.lb_prg = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'lb_lic
        '
        Me.lb_lic.BackColor = System.Drawing.Color.LightYellow
        Me.lb_lic.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lb_lic.Enabled = False
        Me.lb_lic.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lb_lic.ForeColor = System.Drawing.Color.Red
        Me.lb_lic.Location = New System.Drawing.Point(12, 114)
        Me.lb_lic.Name = "lb_lic"
        Me.lb_lic.ReadOnly = True
        Me.lb_lic.ShortcutsEnabled = False
        Me.lb_lic.Size = New System.Drawing.Size(464, 22)
        Me.lb_lic.TabIndex = 20
        Me.lb_lic.TabStop = False
        Me.lb_lic.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label5.Location = New System.Drawing.Point(149, 81)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(204, 15)
        Me.Label5.TabIndex = 13
        Me.Label5.Text = "Licencja na używanie programu dla:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.MidnightBlue
        Me.Label3.Location = New System.Drawing.Point(148, 28)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(217, 24)
        Me.Label3.TabIndex = 11
        Me.Label3.Text = "Logowanie do programu"
        '
        'gt_login
        '
        Me.gt_login.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.gt_login.Location = New System.Drawing.Point(127, 189)
        Me.gt_login.Name = "gt_login"
        Me.gt_login.Size = New System.Drawing.Size(257, 20)
        Me.gt_login.TabIndex = 15
        '
        'gt_pass
        '
        Me.gt_pass.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.gt_pass.Location = New System.Drawing.Point(127, 217)
        Me.gt_pass.Name = "gt_pass"
        Me.gt_pass.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.gt_pass.Size = New System.Drawing.Size(257, 20)
        Me.gt_pass.TabIndex = 17
        Me.gt_pass.UseSystemPasswordChar = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label2.Location = New System.Drawing.Point(55, 217)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(45, 15)
        Me.Label2.TabIndex = 16
        Me.Label2.Text = "Hasło :"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label1.Location = New System.Drawing.Point(55, 190)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(41, 15)
        Me.Label1.TabIndex = 14
        Me.Label1.Text = "Login:"
        '
        'bt_anuluj
        '
        Me.bt_anuluj.Location = New System.Drawing.Point(275, 267)
        Me.bt_anuluj.Name = "bt_anuluj"
        Me.bt_anuluj.Size = New System.Drawing.Size(100, 28)
        Me.bt_anuluj.TabIndex = 19
        Me.bt_anuluj.Text = "&Anuluj"
        Me.bt_anuluj.UseVisualStyleBackColor = True
        '
        'bt_ok
        '
        Me.bt_ok.Location = New System.Drawing.Point(129, 267)
        Me.bt_ok.Name = "bt_ok"
        Me.bt_ok.Size = New System.Drawing.Size(100, 28)
        Me.bt_ok.TabIndex = 18
        Me.bt_ok.Text = "&OK"
        Me.bt_ok.UseVisualStyleBackColor = True
        '
        'ToolTip1
        '
        Me.ToolTip1.IsBalloon = True
        '
        'lb_prg
        '
        Me.lb_prg.BackColor = System.Drawing.Color.LightYellow
        Me.lb_prg.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lb_prg.Enabled = False
        Me.lb_prg.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lb_prg.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lb_prg.Location = New System.Drawing.Point(12, 56)
        Me.lb_prg.Name = "lb_prg"
        Me.lb_prg.ReadOnly = True
        Me.lb_prg.ShortcutsEnabled = False
        Me.lb_prg.Size = New System.Drawing.Size(464, 22)
        Me.lb_prg.TabIndex = 21
        Me.lb_prg.TabStop = False
        Me.lb_prg.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lic_login
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightYellow
        Me.ClientSize = New System.Drawing.Size(488, 322)
        Me.Controls.Add(Me.lb_prg)
        Me.Controls.Add(Me.lb_lic)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.gt_login)
        Me.Controls.Add(Me.gt_pass)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.bt_anuluj)
        Me.Controls.Add(Me.bt_ok)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "lic_login"
        Me.Text = "Logowanie do programu"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lb_lic As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents gt_login As System.Windows.Forms.TextBox
    Friend WithEvents gt_pass As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents bt_anuluj As System.Windows.Forms.Button
    Friend WithEvents bt_ok As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents lb_prg As System.Windows.Forms.TextBox
End Class
