<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AyuConsultaArticulos
    Inherits DevComponents.DotNetBar.Office2007Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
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
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.busCodbus = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.busNomart = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.busNomsub = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.busNomfam = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.btnAyuda_Cliente = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.dgvAyuda = New DevComponents.DotNetBar.Controls.DataGridViewX()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.SeleccionarTodosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DesmarcarTodosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.ButtonX1 = New DevComponents.DotNetBar.ButtonX()
        Me.ButtonX2 = New DevComponents.DotNetBar.ButtonX()
        Me.Codalt = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.ButtonX3 = New DevComponents.DotNetBar.ButtonX()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.BtnDocumentacion = New DevComponents.DotNetBar.ButtonX()
        Me.BtnMasivo = New DevComponents.DotNetBar.ButtonX()
        Me.BtnSeriesLotes = New DevComponents.DotNetBar.ButtonX()
        CType(Me.dgvAyuda, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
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
        Me.busCodbus.Location = New System.Drawing.Point(0, 255)
        Me.busCodbus.Name = "busCodbus"
        Me.busCodbus.Size = New System.Drawing.Size(128, 20)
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
        Me.busNomart.Location = New System.Drawing.Point(198, 255)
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
        Me.busNomsub.Location = New System.Drawing.Point(608, 255)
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
        Me.busNomfam.Location = New System.Drawing.Point(498, 255)
        Me.busNomfam.Name = "busNomfam"
        Me.busNomfam.Size = New System.Drawing.Size(110, 20)
        Me.busNomfam.TabIndex = 3
        '
        'btnAyuda_Cliente
        '
        Me.btnAyuda_Cliente.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnAyuda_Cliente.Image = My.Resources.Resources.Search16
        Me.btnAyuda_Cliente.Location = New System.Drawing.Point(805, 282)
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
        Me.Button1.Location = New System.Drawing.Point(833, 282)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(24, 24)
        Me.Button1.TabIndex = 6
        Me.Button1.TabStop = False
        Me.Button1.UseVisualStyleBackColor = True
        '
        'dgvAyuda
        '
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvAyuda.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvAyuda.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvAyuda.ContextMenuStrip = Me.ContextMenuStrip1
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvAyuda.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgvAyuda.EnableHeadersVisualStyles = False
        Me.dgvAyuda.GridColor = System.Drawing.Color.FromArgb(CType(CType(208, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(229, Byte), Integer))
        Me.dgvAyuda.Location = New System.Drawing.Point(0, 4)
        Me.dgvAyuda.Name = "dgvAyuda"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvAyuda.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.dgvAyuda.Size = New System.Drawing.Size(860, 247)
        Me.dgvAyuda.TabIndex = 0
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SeleccionarTodosToolStripMenuItem, Me.DesmarcarTodosToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(165, 48)
        '
        'SeleccionarTodosToolStripMenuItem
        '
        Me.SeleccionarTodosToolStripMenuItem.Name = "SeleccionarTodosToolStripMenuItem"
        Me.SeleccionarTodosToolStripMenuItem.Size = New System.Drawing.Size(164, 22)
        Me.SeleccionarTodosToolStripMenuItem.Text = "Marcar Todos"
        '
        'DesmarcarTodosToolStripMenuItem
        '
        Me.DesmarcarTodosToolStripMenuItem.Name = "DesmarcarTodosToolStripMenuItem"
        Me.DesmarcarTodosToolStripMenuItem.Size = New System.Drawing.Size(164, 22)
        Me.DesmarcarTodosToolStripMenuItem.Text = "Desmarcar Todos"
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(750, 255)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(110, 17)
        Me.CheckBox1.TabIndex = 8
        Me.CheckBox1.Text = "Busqueda Exacta"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'ButtonX1
        '
        Me.ButtonX1.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ButtonX1.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.ButtonX1.Location = New System.Drawing.Point(86, 285)
        Me.ButtonX1.Name = "ButtonX1"
        Me.ButtonX1.Size = New System.Drawing.Size(97, 23)
        Me.ButtonX1.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ButtonX1.TabIndex = 9
        Me.ButtonX1.Text = "Consulta Stock"
        '
        'ButtonX2
        '
        Me.ButtonX2.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ButtonX2.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.ButtonX2.Location = New System.Drawing.Point(189, 285)
        Me.ButtonX2.Name = "ButtonX2"
        Me.ButtonX2.Size = New System.Drawing.Size(86, 23)
        Me.ButtonX2.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ButtonX2.TabIndex = 10
        Me.ButtonX2.Text = "Ver Imagenes"
        '
        'Codalt
        '
        '
        '
        '
        Me.Codalt.Border.Class = "TextBoxBorder"
        Me.Codalt.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Codalt.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.Codalt.Location = New System.Drawing.Point(128, 255)
        Me.Codalt.Name = "Codalt"
        Me.Codalt.Size = New System.Drawing.Size(70, 20)
        Me.Codalt.TabIndex = 11
        '
        'ButtonX3
        '
        Me.ButtonX3.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ButtonX3.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.ButtonX3.Location = New System.Drawing.Point(281, 285)
        Me.ButtonX3.Name = "ButtonX3"
        Me.ButtonX3.Size = New System.Drawing.Size(86, 23)
        Me.ButtonX3.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ButtonX3.TabIndex = 12
        Me.ButtonX3.Text = "Ubicaciones"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(557, 295)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(39, 13)
        Me.Label1.TabIndex = 13
        Me.Label1.Text = "Label1"
        '
        'BtnDocumentacion
        '
        Me.BtnDocumentacion.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.BtnDocumentacion.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.BtnDocumentacion.Location = New System.Drawing.Point(373, 285)
        Me.BtnDocumentacion.Name = "BtnDocumentacion"
        Me.BtnDocumentacion.Size = New System.Drawing.Size(86, 23)
        Me.BtnDocumentacion.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.BtnDocumentacion.TabIndex = 15
        Me.BtnDocumentacion.Text = "Documentación"
        '
        'BtnMasivo
        '
        Me.BtnMasivo.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.BtnMasivo.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.BtnMasivo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnMasivo.Location = New System.Drawing.Point(0, 285)
        Me.BtnMasivo.Name = "BtnMasivo"
        Me.BtnMasivo.Size = New System.Drawing.Size(67, 23)
        Me.BtnMasivo.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.BtnMasivo.TabIndex = 16
        Me.BtnMasivo.Text = "Agregar"
        '
        'BtnSeriesLotes
        '
        Me.BtnSeriesLotes.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.BtnSeriesLotes.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.BtnSeriesLotes.Location = New System.Drawing.Point(465, 285)
        Me.BtnSeriesLotes.Name = "BtnSeriesLotes"
        Me.BtnSeriesLotes.Size = New System.Drawing.Size(86, 23)
        Me.BtnSeriesLotes.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.BtnSeriesLotes.TabIndex = 17
        Me.BtnSeriesLotes.Text = "Series y Lotes"
        '
        'AyuConsultaArticulos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(863, 320)
        Me.Controls.Add(Me.BtnSeriesLotes)
        Me.Controls.Add(Me.BtnMasivo)
        Me.Controls.Add(Me.BtnDocumentacion)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ButtonX3)
        Me.Controls.Add(Me.Codalt)
        Me.Controls.Add(Me.ButtonX2)
        Me.Controls.Add(Me.ButtonX1)
        Me.Controls.Add(Me.CheckBox1)
        Me.Controls.Add(Me.dgvAyuda)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.btnAyuda_Cliente)
        Me.Controls.Add(Me.busNomfam)
        Me.Controls.Add(Me.busNomsub)
        Me.Controls.Add(Me.busNomart)
        Me.Controls.Add(Me.busCodbus)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "AyuConsultaArticulos"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Listado de Artículos"
        CType(Me.dgvAyuda, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents busCodbus As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents busNomart As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents busNomsub As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents busNomfam As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents btnAyuda_Cliente As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents dgvAyuda As DevComponents.DotNetBar.Controls.DataGridViewX
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents ButtonX1 As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ButtonX2 As DevComponents.DotNetBar.ButtonX
    Friend WithEvents Codalt As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents ButtonX3 As DevComponents.DotNetBar.ButtonX
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents BtnDocumentacion As DevComponents.DotNetBar.ButtonX
    Friend WithEvents BtnMasivo As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents SeleccionarTodosToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents DesmarcarTodosToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents BtnSeriesLotes As DevComponents.DotNetBar.ButtonX
End Class
