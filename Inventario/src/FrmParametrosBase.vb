''' <summary>
''' Base of the settings screens (FrmParametrosInv over ParametrosInv, FrmParametrosVen over
''' ParametrosVen): each field shows one property of the parameters object by its name (a text box
''' its text, a number box its value, a check box 1 / 0, a list its position), and the year box with
''' its twelve month boxes the open months mes01..mes12 of that year (Leer_Periodo). Grabar reads the
''' row, writes the fields into it (Grabar) and the months of the year shown (Grabar_Periodo), so
''' what is saved is read back on the next start. Only Grabar and Salir are offered.
''' </summary>
Public MustInherit Class FrmParametrosBase
    Inherits FrmMaestroBase

    Private ReadOnly campos As New List(Of KeyValuePair(Of String, Control))
    Private ReadOnly numeros As New List(Of Control)
    Friend WithEvents nudAño As New NumericUpDown With {.Name = "nudAño", .Minimum = 2000, .Maximum = 2100, .Value = 2000, .Width = 70}
    Friend ReadOnly chkMeses(11) As CheckBox

    ''' <summary>A new parameters object on StrCon (ParametrosInv or ParametrosVen).</summary>
    Protected MustOverride Function Parametros() As Object

#Region "Campos"
    Private Function Registra(Of T As Control)(propiedad As String, ctl As T) As T
        ctl.Name = propiedad
        campos.Add(New KeyValuePair(Of String, Control)(propiedad, ctl))
        Return ctl
    End Function

    Protected Function Caja(propiedad As String, Optional ancho As Integer = 120) As TextBox
        Return Registra(propiedad, Texto(propiedad, ancho))
    End Function

    ''' <summary>A box for a number: shown as typed the Chilean way, saved with a point ("12,5" gives "12.5").</summary>
    Protected Function Cifra(propiedad As String, Optional ancho As Integer = 60) As TextBox
        Dim t As TextBox = Caja(propiedad, ancho)
        numeros.Add(t)
        Return t
    End Function

    Protected Function Marca(propiedad As String, texto As String) As CheckBox
        Return Registra(propiedad, New CheckBox With {.Text = texto, .AutoSize = True})
    End Function

    ''' <summary>A list whose position is the value saved (0 for the first entry).</summary>
    Protected Function Lista(propiedad As String, ParamArray opciones() As String) As ComboBox
        Dim c As ComboBox = Registra(propiedad, Combo())
        c.Width = 200
        c.Items.AddRange(opciones)
        Return c
    End Function

    ''' <summary>Adds the year and month rows under the fields and leaves Grabar and Salir.</summary>
    Protected Sub Periodos()
        Fila("Año", nudAño)
        For i As Integer = 0 To 11
            chkMeses(i) = New CheckBox With {.Name = "chkMes" & (i + 1).ToString("00"), .Text = MonthName(i + 1, True), .Width = 60}
        Next
        Fila("Meses abiertos", chkMeses.Take(6).ToArray)
        Fila("", chkMeses.Skip(6).ToArray)
        Ajustar()
        For Each b As Button In {BtnBuscar, BtnNuevo, BtnBorrar, BtnImprimir}
            b.Visible = False
        Next
    End Sub

    Private Shared Function Activo(v As Object) As Boolean
        Dim s As String = If(v, "").ToString.Trim.ToUpper
        Return s = "1" OrElse s = "TRUE"
    End Function

    Private Sub Mostrar(ctl As Control, v As Object)
        If TypeOf ctl Is CheckBox Then
            CType(ctl, CheckBox).Checked = Activo(v)
        ElseIf TypeOf ctl Is ComboBox Then
            Dim c As ComboBox = CType(ctl, ComboBox)
            c.SelectedIndex = CInt(Math.Min(Math.Max(Numero(If(v, "").ToString), 0), c.Items.Count - 1))
        ElseIf numeros.Contains(ctl) Then
            ctl.Text = Numero(If(v, "").ToString).ToString("0.####")
        Else
            ctl.Text = If(v, "").ToString.Trim
        End If
    End Sub

    Private Function Valor(ctl As Control) As String
        If TypeOf ctl Is CheckBox Then Return If(CType(ctl, CheckBox).Checked, "1", "0")
        If TypeOf ctl Is ComboBox Then Return CStr(Math.Max(CType(ctl, ComboBox).SelectedIndex, 0))
        If numeros.Contains(ctl) Then Return NumeroSql(ctl.Text)
        Return ctl.Text.Trim
    End Function
#End Region

    Private Sub FrmParametrosBase_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim par As Object = Parametros()
        par.Leer()
        For Each c As KeyValuePair(Of String, Control) In campos
            Mostrar(c.Value, CallByName(par, c.Key, CallType.Get))
        Next
        Dim año As Decimal = Numero(If(par.año, "").ToString)
        nudAño.Value = If(año >= nudAño.Minimum AndAlso año <= nudAño.Maximum, año, Today.Year)
        LeerMeses()
    End Sub

    ''' <summary>The periods of the year shown, read (Leer_Periodo decides whether Grabar_Periodo inserts or updates).</summary>
    Private Function Periodo() As Object
        Dim per As Object = Parametros()
        per.año = CStr(nudAño.Value)
        per.Leer_Periodo()
        Return per
    End Function

    Private Sub LeerMeses()
        If chkMeses(0) Is Nothing Then Exit Sub
        Dim per As Object = Periodo()
        For i As Integer = 0 To 11
            chkMeses(i).Checked = Activo(CallByName(per, "mes" & (i + 1).ToString("00"), CallType.Get))
        Next
    End Sub

    Private Sub nudAño_ValueChanged(sender As Object, e As EventArgs) Handles nudAño.ValueChanged
        LeerMeses()
    End Sub

    ''' <summary>Writes the fields into the parameters row and the months of the year shown; False when the row is not saved.</summary>
    Friend Function Guardar() As Boolean
        Dim par As Object = Parametros()
        par.Leer()
        For Each c As KeyValuePair(Of String, Control) In campos
            CallByName(par, c.Key, CallType.Let, Valor(c.Value))
        Next
        If Not CBool(par.Grabar()) Then Return False
        Dim per As Object = Periodo()
        For i As Integer = 0 To 11
            CallByName(per, "mes" & (i + 1).ToString("00"), CallType.Let, Valor(chkMeses(i)))
        Next
        Return CBool(per.Grabar_Periodo())
    End Function

    Protected Overrides Sub Grabar()
        If Guardar() Then
            Info_Msgbox("Parámetros grabados")
        Else
            Alerta_Msgbox("No fue posible grabar los parámetros")
        End If
    End Sub
End Class
