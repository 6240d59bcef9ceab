''' <summary>
''' Dispatch addresses (conDirecciones) of the customer or supplier on screen. The caller puts the
''' RUT in txtrutCliente_G and shows the default instance with ShowDialog (FrmClientes,
''' FrmProveedores), so the list is reloaded each time the window becomes visible.
''' </summary>
Public Class FrmDirDespacho
    Inherits FrmMantenedor

    ''' <summary>
    ''' Grid of the RUT's addresses; clicking a row loads it into the fields below for editing.
    ''' </summary>
    Friend WithEvents dgvDespachos As DataGridView
    Friend WithEvents txtDirdes As TextBox
    Friend WithEvents CmbComdes As ComboBox
    Friend WithEvents txtCiudes As TextBox
    Friend WithEvents txtRegdes As TextBox
    Friend WithEvents btnNuevo, btnGrabar, btnEliminar, btnCerrar As Button

    ''' <summary>
    ''' Recreated each time the window becomes visible. It carries the RUT and the address fields
    ''' into LeerDespachos, GrabarDespacho, ActualizarDespacho and BorrarDespacho. It is Nothing
    ''' until the first show, which CmbComdes_SelectedIndexChanged checks.
    ''' </summary>
    Private unCliente As Clientes
    Private _rut As String = ""
    ''' <summary>conDirecciones.id of the address being edited; 0 for a new one.</summary>
    Private _id As Long = 0

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.Name = "FrmDirDespacho"
        Me.Text = "DESPACHOS"
        Me.ClientSize = New Size(600, 390)
        dgvDespachos = Grilla("dgvDespachos", 200)
        txtDirdes = Caja("txtDirdes", 440, 100)
        Fila("Dirección", txtDirdes)
        CmbComdes = Combo("CmbComdes", 220)
        Fila("Comuna", CmbComdes)
        txtCiudes = Caja("txtCiudes", 220, 100)
        Fila("Ciudad", txtCiudes)
        txtRegdes = Caja("txtRegdes", 300)
        txtRegdes.ReadOnly = True
        txtRegdes.TabStop = False
        Fila("Región", txtRegdes)
        btnNuevo = Boton("btnNuevo", "Nuevo")
        btnGrabar = Boton("btnGrabar", "Grabar")
        btnEliminar = Boton("btnEliminar", "Eliminar")
        btnCerrar = Boton("btnCerrar", "Cerrar")
        Botones(btnNuevo, btnGrabar, btnEliminar, btnCerrar)
        Me.CancelButton = btnCerrar
    End Sub

    ''' <summary>
    ''' VisibleChanged also fires when the window hides, and that case is skipped. Communes are
    ''' loaded once, because the same instance is shown again. Addresses are reloaded each time
    ''' because the caller may have put a different RUT in txtrutCliente_G.
    ''' </summary>
    Private Sub FrmDirDespacho_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        If Not Visible Then Exit Sub
        unCliente = New Clientes(StrCon)
        ' If(…, "") keeps Trim from failing when no RUT was set.
        _rut = If(txtrutCliente_G, "").Trim
        If CmbComdes.DataSource Is Nothing Then CargaComuna()
        Cargar()
        Limpiar()
    End Sub

    Private Sub CargaComuna()
        Try
            Using cn As New SqlClient.SqlConnection(StrCon)
                Dim da As New SqlClient.SqlDataAdapter("SELECT IdComuna, UPPER(descripcion) AS descripcion FROM PriComuna ORDER BY descripcion", cn)
                Dim t As New DataTable
                da.Fill(t)
                ' DisplayMember and ValueMember are set before DataSource so the combo binds
                ' straight to the right columns.
                CmbComdes.DisplayMember = "descripcion"
                CmbComdes.ValueMember = "IdComuna"
                CmbComdes.DataSource = t
            End Using
        Catch ex As Exception
            Error_Msgbox(ex.Message)
        End Try
    End Sub

    ''' <summary>Lists the addresses of the RUT: dirección, comuna, ciudad, región.</summary>
    Private Sub Cargar()
        unCliente.rutcte = _rut
        Dim t As DataTable = unCliente.LeerDespachos()
        dgvDespachos.DataSource = t
        For Each c As DataGridViewColumn In dgvDespachos.Columns
            c.HeaderText = c.Name.ToUpper
            ' id and comdes stay in the grid, hidden, because CellClick reads them to know which
            ' record and commune a row has.
            c.Visible = c.Name <> "id" AndAlso c.Name <> "comdes"
        Next
        If dgvDespachos.Columns.Contains("dirdes") Then dgvDespachos.Columns("dirdes").HeaderText = "DIRECCIÓN"
        dgvDespachos.ClearSelection()
    End Sub

    Private Sub Limpiar()
        _id = 0
        txtDirdes.Clear()
        ' Setting -1 raises SelectedIndexChanged, which clears the region box.
        CmbComdes.SelectedIndex = -1
        txtCiudes.Clear()
        txtRegdes.Clear()
        btnEliminar.Enabled = False
        txtDirdes.Focus()
    End Sub

    Private Sub dgvDespachos_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvDespachos.CellClick
        If e.RowIndex < 0 Then Exit Sub
        Dim r As DataGridViewRow = dgvDespachos.Rows(e.RowIndex)
        _id = CLng(r.Cells("id").Value)
        txtDirdes.Text = CStr(r.Cells("dirdes").Value)
        ' Val yields 0 for an empty or non-numeric commune code, and that leaves no commune
        ' selected.
        Dim com As Integer = CInt(Val(CStr(r.Cells("comdes").Value)))
        If com <> 0 Then CmbComdes.SelectedValue = com Else CmbComdes.SelectedIndex = -1
        txtCiudes.Text = CStr(r.Cells("ciudad").Value)
        btnEliminar.Enabled = True
    End Sub

    Private Sub CmbComdes_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbComdes.SelectedIndexChanged
        ' The region is derived from the commune. It is cleared when there is no selection, when
        ' the combo has no value column yet (during binding), or when unCliente does not exist.
        If unCliente Is Nothing OrElse CmbComdes.SelectedIndex < 0 OrElse CmbComdes.ValueMember = "" Then
            txtRegdes.Clear()
            Exit Sub
        End If
        unCliente.idcomuna = CInt(CmbComdes.SelectedValue)
        txtRegdes.Text = unCliente.Region_PorComuna()
    End Sub

    Private Sub btnNuevo_Click(sender As Object, e As EventArgs) Handles btnNuevo.Click
        Limpiar()
    End Sub

    ''' <summary>
    ''' A new address is refused when the RUT already has one with the same text; an address picked
    ''' from the list is changed in place.
    ''' </summary>
    Private Sub btnGrabar_Click(sender As Object, e As EventArgs) Handles btnGrabar.Click
        If _rut = "" Then Exit Sub
        If txtDirdes.Text.Trim = "" Then
            Alerta_Msgbox("Falta la Dirección")
            txtDirdes.Focus()
            Exit Sub
        End If
        unCliente.rutcte = _rut
        ' The address is upper-cased before both the duplicate check and the save, so both compare
        ' and store the same text.
        unCliente.dirdes = txtDirdes.Text.Trim.ToUpper
        ' With no commune selected the address is saved with an empty commune code.
        unCliente.comdes = If(CmbComdes.SelectedIndex >= 0, CStr(CmbComdes.SelectedValue), "")
        unCliente.ciudes = txtCiudes.Text.Trim
        unCliente.regdes = txtRegdes.Text.Trim
        Dim ok As Boolean
        ' The duplicate check applies only to new addresses; an edited one is updated by its id
        ' even if the text matches another.
        If _id = 0 Then
            If unCliente.LeerDespachoNombre(_rut, unCliente.dirdes) Then
                Alerta_Msgbox("La Dirección ya existe para este Rut")
                Exit Sub
            End If
            ok = unCliente.GrabarDespacho()
        Else
            ok = unCliente.ActualizarDespacho(_id)
        End If
        ' On a failed save the fields keep their values so the user can retry.
        If ok Then
            Cargar()
            Limpiar()
        End If
    End Sub

    Private Sub btnEliminar_Click(sender As Object, e As EventArgs) Handles btnEliminar.Click
        If _id = 0 Then Exit Sub
        If PreguntaSimple_Msgbox() <> vbYes Then Exit Sub
        ' Deletes by conDirecciones.id, so only the address picked is removed.
        unCliente.BorrarDespacho(_id)
        Cargar()
        Limpiar()
    End Sub

    Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

End Class
