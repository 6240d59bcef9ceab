''' <summary>
''' Warehouses, menu "Ubicaciones de Almacén" (InvBodega) over the class Bodega: Buscar through
''' ayuBodegas, Nuevo proposes the next code, Grabar inserts or updates the name, Borrar is refused
''' while the warehouse is used (Bodega.Uso lines). Permission nodes 035..040.
''' </summary>
Public Class FrmBodegas
    Inherits FrmMaestroBase

    Friend WithEvents txtCodbod As TextBox
    Friend txtNombod As TextBox

    ''' <summary>
    ''' Load calls Nuevo once the permissions are applied, so the form always opens on a blank
    ''' record with a proposed code.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.Name = "FrmBodegas"
        Me.Text = "Ubicaciones de Almacén"
        txtCodbod = Texto("txtCodbod", 80, 9)
        txtNombod = Texto("txtNombod", 250, 100)
        Fila("Código", txtCodbod)
        Fila("Nombre", txtNombod)
        Ajustar()
    End Sub

    Private Sub FrmBodegas_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        AplicarPermisos("nodo035", "nodo036", "nodo038", "nodo039", "nodo040")
        Nuevo()
    End Sub

    ''' <summary>
    ''' Returns False and leaves the boxes untouched when no warehouse has that code. On success it
    ''' locks the code and clears esNuevo, so Grabar then updates and Borrar is allowed.
    ''' </summary>
    Public Function Cargar(codigo As String) As Boolean
        Dim bod As New Bodega(StrCon)
        bod.codbod = codigo.Trim
        If Not bod.Leer() Then Return False
        txtCodbod.Text = bod.codbod
        txtNombod.Text = bod.nombod
        txtCodbod.ReadOnly = True
        esNuevo = False
        Return True
    End Function

    Protected Overrides Sub Buscar()
        ' It is cleared before the dialog, so a dialog closed without a choice leaves it empty and
        ' nothing is loaded.
        codigobod = ""
        Using f As New ayuBodegas
            f.ShowDialog(Me)
        End Using
        If codigobod IsNot Nothing AndAlso codigobod.Trim <> "" Then Cargar(codigobod)
    End Sub

    Protected Overrides Sub Nuevo()
        LimpiarTextos()
        txtCodbod.ReadOnly = False
        esNuevo = True
        Try
            ' Proposes the highest code plus one, e.g. codes up to 7 give 8; an empty table gives
            ' 1. Any query failure leaves the code blank for the user to type.
            txtCodbod.Text = CStr(Valor("SELECT ISNULL(MAX(codbod), 0) + 1 FROM InvBodega"))
        Catch ex As Exception
            txtCodbod.Text = ""
        End Try
        txtNombod.Focus()
    End Sub

    Private Sub txtCodbod_Leave(sender As Object, e As EventArgs) Handles txtCodbod.Leave
        ' While the record is new, typing a code that already exists loads that warehouse and
        ' switches to edit mode.
        If esNuevo AndAlso txtCodbod.Text.Trim <> "" Then Cargar(txtCodbod.Text)
    End Sub

    Protected Overrides Sub Grabar()
        ' IsNumeric runs first, so CLng never sees text like "abc"; "0" and negatives are also
        ' refused.
        If Not IsNumeric(txtCodbod.Text) OrElse CLng(txtCodbod.Text) <= 0 Then
            Alerta_Msgbox("El código de la bodega debe ser un número mayor que cero")
            txtCodbod.Focus()
            Exit Sub
        End If
        If txtNombod.Text.Trim = "" Then
            Alerta_Msgbox("Debe ingresar el nombre de la bodega")
            txtNombod.Focus()
            Exit Sub
        End If
        Dim bod As New Bodega(StrCon)
        ' The code is normalised through CLng, e.g. " 007" becomes "7", so the lookup and the save
        ' use the same form.
        bod.codbod = CLng(txtCodbod.Text).ToString
        ' A code that already exists blocks the save only for a new record; in edit mode the same
        ' read is expected and the row is updated.
        If bod.Leer() AndAlso esNuevo Then
            Alerta_Msgbox("El código " & bod.codbod & " ya existe")
            Exit Sub
        End If
        bod.nombod = txtNombod.Text.Trim.ToUpper
        bod.Grabar()
        ' Reloading puts the form in edit mode with the saved code locked.
        Cargar(bod.codbod)
        Info_Msgbox("Bodega grabada")
    End Sub

    Protected Overrides Sub Borrar()
        ' An unsaved record has nothing in the table to delete.
        If esNuevo Then Exit Sub
        Dim bod As New Bodega(StrCon)
        bod.codbod = txtCodbod.Text.Trim
        If Not bod.Leer() Then Exit Sub
        ' An empty result means no use was found; any text lists the places that use it and blocks
        ' the delete.
        Dim uso As String = bod.Uso(0)
        If uso <> "" Then
            Alerta_Msgbox("La bodega no se puede eliminar, está en uso en:" & vbCrLf & uso)
            Exit Sub
        End If
        If PreguntaSimple_Msgbox("¿ Elimina la bodega " & bod.nombod & " ?") <> DialogResult.Yes Then Exit Sub
        bod.Borrar()
        ' After a delete the form returns to a new record with the next code proposed.
        Nuevo()
    End Sub

    Protected Overrides Sub Imprimir()
        FrmCrystalReport.Mostrar("Listado de Bodegas", New CachedCrpListaBodega)
    End Sub
End Class
