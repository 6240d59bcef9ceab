''' <summary>
''' Sublines (InvSubFamilia) of a line (InvFamilia) over the classes SubFamilias and Familias, with
''' the four accounting accounts (the text NULL leaves an account empty), each picked from the chart
''' of accounts of the year with ayuPlandeCuentaItem (its button or F2). Buscar through
''' ayuSubFamilias limited to the chosen line (ayuFamilias), Nuevo proposes the next code of the
''' line, Borrar is refused while articles use the subline (SubEnUso). Permission nodes 042..047.
''' </summary>
Public Class FrmSubFamilias
    Inherits FrmMaestroBase

    ''' <summary>
    ''' txtCodfam and txtCodsub together form the key of a subline. Cargar makes both read-only and
    ''' Nuevo makes them editable again, so an unlocked key means a new record is being typed.
    ''' </summary>
    Friend WithEvents txtCodfam, txtCodsub As TextBox
    ''' <summary>
    ''' The four account buttons share one Click handler, and the four boxes share one KeyDown
    ''' handler. Each finds its partner by swapping the "Btn" and "txt" prefixes, so a button and
    ''' its box must keep the same suffix.
    ''' </summary>
    Friend WithEvents BtnFamilia, BtnCtacontable, BtnCtaproductoterminado, BtnCtaexistencias, BtnCtamateriaprima As Button
    Friend lblNomfam As Label
    Friend txtNomsub As TextBox
    Friend WithEvents txtCtacontable, txtCtaproductoterminado, txtCtaexistencias, txtCtamateriaprima As TextBox

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.Name = "FrmSubFamilias"
        Me.Text = "Sublíneas"
        txtCodfam = Texto("txtCodfam", 60, 50)
        BtnFamilia = Lupa("BtnFamilia")
        lblNomfam = Etiqueta("lblNomfam", 200)
        txtCodsub = Texto("txtCodsub", 60, 50)
        txtNomsub = Texto("txtNomsub", 290, 100)
        txtCtacontable = Texto("txtCtacontable", 120, 30)
        txtCtaproductoterminado = Texto("txtCtaproductoterminado", 120, 30)
        txtCtaexistencias = Texto("txtCtaexistencias", 120, 30)
        txtCtamateriaprima = Texto("txtCtamateriaprima", 120, 30)
        BtnCtacontable = Lupa("BtnCtacontable")
        BtnCtaproductoterminado = Lupa("BtnCtaproductoterminado")
        BtnCtaexistencias = Lupa("BtnCtaexistencias")
        BtnCtamateriaprima = Lupa("BtnCtamateriaprima")
        Fila("Línea", txtCodfam, BtnFamilia, lblNomfam)
        Fila("Código", txtCodsub)
        Fila("Nombre", txtNomsub)
        Fila("Cuenta contable", txtCtacontable, BtnCtacontable)
        Fila("Cuenta prod. terminado", txtCtaproductoterminado, BtnCtaproductoterminado)
        Fila("Cuenta existencias", txtCtaexistencias, BtnCtaexistencias)
        Fila("Cuenta materia prima", txtCtamateriaprima, BtnCtamateriaprima)
        Ajustar()
    End Sub

    ''' <summary>
    ''' The form starts in new-record mode, so the key fields are editable as soon as it opens.
    ''' </summary>
    Private Sub FrmSubFamilias_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        AplicarPermisos("nodo042", "nodo043", "nodo045", "nodo046", "nodo047")
        Nuevo()
    End Sub

    ''' <summary>Shows the name of the line typed; False when it does not exist.</summary>
    Private Function LeerFamilia() As Boolean
        ' The label is cleared before any check, so a blank or unknown line leaves no name from a
        ' previous lookup.
        lblNomfam.Text = ""
        If txtCodfam.Text.Trim = "" Then Return False
        Dim fam As New Familias(StrCon)
        fam.codfam = txtCodfam.Text.Trim
        If Not fam.Leer() Then Return False
        lblNomfam.Text = fam.nomfam
        Return True
    End Function

    ''' <summary>
    ''' On a blank line code or a missing record it returns False and leaves the fields as they
    ''' were. On success it locks the key and the line picker and sets esNuevo to False, so a later
    ''' Grabar rewrites this subline instead of refusing it as a duplicate.
    ''' </summary>
    Public Function Cargar(codfam As String, codsub As String) As Boolean
        Dim sf As New SubFamilias(StrCon)
        sf.codfam = codfam.Trim
        sf.codsub = codsub.Trim
        If sf.codfam = "" OrElse Not sf.Leer() Then Return False
        txtCodfam.Text = sf.codfam
        ' The result is ignored here; the call only fills the line name label.
        LeerFamilia()
        txtCodsub.Text = sf.codsub
        txtNomsub.Text = sf.nomsub
        txtCtacontable.Text = sf.ctacontable
        txtCtaproductoterminado.Text = sf.ctaproductoterminado
        txtCtaexistencias.Text = sf.ctaexistencias
        txtCtamateriaprima.Text = sf.ctamateriaprima
        txtCodfam.ReadOnly = True
        txtCodsub.ReadOnly = True
        BtnFamilia.Enabled = False
        esNuevo = False
        Return True
    End Function

    Private Sub BtnFamilia_Click(sender As Object, e As EventArgs) Handles BtnFamilia.Click
        ' codigofam is read back after the dialog closes, so it is cleared first; if the dialog is
        ' closed without a pick, the form stays unchanged.
        codigofam = ""
        Using f As New ayuFamilias
            f.ShowDialog(Me)
        End Using
        ' A picked line always gets a freshly proposed code and overwrites any code already typed.
        ' txtCodfam_Leave, by contrast, proposes a code only when the code box is empty.
        If codigofam IsNot Nothing AndAlso codigofam.Trim <> "" Then
            txtCodfam.Text = codigofam.Trim
            LeerFamilia()
            ProponerCodigo()
        End If
    End Sub

    Private Sub txtCodfam_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCodfam.KeyDown
        If e.KeyCode = Keys.F2 AndAlso Not txtCodfam.ReadOnly Then BtnFamilia.PerformClick()
    End Sub

    Private Sub txtCodfam_Leave(sender As Object, e As EventArgs) Handles txtCodfam.Leave
        ' Short-circuit order matters: the line is looked up only for a new record, and a code is
        ' proposed only when the line exists and no code has been typed yet.
        If esNuevo AndAlso LeerFamilia() AndAlso txtCodsub.Text.Trim = "" Then ProponerCodigo()
    End Sub

    Private Sub txtCodsub_Leave(sender As Object, e As EventArgs) Handles txtCodsub.Leave
        ' In new mode, typing the key of an existing subline loads it and switches the form to
        ' edit mode. An unknown key leaves the form as it is, because Cargar returns False before
        ' touching any field.
        If esNuevo AndAlso txtCodfam.Text.Trim <> "" AndAlso txtCodsub.Text.Trim <> "" Then Cargar(txtCodfam.Text, txtCodsub.Text)
    End Sub

    ''' <summary>Next code of the line, zero-padded to the subline length of the parameters (larsub).</summary>
    Private Sub ProponerCodigo()
        If txtCodfam.Text.Trim = "" Then Exit Sub
        ' The length defaults to 3 when the parameters cannot be read or larsub is not numeric.
        ' For example, MAX(codsub) "007" gives 8, shown as "008". A missing or non-numeric maximum
        ' starts at "001". PadLeft never truncates, so 1000 stays "1000".
        Dim largo As Integer = 3
        Dim par As New ParametrosInv(StrCon)
        If par.Leer() AndAlso IsNumeric(par.larsub) Then largo = CInt(par.larsub)
        Dim max As Object = Valor("SELECT MAX(codsub) FROM InvSubFamilia WHERE codfam = @codfam", "@codfam", txtCodfam.Text.Trim)
        Dim siguiente As Long = 1
        If max IsNot Nothing AndAlso IsNumeric(max) Then siguiente = CLng(max) + 1
        txtCodsub.Text = siguiente.ToString.PadLeft(largo, "0"c)
    End Sub

    ''' <summary>A subline code is only unique within its line, so the line is asked for first.</summary>
    Protected Overrides Sub Buscar()
        If txtCodfam.Text.Trim = "" Then
            Alerta_Msgbox("Debe elegir primero la línea")
            txtCodfam.Focus()
            Exit Sub
        End If
        ' codigofam passes the line to the dialog. codigosub is cleared so that an empty value
        ' after the dialog means nothing was chosen.
        codigofam = txtCodfam.Text.Trim
        codigosub = ""
        Using f As New ayuSubFamilias
            f.ShowDialog(Me)
        End Using
        If codigosub Is Nothing OrElse codigosub.Trim = "" Then Exit Sub
        Cargar(codigofam, codigosub)
    End Sub

    ''' <summary>
    ''' Picks an account of the chart of accounts of the current year (item-marked accounts) into
    ''' the box beside the button; F2 in the box does the same.
    ''' </summary>
    Private Sub BtnCuenta_Click(sender As Object, e As EventArgs) Handles BtnCtacontable.Click, BtnCtaproductoterminado.Click, BtnCtaexistencias.Click, BtnCtamateriaprima.Click
        ' The box name is built from the button name: "BtnCtaexistencias" drops its first three
        ' characters and gets "txt", giving "txtCtaexistencias".
        Dim caja As TextBox = CType(PanelCampos.Controls("txt" & CType(sender, Button).Name.Substring(3)), TextBox)
        retornoString = ""
        Using f As New ayuPlandeCuentaItem
            ' The dialog receives the current year through its Tag.
            f.Tag = Date.Today.Year
            f.ShowDialog(Me)
        End Using
        ' An empty pick keeps the account already in the box.
        If retornoString IsNot Nothing AndAlso retornoString <> "" Then caja.Text = retornoString
    End Sub

    Private Sub Cuenta_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCtacontable.KeyDown, txtCtaproductoterminado.KeyDown, txtCtaexistencias.KeyDown, txtCtamateriaprima.KeyDown
        ' This is the reverse mapping: "txtCtacontable" becomes "BtnCtacontable", whose click
        ' opens the account picker.
        If e.KeyCode = Keys.F2 Then CType(PanelCampos.Controls("Btn" & CType(sender, TextBox).Name.Substring(3)), Button).PerformClick()
    End Sub

    Protected Overrides Sub Nuevo()
        LimpiarTextos()
        lblNomfam.Text = ""
        txtCodfam.ReadOnly = False
        txtCodsub.ReadOnly = False
        BtnFamilia.Enabled = True
        ' With esNuevo set, Grabar refuses an existing key, and the Leave handlers propose a code
        ' or load a typed key.
        esNuevo = True
        txtCodfam.Focus()
    End Sub

    Protected Overrides Sub Grabar()
        ' The checks run in field order and put the focus on the first field that fails.
        ' LeerFamilia also refreshes the line name.
        If Not LeerFamilia() Then
            Alerta_Msgbox("Debe elegir una línea existente")
            txtCodfam.Focus()
            Exit Sub
        End If
        If txtCodsub.Text.Trim = "" Then
            Alerta_Msgbox("Debe ingresar el código de la sublínea")
            txtCodsub.Focus()
            Exit Sub
        End If
        If txtNomsub.Text.Trim = "" Then
            Alerta_Msgbox("Debe ingresar el nombre de la sublínea")
            txtNomsub.Focus()
            Exit Sub
        End If
        Dim sf As New SubFamilias(StrCon)
        sf.codfam = txtCodfam.Text.Trim
        sf.codsub = txtCodsub.Text.Trim
        ' In new mode an existing key is refused. In edit mode the read succeeds, and the record
        ' is written again with the form's values.
        If sf.Leer() AndAlso esNuevo Then
            Alerta_Msgbox("La sublínea " & sf.codsub & " ya existe en la línea " & sf.codfam)
            Exit Sub
        End If
        sf.nomsub = txtNomsub.Text.Trim.ToUpper
        sf.ctacontable = Cuenta(txtCtacontable.Text)
        sf.ctaproductoterminado = Cuenta(txtCtaproductoterminado.Text)
        sf.ctaexistencias = Cuenta(txtCtaexistencias.Text)
        sf.ctamateriaprima = Cuenta(txtCtamateriaprima.Text)
        sf.Grabar()
        ' Reloading after the save locks the key and clears esNuevo, so saving again updates the
        ' same subline.
        Cargar(sf.codfam, sf.codsub)
        Info_Msgbox("Sublínea grabada")
    End Sub

    ''' <summary>An empty account is stored as NULL.</summary>
    Private Shared Function Cuenta(texto As String) As String
        ' A blank or all-space box yields the text "NULL"; " 1101 " yields "1101".
        Return If(texto.Trim = "", "NULL", texto.Trim)
    End Function

    Protected Overrides Sub Borrar()
        ' A record never saved has nothing to delete. Leer checks that the subline still exists
        ' before anything else is done.
        If esNuevo Then Exit Sub
        Dim sf As New SubFamilias(StrCon)
        sf.codfam = txtCodfam.Text.Trim
        sf.codsub = txtCodsub.Text.Trim
        If Not sf.Leer() Then Exit Sub
        If sf.SubEnUso() Then
            Alerta_Msgbox("La sublínea no se puede eliminar, está en uso en:" & vbCrLf & "* Sistema de Inventario" & vbCrLf)
            Exit Sub
        End If
        If PreguntaSimple_Msgbox("¿ Elimina la sublínea " & sf.nomsub & " ?") <> DialogResult.Yes Then Exit Sub
        sf.Borrar()
        ' After a delete, the form returns to an empty new record.
        Nuevo()
    End Sub

    Protected Overrides Sub Imprimir()
        FrmCrystalReport.Mostrar("Listado de Sublíneas", New CachedCrpListaSubFamilia)
    End Sub
End Class
