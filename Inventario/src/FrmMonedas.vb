''' <summary>
''' Currencies (ConMonedas) and their rates over the class ClsMonedasVentas: Buscar through
''' ayuMonedas, Nuevo proposes the next code, Grabar saves the currency and the rates of the year
''' shown (venParidades: a row per day, a column per month), Borrar is refused while the currency
''' is used (ClsMonedasVentas.Uso lines), Imprimir shows the currency listing.
''' </summary>
Public Class FrmMonedas
    Inherits FrmMaestroBase

    ''' <summary>
    ''' WithEvents is needed for the Leave handler that loads an existing code.
    ''' </summary>
    Friend WithEvents txtCodmon As TextBox
    Friend txtNommon, txtSigmon, txtMandec As TextBox
    ''' <summary>
    ''' Changing the year reloads the grid through nudAño_ValueChanged. The range is 1990 to 2100,
    ''' and the value starts at the current year.
    ''' </summary>
    Friend WithEvents nudAño As NumericUpDown
    ''' <summary>
    ''' Row d and column m hold the rate for day d of month m. All 31 rows exist for every month.
    ''' </summary>
    Friend grdParidades As DataGridView

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.Name = "FrmMonedas"
        Me.Text = "Monedas"
        txtCodmon = Texto("txtCodmon", 80, 9)
        txtNommon = Texto("txtNommon", 250, 100)
        txtSigmon = Texto("txtSigmon", 60, 10)
        txtMandec = Texto("txtMandec", 40, 1)
        nudAño = New NumericUpDown With {.Name = "nudAño", .Width = 70, .Minimum = 1990, .Maximum = 2100, .Value = Today.Year}
        Fila("Código", txtCodmon)
        Fila("Nombre", txtNommon)
        Fila("Símbolo", txtSigmon)
        Fila("Decimales", txtMandec)
        Fila("Paridades del año", nudAño)
        grdParidades = New DataGridView With {.Name = "grdParidades", .Size = New Size(785, 380), .AllowUserToAddRows = False,
            .AllowUserToDeleteRows = False, .RowHeadersVisible = False, .SelectionMode = DataGridViewSelectionMode.CellSelect}
        grdParidades.Columns.Add("dia", "Día")
        grdParidades.Columns("dia").ReadOnly = True
        grdParidades.Columns("dia").Width = 40
        For m As Integer = 1 To 12
            grdParidades.Columns.Add("mes" & m.ToString("00"), StrConv(MonthName(m, True), VbStrConv.ProperCase))
            grdParidades.Columns(m).Width = 60
        Next
        For d As Integer = 1 To 31
            grdParidades.Rows.Add(d.ToString)
        Next
        Bloque(grdParidades)
        Ajustar()
    End Sub

    Private Sub FrmMonedas_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Nuevo()
    End Sub

    ''' <summary>Reads the currency and its rates of the year shown; False when it does not exist.</summary>
    Public Function Cargar(codigo As String) As Boolean
        Dim mon As New ClsMonedasVentas(StrCon)
        mon.codmon = codigo.Trim
        ' A non-numeric code returns False before any read.
        If Not IsNumeric(mon.codmon) OrElse Not mon.Leer() Then Return False
        txtCodmon.Text = mon.codmon
        txtNommon.Text = mon.nommon
        txtSigmon.Text = mon.sigmon
        txtMandec.Text = mon.mandec
        txtCodmon.ReadOnly = True
        esNuevo = False
        CargarParidades()
        Return True
    End Function

    ''' <summary>Fills the grid with the rates of the year shown (an empty cell where there is none).</summary>
    Private Sub CargarParidades()
        Dim mon As New ClsMonedasVentas(StrCon)
        mon.codmon = txtCodmon.Text.Trim
        mon.año = nudAño.Value.ToString
        For Each fila As DataGridViewRow In grdParidades.Rows
            mon.dia = fila.Cells("dia").Value.ToString
            ' A new record never queries the table, so its grid comes out blank.
            Dim hay As Boolean = Not esNuevo AndAlso mon.LeerParidades()
            For m As Integer = 1 To 12
                Dim valor As Decimal = If(hay, Numero(mon.paridades("mes" & m.ToString("00"))), 0)
                ' Zero and missing rates show as an empty cell. Up to four decimals are shown, so
                ' 950.5 appears as "950.5".
                fila.Cells(m).Value = If(valor = 0, "", valor.ToString("0.####"))
            Next
        Next
    End Sub

    Private Sub nudAño_ValueChanged(sender As Object, e As EventArgs) Handles nudAño.ValueChanged
        CargarParidades()
    End Sub

    Protected Overrides Sub Buscar()
        ' Clearing codigomon first means a cancelled lookup loads nothing.
        codigomon = ""
        Using f As New ayuMonedas
            f.ShowDialog(Me)
        End Using
        If codigomon IsNot Nothing AndAlso codigomon.Trim <> "" Then Cargar(codigomon)
    End Sub

    Protected Overrides Sub Nuevo()
        LimpiarTextos()
        txtCodmon.ReadOnly = False
        esNuevo = True
        Try
            ' The proposed code is the highest code plus one: 3 gives 4, and an empty table gives
            ' 1. If the query fails, the box is left empty.
            txtCodmon.Text = CStr(Valor("SELECT ISNULL(MAX(codmon), 0) + 1 FROM ConMonedas"))
        Catch ex As Exception
            txtCodmon.Text = ""
        End Try
        txtMandec.Text = "0"
        CargarParidades()
        txtNommon.Focus()
    End Sub

    Private Sub txtCodmon_Leave(sender As Object, e As EventArgs) Handles txtCodmon.Leave
        ' Typing a code that already exists into a new record loads that record instead.
        If esNuevo AndAlso txtCodmon.Text.Trim <> "" Then Cargar(txtCodmon.Text)
    End Sub

    Protected Overrides Sub Grabar()
        If Falta(txtCodmon, "El código de la moneda debe ser un número mayor que cero", True) Then Exit Sub
        If Falta(txtNommon, "Debe ingresar el nombre de la moneda") Then Exit Sub
        If Not IsNumeric(txtMandec.Text) Then
            Alerta_Msgbox("Debe ingresar la cantidad de decimales de la moneda")
            txtMandec.Focus()
            Exit Sub
        End If
        ' EndEdit commits the cell being edited so its value is included in the save.
        grdParidades.EndEdit()
        Dim mon As New ClsMonedasVentas(StrCon)
        ' Falta has already ensured a number above zero. CLng normalizes text such as "007" to
        ' "7".
        mon.codmon = CLng(txtCodmon.Text).ToString
        ' An existing code is refused only for a new record. A loaded record continues and is
        ' updated.
        If mon.Leer() AndAlso esNuevo Then
            Alerta_Msgbox("El código " & mon.codmon & " ya existe")
            Exit Sub
        End If
        mon.nommon = txtNommon.Text.Trim.ToUpper
        mon.sigmon = txtSigmon.Text.Trim
        mon.mandec = CInt(txtMandec.Text).ToString
        mon.Grabar()
        ' A day is written when it has a rate or had one. Leer sets the flag that chooses between
        ' UPDATE and INSERT, and LeerParidades clears it only when the day has no row.
        mon.año = nudAño.Value.ToString
        For Each fila As DataGridViewRow In grdParidades.Rows
            mon.dia = fila.Cells("dia").Value.ToString
            mon.Leer()
            Dim habia As Boolean = mon.LeerParidades()
            Dim alguna As Boolean = False
            For m As Integer = 1 To 12
                Dim texto As String = CStr(fila.Cells(m).Value & "")
                ' NumeroSql stores invariant-culture text, and a blank cell becomes "0".
                mon.paridades("mes" & m.ToString("00")) = NumeroSql(texto)
                alguna = alguna OrElse Numero(texto) <> 0
            Next
            If habia OrElse alguna Then mon.GuardarParidad()
        Next
        ' Reloading shows the saved values and leaves esNuevo False.
        Cargar(mon.codmon)
        Info_Msgbox("Moneda grabada")
    End Sub

    Protected Overrides Sub Borrar()
        If esNuevo Then Exit Sub
        Dim mon As New ClsMonedasVentas(StrCon)
        mon.codmon = txtCodmon.Text.Trim
        If Not mon.Leer() Then Exit Sub
        ' An empty result means nothing uses the currency.
        Dim uso As String = mon.Uso(0)
        If uso <> "" Then
            Alerta_Msgbox("La moneda no se puede eliminar, está en uso en:" & vbCrLf & uso)
            Exit Sub
        End If
        ' The form is reset only when the delete succeeds.
        If mon.Borrar() Then Nuevo()
    End Sub

    Protected Overrides Sub Imprimir()
        FrmCrystalReport.Mostrar("Listado de Monedas", New CachedcrpListadoMonedas)
    End Sub
End Class
