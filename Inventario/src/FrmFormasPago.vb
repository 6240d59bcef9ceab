''' <summary>
''' Payment terms (VenCondicionPago) over the class FormaPago: Buscar through AyuFormaPago, Nuevo
''' proposes the next code, Grabar inserts or updates (the type is the electronic document's payment
''' form less one: 0 cash, 1 credit, 2 free), Borrar is refused while the term is used
''' (FormaPago.Uso lines), Imprimir shows the payment terms listing.
''' </summary>
Public Class FrmFormasPago
    Inherits FrmMaestroBase

    Friend WithEvents txtCodpag As TextBox
    Friend txtNompag, txtCandia, txtComent, txtCuenta, txtCuenta2 As TextBox
    Friend cmbTippag As ComboBox

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.Name = "FrmFormasPago"
        Me.Text = "Formas de Pago"
        txtCodpag = Texto("txtCodpag", 80, 9)
        txtNompag = Texto("txtNompag", 250, 100)
        txtCandia = Texto("txtCandia", 60, 5)
        cmbTippag = New ComboBox With {.Name = "cmbTippag", .Width = 120, .DropDownStyle = ComboBoxStyle.DropDownList}
        cmbTippag.Items.AddRange(New Object() {"CONTADO", "CRÉDITO", "SIN COSTO"})
        txtComent = Texto("txtComent", 300, 255)
        txtCuenta = Texto("txtCuenta", 120, 30)
        txtCuenta2 = Texto("txtCuenta2", 120, 30)
        Fila("Código", txtCodpag)
        Fila("Nombre", txtNompag)
        Fila("Días", txtCandia)
        Fila("Tipo de pago", cmbTippag)
        Fila("Comentario", txtComent)
        Fila("Cuenta contable", txtCuenta)
        Fila("Cuenta contable 2", txtCuenta2)
        Ajustar()
    End Sub

    Private Sub FrmFormasPago_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Nuevo()
    End Sub

    ''' <summary>
    ''' Loads a stored term into the form and returns False, leaving the fields untouched, when the
    ''' code is not numeric or no row is found. The code is shown through CLng, so a stored "007"
    ''' appears as "7". A successful load locks the code box and clears esNuevo, so a later Grabar
    ''' works on this existing record.
    ''' </summary>
    Public Function Cargar(codigo As String) As Boolean
        Dim fp As New FormaPago(StrCon)
        fp.codpag = codigo.Trim
        If Not IsNumeric(fp.codpag) OrElse Not fp.Leer() Then Return False
        txtCodpag.Text = CLng(fp.codpag).ToString
        txtNompag.Text = fp.nompag
        txtCandia.Text = fp.candia
        ' The stored tippag is mapped back to the combo index, so "1" selects CRÉDITO. Any value
        ' outside 0 to 2, such as "5" or "-1", falls back to index 0 (CONTADO).
        cmbTippag.SelectedIndex = If(Val(fp.tippag) >= 0 AndAlso Val(fp.tippag) < cmbTippag.Items.Count, CInt(Val(fp.tippag)), 0)
        txtComent.Text = fp.coment
        txtCuenta.Text = fp.cuentacontable
        txtCuenta2.Text = fp.cuentacontable2
        txtCodpag.ReadOnly = True
        esNuevo = False
        Return True
    End Function

    Protected Overrides Sub Buscar()
        ' The shared codigopag is cleared before the lookup, so a cancelled dialog leaves it empty
        ' and nothing is loaded.
        codigopag = ""
        Using f As New AyuFormaPago
            f.ShowDialog(Me)
        End Using
        If codigopag IsNot Nothing AndAlso codigopag.Trim <> "" Then Cargar(codigopag)
    End Sub

    Protected Overrides Sub Nuevo()
        LimpiarTextos()
        txtCodpag.ReadOnly = False
        esNuevo = True
        Try
            ' Proposes the next free code. With a highest code of 12 it proposes 13, and on an
            ' empty table ISNULL makes it 1. If the query fails, the box is left blank for the
            ' user to fill in.
            txtCodpag.Text = CStr(Valor("SELECT ISNULL(MAX(codpag), 0) + 1 FROM VenCondicionPago"))
        Catch ex As Exception
            txtCodpag.Text = ""
        End Try
        txtCandia.Text = "0"
        cmbTippag.SelectedIndex = 0
        txtNompag.Focus()
    End Sub

    Private Sub txtCodpag_Leave(sender As Object, e As EventArgs) Handles txtCodpag.Leave
        ' In new mode, typing a code that already exists switches the form to editing that record,
        ' because Cargar clears esNuevo. An unknown code keeps the form in new mode.
        If esNuevo AndAlso txtCodpag.Text.Trim <> "" Then Cargar(txtCodpag.Text)
    End Sub

    Protected Overrides Sub Grabar()
        If Falta(txtCodpag, "El código de la forma de pago debe ser un número mayor que cero", True) Then Exit Sub
        If Falta(txtNompag, "Debe ingresar el nombre de la forma de pago") Then Exit Sub
        If Not IsNumeric(txtCandia.Text) Then
            Alerta_Msgbox("Debe ingresar la cantidad de días")
            txtCandia.Focus()
            Exit Sub
        End If
        Dim fp As New FormaPago(StrCon)
        ' The code is normalized the same way Cargar shows it, so "07" is looked up and saved as
        ' "7".
        fp.codpag = CLng(txtCodpag.Text).ToString
        ' Leer runs first in both modes. A hit is refused only for a new record; when editing, it
        ' just finds the record being saved.
        If fp.Leer() AndAlso esNuevo Then
            Alerta_Msgbox("El código " & fp.codpag & " ya existe")
            Exit Sub
        End If
        ' A single timestamp is used for the creation and modification stamps, so a new record
        ' gets equal fecing and fecmod.
        Dim ahora As String = Format(Now, "dd-MM-yyyy HH:mm:ss")
        If esNuevo Then
            fp.loging = login_id
            fp.fecing = ahora
        End If
        fp.logmod = login_id
        fp.fecmod = ahora
        fp.nompag = txtNompag.Text.Trim.ToUpper
        fp.candia = CInt(txtCandia.Text).ToString
        ' The combo index itself is stored as tippag; Cargar maps it back to the combo.
        fp.tippag = cmbTippag.SelectedIndex.ToString
        fp.coment = txtComent.Text.Trim
        fp.cuentacontable = txtCuenta.Text.Trim
        fp.cuentacontable2 = txtCuenta2.Text.Trim
        fp.Grabar()
        ' Reloading from the saved code puts the form in edit mode, so a second Grabar does not
        ' report the code as a duplicate.
        Cargar(fp.codpag)
        Info_Msgbox("Forma de pago grabada")
    End Sub

    Protected Overrides Sub Borrar()
        ' A record that was never saved has nothing to delete.
        If esNuevo Then Exit Sub
        Dim fp As New FormaPago(StrCon)
        fp.codpag = txtCodpag.Text.Trim
        If Not fp.Leer() Then Exit Sub
        Dim uso As String = fp.Uso()
        If uso <> "" Then
            Alerta_Msgbox("La forma de pago no se puede eliminar, está en uso en:" & vbCrLf & uso)
            Exit Sub
        End If
        If PreguntaSimple_Msgbox("¿ Elimina la forma de pago " & fp.nompag & " ?") <> DialogResult.Yes Then Exit Sub
        fp.Borrar()
        ' After deleting, the form resets to a new record with the next proposed code.
        Nuevo()
    End Sub

    Protected Overrides Sub Imprimir()
        FrmCrystalReport.Mostrar("Listado de Formas de Pago", New CachedCrpListaFormasPago)
    End Sub
End Class
