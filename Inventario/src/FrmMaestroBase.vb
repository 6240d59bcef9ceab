Imports System.Data.SqlClient
Imports System.Globalization

<Assembly: Runtime.CompilerServices.InternalsVisibleTo("Inventario.Tests")>

''' <summary>
''' Common base of the master screens (articles, units, warehouses, sublines): the button row
''' Buscar / Nuevo / Grabar / Borrar / Imprimir / Salir, the layout of the field rows, the
''' permission node of each button and small SQL helpers that take their values as parameters.
''' Each screen overrides the actions it offers.
''' </summary>
Public Class FrmMaestroBase
    Inherits DevComponents.DotNetBar.Office2007Form

    Friend WithEvents BtnBuscar, BtnNuevo, BtnGrabar, BtnBorrar, BtnImprimir, BtnSalir As Button
    Protected PanelCampos As Panel
    ''' <summary>True while the fields hold a record that is not in the table yet.</summary>
    Protected esNuevo As Boolean = True

    Private _y As Integer = 10
    Private _ancho As Integer = 500 ' wide enough for the six buttons in one row

    Public Sub New()
        Me.FormBorderStyle = FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.Font = New Font("Tahoma", 8.25!)
        Me.KeyPreview = True
        Dim barra As New FlowLayoutPanel With {.Dock = DockStyle.Top, .Height = 34, .Padding = New Padding(4)}
        BtnBuscar = Boton("BtnBuscar", "Buscar")
        BtnNuevo = Boton("BtnNuevo", "Nuevo")
        BtnGrabar = Boton("BtnGrabar", "Grabar")
        BtnBorrar = Boton("BtnBorrar", "Borrar")
        BtnImprimir = Boton("BtnImprimir", "Imprimir")
        BtnSalir = Boton("BtnSalir", "Salir")
        barra.Controls.AddRange(New Control() {BtnBuscar, BtnNuevo, BtnGrabar, BtnBorrar, BtnImprimir, BtnSalir})
        PanelCampos = New Panel With {.Dock = DockStyle.Fill, .AutoScroll = True}
        Controls.Add(PanelCampos)
        Controls.Add(barra)
    End Sub

    Private Shared Function Boton(nombre As String, texto As String) As Button
        Return New Button With {.Name = nombre, .Text = texto, .Size = New Size(75, 25)}
    End Function

#Region "Acciones"
    Protected Overridable Sub Buscar()
    End Sub
    Protected Overridable Sub Nuevo()
    End Sub
    Protected Overridable Sub Grabar()
    End Sub
    Protected Overridable Sub Borrar()
    End Sub
    Protected Overridable Sub Imprimir()
    End Sub

    Private Sub BtnBuscar_Click(sender As Object, e As EventArgs) Handles BtnBuscar.Click
        Buscar()
    End Sub
    Private Sub BtnNuevo_Click(sender As Object, e As EventArgs) Handles BtnNuevo.Click
        Nuevo()
    End Sub
    Private Sub BtnGrabar_Click(sender As Object, e As EventArgs) Handles BtnGrabar.Click
        Me.Cursor = Cursors.WaitCursor
        Try
            Grabar()
        Catch ex As Exception
            Error_Msgbox(ex.Message)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    Private Sub BtnBorrar_Click(sender As Object, e As EventArgs) Handles BtnBorrar.Click
        Try
            Borrar()
        Catch ex As Exception
            Error_Msgbox(ex.Message)
        End Try
    End Sub
    Private Sub BtnImprimir_Click(sender As Object, e As EventArgs) Handles BtnImprimir.Click
        Try
            Imprimir()
        Catch ex As Exception
            Alerta_Msgbox(ex.Message)
        End Try
    End Sub
    Private Sub BtnSalir_Click(sender As Object, e As EventArgs) Handles BtnSalir.Click
        Me.Close()
    End Sub

    ''' <summary>F2 searches, Escape closes.</summary>
    Private Sub FrmMaestroBase_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F2 AndAlso BtnBuscar.Enabled AndAlso Not TypeOf ActiveControl Is TextBox Then
            Buscar()
        ElseIf e.KeyCode = Keys.Escape Then
            Me.Close()
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Enables each button by its permission node (Cls_IngModulos: Buscar, Nuevo, Modificar,
    ''' Borrar, Imprimir). Without loaded permissions every button stays enabled.
    ''' </summary>
    Protected Sub AplicarPermisos(buscar As String, nuevo As String, modificar As String, borrar As String, imprimir As String)
        BtnBuscar.Enabled = Permitido(buscar)
        BtnNuevo.Enabled = Permitido(nuevo)
        BtnGrabar.Enabled = Permitido(nuevo) OrElse Permitido(modificar)
        BtnBorrar.Enabled = Permitido(borrar)
        BtnImprimir.Enabled = Permitido(imprimir)
    End Sub

    Protected Shared Function Permitido(nodo As String) As Boolean
        If nodo = "" OrElse permisos Is Nothing Then Return True
        Try
            Dim valor As Object = CallByName(permisos, nodo, CallType.Get)
            If valor Is Nothing Then Return False
            Dim s As String = valor.ToString.Trim.ToUpper
            Return s = "1" OrElse s = "TRUE"
        Catch
            Return True
        End Try
    End Function

#Region "Layout"
    ''' <summary>Adds a row to the fields panel: the caption at the left and the controls side by side.</summary>
    Protected Sub Fila(texto As String, ParamArray c() As Control)
        Dim lbl As New Label With {.Text = texto, .AutoSize = True, .Location = New Point(12, _y + 4)}
        PanelCampos.Controls.Add(lbl)
        lbl.SendToBack() ' a long caption never covers the box beside it
        Dim x As Integer = 150, alto As Integer = 21
        For Each ctl As Control In c
            ctl.Location = New Point(x, _y)
            PanelCampos.Controls.Add(ctl)
            x += ctl.Width + 6
            alto = Math.Max(alto, ctl.Height)
        Next
        _ancho = Math.Max(_ancho, x + 10)
        _y += alto + 6
    End Sub

    ''' <summary>
    ''' Adds a row inside another container (a tab page) at height y; returns the height of the next
    ''' row.
    ''' </summary>
    Protected Shared Function FilaEn(cont As Control, y As Integer, texto As String, ParamArray c() As Control) As Integer
        Dim lbl As New Label With {.Text = texto, .AutoSize = True, .Location = New Point(8, y + 4)}
        cont.Controls.Add(lbl)
        lbl.SendToBack() ' a long caption never covers the box beside it
        Dim x As Integer = 150, alto As Integer = 21
        For Each ctl As Control In c
            ctl.Location = New Point(x, y)
            cont.Controls.Add(ctl)
            x += ctl.Width + 6
            alto = Math.Max(alto, ctl.Height)
        Next
        Return y + alto + 6
    End Function

    ''' <summary>Adds a control across the panel under the rows (a tab control, a grid).</summary>
    Protected Sub Bloque(ctl As Control)
        ctl.Location = New Point(12, _y)
        PanelCampos.Controls.Add(ctl)
        _ancho = Math.Max(_ancho, ctl.Right + 12)
        _y += ctl.Height + 6
    End Sub

    ''' <summary>Sizes the window to the rows added.</summary>
    Protected Sub Ajustar()
        Me.ClientSize = New Size(_ancho, _y + 44)
    End Sub

    Protected Shared Function Texto(nombre As String, Optional ancho As Integer = 120, Optional largo As Integer = 0) As TextBox
        Dim t As New TextBox With {.Name = nombre, .Width = ancho}
        If largo > 0 Then t.MaxLength = largo
        Return t
    End Function

    Protected Shared Function Etiqueta(nombre As String, Optional ancho As Integer = 220) As Label
        Return New Label With {.Name = nombre, .AutoSize = False, .Width = ancho, .Height = 20,
                               .BorderStyle = BorderStyle.FixedSingle, .TextAlign = ContentAlignment.MiddleLeft}
    End Function

    Protected Shared Function Lupa(nombre As String) As Button
        Return New Button With {.Name = nombre, .Text = "...", .Size = New Size(30, 23)}
    End Function

    ''' <summary>
    ''' True, after the message and with the focus on the box, when the box is empty or, with numero,
    ''' not a number above zero.
    ''' </summary>
    Protected Shared Function Falta(caja As TextBox, mensaje As String, Optional numero As Boolean = False) As Boolean
        Dim mal As Boolean = If(numero, Not IsNumeric(caja.Text) OrElse CDec(caja.Text) <= 0, caja.Text.Trim = "")
        If mal Then
            Alerta_Msgbox(mensaje)
            caja.Focus()
        End If
        Return mal
    End Function

    ''' <summary>Empties every text box of the fields panel (also inside tabs).</summary>
    Protected Sub LimpiarTextos(Optional contenedor As Control = Nothing)
        If contenedor Is Nothing Then contenedor = PanelCampos
        For Each c As Control In contenedor.Controls
            If TypeOf c Is TextBox Then
                c.Text = ""
            ElseIf c.HasChildren Then
                LimpiarTextos(c)
            End If
        Next
    End Sub
#End Region

#Region "Datos"
    ''' <summary>Rows of a query on StrCon; values in pairs (name, value).</summary>
    Friend Shared Function Tabla(sql As String, ParamArray pares() As Object) As DataTable
        Return SqlTabla(StrCon, sql, pares)
    End Function

    ''' <summary>First column of the first row, Nothing when there is none or it is NULL.</summary>
    Friend Shared Function Valor(sql As String, ParamArray pares() As Object) As Object
        Return SqlValor(StrCon, sql, pares)
    End Function

    ''' <summary>Runs a statement; returns the rows affected.</summary>
    Friend Shared Function Ejecutar(sql As String, ParamArray pares() As Object) As Integer
        Return SqlEjecutar(StrCon, sql, pares)
    End Function

    ''' <summary>Text typed the Chilean way ("1.234,5") or plain ("1234.5") as a number; blank is 0.</summary>
    Friend Shared Function Numero(texto As String) As Decimal
        If texto Is Nothing Then Return 0
        Dim s As String = texto.Trim
        If s = "" Then Return 0
        Dim d As Decimal
        If Decimal.TryParse(s, NumberStyles.Number, CultureInfo.CurrentCulture, d) Then Return d
        If Decimal.TryParse(s, NumberStyles.Number, CultureInfo.InvariantCulture, d) Then Return d
        Return 0
    End Function

    ''' <summary>A number as SQL text with a point, e.g. 12,5 gives "12.5".</summary>
    Friend Shared Function NumeroSql(texto As String) As String
        Return Numero(texto).ToString(CultureInfo.InvariantCulture)
    End Function

    ''' <summary>Binds a combo to the two columns of a query.</summary>
    Protected Shared Sub Llenar(cmb As ComboBox, sql As String, valor As String, display As String)
        Try
            cmb.DataSource = Tabla(sql)
            cmb.DisplayMember = display
            cmb.ValueMember = valor
        Catch ex As Exception
            Log(dirdellog, String.Format("ERROR – ‘{0}’", "al cargar combo " & ex.Message), ex.StackTrace, True, MessageBoxIcon.Warning, "Alerta", True)
        End Try
    End Sub
#End Region

End Class
