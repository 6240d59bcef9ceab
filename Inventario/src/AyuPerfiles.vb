' Lists profiles from sp_InvPerfiles_Sel_All in a lookup grid and hands the chosen row's first
' cell back through perfil. Load first checks the connection with validar_coneccion and closes at
' once if that check fails; otherwise it binds and formats the grid. Double-click, Enter or Escape
' store the value, then close and dispose the form.
Imports System.Windows.Forms

Public Class AyuPerfiles

    Dim colum As String

#Region "Formatear Grid"
    ''' <summary>
    ''' Looks up the Codigo and Nombre columns by name, so the procedure must return both, and this
    ''' runs only after DataSource is set.
    ''' </summary>
    Private Sub FormatGrid()

        With Me.Listado
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .AllowUserToOrderColumns = True
            .AllowUserToResizeRows = False
            .AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
            .BackColor = Color.White
            .BackgroundColor = Color.Lavender
            .BorderStyle = BorderStyle.None
            .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
            .DisplayedRowCount(True)
            .Dock = DockStyle.Fill
            .Font = New Font("Tahoma", 8)
            .MultiSelect = False
            .ReadOnly = True
            .RowHeadersVisible = False
            .RowsDefaultCellStyle.BackColor = Color.LightSteelBlue
            .SelectionMode = DataGridViewSelectionMode.CellSelect
            .ShowEditingIcon = False
        End With

        With Listado.Columns("Codigo")
            .Width = 50
            .HeaderText = "Código"
        End With

        With Listado.Columns("Nombre")
            .Width = 310
            .HeaderText = "Nombre"
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        End With

    End Sub
#End Region

    Private Sub ayuperfiles_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' A False result closes the form before any query runs, leaving perfil untouched.
        If validar_coneccion(Me.Text, Me.Name & " " & sender.ToString) = False Then
            Me.Close()
            Exit Sub
        End If

        Listado.DataSource = Nothing
        Dim Cn As New SqlClient.SqlConnection(StrCon)
        Dim Sql As String
        Dim Cmd As SqlClient.SqlCommand
        Dim Da As SqlClient.SqlDataAdapter
        Dim Dte As DataSet

        Try
            Cn.Open()
            Sql = "sp_InvPerfiles_Sel_All "

            Cmd = New SqlClient.SqlCommand(Sql, Cn)
            Da = New SqlClient.SqlDataAdapter
            Da.SelectCommand = Cmd
            Dte = New DataSet()

            Da.Fill(Dte)
            Listado.DataSource = Dte.Tables(0)
            FormatGrid()
            Cn.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            ' Close runs again here so the connection is released even when Open or Fill threw.
            Cn.Close()
        End Try
    End Sub

    Private Sub Listado_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles Listado.CellDoubleClick
        If Listado.CurrentRow Is Nothing Then Exit Sub
        Dim hilo_com As DataGridViewRow = Listado.Rows(Listado.CurrentRow.Index)
        perfil = hilo_com.Cells(0).Value
        Me.Close()
        ' Dispose follows Close so the form's resources are released as soon as a choice is made.
        MyBase.Dispose()
    End Sub

    Private Sub Listado_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles Listado.CellEndEdit
        Try
            With Me.Listado
                ' When an edit ends, an Up and then a Tab keystroke are sent to the grid; any
                ' error from SendKeys is swallowed by the empty catch.
                SendKeys.Send("{UP}")
                SendKeys.Send("{TAB}")
            End With
        Catch ex As Exception

        End Try
    End Sub


    Private Sub Listado_KeyDown(sender As Object, e As KeyEventArgs) Handles Listado.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Escape Then

            ' With no current row, CurrentRow.Index throws and the catch sets perfil to 0, so
            ' Enter or Escape on an empty list returns 0.
            Try
                Dim hilo_com As DataGridViewRow = Listado.Rows(Listado.CurrentRow.Index)
                perfil = hilo_com.Cells(0).Value
            Catch ex As Exception
                perfil = 0
            End Try

            Me.Close()
            MyBase.Dispose()
        End If
    End Sub

End Class
