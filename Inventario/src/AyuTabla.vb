''' <summary>
''' Lookup of the masters that have no lookup window of their own (sellers, stores): the rows of a
''' query with its code first and its name second, narrowed by the text typed above the grid (part
''' of the name or the code). Enter or a double-click returns the code of the row.
''' </summary>
Public Class AyuTabla
    Inherits Form

    Friend txtBuscar As TextBox
    Friend dgvAyuda As DataGridView
    Private ReadOnly _filas As DataTable
    ''' <summary>The code of the picked row; empty when the window closes without one.</summary>
    Public Property Codigo As String = ""

    Public Sub New(titulo As String, sql As String)
        Text = titulo
        Font = New Font("Tahoma", 8.25!)
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(420, 320)
        txtBuscar = New TextBox With {.Name = "txtBuscar", .Dock = DockStyle.Top, .CharacterCasing = CharacterCasing.Upper}
        dgvAyuda = New DataGridView With {.Name = "dgvAyuda", .Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False,
            .AllowUserToDeleteRows = False, .MultiSelect = False, .RowHeadersVisible = False, .BackgroundColor = Color.Lavender,
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect, .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill}
        Controls.Add(dgvAyuda)
        Controls.Add(txtBuscar)
        _filas = FrmMaestroBase.Tabla(sql)
        dgvAyuda.DataSource = _filas
        AddHandler txtBuscar.TextChanged, AddressOf Filtrar
        AddHandler dgvAyuda.CellDoubleClick, Sub() Elegir()
        AddHandler Shown, Sub() txtBuscar.Focus()
    End Sub

    Private Sub Filtrar(sender As Object, e As EventArgs)
        Dim t As String = txtBuscar.Text.Trim.Replace("'", "''").Replace("[", "[[]").Replace("%", "[%]").Replace("*", "[*]")
        _filas.DefaultView.RowFilter = If(t = "", "", String.Format("CONVERT([{0}], System.String) LIKE '%{2}%' OR CONVERT([{1}], System.String) LIKE '%{2}%'",
                                                                    _filas.Columns(0).ColumnName, _filas.Columns(1).ColumnName, t))
    End Sub

    ''' <summary>Enter picks the current row, Escape closes, Down goes from the text to the grid.</summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As Keys) As Boolean
        If keyData = Keys.Enter Then
            Elegir()
            Return True
        ElseIf keyData = Keys.Escape Then
            Close()
            Return True
        ElseIf keyData = Keys.Down AndAlso txtBuscar.Focused Then
            dgvAyuda.Focus()
            Return True
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    Private Sub Elegir()
        If dgvAyuda.CurrentRow Is Nothing Then Exit Sub
        Codigo = CStr(dgvAyuda.CurrentRow.Cells(0).Value)
        Close()
    End Sub

    ''' <summary>Shows the lookup over the owner and returns the picked code, or "".</summary>
    Public Shared Function Buscar(owner As IWin32Window, titulo As String, sql As String) As String
        Using f As New AyuTabla(titulo, sql)
            f.ShowDialog(owner)
            Return f.Codigo
        End Using
    End Function
End Class
