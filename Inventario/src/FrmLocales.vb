''' <summary>
''' Stores (VenLocales) over the class ClsLocales: Buscar through the list of stores, Nuevo
''' proposes the next code, Grabar inserts or updates, Borrar is refused while a seller belongs to
''' the store.
''' </summary>
Public Class FrmLocales
    Inherits FrmMaestroBase

    Friend WithEvents txtCodloc As TextBox
    Friend txtNomloc, txtEncargado As TextBox

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.Name = "FrmLocales"
        Me.Text = "Locales"
        txtCodloc = Texto("txtCodloc", 80, 9)
        txtNomloc = Texto("txtNomloc", 250, 100)
        txtEncargado = Texto("txtEncargado", 250, 100)
        Fila("Código", txtCodloc)
        Fila("Nombre", txtNomloc)
        Fila("Encargado", txtEncargado)
        Ajustar()
    End Sub

    Private Sub FrmLocales_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        BtnImprimir.Enabled = False
        Nuevo()
    End Sub

    ''' <summary>
    ''' Loads the store into the screen and locks the code. It returns False when the code is not
    ''' numeric or no store has it. The code shown goes through Long, so "007" shows as 7.
    ''' </summary>
    Public Function Cargar(codigo As String) As Boolean
        Dim loc As New ClsLocales(StrCon)
        loc.codloc = codigo.Trim
        If Not IsNumeric(loc.codloc) OrElse Not loc.Leer() Then Return False
        txtCodloc.Text = CLng(loc.codloc).ToString
        txtNomloc.Text = loc.nomloc
        txtEncargado.Text = loc.encargado
        txtCodloc.ReadOnly = True
        esNuevo = False
        Return True
    End Function

    Protected Overrides Sub Buscar()
        ' An empty result, with no store chosen, loads nothing.
        Dim cod As String = AyuTabla.Buscar(Me, "Locales", "SELECT codloc AS Código, nomloc AS Nombre FROM VenLocales ORDER BY codloc")
        If cod <> "" Then Cargar(cod)
    End Sub

    Protected Overrides Sub Nuevo()
        LimpiarTextos()
        txtCodloc.ReadOnly = False
        esNuevo = True
        Try
            ' The next code is the highest plus one, or 1 on an empty table. If the query fails,
            ' the box is left empty for the user to type the code.
            txtCodloc.Text = CStr(Valor("SELECT ISNULL(MAX(codloc), 0) + 1 FROM VenLocales"))
        Catch ex As Exception
            txtCodloc.Text = ""
        End Try
        txtNomloc.Focus()
    End Sub

    Private Sub txtCodloc_Leave(sender As Object, e As EventArgs) Handles txtCodloc.Leave
        ' Typing an existing code in a new record loads that store and switches to edit mode.
        If esNuevo AndAlso txtCodloc.Text.Trim <> "" Then Cargar(txtCodloc.Text)
    End Sub

    Protected Overrides Sub Grabar()
        If Falta(txtCodloc, "El código del local debe ser un número mayor que cero", True) Then Exit Sub
        If Falta(txtNomloc, "Debe ingresar el nombre del local") Then Exit Sub
        Dim loc As New ClsLocales(StrCon)
        loc.codloc = CLng(txtCodloc.Text).ToString
        ' An existing code is refused only for a new record. While editing, Leer just confirms the
        ' row before the update.
        If loc.Leer() AndAlso esNuevo Then
            Alerta_Msgbox("El código " & loc.codloc & " ya existe")
            Exit Sub
        End If
        loc.nomloc = txtNomloc.Text
        loc.encargado = txtEncargado.Text
        loc.Grabar()
        Cargar(loc.codloc)
        Info_Msgbox("Local grabado")
    End Sub

    Protected Overrides Sub Borrar()
        If esNuevo Then Exit Sub
        Dim loc As New ClsLocales(StrCon)
        loc.codloc = txtCodloc.Text.Trim
        If Not loc.Leer() Then Exit Sub
        ' A store referenced by any seller in VenVendedores cannot be removed.
        If CInt(Valor("SELECT COUNT(*) FROM VenVendedores WHERE codloc = @l", "@l", CInt(loc.codloc))) > 0 Then
            Alerta_Msgbox("El local no se puede eliminar, está en uso en:" & vbCrLf & "* Vendedores")
            Exit Sub
        End If
        loc.Borrar()
        ' Leer runs again after Borrar. The screen is cleared only when the store is really gone;
        ' otherwise it keeps showing the record.
        If Not loc.Leer() Then Nuevo()
    End Sub
End Class
