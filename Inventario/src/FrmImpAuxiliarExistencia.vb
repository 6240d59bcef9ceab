Imports System.Data.SqlClient

''' <summary>
''' Filter of the stock ledger (Auxiliar de Existencia): Informe 8, 23 (movements only) or 24
''' (alternative). Informe reads this form through its origen argument, so any instance works; the
''' report viewer builds one, calls Inicio, sets the article range and the months, and emits it
''' without showing it.
''' </summary>
Public Class FrmImpAuxiliarExistencia
    Inherits FrmFiltroInforme

    Private Shared ReadOnly Meses As String() = {"ENERO", "FEBRERO", "MARZO", "ABRIL", "MAYO", "JUNIO", "JULIO", "AGOSTO", "SEPTIEMBRE", "OCTUBRE", "NOVIEMBRE", "DICIEMBRE"}
    Friend CmbPeriodos, Cmb_Desde, Cmb_Hasta, CmbCodbodi As ComboBox
    Friend rbAuxiliar, rbSoloMovimientos, rbAlternativo As RadioButton
    Private _iniciado As Boolean

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.Name = "FrmImpAuxiliarExistencia"
        Me.Text = "Auxiliar de Existencia"
        rbAuxiliar = Opcion("rbAuxiliar", "Auxiliar", True)
        rbSoloMovimientos = Opcion("rbSoloMovimientos", "Solo movimientos")
        rbAlternativo = Opcion("rbAlternativo", "Alternativo")
        Fila("Informe", Grupo(rbAuxiliar, rbSoloMovimientos, rbAlternativo))
        CmbPeriodos = Combo("CmbPeriodos", 80)
        Fila("Período", CmbPeriodos)
        Cmb_Desde = Combo("Cmb_Desde", 110)
        Cmb_Hasta = Combo("Cmb_Hasta", 110)
        Cmb_Desde.Items.AddRange(Meses)
        Cmb_Hasta.Items.AddRange(Meses)
        Fila("Mes desde / hasta", Cmb_Desde, Cmb_Hasta)
        CmbCodbodi = Combo("CmbCodbodi")
        Fila("Bodega", CmbCodbodi)
        Rangos()
        Botones()
    End Sub

    Protected Overrides Sub Cargar()
        Inicio()
    End Sub

    ''' <summary>
    ''' Loads the periods (InvPeriodos years, plus the current one) and the warehouses, and sets the
    ''' defaults: current year, January to the current month, every warehouse. Runs once.
    ''' </summary>
    Public Sub Inicio()
        If _iniciado Then Exit Sub
        _iniciado = True
        Dim años As New List(Of String)
        Dim dt = Tabla("SELECT año FROM InvPeriodos ORDER BY año")
        For Each r As DataRow In dt.Rows
            Dim a = CStr(r(0)).Trim
            If IsNumeric(a) AndAlso Not años.Contains(a) Then años.Add(a)
        Next
        If Not años.Contains(CStr(Now.Year)) Then años.Add(CStr(Now.Year))
        años.Sort()
        CmbPeriodos.Items.Clear()
        CmbPeriodos.Items.AddRange(años.ToArray())
        CmbPeriodos.SelectedItem = CStr(Now.Year)
        Cmb_Desde.SelectedIndex = 0
        Cmb_Hasta.SelectedIndex = Now.Month - 1
        Enlazar(CmbCodbodi, Tabla(SqlBodegas, New Object() {0, "TODAS"}))
    End Sub

    Protected Overrides Sub Emitir()
        If Cmb_Desde.SelectedIndex > Cmb_Hasta.SelectedIndex Then
            Alerta_Msgbox("El mes inicial es posterior al mes final.")
            Exit Sub
        End If
        Dim n = If(rbSoloMovimientos.Checked, 23, If(rbAlternativo.Checked, 24, 8))
        If CostoPendientes(CInt(CmbPeriodos.Text), Txtcodbusi.Text, Txtcodbusf.Text, txtFamini.Text, txtFamfin.Text, txtSubini.Text, txtSubfin.Text) Then
            Informe(n, 0, Me)
        End If
    End Sub

    ''' <summary>
    ''' Says whether the report may go on. Articles of the ranges still marked procesarcosto (moved
    ''' since the last cost run, which clears the mark: CalculoCostos.ActualizaCostos) have costs
    ''' pending; then the user is asked whether to go on anyway. True means go on: nothing pending,
    ''' the user accepted, or the check itself failed (logged).
    ''' </summary>
    Public Shared Function CostoPendientes(agno As Integer, codbusi As String, codbusf As String, famini As String, famfin As String, subini As String, subfin As String) As Boolean
        Dim pendientes As Integer
        Try
            Using cn As New SqlConnection(StrCon)
                Using cmd As New SqlCommand("SELECT COUNT(*) FROM InvArticulos WHERE ISNULL(procesarcosto, 0) <> 0" &
                        " AND codbus BETWEEN @codbusi AND @codbusf AND codfam BETWEEN @famini AND @famfin AND codsub BETWEEN @subini AND @subfin", cn)
                    cmd.Parameters.AddWithValue("@codbusi", If(codbusi, ""))
                    cmd.Parameters.AddWithValue("@codbusf", If(codbusf, ""))
                    cmd.Parameters.AddWithValue("@famini", If(famini, ""))
                    cmd.Parameters.AddWithValue("@famfin", If(famfin, ""))
                    cmd.Parameters.AddWithValue("@subini", If(subini, ""))
                    cmd.Parameters.AddWithValue("@subfin", If(subfin, ""))
                    cn.Open()
                    pendientes = CInt(cmd.ExecuteScalar())
                End Using
            End Using
        Catch ex As Exception
            Log(dirdellog, "ERROR – costos pendientes " + ex.Message, "FrmImpAuxiliarExistencia " + ex.StackTrace, False)
            Return True
        End Try
        If pendientes = 0 Then Return True
        Dim msg = String.Format("Hay {0} artículo(s) con costo pendiente de cálculo. Los costos del período {1} pueden no estar al día.{2}¿Desea emitir el informe de todos modos?", pendientes, agno, vbCrLf)
        Return PreguntaSimple_Msgbox(msg) = DialogResult.Yes
    End Function
End Class
