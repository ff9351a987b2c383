<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fm_SlownikEdit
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fm_SlownikEdit))
        Me.DVGrid = New System.Windows.Forms.DataGridView()
        Me.bt_exit = New System.Windows.Forms.Button()
        Me.lb_Opis = New System.Windows.Forms.Label()
        Me.bt_edytuj = New System.Windows.Forms.Button()
        Me.bt_usun = New System.Windows.Forms.Button()
        Me.bt_dodaj = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.lb_info = New System.Windows.Forms.Label()
        CType(Me.DVGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DVGrid
        '
        Me.DVGrid.AllowUserToAddRows = False
        Me.DVGrid.AllowUserToDeleteRows = False
        Me.DVGrid.AllowUserToResizeColumns = False
        Me.DVGrid.AllowUserToResizeRows = False
        Me.DVGrid.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DVGrid.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.DVGrid.BackgroundColor = System.Drawing.SystemColors.Window
        Me.DVGrid.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DVGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.DVGrid.ColumnHeadersVisible = False
        Me.DVGrid.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DVGrid.Location = New System.Drawing.Point(14, 45)
        Me.DVGrid.MultiSelect = False
        Me.DVGrid.Name = "DVGrid"
        Me.DVGrid.ReadOnly = True
        Me.DVGrid.RowHeadersVisible = False
        Me.DVGrid.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.DVGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DVGrid.Size = New System.Drawing.Size(718, 351)
        Me.DVGrid.TabIndex = 4
        '
        'bt_exit
        '
        Me.bt_exit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bt_exit.Image = Global.solsavo.My.Resources.Resources.Log_Out_16x16
        Me.bt_exit.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bt_exit.Location = New System.Drawing.Point(655, 405)
        Me.bt_exit.Name = "bt_exit"
        Me.bt_exit.Size = New System.Drawing.Size(133, 38)
        Me.bt_exit.TabIndex = 8
        Me.bt_exit.Text = "&Wyjście"
        Me.bt_exit.UseVisualStyleBackColor = True
        '
        'lb_Opis
        '
        Me.lb_Opis.AutoSize = True
        Me.lb_Opis.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lb_Opis.Location = New System.Drawing.Point(12, 9)
        Me.lb_Opis.Name = "lb_Opis"
        Me.lb_Opis.Size = New System.Drawing.Size(172, 24)
        Me.lb_Opis.TabIndex = 9
        Me.lb_Opis.Text = "Edycja Słownika"
        '
        'bt_edytuj
        '
        Me.bt_edytuj.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.bt_edytuj.Image = Global.solsavo.My.Resources.Resources.Edit_16x16
        Me.bt_edytuj.Location = New System.Drawing.Point(756, 238)
        Me.bt_edytuj.Name = "bt_edytuj"
        Me.bt_edytuj.Size = New System.Drawing.Size(30, 30)
        Me.bt_edytuj.TabIndex = 7
        Me.bt_edytuj.UseVisualStyleBackColor = True
        '
        'bt_usun
        '
        Me.bt_usun.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.bt_usun.Image = Global.solsavo.My.Resources.Resources.Delete_16x16
        Me.bt_usun.Location = New System.Drawing.Point(756, 202)
        Me.bt_usun.Name = "bt_usun"
        Me.bt_usun.Size = New System.Drawing.Size(30, 30)
        Me.bt_usun.TabIndex = 6
        Me.bt_usun.UseVisualStyleBackColor = True
        '
        'bt_dodaj
        '
        Me.bt_dodaj.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.bt_dodaj.Image = Global.solsavo.My.Resources.Resources.Add_16x16
        Me.bt_dodaj.Location = New System.Drawing.Point(756, 166)
        Me.bt_dodaj.Name = "bt_dodaj"
        Me.bt_dodaj.Size = New System.Drawing.Size(30, 30)
        Me.bt_dodaj.TabIndex = 5
        Me.bt_dodaj.UseVisualStyleBackColor = True
        '
        'ToolTip1
        '
        Me.ToolTip1.IsBalloon = True
        '
        'lb_info
        '
        Me.lb_info.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lb_info.AutoSize = True
        Me.lb_info.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lb_info.ForeColor = System.Drawing.Color.Red
        Me.lb_info.Location = New System.Drawing.Point(13, 416)
        Me.lb_info.Name = "lb_info"
        Me.lb_info.Size = New System.Drawing.Size(286, 30)
        Me.lb_info.TabIndex = 11
        Me.lb_info.Text = "Słownik można wykorzystać tylko" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "we własnych rozwiązaniach / zestawieniach"
        '
        'fm_SlownikEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.ClientSize = New System.Drawing.Size(800, 450)
        Me.Controls.Add(Me.lb_info)
        Me.Controls.Add(Me.lb_Opis)
        Me.Controls.Add(Me.bt_exit)
        Me.Controls.Add(Me.bt_edytuj)
        Me.Controls.Add(Me.bt_usun)
        Me.Controls.Add(Me.bt_dodaj)
        Me.Controls.Add(Me.DVGrid)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "fm_SlownikEdit"
        Me.Text = "Edycja Słownika"
        CType(Me.DVGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents bt_edytuj As Button
    Friend WithEvents bt_usun As Button
    Friend WithEvents bt_dodaj As Button
    Friend WithEvents DVGrid As DataGridView
    Friend WithEvents bt_exit As Button
    Friend WithEvents lb_Opis As Label
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents lb_info As Label
End Class
