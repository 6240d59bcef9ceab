''' <summary>
''' Lookup of dispatch guides: sales documents whose type has SII code 50 or 52 and that no document
''' refers to yet (tipref1/docref1), newest first, of the customer in Tag when it holds a RUT. Typing
''' filters by number, RUT or name. The chosen guide
''' number is returned in numerodoc and numerodoc2 (and group, code, number in Elegida); Escape or
''' no row returns 0.
''' </summary>
Public Class ayuGuias
    Inherits DevComponents.DotNetBar.Office2007Form

    Public Elegida As String()
    Friend WithEvents txtBuscar As TextBox
    Friend WithEvents dgvAyuda As DataGridView

    Public Sub New()
        SuspendLayout()
        Name = "ayuGuias"
        Text = "Guías de Despacho"
        Size = New Size(760, 440)
        StartPosition = FormStartPosition.CenterParent
        KeyPreview = True
        txtBuscar = New TextBox With {.Dock = DockStyle.Top}
        dgvAyuda = New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False, .RowHeadersVisible = False,
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect, .MultiSelect = False, .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill,
            .BackgroundColor = Color.Lavender}
        Controls.Add(dgvAyuda) : Controls.Add(txtBuscar)
        ResumeLayout(False)
    End Sub

    Private Sub ayuGuias_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Elegida = Nothing
        numerodoc = "0" : numerodoc2 = "0"
        FILTRAR()
    End Sub

    ''' <summary>Guides matching the search text (number, RUT or name contain it); blank lists all.</summary>
    Public Sub FILTRAR()
        Dim rut As Long = 0
        If Tag IsNot Nothing AndAlso IsNumeric(Tag.ToString) Then rut = CLng(Tag.ToString)
        Try
            dgvAyuda.DataSource = SqlTabla(StrCon,
                "SELECT TOP 500 e.numinv AS Numero, e.fecdoc AS Fecha, e.rutcte AS Rut, c.nomcte AS Cliente, e.total AS Total, e.grudoc, e.coddoc " &
                "FROM venEncabezado e INNER JOIN VenDocumentos d ON d.grudoc = e.grudoc AND d.coddoc = e.coddoc LEFT JOIN conCtacte c ON c.rutcte = e.rutcte " &
                "WHERE d.codsii IN (50, 52) AND (@rut = 0 OR e.rutcte = @rut) " &
                "AND NOT EXISTS (SELECT 1 FROM venEncabezado r WHERE r.tipref1 = d.codsii AND r.docref1 = e.numinv) " &
                "AND (@buscar = '' OR CONVERT(VARCHAR(20), e.numinv) LIKE @patron OR CONVERT(VARCHAR(20), e.rutcte) LIKE @patron OR c.nomcte LIKE @patron) " &
                "ORDER BY e.fecdoc DESC, e.numinv DESC",
                "@rut", rut, "@buscar", txtBuscar.Text.Trim, "@patron", "%" & txtBuscar.Text.Trim.ToUpper & "%")
            dgvAyuda.Columns("grudoc").Visible = False
            dgvAyuda.Columns("coddoc").Visible = False
            dgvAyuda.Columns("Total").DefaultCellStyle.Format = "N0"
        Catch ex As Exception
            Log(dirdellog, "ERROR – Al Cargar Guías " & ex.Message, ex.StackTrace, True, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub txtBuscar_KeyDown(sender As Object, e As KeyEventArgs) Handles txtBuscar.KeyDown
        If e.KeyCode = Keys.Enter Then FILTRAR() : dgvAyuda.Focus() : e.SuppressKeyPress = True
    End Sub

    Private Sub Elegir()
        Dim r As DataGridViewRow = dgvAyuda.CurrentRow
        If r Is Nothing Then Exit Sub
        Elegida = {r.Cells("grudoc").Value.ToString, r.Cells("coddoc").Value.ToString, r.Cells("Numero").Value.ToString}
        numerodoc = Elegida(2) : numerodoc2 = Elegida(2)
        Close()
    End Sub

    Private Sub dgvAyuda_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvAyuda.CellDoubleClick
        If e.RowIndex >= 0 Then Elegir()
    End Sub

    Private Sub ayuGuias_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            Elegida = Nothing : numerodoc = "0" : numerodoc2 = "0"
            Close()
        ElseIf e.KeyCode = Keys.Enter AndAlso ActiveControl Is dgvAyuda Then
            e.SuppressKeyPress = True
            Elegir()
        End If
    End Sub
End Class
