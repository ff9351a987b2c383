<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fm_konfiguracja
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fm_konfiguracja))
        Me.gr = New System.Windows.Forms.GroupBox()
        Me.bt_zapisz = New System.Windows.Forms.Button()
        Me.bt_anuluj = New System.Windows.Forms.Button()
        Me.lb_StartProgramu = New System.Windows.Forms.Label()
        Me.lk_StartProgramu = New System.Windows.Forms.LinkLabel()
        Me.lb_StartProgramu2 = New System.Windows.Forms.Label()
        Me.bt_konfigDB = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.gr.SuspendLayout()
        Me.SuspendLayout()
        '
        'gr
        '
        Me.gr.Controls.Add(Me.bt_zapisz)
        Me.gr.Controls.Add(Me.bt_anuluj)
        Me.gr.Location = New System.Drawing.Point(491, 90)
        Me.gr.Name = "gr"
        Me.gr.Size = New System.Drawing.Size(183, 51)
        Me.gr.TabIndex = 9
        Me.gr.TabStop = False
        '
        'bt_zapisz
        '
        Me.bt_zapisz.Image = My.Resources.Resources.Save_16x16
        Me.bt_zapisz.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bt_zapisz.Location = New System.Drawing.Point(6, 16)
        Me.bt_zapisz.Name = "bt_zapisz"
        Me.bt_zapisz.Size = New System.Drawing.Size(75, 25)
        Me.bt_zapisz.TabIndex = 0
        Me.bt_zapisz.Text = "&Zapisz"
        Me.bt_zapisz.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.bt_zapisz.UseVisualStyleBackColor = True
        '
        'bt_anuluj
        '
        Me.bt_anuluj.Image = My.Resources.Resources.Delete_16x16
        Me.bt_anuluj.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bt_anuluj.Location = New System.Drawing.Point(102, 16)
        Me.bt_anuluj.Name = "bt_anuluj"
        Me.bt_anuluj.Size = New System.Drawing.Size(75, 25)
        Me.bt_anuluj.TabIndex = 1
        Me.bt_anuluj.Text = "&Anuluj"
        Me.bt_anuluj.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.bt_anuluj.UseVisualStyleBackColor = True
        '
        'lb_StartProgramu
        '
        Me.lb_StartProgramu.AutoSize = True
        Me.lb_StartProgramu.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lb_StartProgramu.Location = New System.Drawing.Point(12, 34)
        Me.lb_StartProgramu.Name = "lb_StartProgramu"
        Me.lb_StartProgramu.Size = New System.Drawing.Size(134, 15)
        Me.lb_StartProgramu.TabIndex = 7
        Me.lb_StartProgramu.Text = "Kto może poza Szefem"
        '
        'lk_StartProgramu
        '
        Me.lk_StartProgramu.AutoSize = True
        Me.lk_StartProgramu.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lk_StartProgramu.LinkColor = System.Drawing.Color.Black
        Me.lk_StartProgramu.Location = New System.Drawing.Point(164, 34)
        Me.lk_StartProgramu.MaximumSize = New System.Drawing.Size(455, 0)
        Me.lk_StartProgramu.Name = "lk_StartProgramu"
        Me.lk_StartProgramu.Size = New System.Drawing.Size(128, 15)
        Me.lk_StartProgramu.TabIndex = 8
        Me.lk_StartProgramu.TabStop = True
        Me.lk_StartProgramu.Text = "Wybierz użytkowników"
        '
        'lb_StartProgramu2
        '
        Me.lb_StartProgramu2.AutoSize = True
        Me.lb_StartProgramu2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lb_StartProgramu2.Location = New System.Drawing.Point(12, 49)
        Me.lb_StartProgramu2.Name = "lb_StartProgramu2"
        Me.lb_StartProgramu2.Size = New System.Drawing.Size(125, 15)
        Me.lb_StartProgramu2.TabIndex = 10
        Me.lb_StartProgramu2.Text = "uruchamiać program:"
        '
        'bt_konfigDB
        '
        Me.bt_konfigDB.Image = My.Resources.Resources.Settings_16x16
        Me.bt_konfigDB.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bt_konfigDB.Location = New System.Drawing.Point(15, 104)
        Me.bt_konfigDB.Name = "bt_konfigDB"
        Me.bt_konfigDB.Size = New System.Drawing.Size(215, 25)
        Me.bt_konfigDB.TabIndex = 2
        Me.bt_konfigDB.Text = "&Konfiguruj połączenie z bazą danych"
        Me.bt_konfigDB.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.bt_konfigDB.UseVisualStyleBackColor = True
        '
        'ToolTip1
        '
        Me.ToolTip1.IsBalloon = True
        '
        'fm_konfiguracja
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(686, 153)
        Me.Controls.Add(Me.bt_konfigDB)
        Me.Controls.Add(Me.lb_StartProgramu2)
        Me.Controls.Add(Me.gr)
        Me.Controls.Add(Me.lb_StartProgramu)
        Me.Controls.Add(Me.lk_StartProgramu)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "fm_konfiguracja"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Konfiguracja programu"
        Me.gr.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents gr As System.Windows.Forms.GroupBox
    Friend WithEvents bt_zapisz As System.Windows.Forms.Button
    Friend WithEvents bt_anuluj As System.Windows.Forms.Button
    Friend WithEvents lb_StartProgramu As System.Windows.Forms.Label
    Friend WithEvents lk_StartProgramu As System.Windows.Forms.LinkLabel
    Friend WithEvents lb_StartProgramu2 As System.Windows.Forms.Label
    Friend WithEvents bt_konfigDB As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class
