''' <summary>
''' Sellers (VenVendedores) over ClsLocales, the fullest of the seller classes (LeerVen, GrabarVen,
''' BorrarVen, Vendedor_Uso): Buscar through the list of sellers, Nuevo proposes the next code,
''' Grabar inserts or updates, Borrar is refused while customers or quotes carry the seller.
''' </summary>
Public Class FrmVendedores
    Inherits FrmMaestroBase

    ''' <summary>
    ''' Declared WithEvents so its Leave handler can load an existing seller while a new one is
    ''' being entered; Cargar makes it read-only once a seller is shown.
    ''' </summary>
    Friend WithEvents txtCodven As TextBox
    Friend txtNomven, txtComision, txtCargo, txtFono1, txtFono2, txtCelu, txtFax, txtEmail As TextBox
    Friend cmbLocal As ComboBox

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.Name = "FrmVendedores"
        Me.Text = "Vendedores"
        txtCodven = Texto("txtCodven", 80, 9)
        txtNomven = Texto("txtNomven", 250, 100)
        txtComision = Texto("txtComision", 60, 10)
        cmbLocal = New ComboBox With {.Name = "cmbLocal", .Width = 250, .DropDownStyle = ComboBoxStyle.DropDownList}
        txtCargo = Texto("txtCargo", 250, 100)
        txtFono1 = Texto("txtFono1", 120, 50)
        txtFono2 = Texto("txtFono2", 120, 50)
        txtCelu = Texto("txtCelu", 120, 50)
        txtFax = Texto("txtFax", 120, 50)
        txtEmail = Texto("txtEmail", 250, 100)
        Fila("Código", txtCodven)
        Fila("Nombre", txtNomven)
        Fila("Comisión %", txtComision)
        Fila("Local", cmbLocal)
        Fila("Cargo", txtCargo)
        Fila("Teléfonos", txtFono1, txtFono2)
        Fila("Celular", txtCelu)
        Fila("Fax", txtFax)
        Fila("Email", txtEmail)
        Ajustar()
    End Sub

    Private Sub FrmVendedores_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        BtnImprimir.Enabled = False
        ' The extra row with code 0 lets a seller have no local, and it sorts first, so Nuevo's
        ' index 0 selects it.
        Llenar(cmbLocal, "SELECT 0 AS codloc, '(SIN LOCAL)' AS nomloc UNION SELECT codloc, nomloc FROM VenLocales ORDER BY codloc", "codloc", "nomloc")
        Nuevo()
    End Sub

    Public Function Cargar(codigo As String) As Boolean
        Dim ven As New ClsLocales(StrCon)
        ven.codven = codigo.Trim
        ' A non-numeric code returns False before any read, leaving the form as it was.
        If Not IsNumeric(ven.codven) OrElse Not ven.LeerVen() Then Return False
        ' CLng drops leading zeros, so "007" is shown as "7".
        txtCodven.Text = CLng(ven.codven).ToString
        txtNomven.Text = ven.nomven
        txtComision.Text = Numero(ven.Comision).ToString("0.##")
        cmbLocal.SelectedValue = CInt(Val(ven.codloc))
        txtCargo.Text = ven.cargo
        txtFono1.Text = ven.fono1
        txtFono2.Text = ven.fono2
        txtCelu.Text = ven.celu
        txtFax.Text = ven.fax
        txtEmail.Text = ven.email
        txtCodven.ReadOnly = True
        esNuevo = False
        Return True
    End Function

    Protected Overrides Sub Buscar()
        Dim cod As String = AyuTabla.Buscar(Me, "Vendedores", "SELECT codven AS Código, nomven AS Nombre FROM VenVendedores ORDER BY codven")
        If cod <> "" Then Cargar(cod)
    End Sub

    Protected Overrides Sub Nuevo()
        LimpiarTextos()
        txtCodven.ReadOnly = False
        esNuevo = True
        Try
            ' The next code is the highest plus one, e.g. 1, 2 and 5 give 6, or 1 on an empty
            ' table; if the query fails the box stays empty for the user to fill.
            txtCodven.Text = CStr(Valor("SELECT ISNULL(MAX(codven), 0) + 1 FROM VenVendedores"))
        Catch ex As Exception
            txtCodven.Text = ""
        End Try
        txtComision.Text = "0"
        If cmbLocal.Items.Count > 0 Then cmbLocal.SelectedIndex = 0
        txtNomven.Focus()
    End Sub

    Private Sub txtCodven_Leave(sender As Object, e As EventArgs) Handles txtCodven.Leave
        ' A typed code that already exists loads that seller and leaves new mode; an unknown code
        ' keeps the entry as new.
        If esNuevo AndAlso txtCodven.Text.Trim <> "" Then Cargar(txtCodven.Text)
    End Sub

    Protected Overrides Sub Grabar()
        If Falta(txtCodven, "El código del vendedor debe ser un número mayor que cero", True) Then Exit Sub
        If Falta(txtNomven, "Debe ingresar el nombre del vendedor") Then Exit Sub
        Dim ven As New ClsLocales(StrCon)
        ven.codven = CLng(txtCodven.Text).ToString
        ' An existing code is refused only in new mode; when editing, the same code means an
        ' update.
        If ven.LeerVen() AndAlso esNuevo Then
            Alerta_Msgbox("El código " & ven.codven & " ya existe")
            Exit Sub
        End If
        ven.nomven = txtNomven.Text
        ven.Comision = NumeroSql(txtComision.Text)
        ven.codloc = CStr(If(cmbLocal.SelectedValue, 0))
        ven.cargo = txtCargo.Text.Trim
        ven.fono1 = txtFono1.Text.Trim
        ven.fono2 = txtFono2.Text.Trim
        ven.celu = txtCelu.Text.Trim
        ven.fax = txtFax.Text.Trim
        ven.email = txtEmail.Text.Trim
        ven.GrabarVen()
        ' Reloading puts the form in edit mode with the code locked.
        Cargar(ven.codven)
        Info_Msgbox("Vendedor grabado")
    End Sub

    Protected Overrides Sub Borrar()
        If esNuevo Then Exit Sub
        Dim ven As New ClsLocales(StrCon)
        ven.codven = txtCodven.Text.Trim
        If Not ven.LeerVen() Then Exit Sub
        ' A non-empty text blocks deletion and is shown to the user.
        Dim uso As String = ven.Vendedor_Uso(CInt(ven.codven))
        If uso <> "" Then
            Alerta_Msgbox("El vendedor no se puede eliminar, está en uso en:" & vbCrLf & uso)
            Exit Sub
        End If
        ven.BorrarVen()
        ' The form is cleared only once the re-read finds the seller gone.
        If Not ven.LeerVen() Then Nuevo()
    End Sub
End Class
