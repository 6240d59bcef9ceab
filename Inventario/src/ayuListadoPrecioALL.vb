' Shows every price list header (code, name, start date, end date) in a grid so the user can pick
' one. The grid is filled when the form loads. Each cell event records the active row in idrow. A
' double-click passes that row to cargar, which copies its code and name into FrmDocumentos'
' CmbCodlis combo, and then the form closes.
Imports System.ComponentModel
Public Class ayuListadoPrecioALL
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Built on load from StrCon but not read by any method shown here.
    ''' </summary>
    Private ListaPrecio As ClsListaPrecio
    Private idrow As Int32
    Private _bd As BD
    Private _isondatabase As Boolean

    Private conBD As SqlClient.SqlConnection

#Region "Propiedades"
    ''' <summary>
    ''' Grid column positions, matching the column order of the SELECT in cargar_grilla; cargar
    ''' reads cells 0 and 1 by these same positions.
    ''' </summary>
    Public Enum ColGrid
        Codigo = 0
        Nombre = 1
        F_Inicio = 2
        F_Termino = 3
    End Enum
#End Region

#Region "Métodos"
    Public Sub cargar_grilla()
        Dim sSql As String
        ' The connection is opened here and disposed in the Finally block. The filled DataSet
        ' stays usable after disposal, so the grid binds after the connection is gone.
        Dim xSqlConexion As New SqlClient.SqlConnection(MdlVariables.StrCon)
        xSqlConexion.Open()
        sSql = "SELECT codlis AS Codigo, nomlis AS Nombre, fecini AS [F. Inicio], "
        sSql &= "fecfin AS [F. Termino] "
        sSql &= "FROM venListaEncabezado ORDER BY nomlis"

        Dim xSqlCom As New SqlClient.SqlCommand(sSql, xSqlConexion)
        Dim xSqlDat As New SqlClient.SqlDataAdapter
        xSqlDat.SelectCommand = xSqlCom
        Dim xDts As New DataSet


        Try
            xSqlDat.Fill(xDts)
        Finally
            xSqlConexion.Dispose()
        End Try
        Me.Listado.DataSource = xDts.Tables(0)

        With Me.Listado
            .BorderStyle = BorderStyle.None
            .Font = New Font("arial", 8)
            .DisplayedRowCount(True)
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
        End With
        ' Marks that the grid now holds rows read from the database.
        Me._isondatabase = True
    End Sub

    ''' <summary>
    ''' Reads idrow rather than row; the double-click handler sets idrow to the same value just
    ''' before calling. idrow starts at 0, so row 0 applies if no cell event has fired.
    ''' </summary>
    Public Sub cargar(ByVal row As Int32)
        With Me.Listado
            ' A header-cell event gives RowIndex -1, so a negative idrow copies nothing.
            If Me.idrow < 0 Then
            Else
                ' The chosen list goes to FrmDocumentos only while that form is visible; otherwise
                ' the call has no effect.
                If FrmDocumentos.Visible Then
                    Me.Listado.ReadOnly = True
                    Me.Listado.Item(0, Me.idrow).ReadOnly = True
                    Me.Listado.Item(1, Me.idrow).ReadOnly = True
                    Me.Listado.Item(2, Me.idrow).ReadOnly = True
                    Me.Listado.Item(3, Me.idrow).ReadOnly = True
                    ' The code (column 0) becomes the combo's selected value, and the name (column
                    ' 1) is then written as its display text.
                    FrmDocumentos.CmbCodlis.SelectedValue = Me.Listado.Item(0, Me.idrow).Value
                    FrmDocumentos.CmbCodlis.Text = Me.Listado.Item(1, Me.idrow).Value
                End If
            End If
        End With

    End Sub


#End Region

#Region "Eventos"

    Private Sub Listado_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Listado.CellContentClick
        Me.idrow = e.RowIndex
    End Sub

    Private Sub Listado_CellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Listado.CellDoubleClick
        Me.idrow = e.RowIndex
        Me.cargar(e.RowIndex)
        Me.Close()
    End Sub

    Private Sub Listado_CellEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Listado.CellEnter
        Me.idrow = e.RowIndex
    End Sub

    Private Sub Listado_CellMouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles Listado.CellMouseClick
        Me.idrow = e.RowIndex
    End Sub

#End Region

#Region "Form"

    Private Sub Frm_ListadoPrecioALL_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.ListaPrecio = New ClsListaPrecio(StrCon)
        Me.cargar_grilla()
    End Sub


#End Region
End Class
