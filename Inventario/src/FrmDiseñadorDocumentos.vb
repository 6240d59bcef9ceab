' Hosts a Stimulsoft report designer that edits the print template of one inventory document type.
' Templates are stored as bytes in the VenFormatos table, under a name chosen from the form's Tag.
' On load, the template is read from the database, or a blank one is created and saved on request.
' It is then bound to a DataSet from ClsEncabezado and shown in designerControl1. The designer's
' global open, save and close events are routed to this form: save writes back to the table, open
' reads a .mrt file from disk, and close compares ReportChanged stamps to decide whether to ask
' about saving. Handlers are added in the constructor and removed in FormClosed.
Imports System.Windows.Forms
Imports DevComponents.DotNetBar
Imports Stimulsoft.Report
Imports Stimulsoft.Report.Design
Imports Stimulsoft.Report.Export
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports System.IO

Public Class FrmDiseñadorDocumentos
    Dim preguntar As Boolean = False
    ''' <summary>
    ''' ReportChanged value taken when the template is loaded; the close handler compares it with
    ''' the current value to detect edits.
    ''' </summary>
    Dim fecha_cambio As Date
    ''' <summary>
    ''' Key of the template row in VenFormatos, set from coddoc in Form1_Load and used by both the
    ''' select and the upsert.
    ''' </summary>
    Dim nombrearchivo As String
    Dim nombrearchivodef As String
    Dim coddoc As Integer
    Dim unencabezado As ClsEncabezado
    Dim reportname As String
    Dim estado As Integer = 0
    ''' <summary>
    ''' Set only when reading the template throws, so cargar_reporte does not offer to create a
    ''' blank template.
    ''' </summary>
    Dim cerrar As Boolean = False

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        AddHandler StiOptions.Engine.GlobalEvents.SavingReportInDesigner, AddressOf GlobalEvents_SavingReportInDesigner
        AddHandler StiOptions.Engine.GlobalEvents.LoadingReportInDesigner, AddressOf GlobalEvents_LoadingReportInDesigner
        AddHandler StiOptions.Engine.GlobalEvents.ClosingDesigner, AddressOf GlobalEvents_ClosingReportInDesigner
        unencabezado = New ClsEncabezado(strcon)
        'Add any initialization after the InitializeComponent() call.
    End Sub

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' The caller must put the document code in Tag before showing the form; for example, Tag 3
        ' selects plantillaTRA.
        coddoc = Me.Tag
        nombrearchivo = ""

        Select Case coddoc
            Case 1
                nombrearchivo = "plantillaPE"
                Text = "DISEÑADOR PARTE DE ENTRADA"
            Case 2
                nombrearchivo = "plantillaCON"
                Text = "DISEÑADOR CONSUMO"
            Case 3
                nombrearchivo = "plantillaTRA"
                Text = "DISEÑADOR TRASPASO"
            Case 4
                nombrearchivo = "plantillaDEV"
                Text = "DISEÑADOR DEVOLUCIÓN"
            Case 6
                nombrearchivo = "plantillaOC"
                Me.Text = "DISEÑADOR ORDEN DE COMPRA"
            Case 8
                nombrearchivo = "plantillaSOL"
                Me.Text = "DISEÑADOR SOLICITUD"
            Case Else
                Me.Close()
        End Select

        cargar_reporte()
    End Sub


    ''' <summary>
    ''' Replaces the designer's own open command. Setting e.Processed stops the default handling,
    ''' and the chosen .mrt file is loaded into the report already in designerControl1.
    ''' </summary>
    Private Sub GlobalEvents_LoadingReportInDesigner(ByVal sender As Object, ByVal e As StiLoadingObjectEventArgs)
        Dim report As New StiReport()
        e.Processed = True
        Dim myStream As Stream = Nothing
        Dim openFileDialog1 As New OpenFileDialog()

        openFileDialog1.InitialDirectory = "c:\"
        openFileDialog1.Filter = "txt files (*.mrt)|*.mrt"
        openFileDialog1.FilterIndex = 1
        openFileDialog1.RestoreDirectory = True

        ' Cancelling the dialog leaves the current report untouched.
        If openFileDialog1.ShowDialog() = DialogResult.OK Then
            Try
                myStream = openFileDialog1.OpenFile()
                If (myStream IsNot Nothing) Then

                    designerControl1.Report.Load(myStream)

                End If

            Catch ex As Exception
                MessageBox.Show("Cannot read file from disk. Original error: " & ex.Message)
            Finally
                ' Closing in Finally releases the file even when Load throws.
                If (myStream IsNot Nothing) Then
                    myStream.Close()
                End If
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Sends the designer's save to the database instead of a file; with no report open, Processed
    ''' stays unset and the default handling runs.
    ''' </summary>
    Private Sub GlobalEvents_SavingReportInDesigner(ByVal sender As Object, ByVal e As StiSavingObjectEventArgs)
        If designerControl1.Report Is Nothing Then
            Return
        End If
        e.Processed = True
        Guardar_reporte()
    End Sub


    ''' <summary>
    ''' Serializes the designer's report to bytes and upserts them under nombrearchivo. It returns
    ''' True on success, or False after showing the exception; the close handler relies on that
    ''' result to keep the designer open.
    ''' </summary>
    Private Function Guardar_reporte() As Boolean
        Dim sql As String
        Try
            Dim fileData As Byte()
            Guardar_reporte = True

            Dim fileData1 As Byte()
            Dim msRead1 As New MemoryStream
            designerControl1.Report.Save(msRead1)
            ReDim fileData1(msRead1.Length - 1)
            fileData1 = msRead1.ToArray()

            fileData = msRead1.ToArray()
            Dim cn As New SqlClient.SqlConnection(strcon)

            sql = ""

            ' One batch either inserts the row or overwrites its bytes, so saving the same name
            ' again updates the row instead of adding another.
            sql = "   IF NOT EXISTS (SELECT * FROM VenFormatos WHERE nombre_archivo = @nombre_archivo)"
            sql = sql & "  BEGIN "
            sql = sql & "      INSERT INTO VenFormatos(nombre_archivo,archivo)"
            sql = sql & "      VALUES(@nombre_archivo, @FileData)"
            sql = sql & "  END"
            sql = sql & "  ELSE"
            sql = sql & "  BEGIN"
            sql = sql & "     UPDATE VenFormatos"
            sql = sql & "     SET archivo = @FileData"
            sql = sql & "     WHERE nombre_archivo = @nombre_archivo"
            sql = sql & "  END"

            Dim cmd As New SqlClient.SqlCommand(sql, cn)
            cmd.Parameters.Add(New SqlParameter("@nombre_archivo", nombrearchivo))
            cmd.Parameters.Add(New SqlParameter("@FileData", fileData))

            cn.Open()

            cmd.ExecuteNonQuery()
            cn.Close()

        Catch ex As Exception
            Guardar_reporte = False
            MessageBox.Show(ex.ToString)
        End Try
    End Function

    Private Sub designerControl1_Load(sender As Object, e As EventArgs) Handles designerControl1.Load

    End Sub

    Sub cargar_reporte()
        Dim unreporte As New StiReport
        ' YA TENGO UNA CLASE DE UN REPORTE 
        unreporte = Obtener_Reporte()

        ' Nothing means the row is missing. A blank template is saved first so that the repeated
        ' load finds a row. A template that could not be read has closed the form instead.
        If IsNothing(unreporte) = True And Not cerrar Then
            Dim Obj_O_Val As Object = PreguntaSimple_Msgbox("Archivo No Existe ¿Desea Crear Uno en Blanco?", "Confirmación")
            If (Obj_O_Val = MsgBoxResult.Yes) Then

                unreporte = New StiReport()
                designerControl1.Report = unreporte
                Guardar_reporte()
                ' The recursive call reads back the row just saved; if that save failed, no row
                ' exists and the user is asked again.
                cargar_reporte()
            Else
                Me.Close()
            End If
        ElseIf IsNothing(unreporte) = False Then
            unreporte.PreviewMode = StiPreviewMode.StandardAndDotMatrix

            Dim unds As New DataSet
            ' The DataSet that ClsEncabezado returns for this coddoc is registered as the report's
            ' data, so its tables are available while designing.
            unencabezado.coddoc = coddoc
            unencabezado.numinv = 0
            unds = unencabezado.Ds_Plantilla(1)

            unreporte.RegData(unds)
            designerControl1.Report = unreporte
            ' Taken after RegData, so binding data is not counted as an edit when closing.
            fecha_cambio = unreporte.ReportChanged
            unreporte.ReportName = reportname

        End If
    End Sub

    ''' <summary>
    ''' Selects the template by nombrearchivo and returns a StiReport loaded from its bytes.
    ''' </summary>
    Private Function Obtener_Reporte() As StiReport
        Dim cod_reporte As Integer
        Dim unreporte As New StiReport

        cod_reporte = 1


        Try
            Dim cn As New SqlClient.SqlConnection(strcon)
            Dim da As New SqlClient.SqlDataAdapter("Select nombre_archivo,archivo FROM VenFormatos WHERE nombre_archivo=@nombre_archivo", cn)
            Dim ds As New DataSet

            da.SelectCommand.Parameters.Add(New SqlParameter("@nombre_archivo", nombrearchivo))
            da.Fill(ds, "Archivo")

            ' Nothing only when no row matches; a connection or load error is shown and closes the
            ' form, so the stored template is never replaced by a blank one.
            If ds.Tables(0).Rows.Count = 0 Then Return Nothing
            ' Only the first matching row is loaded.
            Dim fileData As Byte() = CType(ds.Tables(0).Rows(0)("archivo"), Byte())

            unreporte.Load(fileData)
            Return unreporte


        Catch ex As Exception
            MessageBox.Show(ex.Message)
            cerrar = True
            Me.Close()
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Runs when the designer closes. An unchanged stamp lets it close silently. Otherwise, Yes
    ''' saves and cancels the close if saving fails, No detaches the report and lets the close
    ''' proceed, and Cancel keeps the designer open.
    ''' </summary>
    Private Sub GlobalEvents_ClosingReportInDesigner(ByVal sender As Object, ByVal e As CancelEventArgs)
        If designerControl1.Report Is Nothing Then
            Return
        End If

        If fecha_cambio = designerControl1.Report.ReportChanged Then
            e.Cancel = False
        Else
            Dim Obj_O_Val As Object = Pregunta_Msgbox("¿Desea Guardar los Cambios?", "Confirmación")

            Select Case Obj_O_Val
                Case MsgBoxResult.Yes
                    If Guardar_reporte() Then
                        e.Cancel = False
                    Else
                        e.Cancel = True
                    End If
                Case MsgBoxResult.No
                    designerControl1.Report = Nothing

                Case MsgBoxResult.Cancel
                    e.Cancel = True
            End Select

        End If
    End Sub

    ''' <summary>
    ''' The global events reach every designer that added its handlers, so a closed one takes them
    ''' away; otherwise later designers would run this one's open, save and close handlers too.
    ''' </summary>
    Private Sub FrmDiseñadorDocumentos_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        RemoveHandler StiOptions.Engine.GlobalEvents.SavingReportInDesigner, AddressOf GlobalEvents_SavingReportInDesigner
        RemoveHandler StiOptions.Engine.GlobalEvents.LoadingReportInDesigner, AddressOf GlobalEvents_LoadingReportInDesigner
        RemoveHandler StiOptions.Engine.GlobalEvents.ClosingDesigner, AddressOf GlobalEvents_ClosingReportInDesigner
    End Sub

    ''' <summary>
    ''' Writes the current report to a user-chosen file; an empty FileName, as after cancelling,
    ''' skips the save.
    ''' </summary>
    Private Sub ButtonItem16_Click(sender As Object, e As EventArgs)
        Dim dlg As New SaveFileDialog()
        Dim result As DialogResult = dlg.ShowDialog()

        If dlg.FileName.ToString <> "" Then

            designerControl1.Report.Save(dlg.FileName)
        End If
    End Sub

End Class
