' Shows the offer totals from up to three suppliers for one inventory document number and lets the
' user pick one by double-clicking it. Load reads the parameters, applies any pending title and
' calls FILTRAR. FILTRAR queries invOfertas, binds the result and calls FormatGrid, which puts the
' supplier name, looked up through ConsultaCteProveedor, in front of each total. The lookup and
' the final choice both pass values through the shared codigocte, retornoString and
' retornoInteger. The caller must set numinv before the form loads, and it reads retornoInteger
' and retornoString after the form closes.
Imports System.Data.SqlClient
Public Class ayuOfertaOC

    ''' <summary>
    ''' Holds the index of the current grid column, as text, written on each key press in the grid.
    ''' </summary>
    Dim colum As String
    ''' <summary>
    ''' Document number whose offers are listed; FILTRAR concatenates it into the query during Load,
    ''' so it must be assigned before the form is shown.
    ''' </summary>
    Public numinv As Integer
    Private Sub FormatGrid()
        With dgvAyuda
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
        ' LIMPIA COLUMNAS
        For Each column As DataGridViewColumn In dgvAyuda.Columns
            column.Visible = False
        Next
        With dgvAyuda.Columns("numinv")
            .Width = 70
            .HeaderText = "Número Documento"
            .Visible = True
            .DisplayIndex = 0
            .ReadOnly = True
        End With

        ' The supplier id columns stay hidden but must remain in the grid, because the name lookup
        ' below and the double-click handler both read their cells.
        With dgvAyuda.Columns("rutProveedor1")
            .Width = 70
            .HeaderText = "Proveedor 1"
            .Visible = False
            .DisplayIndex = 1
            .ReadOnly = True
        End With

        With dgvAyuda.Columns("total1")
            .Width = 220
            .HeaderText = "Oferta 1"
            .Visible = True
            .DisplayIndex = 2
            .ReadOnly = True
        End With

        With dgvAyuda.Columns("rutProveedor2")
            .Width = 70
            .HeaderText = "Proveedor 2"
            .Visible = False
            .DisplayIndex = 3
            .ReadOnly = True
        End With

        With dgvAyuda.Columns("total2")
            .Width = 220
            .HeaderText = "Oferta 2"
            .Visible = True
            .DisplayIndex = 4
            .ReadOnly = True
        End With

        With dgvAyuda.Columns("rutProveedor3")
            .Width = 70
            .HeaderText = "Proveedor 3"
            .Visible = False
            .DisplayIndex = 5
            .ReadOnly = True
        End With

        With dgvAyuda.Columns("total3")
            .Width = 220
            .HeaderText = "Oferta 3"
            .Visible = True
            .DisplayIndex = 6
            .ReadOnly = True
        End With

        ' Each total becomes name/total, with the name cut to 15 characters. For example, a
        ' 17-character name ABCDEFGHIJKLMNOPQ and total '$ 12500' give 'ABCDEFGHIJKLMNO/$ 12500'.
        ' When the lookup fails, the total is left unchanged.
        For Each dr As DataGridViewRow In dgvAyuda.Rows
            ' codigocte is the input of ConsultaCteProveedor and retornoString is its output, so
            ' each assignment must come directly before its call.
            codigocte = dr.Cells("rutProveedor1").Value
            If ConsultaCteProveedor() Then
                If retornoString.Length >= 15 Then
                    dr.Cells("total1").Value = retornoString.Substring(0, 15) & "/" & dr.Cells("total1").Value
                Else
                    dr.Cells("total1").Value = retornoString & "/" & dr.Cells("total1").Value
                End If
            End If
            codigocte = dr.Cells("rutProveedor2").Value
            If ConsultaCteProveedor() Then
                If retornoString.Length >= 15 Then
                    dr.Cells("total2").Value = retornoString.Substring(0, 15) & "/" & dr.Cells("total2").Value
                Else
                    dr.Cells("total2").Value = retornoString & "/" & dr.Cells("total2").Value
                End If
            End If
            codigocte = dr.Cells("rutProveedor3").Value
            If ConsultaCteProveedor() Then
                If retornoString.Length >= 15 Then
                    dr.Cells("total3").Value = retornoString.Substring(0, 15) & "/" & dr.Cells("total3").Value
                Else
                    dr.Cells("total3").Value = retornoString & "/" & dr.Cells("total3").Value
                End If
            End If

        Next
    End Sub

    ''' <summary>
    ''' Reads the Clientes record whose rutcte equals codigocte and puts its nomcte in
    ''' retornoString. retornoString is cleared first, so after a failed read it is empty and the
    ''' function returns False.
    ''' </summary>
    Private Function ConsultaCteProveedor() As Boolean
        retornoString = ""
        Dim unCliente As New Clientes(StrCon)
        unCliente.rutcte = codigocte
        If unCliente.Leer() Then
            retornoString = unCliente.nomcte
            Return True
        Else
            Return False
        End If
    End Function

    Private Sub dgvAyuda_KeyPress(sender As Object, e As KeyPressEventArgs) Handles dgvAyuda.KeyPress
        ' With no current cell there is no column to record, so the handler does nothing.
        If IsNothing(dgvAyuda.CurrentCell) Then Exit Sub
        Dim col As DataGridViewRow = dgvAyuda.CurrentRow
        Dim k As Integer = dgvAyuda.CurrentCell.ColumnIndex
        colum = k
    End Sub
    Dim parametrosInv As ParametrosInv
    Dim unCliente As Clientes
    Private Sub FrmAyuPartes_Load(sender As Object, e As EventArgs) Handles Me.Load
        parametrosInv = New ParametrosInv(StrCon)
        unCliente = New Clientes(StrCon)
        parametrosInv.Leer()
        ' titulo_lookup is cleared after use so that a title set for this lookup does not carry
        ' over to the next form that reads it.
        If titulo_lookup <> "" Then Me.TitleText = titulo_lookup
        titulo_lookup = ""
        txtBuscar.Text = ""
        Dim camposbusqueda(3) As String
        FILTRAR()
    End Sub
    Dim tipo As Integer
    Dim cerrada As Integer
    Dim tipo2 As Integer = 0
    Private Sub dgvAyuda_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvAyuda.CellDoubleClick
        Dim ColumnIn As Integer = e.ColumnIndex
        Dim rowI As Integer = e.RowIndex
        ' Double-clicks on the column header arrive with row index -1 and are ignored.
        If rowI < 0 Then Exit Sub

        ' The chosen offer number (1 to 3) goes to retornoInteger and that offer's supplier id
        ' goes to retornoString before the form closes; this replaces the name FormatGrid left
        ' there. Double-clicking the document number column only shows a message and keeps the
        ' form open.
        Select Case ColumnIn
            Case dgvAyuda.Columns("total1").Index
                retornoInteger = 1
                retornoString = dgvAyuda.Rows(rowI).Cells("rutProveedor1").Value.ToString
                Me.Close()
            Case dgvAyuda.Columns("total2").Index
                retornoInteger = 2
                retornoString = dgvAyuda.Rows(rowI).Cells("rutProveedor2").Value.ToString
                Me.Close()
            Case dgvAyuda.Columns("total3").Index
                retornoInteger = 3
                retornoString = dgvAyuda.Rows(rowI).Cells("rutProveedor3").Value.ToString
                Me.Close()
            Case Else
                MsgBox("Debe Seleccionar una Oferta")
        End Select
    End Sub
    Public Sub FILTRAR()

        dgvAyuda.DataSource = Nothing
        Dim ClsConexion As New ClsConexion
        ClsConexion.BDD_("Contabilidad")
        Dim sCon As New SqlConnection(StrCon)

        Dim StrSql As String = ""
        Try
            Call sCon.Open()

            StrSql = " SELECT "
            StrSql += " O.numinv, "
            StrSql += " O.rutProveedor1, "
            ' Each offer total sums that supplier's pretot values converted to INT and returns the
            ' sum as text prefixed with '$ '. For example, lines of 1000 and 2500 give '$ 3500',
            ' which the grid then treats as a string.
            StrSql += " '$ ' + CONVERT(VARCHAR, SUM(CONVERT(INT, O.pretot1))) AS total1, "
            StrSql += " O.rutProveedor2, "
            StrSql += " '$ ' + CONVERT(VARCHAR, SUM(CONVERT(INT, O.pretot2))) AS total2, "
            StrSql += " O.rutProveedor3,"
            StrSql += " '$ ' + CONVERT(VARCHAR, SUM(CONVERT(INT, O.pretot3))) AS total3 "
            StrSql += " From [invOfertas] O "
            StrSql += " WHERE O.numinv = " & numinv
            ' Grouping by the three supplier columns gives one row for each distinct combination
            ' of suppliers found for the document.
            StrSql += " GROUP BY O.numinv, O.rutProveedor1, O.rutProveedor2, O.rutProveedor3"

            Dim dad As New SqlDataAdapter(StrSql, sCon)
            Dim dts As New DataSet
            dad.Fill(dts)
            dgvAyuda.DataSource = dts.Tables(0)

            ' FormatGrid must run after binding, because it addresses columns by the names the
            ' query produced.
            FormatGrid()

            Pn_Buscar.Visible = False
            dgvAyuda.Focus()
            sCon.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            ' The connection is closed here on both the success path and the error path. A query
            ' error is only reported in a message box and leaves the grid empty, since DataSource
            ' was cleared at the start.
            sCon.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Enter hides the search panel and keeps the typed text; Escape also clears the text.
    ''' </summary>
    Private Sub txtBuscar_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtBuscar.KeyPress
        If e.KeyChar = Chr(13) Then
            Pn_Buscar.Visible = False
        End If
        If e.KeyChar = Chr(27) Then
            txtBuscar.Text = ""
            Pn_Buscar.Visible = False
        End If
    End Sub

End Class
