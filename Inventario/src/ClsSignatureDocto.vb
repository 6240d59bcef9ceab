Imports System.Runtime.InteropServices
Imports System.Text
Imports System.IO
Imports System.Data.SqlClient

''' <summary>
''' Reads one stored sales document and writes it as a text file with an .SPF extension under the
''' folder held in directorio1. Archivo writes ";"-separated lines for any document code.
''' Archivo_Guias writes a positional layout with the name part GUIADES. Both take their keys from
''' dic_documento and their detail lines from the rows of dgvdetalle_g. Both set codigodoc and,
''' after a successful write, impresion_ok.
''' </summary>
Public Class ClsSignatureDocto

    ''' <summary>
    ''' Each BDD_ call comes just before a group of constructors, and each of those constructors
    ''' receives StrCon as it stands after that call, so moving a constructor to another group
    ''' changes the StrCon it gets.
    ''' </summary>
    Private oConexión As New ClsConexion
    ''' <summary>
    ''' Filled by LeerSignature from coddoc and numinv. It then supplies codsii, numinv and the
    ''' amounts for the file name and the header, totals and reference lines, and finally the keys
    ''' for MarcaImpreso.
    ''' </summary>
    Private unEncabezado As ClsEncabezado
    ''' <summary>
    ''' Looked up by Grupo and coddoc. Its Nombre is read only for the notification shown after a
    ''' successful write.
    ''' </summary>
    Private Documentos As ClsMDocumentos
    ''' <summary>
    ''' Read once per call; directorio1 is the folder that both the file path and Create_Directory
    ''' start from.
    ''' </summary>
    Private unParametro As ParametrosVen
    Private unRegistro As Registro
    Private unCliente As Clientes
    Private unContacto As ClsContactos
    Private unaRegion As ClsRegion
    ''' <summary>
    ''' In Archivo it is keyed by each detail row's codbus, but the detail line itself is built from
    ''' the grid cells.
    ''' </summary>
    Private unArticulo As Articulos
    Private unUniMed As Unidades
    ''' <summary>
    ''' Built only in Archivo_Guias, where it is read for the CodPag held in dic_documento.
    ''' </summary>
    Private unaForma As FormaPago

    ''' <summary>
    ''' Create_Directory does not read this return value; it checks the folder with Dir$ afterwards.
    ''' </summary>
    Private Declare Function MakeSureDirectoryPathExists Lib "imagehlp.dll" (ByVal lpPath As String) As Long
    ''' <summary>
    ''' MakeSureDirectoryPathExists only creates folders up to the last backslash, so the trailing
    ''' one is added to have the final folder created too.
    ''' </summary>
    Private Function Create_Directory(ByVal sDirPath As String) As Boolean
        If Right$(sDirPath, 1) <> "\" Then
            sDirPath = sDirPath & "\"
        End If
        ' Dir$ with vbDirectory returns an empty string for a path that does not exist, so the API
        ' is called only when the folder is missing.
        If Len(Dir$(sDirPath, vbDirectory)) = 0 Then
            MakeSureDirectoryPathExists(sDirPath)
            ' Success is judged by looking for the folder again. True means the folder exists once
            ' the call returns, whether or not it had to be created.
            If Len(Dir$(sDirPath, vbDirectory)) = 0 Then
                Create_Directory = False
            Else
                Create_Directory = True
            End If
        Else
            Create_Directory = True
        End If
    End Function


    ''' <summary>
    ''' Looks up the header with CodDoc and Numinv from dic_documento, then writes two blank lines,
    ''' a header line, a totals line, one line per named grid row, blank lines up to a fixed detail
    ''' height, five comment lines and up to three reference lines. A missing document or a declined
    ''' overwrite returns with nothing written and impresion_ok untouched.
    ''' </summary>
    Public Sub Archivo()

        ' Starts False and becomes True only after the last write and the Flush succeed. It
        ' decides whether the document is marked printed and announced.
        Dim archivookey As Boolean
        Dim msgtext As String = Nothing

        oConexión.BDD_("Inventario")
        unUniMed = New Unidades(StrCon)
        unArticulo = New Articulos(StrCon)

        oConexión.BDD_("ventas")
        unParametro = New ParametrosVen(StrCon)
        unEncabezado = New ClsEncabezado(StrCon)
        Documentos = New ClsMDocumentos(StrCon)

        oConexión.BDD_("soltecs")
        unaRegion = New ClsRegion(StrCon)
        unRegistro = New Registro(StrCon)

        oConexión.BDD_("Contabilidad")
        unCliente = New Clientes(StrCon)
        unContacto = New ClsContactos(StrCon)

        ' Each variable holds one field of the header or totals line and is filled just before
        ' that line is written.
        Dim Num_Linea, Fecha_Dcto, Condicion_pago, Fecha_Entrega, inutil, Rut_Cliente, Nombre_Cliente, Giro_Cliente, Inutil2, msje_Dcto, _
        Compañia_sub, Ciudad_Scia, Total_exento, Total_Neto, Total_iva, Total_Dcto, _
        D_R, T_Valor, Desc_Rec, Porcen_Valor, Monto_VrR As String

        Dim cod_alternativo, Nombre_Articulo, Cantidad, P_Unit, Valor_linea As String

        Dim coment As String = ""

        Dim tipo_d_r As String = ""
        Dim tipo_v_r As String = ""
        Dim nro_ref As String = ""
        Dim ref_motivo As String = ""

        'Inicizalizacion de variables

        Num_Linea = ""
        Fecha_Dcto = ""
        Condicion_pago = ""
        Fecha_Entrega = ""
        inutil = ""
        Rut_Cliente = ""
        Nombre_Cliente = ""
        Giro_Cliente = ""
        Inutil2 = ""
        msje_Dcto = ""
        Compañia_sub = ""
        Ciudad_Scia = ""
        Total_exento = ""
        Total_Neto = ""
        Total_iva = ""
        Total_Dcto = ""
        D_R = ""
        T_Valor = ""
        Desc_Rec = ""
        Porcen_Valor = ""
        Monto_VrR = ""
        cod_alternativo = ""
        Nombre_Articulo = ""
        Cantidad = ""
        P_Unit = ""
        Valor_linea = ""

        ' Neither Leer result is checked; the code goes on either way.
        If unRegistro.Leer Then
        End If
        If unParametro.Leer Then
        End If


        ' Only coddoc and numinv are set before LeerSignature. GruDoc is not used for the lookup,
        ' and codigodoc receives the same code as unEncabezado.coddoc.
        unEncabezado.coddoc = dic_documento("CodDoc")
        codigodoc = dic_documento("CodDoc")
        unEncabezado.numinv = dic_documento("Numinv")
        ' When the lookup fails, the user sees the three keys from dic_documento, and no file,
        ' folder or printed mark is produced.
        If Not unEncabezado.LeerSignature Then
            MsgBox("No se encontró el documento." & vbCr & _
              "Por facvor, tome nota de la siguiente información y comuníquese con soporte:" & _
              vbCr & vbCr & _
              "     Grupo Documento : " & dic_documento("GruDoc") & vbCr & _
              "     Tipo Documento : " & dic_documento("CodDoc") & vbCr & _
               "     Nro. Documento : " & dic_documento("Numinv") _
              , MsgBoxStyle.Critical, "")

        Else
            Documentos.Grupo = dic_documento("GruDoc")
            Documentos.coddoc = dic_documento("CodDoc")
            ' The Leer result is not checked; Documentos.Nombre is read only for the closing
            ' notification.
            If Documentos.Leer Then

            End If

            Dim nombre_archivo As String
            Dim dir_ok As Boolean
            ' nombre_tipos is chosen from codsii. Convert.ToInt32 throws for a non-numeric codsii
            ' before the Try is reached, so that error leaves Archivo with no file written.
            Dim nombre_tipos As String


            ' Unknown codes still get a file, with the name part "XXXX" followed by the code.
            Select Case Convert.ToInt32(unEncabezado.codsii)
                Case 33 'factura
                    nombre_tipos = "FACAFE"
                Case 34 'factura exenta
                    nombre_tipos = "FACEXE"

                Case 56 'NOTA DEB.
                    nombre_tipos = "NOTDEB"

                Case 61 'NOTA CRED.
                    nombre_tipos = "NOTCRED"

                Case 52 ' guia
                    nombre_tipos = "GUIADES"

                Case Else
                    nombre_tipos = "XXXX" & unEncabezado.codsii

            End Select

            ' Each document code gets its own folder under directorio1.
            dir_ok = Create_Directory(unParametro.directorio1 & "\" & unEncabezado.codsii)

            ' With codsii 33 and numinv 1234 this gives directorio1\033_NPG_FACAFE_1234.SPF.
            nombre_archivo = unParametro.directorio1 & "\0" & unEncabezado.codsii.ToString & "_NPG_" & nombre_tipos & "_" & unEncabezado.numinv & ".SPF"

            ' Answering No leaves the file as it is, with no notification and without marking the
            ' document printed.
            If File.Exists(nombre_archivo) Then
                If Not MsgBox("Archivo Existente. ¿ Desea Sobreescribirlo ?", MsgBoxStyle.YesNo, nombre_archivo) = MsgBoxResult.Yes Then
                    Exit Sub
                End If
            End If

            ' Starts as Nothing so Finally can tell whether a writer was ever created; if
            ' File.Create throws, there is nothing to close.
            Dim srFac As StreamWriter = Nothing
            Try
                ' para sobreescribir
                Dim fsFac As Stream = File.Create(nombre_archivo)
                ' File.Create truncates an existing file, so a failure after this point leaves a
                ' partial file where the old one was.
                srFac = New StreamWriter(fsFac, Encoding.Default)

                ' PadLeft never truncates: numinv 1234 becomes 00000001234, but a value longer
                ' than 11 characters is written whole and shifts every later field on the line.
                Num_Linea = unEncabezado.numinv.PadLeft(11, "0")

                ' The two dates and the payment code are written as LeerSignature returned them,
                ' without padding, so their width is whatever is stored.
                Fecha_Dcto = unEncabezado.fecdoc
                Condicion_pago = unEncabezado.codpag
                Fecha_Entrega = unEncabezado.fecven
                ' A 60-space filler keeps the following fields at fixed columns.
                inutil = " ".PadLeft(60, " ")

                ' rutcte 1234567 with check digit K gives 01234567-K.
                Rut_Cliente = unEncabezado.rutcte.PadLeft(8, "0") & "-" & unEncabezado.digcte
                ' PadRight only pads: a name over 100 characters is written whole and moves every
                ' later field on the line.
                Nombre_Cliente = unEncabezado.nomcte.PadRight(100)
                Giro_Cliente = unEncabezado.gircte.PadRight(40)
                Inutil2 = "".PadRight(80)
                ' dirsuc is padded to 60 and becomes the last field, which WriteLine ends the
                ' header line with.
                msje_Dcto = unEncabezado.dirsuc.PadRight(60)

                ' The two blank lines come before the header line.
                srFac.WriteLine("")
                srFac.WriteLine("")
                ' The header line has ten ";"-separated fields: number, document date, payment
                ' code, due date, 60 blanks, rut, name, giro, 80 blanks and dirsuc.
                srFac.Write(Num_Linea)
                srFac.Write(";")
                srFac.Write(Fecha_Dcto)
                srFac.Write(";")
                srFac.Write(Condicion_pago)
                srFac.Write(";")
                srFac.Write(Fecha_Entrega)
                srFac.Write(";")
                srFac.Write(inutil)
                srFac.Write(";")
                srFac.Write(Rut_Cliente)
                srFac.Write(";")
                srFac.Write(Nombre_Cliente)
                srFac.Write(";")
                srFac.Write(Giro_Cliente)
                srFac.Write(";")
                srFac.Write(Inutil2)
                srFac.Write(";")
                srFac.WriteLine(msje_Dcto)

                ' Upper-casing after padding keeps the 20-character width.
                Compañia_sub = dic_documento("ComFilial").PadRight(20).ToUpper
                ' Company and city come from dic_documento rather than from the header read by
                ' LeerSignature.
                Ciudad_Scia = dic_documento("CiuFilial").PadRight(20).ToUpper

                ' When maniva is "0" the net amount goes in the exempt column and the net column
                ' is all zeros; otherwise the reverse. Dots are removed, so "1.190" becomes
                ' 000000000000001190.
                Total_exento = IIf(unEncabezado.maniva = "0", unEncabezado.neto.ToString.Replace(".", "").PadLeft(18, "0"), "0".PadLeft(18, "0"))
                ' IIf evaluates both branches before choosing, so neto.ToString runs whichever way
                ' maniva points.
                Total_Neto = IIf(unEncabezado.maniva = "0", "0".PadLeft(18, "0"), unEncabezado.neto.ToString.Replace(".", "").PadLeft(18, "0"))
                ' iva and total are used as strings directly. Dots are removed and zeros fill 18
                ' places, so "19.000" becomes 000000000000019000; a comma in the value stays in.
                Total_iva = unEncabezado.iva.Replace(".", "").PadLeft(18, "0")
                Total_Dcto = unEncabezado.total.Replace(".", "").PadLeft(18, "0")


                ' Discounts are always written as a "D" type amount in "$".
                D_R = "D"
                T_Valor = "$"
                ' The discount is zero-padded to 15 after its dots are removed: "2.500" becomes
                ' 000000000002500.
                Desc_Rec = unEncabezado.descuentos.Replace(".", "").PadLeft(15, "0")
                ' The percentage column is always six blanks.
                Porcen_Valor = "".PadLeft(6, " ")
                ' Blanks fill the rest of the totals line to its fixed width.
                Monto_VrR = "".PadLeft(131, " ")

                ' The totals line has eleven ";"-separated fields: company, city, exempt, net,
                ' tax, total, "D", "$", discount, six blanks and 131 blanks.
                srFac.Write(Compañia_sub)
                srFac.Write(";")
                srFac.Write(Ciudad_Scia)
                srFac.Write(";")
                srFac.Write(Total_exento)
                srFac.Write(";")
                srFac.Write(Total_Neto)
                srFac.Write(";")
                srFac.Write(Total_iva)
                srFac.Write(";")
                srFac.Write(Total_Dcto)
                srFac.Write(";")
                srFac.Write(D_R)
                srFac.Write(";")
                srFac.Write(T_Valor)
                srFac.Write(";")
                srFac.Write(Desc_Rec)
                srFac.Write(";")
                srFac.Write(Porcen_Valor)
                srFac.Write(";")
                srFac.WriteLine(Monto_VrR)

                ' num_linea_text counts every grid row, and cantImprime is derived from it after
                ' the loop to size the blank filler.
                Dim num_linea_text As Integer = 0
                Dim cantImprime As Integer
                ' The counter also counts rows skipped below for an empty nomart, so those rows
                ' still use up a slot in the detail area.
                For Each row As DataGridViewRow In dgvdetalle_g.Rows
                    num_linea_text += 1

                    Dim cantidad1 As Double = 0
                    ' A DBNull nomart writes no detail line for that row.
                    If Not IsDBNull(row.Cells("nomart").Value) Then
                        ' This comparison is late-bound on Object, where Nothing compares like an
                        ' empty string, so a row with a blank name is skipped too.
                        If row.Cells("nomart").Value <> Nothing Then

                            cantidad1 = Convert.ToDouble(row.Cells("pretot").Value)
                            ' codigobus takes the row's codbus and becomes the first field of the
                            ' detail line.
                            codigobus = row.Cells("codbus").Value.ToString

                            unArticulo.codbus = CStr(row.Cells("codbus").Value)

                            ' The Leer result is not checked, and nothing it loads is written to
                            ' the line.
                            If unArticulo.Leer(False) Then

                            End If

                            ' The code column is blank-padded to 35, matching the 35 blanks that
                            ' open each comment line below.
                            cod_alternativo = codigobus.PadRight(35, " ")
                            Nombre_Articulo = row.Cells("nomart").Value.ToString.PadRight(80)
                            ' Only a ",0000" decimal part is removed: "3,0000" becomes 3, but
                            ' "2,5000" keeps its comma.
                            Cantidad = row.Cells("cantidad").Value.ToString.Replace(",0000", "").PadLeft(18, "0")
                            P_Unit = row.Cells("preuni").Value.ToString.Replace(",0000", "").PadLeft(18, "0")
                            Valor_linea = row.Cells("pretot").Value.ToString.Replace(",0000", "").PadLeft(18, "0")

                            ' Each detail line has five ";"-separated fields: code, name,
                            ' quantity, unit price and line total.
                            srFac.Write(cod_alternativo)
                            srFac.Write(";")
                            srFac.Write(Nombre_Articulo)
                            srFac.Write(";")
                            srFac.Write(Cantidad)
                            srFac.Write(";")
                            srFac.Write(P_Unit)
                            srFac.Write(";")
                            srFac.WriteLine(Valor_linea)

                        End If
                    End If

                Next
                ' With 5 grid rows cantImprime is 6 and the loop writes 16 blank lines, so the
                ' detail area spans 21 lines. With 21 or more rows the loop does not run and the
                ' comment lines follow directly.
                cantImprime = num_linea_text + 1

                For f = cantImprime To 21
                    srFac.WriteLine("")
                Next

                ' The five comment lines always share one layout: 35 blanks, ";", the comment
                ' padded to 79, " ;", then 55 blanks. A longer comment is not cut.
                coment = dic_documento("Coment1")
                ' Each comment block writes the same five pieces, with Coment1 through Coment5 in
                ' turn.
                srFac.Write("".PadLeft(35, " "))
                srFac.Write(";")

                srFac.Write(coment.PadRight(79, " "))
                srFac.Write(" ;")
                srFac.WriteLine("".PadLeft(55, " "))

                coment = dic_documento("Coment2")
                srFac.Write("".PadLeft(35, " "))
                srFac.Write(";")

                srFac.Write(coment.PadRight(79, " "))
                srFac.Write(" ;")
                srFac.WriteLine("".PadLeft(55, " "))

                coment = dic_documento("Coment3")
                srFac.Write("".PadLeft(35, " "))
                srFac.Write(";")

                srFac.Write(coment.PadRight(79, " "))
                srFac.Write(" ;")
                srFac.WriteLine("".PadLeft(55, " "))

                coment = dic_documento("Coment4")
                srFac.Write("".PadLeft(35, " "))
                srFac.Write(";")

                srFac.Write(coment.PadRight(79, " "))
                srFac.Write(" ;")
                srFac.WriteLine("".PadLeft(55, " "))

                coment = dic_documento("Coment5")
                srFac.Write("".PadLeft(35, " "))
                srFac.Write(";")

                srFac.Write(coment.PadRight(79, " "))
                srFac.Write(" ;")
                srFac.WriteLine("".PadLeft(55, " "))

                ' These are default widths only. A reference line is written only when its tipref
                ' is not "0".
                tipo_d_r = "".PadLeft(3, " ")
                tipo_v_r = "".PadLeft(18, " ")
                nro_ref = "".PadLeft(10, " ")
                ref_motivo = "".PadLeft(6, " ")

                ' Up to three reference lines are written, and all three use the same motivo.
                If unEncabezado.tipref1 <> "0" Then
                    ' tipref1 is zero-padded to 3, so "7" becomes "007"; docref1 is right-aligned
                    ' in 18 with blanks.
                    tipo_d_r = unEncabezado.tipref1.PadLeft(3, "0")
                    tipo_v_r = unEncabezado.docref1.PadLeft(18, " ")
                    ' nro_ref takes its value from fecref1.
                    nro_ref = unEncabezado.fecref1
                    ' motivo is zero-padded to 6, so "3" becomes "000003"; the same value is
                    ' repeated on every reference line.
                    ref_motivo = unEncabezado.motivo.PadLeft(6, "0")

                    ' A reference line has four ";"-separated fields: type, document, the fecref
                    ' value and motivo.
                    srFac.Write(tipo_d_r)
                    srFac.Write(";")
                    srFac.Write(tipo_v_r)
                    srFac.Write(";")
                    srFac.Write(nro_ref)
                    srFac.Write(";")
                    srFac.WriteLine(ref_motivo)

                End If

                If unEncabezado.tipref2 <> "0" Then
                    tipo_d_r = unEncabezado.tipref2.PadLeft(3, "0")
                    tipo_v_r = unEncabezado.docref2.PadLeft(18, " ")
                    ' fecref2 is written as stored, with no padding, like fecref1 and fecref3.
                    nro_ref = unEncabezado.fecref2
                    ref_motivo = unEncabezado.motivo.PadLeft(6, "0")

                    srFac.Write(tipo_d_r)
                    srFac.Write(";")
                    srFac.Write(tipo_v_r)
                    srFac.Write(";")
                    srFac.Write(nro_ref)
                    srFac.Write(";")
                    srFac.WriteLine(ref_motivo)


                End If
                If unEncabezado.tipref3 <> "0" Then
                    tipo_d_r = unEncabezado.tipref3.PadLeft(3, "0")
                    tipo_v_r = unEncabezado.docref3.PadLeft(18, " ")
                    nro_ref = unEncabezado.fecref3
                    ref_motivo = unEncabezado.motivo.PadLeft(6, "0")

                    srFac.Write(tipo_d_r)
                    srFac.Write(";")
                    srFac.Write(tipo_v_r)
                    srFac.Write(";")
                    srFac.Write(nro_ref)
                    srFac.Write(";")
                    srFac.WriteLine(ref_motivo)


                End If
                ' Flushing inside Try means a write failure is caught here rather than raised by
                ' Close in Finally.
                srFac.Flush()
                ' Reached only when every write and the Flush succeeded.
                archivookey = True
            Catch ex As Exception
                msgtext = "No fué posible crear el archivo o está incompleto." & vbCr & _
                                 "Por favor verifique que el nombre del archivo es correcto, " & vbCr & _
                                 "(" & nombre_archivo & ")" & vbCr & _
                                 "y que tiene los permisos necesarios para escribir en ese directorio." & vbCr & vbCr & _
                                 "Mensaje de Error: " & ex.Message
                ' With archivookey False the document is neither marked printed nor announced.
                archivookey = False
                MsgBox(msgtext, MsgBoxStyle.Critical, "")

            Finally
                ' Closing the writer also closes the FileStream beneath it. If File.Create failed,
                ' srFac is still Nothing and nothing is closed.
                If srFac IsNot Nothing Then
                    srFac.Close()
                End If
            End Try

            ' The success path restores the keys, marks the document, shows the notification and
            ' sets impresion_ok.
            If archivookey = True Then

                msgtext = "El archivo " & nombre_archivo & " se generó satisfactoriamente."
                ' The keys are set again from dic_documento so that MarcaImpreso applies to the
                ' document that was requested.
                unEncabezado.grudoc = dic_documento("GruDoc")
                unEncabezado.coddoc = dic_documento("CodDoc")
                codigodoc = dic_documento("CodDoc")
                unEncabezado.numinv = dic_documento("Numinv")
                ' The MarcaImpreso result is not checked; the notification is shown either way.
                If unEncabezado.MarcaImpreso Then
                End If
                Mensaje_Balloom(FrmMenuPrincipal, "Notificación", Documentos.Nombre & " - " & unEncabezado.numinv & vbCrLf & "Enviada a Impresion", 10, 1)
                ' impresion_ok is only set True here, and the earlier exits leave it as it was.
                impresion_ok = True

            End If

        End If
    End Sub

    ''' <summary>
    ''' Follows the same lookup, overwrite prompt and success steps as Archivo. The file name always
    ''' uses GUIADES, and most header values come from dic_documento rather than the stored header.
    ''' The lines are placed by column widths rather than ";" separators, with no filler, comment or
    ''' reference lines after the details.
    ''' </summary>
    Public Sub Archivo_Guias()

        Dim archivookey As Boolean
        Dim msgtext As String = Nothing

        ' Same connection order as Archivo, plus FormaPago built from the StrCon current after the
        ' Contabilidad call.
        oConexión.BDD_("Inventario")
        unUniMed = New Unidades(StrCon)
        unArticulo = New Articulos(StrCon)

        oConexión.BDD_("ventas")
        unParametro = New ParametrosVen(StrCon)
        unEncabezado = New ClsEncabezado(StrCon)
        Documentos = New ClsMDocumentos(StrCon)

        oConexión.BDD_("soltecs")
        unaRegion = New ClsRegion(StrCon)
        unRegistro = New Registro(StrCon)

        oConexión.BDD_("Contabilidad")
        unCliente = New Clientes(StrCon)
        unContacto = New ClsContactos(StrCon)
        unaForma = New FormaPago(StrCon)


        Dim Num_Linea, Fecha_Dcto, Condicion_pago, Fecha_Entrega, inutil, Rut_Cliente, Nombre_Cliente, Giro_Cliente, Inutil2, msje_Dcto, _
        Compañia_sub, Ciudad_Scia, Total_exento, Total_Neto, Total_iva, Total_Dcto, _
        D_R, T_Valor, Desc_Rec, Porcen_Valor, Monto_VrR As String

        Dim cod_alternativo, Nombre_Articulo, Cantidad, P_Unit, Valor_linea As String

        'Inicizalizacion de variables

        Num_Linea = ""
        Fecha_Dcto = ""
        Condicion_pago = ""
        Fecha_Entrega = ""
        inutil = ""
        Rut_Cliente = ""
        Nombre_Cliente = ""
        Giro_Cliente = ""
        Inutil2 = ""
        msje_Dcto = ""
        Compañia_sub = ""
        Ciudad_Scia = ""
        Total_exento = ""
        Total_Neto = ""
        Total_iva = ""
        Total_Dcto = ""
        D_R = ""
        T_Valor = ""
        Desc_Rec = ""
        Porcen_Valor = ""
        Monto_VrR = ""
        cod_alternativo = ""
        Nombre_Articulo = ""
        Cantidad = ""
        P_Unit = ""
        Valor_linea = ""

        If unRegistro.Leer Then
        End If
        If unParametro.Leer Then
        End If


        unEncabezado.coddoc = dic_documento("CodDoc")
        codigodoc = dic_documento("CodDoc")
        unEncabezado.numinv = dic_documento("Numinv")
        ' LeerSignature uses coddoc and numinv only, as in Archivo; a failure shows the keys and
        ' writes nothing.
        If Not unEncabezado.LeerSignature Then
            MsgBox("No se encontró el documento." & vbCr & _
              "Por facvor, tome nota de la siguiente información y comuníquese con soporte:" & _
              vbCr & vbCr & _
              "     Grupo Documento : " & dic_documento("GruDoc") & vbCr & _
              "     Tipo Documento : " & dic_documento("CodDoc") & vbCr & _
               "     Nro. Documento : " & dic_documento("Numinv") _
              , MsgBoxStyle.Critical, "")

        Else
            Documentos.Grupo = dic_documento("GruDoc")
            Documentos.coddoc = dic_documento("CodDoc")
            If Documentos.Leer Then

            End If
            ' Reads the payment form for the CodPag in dic_documento.
            unaForma.codpag = dic_documento("CodPag")
            ' The Leer result is not checked; the payment text written later is CodpagText from
            ' dic_documento.
            unaForma.Leer()

            Dim nombre_archivo As String
            Dim dir_ok As Boolean

            ' The folder is built from directorio1 and codsii just as in Archivo.
            dir_ok = Create_Directory(unParametro.directorio1 & "\" & unEncabezado.codsii)

            ' The name always uses GUIADES, whatever codsii holds.
            nombre_archivo = unParametro.directorio1 & "\0" & unEncabezado.codsii.ToString & "_NPG_" & "GUIADES" & "_" & unEncabezado.numinv & ".SPF"

            ' Declining the overwrite returns without writing, marking or notifying.
            If File.Exists(nombre_archivo) Then
                If Not MsgBox("Archivo Existente. ¿ Desea Sobreescribirlo ?", MsgBoxStyle.YesNo, nombre_archivo) = MsgBoxResult.Yes Then
                    Exit Sub
                End If
            End If

            ' Starts as Nothing so Finally closes only a writer that was actually created.
            Dim srFac As StreamWriter = Nothing
            Try
                ' para sobreescribir
                Dim fsFac As Stream = File.Create(nombre_archivo)
                srFac = New StreamWriter(fsFac, Encoding.Default)

                Fecha_Dcto = unEncabezado.fecdoc
                Condicion_pago = unEncabezado.codpag
                Fecha_Entrega = unEncabezado.fecven
                inutil = " ".PadLeft(60, " ")

                Rut_Cliente = unEncabezado.rutcte.PadLeft(8, "0") & "-" & unEncabezado.digcte
                Nombre_Cliente = unEncabezado.nomcte.PadRight(100)
                Giro_Cliente = unEncabezado.gircte.PadRight(40)
                Inutil2 = "".PadRight(80)
                msje_Dcto = unEncabezado.dirsuc.PadRight(60)

                ' The dispatch guide uses fixed positions, not ";" separated fields. Four blank
                ' lines come first, then the number line.
                srFac.WriteLine("")
                srFac.WriteLine("")
                srFac.WriteLine("")
                srFac.WriteLine("")
                ' "1" is right-aligned in 13 columns, "N°" in 48 and the document number in 7, so
                ' number 1234 ends at column 68. The "°" is encoded with Encoding.Default.
                srFac.Write("1".PadLeft(13, " "))
                srFac.Write("N°".PadLeft(48, " "))
                srFac.WriteLine(dic_documento("Numinv").ToString.PadLeft(7, " "))
                srFac.WriteLine("2".PadLeft(13, " "))
                ' CInt parses away the blanks that PadLeft added, so the motivo code is written
                ' right after these 12 spaces with no padding of its own.
                srFac.Write("".PadLeft(12, " "))
                ' CodMotivo must be numeric. Otherwise CInt throws and the file is reported as
                ' failed.
                srFac.WriteLine(CInt(dic_documento("CodMotivo").ToString.PadLeft(13, " ")))
                srFac.WriteLine("")
                ' A 12-space left margin lines up every data line of the header block.
                srFac.Write("".PadLeft(12, " "))
                ' The name is padded to 48 after the 12-space margin, so the rut starts at column
                ' 61; the rut is written as given, without the zero padding Archivo applies.
                srFac.Write(dic_documento("Nomcte").ToString.PadRight(48))
                srFac.WriteLine(dic_documento("Rutcte").ToString & "-" & dic_documento("Digver").ToString)
                srFac.Write("".PadLeft(12, " "))
                srFac.WriteLine(dic_documento("GiroCte").PadRight(40))
                srFac.Write("".PadLeft(12, " "))
                ' DirFilial is padded to 48 in the same way, so F_Dto also starts at column 61.
                srFac.Write(dic_documento("DirFilial").PadRight(48))
                srFac.WriteLine(dic_documento("F_Dto").ToString)

                srFac.Write("".PadLeft(12, " "))
                srFac.WriteLine(dic_documento("ComSucursal").ToString.PadRight(40))

                srFac.Write("".PadLeft(12, " "))
                ' CodpagText takes 19 columns after the margin, so CiuSucursal starts at column
                ' 32.
                srFac.Write(dic_documento("CodpagText").ToString.PadRight(19))
                srFac.WriteLine(dic_documento("CiuSucursal").ToString.PadRight(20))

                srFac.Write("".PadLeft(12, " "))
                ' Neto, Iva and Total are right-aligned in 10 characters after a 57-character
                ' column.
                srFac.Write(dic_documento("Dirdes").ToString.PadRight(57))
                ' The amount is right-aligned in 10 after the 12-space margin and a 57-character
                ' column, ending at column 79: "1.190" is written as six blanks and 1190.
                srFac.WriteLine(dic_documento("Neto").ToString.Replace(".", "").PadLeft(10))

                srFac.Write("".PadLeft(12, " "))
                srFac.Write(dic_documento("Ciudad").ToString.PadRight(57))
                srFac.WriteLine(dic_documento("Iva").ToString.Replace(".", "").PadLeft(10))

                srFac.Write("".PadLeft(12, " "))
                srFac.Write(dic_documento("Comuna").ToString.PadRight(57))
                srFac.WriteLine(dic_documento("Total").ToString.Replace(".", "").PadLeft(10))

                ' num_linea_text counts rows here but does not size any filler, because no lines
                ' follow the details.
                Dim num_linea_text As Integer = 0
                For Each row As DataGridViewRow In dgvdetalle_g.Rows
                    num_linea_text += 1

                    Dim cantidad1 As Double = 0
                    ' Rows with a DBNull, Nothing or empty nomart are skipped, as in Archivo.
                    If Not IsDBNull(row.Cells("nomart").Value) Then
                        If row.Cells("nomart").Value <> Nothing Then

                            ' A detail line is quantity in 10, a space, the name in 43, the unit
                            ' price in 10 and the total in 12, for 76 columns. ",0000" is also
                            ' removed from the name.
                            srFac.Write(row.Cells("cantidad").Value.ToString.Replace(",0000", "").PadLeft(10, " "))
                            ' The leading space keeps the name apart from the quantity column.
                            srFac.Write(" " & row.Cells("nomart").Value.ToString.Replace(",0000", "").PadRight(43, " "))
                            srFac.Write(row.Cells("preuni").Value.ToString.Replace(",0000", "").PadLeft(10, " "))
                            srFac.WriteLine(row.Cells("pretot").Value.ToString.Replace(",0000", "").PadLeft(12, " "))

                        End If
                    End If

                Next

                ' Reached only when every write and the Flush succeeded; a failure anywhere above
                ' goes to the Catch instead.
                srFac.Flush()
                archivookey = True
            Catch ex As Exception
                msgtext = "No fué posible crear el archivo o está incompleto." & vbCr & _
                                 "Por favor verifique que el nombre del archivo es correcto, " & vbCr & _
                                 "(" & nombre_archivo & ")" & vbCr & _
                                 "y que tiene los permisos necesarios para escribir en ese directorio." & vbCr & vbCr & _
                                 "Mensaje de Error: " & ex.Message
                archivookey = False
                MsgBox(msgtext, MsgBoxStyle.Critical, "")

            Finally
                If srFac IsNot Nothing Then
                    srFac.Close()
                End If
            End Try

            ' The success path restores the keys from dic_documento before MarcaImpreso, as in
            ' Archivo.
            If archivookey = True Then

                msgtext = "El archivo " & nombre_archivo & " se generó satisfactoriamente."
                unEncabezado.grudoc = dic_documento("GruDoc")
                unEncabezado.coddoc = dic_documento("CodDoc")
                codigodoc = dic_documento("CodDoc")
                unEncabezado.numinv = dic_documento("Numinv")
                ' The MarcaImpreso result is not checked; the notification follows either way.
                If unEncabezado.MarcaImpreso Then
                End If
                Mensaje_Balloom(FrmMenuPrincipal, "Notificación", Documentos.Nombre & " - " & unEncabezado.numinv & vbCrLf & "Enviada a Impresion", 10, 1)
                ' Only this success path sets impresion_ok; the not-found and declined-overwrite
                ' exits leave it unchanged.
                impresion_ok = True

            End If

        End If
    End Sub

End Class
