<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmAdicional_LineaDetalleOC
    Inherits DevComponents.DotNetBar.Office2007Form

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
        Me.TxtPorc_desc = New DevComponents.Editors.DoubleInput()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.TxtMont_desc = New DevComponents.Editors.DoubleInput()
        Me.TxtMon_Adi = New DevComponents.Editors.DoubleInput()
        Me.LabelX5 = New DevComponents.DotNetBar.LabelX()
        Me.TxtImp_Adi = New DevComponents.Editors.DoubleInput()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Lb_Uni = New System.Windows.Forms.Label()
        Me.CmbCodAna = New System.Windows.Forms.ComboBox()
        Me.Lb_ana = New System.Windows.Forms.Label()
        Me.CmbCodUni = New System.Windows.Forms.ComboBox()
        Me.DescImpAdi = New System.Windows.Forms.Label()
        Me.TxtCant_alt = New DevComponents.Editors.DoubleInput()
        Me.CmbItem = New System.Windows.Forms.ComboBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.cmbUniMedAlt = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        CType(Me.TxtPorc_desc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtMont_desc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtMon_Adi, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtImp_Adi, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtCant_alt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TxtPorc_desc
        '
        '
        '
        '
        Me.TxtPorc_desc.BackgroundStyle.Class = "DateTimeInputBackground"
        Me.TxtPorc_desc.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TxtPorc_desc.ButtonFreeText.Shortcut = DevComponents.DotNetBar.eShortcut.F2
        Me.TxtPorc_desc.Increment = 1R
        Me.TxtPorc_desc.Location = New System.Drawing.Point(521, 26)
        Me.TxtPorc_desc.Name = "TxtPorc_desc"
        Me.TxtPorc_desc.ShowUpDown = True
        Me.TxtPorc_desc.Size = New System.Drawing.Size(58, 20)
        Me.TxtPorc_desc.TabIndex = 4
        Me.TxtPorc_desc.Value = 100.0R
        '
        'LabelX1
        '
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX1.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.LabelX1.Location = New System.Drawing.Point(8, 1)
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.Size = New System.Drawing.Size(103, 23)
        Me.LabelX1.TabIndex = 2
        Me.LabelX1.Text = "Cant. Alternativa"
        '
        'LabelX2
        '
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX2.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.LabelX2.Location = New System.Drawing.Point(581, 1)
        Me.LabelX2.Name = "LabelX2"
        Me.LabelX2.Size = New System.Drawing.Size(55, 23)
        Me.LabelX2.TabIndex = 3
        Me.LabelX2.Text = "Descuento"
        '
        'TxtMont_desc
        '
        '
        '
        '
        Me.TxtMont_desc.BackgroundStyle.Class = "DateTimeInputBackground"
        Me.TxtMont_desc.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TxtMont_desc.ButtonFreeText.Shortcut = DevComponents.DotNetBar.eShortcut.F2
        Me.TxtMont_desc.Increment = 1R
        Me.TxtMont_desc.Location = New System.Drawing.Point(601, 26)
        Me.TxtMont_desc.Name = "TxtMont_desc"
        Me.TxtMont_desc.ShowUpDown = True
        Me.TxtMont_desc.Size = New System.Drawing.Size(121, 20)
        Me.TxtMont_desc.TabIndex = 5
        '
        'TxtMon_Adi
        '
        '
        '
        '
        Me.TxtMon_Adi.BackgroundStyle.Class = "DateTimeInputBackground"
        Me.TxtMon_Adi.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TxtMon_Adi.ButtonFreeText.Shortcut = DevComponents.DotNetBar.eShortcut.F2
        Me.TxtMon_Adi.Enabled = False
        Me.TxtMon_Adi.Increment = 1R
        Me.TxtMon_Adi.IsInputReadOnly = True
        Me.TxtMon_Adi.Location = New System.Drawing.Point(284, 72)
        Me.TxtMon_Adi.Name = "TxtMon_Adi"
        Me.TxtMon_Adi.Size = New System.Drawing.Size(108, 20)
        Me.TxtMon_Adi.TabIndex = 3
        '
        'LabelX5
        '
        Me.LabelX5.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX5.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.LabelX5.Location = New System.Drawing.Point(238, 50)
        Me.LabelX5.Name = "LabelX5"
        Me.LabelX5.Size = New System.Drawing.Size(78, 23)
        Me.LabelX5.TabIndex = 8
        Me.LabelX5.Text = "Imp. Adicional"
        '
        'TxtImp_Adi
        '
        '
        '
        '
        Me.TxtImp_Adi.BackgroundStyle.Class = "DateTimeInputBackground"
        Me.TxtImp_Adi.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TxtImp_Adi.ButtonFreeText.Shortcut = DevComponents.DotNetBar.eShortcut.F2
        Me.TxtImp_Adi.Enabled = False
        Me.TxtImp_Adi.Increment = 1R
        Me.TxtImp_Adi.IsInputReadOnly = True
        Me.TxtImp_Adi.Location = New System.Drawing.Point(238, 72)
        Me.TxtImp_Adi.Name = "TxtImp_Adi"
        Me.TxtImp_Adi.Size = New System.Drawing.Size(26, 20)
        Me.TxtImp_Adi.TabIndex = 2
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(582, 29)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(17, 14)
        Me.Label16.TabIndex = 16
        Me.Label16.Text = "%"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(265, 75)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(17, 14)
        Me.Label1.TabIndex = 17
        Me.Label1.Text = "%"
        '
        'Lb_Uni
        '
        Me.Lb_Uni.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lb_Uni.Location = New System.Drawing.Point(271, 3)
        Me.Lb_Uni.Name = "Lb_Uni"
        Me.Lb_Uni.Size = New System.Drawing.Size(88, 19)
        Me.Lb_Uni.TabIndex = 28
        Me.Lb_Uni.Text = "U. de Negocios:"
        '
        'CmbCodAna
        '
        Me.CmbCodAna.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.CmbCodAna.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbCodAna.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbCodAna.FormattingEnabled = True
        Me.CmbCodAna.Location = New System.Drawing.Point(379, 26)
        Me.CmbCodAna.Name = "CmbCodAna"
        Me.CmbCodAna.Size = New System.Drawing.Size(136, 21)
        Me.CmbCodAna.TabIndex = 1
        '
        'Lb_ana
        '
        Me.Lb_ana.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lb_ana.Location = New System.Drawing.Point(410, 4)
        Me.Lb_ana.Name = "Lb_ana"
        Me.Lb_ana.Size = New System.Drawing.Size(87, 16)
        Me.Lb_ana.TabIndex = 31
        Me.Lb_ana.Text = "Ana. de Venta:"
        '
        'CmbCodUni
        '
        Me.CmbCodUni.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.CmbCodUni.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbCodUni.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbCodUni.FormattingEnabled = True
        Me.CmbCodUni.Location = New System.Drawing.Point(238, 26)
        Me.CmbCodUni.Name = "CmbCodUni"
        Me.CmbCodUni.Size = New System.Drawing.Size(136, 21)
        Me.CmbCodUni.TabIndex = 0
        '
        'DescImpAdi
        '
        Me.DescImpAdi.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DescImpAdi.Location = New System.Drawing.Point(322, 53)
        Me.DescImpAdi.Name = "DescImpAdi"
        Me.DescImpAdi.Size = New System.Drawing.Size(156, 16)
        Me.DescImpAdi.TabIndex = 32
        Me.DescImpAdi.Text = "Ana. de Venta:"
        '
        'TxtCant_alt
        '
        '
        '
        '
        Me.TxtCant_alt.BackgroundStyle.Class = "DateTimeInputBackground"
        Me.TxtCant_alt.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TxtCant_alt.ButtonFreeText.Shortcut = DevComponents.DotNetBar.eShortcut.F2
        Me.TxtCant_alt.Increment = 1R
        Me.TxtCant_alt.Location = New System.Drawing.Point(7, 26)
        Me.TxtCant_alt.Name = "TxtCant_alt"
        Me.TxtCant_alt.ShowUpDown = True
        Me.TxtCant_alt.Size = New System.Drawing.Size(83, 20)
        Me.TxtCant_alt.TabIndex = 0
        '
        'CmbItem
        '
        Me.CmbItem.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbItem.FormattingEnabled = True
        Me.CmbItem.Location = New System.Drawing.Point(7, 72)
        Me.CmbItem.Name = "CmbItem"
        Me.CmbItem.Size = New System.Drawing.Size(223, 21)
        Me.CmbItem.TabIndex = 34
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.BackColor = System.Drawing.Color.Transparent
        Me.Label24.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(4, 55)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(73, 14)
        Me.Label24.TabIndex = 33
        Me.Label24.Text = "Item de Gasto"
        '
        'cmbUniMedAlt
        '
        Me.cmbUniMedAlt.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmbUniMedAlt.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbUniMedAlt.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbUniMedAlt.FormattingEnabled = True
        Me.cmbUniMedAlt.Location = New System.Drawing.Point(96, 26)
        Me.cmbUniMedAlt.Name = "cmbUniMedAlt"
        Me.cmbUniMedAlt.Size = New System.Drawing.Size(136, 21)
        Me.cmbUniMedAlt.TabIndex = 35
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(117, 3)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(100, 19)
        Me.Label2.TabIndex = 36
        Me.Label2.Text = "Unidad medida alt."
        '
        'FrmAdicional_LineaDetalleOC
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(720, 94)
        Me.Controls.Add(Me.cmbUniMedAlt)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.CmbItem)
        Me.Controls.Add(Me.Label24)
        Me.Controls.Add(Me.DescImpAdi)
        Me.Controls.Add(Me.CmbCodUni)
        Me.Controls.Add(Me.CmbCodAna)
        Me.Controls.Add(Me.Lb_ana)
        Me.Controls.Add(Me.Lb_Uni)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.TxtCant_alt)
        Me.Controls.Add(Me.TxtMon_Adi)
        Me.Controls.Add(Me.LabelX5)
        Me.Controls.Add(Me.TxtImp_Adi)
        Me.Controls.Add(Me.TxtMont_desc)
        Me.Controls.Add(Me.LabelX2)
        Me.Controls.Add(Me.LabelX1)
        Me.Controls.Add(Me.TxtPorc_desc)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.DoubleBuffered = True
        Me.EnableGlass = False
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(592, 133)
        Me.Name = "FrmAdicional_LineaDetalleOC"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        CType(Me.TxtPorc_desc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtMont_desc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtMon_Adi, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtImp_Adi, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtCant_alt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TxtPorc_desc As DevComponents.Editors.DoubleInput
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents TxtMont_desc As DevComponents.Editors.DoubleInput
    Friend WithEvents TxtMon_Adi As DevComponents.Editors.DoubleInput
    Friend WithEvents LabelX5 As DevComponents.DotNetBar.LabelX
    Friend WithEvents TxtImp_Adi As DevComponents.Editors.DoubleInput
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Lb_Uni As System.Windows.Forms.Label
    Friend WithEvents CmbCodAna As System.Windows.Forms.ComboBox
    Friend WithEvents Lb_ana As System.Windows.Forms.Label
    Friend WithEvents CmbCodUni As System.Windows.Forms.ComboBox
    Friend WithEvents DescImpAdi As System.Windows.Forms.Label
    Friend WithEvents TxtCant_alt As DevComponents.Editors.DoubleInput
    Friend WithEvents CmbItem As System.Windows.Forms.ComboBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents cmbUniMedAlt As ComboBox
    Friend WithEvents Label2 As Label
End Class
