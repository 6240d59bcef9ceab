' Hosts a Stimulsoft report viewer and turns double-clicks on report text cells into navigation.
' The clicked cell's TagValue is read, and the report name decides how it is used. For document
' reports the tag is split on '@' into group, code and number, and the matching document form is
' either brought forward or created with the parsed array as its Tag. Sales groups go to
' AbrirDocumentoVenta, which opens the document through the main menu or sends an OPEN command
' over a named pipe to the separately running sales system. Stock reports instead launch the
' auxiliary existence report for the clicked article, using the date range held in datosInforme.
Imports Stimulsoft.Report
Imports Stimulsoft.Report.Export
Imports Stimulsoft.Report.Viewer
Imports Stimulsoft.Report.Components

Public Class FrmVisorStimulsoft
    ''' <summary>
    ''' Holds three slots. Only elements 0 and 1 are read, as the from and to dates of the stock
    ''' drill-down. When either is Nothing it falls back to 01/01/1900 or today.
    ''' </summary>
    Public datosInforme() As String = New String(2) {}
    ''' <summary>
    ''' The viewer's own close command closes the whole form, which then runs the cleanup in
    ''' FormClosed.
    ''' </summary>
    Private Sub StiViewerControl1_Close(sender As Object, e As EventArgs) Handles StiViewerControl1.Close
        Me.Close()
    End Sub
    ''' <summary>
    ''' Only StiText components with a non-null TagValue react. Any other component, or an empty
    ''' tag, is ignored.
    ''' </summary>
    Private Sub StiViewerControl1_DoubleClickComponent(sender As Object, e As EventArgs) Handles StiViewerControl1.DoubleClickComponent
        If TypeOf sender Is StiText Then
            Dim objtext As New StiText
            objtext = CType(sender, StiText)
            If Not IsNothing(objtext.TagValue) Then
                ' Has eleven slots, but only the first four are filled. Slots beyond the split
                ' length stay Nothing and are handed to the opened form that way through Tag.
                Dim datos As String() = New String(10) {}
                Dim vdatos() As String
                Dim cadena As String = ""
                cadena = objtext.TagValue.ToString()
                Select Case objtext.Report.ReportName
                    Case "Auxiliar de Existencia", "Entregas por Solicitud", "Informe Matriz de Proveedores", "Informe Consumos", "Informe de Consumos - Detallado", "Informe consumos - Articulos", "Informe consumos - Unidades de negocio", "Informe consumos - Items", "Report"
                        If cadena <> "" Then
                            ' For example, the tag "1@2@1050" gives datos(0)="1", datos(1)="2",
                            ' datos(2)="1050" and datos(3)=Nothing. That routes to FrmConsumo for
                            ' document 1050.
                            vdatos = cadena.Split("@"c)
                            If vdatos.Length >= 1 Then
                                datos(0) = vdatos(0).Trim()
                            End If
                            If vdatos.Length >= 2 Then
                                datos(1) = vdatos(1).Trim()
                            End If
                            If vdatos.Length >= 3 Then
                                datos(2) = vdatos(2).Trim()
                            End If
                            If vdatos.Length >= 4 Then
                                datos(3) = vdatos(3).Trim()
                            End If
                            ' abrirdoc is raised before any form is opened. The stock branch below
                            ' resets it to False.
                            abrirdoc = True
                            ' Group "1" is switched again on the document code in datos(1). A code
                            ' not listed here, such as "5", does nothing.
                            Select Case datos(0)
                                Case "1"
                                    Select Case datos(1)
                                        Case "1"
                                            Dim frmnew1 As Form
                                            ' Looks for an open form whose Name matches
                                            ' FrmEntrada's and whose number box shows datos(2). If
                                            ' one is found it is shown and activated, and Exit Sub
                                            ' leaves the whole handler, so no duplicate window is
                                            ' created.
                                            For Each frmnew1 In My.Application.OpenForms
                                                If frmnew1.Name = FrmEntrada.Name Then
                                                    If CType(frmnew1, FrmEntrada).txtNuminv.Text = datos(2) Then
                                                        frmnew1.Show()
                                                        frmnew1.Activate()
                                                        Exit Sub
                                                    End If
                                                End If
                                            Next
                                            ' Only reached when no matching window exists. The new
                                            ' form receives the whole parsed array through Tag.
                                            frmnew1 = New FrmEntrada()
                                            frmnew1.Tag = datos
                                            frmnew1.Show()
                                        ' Same reuse-or-create pattern as code "1", applied to
                                        ' FrmConsumo.
                                        Case "2"
                                            Dim frmnew2 As Form
                                            For Each frmnew2 In My.Application.OpenForms
                                                If frmnew2.Name = FrmConsumo.Name Then
                                                    If CType(frmnew2, FrmConsumo).txtNuminv.Text = datos(2) Then
                                                        frmnew2.Show()
                                                        frmnew2.Activate()
                                                        Exit Sub
                                                    End If
                                                End If
                                            Next
                                            frmnew2 = New FrmConsumo()
                                            frmnew2.Tag = datos
                                            frmnew2.Show()
                                        ' Same reuse-or-create pattern, applied to FrmTraspaso.
                                        Case "3"
                                            Dim frmnew3 As Form
                                            For Each frmnew3 In My.Application.OpenForms
                                                If frmnew3.Name = FrmTraspaso.Name Then
                                                    If CType(frmnew3, FrmTraspaso).txtNuminv.Text = datos(2) Then
                                                        frmnew3.Show()
                                                        frmnew3.Activate()
                                                        Exit Sub
                                                    End If
                                                End If
                                            Next
                                            frmnew3 = New FrmTraspaso()
                                            frmnew3.Tag = datos
                                            frmnew3.Show()
                                        ' Same reuse-or-create pattern, applied to FrmDevolucion.
                                        Case "4"
                                            Dim frmnew4 As Form
                                            For Each frmnew4 In My.Application.OpenForms
                                                If frmnew4.Name = FrmDevolucion.Name Then
                                                    If CType(frmnew4, FrmDevolucion).txtNuminv.Text = datos(2) Then
                                                        frmnew4.Show()
                                                        frmnew4.Activate()
                                                        Exit Sub
                                                    End If
                                                End If
                                            Next
                                            frmnew4 = New FrmDevolucion()
                                            frmnew4.Tag = datos
                                            frmnew4.Show()
                                        ' Same reuse-or-create pattern, applied to FrmSolicitud.
                                        Case "8"
                                            Dim frmnew As Form
                                            For Each frmnew In My.Application.OpenForms
                                                If frmnew.Name = FrmSolicitud.Name Then
                                                    If CType(frmnew, FrmSolicitud).txtNuminv.Text = datos(2) Then
                                                        frmnew.Show()
                                                        frmnew.Activate()
                                                        Exit Sub
                                                    End If
                                                End If
                                            Next
                                            abrirdoc = True
                                            frmnew = New FrmSolicitud()
                                            frmnew.Tag = datos
                                            frmnew.Show()
                                        ' Same reuse-or-create pattern, applied to FrmDocumentos.
                                        Case "52"
                                            Dim frmnew5 As Form
                                            For Each frmnew5 In My.Application.OpenForms
                                                If frmnew5.Name = FrmDocumentos.Name Then
                                                    If CType(frmnew5, FrmDocumentos).txtNuminv.Text = datos(2) Then
                                                        frmnew5.Show()
                                                        frmnew5.Activate()
                                                        Exit Sub
                                                    End If
                                                End If
                                            Next
                                            frmnew5 = New FrmDocumentos()
                                            frmnew5.Tag = datos

                                            frmnew5.Show()

                                    End Select
                                ' Groups "10" and "50" are not opened here. The array is passed on
                                ' to the sales-document path.
                                Case "10", "50"
                                    AbrirDocumentoVenta(datos)
                            End Select
                        End If

                    ' Clicks on this report match a case with no body, so they do nothing.
                    Case "Informe de Guías de Despacho"
                    Case "Stock por Articulo", "Stock Valorizado"
                        If cadena <> "" Then
                            ' The cell text is stored in numerodoc. It is then used as both the
                            ' first and the last article code of the drill-down range.
                            numerodoc = cadena

                            Dim string_desde As Object = objtext.Report.Dictionary
                            ' The stored string is converted to a date, cut to its short date
                            ' form, and converted back. This drops any time part.
                            Dim desde As Date = CDate(CDate(IIf(Not IsNothing(datosInforme(0)), datosInforme(0), "01/01/1900")).ToShortDateString())
                            Dim Hasta As Date = CDate(CDate(IIf(Not IsNothing(datosInforme(1)), datosInforme(1), Today)).ToShortDateString())

                            Dim frm As New FrmImpAuxiliarExistencia
                            frm.Inicio()
                            frm.Txtcodbusi.Text = numerodoc
                            frm.Txtcodbusf.Text = numerodoc
                            ' The month drop-downs are zero-based. A from date of 15/03 selects
                            ' index 2. The years of desde and Hasta are not applied to the form.
                            frm.Cmb_Desde.SelectedIndex = Month(desde) - 1
                            frm.Cmb_Hasta.SelectedIndex = Month(Hasta) - 1

                            ' CostoPendientes is called on the type with the current year and the
                            ' single-article range. Informe(8, 1, frm) runs only when it returns
                            ' True.
                            Dim result = FrmImpAuxiliarExistencia.CostoPendientes(Now.Year, numerodoc, numerodoc, "0", "ZZ", "0", "ZZ")
                            If result Then
                                Informe(8, 1, frm)
                            End If
                        End If
                        ' Runs for both stock reports, even when the tag was empty.
                        abrirdoc = False
                End Select
            End If
        End If
    End Sub

    ''' <summary>
    ''' CInt and CLng throw on non-numeric parts. The Catch below turns that into an alert. Leading
    ''' zeros are normalised, so "007" becomes "7" in the fields set next.
    ''' </summary>
    Private Sub AbrirDocumentoVenta(datos As String())
        Try
            Dim grudoc As Integer = CInt(datos(0))
            Dim coddoc As Integer = CInt(datos(1))
            Dim numinv As Long = CLng(datos(2))
            Dim ventas As New ClsEncabezadoVentas(StrCon)
            ventas.grudoc = CStr(grudoc)
            ventas.coddoc = CStr(coddoc)
            ventas.numinv = CStr(numinv)
            codigodoc = ventas.coddoc
            ' Leer loads the header for the group, code and number set above. numinvfin is forced
            ' to "0" when not numeric, so the last field of the pipe message is always a number.
            ventas.Leer()
            If Not IsNumeric(ventas.numinvfin) Then
                ventas.numinvfin = CStr(0)
            End If

            ' A header in group 50 whose codsii is 50 or 52 is opened inside this application.
            ' Every other header is handed to the sales system.
            If (CDbl(ventas.grudoc) = 50) And ((CDbl(ventas.codsii) = 50) Or (CDbl(ventas.codsii) = 52)) Then
                FrmMenuPrincipal.abrirDocumento(ventas.coddoc, ventas.grudoc, ventas.numinv)
            Else
                Dim strc As String = "Ventas y Distribucion - " & rutempresa
                Dim i3 As Integer
                Dim pipecheck As Boolean = False
                ' Enumerates the local named pipes. A substring match on the name built from
                ' rutempresa shows whether the sales system is listening. If it is not, an alert
                ' is shown and nothing is sent.
                Dim pipelist() As String = System.IO.Directory.GetFiles("\\.\\pipe\\")
                For i3 = 0 To pipelist.Length - 1
                    If pipelist(i3).Contains(strc) Then
                        pipecheck = True
                        Exit For
                    End If
                Next
                If pipecheck = False Then
                    Alerta_Msgbox("Debe Abrir Sistema de Ventas", "Alerta")
                    Exit Sub
                End If
                ' Connect waits at most 1500 ms. A timeout throws and is reported by the Catch.
                Using pipestring As New System.IO.Pipes.NamedPipeClientStream(".", strc, System.IO.Pipes.PipeDirection.InOut, System.IO.Pipes.PipeOptions.None)
                If Not pipestring.IsConnected Then
                    pipestring.Connect(1500)
                End If
                Dim sr_pipe As New IO.StreamReader(pipestring)
                Dim sw_pipe As New IO.StreamWriter(pipestring)
                sw_pipe.AutoFlush = True
                ' For coddoc 33, grudoc 10, codsii 33, numinv 1050 and numinvfin 0, the message is
                ' "OPEN@INV@33@10@33@1050@0".
                Dim text As String = "OPEN@INV@" & coddoc & "@" & grudoc & "@" & ventas.codsii & "@" & ventas.numinv & "@" & ventas.numinvfin
                sw_pipe.WriteLine(text) 'enviar accion a cliente VyD

                ' Two reply lines are read in turn, so the call waits until the sales system
                ' writes both or closes the pipe.
                Dim result As String = sr_pipe.ReadLine()
                result = sr_pipe.ReadLine()

                pipestring.Close()
                End Using
            End If
        Catch ex As Exception
            ' Any failure in this method, including bad numbers, a read error or a connect
            ' timeout, ends here with the exception text appended.
            Alerta_Msgbox("Debe Abrir Sistema de Ventas " & ex.Message, "Alerta")
        End Try
    End Sub

    Private Sub FrmVisorStimulsoft_Load(sender As Object, e As EventArgs) Handles Me.Load
        If StiViewerControl1.Report.GetComponents.Count > 0 Then
        End If
    End Sub

    Private Sub FrmVisorStimulsoft_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

    End Sub

    Private Sub FrmVisorStimulsoft_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Clears the rendered pages and disposes the report, then forces repeated full
        ' collections. This lets the memory held by the disposed report be reclaimed at once
        ' instead of at the next automatic collection.
        StiViewerControl1.Report.RenderedPages.Clear()
        StiViewerControl1.Report.Dispose()
        GC.Collect()
        GC.Collect()
        GC.Collect()
    End Sub
End Class
