' Builds one pipe-delimited text file for a tax document and then marks that document as printed.
' Archivo opens lookup objects against several databases. It reads the header values from the
' shared dic_documento dictionary and the line items from the dgvdetalle_g grid. It writes fixed
' sections in order: header, issuer, receiver, currency, totals, detail lines, footer, references
' and closing data. Each section is closed by a "~" line, and a final "\" line ends the file. The
' file is written under directorio2 in a subfolder named after the document code, then copied to
' directorio1.
Imports PrixusUtiles
Imports System.IO
Imports DevComponents.DotNetBar

''' <summary>
''' Archivo creates each lookup object against the connection string chosen just before it. The
''' objects are then filled by their Leer calls and read while the file is written.
''' </summary>
Public Class ClsAceptaHotel
    Dim oConexion As New ClsConexion
    ''' <summary>
    ''' Used only after a successful write, to mark the document header as printed.
    ''' </summary>
    Private unEncabezado As ClsEncabezadoGuia
    ''' <summary>
    ''' Supplies CodSII, which picks the folder, the file name, the document label and the exempt
    ''' rule, and Nombre for the notification.
    ''' </summary>
    Dim Documentos As ClsMDocumentos
    ''' <summary>
    ''' Supplies both output directories and the referencia1 to referencia3 selectors, together with
    ''' their etiq_ref labels.
    ''' </summary>
    Private unParametro As ParametrosVen
    ''' <summary>
    ''' Issuer data. When CodlocAct is set and the branch row is found, comemp is overwritten with
    ''' the branch's comsuc.
    ''' </summary>
    Dim unRegistro As Registro
    ''' <summary>
    ''' Loaded by the Rutcte key from the dictionary. It supplies giro, address, comuna, city, code
    ''' and email for the receiver record.
    ''' </summary>
    Dim unCliente As Clientes
    Dim unContacto As ClsContactos
    Dim unaRegion As ClsRegion
    Private unArticulo As Articulos
    Private unUniMed As Unidades
    Private unaFamilia As Familias
    Dim unCobrador As Cobradores
    Dim unaFormaPago As FormaPago

    '<CODIGO DEL SII>|<NRO. DE FACTURA>|<FECHA>|<GLOSA>|<DESPACHO>|<CIUDAD DESPACHO>|<FORMA DE PAGO>|<FECHA DE VENCIMIENTO>}
    '<R.U.T.>|<CODIGO CLIENTE>|<RAZON SOCIAL>|<GIRO >|<CONTACTO >|<DIRECCION>|<NOMBRE COMUNA>|<CIUDAD>}
    '<TOTAL NETO AFECTO>|<TOTAL NETO EXENTO>|<PORCENTAJE IVA>|<TOTAL IVA>|<TOTAL A PAGAR >|<DESCUENTO GLOBAL$ >


    Private Declare Function MakeSureDirectoryPathExists Lib "imagehlp.dll" (ByVal lpPath As String) As Long

    '''''''''''''''' funcion que crea un directorio en el path indicado 
    Private Function Create_Directory(ByVal sDirPath As String) As Boolean

        ' A trailing backslash is appended so that Dir tests the path as a directory.
        ' MakeSureDirectoryPathExists only creates folders up to the last backslash, so without it
        ' the final folder would not be made.
        If Right(sDirPath, 1) <> "\" Then sDirPath = sDirPath & "\"
        'si no existe créalo. 
        If Len(Dir(sDirPath, FileAttribute.Directory)) = 0 Then
            ' Creation is attempted only when Dir finds nothing. The API's Long result is not
            ' used.
            MakeSureDirectoryPathExists(sDirPath)
        End If
        ' The result comes from a second Dir check, so True means the folder exists afterwards,
        ' whatever the API call returned.
        Create_Directory = Len(Dir(sDirPath, FileAttribute.Directory)) <> 0

    End Function

    ''' <summary>
    ''' Writes the document file and reports the outcome. It needs dic_documento to hold every key
    ''' read below and dgvdetalle_g to hold the detail rows. It returns without writing if a
    ''' directory is missing or the user declines to overwrite.
    ''' </summary>
    Public Sub Archivo()
        Dim ExisteArchivo As Boolean
        Dim msjError As String = Nothing
        ' Each BDD_ call selects the database whose StrCon the following constructors receive.
        ' Moving a constructor across a BDD_ call would bind it to another database.
        oConexion.BDD_("Inventario")
        unUniMed = New Unidades(StrCon)
        unArticulo = New Articulos(StrCon)
        unaFamilia = New Familias(StrCon)
        oConexion.BDD_("ventas")
        unParametro = New ParametrosVen(StrCon)
        unEncabezado = New ClsEncabezadoGuia(StrCon)
        Documentos = New ClsMDocumentos(StrCon)
        unaFormaPago = New FormaPago(StrCon)
        oConexion.BDD_("soltecs")
        unaRegion = New ClsRegion(StrCon)
        unRegistro = New Registro(StrCon)
        oConexion.BDD_("Contabilidad")
        unCliente = New Clientes(StrCon)
        unContacto = New ClsContactos(StrCon)
        oConexion.BDD_("Cobranzas")
        unCobrador = New Cobradores(StrCon)

        ' Many of these locals are never assigned. They are written as empty fields, which keeps
        ' every record at its fixed field count.
        Dim CodSiicr As String = ""
        Dim Nfac As String = ""
        Dim FP As String = ""
        Dim Glosacr As String = ""
        Dim Despachocr As String = ""
        Dim GF As String = ""
        Dim TC As String = ""
        Dim FV As String = ""

        Dim RutEmpcr As String = ""
        Dim E1cr As String = ""
        Dim E2cr As String = ""
        Dim SucurEmpc As String = ""
        Dim SucurDicod As String = ""
        Dim MobilAser As String = ""
        Dim GirEmp2cr As String = ""
        Dim ContPcr As String = ""
        Dim Fonocr As String = ""
        Dim Dimocr As String = ""

        Dim RutClcr As String = ""
        Dim codclicr As String = ""
        Dim nomcmpcrcr As String = ""
        Dim Girocr As String = ""
        Dim Contactocr As String = ""
        Dim Dircr As String = ""
        Dim E20cr As String = ""
        Dim nomfomcr As String = ""

        Dim MonFac As String = ""
        Dim TipoCa As String = ""
        Dim Mon3cr As String = ""
        Dim Mon4cr As String = ""
        Dim Mon5cr As String = ""

        Dim TNetcr As String = ""
        Dim TExentcr As String = ""
        Dim Porivacr As String = ""
        Dim TIvacr As String = ""
        Dim TPagarcr As String = ""
        Dim DescGlocr As String = ""

        Dim ExentoI As String = ""
        Dim E5cr As String = ""
        Dim Glolincr As String = ""
        Dim dvencr As String = ""
        Dim gcvencr As String = ""
        Dim Preunicr As String = ""
        Dim Refer1cr As String = ""
        Dim MontoDesccr As String = ""
        Dim TotLincr As String = ""
        Dim CodAltcr As String = ""

        Dim Pie1cr As String = ""
        Dim Pie2cr As String = ""
        Dim Pie3cr As String = ""
        Dim Pie4cr As String = ""
        Dim Pie5cr As String = ""

        Dim TipRefcr As String = ""
        Dim CodRefcr As String = ""
        Dim NFolcr As String = ""
        Dim Fechrecr As String = ""
        Dim NFoltr As String = ""
        Dim CodReftr As String = ""

        Dim Ref1cr As String = ""
        Dim Ref2cr As String = ""
        Dim Ref3cr As String = ""
        Dim Comentcr As String = ""
        Dim emaila As String = ""
        Dim tituloemail As String = ""
        Dim ccoEmail As String = ""

        ' The Boolean results of these Leer calls are ignored. Later code reads the objects'
        ' fields whether or not a row was found.
        If unRegistro.Leer() Then
        End If

        If unParametro.Leer() Then
        End If

        Documentos.Grupo = dic_documento("GruDoc").ToString
        Documentos.coddoc = dic_documento("CodDoc").ToString
        If Documentos.Leer Then
        End If
        unCliente.rutcte = dic_documento("Rutcte").ToString
        If unCliente.Leer Then
        End If

        unaRegion.Id_Comuna = unRegistro.comemp

        ' CBool and the branch lookup run before the Try block. A conversion failure here
        ' propagates out of Archivo without being logged by it.
        If CBool(dic_documento("CodlocAct")) Then
            unRegistro.codsuc = dic_documento("Codloc")
            If unRegistro.Leer_Sucursal(0) Then
                unRegistro.comemp = unRegistro.comsuc
            End If
        End If

        ' Both directories must already exist. Only the per-code subfolder under directorio2 is
        ' created by this method.
        If Not System.IO.Directory.Exists(unParametro.directorio1) Or Not System.IO.Directory.Exists(unParametro.directorio2) Then
            MessageBox.Show("Verifique que los directorios existan", "alerta", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        Dim ff As String
        ' TrimEnd removes trailing backslashes so that exactly one separator is used. For example,
        ' directorio1 "C:\Out\" with CodSII 33 and Numinv 1500 gives "C:\Out\33_1500.txt".
        Dim ruta1 As String = unParametro.directorio1.TrimEnd("\") + "\" + Documentos.CodSII.ToString + "_" + dic_documento("Numinv").ToString + ".txt"
        ' Ensures that the CodSII subfolder exists before the writer opens ruta2. The result is
        ' not checked; if the folder is still missing, the StreamWriter below, which sits outside
        ' the Try, is what fails.
        Dim carpeta2 As Boolean = Create_Directory(unParametro.directorio2 + "\" + Documentos.CodSII)
        ' With directorio2 "D:\Env" and the same values as above, this gives
        ' "D:\Env\33\33_1500.txt".
        Dim ruta2 As String = unParametro.directorio2.TrimEnd("\") + "\" + Documentos.CodSII.ToString + "\" + Documentos.CodSII.ToString + "_" + dic_documento("Numinv").ToString + ".txt"
        ' Only ruta2 is checked. Answering No returns before any file is opened, so both existing
        ' copies are left as they were.
        If (File.Exists(ruta2)) Then

            If Not MessageBoxEx.Show("Archivo Existente. ¿ Desea Sobreescribirlo ?", "Confirmación",
                                     MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then

                Exit Sub
            End If
        End If

        ' False means the file is overwritten rather than appended to. Encoding.Default writes
        ' text in the system's ANSI code page.
        Dim fileWriter As New StreamWriter(ruta2, False, System.Text.Encoding.Default)

        Try

            ' The payment form lookup itself happens inside the IIf that sets TC.
            unaFormaPago.codpag = dic_documento("CodPag").ToString

            CodSiicr = Documentos.CodSII.ToString
            ' The label is used only in the closing email text. Codes 61, 33 and 34 have their own
            ' labels; every other code gets the debit note label.
            Select Case CodSiicr
                Case "61"
                    ff = "NOTA DE CREDITO ELECTRONICA"

                Case "33"
                    ff = "FACTURA ELECTRONICA"

                Case "34"
                    ff = "FACTURA EXENTA ELECTRONICA"

                Case Else
                    ff = "NOTA DE DEBITO ELECTRONICA"
            End Select

            ' Both dates are parsed from text in the current culture. An unparsable value jumps to
            ' the Catch block, leaving a partly written file.
            Dim fu As Date = Convert.ToDateTime(dic_documento("F_Dto").ToString)
            Dim fe As Date = Convert.ToDateTime(dic_documento("F_Vto").ToString)

            Nfac = dic_documento("Numinv")
            ' Builds a year-month-day string. PadLeft(2) followed by replacing spaces with "0"
            ' zero-fills the month and day; for example, month 3 becomes " 3" and then "03".
            FP = fu.Year.ToString + "-" + fu.Month.ToString.PadLeft(2).Replace(" ", "0") + "-" + fu.Day.ToString.PadLeft(2).Replace(" ", "0")
            GF = ""

            ' IIf evaluates both arguments. Leer runs, and TC becomes tippag + 1 when the form is
            ' found (tippag 0 gives "1", tippag 1 gives "2"); when it is not found, TC is 1.
            TC = IIf(unaFormaPago.Leer, unaFormaPago.tippag + 1, 1)

            FV = fe.Year.ToString + "-" + fe.Month.ToString.PadLeft(2).Replace(" ", "0") + "-" + fe.Day.ToString.PadLeft(2).Replace(" ", "0")

            'ENCABEZADO DEL DOCUMENTO
            fileWriter.Write(CodSiicr)
            ' Fields are joined by "|" and each record ends with "}" and a newline. This header
            ' record has eight fields, and Glosacr, Despachocr and GF are written empty.
            fileWriter.Write("|")
            fileWriter.Write(Nfac)
            fileWriter.Write("|")
            fileWriter.Write(FP)
            fileWriter.Write("|")
            fileWriter.Write(Glosacr)
            fileWriter.Write("|")
            fileWriter.Write(Despachocr)
            fileWriter.Write("|")
            fileWriter.Write(GF)
            fileWriter.Write("|")
            fileWriter.Write(TC)
            fileWriter.Write("|")
            fileWriter.Write(FV)
            fileWriter.WriteLine("}")

            unaRegion.Id_Comuna = unRegistro.comsuc

            ' Builds the issuer's number-dash-check form; for example, 12345678 and 9 give
            ' "12345678-9".
            RutEmpcr = unRegistro.rutemp.ToString + "-" + unRegistro.digemp.ToString
            ' PadRight only adds spaces up to the width and never shortens. Values longer than 40
            ' or 80 characters are written at full length.
            E1cr = unRegistro.empresa.PadRight(40)
            E2cr = unRegistro.giremp.PadRight(80)
            SucurEmpc = unRegistro.codact.ToString
            ' A Nothing codigosii does not throw here, because VB string equality treats Nothing
            ' as "". For Nothing, "" or "0", both branch fields are written empty.
            If unRegistro.codigosii Is Nothing Or unRegistro.codigosii = "" Or unRegistro.codigosii = "0" Then
                SucurDicod = ""
                MobilAser = ""
            Else
                SucurDicod = dic_documento("Sucursal").ToString.PadRight(20)
                MobilAser = unRegistro.codigosii.ToString.Trim()
            End If

            ' Called before dirsuc, comuna and ciudad are read below; its result is ignored.
            unRegistro.leer_comuna()

            ' These three fields are padded to widths of 60, 20 and 15.
            GirEmp2cr = unRegistro.dirsuc.PadRight(60)

            ContPcr = unRegistro.comuna.PadRight(20)

            Fonocr = unRegistro.ciudad.PadRight(15)

            '<Cod Vendedor>
            Dimocr = dic_documento("CmbCodven").ToString

            ' The issuer record has ten fields. The last one is the salesperson code taken from
            ' the CmbCodven entry.
            fileWriter.Write(RutEmpcr)
            fileWriter.Write("|")
            fileWriter.Write(E1cr)
            fileWriter.Write("|")
            fileWriter.Write(E2cr)
            fileWriter.Write("|")
            fileWriter.Write(SucurEmpc)
            fileWriter.Write("|")
            fileWriter.Write(SucurDicod)
            fileWriter.Write("|")
            fileWriter.Write(MobilAser)
            fileWriter.Write("|")
            fileWriter.Write(GirEmp2cr)
            fileWriter.Write("|")
            fileWriter.Write(ContPcr)
            fileWriter.Write("|")
            fileWriter.Write(Fonocr)
            fileWriter.Write("|")
            fileWriter.Write(Dimocr)
            fileWriter.WriteLine("}")

            'R.U.T.
            'CODIGO CLIENTE
            'RAZON SOCIAL
            'GIRO DEL CLIENTE
            'CONTACTO
            'DIRECCION
            'COMUNA
            'CIUDAD
            unCliente.idcomuna = unCliente.comcte
            ' idcomuna is set from the client's own comcte just before this lookup, and nomcom is
            ' read after it. The result is ignored.
            If unCliente.leer_comuna Then
            End If

            ' The RUT, name and contact come from the dictionary. Code, giro, address, comuna and
            ' city come from the unCliente row loaded by Rutcte.
            RutClcr = dic_documento("Rutcte").ToString + "-" + dic_documento("Digver").ToString
            codclicr = unCliente.codcte
            nomcmpcrcr = dic_documento("Nomcte").ToString.PadRight(100)
            Girocr = unCliente.gircte.PadRight(40)
            Contactocr = dic_documento("Contacto").ToString.PadRight(80)
            Dircr = unCliente.dircte.PadRight(60)
            E20cr = unCliente.nomcom.PadRight(20)
            nomfomcr = unCliente.ciudad.PadRight(15)

            fileWriter.Write(RutClcr)
            fileWriter.Write("|")
            fileWriter.Write(codclicr)
            fileWriter.Write("|")
            fileWriter.Write(nomcmpcrcr)
            fileWriter.Write("|")
            fileWriter.Write(Girocr)
            fileWriter.Write("|")
            fileWriter.Write(Contactocr)
            fileWriter.Write("|")
            fileWriter.Write(Dircr)
            fileWriter.Write("|")
            fileWriter.Write(E20cr)
            fileWriter.Write("|")
            fileWriter.Write(nomfomcr)
            fileWriter.WriteLine("}")

            'MONEDA
            'TIPO CAMBIO
            fileWriter.Write(MonFac)
            ' All five currency fields are empty, so this record is always written as "||||}".
            fileWriter.Write("|")
            fileWriter.Write(TipoCa)
            fileWriter.Write("|")
            fileWriter.Write(Mon3cr)
            fileWriter.Write("|")
            fileWriter.Write(Mon4cr)
            fileWriter.Write("|")
            fileWriter.Write(Mon5cr)
            fileWriter.WriteLine("}")

            '<TOTAL NETO AFECTO>
            '<TOTAL NETO EXENTO>
            '<PORCENTAJE IVA>
            '<TOTAL IVA>
            '<TOTAL A PAGAR >
            '<DESCUENTO GLOBAL>

            TNetcr = dic_documento("Neto").ToString.Replace(".", "")
            ' Every "." is stripped from the dictionary text. For example, "1.234.567" becomes
            ' "1234567"; a value such as "19.5" would likewise become "195".
            TExentcr = dic_documento("Exento").ToString.Replace(".", "")
            Porivacr = dic_documento("PorIva").ToString.Replace(".", "")
            TIvacr = dic_documento("Iva").ToString.Replace(".", "")
            TPagarcr = dic_documento("Total").ToString.Replace(".", "")
            DescGlocr = ""

            fileWriter.Write(TNetcr)
            fileWriter.Write("|")
            fileWriter.Write(TExentcr)
            fileWriter.Write("|")
            fileWriter.Write(Porivacr)
            fileWriter.Write("|")
            fileWriter.Write(TIvacr)
            fileWriter.Write("|")
            fileWriter.Write(TPagarcr)
            fileWriter.Write("|")
            fileWriter.Write(DescGlocr)
            fileWriter.WriteLine("}")

            ' Closes the header block. The detail block follows, and each later block is also
            ' closed by a "~" line.
            fileWriter.WriteLine("~")

            'DETALLE DEL DOCUMENTO COMERCIAL
            Dim nom As String
            Dim abr As String = Nothing
            Dim NCorA As String = Nothing

            ' One detail record is written per grid row that has a name. Rows whose nomart cell is
            ' DBNull or Nothing produce no output.
            For Each fila As DataGridViewRow In dgvdetalle_g.Rows
                Dim cantidad As Double = 0
                If Not IsDBNull(fila.Cells("nomart").Value) Then
                    If fila.Cells("nomart").Value <> Nothing Then
                        cantidad = Convert.ToDouble(fila.Cells("pretot").Value)
                        ' codigobus is not declared in this class. After the loop it holds the
                        ' code of the last row that was written.
                        codigobus = fila.Cells("codbus").Value.ToString
                        unArticulo.codbus = fila.Cells("codbus").Value
                        ' The article row supplies medalt for the unit lookup, codfam for the
                        ' exempt rule and codalt for the last field. The result of Leer is
                        ' ignored.
                        If unArticulo.Leer(False) Then
                        End If
                        unUniMed.coduni = unArticulo.medalt
                        If unUniMed.Leer Then
                            abr = unUniMed.nomuni.Trim()
                        End If

                        ' ExentoI is reset per row so that an exempt flag cannot carry over. The
                        ' name on the next line is padded to 100 and cut to 45 characters, so it
                        ' is always exactly 45 long; "SILLA" gets 40 trailing spaces.
                        ExentoI = ""

                        'Nombre Articulo
                        E5cr = fila.Cells("nomart").Value.ToString.PadRight(100).Substring(0, 45)

                        Glolincr = ""
                        ' A DBNull line text is written as an empty field.
                        If Not IsDBNull(fila.Cells("glolin").Value) Then
                            Glolincr = fila.Cells("glolin").Value
                        End If

                        'Cantidad
                        dvencr = fila.Cells("cantidad").Value.ToString.Replace(",", ".")
                        ' After the comma becomes a dot, ".0000" is removed. "2,0000" becomes "2",
                        ' "2,5000" stays "2.5000", and "0,0000" becomes "0", which is then
                        ' blanked.
                        dvencr = dvencr.Replace(".0000", "")
                        If dvencr = "0" Then
                            dvencr = ""
                        End If

                        'Unidad
                        gcvencr = "SER"
                        ' The unit defaults to "SER" when abruni is DBNull. It is cleared whenever
                        ' the line total is 0.
                        If Not IsDBNull(fila.Cells("abruni").Value) Then
                            gcvencr = fila.Cells("abruni").Value
                        End If
                        If fila.Cells("pretot").Value = 0 Then
                            gcvencr = ""
                        End If

                        'Precio Unitario
                        Preunicr = fila.Cells("preuni").Value.ToString.Replace(",", ".").TrimEnd("0").TrimEnd(".")
                        Preunicr = fila.Cells("preuni").Value.ToString.Replace(",", ".")
                        ' Preunicr is finally set by the previous line and the lines that follow,
                        ' using the same rule as the quantity. "1500,0000" becomes "1500", and a
                        ' zero price becomes an empty field.
                        Preunicr = Preunicr.Replace(".0000", "")
                        If Preunicr = "0" Then
                            Preunicr = ""
                        End If

                        'Descuentos
                        Refer1cr = ""
                        MontoDesccr = ""

                        'Total Linea
                        TotLincr = fila.Cells("pretot").Value.ToString.Replace(",", ".")
                        ' A zero total is kept as "0", unlike quantity and price, and an empty
                        ' total is written as "0".
                        TotLincr = TotLincr.Replace(".0000", "")
                        If TotLincr = "" Then
                            TotLincr = "0"
                        End If

                        CodAltcr = "SERVICIO"
                        unaFamilia.codfam = unArticulo.codfam
                        ' The flag is set only when the family row is found. For code "34" it is
                        ' always "1"; otherwise it is "1" when the family's exento is nonzero. If
                        ' the family is not found, the flag stays empty even for code "34".
                        If unaFamilia.Leer Then
                            If Documentos.CodSII = "34" Then
                                ExentoI = "1"
                            Else
                                ExentoI = IIf(unaFamilia.exento = 0, "", "1")
                            End If

                        End If

                        CodAltcr = unArticulo.codalt

                        ' The detail record has ten fields: exempt flag, name, line text,
                        ' quantity, unit, unit price, two empty discount fields, line total and
                        ' codalt.
                        fileWriter.Write(ExentoI)
                        fileWriter.Write("|")
                        fileWriter.Write(E5cr)
                        fileWriter.Write("|")
                        fileWriter.Write(Glolincr)
                        fileWriter.Write("|")
                        fileWriter.Write(dvencr)
                        fileWriter.Write("|")
                        fileWriter.Write(gcvencr)
                        fileWriter.Write("|")
                        fileWriter.Write(Preunicr)
                        fileWriter.Write("|")
                        fileWriter.Write(Refer1cr)
                        fileWriter.Write("|")
                        '<MONTO DE DESCUENTO>
                        fileWriter.Write(MontoDesccr)
                        fileWriter.Write("|")
                        fileWriter.Write(TotLincr)
                        fileWriter.Write("|")
                        fileWriter.Write(CodAltcr)
                        fileWriter.WriteLine("}")

                    End If
                End If
            Next

            ' Closes the detail block. The footer record has five empty fields, "||||}", followed
            ' by its own "~" line.
            fileWriter.WriteLine("~")

            fileWriter.Write(Pie1cr)
            fileWriter.Write("|")
            fileWriter.Write(Pie2cr)
            fileWriter.Write("|")
            fileWriter.Write(Pie3cr)
            fileWriter.Write("|")
            fileWriter.Write(Pie4cr)
            fileWriter.Write("|")
            fileWriter.Write(Pie5cr)
            fileWriter.WriteLine("}")
            fileWriter.WriteLine("~")

            'REFERENCIAS DEL DOCUMENTO AL FINAL DEL PIE
            '<TIP REF>
            '<COD REF>
            '<N°FOLIO REF>
            '<FECHA REF>
            '<COD REFERENCIA>
            '<RAZON REFERENCIA>

            TipRefcr = ""
            CodRefcr = ""
            NFolcr = ""
            Fechrecr = ""
            NFoltr = ""
            CodReftr = ""

            ' Up to three reference records are written, each only when its cmbTipref value is
            ' above 0. CInt fails on non-numeric text and sends control to Catch.
            If CInt(dic_documento("cmbTipref1")) > 0 Then
                Dim fr As Date = Convert.ToDateTime(dic_documento("dtpFecref1").ToString)
                TipRefcr = dic_documento("cmbTipref1").ToString
                ' The second field of every reference record is fixed at "0".
                CodRefcr = "0"
                NFolcr = dic_documento("Docref1").ToString
                Fechrecr = fr.Year.ToString + "-" + fr.Month.ToString.PadLeft(2).Replace(" ", "0") + "-" + fr.Day.ToString.PadLeft(2).Replace(" ", "0")

                ' IIf evaluates CInt(CodMotivo) for every document code, so a non-numeric
                ' CodMotivo fails even when 0 would be chosen. For codes 55, 56, 60 and 61 the
                ' value is CodMotivo + 1; for example, 0 gives 1.
                NFoltr = IIf(Documentos.CodSII = 55 Or Documentos.CodSII = 56 Or Documentos.CodSII = 60 Or Documentos.CodSII = 61, CInt(dic_documento("CodMotivo")) + 1, 0)
                CodReftr = dic_documento("Motivo").ToString

                fileWriter.Write(TipRefcr)
                fileWriter.Write("|")
                fileWriter.Write(CodRefcr)
                fileWriter.Write("|")
                fileWriter.Write(NFolcr)
                fileWriter.Write("|")
                fileWriter.Write(Fechrecr)
                fileWriter.Write("|")
                fileWriter.Write(NFoltr)
                fileWriter.Write("|")
                fileWriter.Write(CodReftr)
                fileWriter.WriteLine("}")

            End If

            ' References 2 and 3 carry only type, fixed code, folio and date. Their last two
            ' fields are 0 and empty.
            TipRefcr = ""
            CodRefcr = ""
            NFolcr = ""
            Fechrecr = ""
            NFoltr = ""
            CodReftr = ""

            If CInt(dic_documento("cmbTipref2")) > 0 Then
                Dim fr As Date = Convert.ToDateTime(dic_documento("dtpFecref2").ToString)
                TipRefcr = dic_documento("cmbTipref2").ToString
                CodRefcr = "0"
                NFolcr = dic_documento("Docref2").ToString
                Fechrecr = fr.Year.ToString + "-" + fr.Month.ToString.PadLeft(2).Replace(" ", "0") + "-" + fr.Day.ToString.PadLeft(2).Replace(" ", "0")

                NFoltr = 0
                CodReftr = ""

                fileWriter.Write(TipRefcr)
                fileWriter.Write("|")
                fileWriter.Write(CodRefcr)
                fileWriter.Write("|")
                fileWriter.Write(NFolcr)
                fileWriter.Write("|")
                fileWriter.Write(Fechrecr)
                fileWriter.Write("|")
                fileWriter.Write(NFoltr)
                fileWriter.Write("|")
                fileWriter.Write(CodReftr)
                fileWriter.WriteLine("}")
            End If

            TipRefcr = ""
            CodRefcr = ""
            NFolcr = ""
            Fechrecr = ""
            NFoltr = ""
            CodReftr = ""

            If CInt(dic_documento("cmbTipref3")) > 0 Then
                Dim fr As Date = Convert.ToDateTime(dic_documento("dtpFecref3").ToString)
                TipRefcr = dic_documento("cmbTipref3").ToString
                CodRefcr = "0"
                NFolcr = dic_documento("Docref3").ToString
                Fechrecr = fr.Year.ToString + "-" + fr.Month.ToString.PadLeft(2).Replace(" ", "0") + "-" + fr.Day.ToString.PadLeft(2).Replace(" ", "0")

                NFoltr = 0
                CodReftr = ""

                fileWriter.Write(TipRefcr)
                fileWriter.Write("|")
                fileWriter.Write(CodRefcr)
                fileWriter.Write("|")
                fileWriter.Write(NFolcr)
                fileWriter.Write("|")
                fileWriter.Write(Fechrecr)
                fileWriter.Write("|")
                fileWriter.Write(NFoltr)
                fileWriter.Write("|")
                fileWriter.Write(CodReftr)
                fileWriter.WriteLine("}")
            End If

            ' After the optional references, an all-empty record "|||||}" is always written, then
            ' the block's "~" line.
            TipRefcr = ""
            CodRefcr = ""
            NFolcr = ""
            Fechrecr = ""
            NFoltr = ""
            CodReftr = ""

            fileWriter.Write(TipRefcr)
            fileWriter.Write("|")
            fileWriter.Write(CodRefcr)
            fileWriter.Write("|")
            fileWriter.Write(NFolcr)
            fileWriter.Write("|")
            fileWriter.Write(Fechrecr)
            fileWriter.Write("|")
            fileWriter.Write(NFoltr)
            fileWriter.Write("|")
            fileWriter.Write(CodReftr)
            fileWriter.WriteLine("}")

            fileWriter.WriteLine("~")

            ' nom is used only when a referencia selector is 1. A failed lookup gives
            ' "INDEFINIDO".
            If unCobrador.Leer(unCobrador.codcob) Then
                nom = unCobrador.nomcob
            Else
                nom = "INDEFINIDO"
            End If


            ' Each selector picks the source for its slot: 0 gives empty; 1 gives the collector
            ' name; 2 to 7 give Vendedor, Sucursal, Bodega, Centro, Analisis or Glosa. The result
            ' is label;value, so " Ref " with "X" gives "Ref;X". Any other selector value leaves
            ' the slot empty.
            Select Case unParametro.referencia1
                Case 0
                    Ref1cr = ""
                Case 1
                    Ref1cr = unParametro.etiq_ref1.Trim() + ";" + nom
                Case 2
                    Ref1cr = unParametro.etiq_ref1.Trim() + ";" + dic_documento("Vendedor").ToString.Trim()
                Case 3
                    Ref1cr = unParametro.etiq_ref1.Trim() + ";" + dic_documento("Sucursal").ToString.Trim()
                Case 4
                    Ref1cr = unParametro.etiq_ref1.Trim() + ";" + dic_documento("Bodega").ToString.Trim()
                Case 5
                    Ref1cr = unParametro.etiq_ref1.Trim() + ";" + dic_documento("Centro").ToString.Trim()
                Case 6
                    Ref1cr = unParametro.etiq_ref1.Trim() + ";" + dic_documento("Analisis").ToString.Trim()
                Case 7
                    Ref1cr = unParametro.etiq_ref1.Trim() + ";" + dic_documento("Glosa").ToString.Trim()
            End Select

            Select Case unParametro.referencia2
                Case 0
                    Ref2cr = ""
                Case 1
                    Ref2cr = unParametro.etiq_ref2.Trim() + ";" + nom
                Case 2
                    Ref2cr = unParametro.etiq_ref2.Trim() + ";" + dic_documento("Vendedor").ToString.Trim()
                Case 3
                    Ref2cr = unParametro.etiq_ref2.Trim() + ";" + dic_documento("Sucursal").ToString.Trim()
                Case 4
                    Ref2cr = unParametro.etiq_ref2.Trim() + ";" + dic_documento("Bodega").ToString.Trim()
                Case 5
                    Ref2cr = unParametro.etiq_ref2.Trim() + ";" + dic_documento("Centro").ToString.Trim()
                Case 6
                    Ref2cr = unParametro.etiq_ref2.Trim() + ";" + dic_documento("Analisis").ToString.Trim()
                Case 7
                    Ref2cr = unParametro.etiq_ref2.Trim() + ";" + dic_documento("Glosa").ToString.Trim()
            End Select

            Select Case unParametro.referencia3
                Case 0
                    Ref3cr = ""
                Case 1
                    Ref3cr = unParametro.etiq_ref3.Trim() + ";" + nom
                Case 2
                    Ref3cr = unParametro.etiq_ref3.Trim() + ";" + dic_documento("Vendedor").ToString.Trim()
                Case 3
                    Ref3cr = unParametro.etiq_ref3.Trim() + ";" + dic_documento("Sucursal").ToString.Trim()
                Case 4
                    Ref3cr = unParametro.etiq_ref3.Trim() + ";" + dic_documento("Bodega").ToString.Trim()
                Case 5
                    Ref3cr = unParametro.etiq_ref3.Trim() + ";" + dic_documento("Centro").ToString.Trim()
                Case 6
                    Ref3cr = unParametro.etiq_ref3.Trim() + ";" + dic_documento("Analisis").ToString.Trim()
                Case 7
                    Ref3cr = unParametro.etiq_ref3.Trim() + ";" + dic_documento("Glosa").ToString.Trim()
            End Select

            ' The ten comments are joined with " ^ ", so empty comments leave runs of separators.
            Comentcr = dic_documento("Coment1").ToString + " ^ " + dic_documento("Coment2").ToString + " ^ " +
                   dic_documento("Coment3").ToString + " ^ " + dic_documento("Coment4").ToString + " ^ " +
                   dic_documento("Coment5").ToString + " ^ " + dic_documento("Coment6").ToString + " ^ " +
                   dic_documento("Coment7").ToString + " ^ " + dic_documento("Coment8").ToString + " ^ " +
                   dic_documento("Coment9").ToString + " ^ " + dic_documento("Coment10").ToString

            ' Each pass removes trailing spaces and then trailing "^", which strips one trailing
            ' empty comment. Ten passes cover the nine separators, so "A" followed by nine empty
            ' comments gives "A". Empty comments between filled ones are kept.
            For k As Integer = 1 To 10
                Comentcr = Comentcr.TrimEnd()
                Comentcr = Comentcr.TrimEnd("^")
            Next

            ' The client email is padded to 50. The second field is the issuer's emaemp.
            emaila = unCliente.emacte.PadRight(50)
            tituloemail = unRegistro.emaemp

            ' For example, "FACTURA ELECTRONICA", folio "1500" and total "119000" give "FACTURA
            ' ELECTRONICA FOLIO NRO. 1500 POR $ 119000.- DE " followed by the trimmed company
            ' name.
            ccoEmail = ff + " FOLIO NRO. " + Nfac + " POR $ " + TPagarcr + ".- DE " + unRegistro.empresa.Trim(" ")

            ' This closing record has seven fields. It is followed by its "~" line and then the
            ' "\" line that ends the file.
            fileWriter.Write(Ref1cr)
            fileWriter.Write("|")
            fileWriter.Write(Ref2cr)
            fileWriter.Write("|")
            fileWriter.Write(Ref3cr)
            fileWriter.Write("|")
            fileWriter.Write(Comentcr)
            fileWriter.Write("|")
            fileWriter.Write(emaila)
            fileWriter.Write("|")
            fileWriter.Write(tituloemail)
            fileWriter.Write("|")
            fileWriter.Write(ccoEmail)
            fileWriter.WriteLine("}")
            fileWriter.WriteLine("~")

            fileWriter.WriteLine("\")

            ' ExisteArchivo becomes True only when every write before this point completed without
            ' an exception.
            fileWriter.Flush()

            ExisteArchivo = True

        Catch ex As Exception
            ' The message keeps the path and the exception text. Error_Msgbox shows it after the
            ' Try block.
            msjError = "No fué posible crear el archivo o está incompleto." + vbCr + "Archivo : " + ruta2 + vbCr + vbCr + vbCr + "Mensaje de Error: " + ex.Message

            ExisteArchivo = False
            Log(dirdellog, String.Format("ERROR – ‘{0}’", "Al Generar Archivo (ClsAceptaHotel)" + msjError), ex.StackTrace, False, MessageBoxIcon.Information, "Cuadro de Mensaje", True)
        Finally
            ' Runs on success and on failure alike. The writer is closed, and ruta2 is copied over
            ' ruta1, so a partial file is copied as well. Only DirectoryNotFoundException is
            ' handled here; any other copy error propagates out of Archivo.
            Try
                If fileWriter IsNot Nothing Then
                    fileWriter.Close()
                    System.IO.File.Copy(ruta2, ruta1, True)
                End If
            Catch ex As IO.DirectoryNotFoundException
                msjError = ex.Message
                Log(dirdellog, String.Format("ERROR – ‘{0}’", "Al Realizar Respaldo (ClsAceptaHotel)" + msjError), ex.StackTrace, False, MessageBoxIcon.Error, 0, True)
            End Try
        End Try
        ' On success, the header is located by grudoc, numinv and coddoc and marked as printed.
        ' The shared codigodoc is set, a notification is shown and impresion_ok becomes True.
        If ExisteArchivo Then
            msjError = "Los archivos " + ruta2 + " y " + vbCr + ruta1 + " se generaron satisfactoriamente."
            unEncabezado.grudoc = dic_documento("GruDoc").ToString
            unEncabezado.numinv = dic_documento("Numinv").ToString.ToString
            unEncabezado.coddoc = dic_documento("CodDoc").ToString
            codigodoc = dic_documento("CodDoc").ToString
            If unEncabezado.MarcaImpreso() Then
            End If

            Mensaje_Balloom(FrmMenuPrincipal, "Notificación", Documentos.Nombre + " - " + unEncabezado.numinv + vbCrLf + "Enviada a Impresion", 10, 1)
            impresion_ok = True
        Else
            ' On failure, MarcaImpreso is not called and impresion_ok is not set by this method.
            Error_Msgbox(msjError, "Error al Generar Archivo")
        End If
    End Sub
End Class
