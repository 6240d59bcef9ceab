Imports System.Data.SqlClient

''' <summary>
''' Common base of the report filter forms. Each form builds its rows in InitializeComponent with
''' Fila, and overrides Emitir to call Informe with the report number it feeds. The article, family
''' and subfamily ranges are shared here because MdlVariables.Informe reads them on most forms.
''' F2 on a range box opens the matching lookup (ayuArticuloss, ayuFamilias, ayuSubFamilias).
''' </summary>
Public Class FrmFiltroInforme
    Inherits DevComponents.DotNetBar.Office2007Form

    Friend Txtcodbusi, Txtcodbusf, txtFamini, txtFamfin, txtSubini, txtSubfin As TextBox
    Friend WithEvents BtnAceptar As Button
    Friend WithEvents BtnCancelar As Button

    Protected Const SqlBodegas As String = "SELECT codbod,nombod FROM InvBodega ORDER BY codbod"
    Protected Const SqlUniNeg As String = "SELECT idunineg,descripcion FROM [conUnidadNegocio] ORDER BY idunineg"
    Protected Const SqlItems As String = "SELECT codigo, descripcion FROM conitem WHERE activo = 1 ORDER BY codigo"
    Protected Const SqlSucursales As String = "SELECT codsuc, nomsuc FROM Sucursales"
    Protected Const SqlUsuarios As String = "select login as 'Login', nomusu as 'Nombre' from Usuarios"
    ''' <summary>Upper bound of the text ranges; codes compare as text.</summary>
    Protected Const CodigoFinal As String = "ZZZZZZZZZZZZZZZZZZZZ"

    Private _y As Integer = 12
    Private _ancho As Integer = 300
    Private _cargado As Boolean

    Public Sub New()
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.Font = New Font("Tahoma", 8.25!)
    End Sub

    ''' <summary>Report call of the form; the accept button runs it.</summary>
    Protected Overridable Sub Emitir()
    End Sub

    ''' <summary>Fills the combos from the tables. Runs once, on the first Load.</summary>
    Protected Overridable Sub Cargar()
    End Sub

    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)
        If Not _cargado Then
            _cargado = True
            Cargar()
        End If
    End Sub

    Private Sub BtnAceptar_Click(sender As Object, e As EventArgs) Handles BtnAceptar.Click
        Me.Cursor = Cursors.WaitCursor
        Try
            Emitir()
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub BtnCancelar_Click(sender As Object, e As EventArgs) Handles BtnCancelar.Click
        Me.Close()
    End Sub

#Region "Layout"
    ''' <summary>Adds a row: the caption at the left and the controls side by side.</summary>
    Protected Sub Fila(texto As String, ParamArray c() As Control)
        Controls.Add(New Label With {.Text = texto, .AutoSize = True, .Location = New Point(12, _y + 4)})
        Dim x As Integer = 190, alto As Integer = 21
        For Each ctl As Control In c
            ctl.Location = New Point(x, _y)
            Controls.Add(ctl)
            x += ctl.Width + 8
            alto = Math.Max(alto, ctl.Height)
        Next
        _ancho = Math.Max(_ancho, x + 4)
        _y += alto + 6
    End Sub

    ''' <summary>Adds the accept and cancel buttons under the rows and sizes the form.</summary>
    Protected Sub Botones(Optional texto As String = "Aceptar")
        BtnAceptar = New Button With {.Name = "BtnAceptar", .Text = texto, .Size = New Size(85, 25)}
        BtnCancelar = New Button With {.Name = "BtnCancelar", .Text = "Cerrar", .Size = New Size(85, 25)}
        BtnAceptar.Location = New Point(_ancho - 190, _y + 8)
        BtnCancelar.Location = New Point(_ancho - 97, _y + 8)
        Controls.Add(BtnAceptar)
        Controls.Add(BtnCancelar)
        Me.AcceptButton = BtnAceptar
        Me.CancelButton = BtnCancelar
        Me.ClientSize = New Size(_ancho, _y + 45)
    End Sub

    ''' <summary>The article, family and subfamily range rows, with F2 lookups.</summary>
    Protected Sub Rangos(Optional familias As Boolean = True)
        Txtcodbusi = Codigo("Txtcodbusi", "art")
        Txtcodbusf = Codigo("Txtcodbusf", "art", CodigoFinal)
        Fila("Artículo desde / hasta", Txtcodbusi, Txtcodbusf)
        If Not familias Then Exit Sub
        txtFamini = Codigo("txtFamini", "fam")
        txtFamfin = Codigo("txtFamfin", "fam", CodigoFinal)
        Fila("Familia desde / hasta", txtFamini, txtFamfin)
        txtSubini = Codigo("txtSubini", "sub")
        txtSubfin = Codigo("txtSubfin", "sub", CodigoFinal)
        Fila("Subfamilia desde / hasta", txtSubini, txtSubfin)
    End Sub

    Private Function Codigo(nombre As String, tipo As String, Optional valor As String = "") As TextBox
        Dim t = Texto(nombre, valor, 140)
        t.Tag = tipo
        AddHandler t.KeyDown, AddressOf Codigo_KeyDown
        Return t
    End Function

    Private Sub Codigo_KeyDown(sender As Object, e As KeyEventArgs)
        If e.KeyCode <> Keys.F2 Then Exit Sub
        Dim t = CType(sender, TextBox)
        Select Case CStr(t.Tag)
            Case "art"
                codigobus = ""
                Using f As New ayuArticuloss
                    f.ShowDialog(Me)
                End Using
                If Not String.IsNullOrEmpty(codigobus) Then t.Text = codigobus.Trim
            Case "fam"
                codigofam = ""
                Using f As New ayuFamilias
                    f.ShowDialog(Me)
                End Using
                If Not String.IsNullOrEmpty(codigofam) Then t.Text = codigofam.Trim
            Case "sub"
                ' An empty family makes the lookup list every subfamily.
                codigofam = ""
                codigosub = ""
                Using f As New ayuSubFamilias
                    f.ShowDialog(Me)
                End Using
                If Not String.IsNullOrEmpty(codigosub) Then t.Text = codigosub.Trim
        End Select
        e.Handled = True
    End Sub

    Protected Shared Function Texto(nombre As String, valor As String, Optional ancho As Integer = 110) As TextBox
        Return New TextBox With {.Name = nombre, .Text = valor, .Width = ancho}
    End Function

    ''' <summary>A text box for document numbers: digits only, as Informe converts it with CLng.</summary>
    Protected Shared Function Numero(nombre As String, valor As String) As TextBox
        Dim t = Texto(nombre, valor)
        AddHandler t.KeyPress, Sub(s, e) e.Handled = SoloNumeros(e.KeyChar)
        Return t
    End Function

    Protected Shared Function Combo(nombre As String, Optional ancho As Integer = 200) As ComboBox
        Return New ComboBox With {.Name = nombre, .Width = ancho, .DropDownStyle = ComboBoxStyle.DropDownList}
    End Function

    Protected Shared Function Fecha(nombre As String, Optional marcable As Boolean = False) As DateTimePicker
        Return New DateTimePicker With {.Name = nombre, .Width = 110, .Format = DateTimePickerFormat.Short, .ShowCheckBox = marcable}
    End Function

    Protected Shared Function Marca(nombre As String, texto As String) As CheckBox
        Return New CheckBox With {.Name = nombre, .Text = texto, .AutoSize = True}
    End Function

    Protected Shared Function Opcion(nombre As String, texto As String, Optional marcada As Boolean = False) As RadioButton
        Return New RadioButton With {.Name = nombre, .Text = texto, .AutoSize = True, .Checked = marcada}
    End Function

    Protected Shared Function Entero(nombre As String, minimo As Integer, maximo As Integer, valor As Integer) As NumeroEntero
        Dim n As New NumeroEntero With {.Name = nombre, .Width = 110, .Minimum = minimo, .Maximum = maximo}
        n.Value = valor
        Return n
    End Function

    ''' <summary>A panel holding controls side by side; radio buttons in it form one choice.</summary>
    Protected Shared Function Grupo(ParamArray c() As Control) As FlowLayoutPanel
        Dim p As New FlowLayoutPanel With {.WrapContents = False, .Margin = Padding.Empty}
        p.Controls.AddRange(c)
        p.Size = p.GetPreferredSize(Size.Empty)
        Return p
    End Function
