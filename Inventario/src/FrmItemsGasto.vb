''' <summary>
''' Expense items (ConItem) over the class ClsItem: Buscar through ayuitem (active items), Nuevo
''' proposes the next code (NuevoCodigo), the account is picked from the chart of accounts of the
''' current year (ayuPlandeCuentaItem), the business unit 0 serves every unit, Grabar inserts or
''' updates, Borrar is refused while accounting vouchers use the item (ClsItem.Uso).
''' </summary>
Public Class FrmItemsGasto
    Inherits FrmMaestroBase

    Friend WithEvents txtCoditem As TextBox
    Friend txtNomitem, txtCtaitem As TextBox
    Friend WithEvents btnCuenta As Button
    Friend cmbUnineg As ComboBox
    Friend chkActivo As CheckBox

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.Name = "FrmItemsGasto"
        Me.Text = "Ítems de Gasto"
        txtCoditem = Texto("txtCoditem", 80, 9)
        txtNomitem = Texto("txtNomitem", 250, 100)
        txtCtaitem = Texto("txtCtaitem", 120, 30)
        btnCuenta = Lupa("btnCuenta")
        cmbUnineg = New ComboBox With {.Name = "cmbUnineg", .Width = 250, .DropDownStyle = ComboBoxStyle.DropDownList}
        chkActivo = New CheckBox With {.Name = "chkActivo", .Text = "Activo", .AutoSize = True}
        Fila("Código", txtCoditem)
        Fila("Nombre", txtNomitem)
        Fila("Cuenta contable", txtCtaitem, btnCuenta)
        Fila("Unidad de negocio", cmbUnineg)
        Fila("", chkActivo)
        Ajustar()
    End Sub

    Private Sub FrmItemsGasto_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        BtnImprimir.Enabled = False
        Llenar(cmbUnineg, "SELECT 0 AS idunineg, '(TODAS)' AS descripcion UNION SELECT idunineg, descripcion FROM conUnidadNegocio ORDER BY idunineg",
               "idunineg", "descripcion")
        Nuevo()
    End Sub

    ''' <summary>
    ''' Reads the item with this code into the screen and locks the code box. It returns False,
    ''' leaving the screen as it was, when the code is not numeric or no item has it.
    ''' </summary>
    Public Function Cargar(codigo As String) As Boolean
        Dim it As New ClsItem(StrCon)
        it.coditem = codigo.Trim
        If Not IsNumeric(it.coditem) Then Return False
        ' The code is normalized through Long, so " 007" is looked up as "7". A number beyond the
        ' Long range raises an overflow here.
        it.coditem = CLng(it.coditem).ToString
        If Not it.Leer() Then Return False
        txtCoditem.Text = it.coditem
        txtNomitem.Text = it.nomitem
        txtCtaitem.Text = it.ctaitem
        ' Val tolerates a blank or non-numeric unit, which then selects the value 0, the (TODAS)
        ' row added by the Load query.
        cmbUnineg.SelectedValue = CInt(Val(it.unineg))
        chkActivo.Checked = Val(it.activo) = 1
        txtCoditem.ReadOnly = True
        esNuevo = False
        Return True
    End Function

    Protected Overrides Sub Buscar()
        ' The global is cleared before the dialog, so a value left by an earlier lookup is not
        ' loaded again. Only a positive value after the dialog loads an item.
        retornoInteger = 0
        Using f As New ayuitem
            f.ShowDialog(Me)
        End Using
        If retornoInteger > 0 Then Cargar(retornoInteger.ToString)
    End Sub

    ''' <summary>The chart of accounts of the current year; the account comes back without dashes.</summary>
    Private Sub btnCuenta_Click(sender As Object, e As EventArgs) Handles btnCuenta.Click
        retornoString = ""
        Using f As New ayuPlandeCuentaItem
            ' The Tag carries the current year to the chart-of-accounts helper.
            f.Tag = Today.Year
            f.ShowDialog(Me)
        End Using
        If retornoString <> "" Then txtCtaitem.Text = retornoString
    End Sub

    Protected Overrides Sub Nuevo()
        LimpiarTextos()
        txtCoditem.ReadOnly = False
        esNuevo = True
        Dim it As New ClsItem(StrCon)
        it.NuevoCodigo()
        ' When NuevoCodigo leaves coditem Nothing, the code proposed is 1.
        txtCoditem.Text = If(it.coditem, "1")
        If cmbUnineg.Items.Count > 0 Then cmbUnineg.SelectedIndex = 0
        chkActivo.Checked = True
        txtNomitem.Focus()
    End Sub

    Private Sub txtCoditem_Leave(sender As Object, e As EventArgs) Handles txtCoditem.Leave
        ' Typing an existing code in a new record loads that item instead, which switches the
        ' screen to edit mode. An unknown code leaves the new record as it is.
        If esNuevo AndAlso txtCoditem.Text.Trim <> "" Then Cargar(txtCoditem.Text)
    End Sub

    Protected Overrides Sub Grabar()
        If Falta(txtCoditem, "El código del ítem debe ser un número mayor que cero", True) Then Exit Sub
        If Falta(txtNomitem, "Debe ingresar el nombre del ítem") Then Exit Sub
        Dim it As New ClsItem(StrCon)
        it.coditem = CLng(txtCoditem.Text).ToString
        ' Leer serves as the existence check. On an existing record it also fills the object, and
        ' the next lines overwrite those fields with the screen values.
        If it.Leer() AndAlso esNuevo Then
            Alerta_Msgbox("El código " & it.coditem & " ya existe")
            Exit Sub
        End If
        it.nomitem = txtNomitem.Text.Trim.ToUpper
        it.ctaitem = txtCtaitem.Text.Trim
        ' With no unit selected, the unit stored is 0, the value that stands for every unit.
        it.unineg = CStr(If(cmbUnineg.SelectedValue, 0))
        it.activo = If(chkActivo.Checked, "1", "0")
        If Not it.Grabar() Then Exit Sub
        ' Reloading after the save sets esNuevo False and locks the code, so a second Grabar
        ' updates rather than inserts.
        Cargar(it.coditem)
        Info_Msgbox("Ítem grabado")
    End Sub

    Protected Overrides Sub Borrar()
        If esNuevo Then Exit Sub
        Dim it As New ClsItem(StrCon)
        it.coditem = txtCoditem.Text.Trim
        If Not it.Leer() Then Exit Sub
        ' Usage is checked before the confirmation, so the user is never asked about an item that
        ' cannot be deleted.
        If it.Uso() Then
            Alerta_Msgbox("El ítem no se puede eliminar, está en uso en:" & vbCrLf & "* Comprobantes contables")
            Exit Sub
        End If
        If PreguntaSimple_Msgbox("¿ Elimina el ítem " & it.nomitem & " ?") <> DialogResult.Yes Then Exit Sub
        it.Borrar()
        Nuevo()
    End Sub
End Class
