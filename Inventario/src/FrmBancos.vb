''' <summary>
''' Banks (conBancos) over the class Bancos: Buscar through ayuBancos, Grabar inserts or updates,
''' Borrar is refused while a customer or supplier pays through the bank (conCtacte.bancopago),
''' Imprimir shows the bank listing.
''' </summary>
Public Class FrmBancos
    Inherits FrmMaestroBase

    ''' <summary>
    ''' Only the code box declares WithEvents, because txtCodban_Leave handles its Leave event.
    ''' </summary>
    Friend WithEvents txtCodban As TextBox
    Friend txtNomban, txtCodsbif As TextBox

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.Name = "FrmBancos"
        Me.Text = "Bancos"
        txtCodban = Texto("txtCodban", 80, 10)
        txtNomban = Texto("txtNomban", 250, 100)
        txtCodsbif = Texto("txtCodsbif", 80, 10)
        Fila("Código", txtCodban)
        Fila("Nombre", txtNomban)
        Fila("Código SBIF", txtCodsbif)
        Ajustar()
    End Sub

    Private Sub FrmBancos_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Nuevo()
    End Sub

    ''' <summary>
    ''' Upper-cases the code before reading, and returns False without touching the form when the
    ''' bank does not exist. On success it fills the boxes, locks the code and leaves new mode.
    ''' </summary>
    Public Function Cargar(codigo As String) As Boolean
        Dim ban As New Bancos(StrCon)
        ban.codban = codigo.Trim.ToUpper
        If Not ban.Leer() Then Return False
        txtCodban.Text = ban.codban
        txtNomban.Text = ban.nomban
        txtCodsbif.Text = ban.codsbif
        txtCodban.ReadOnly = True
        esNuevo = False
        Return True
    End Function

    Protected Overrides Sub Buscar()
        ' Cleared before the dialog so that an earlier search's code is not loaded when nothing is
        ' picked.
        codigoban = ""
        Using f As New ayuBancos
            f.ShowDialog(Me)
        End Using
        If codigoban IsNot Nothing AndAlso codigoban.Trim <> "" Then Cargar(codigoban)
    End Sub

    Protected Overrides Sub Nuevo()
        LimpiarTextos()
        txtCodban.ReadOnly = False
        esNuevo = True
        txtCodban.Focus()
    End Sub

    Private Sub txtCodban_Leave(sender As Object, e As EventArgs) Handles txtCodban.Leave
        ' A code typed in new mode that already exists switches the form to editing that bank; an
        ' unknown code stays new.
        If esNuevo AndAlso txtCodban.Text.Trim <> "" Then Cargar(txtCodban.Text)
    End Sub

    Protected Overrides Sub Grabar()
        If Falta(txtCodban, "Debe ingresar el código del banco") Then Exit Sub
        If Falta(txtNomban, "Debe ingresar el nombre del banco") Then Exit Sub
        Dim ban As New Bancos(StrCon)
        ban.codban = txtCodban.Text.Trim.ToUpper
        ' Leer always runs, so in edit mode an existing bank is updated by Grabar; only a new
        ' entry with a taken code is refused.
        If ban.Leer() AndAlso esNuevo Then
            Alerta_Msgbox("El código " & ban.codban & " ya existe")
            Exit Sub
        End If
        ban.nomban = txtNomban.Text.Trim.ToUpper
        ban.codsbif = txtCodsbif.Text.Trim
        ban.Grabar()
        ' Reloading shows the saved, upper-cased values in edit mode.
        Cargar(ban.codban)
        Info_Msgbox("Banco grabado")
    End Sub

    Protected Overrides Sub Borrar()
        If esNuevo Then Exit Sub
        Dim ban As New Bancos(StrCon)
        ban.codban = txtCodban.Text.Trim
        If Not ban.Leer() Then Exit Sub
        ' Any customer or supplier row paying through this bank blocks deletion before the user is
        ' asked.
        If CInt(Valor("SELECT COUNT(*) FROM conCtacte WHERE bancopago = @b", "@b", ban.codban)) > 0 Then
            Alerta_Msgbox("El banco no se puede eliminar, está en uso en:" & vbCrLf & "* Clientes y Proveedores")
            Exit Sub
        End If
        If PreguntaSimple_Msgbox("¿ Elimina el banco " & ban.nomban & " ?") <> DialogResult.Yes Then Exit Sub
        ban.Borrar()
        Nuevo()
    End Sub

    Protected Overrides Sub Imprimir()
        FrmCrystalReport.Mostrar("Listado de Bancos", New CachedcrpListadoBancos)
    End Sub
End Class