#End Region

#Region "Data"
    ''' <summary>
    ''' Runs a lookup query whose first column is the value and second the text. primero and
    ''' ultimo are fixed {value, text} rows put before and after the rows, e.g. {0, "TODAS"}.
    ''' A failed query is logged and leaves only the fixed rows.
    ''' </summary>
    Protected Function Tabla(sql As String, Optional primero As Object() = Nothing, Optional ultimo As Object() = Nothing) As DataTable
        Dim dt As New DataTable("Lista")
        Try
            Using cn As New SqlConnection(StrCon)
                Using da As New SqlDataAdapter(sql, cn)
                    da.Fill(dt)
                End Using
            End Using
        Catch ex As Exception
            Log(dirdellog, String.Format("ERROR – ‘{0}’", "al cargar combo " + ex.Message), Me.Name + " " + ex.StackTrace, True, MessageBoxIcon.Exclamation, "Alerta", True)
            dt = New DataTable("Lista")
        End Try
        Dim modelo = If(primero, ultimo)
        If dt.Columns.Count < 2 AndAlso modelo IsNot Nothing Then
            dt.Columns.Clear()
            dt.Columns.Add("valor", modelo(0).GetType())
            dt.Columns.Add("texto", GetType(String))
        End If
        If primero IsNot Nothing Then dt.Rows.InsertAt(FilaFija(dt, primero), 0)
        If ultimo IsNot Nothing Then dt.Rows.Add(FilaFija(dt, ultimo))
        Return dt
    End Function

    Private Shared Function FilaFija(dt As DataTable, valores As Object()) As DataRow
        Dim r = dt.NewRow()
        r(0) = valores(0)
        r(1) = valores(1)
        Return r
    End Function

    ''' <summary>Binds a combo to a table: value from the first column, text from the second.</summary>
    Protected Shared Sub Enlazar(cmb As ComboBox, dt As DataTable, Optional indice As Integer = 0)
        If dt.Columns.Count < 2 Then Exit Sub
        cmb.DisplayMember = dt.Columns(1).ColumnName
        cmb.ValueMember = dt.Columns(0).ColumnName
        cmb.DataSource = dt
        If cmb.Items.Count > 0 Then cmb.SelectedIndex = Math.Min(Math.Max(indice, 0), cmb.Items.Count - 1)
    End Sub

    ''' <summary>
    ''' Fills a from/to pair from one query, each with its own copy of the rows so they move
    ''' independently. Both lists start with {minimo, primero} and end with {maximo, ultimo}; the
    ''' pair starts on those two, so the default range takes every code.
    ''' </summary>
    Protected Sub Rango(ini As ComboBox, fin As ComboBox, sql As String, minimo As Integer, maximo As Integer, Optional primero As String = "(PRIMERA)", Optional ultimo As String = "(ÚLTIMA)")
        Dim dt = Tabla(sql, New Object() {minimo, primero}, New Object() {maximo, ultimo})
        Enlazar(ini, dt)
        Enlazar(fin, dt.Copy(), dt.Rows.Count - 1)
    End Sub

    ''' <summary>Warns when a from date is after its to date.</summary>
    Protected Shared Function FechasOk(ini As DateTimePicker, fin As DateTimePicker) As Boolean
        If ini.Value.Date > fin.Value.Date Then
            Alerta_Msgbox("La fecha inicial es posterior a la fecha final.")
            Return False
        End If
        Return True
    End Function
#End Region
End Class

''' <summary>
''' A NumericUpDown whose Value is an Integer, for the whole numbers the reports take as int
''' (year, RUT without check digit, document number).
''' </summary>
Public Class NumeroEntero
    Inherits NumericUpDown

    Public Shadows Property Value As Integer
        Get
            Return CInt(MyBase.Value)
        End Get
        Set(v As Integer)
            MyBase.Value = Math.Min(Math.Max(CDec(v), Minimum), Maximum)
        End Set
    End Property
End Class
