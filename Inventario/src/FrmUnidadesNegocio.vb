''' <summary>
''' Business units, the cost centres of the documents (conUnidadNegocio) over the class UniNeg:
''' Buscar through ayuCentroCosto (active units), Nuevo proposes the next code, Grabar inserts or
''' updates, Borrar is refused while the unit is used (UniNeg.Uso lines), Imprimir shows the
''' business unit listing.
''' </summary>
Public Class FrmUnidadesNegocio
    Inherits FrmMaestroBase

    Friend WithEvents txtCodcen As TextBox
    Friend txtNomcen, txtComent, txtCtacontable As TextBox
    Friend chkActivo As CheckBox
    ''' <summary>The analysis of the unit read, kept as it was (no field of this screen sets it).</summary>
    Private _tipoAnalisis, _analisis As String

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.Name = "FrmUnidadesNegocio"
        Me.Text = "Unidades de Negocio"
        txtCodcen = Texto("txtCodcen", 80, 9)
        txtNomcen = Texto("txtNomcen", 250, 100)
        txtComent = Texto("txtComent", 300, 255)
        txtCtacontable = Texto("txtCtacontable", 120, 30)
        chkActivo = New CheckBox With {.Name = "chkActivo", .Text = "Activa", .AutoSize = True}
        Fila("Código", txtCodcen)
        Fila("Nombre", txtNomcen)
        Fila("Comentario", txtComent)
        Fila("Cuenta contable", txtCtacontable)
        Fila("", chkActivo)
        Ajustar()
    End Sub

    Private Sub FrmUnidadesNegocio_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Nuevo()
    End Sub

    Public Function Cargar(codigo As String) As Boolean
        Dim un As New UniNeg(StrCon)
        un.codcen = codigo.Trim
        ' OrElse skips the read for non-numeric codes, so typing letters on a new record just
        ' leaves the screen as it is.
        If Not IsNumeric(un.codcen) OrElse Not un.Leer() Then Return False
        ' The code is shown normalised, so a stored "05" appears as "5".
        txtCodcen.Text = CLng(un.codcen).ToString
        txtNomcen.Text = un.nomcen
        txtComent.Text = un.coment
        txtCtacontable.Text = un.ctacontable
        ' The box is checked only when activo evaluates to 1. Any other value, including empty,
        ' leaves it unchecked.
        chkActivo.Checked = Val(un.activo) = 1
        ' If() turns a Nothing value into "0", so Grabar never writes Nothing back for these two
        ' fields.
        _tipoAnalisis = If(un.tipoAnalisis, "0")
        _analisis = If(un.Analisis, "0")
        txtCodcen.ReadOnly = True
        esNuevo = False
        Return True
    End Function

    Protected Overrides Sub Buscar()
        ' Cleared before the help opens, so a cancelled search does not load a previous choice.
        codigocen = ""
        Using f As New ayuCentroCosto
            f.ShowDialog(Me)
        End Using
        If codigocen IsNot Nothing AndAlso codigocen.Trim <> "" Then Cargar(codigocen)
    End Sub

    Protected Overrides Sub Nuevo()
        LimpiarTextos()
        txtCodcen.ReadOnly = False
        esNuevo = True
        ' A new unit starts with both analysis fields at "0" and marked active.
        _tipoAnalisis = "0"
        _analisis = "0"
        chkActivo.Checked = True
        Try
            ' The next code is the highest idunineg plus one, or 1 when the table is empty. If the
            ' query fails, the box is left blank.
            txtCodcen.Text = CStr(Valor("SELECT ISNULL(MAX(idunineg), 0) + 1 FROM conUnidadNegocio"))
        Catch ex As Exception
            txtCodcen.Text = ""
        End Try
        txtNomcen.Focus()
    End Sub

    Private Sub txtCodcen_Leave(sender As Object, e As EventArgs) Handles txtCodcen.Leave
        If esNuevo AndAlso txtCodcen.Text.Trim <> "" Then Cargar(txtCodcen.Text)
    End Sub

    Protected Overrides Sub Grabar()
        If Falta(txtCodcen, "El código de la unidad de negocio debe ser un número mayor que cero", True) Then Exit Sub
        If Falta(txtNomcen, "Debe ingresar el nombre de la unidad de negocio") Then Exit Sub
        Dim un As New UniNeg(StrCon)
        ' CLng depends on the code check above having let through only a number, and it normalises
        ' "05" to "5".
        un.codcen = CLng(txtCodcen.Text).ToString
        ' As in Unidades, a code that is found is refused only for a new record. For an existing
        ' one, it is updated.
        If un.Leer() AndAlso esNuevo Then
            Alerta_Msgbox("El código " & un.codcen & " ya existe")
            Exit Sub
        End If
        un.nomcen = txtNomcen.Text.Trim.ToUpper
        un.coment = txtComent.Text.Trim
        un.ctacontable = txtCtacontable.Text.Trim
        un.activo = If(chkActivo.Checked, "1", "0")
        ' The analysis values kept by Cargar, or "0" for a new unit, are written back unchanged.
        un.tipoAnalisis = _tipoAnalisis
        un.Analisis = _analisis
        ' When Grabar reports failure, the screen keeps the typed values and shows no success
        ' message.
        If Not un.Grabar() Then Exit Sub
        Cargar(un.codcen)
        Info_Msgbox("Unidad de negocio grabada")
    End Sub

    Protected Overrides Sub Borrar()
        If esNuevo Then Exit Sub
        Dim un As New UniNeg(StrCon)
        un.codcen = txtCodcen.Text.Trim
        If Not un.Leer() Then Exit Sub
        ' Deletion is allowed only when Uso returns an empty string.
        Dim uso As String = un.Uso()
        If uso <> "" Then
            Alerta_Msgbox("La unidad de negocio no se puede eliminar, está en uso en:" & vbCrLf & uso)
            Exit Sub
        End If
        If PreguntaSimple_Msgbox("¿ Elimina la unidad de negocio " & un.nomcen & " ?") <> DialogResult.Yes Then Exit Sub
        un.Borrar()
        Nuevo()
    End Sub

    Protected Overrides Sub Imprimir()
        FrmCrystalReport.Mostrar("Listado de Unidades de Negocio", New CachedCrpListaCentroCosto)
    End Sub
End Class
