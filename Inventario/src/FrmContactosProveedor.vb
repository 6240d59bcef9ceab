Imports System.Data.SqlClient

''' <summary>
''' Contacts (conContactos, branch 1) of the supplier on screen. FrmProveedores fills DicDatos
''' (Rutcte, Digcte, Nomcte, DirCte, Foncte1, Faxcte1, Ciudad, Comuna) before opening it; a new
''' contact starts with the supplier's address, phone and fax.
''' </summary>
Public Class FrmContactosProveedor
    Inherits FrmMantenedor

    Friend WithEvents dgvContactos As DataGridView
    Friend WithEvents txtNomcon, txtCarcon, txtDircon, txtEmacon, txtFoncon1, txtFoncon2, txtFaxcon1, txtComent As TextBox
    Friend WithEvents lblProveedor As Label
    Friend WithEvents btnNuevo, btnGrabar, btnEliminar, btnCerrar As Button

    ''' <summary>
    ''' Supplier RUT as text, trimmed from DicDatos("Rutcte"). Every query parses it as Integer
    ''' first; when it is not numeric, Cargar shows an empty list and Grabar and Eliminar do
    ''' nothing.
    ''' </summary>
    Private _rut As String = ""
    ''' <summary>Code of the contact being edited; 0 for a new one.</summary>
    Private _codcon As Integer = 0

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.Name = "FrmContactosProveedor"
        Me.Text = "CONTACTOS PROVEEDOR"
        Me.ClientSize = New Size(600, 500)
        lblProveedor = New Label With {.Name = "lblProveedor", .AutoSize = False, .Width = 440, .Font = New Font("Tahoma", 8.25!, FontStyle.Bold)}
        Fila("Proveedor", lblProveedor)
        dgvContactos = Grilla("dgvContactos", 170)
        txtNomcon = Caja("txtNomcon", 300, 100)
        Fila("Nombre", txtNomcon)
        txtCarcon = Caja("txtCarcon", 300, 100)
        Fila("Cargo", txtCarcon)
        txtDircon = Caja("txtDircon", 440, 100)
        Fila("Dirección", txtDircon)
        txtEmacon = Caja("txtEmacon", 300, 100)
        Fila("E-mail", txtEmacon)
        txtFoncon1 = Caja("txtFoncon1", 140, 50)
        txtFoncon2 = Caja("txtFoncon2", 140, 50)
        Fila("Teléfonos", txtFoncon1, txtFoncon2)
        txtFaxcon1 = Caja("txtFaxcon1", 140, 50)
        Fila("Fax", txtFaxcon1)
        txtComent = Caja("txtComent", 440, 255)
        Fila("Comentario", txtComent)
        btnNuevo = Boton("btnNuevo", "Nuevo")
        btnGrabar = Boton("btnGrabar", "Grabar")
        btnEliminar = Boton("btnEliminar", "Eliminar")
        btnCerrar = Boton("btnCerrar", "Cerrar")
        Botones(btnNuevo, btnGrabar, btnEliminar, btnCerrar)
        Me.CancelButton = btnCerrar
    End Sub

    ''' <summary>
    ''' Gives "" when DicDatos is Nothing, the key is missing or its value is Nothing, so callers
    ''' can Trim and concatenate the result without null checks.
    ''' </summary>
    Private Function Dato(ByVal llave As String) As String
        If DicDatos IsNot Nothing AndAlso DicDatos.ContainsKey(llave) AndAlso DicDatos(llave) IsNot Nothing Then Return DicDatos(llave).ToString
        Return ""
    End Function

    ''' <summary>
    ''' _rut must be set before Cargar, which reads it. Limpiar runs last so the form opens on a
    ''' blank contact with Eliminar disabled.
    ''' </summary>
    Private Sub FrmContactosProveedor_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        _rut = Dato("Rutcte").Trim
        lblProveedor.Text = _rut & "-" & Dato("Digcte") & "  " & Dato("Nomcte")
        Cargar()
        Limpiar()
    End Sub

    ''' <summary>
    ''' Reloads the grid with only the summary columns of branch 1 of the RUT. Address, fax and
    ''' comment are read per contact in CellClick through ClsContactos.
    ''' </summary>
    Private Sub Cargar()
        Dim t As New DataTable
        Dim rut As Integer
        If Integer.TryParse(_rut, rut) Then
            Try
                Using cn As New SqlConnection(StrCon)
                    Dim cmd As New SqlCommand("SELECT codcon, nomcon, carcon, emacon, foncon1, foncon2 FROM conContactos WHERE rutcte = @rutcte AND codsuc = 1 ORDER BY codcon", cn)
                    cmd.Parameters.AddWithValue("@rutcte", rut)
                    Dim da As New SqlDataAdapter(cmd)
                    da.Fill(t)
                End Using
            Catch ex As Exception
                Error_Msgbox(ex.Message)
            End Try
        End If
        ' When the RUT does not parse or the query fails, t is an empty table with no columns, and
        ' binding it still clears the previous list.
        dgvContactos.DataSource = t
        For Each c As DataGridViewColumn In dgvContactos.Columns
            c.HeaderText = c.Name.ToUpper
        Next
        ' The Contains check covers that column-less table.
        If dgvContactos.Columns.Contains("codcon") Then dgvContactos.Columns("codcon").HeaderText = "N°"
        dgvContactos.ClearSelection()
    End Sub

    ''' <summary>Blank contact with the supplier's address, phone and fax.</summary>
    Private Sub Limpiar()
        ' A code of 0 makes btnGrabar ask SiguienteCodigo for a new number instead of updating an
        ' existing contact.
        _codcon = 0
        txtNomcon.Clear()
        txtCarcon.Clear()
        txtDircon.Text = Dato("DirCte")
        txtEmacon.Clear()
        txtFoncon1.Text = Dato("Foncte1")
        txtFoncon2.Clear()
        txtFaxcon1.Text = Dato("Faxcte1")
        txtComent.Clear()
        ' Nothing stored is selected, so deleting is off until CellClick loads a contact.
        btnEliminar.Enabled = False
        txtNomcon.Focus()
    End Sub

    Private Sub dgvContactos_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvContactos.CellClick
        ' RowIndex is -1 on a header click.
        If e.RowIndex < 0 Then Exit Sub
        Dim unContacto As New ClsContactos(StrCon)
        unContacto.rutcte = _rut
        unContacto.codsuc = "1"
        unContacto.codcon = CStr(dgvContactos.Rows(e.RowIndex).Cells("codcon").Value)
        ' The contact is read again from the database by RUT, branch "1" and the row's codcon.
        ' When the read fails, the screen and _codcon keep their previous values.
        If unContacto.Leer_Contacto_Proveedor() Then
            _codcon = CInt(unContacto.codcon)
            txtNomcon.Text = unContacto.nomcon
            txtCarcon.Text = unContacto.carcon
            txtDircon.Text = unContacto.dircon
            txtEmacon.Text = unContacto.emacon
            txtFoncon1.Text = unContacto.foncon1
            txtFoncon2.Text = unContacto.foncon2
            txtFaxcon1.Text = unContacto.faxcon1
            txtComent.Text = unContacto.coment
            btnEliminar.Enabled = True
        End If
    End Sub

    Private Sub btnNuevo_Click(sender As Object, e As EventArgs) Handles btnNuevo.Click
        Limpiar()
    End Sub

    ''' <summary>Next free contact number of branch 1 of the RUT.</summary>
    Private Function SiguienteCodigo(ByVal rut As Integer) As Integer
        Using cn As New SqlConnection(StrCon)
            cn.Open()
            ' ISNULL turns the MAX of a RUT with no contacts into 0, so its first contact is 1.
            ' With contacts 1, 2 and 5 the next is 6, and gaps are not reused.
            Dim cmd As New SqlCommand("SELECT ISNULL(MAX(codcon), 0) FROM conContactos WHERE rutcte = @rutcte AND codsuc = 1", cn)
            cmd.Parameters.AddWithValue("@rutcte", rut)
            Return CInt(cmd.ExecuteScalar()) + 1
        End Using
    End Function

    Private Sub btnGrabar_Click(sender As Object, e As EventArgs) Handles btnGrabar.Click
        Dim rut As Integer
        ' A non-numeric RUT leaves silently. The name is the only required field.
        If Not Integer.TryParse(_rut, rut) Then Exit Sub
        If txtNomcon.Text.Trim = "" Then
            Alerta_Msgbox("Falta el Nombre del Contacto")
            txtNomcon.Focus()
            Exit Sub
        End If
        Try
            Dim unContacto As New ClsContactos(StrCon)
            unContacto.rutcte = _rut
            unContacto.codsuc = "1"
            unContacto.codcon = CStr(If(_codcon = 0, SiguienteCodigo(rut), _codcon))
            ' Leer_Contacto_Proveedor decides between insert and update and loads the stored
            ' values, so the screen values are set after it.
            unContacto.Leer_Contacto_Proveedor()
            unContacto.nomcon = txtNomcon.Text.Trim
            unContacto.carcon = txtCarcon.Text.Trim
            unContacto.dircon = txtDircon.Text.Trim
            unContacto.emacon = txtEmacon.Text.Trim
            unContacto.foncon1 = txtFoncon1.Text.Trim
            unContacto.foncon2 = txtFoncon2.Text.Trim
            unContacto.faxcon1 = txtFaxcon1.Text.Trim
            unContacto.coment = txtComent.Text.Trim
            unContacto.Grabar_contacto_Prov()
            ' A save that raises an exception skips the reload and keeps the typed values on
            ' screen.
            Cargar()
            Limpiar()
        Catch ex As Exception
            Error_Msgbox(ex.Message)
        End Try
    End Sub

    ''' <summary>Deletes only the contact on screen (ClsContactos.Borrar would remove them all).</summary>
    Private Sub btnEliminar_Click(sender As Object, e As EventArgs) Handles btnEliminar.Click
        Dim rut As Integer
        ' Only a contact picked from the list (_codcon > 0) can be deleted.
        If _codcon = 0 OrElse Not Integer.TryParse(_rut, rut) Then Exit Sub
        If PreguntaSimple_Msgbox() <> vbYes Then Exit Sub
        Try
            Using cn As New SqlConnection(StrCon)
                cn.Open()
                ' The filter on rutcte, branch 1 and codcon limits the delete to one contact.
                Dim cmd As New SqlCommand("DELETE FROM conContactos WHERE rutcte = @rutcte AND codsuc = 1 AND codcon = @codcon", cn)
                cmd.Parameters.AddWithValue("@rutcte", rut)
                cmd.Parameters.AddWithValue("@codcon", _codcon)
                cmd.ExecuteNonQuery()
            End Using
        Catch ex As Exception
            Error_Msgbox(ex.Message)
        End Try
        ' The list is reloaded and the form blanked whether or not the DELETE raised an error.
        Cargar()
        Limpiar()
    End Sub

    Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

End Class
