<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmInformeToma
    Inherits DevComponents.DotNetBar.OfficeForm

    'Form reemplaza a Dispose para limpiar la lista de componentes.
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

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.dtpFecdoc = New System.Windows.Forms.DateTimePicker
        Me.ButtonX1 = New DevComponents.DotNetBar.ButtonX
        Me.CmbCodbod = New System.Windows.Forms.ComboBox
        Me.SuspendLayout()
        '
        'dtpFecdoc
        '
        Me.dtpFecdoc.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpFecdoc.Location = New System.Drawing.Point(12, 12)
        Me.dtpFecdoc.Name = "dtpFecdoc"
        Me.dtpFecdoc.Size = New System.Drawing.Size(107, 20)
        Me.dtpFecdoc.TabIndex = 1
        '
        'ButtonX1
        '
        Me.ButtonX1.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ButtonX1.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.ButtonX1.Location = New System.Drawing.Point(99, 39)
        Me.ButtonX1.Name = "ButtonX1"
        Me.ButtonX1.Size = New System.Drawing.Size(75, 23)
        Me.ButtonX1.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.ButtonX1.TabIndex = 2
        Me.ButtonX1.Text = "Emitir"
        '
        'CmbCodbod
        '
        Me.CmbCodbod.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.CmbCodbod.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbCodbod.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbCodbod.FormattingEnabled = True
        Me.CmbCodbod.Location = New System.Drawing.Point(133, 12)
        Me.CmbCodbod.Name = "CmbCodbod"
        Me.CmbCodbod.Size = New System.Drawing.Size(139, 21)
        Me.CmbCodbod.TabIndex = 3
        '
        'FrmInformeToma
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(284, 74)
        Me.Controls.Add(Me.CmbCodbod)
        Me.Controls.Add(Me.ButtonX1)
        Me.Controls.Add(Me.dtpFecdoc)
        Me.DoubleBuffered = True
        Me.EnableGlass = False
        Me.Name = "FrmInformeToma"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Informe de Toma Inventario "
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents dtpFecdoc As System.Windows.Forms.DateTimePicker
    Friend WithEvents ButtonX1 As DevComponents.DotNetBar.ButtonX
    Friend WithEvents CmbCodbod As System.Windows.Forms.ComboBox
End Class
