''' <summary>
''' Units of measure (InvUnidadMedida) over the class Unidades: Buscar through ayuUnidades, Nuevo
''' proposes the next code, Grabar inserts or updates, Borrar is refused while the unit is used
''' (Unidades.Uso lines). Permission nodes 029..034.
''' </summary>
Public Class FrmUnidades
    Inherits FrmMaestroBase

    Friend WithEvents txtCoduni As TextBox
    Friend txtNomuni, txtAbruni As TextBox

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.Name = "FrmUnidades"
        Me.Text = "Unidades de Medida"
        txtCoduni = Texto("txtCoduni", 80, 9)
        txtNomuni = Texto("txtNomuni", 250, 100)
        txtAbruni = Texto("txtAbruni", 80, 50)
        Fila("Código", txtCoduni)
        Fila("Nombre", txtNomuni)
        Fila("Abreviatura", txtAbruni)
        Ajustar()
    End Sub

    ''' <summary>
    ''' On load, permissions are applied from the five nodes, then the screen starts as a new record
    ''' with a proposed code.
    ''' </summary>
    Private Sub FrmUnidades_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        AplicarPermisos("nodo029", "nodo030", "nodo032", "nodo033", "nodo034")
        Nuevo()
    End Sub

    ''' <summary>Reads the unit of the code box into the fields; False when it does not exist.</summary>
    Public Function Cargar(codigo As String) As Boolean
        ' When the code is not found, the method returns before touching any box, so the screen
        ' and esNuevo stay as they were.
        Dim uni As New Unidades(StrCon)
        uni.coduni = codigo.Trim
        If Not uni.Leer() Then Return False
        txtCoduni.Text = uni.coduni
        txtNomuni.Text = uni.nomuni
        txtAbruni.Text = uni.abruni
        txtCoduni.ReadOnly = True
        esNuevo = False
        Return True
    End Function

    Protected Overrides Sub Buscar()
        ' The help window returns its choice in the shared codigouni. Clearing it first means a
        ' cancelled search loads nothing.
        codigouni = ""
        Using f As New ayuUnidades
            f.ShowDialog(Me)
        End Using
        If codigouni IsNot Nothing AndAlso codigouni.Trim <> "" Then Cargar(codigouni)
    End Sub

    Protected Overrides Sub Nuevo()
        LimpiarTextos()
        txtCoduni.ReadOnly = False
        esNuevo = True
        Try
            ' The next code is the highest plus one: with units 1 to 7 it proposes 8, and on an
            ' empty table ISNULL gives 0 + 1 = 1. If the query fails, the box is left blank, and
            ' Grabar then refuses the save.
            txtCoduni.Text = CStr(Valor("SELECT ISNULL(MAX(coduni), 0) + 1 FROM InvUnidadMedida"))
        Catch ex As Exception
            txtCoduni.Text = ""
        End Try
        txtNomuni.Focus()
    End Sub

    ''' <summary>An existing code typed on a new record loads that unit.</summary>
    Private Sub txtCoduni_Leave(sender As Object, e As EventArgs) Handles txtCoduni.Leave
        ' An existing code typed here switches the screen to editing that unit. A code that is not
        ' found stays as a new record.
        If esNuevo AndAlso txtCoduni.Text.Trim <> "" Then Cargar(txtCoduni.Text)
    End Sub

    Protected Overrides Sub Grabar()
        ' OrElse stops before CLng when the text is not numeric. Codes of 0 or below, such as
        ' "-3", are rejected.
        If Not IsNumeric(txtCoduni.Text) OrElse CLng(txtCoduni.Text) <= 0 Then
            Alerta_Msgbox("El código de la unidad debe ser un número mayor que cero")
            txtCoduni.Focus()
            Exit Sub
        End If
        If txtNomuni.Text.Trim = "" Then
            Alerta_Msgbox("Debe ingresar el nombre de la unidad")
            txtNomuni.Focus()
            Exit Sub
        End If
        Dim uni As New Unidades(StrCon)
        ' CLng normalises the typed code, so "007" is looked up and saved as "7".
        uni.coduni = CLng(txtCoduni.Text).ToString
        ' A found code counts as a duplicate only on a new record. When editing, the same read
        ' succeeds and the save goes on as an update.
        If uni.Leer() AndAlso esNuevo Then
            Alerta_Msgbox("El código " & uni.coduni & " ya existe")
            Exit Sub
        End If
        uni.nomuni = txtNomuni.Text.Trim.ToUpper
        uni.abruni = txtAbruni.Text.Trim.ToUpper
        uni.Grabar()
        ' Reloading shows the stored upper-case values and leaves the screen in edit mode.
        Cargar(uni.coduni)
        Info_Msgbox("Unidad grabada")
    End Sub

    Protected Overrides Sub Borrar()
        If esNuevo Then Exit Sub
        Dim uni As New Unidades(StrCon)
        uni.coduni = txtCoduni.Text.Trim
        If Not uni.Leer() Then Exit Sub
        ' Uso returns the places that use the unit as text, and an empty string means it is free.
        Dim uso As String = uni.Uso(0)
        If uso <> "" Then
            Alerta_Msgbox("La unidad no se puede eliminar, está en uso en:" & vbCrLf & uso)
            Exit Sub
        End If
        If PreguntaSimple_Msgbox("¿ Elimina la unidad " & uni.nomuni & " ?") <> DialogResult.Yes Then Exit Sub
        uni.Borrar()
        Nuevo()
    End Sub

    Protected Overrides Sub Imprimir()
        FrmCrystalReport.Mostrar("Listado de Unidades de Medida", New CachedCrpListadoUnidadesMed)
    End Sub
End Class
