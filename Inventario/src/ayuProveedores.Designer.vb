<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ayuProveedores
    Inherits System.Windows.Forms.Form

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
        Me.pnlMain = New System.Windows.Forms.Panel()
        Me.dgvDetalles = New System.Windows.Forms.DataGridView()
        Me.pnlFiltros = New System.Windows.Forms.Panel()
        Me.dgvConsultas = New System.Windows.Forms.DataGridView()
        Me.dgvConsultasRut = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvConsultasNombre = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvConsultasTipo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.pnlBotones = New System.Windows.Forms.Panel()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.btnLimpiar = New System.Windows.Forms.Button()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.pnlMain.SuspendLayout()
        CType(Me.dgvDetalles, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlFiltros.SuspendLayout()
        CType(Me.dgvConsultas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlBotones.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlMain
        '
        Me.pnlMain.Controls.Add(Me.dgvDetalles)
        Me.pnlMain.Controls.Add(Me.pnlFiltros)
        Me.pnlMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMain.Location = New System.Drawing.Point(0, 0)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(550, 220)
        Me.pnlMain.TabIndex = 0
        '
        'dgvDetalles
        '
        Me.dgvDetalles.AllowUserToAddRows = False
        Me.dgvDetalles.AllowUserToDeleteRows = False
        Me.dgvDetalles.AllowUserToOrderColumns = True
        Me.dgvDetalles.AllowUserToResizeRows = False
        Me.dgvDetalles.BackgroundColor = System.Drawing.Color.White
        Me.dgvDetalles.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvDetalles.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvDetalles.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvDetalles.MultiSelect = False
        Me.dgvDetalles.Name = "dgvDetalles"
        Me.dgvDetalles.ReadOnly = True
        Me.dgvDetalles.RowHeadersVisible = False
        Me.dgvDetalles.RowTemplate.Height = 24
        Me.dgvDetalles.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvDetalles.ShowEditingIcon = False
        Me.dgvDetalles.Size = New System.Drawing.Size(550, 198)
        Me.dgvDetalles.TabIndex = 0
        '
        'pnlFiltros
        '
        Me.pnlFiltros.Controls.Add(Me.dgvConsultas)
        Me.pnlFiltros.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlFiltros.Location = New System.Drawing.Point(0, 198)
        Me.pnlFiltros.Name = "pnlFiltros"
        Me.pnlFiltros.Size = New System.Drawing.Size(550, 22)
        Me.pnlFiltros.TabIndex = 1
        '
        'dgvConsultas
        '
        Me.dgvConsultas.AllowUserToAddRows = False
        Me.dgvConsultas.AllowUserToDeleteRows = False
        Me.dgvConsultas.AllowUserToResizeColumns = False
        Me.dgvConsultas.AllowUserToResizeRows = False
        Me.dgvConsultas.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.dgvConsultas.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dgvConsultas.ColumnHeadersVisible = False
        Me.dgvConsultas.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.dgvConsultasRut, Me.dgvConsultasNombre, Me.dgvConsultasTipo})
        Me.dgvConsultas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvConsultas.MultiSelect = False
        Me.dgvConsultas.Name = "dgvConsultas"
        Me.dgvConsultas.RowHeadersVisible = False
        Me.dgvConsultas.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.dgvConsultas.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgvConsultas.Size = New System.Drawing.Size(550, 22)
        Me.dgvConsultas.TabIndex = 7
        '
        'dgvConsultasRut
        '
        Me.dgvConsultasRut.HeaderText = "Rut"
        Me.dgvConsultasRut.Name = "dgvConsultasRut"
        Me.dgvConsultasRut.Width = 70
        '
        'dgvConsultasNombre
        '
        Me.dgvConsultasNombre.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.dgvConsultasNombre.HeaderText = "Nombre"
        Me.dgvConsultasNombre.Name = "dgvConsultasNombre"
        '
        'dgvConsultasTipo
        '
        Me.dgvConsultasTipo.HeaderText = "Tipo"
        Me.dgvConsultasTipo.Name = "dgvConsultasTipo"
        Me.dgvConsultasTipo.ReadOnly = True
        Me.dgvConsultasTipo.Width = 90
        '
        'pnlBotones
        '
        Me.pnlBotones.Controls.Add(Me.lblStatus)
        Me.pnlBotones.Controls.Add(Me.btnLimpiar)
        Me.pnlBotones.Controls.Add(Me.btnAceptar)
        Me.pnlBotones.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBotones.Location = New System.Drawing.Point(0, 220)
        Me.pnlBotones.Name = "pnlBotones"
        Me.pnlBotones.Size = New System.Drawing.Size(550, 30)
        Me.pnlBotones.TabIndex = 1
        '
        'lblStatus
        '
        Me.lblStatus.AutoSize = True
        Me.lblStatus.Location = New System.Drawing.Point(95, 8)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(35, 13)
        Me.lblStatus.TabIndex = 2
        Me.lblStatus.Text = "    "
        '
        'btnLimpiar
        '
        Me.btnLimpiar.Location = New System.Drawing.Point(2, 4)
        Me.btnLimpiar.Name = "btnLimpiar"
        Me.btnLimpiar.Size = New System.Drawing.Size(85, 23)
        Me.btnLimpiar.TabIndex = 0
        Me.btnLimpiar.TabStop = False
        Me.btnLimpiar.Text = "Limpiar Filtros"
        '
        'btnAceptar
        '
        Me.btnAceptar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAceptar.Location = New System.Drawing.Point(470, 4)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(74, 23)
        Me.btnAceptar.TabIndex = 1
        Me.btnAceptar.TabStop = False
        Me.btnAceptar.Text = "&Aceptar"
        '
        'Timer1
        '
        Me.Timer1.Interval = 500
        '
        'ayuProveedores
        '
        Me.AcceptButton = Me.btnAceptar
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(550, 250)
        Me.Controls.Add(Me.pnlMain)
        Me.Controls.Add(Me.pnlBotones)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Name = "ayuProveedores"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Listado de Proveedores"
        Me.pnlMain.ResumeLayout(False)
        CType(Me.dgvDetalles, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlFiltros.ResumeLayout(False)
        CType(Me.dgvConsultas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlBotones.ResumeLayout(False)
        Me.pnlBotones.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents pnlMain As System.Windows.Forms.Panel
    Friend WithEvents dgvDetalles As System.Windows.Forms.DataGridView
    Friend WithEvents pnlFiltros As System.Windows.Forms.Panel
    Friend WithEvents dgvConsultas As System.Windows.Forms.DataGridView
    Friend WithEvents dgvConsultasRut As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgvConsultasNombre As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgvConsultasTipo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents pnlBotones As System.Windows.Forms.Panel
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents btnLimpiar As System.Windows.Forms.Button
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
End Class
