''' <summary>
''' Lines of articles (InvFamilia) over the class Familias, which the sublines and articles hang
''' from: Buscar through ayuFamilias, Grabar inserts or updates, Borrar is refused while the line
''' is used (Familias.FamEnUso). Permission nodes of the Sublíneas entry.
''' </summary>
Public Class FrmFamilias
    Inherits FrmMaestroBase

    ''' <summary>
    ''' Maintains article lines through the Familias class, with esNuevo recording whether the form
    ''' holds an unsaved code. Load applies permissions and opens a blank record. Buscar and leaving
    ''' the code box in new mode bring an existing code in through Cargar. Grabar validates, saves
    ''' the line with code and name in uppercase, then reloads it. Borrar refuses a line that is
    ''' still in use and asks for confirmation first.
    ''' </summary>
    Friend WithEvents txtCodfam As TextBox
    Friend txtNomfam, txtCtacontable, txtCtaexistencias As TextBox
    Friend chkFacturable, chkControlstock, chkExento As CheckBox

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.Name = "FrmFamilias"
        Me.Text = "Líneas"
        txtCodfam = Texto("txtCodfam", 80, 10)
        txtNomfam = Texto("txtNomfam", 250, 100)
        txtCtacontable = Texto("txtCtacontable", 120, 20)
        txtCtaexistencias = Texto("txtCtaexistencias", 120, 20)
        chkFacturable = New CheckBox With {.Text = "Facturable", .AutoSize = True, .Checked = True}
        chkControlstock = New CheckBox With {.Text = "Controla stock", .AutoSize = True, .Checked = True}
        chkExento = New CheckBox With {.Text = "Exento", .AutoSize = True}
        Fila("Código", txtCodfam)
        Fila("Nombre", txtNomfam)
        Fila("", chkFacturable, chkControlstock, chkExento)
        Fila("Cuenta contable", txtCtacontable)
        Fila("Cuenta existencias", txtCtaexistencias)
        Ajustar()
    End Sub

    Private Sub FrmFamilias_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        AplicarPermisos("nodo042", "nodo043", "nodo045", "nodo046", "")
        BtnImprimir.Enabled = False
        ' The form starts in new-record mode with default checkbox values.
        Nuevo()
    End Sub

    ''' <summary>
    ''' Returns False and leaves the form unchanged when the code is not found; on success it locks
    ''' the code and clears esNuevo, so Grabar updates instead of inserting.
    ''' </summary>
    Public Function Cargar(codigo As String) As Boolean
        Dim fam As New Familias(StrCon)
        fam.codfam = codigo.Trim
        If Not fam.Leer() Then Return False
        txtCodfam.Text = fam.codfam
        txtNomfam.Text = fam.nomfam
        chkFacturable.Checked = fam.facturable = 1
        chkControlstock.Checked = fam.controlstock = 1
        chkExento.Checked = fam.exento = 1
        txtCtacontable.Text = fam.ctacontable
        txtCtaexistencias.Text = fam.ctaexistencias
        txtCodfam.ReadOnly = True
        esNuevo = False
        Return True
    End Function

    Protected Overrides Sub Buscar()
        ' Cleared first so a code from an earlier search is not reloaded if the dialog sets none.
        codigofam = ""
        Using f As New ayuFamilias
            f.ShowDialog(Me)
        End Using
        If codigofam IsNot Nothing AndAlso codigofam.Trim <> "" Then Cargar(codigofam)
    End Sub

    Protected Overrides Sub Nuevo()
        LimpiarTextos()
        chkFacturable.Checked = True
        chkControlstock.Checked = True
        chkExento.Checked = False
        txtCodfam.ReadOnly = False
        esNuevo = True
        txtCodfam.Focus()
    End Sub

    Private Sub txtCodfam_Leave(sender As Object, e As EventArgs) Handles txtCodfam.Leave
        ' Typing a code that already exists switches the form to editing that record.
        If esNuevo AndAlso txtCodfam.Text.Trim <> "" Then Cargar(txtCodfam.Text)
    End Sub

    Protected Overrides Sub Grabar()
        If txtCodfam.Text.Trim = "" OrElse txtNomfam.Text.Trim = "" Then
            Alerta_Msgbox("Debe ingresar el código y el nombre de la línea")
            Exit Sub
        End If
        Dim fam As New Familias(StrCon)
        fam.codfam = txtCodfam.Text.Trim.ToUpper
        ' Duplicates are refused only in new mode; in edit mode the successful read is followed by
        ' an overwrite.
        If fam.Leer() AndAlso esNuevo Then
            Alerta_Msgbox("El código " & fam.codfam & " ya existe")
            Exit Sub
        End If
        fam.nomfam = txtNomfam.Text.Trim.ToUpper
        fam.facturable = If(chkFacturable.Checked, 1, 0)
        fam.controlstock = If(chkControlstock.Checked, 1, 0)
        fam.exento = If(chkExento.Checked, 1, 0)
        fam.ctacontable = txtCtacontable.Text.Trim
        fam.ctaexistencias = txtCtaexistencias.Text.Trim
        fam.ctaproductoterminado = ""
        fam.Grabar()
        ' Reloading leaves the form in edit mode with the stored values.
        Cargar(fam.codfam)
        Info_Msgbox("Línea grabada")
    End Sub

    Protected Overrides Sub Borrar()
        ' With no loaded record there is nothing to delete.
        If esNuevo Then Exit Sub
        Dim fam As New Familias(StrCon)
        fam.codfam = txtCodfam.Text.Trim
        If Not fam.Leer() Then Exit Sub
        If fam.FamEnUso() Then
            Alerta_Msgbox("La línea no se puede eliminar, tiene artículos")
            Exit Sub
        End If
        If PreguntaSimple_Msgbox("¿ Elimina la línea " & fam.nomfam & " ?") <> DialogResult.Yes Then Exit Sub
        fam.Borrar()
        Nuevo()
    End Sub
End Class
