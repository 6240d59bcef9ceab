<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Grabando
    Inherits DevComponents.DotNetBar.Office2007Form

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
        Me.barra = New DevComponents.DotNetBar.Controls.CircularProgress()
        Me.SuspendLayout()
        '
        'barra
        '
        Me.barra.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.barra.BackgroundStyle.Class = ""
        Me.barra.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.barra.Location = New System.Drawing.Point(-2, -3)
        Me.barra.Name = "barra"
        Me.barra.ProgressBarType = DevComponents.DotNetBar.eCircularProgressType.Donut
        Me.barra.ProgressColor = System.Drawing.Color.OrangeRed
        Me.barra.Size = New System.Drawing.Size(71, 57)
        Me.barra.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.barra.TabIndex = 0
        '
        'Grabando
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(116, 79)
        Me.ControlBox = False
        Me.Controls.Add(Me.barra)
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Me.ForeColor = System.Drawing.Color.Transparent
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Grabando"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Grabando"
        Me.TransparencyKey = System.Drawing.Color.Transparent
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents barra As DevComponents.DotNetBar.Controls.CircularProgress
End Class
