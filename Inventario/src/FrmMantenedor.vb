''' <summary>
''' Base of the small maintenance screens (dispatch addresses, contacts, users, profiles): a
''' column of labelled fields laid out top to bottom and a row of buttons at the bottom.
''' </summary>
Public Class FrmMantenedor
    Inherits DevComponents.DotNetBar.Office2007Form

    Private _y As Integer = 12
    Private _botones As FlowLayoutPanel

    Protected Const Izquierda As Integer = 130

    Public Sub New()
        Me.Font = New Font("Tahoma", 8.25!)
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.KeyPreview = True
        Me.ClientSize = New Size(560, 400)
    End Sub

    ''' <summary>Next free line of the field column.</summary>
    Protected Property Linea As Integer
        Get
            Return _y
        End Get
        Set(value As Integer)
            _y = value
        End Set
    End Property

    ''' <summary>Adds "caption" and the controls beside it on one line.</summary>
    Protected Sub Fila(ByVal texto As String, ParamArray controles() As Control)
        Dim lbl As New Label With {.Text = texto, .AutoSize = False, .Location = New Point(12, _y + 3), .Size = New Size(Izquierda - 16, 18)}
        Controls.Add(lbl)
        Dim x As Integer = Izquierda
        Dim alto As Integer = 22
        For Each c As Control In controles
            c.Location = New Point(x, _y)
            x += c.Width + 6
            alto = Math.Max(alto, c.Height)
            Controls.Add(c)
        Next
        _y += alto + 6
    End Sub

    Protected Function Caja(ByVal nombre As String, ByVal ancho As Integer, Optional ByVal largo As Integer = 0) As TextBox
        Dim t As New TextBox With {.Name = nombre, .Width = ancho}
        If largo > 0 Then t.MaxLength = largo
        Return t
    End Function

    Protected Function Combo(ByVal nombre As String, ByVal ancho As Integer) As ComboBox
        Return New ComboBox With {.Name = nombre, .Width = ancho, .DropDownStyle = ComboBoxStyle.DropDownList}
    End Function

    Protected Function Boton(ByVal nombre As String, ByVal texto As String, Optional ByVal ancho As Integer = 90) As Button
        Return New Button With {.Name = nombre, .Text = texto, .Width = ancho, .Height = 26}
    End Function

    ''' <summary>A grid that fills the band from the current line down to the given height.</summary>
    Protected Function Grilla(ByVal nombre As String, ByVal alto As Integer) As DataGridView
        Dim g As New DataGridView With {.Name = nombre, .Location = New Point(12, _y), .Size = New Size(ClientSize.Width - 24, alto),
            .ReadOnly = True, .AllowUserToAddRows = False, .AllowUserToDeleteRows = False, .MultiSelect = False,
            .RowHeadersVisible = False, .SelectionMode = DataGridViewSelectionMode.FullRowSelect,
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill, .BackgroundColor = Color.White,
            .Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right}
        g.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
        Controls.Add(g)
        _y += alto + 8
        Return g
    End Function

    ''' <summary>Adds the buttons at the bottom, left to right.</summary>
    Protected Sub Botones(ParamArray lista() As Button)
        If _botones Is Nothing Then
            _botones = New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 40, .Padding = New Padding(8, 6, 8, 4)}
            Controls.Add(_botones)
        End If
        _botones.Controls.AddRange(lista)
    End Sub

    ''' <summary>Enter in a text box or combo moves to the next field.</summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
        If keyData = Keys.Enter AndAlso (TypeOf ActiveControl Is TextBox AndAlso Not CType(ActiveControl, TextBox).Multiline OrElse TypeOf ActiveControl Is ComboBox) Then
            SelectNextControl(ActiveControl, True, True, True, True)
            Return True
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

End Class
