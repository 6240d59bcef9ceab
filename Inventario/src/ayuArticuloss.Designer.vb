<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ayuArticuloss
    Inherits DevComponents.DotNetBar.Office2007Form

    'Form remplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.busCodbus = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.busNomart = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.busNomsub = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.busNomfam = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.btnAyuda_Cliente = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.dgvAyuda = New DevComponents.DotNetBar.Controls.DataGridViewX()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        CType(Me.dgvAyuda, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'busCodbus
        '
        '
        '
        '
        Me.busCodbus.Border.Class = "TextBoxBorder"
        Me.busCodbus.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.busCodbus.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.busCodbus.Location = New System.Drawing.Point(0, 183)
        Me.busCodbus.Name = "busCodbus"
        Me.busCodbus.Size = New System.Drawing.Size(150, 20)
        Me.busCodbus.TabIndex = 1
        '
        'busNomart
        '
        '
        '
        '
        Me.busNomart.Border.Class = "TextBoxBorder"
        Me.busNomart.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.busNomart.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.busNomart.Location = New System.Drawing.Point(150, 183)
        Me.busNomart.Name = "busNomart"
        Me.busNomart.Size = New System.Drawing.Size(300, 20)
        Me.busNomart.TabIndex = 2
        '
        'busNomsub
        '
        '
        '
        '
        Me.busNomsub.Border.Class = "TextBoxBorder"
        Me.busNomsub.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.busNomsub.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.busNomsub.Location = New System.Drawing.Point(560, 183)
        Me.busNomsub.Name = "busNomsub"
        Me.busNomsub.Size = New System.Drawing.Size(110, 20)
        Me.busNomsub.TabIndex = 4
        '
        'busNomfam
        '
        '
        '
        '
        Me.busNomfam.Border.Class = "TextBoxBorder"
        Me.busNomfam.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.busNomfam.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.busNomfam.Location = New System.Drawing.Point(450, 183)
        Me.busNomfam.Name = "busNomfam"
        Me.busNomfam.Size = New System.Drawing.Size(110, 20)
        Me.busNomfam.TabIndex = 3
        '
        'btnAyuda_Cliente
        '
        Me.btnAyuda_Cliente.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnAyuda_Cliente.Image = My.Resources.Resources.Search16
        Me.btnAyuda_Cliente.Location = New System.Drawing.Point(674, 182)
        Me.btnAyuda_Cliente.Name = "btnAyuda_Cliente"
        Me.btnAyuda_Cliente.Size = New System.Drawing.Size(24, 24)
        Me.btnAyuda_Cliente.TabIndex = 5
        Me.btnAyuda_Cliente.TabStop = False
        Me.btnAyuda_Cliente.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button1.Image = My.Resources.Resources.Drop16
        Me.Button1.Location = New System.Drawing.Point(702, 182)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(24, 24)
        Me.Button1.TabIndex = 6
        Me.Button1.TabStop = False
        Me.Button1.UseVisualStyleBackColor = True
        '
        'dgvAyuda
        '
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvAyuda.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.dgvAyuda.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvAyuda.DefaultCellStyle = DataGridViewCellStyle5
        Me.dgvAyuda.EnableHeadersVisualStyles = False
        Me.dgvAyuda.GridColor = System.Drawing.Color.FromArgb(CType(CType(208, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(229, Byte), Integer))
        Me.dgvAyuda.Location = New System.Drawing.Point(0, 4)
        Me.dgvAyuda.Name = "dgvAyuda"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvAyuda.RowHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.dgvAyuda.Size = New System.Drawing.Size(842, 173)
        Me.dgvAyuda.TabIndex = 0
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(732, 186)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(110, 17)
        Me.CheckBox1.TabIndex = 8
        Me.CheckBox1.Text = "Busqueda Exacta"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'ayuArticuloss
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(842, 210)
        Me.Controls.Add(Me.CheckBox1)
        Me.Controls.Add(Me.dgvAyuda)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.btnAyuda_Cliente)
        Me.Controls.Add(Me.busNomfam)
        Me.Controls.Add(Me.busNomsub)
        Me.Controls.Add(Me.busNomart)
        Me.Controls.Add(Me.busCodbus)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "ayuArticuloss"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Listado de Artículos"
        CType(Me.dgvAyuda, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents busCodbus As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents busNomart As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents busNomsub As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents busNomfam As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents btnAyuda_Cliente As System.Windows.Forms.Button
    Friend WithEvents Button1 As Button
    Friend WithEvents dgvAyuda As DevComponents.DotNetBar.Controls.DataGridViewX
    Friend WithEvents CheckBox1 As CheckBox
End Class
