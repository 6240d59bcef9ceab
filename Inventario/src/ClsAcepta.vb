' Turns the sales document held in the global dic_documento, together with the rows of the grid
' dgvdetalle_g, into a plain text file. The file is named from the SII document code (CodSII) and
' the folio (Numinv). Each public method first loads company, parameter and document-type data
' through lookup classes, asks before overwriting an existing file, and then writes its sections
' in a fixed order. A record lists its fields separated by "|" and ends with "}" and a line break;
' "~" lines separate sections and a "\" line ends the file. Archivo also copies its file to a
' second folder, and every method reports a finished or failed write in the global impresion_ok.
Imports System.IO
Imports DevComponents.DotNetBar

Public Class ClsAcepta
    ''' <summary>
    ''' oConexion is the only field created with the instance, and the two DLL methods call its BDD_
    ''' before building their lookup objects. Each method assigns new instances to the other fields
    ''' it uses, so data read by one call is not reused by the next.
    ''' </summary>
    Dim oConexion As New ClsConexion
    Dim unEncabezado As ClsEncabezadoVentas
    Dim Documentos As ClsMDocumentos
    Dim unParametro As ParametrosVen
    Dim unRegistro As Registro
    Dim unCliente As Clientes
    Dim unContacto As ClsContactos
    Dim unaRegion As ClsRegion
    Dim unArticulo As Articulos
    Dim unUniMed As Unidades
    Dim tabladetalle_L As DataTable
    Dim unaForma As FormaPago
    Dim unaFamilia As Familias
    Dim unCobrador As Cobradores


    ''' <summary>
    ''' Win32 call that creates every missing folder along a path. It treats whatever follows the
    ''' last backslash as a file name, which is why Create_Directory appends a trailing "\" before
    ''' calling it.
    ''' </summary>
    Private Declare Function MakeSureDirectoryPathExists Lib "imagehlp.dll" _
       (ByVal lpPath As String) As Long

    ''' <summary>
    ''' Creates every missing folder in sDirPath. It returns True when the folder exists after the
    ''' creation attempt (or already existed), and False otherwise.
    ''' </summary>
    Private Function Create_Directory(ByVal sDirPath As String) As Boolean
        ' Normalizes the path so the API creates the last folder too, and so both Dir$ checks test
        ' the same string; "D2\33" becomes "D2\33\".
        If Right$(sDirPath, 1) <> "\" Then
            sDirPath = sDirPath & "\"
        End If
        'look specifically for the directory
        'do we have it?
        If Len(Dir$(sDirPath, vbDirectory)) = 0 Then 'don't have it
            ' The API's return value is ignored; success is judged only by the second Dir$ check
            ' below.
            Call MakeSureDirectoryPathExists(sDirPath)
        End If
        'have we added it now?
        Return Len(Dir$(sDirPath, vbDirectory)) <> 0
    End Function

    ''' <summary>
    ''' Builds the file in directorio2\&lt;CodSII&gt;\ and, once it is fully written, copies it to
    ''' directorio1. The lookup objects get StrCon as it is on entry, because this method makes no
    ''' BDD_ switch. Registry, parameters, document type and customer are read before any path is
    ''' built, because the folders and CodSII come from those reads. On success it calls
    ''' MarcaImpreso on the sales header and shows a notification.
    ''' </summary>
    Public Sub Archivo()
        Dim flag As Boolean
        Dim mensaje As String = Nothing
        unUniMed = New Unidades(StrCon)
        unArticulo = New Articulos(StrCon)
        unParametro = New ParametrosVen(StrCon)
        unEncabezado = New ClsEncabezadoVentas(StrCon)
        Documentos = New ClsMDocumentos(StrCon)
        unaRegion = New ClsRegion(StrCon)
        unRegistro = New Registro(StrCon)
        unCliente = New Clientes(StrCon)
        unContacto = New ClsContactos(StrCon)
        '------------------------- ENCABEZADO DEL DOCUMENTO ---------------------
        Dim TDoc As String = ""
        Dim NumDoc As String = ""
        Dim FecDoc As String = ""
        Dim FecDesp As String = ""
        Dim IdVenta As String = ""
        Dim TProcVent As String = ""
        Dim CodPAgo As String = ""
        Dim FecVen As String = ""
        '------------------------ DATOS EMPRESA -------------------------------
        Dim RutEmpr As String = ""
        Dim RazonEmpr As String = ""
        Dim GiroEmp As String = ""
        Dim ActEcoEmp As String = ""
        Dim DomiciliadoEn As String = ""
        Dim EmpCiudad As String = ""
        Dim DirSucursal As String = ""
        Dim ComSucursal As String = ""
        Dim CiuSucursal As String = ""
        Dim CodVendedor As String = ""
        '------------------------ INFORMACION CLIENTE --------------------------
        Dim RutCte As String = ""
        Dim CodClie As String = ""
        Dim NmbCte As String = ""
        Dim GiroCte As String = ""
        Dim CtaCte As String = ""
        Dim DirCte As String = ""
        Dim CmnaCte As String = ""
        Dim CiudadCte As String = ""
        '------------------------ INFORMACION TRANSPORTE -----------------------
        Dim GuiaDesp As String = ""
        Dim RutTrn As String = ""
        Dim DirDestino As String = ""
        Dim CmnaDestino As String = ""
        Dim CiudadDestino As String = ""
        '------------------------ TOTALES --------------------------------------
        Dim MntNeto As String = ""
        Dim MntExe As String = ""
        Dim TasaIVA As String = ""
        Dim IVA As String = ""
        Dim MntTotal As String = ""
        Dim MntNoFact As String = ""
        '------------------------ DETALLE --------------------------------------
        Dim IndExe As String = ""     '1  Item no tiene Afecto/Exento de IVA   3 Descuento DL 825 del 15% 4 Descuento DL 3475 del 17%
        Dim NmbItem As String = ""
        Dim DscItem As String = ""
        Dim QtyItem As String = ""
        Dim UnmdItem As String = ""
        Dim PrcItem As String = ""
        Dim DescuentoPct As String = ""
        Dim DescuentoMonto As String = ""
        Dim MontoItem As String = ""
        Dim CdgItem As String = ""
        '------------------------ DESCUENTOS O RECARGOS GLOBALES ---------------
        Dim TpoMvto As String = ""
        Dim TpoValor As String = ""
        Dim ValorDR As String = ""
        Dim IndExeDR As String = ""
        Dim GlosaDR As String = ""
        '------------------------ REFERENCIAS ----------------------------------
        Dim TpoDocRef As String = ""
        Dim IndGlobal As String = ""
        Dim FolioRef As String = ""
        Dim FchRef As String = ""
        Dim CodRef As String = ""
        Dim RazonRef As String = ""
        '------------------------ DATOS DE ENVIO -------------------------------
        Dim MontoPArc As String = ""
        Dim Monpar1 As String = ""
        Dim Monpar2 As String = ""
        Dim Monpar3 As String = ""
        Dim Monpar4 As String = ""
        Dim Monpar5 As String = ""
        Dim Monpar6 As String = ""

        '*************************************************************************************************
        unRegistro.Leer()
        unParametro.Leer()
        Documentos.Grupo = dic_documento.Item("GruDoc")
        Documentos.coddoc = dic_documento.Item("CodDoc")
        If Documentos.Leer Then
        End If

        unCliente.rutcte = dic_documento.Item("Rutcte")
        If unCliente.Leer Then
        End If

        ' The region lookup uses the company's comuna code (comemp) from the registry, so it must
        ' come after unRegistro.Leer.
        unaRegion.Id_Comuna = unRegistro.comemp
        If unaRegion.LeerRegCiuCom Then
        End If

        Dim iGrab As Boolean
        Dim mGLosa As String
        ' With directorio1 "D1", directorio2 "D2", CodSII 33 and Numinv 1500, akk is
        ' "D1\33_1500.txt" and akk2 is "D2\33\33_1500.txt". The per-code subfolder is created
        ' first. Its Boolean result is not checked, so a folder that cannot be made surfaces as an
        ' exception from CreateText inside the Try.
        Dim akk = unParametro.directorio1 + "\" + Documentos.CodSII.ToString + "_" + dic_documento.Item("Numinv").ToString + ".txt"
        iGrab = Create_Directory(unParametro.directorio2 + "\" + Documentos.CodSII)
        Dim akk2 = unParametro.directorio2 + "\" + Documentos.CodSII.ToString + "\" + Documentos.CodSII.ToString + "_" + dic_documento.Item("Numinv").ToString + ".txt"
        ' Declining exits before anything is written and before impresion_ok is assigned, so that
        ' global keeps the value from an earlier call.
        If File.Exists(akk2) Then
            If MessageBoxEx.Show("Archivo Existente. ¿ Desea Sobreescribirlo ?", "Confirmación", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub
        End If
        Dim objWriter As System.IO.StreamWriter
        objWriter = Nothing
        Try
            ' File.CreateText creates or truncates akk2 and writes UTF-8. Everything from here on
            ' is inside the Try, so a failed open, parse or conversion lands in the Catch with
            ' flag False.
            objWriter = File.CreateText(akk2)
            TDoc = Documentos.CodSII.ToString
            ' Maps the SII code to the caption used later in Monpar6. Any code other than 61, 33,
            ' 34 and 52 takes the debit-note caption.
            Select Case TDoc
                Case "61" : mGLosa = "NOTA DE CREDITO ELECTRONICA"
                Case "33" : mGLosa = "FACTURA ELECTRONICA"
                Case "34" : mGLosa = "FACTURA EXENTA ELECTRONICA"
                Case "52" : mGLosa = "GUIA DE DESPACHO ELECTRONICA"
                Case Else : mGLosa = "NOTA DE DEBITO ELECTRONICA"
            End Select

            ' Both dates are parsed with Convert.ToDateTime under the current culture. If F_Dto or
            ' F_Vto cannot be parsed, the method throws, the file stays partly written and no copy
            ' is made.
            Dim mFechahora As DateTime = Convert.ToDateTime(dic_documento.Item("F_Dto").ToString)
            Dim mFechahoravencimiento As DateTime = Convert.ToDateTime(dic_documento.Item("F_Vto").ToString)
            NumDoc = dic_documento.Item("Numinv").ToString
            ' PadLeft(2) followed by Replace(" ", "0") zero-pads month and day: month 3 becomes "
            ' 3" and then "03", which gives a yyyy-MM-dd text.
            FecDoc = mFechahora.Year.ToString + "-" + mFechahora.Month.ToString.PadLeft(2).Replace(" ", "0") + "-" + mFechahora.Day.ToString.PadLeft(2).Replace(" ", "0")
            TProcVent = ""
            ' CodpagText "CREDITO" and PlapagText "30" give "CREDITO 30 DIAS". Both parts are
            ' trimmed but not checked, so empty inputs still produce a text ending in DIAS.
            CodPAgo = dic_documento.Item("CodpagText").Trim() + " " + dic_documento.Item("PlapagText").Trim() + " DIAS"
            FecVen = mFechahoravencimiento.Year.ToString + "-" + mFechahoravencimiento.Month.ToString.PadLeft(2).Replace(" ", "0") + "-" + mFechahoravencimiento.Day.ToString.PadLeft(2).Replace(" ", "0")

            ' Header record with eight fields. FecDesp, IdVenta and TProcVent are empty, but their
            ' slots are still written so the due date stays in position eight.
            objWriter.Write(TDoc)                       '01
            objWriter.Write("|")
            objWriter.Write(NumDoc)                     '02
            objWriter.Write("|")
            objWriter.Write(FecDoc)                     '03
            objWriter.Write("|")
            objWriter.Write(FecDesp)                    '04
            objWriter.Write("|")
            objWriter.Write(IdVenta)                    '05
            objWriter.Write("|")
            objWriter.Write(TProcVent)                  '06
            objWriter.Write("|")
            objWriter.Write(CodPAgo)                    '07
            objWriter.Write("|")
            objWriter.Write(FecVen)                     '08
            objWriter.WriteLine("}")
            '===========================   DATOS EMPRESA ================================================================
            RutEmpr = dic_documento.Item("RutEmpresa") + "-" + dic_documento.Item("DigEmpresa")                     '01
            RazonEmpr = dic_documento.Item("RazonEmpresa").PadRight(40)                                             '02
            GiroEmp = dic_documento.Item("GiroEmpresa").PadRight(80)                                                '03
            ActEcoEmp = dic_documento.Item("CodActiEmpresa")                                                        '04
            DomiciliadoEn = ""                                                                                      '05
            EmpCiudad = ""                                                                                          '06
            DirSucursal = dic_documento.Item("DirSucursal").PadRight(60)                '07
            ComSucursal = dic_documento.Item("ComSucursal").PadRight(20)                '08
            CiuSucursal = dic_documento.Item("CiuSucursal").PadRight(15)                '09
            CodVendedor = dic_documento.Item("CmbCodven")                               '10
            objWriter.Write(RutEmpr)                    '01
            objWriter.Write("|")
            objWriter.Write(RazonEmpr)                  '02
            objWriter.Write("|")
            objWriter.Write(GiroEmp)                    '03
            objWriter.Write("|")
            objWriter.Write(ActEcoEmp)                  '04
            objWriter.Write("|")
            objWriter.Write(DomiciliadoEn)              '05
            objWriter.Write("|")
            objWriter.Write(EmpCiudad)                  '06
            objWriter.Write("|")
            objWriter.Write(DirSucursal)                '07
            objWriter.Write("|")
            objWriter.Write(ComSucursal)                '08
            objWriter.Write("|")
            objWriter.Write(CiuSucursal)                '09
            objWriter.Write("|")
            objWriter.Write(CodVendedor)                '10
            objWriter.WriteLine("}")
            '========================= INFORMACION CLIENTE ===============================================================
            RutCte = dic_documento.Item("Rutcte").ToString + "-" + dic_documento.Item("Digver").ToString             '01
            CodClie = dic_documento.Item("CodCte")                                                                   '02
            NmbCte = dic_documento.Item("Nomcte").ToString.PadRight(100)                                            '03
            GiroCte = dic_documento.Item("GiroCte").PadRight(40)                                                    '04
            CtaCte = dic_documento.Item("Codcon").ToString.PadRight(80)                                             '05
            DirCte = dic_documento.Item("DirFilial").PadRight(60)                                                   '06
            CmnaCte = dic_documento.Item("ComFilial").PadRight(20)                                                  '07
            CiudadCte = dic_documento.Item("CiuFilial").PadRight(15)                                                '08
            objWriter.Write(RutCte)                     '01
            objWriter.Write("|")
            objWriter.Write(CodClie)                    '02
            objWriter.Write("|")
            objWriter.Write(NmbCte)                     '03
            objWriter.Write("|")
            objWriter.Write(GiroCte)                    '04
            objWriter.Write("|")
            objWriter.Write(CtaCte)                     '05
            objWriter.Write("|")
            objWriter.Write(DirCte)                     '06
            objWriter.Write("|")
            objWriter.Write(CmnaCte)                    '07
            objWriter.Write("|")
            objWriter.Write(CiudadCte)                  '08
            objWriter.WriteLine("}")
            '========================== INFORMACION TRANSPORTE ===========================================================
            If Documentos.CodSII <> "55" And Documentos.CodSII <> "56" And Documentos.CodSII <> "60" And Documentos.CodSII <> "61" And Documentos.CodSII <> "104" And Documentos.CodSII <> "106" Then
                GuiaDesp = Trim(dic_documento.Item("Pattra").ToString)                                                   '01
                RutTrn = Trim(dic_documento.Item("Ruttra").ToString) + "-" + Trim(dic_documento.Item("Digtra").ToString) '02
                ' When both parts of the carrier RUT are blank after trimming, the join is just
                ' "-", and "0-0" is written instead.
                If RutTrn = "-" Then
                    RutTrn = "0-0"
                End If
                DirDestino = dic_documento.Item("Dirdes").ToString.PadRight(60)                                         '03
                ' DirDestino is already padded to 60 characters, so Trim decides whether it is
                ' empty. With no destination address, the comuna and city are left empty rather
                ' than read.
                If DirDestino.Trim = "" Then
                    CmnaDestino = ""                                                        '04
                    CiudadDestino = ""                                                      '05
                Else
                    CmnaDestino = dic_documento.Item("Comuna").ToString.PadRight(20)                                        '04
                    CiudadDestino = dic_documento.Item("Ciudad").ToString.PadRight(20)                                      '05
                End If

            End If
            objWriter.Write(GuiaDesp)                   '01
            objWriter.Write("|")
            objWriter.Write(RutTrn)                     '02
            objWriter.Write("|")
            objWriter.Write(DirDestino)                 '03
            objWriter.Write("|")
            objWriter.Write(CmnaDestino)                '04
            objWriter.Write("|")
            objWriter.Write(CiudadDestino)              '05
            objWriter.WriteLine("}")
            '========================== TOTALES ==========================================================================
            MntNeto = dic_documento.Item("Neto").ToString.Replace(".", "")                                           '01
            MntExe = dic_documento.Item("Exento").ToString.Replace(".", "")                                          '02
            TasaIVA = dic_documento.Item("PorIva").ToString.Replace(".", "")                                         '03
            IVA = dic_documento.Item("Iva").ToString.Replace(".", "")                                                '04
            MntTotal = dic_documento.Item("Total").ToString.Replace(".", "")                                         '05
            MntNoFact = ""                                                                                           '06
            objWriter.Write(MntNeto)                    '01
            objWriter.Write("|")
            objWriter.Write(MntExe)                     '02
            objWriter.Write("|")
            objWriter.Write(TasaIVA)                    '03
            objWriter.Write("|")
            objWriter.Write(IVA)                        '04
            objWriter.Write("|")
            objWriter.Write(MntTotal)                   '05
            objWriter.Write("|")
            objWriter.Write(MntNoFact)                  '06
            objWriter.WriteLine("}")
            '*********************************************************************************************************
            objWriter.WriteLine("~")

            Dim PrecioUnitario As Double, nomart As String = Nothing, nomfam As String = Nothing
            Dim ItmNme As String = ""
            '========================== DETALLE ==========================================================================
            For Each Valores_Det As DataGridViewRow In dgvdetalle_g.Rows
                PrecioUnitario = 0
                ' AndAlso stops on DBNull before the comparison with Nothing. That comparison also
                ' treats an empty text as equal to Nothing, so rows with a blank name are skipped
                ' too.
                If Not IsDBNull(Valores_Det.Cells("nomart").Value) AndAlso Valores_Det.Cells("nomart").Value <> Nothing Then
                    PrecioUnitario = Convert.ToDouble(Valores_Det.Cells("pretot").Value)
                    unArticulo.codbar = ""
                    ' codigobus is not a local, so after the loop it holds the code of the last
                    ' row processed.
                    codigobus = Valores_Det.Cells("codbus").Value.ToString
                    unArticulo.codbus = Valores_Det.Cells("codbus").Value
                    ' When the article exists, the item name is family-article-name, e.g. codfam
                    ' "10", codart "25" and nomart "TORNILLO" give "10-25 TORNILLO"; otherwise
                    ' only the grid name is used. The unit code is only refreshed for found
                    ' articles, so for other rows unUniMed.coduni keeps an earlier row's value.
                    If unArticulo.Leer(False) Then
                        unUniMed.coduni = unArticulo.medalt
                        ItmNme = unArticulo.codfam + "-" + unArticulo.codart + " " + Valores_Det.Cells("nomart").Value
                    Else
                        ItmNme = Valores_Det.Cells("nomart").Value
                    End If
                    ' On a first row whose article is not found, coduni can still be Nothing, and
                    ' it is turned into an empty string before the unit read.
                    If IsNothing(unUniMed.coduni) Then unUniMed.coduni = ""
                    If unUniMed.Leer Then nomart = unUniMed.nomuni.Trim

                    ' Only code 34 marks every item with "1"; all other codes leave the first
                    ' field empty.
                    IndExe = IIf(Documentos.CodSII = "34", "1", "")                                             '01
                    NmbItem = ItmNme                                                                            '02
                    DscItem = Valores_Det.Cells("glolin").Value.ToString                                        '03
                    ' Grid numbers get a dot decimal separator, and a ".0000" tail is dropped.
                    ' "12,0000" becomes "12.0000" and then "12", while "2,5000" stays "2.5000".
                    ' Price and line amount go through the same two steps.
                    QtyItem = Valores_Det.Cells("cantidad").Value.ToString.Replace(",", ".")
                    QtyItem = QtyItem.Replace(".0000", "")                                                      '04
                    ' A DBNull unit abbreviation falls back to "SER".
                    If Not IsDBNull(Valores_Det.Cells("abruni").Value) Then
                        UnmdItem = Valores_Det.Cells("abruni").Value                                            '05
                    Else
                        UnmdItem = "SER"
                    End If
                    PrcItem = Valores_Det.Cells("preuni").Value.ToString.Replace(",", ".")
                    PrcItem = PrcItem.Replace(".0000", "")                                                      '06
                    DescuentoPct = ""                                                                           '07
                    DescuentoMonto = ""                                                                         '08
                    MontoItem = Valores_Det.Cells("pretot").Value.ToString.Replace(",", ".")
                    MontoItem = MontoItem.Replace(".0000", "")                                                  '09
                    ' The item code defaults to "SERVICIO". When the row has a code, the article
                    ' is read again and its alternate code replaces the default, or an empty
                    ' string is used when no article is found.
                    CdgItem = "SERVICIO"                                                                        '10
                    If Not IsDBNull(Valores_Det.Cells("codbus").Value) Then
                        If Valores_Det.Cells("codbus").Value <> Nothing Then
                            codigobus = Valores_Det.Cells("codbus").Value
                            unArticulo.codbus = Valores_Det.Cells("codbus").Value
                            CdgItem = IIf(unArticulo.Leer(False), unArticulo.codalt, "")
                        End If
                    End If

                    ' Ten fields per item; the discount percentage and amount slots are always
                    ' empty in this layout.
                    objWriter.Write(IndExe)                     '01
                    objWriter.Write("|")
                    objWriter.Write(NmbItem)                    '02
                    objWriter.Write("|")
                    objWriter.Write(DscItem)                    '03
                    objWriter.Write("|")
                    objWriter.Write(QtyItem)                    '04
                    objWriter.Write("|")
                    objWriter.Write(UnmdItem)                   '05
                    objWriter.Write("|")
                    objWriter.Write(PrcItem)                    '06
                    objWriter.Write("|")
                    objWriter.Write(DescuentoPct)               '07
                    objWriter.Write("|")
                    objWriter.Write(DescuentoMonto)             '08
                    objWriter.Write("|")
                    objWriter.Write(MontoItem)                  '09
                    objWriter.Write("|")
                    objWriter.Write(CdgItem)                    '10
                    objWriter.WriteLine("}")
                End If
            Next
            ' Closes the detail block. An empty grid still produces this line right after the
            ' header block's separator, so the layout keeps its shape.
            objWriter.WriteLine("~")
            '========================== DESCUENTOS O RECARGOS GLOBALES ===================================================
            objWriter.Write(TpoMvto)                    '01
            objWriter.Write("|")
            objWriter.Write(TpoValor)                   '02
            objWriter.Write("|")
            objWriter.Write(ValorDR)                    '03
            objWriter.Write("|")
            objWriter.Write(IndExeDR)                   '04
            objWriter.Write("|")
            objWriter.Write(GlosaDR)                    '05
            objWriter.WriteLine("}")

            '******************************************************************************************************
            objWriter.WriteLine("~")
            '========================== REFERENCIAS ======================================================================
            If dic_documento.Item("Docref1").ToString <> "" Then
                If Documentos.CodSII = "55" Or Documentos.CodSII = "60" Or Documentos.CodSII = "104" Or Documentos.CodSII = "106" Or Documentos.CodSII = "56" Or Documentos.CodSII = "61" Then
                    ' For the six listed codes, the referenced type is fixed to 33 and IndGlobal
                    ' to "0". The reason code is CodMotivo plus one, so CodMotivo "0" gives "1"
                    ' and "2" gives "3". A non-numeric CodMotivo makes CInt throw into the Catch.
                    TpoDocRef = "33"
                    IndGlobal = "0"
                    FolioRef = dic_documento.Item("Docref1").ToString
                    FchRef = Convert.ToDateTime(dic_documento.Item("dtpFecref1").ToString).ToString("yyyy-MM-dd")
                    CodRef = CInt(dic_documento.Item("CodMotivo").ToString) + 1
                    RazonRef = dic_documento.Item("Motivo").ToString
                Else
                    ' Other types (an invoice made from a dispatch guide) refer to the type, number
                    ' and date handed in.
                    TpoDocRef = dic_documento.Item("cmbTipref1").ToString
                    FolioRef = dic_documento.Item("Docref1").ToString
                    FchRef = Convert.ToDateTime(dic_documento.Item("dtpFecref1").ToString).ToString("yyyy-MM-dd")
                End If
            End If
            objWriter.Write(TpoDocRef)                  '01
            objWriter.Write("|")
            objWriter.Write(IndGlobal)                  '02
            objWriter.Write("|")
            objWriter.Write(FolioRef)                   '03
            objWriter.Write("|")
            objWriter.Write(FchRef)                     '04
            objWriter.Write("|")
            objWriter.Write(CodRef)                     '05
            objWriter.Write("|")
            objWriter.Write(RazonRef)                   '06
            objWriter.WriteLine("}")
            '*********************************************************************************************************
            objWriter.WriteLine("~")
            '========================== DATOS DE ENVIO ===================================================================
            MontoPArc = dic_documento.Item("Monpar").ToString.Replace(",", ".")     '01
            MontoPArc = MontoPArc.Replace(".0000", "")
            ' Fields two and three repeat the first two reference folios. Coment1 and the customer
            ' e-mail are padded to 50 characters without being cut, and the company e-mail comes
            ' from the registry.
            Monpar1 = dic_documento.Item("Docref1").ToString                     '02
            Monpar2 = dic_documento.Item("Docref2").ToString                     '03
            Monpar3 = dic_documento.Item("Coment1").ToString.PadRight(50)        '04
            Monpar4 = unCliente.emacte.PadRight(50)                              '05
            Monpar5 = unRegistro.emaemp                                          '06
            ' With code 33, folio 1500 and MntTotal "119000", the text is "FACTURA ELECTRONICA
            ' FOLIO NRO. 1500 POR $ 119000.- DE " followed by the trimmed company name. It relies
            ' on MntTotal already having its dots removed in the totals section.
            Monpar6 = mGLosa + " FOLIO NRO. " + NumDoc + " POR $ " + MntTotal + ".- DE " + unRegistro.empresa.Trim(" "c)   '07
            objWriter.Write(MontoPArc)                  '01
            objWriter.Write("|")
            objWriter.Write(Monpar1)                    '02
            objWriter.Write("|")
            objWriter.Write(Monpar2)                    '03
            objWriter.Write("|")
            objWriter.Write(Monpar3)                    '04
            objWriter.Write("|")
            objWriter.Write(Monpar4)                    '05
            objWriter.Write("|")
            objWriter.Write(Monpar5)                    '06
            objWriter.Write("|")
            objWriter.Write(Monpar6)                    '07
            objWriter.WriteLine("}")
            '*********************************************************************************************************
            objWriter.WriteLine("~")


            ' The "\" line ends the file. Flush runs before flag is set, so flag True means every
            ' section reached the writer.
            objWriter.WriteLine("\")
            objWriter.Flush()
            flag = True
        Catch ex As Exception
            ' mensaje_ex keeps the stack trace for the log call after the Try, and flag False
            ' blocks both the copy and the success branch.
            mensaje = "No fué posible crear el archivo o está incompleto." + _
                    Chr(13) + "Archivo : " + akk2 + Chr(13) + Chr(13) + Chr(13) + "Mensaje de Error: " + ex.Message
            mensaje_ex = ex.StackTrace
            flag = False
        Finally
            ' Runs whenever the writer was opened, also after an exception in the Try block. Close
            ' comes before the copy so the copy sees the complete file. Only a complete file is
            ' copied: File.Copy overwrites akk without asking, because the overwrite prompt only
            ' checked akk2. If Close or Copy fails, flag becomes False and mensaje is replaced by
            ' that exception's message.
            If Not objWriter Is Nothing Then
                Try
                    objWriter.Close()
                    If flag Then System.IO.File.Copy(akk2, akk, True)
                Catch ex As Exception
                    mensaje = ex.Message
                    flag = False
                End Try
            End If
        End Try

        ' The header's group, folio and code must be set before MarcaImpreso so it works on this
        ' document; its result is ignored.
        If flag Then
            mensaje = "Los archivos " + akk2 + " y " + Chr(13) + akk + " se generaron satisfactoriamente."

            unEncabezado.grudoc = dic_documento.Item("GruDoc").ToString
            unEncabezado.numinv = dic_documento.Item("Numinv").ToString
            unEncabezado.coddoc = dic_documento.Item("CodDoc").ToString
            codigodoc = dic_documento.Item("CodDoc").ToString

            If unEncabezado.MarcaImpreso Then
            End If
            ' Chr(13) + Chr(10) puts the document name and folio on one line and the status on the
            ' next.
            Mensaje_Balloom(FrmMenuPrincipal, "Notificación", Documentos.Nombre + " - " + unEncabezado.numinv + Chr(13) + Chr(10) + "Enviada a Impresion", 10, 1)

            impresion_ok = True 'Impresion Exitosa
        Else
            ' On failure, the message and stack trace captured in the Catch are logged, and
            ' impresion_ok becomes False.
            Log(dirdellog, String.Format("ERROR – ‘{0}’", "Al Generar Archivo" & mensaje), mensaje_ex, True, MessageBoxIcon.Exclamation, String.Empty, True)
            impresion_ok = False
        End If
    End Sub
    ''' <summary>
    ''' Writes the longer layout straight to directorio1, with no second copy and no header mark.
    ''' Sections follow in this order: header, issuer, receiver, transport, totals with up to three
    ''' additional taxes, details, global discounts, up to five references, comments and stamp data.
    ''' </summary>
    Public Sub ArchivoDLL()
        Dim flag As Boolean
        Dim mensaje As String = Nothing

        ' Each group of lookup objects is created right after a BDD_ call and receives StrCon as
        ' it stands after that call, so keep a constructor inside its group when reordering.
        oConexion.BDD_("Inventario") 'Base Inventario

        unUniMed = New Unidades(StrCon)
        unArticulo = New Articulos(StrCon)
        unaFamilia = New Familias(StrCon)
        oConexion.BDD_("ventas") 'BASE VENTAS

        unParametro = New ParametrosVen(StrCon)
        unEncabezado = New ClsEncabezadoVentas(StrCon)
        Documentos = New ClsMDocumentos(StrCon)
        unaForma = New FormaPago(StrCon)
        oConexion.BDD_("alremex")

        unaRegion = New ClsRegion(StrCon)
        unRegistro = New Registro(StrCon)
        oConexion.BDD_("Contabilidad") 'BASE Contabilidad

        unCliente = New Clientes(StrCon)
        unContacto = New ClsContactos(StrCon)
        oConexion.BDD_("Cobranzas") 'BASE COBRANZAS

        unCobrador = New Cobradores(StrCon)

        '------------------------- ENCABEZADO DEL DOCUMENTO ---------------------
        Dim TipoDTE As String = ""
        Dim FolioDTE As String = ""
        Dim FecEmisDTE As String = ""
        Dim TipoDespDTE As String = ""
        Dim IndTrasladoDTE As String = ""
        Dim IndServDTE As String = ""
        Dim TpoImpresionDTE As String = ""
        Dim IndVentaDTE As String = ""
        Dim RetencionDTE As String = ""

        '------------------------ DATOS EMPRESA/SUCURSAL -------------------------------
        Dim RutEmisDTE As String = ""
        Dim RznSEmisDTE As String = ""   'RAZON SOCIAL DE LA EMPRESA
        Dim GiroEmisDTE As String = ""   'Maximo 80 caracteres
        Dim ActecoEmisDTE As String = ""
        Dim RegSubDTE As String = ""
        Dim FechaReso As String = ""
        Dim DirOrigDTE As String = ""
        Dim CmnaOrigDTE As String = ""
        Dim CiudadOrigDTE As String = ""
        Dim VendedorDTE As String = ""
        '------------------------ INFORMACION CLIENTE --------------------------
        Dim RutRecepDTE As String = ""
        Dim CodClieDTE As String = ""
        Dim NmbRespDTE As String = ""
        Dim GiroRespDTE As String = ""
        Dim FonCteDTE As String = ""
        Dim EmailRecepDTE As String = ""
        Dim DirContDte As String = ""
        Dim CmnaContDTE As String = ""
        Dim CiudadContDTE As String = ""

        '------------------------ INFORMACION TRANSPORTE -----------------------
        Dim PatenteTrasDTE As String = ""
        Dim RutTrasDTE As String = ""
        Dim DirDestinoDTE As String = ""
        Dim CmnaDstnDTE As String = ""
        Dim CiudadDTE As String = ""
        '------------------------ TOTALES --------------------------------------
        Dim MontoNetoDTE As String = ""
        Dim MontoExeDTE As String = ""
        Dim TasaIVADTE As String = ""
        Dim IVADTE As String = ""
        Dim CodImpAdi1 As String = ""
        Dim TasImAd1 As String = ""
        Dim NetoImpAd1 As String = ""
        Dim CodImpAd2 As String = ""
        Dim TasaImpAd2 As String = ""
        Dim MonImpAdi2 As String = ""
        Dim CodImpAdi3 As String = ""
        Dim TasaImpAdi3 As String = ""
        Dim MonImpAdi3 As String = ""
        Dim IVANORETDTE As String = ""
        Dim MntTotDTE As String = ""
        Dim MOntoNoFact As String = ""
        Dim CredRemuDTE As String = ""
        '------------------------ DETALLE --------------------------------------
        Dim TpoCodigo As String
        Dim VlrCodigo As String
        Dim IndAgenteDTE As String
        Dim PrmImpAdiDTE As String
        Dim IndExeDTE As String                                      'ITEM EXENTO
        Dim NomDTE As String
        Dim DscItemDTE As String
        Dim QtyItemDTE As String
        Dim UnmdItemDTE As String
        Dim PrcItemDTE As String
        Dim UmmedDesc As String
        Dim DescUno As String
        Dim DescMonto As String
        Dim RecargoDTE As String
        Dim CodImpAdiDTE As String
        Dim MontoItemDTE As String

        '------------------------ DESCUENTOS O RECARGOS GLOBALES ---------------
        Dim TpoMvtoDTE As String = ""
        Dim GlosaDRDT As String = ""
        Dim TpoValorDTE As String = ""
        Dim ValorDRDTE As String = ""
        Dim IndExeDTERecDesg As String = ""                             'DESCUENTO RECARGO EXENTO

        '------------------------ REFERENCIAS ----------------------------------
        Dim TpoDocRefDTE As String = ""                'TIPO DE DOCUMENTO REFERENCIA
        Dim IndGlobalDTE As String = ""
        Dim FolioDTERef As String = ""                 'NUMERO DEL DOCUMENTO REFERENCIA
        Dim RutOtroDTE As String = ""
        Dim FchRDTERef As String = ""                  'FECHA DEL DOCUMENTO REFERENCIA
        Dim CodRefDTE As String = ""
        Dim RazRefDT As String = ""
        '------------------------ COMENTARIOS ----------------------------------
        Dim ObsDTE1 As String = ""
        Dim ObsDTE2 As String = ""
        Dim ObsDTE3 As String = ""
        Dim ObsDTE4 As String = ""
        Dim ObsDTE5 As String = ""
        '------------------------ TED -----------------------------------------
        Dim TimbTED As String = ""
        Dim OFICINASII As String = ""
        Dim FECRESOL As String = ""
        Dim RNUMRESOL As String = ""
        Dim RUTFIR As String = ""
        Dim Contacto As String = ""
        Dim REF_1 As String = ""
        Dim REF_2 As String = ""
        Dim REF_3 As String = ""
        Dim FORMATOSII As String = ""
        Dim MONTO_AFECTO_NETO As String = ""
        '============================================================================

        unRegistro.Leer()
        unParametro.Leer()
        Documentos.Grupo = dic_documento.Item("GruDoc")               '------------- Leer Documentos
        Documentos.coddoc = dic_documento.Item("CodDoc").ToString
        Documentos.Leer()

        ' The payment form supplies tippag for the header's sale indicator.
        unaForma.codpag = dic_documento.Item("CodPag")
        unaForma.Leer()
        ' The collector is the one of the document's customer, read here as in Archivo.
        unCliente.rutcte = dic_documento.Item("Rutcte")
        unCliente.Leer()
        ' The collector is read with the customer's collector code and Leer(-1). Its name feeds a
        ' reference text in the stamp section when a referencia parameter is 1.
        unCobrador.codcob = unCliente.cobrador
        unCobrador.Leer(-1)

        ' Same naming as Archivo's copy target: directorio1\<CodSII>_<Numinv>.txt, e.g.
        ' "D1\33_1500.txt".
        Dim Dir_archivo = unParametro.directorio1 + "\" + Documentos.CodSII.ToString + "_" + dic_documento.Item("Numinv").ToString + ".txt"
        ' As in Archivo, declining returns before impresion_ok is assigned.
        If File.Exists(Dir_archivo) Then
            If MessageBoxEx.Show("Archivo Existente. ¿ Desea Sobreescribirlo ?", "Confirmación", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub
        End If

        ' Opens the file with ISO-8859-1 encoding and append set to False, so an existing file is
        ' replaced. The writer is created before the Try, so an exception while opening goes to
        ' the caller instead of the Catch below.
        Dim objWriter As New System.IO.StreamWriter(Dir_archivo, False, System.Text.Encoding.GetEncoding("ISO-8859-1"))
        Try
            Dim mGLosa As String = Nothing

            ' Only TipoDTE is trimmed; the later code comparisons read Documentos.CodSII directly.
            TipoDTE = Documentos.CodSII.ToString.Trim
            Select Case TipoDTE
                Case "61" : mGLosa = "NOTA DE CREDITO ELECTRONICA"
                Case "33" : mGLosa = "FACTURA ELECTRONICA"
                Case "34" : mGLosa = "FACTURA EXENTA ELECTRONICA"
                Case Else : mGLosa = "NOTA DE DEBITO ELECTRONICA"
            End Select

            ' Parsed as in Archivo; an unreadable date ends in the Catch.
            Dim mFechahora As DateTime = Convert.ToDateTime(dic_documento.Item("F_Dto").ToString)
            Dim mFechahoravencimiento As DateTime = Convert.ToDateTime(dic_documento.Item("F_Vto").ToString)
            '------------------------ ENCABEZADO DOCUMENTO -------------------------
            FolioDTE = dic_documento.Item("Numinv").ToString             '02
            FecEmisDTE = mFechahora.Year.ToString + "-" + mFechahora.Month.ToString.PadLeft(2).Replace(" ", "0") + "-" + mFechahora.Day.ToString.PadLeft(2).Replace(" ", "0")

            ' IndServDTE carries the reason code when it is positive, and CodMotivo 0 or -1 leaves
            ' it empty. CInt throws into the Catch on a non-numeric value.
            If CInt(dic_documento.Item("CodMotivo")) > 0 Then                'ENVIA EL TIPO DE NOTA
                IndServDTE = dic_documento.Item("CodMotivo")             '06
            Else
                IndServDTE = ""                                          '06
            End If

            ' The sale indicator is the payment type plus one: tippag 0 gives "1" and tippag 1
            ' gives "2". The Double result is stored as text.
            IndVentaDTE = CDbl(unaForma.tippag) + 1                      '08
            ' Slot nine carries the due date (F_Vto) as yyyy-MM-dd.
            RetencionDTE = mFechahoravencimiento.Year.ToString + "-" + mFechahoravencimiento.Month.ToString.PadLeft(2).Replace(" ", "0") + "-" + mFechahoravencimiento.Day.ToString.PadLeft(2).Replace(" ", "0") '09

            ' Nine header fields. TipoDespDTE, IndTrasladoDTE and TpoImpresionDTE are never
            ' assigned, so slots four, five and seven are always empty.
            objWriter.Write(TipoDTE)                '01
            objWriter.Write("|")
            objWriter.Write(FolioDTE)               '02
            objWriter.Write("|")
            objWriter.Write(FecEmisDTE)             '03
            objWriter.Write("|")
            objWriter.Write(TipoDespDTE)            '04
            objWriter.Write("|")
            objWriter.Write(IndTrasladoDTE)         '05
            objWriter.Write("|")
            objWriter.Write(IndServDTE)             '06
            objWriter.Write("|")
            objWriter.Write(TpoImpresionDTE)        '07
            objWriter.Write("|")
            objWriter.Write(IndVentaDTE)            '08
            objWriter.Write("|")
            objWriter.Write(RetencionDTE)           '09

            objWriter.WriteLine("}")
            '=========================== DATOS EMPRESA/SUCURSAL =================================
            RutEmisDTE = dic_documento.Item("RutEmpresa") + "-" + dic_documento.Item("DigEmpresa")                   'Formato solicitado del Ministerio
            ' PadRight(n).Substring(0, n).Trim() caps a value at n characters and removes the
            ' padding. A 45-character name with n 40 keeps its first 40 characters, and a
            ' 10-character one stays at 10. Unlike Archivo, every text here is cut to its width.
            RznSEmisDTE = dic_documento.Item("RazonEmpresa").PadRight(40).Substring(0, 40).Trim()                       'RAZON SOCIAL SEGUN SII
            GiroEmisDTE = dic_documento.Item("GiroEmpresa").PadRight(80).Substring(0, 80).Trim()                   'GIRO SEGUN SII
            ActecoEmisDTE = dic_documento.Item("CodActiEmpresa").PadRight(6).Substring(0, 6).Trim()
            ' Slots five and six are always written empty.
            RegSubDTE = ""                                               'Este valor es reservado por el SII
            FechaReso = ""
            DirOrigDTE = dic_documento.Item("DirSucursal").PadRight(60).Substring(0, 60).Trim()    'DIRECCION ORIGEN DE LA EMPRESA O SUCURSAL
            CmnaOrigDTE = dic_documento.Item("ComSucursal").PadRight(20).Substring(0, 20).Trim()  'COMUNA ORIGEN DE LA EMPRESA O SUCURSAL
            CiudadOrigDTE = dic_documento.Item("CiuSucursal").PadRight(15).Substring(0, 15).Trim()  'CIUDAD SEGUN SII
            ' The vendor slot comes from "Vendedor", while Archivo writes "CmbCodven" in the same
            ' position.
            VendedorDTE = dic_documento.Item("Vendedor").PadRight(60).Substring(0, 60).Trim()

            objWriter.Write(RutEmisDTE)               '01
            objWriter.Write("|")
            objWriter.Write(RznSEmisDTE)              '02
            objWriter.Write("|")
            objWriter.Write(GiroEmisDTE)              '03
            objWriter.Write("|")
            objWriter.Write(ActecoEmisDTE)            '04
            objWriter.Write("|")
            objWriter.Write(RegSubDTE)                '05
            objWriter.Write("|")
            objWriter.Write(FechaReso)                '06
            objWriter.Write("|")
            objWriter.Write(DirOrigDTE)               '07
            objWriter.Write("|")
            objWriter.Write(CmnaOrigDTE)              '08
            objWriter.Write("|")
            objWriter.Write(CiudadOrigDTE)            '09
            objWriter.Write("|")
            objWriter.Write(VendedorDTE)              '10
            objWriter.WriteLine("}")
            '=========================== INFORMACION DEL RECEPTOR O CLIENTE ========================================================================
            RutRecepDTE = dic_documento.Item("Rutcte").ToString + "-" + dic_documento.Item("Digver").ToString           '01
            CodClieDTE = dic_documento.Item("CodCte").PadRight(20).Substring(0, 20).Trim()                              '02
            NmbRespDTE = dic_documento.Item("Nomcte").PadRight(100).Substring(0, 100).Trim()                          '03
            GiroRespDTE = dic_documento.Item("GiroCte").PadRight(40).Substring(0, 40).Trim()                          '04
            FonCteDTE = dic_documento.Item("Foncte").PadRight(80).Substring(0, 80).Trim()                             '05
            EmailRecepDTE = dic_documento.Item("EmailCliente").PadRight(80).Substring(0, 80).Trim()                   '06
            DirContDte = dic_documento.Item("DirFilial").PadRight(70).Substring(0, 70).Trim()                         '07
            CmnaContDTE = dic_documento.Item("ComFilial").PadRight(20).Substring(0, 20).Trim()                         '08
            CiudadContDTE = dic_documento.Item("CiuFilial").PadRight(20).Substring(0, 20).Trim()                         '09

            objWriter.Write(RutRecepDTE)                    '01
            objWriter.Write("|")
            objWriter.Write(CodClieDTE)                     '02
            objWriter.Write("|")
            objWriter.Write(NmbRespDTE)                     '03
            objWriter.Write("|")
            objWriter.Write(GiroRespDTE)                    '04
            objWriter.Write("|")
            objWriter.Write(FonCteDTE)                      '05
            objWriter.Write("|")
            objWriter.Write(EmailRecepDTE)                  '06
            objWriter.Write("|")
            objWriter.Write(DirContDte)                     '07
            objWriter.Write("|")
            objWriter.Write(CmnaContDTE)                    '08
            objWriter.Write("|")
            objWriter.Write(CiudadContDTE)                  '09
            objWriter.WriteLine("}")
            '========================== INFORMACION DEL TRANSPORTE ===========================
            If Documentos.CodSII <> "55" And Documentos.CodSII <> "56" And Documentos.CodSII <> "60" And Documentos.CodSII <> "61" And Documentos.CodSII <> "104" And Documentos.CodSII <> "106" Then
                PatenteTrasDTE = Trim(dic_documento.Item("Pattra").ToString.PadRight(8).Substring(0, 8)).Trim()                     '01
                RutTrasDTE = Trim(dic_documento.Item("Ruttra").ToString) + "-" + Trim(dic_documento.Item("Digtra").ToString)   '02
                If RutTrasDTE = "-" Then
                    RutTrasDTE = "0-0"
                End If
                DirDestinoDTE = dic_documento.Item("Dirdes").ToString.PadRight(60).Substring(0, 60).Trim()                         '03
                If DirDestinoDTE.Trim = "" Then
                    CmnaDstnDTE = ""                                                          '04
                    CiudadDTE = ""                                                            '05
                Else
                    CmnaDstnDTE = dic_documento.Item("Comuna").ToString.PadRight(20).Substring(0, 20).Trim()                          '04
                    CiudadDTE = dic_documento.Item("Ciudad").ToString.PadRight(15).Substring(0, 15).Trim()                            '05
                End If
            End If
            objWriter.Write(PatenteTrasDTE)                     '01
            objWriter.Write("|")
            objWriter.Write(RutTrasDTE)                         '02
            objWriter.Write("|")
            objWriter.Write(DirDestinoDTE)                      '03
            objWriter.Write("|")
            objWriter.Write(CmnaDstnDTE)                        '04
            objWriter.Write("|")
            objWriter.Write(CiudadDTE)                          '05
            objWriter.WriteLine("}")

            '========================== TOTALES ==========================================================================
            MontoNetoDTE = dic_documento.Item("Neto").ToString.Replace(".", "")                 '01
            MontoExeDTE = dic_documento.Item("Exento").ToString.Replace(".", "")                '02
            TasaIVADTE = dic_documento.Item("PorIva").ToString.Replace(".", "")                 '03
            IVADTE = dic_documento.Item("Iva").ToString.Replace(".", "")                        '04
            '=============================== Impuesto Adicional o Especifico =========================================
            CodImpAdi1 = dic_documento.Item("CodImpAdi1")
            TasImAd1 = dic_documento.Item("TasImpAdi1")
            NetoImpAd1 = dic_documento.Item("MonImpAdi1")
            CodImpAd2 = dic_documento.Item("CodImpAdi2")
            TasaImpAd2 = dic_documento.Item("TasImpAdi2")
            MonImpAdi2 = dic_documento.Item("MonImpAdi2")
            CodImpAdi3 = dic_documento.Item("CodImpAdi3")
            TasaImpAdi3 = dic_documento.Item("TasImpAdi3")
            MonImpAdi3 = dic_documento.Item("MonImpAdi3")
            '=============================================================================================
            IVANORETDTE = 0
            MntTotDTE = 0
            MOntoNoFact = dic_documento.Item("Total").ToString.Replace(".", "")
            CredRemuDTE = 0

            ' Totals record with 17 fields.
            objWriter.Write(MontoNetoDTE)                               '01
            objWriter.Write("|")
            objWriter.Write(MontoExeDTE)                                '02
            objWriter.Write("|")
            objWriter.Write(TasaIVADTE)                                 '03
            objWriter.Write("|")
            objWriter.Write(IVADTE)                                     '04

            objWriter.Write("|")
            objWriter.Write(CodImpAdi1)                                 '05
            objWriter.Write("|")
            objWriter.Write(TasImAd1)                                   '06
            objWriter.Write("|")
            objWriter.Write(NetoImpAd1)                                 '07

            objWriter.Write("|")
            objWriter.Write(CodImpAd2)                                  '08
            objWriter.Write("|")
            objWriter.Write(TasaImpAd2)                                 '09
            objWriter.Write("|")
            objWriter.Write(MonImpAdi2)                                 '10

            objWriter.Write("|")
            objWriter.Write(CodImpAdi3)                                 '11
            objWriter.Write("|")
            objWriter.Write(TasaImpAdi3)                                '12
            objWriter.Write("|")
            objWriter.Write(MonImpAdi3)                                 '13

            objWriter.Write("|")
            objWriter.Write(IVANORETDTE)            '14
            objWriter.Write("|")
            objWriter.Write(MntTotDTE)              '15
            objWriter.Write("|")
            objWriter.Write(MOntoNoFact)            '16
            objWriter.Write("|")
            objWriter.Write(CredRemuDTE)            '17

            objWriter.WriteLine("}")
            objWriter.WriteLine("~")

            ' One detail record per grid row with a non-empty name, using the same row filter as
            ' Archivo.
            For Each Valores_Det As DataGridViewRow In dgvdetalle_g.Rows                            'Recorre grilla
                '============================== DETALLES ===================================================
                TpoCodigo = ""                                                         '01
                VlrCodigo = ""                                                         '02
                IndAgenteDTE = ""                                                      '03
                PrmImpAdiDTE = ""                                                      '04
                IndExeDTE = ""                                                         '05
                NomDTE = ""                                                            '06
                DscItemDTE = ""                                                        '07
                QtyItemDTE = ""                                                        '08
                UnmdItemDTE = ""                                                       '09
                PrcItemDTE = ""                                                        '10
                UmmedDesc = ""                                                         '11
                DescUno = ""                                                           '12
                DescMonto = ""                                                         '13
                RecargoDTE = ""                                                        '14
                CodImpAdiDTE = ""                                                      '15
                MontoItemDTE = ""                                                      '16

                If Not IsDBNull(Valores_Det.Cells("nomart").Value) AndAlso Valores_Det.Cells("nomart").Value <> Nothing Then
                    ' A row with a search code gets code type "INT1" and the code cut to 35
                    ' characters. In all three branches the name is the grid name cut to 80; only
                    ' the exemption flag depends on the lookups.
                    If Valores_Det.Cells("codbus").Value.ToString.Trim <> "" Then
                        codigobus = Valores_Det.Cells("codbus").Value.ToString

                        TpoCodigo = "INT1"
                        VlrCodigo = codigobus.PadRight(35).Substring(0, 35).Trim()
                        unArticulo.codbus = Valores_Det.Cells("codbus").Value
                        If unArticulo.Leer(False) Then
                            unaFamilia.codfam = unArticulo.codfam
                            If unaFamilia.Leer Then
                                ' The item is marked exempt ("1") only when the article and its
                                ' family are both found and the family's exento equals 1.
                                If unaFamilia.exento = 1 Then
                                    IndExeDTE = 1
                                End If
                            End If
                            NomDTE = Valores_Det.Cells("nomart").Value.ToString.PadRight(80).Substring(0, 80).Trim()
                        Else
                            NomDTE = Valores_Det.Cells.Item("nomart").Value.ToString.PadRight(80).Substring(0, 80).Trim()
                        End If
                    Else
                        NomDTE = Valores_Det.Cells.Item("nomart").Value.ToString.PadRight(80).Substring(0, 80).Trim()
                    End If

                    ' The line description is written as is, without padding or cutting.
                    DscItemDTE = Valores_Det.Cells.Item("glolin").Value.ToString
                    QtyItemDTE = Valores_Det.Cells.Item("cantidad").Value.ToString.Replace(",", ".")                                    'FORMATEO DE PRECIOS
                    QtyItemDTE = QtyItemDTE.Replace(".0000", "")
                    If Not IsDBNull(Valores_Det.Cells("abruni").Value) Then
                        UnmdItemDTE = Valores_Det.Cells("abruni").Value
                    Else
                        UnmdItemDTE = "SER"
                    End If

                    PrcItemDTE = Valores_Det.Cells.Item("preuni").Value.ToString.Replace(",", ".")                                      'FORMATEO DE PRECIOS
                    PrcItemDTE = PrcItemDTE.Replace(".0000", "")
                    UmmedDesc = ""
                    ' Only the comma is replaced here, so the discount keeps its decimals:
                    ' "5,0000" becomes "5.0000".
                    DescUno = Valores_Det.Cells.Item("descuento").Value.ToString.Replace(",", ".")
                    ' A positive tip_impadi is written as the line's additional-tax code, and zero
                    ' leaves slot 15 empty. CInt throws on a non-numeric cell.
                    If CInt(Valores_Det.Cells("tip_impadi").Value) > 0 Then
                        CodImpAdiDTE = Valores_Det.Cells("tip_impadi").Value
                    End If
                    MontoItemDTE = Valores_Det.Cells.Item("pretot").Value.ToString.Replace(",", ".")
                    MontoItemDTE = MontoItemDTE.Replace(".0000", "")
                    ' Sixteen fields per item; slots three, four, eleven, thirteen and fourteen
                    ' are always empty.
                    objWriter.Write(TpoCodigo)                          '01
                    objWriter.Write("|")
                    objWriter.Write(VlrCodigo)                          '02
                    objWriter.Write("|")
                    objWriter.Write(IndAgenteDTE)                       '03
                    objWriter.Write("|")
                    objWriter.Write(PrmImpAdiDTE)                       '04
                    objWriter.Write("|")
                    objWriter.Write(IndExeDTE)                          '05
                    objWriter.Write("|")
                    objWriter.Write(NomDTE)                             '06
                    objWriter.Write("|")
                    objWriter.Write(DscItemDTE)                         '07
                    objWriter.Write("|")
                    objWriter.Write(QtyItemDTE)                         '08
                    objWriter.Write("|")
                    objWriter.Write(UnmdItemDTE)                        '09
                    objWriter.Write("|")
                    objWriter.Write(PrcItemDTE)                         '10
                    objWriter.Write("|")
                    objWriter.Write(UmmedDesc)                          '11
                    objWriter.Write("|")
                    objWriter.Write(DescUno)                            '12
                    objWriter.Write("|")
                    objWriter.Write(DescMonto)                          '13
                    objWriter.Write("|")
                    objWriter.Write(RecargoDTE)                         '14
                    objWriter.Write("|")
                    objWriter.Write(CodImpAdiDTE)                       '15
                    objWriter.Write("|")
                    objWriter.Write(MontoItemDTE)                       '16
                    objWriter.WriteLine("}")
                    '===========================================================================================
                End If
            Next

            ' The global discount record is never filled here, so five empty slots are written
            ' each time.
            objWriter.WriteLine("~")
            '============================================ DESCUENTOS O RECARGOS GLOBALES ==========================
            objWriter.Write(TpoMvtoDTE)                                '01
            objWriter.Write("|")
            objWriter.Write(GlosaDRDT)                                 '02
            objWriter.Write("|")
            objWriter.Write(TpoValorDTE)                               '03
            objWriter.Write("|")
            objWriter.Write(ValorDRDTE)                                '04
            objWriter.Write("|")
            objWriter.Write(IndExeDTERecDesg)                          '05
            objWriter.WriteLine("}")
            objWriter.WriteLine("~")

            '======================================== REFERENCIAS =============================================
            If dic_documento.Item("Docref1").ToString <> "0" And dic_documento.Item("Docref1").ToString <> "" Then
                TpoDocRefDTE = dic_documento.Item("cmbTipref1").ToString                     '01
                FolioDTERef = dic_documento.Item("Docref1").ToString                         '03
                FchRDTERef = CDate(dic_documento.Item("dtpFecref1")).Year.ToString + "-" + CDate(dic_documento.Item("dtpFecref1")).Month.ToString.PadLeft(2).Replace(" ", "0") + "-" + CDate(dic_documento.Item("dtpFecref1")).Day.ToString.PadLeft(2).Replace(" ", "0")                         '05
                ' A reason is attached only when CodMotivo is not "-1". The code written is one
                ' more than CodMotivo, so "1" gives "2", and the text comes from Motivo.
                If dic_documento.Item("CodMotivo") <> "-1" Then
                    CodRefDTE = CInt(dic_documento.Item("CodMotivo")) + 1
                    RazRefDT = dic_documento.Item("Motivo").ToString
                End If
            End If
            ' This first record is written even when no reference applies, as six "|" separators
            ' and "}", so the section always has at least one line.
            objWriter.Write(TpoDocRefDTE)                   '01
            objWriter.Write("|")
            objWriter.Write(IndGlobalDTE)                   '02
            objWriter.Write("|")
            objWriter.Write(FolioDTERef)                    '03
            objWriter.Write("|")
            objWriter.Write(RutOtroDTE)                     '04
            objWriter.Write("|")
            objWriter.Write(FchRDTERef)                     '05
            objWriter.Write("|")
            objWriter.Write(CodRefDTE)                      '06
            objWriter.Write("|")
            objWriter.Write(RazRefDT)                       '07
            objWriter.WriteLine("}")

            ' References two to five are written only when their folio is neither "0" nor empty,
            ' and they never carry a reason. Each block reuses the same variables, so the order of
            ' the blocks sets the order of the lines.
            If dic_documento.Item("Docref2").ToString <> "0" And dic_documento.Item("Docref2").ToString <> "" Then
                TpoDocRefDTE = dic_documento.Item("cmbTipref2")                    '01
                IndGlobalDTE = ""                                                  '02
                FolioDTERef = dic_documento.Item("Docref2").ToString               '03
                FchRDTERef = CDate(dic_documento.Item("dtpFecref2")).Year.ToString + "-" + CDate(dic_documento.Item("dtpFecref2")).Month.ToString.PadLeft(2).Replace(" ", "0") + "-" + CDate(dic_documento.Item("dtpFecref2")).Day.ToString.PadLeft(2).Replace(" ", "0") '05
                CodRefDTE = ""                      '06
                RazRefDT = ""                       '07
                objWriter.Write(TpoDocRefDTE)           '01
                objWriter.Write("|")
                objWriter.Write(IndGlobalDTE)           '02
                objWriter.Write("|")
                objWriter.Write(FolioDTERef)            '03
                objWriter.Write("|")
                objWriter.Write(RutOtroDTE)             '04
                objWriter.Write("|")
                objWriter.Write(FchRDTERef)             '05
                objWriter.Write("|")
                objWriter.Write(CodRefDTE)              '06
                objWriter.Write("|")
                objWriter.Write(RazRefDT)               '07
                objWriter.WriteLine("}")
            End If

            If dic_documento.Item("Docref3").ToString <> "0" And dic_documento.Item("Docref3").ToString <> "" Then
                TpoDocRefDTE = dic_documento.Item("cmbTipref3")                    '01
                IndGlobalDTE = ""                                                  '02
                FolioDTERef = dic_documento.Item("Docref3")                        '03
                FchRDTERef = CDate(dic_documento.Item("dtpFecref3")).Year.ToString + "-" + CDate(dic_documento.Item("dtpFecref3")).Month.ToString.PadLeft(2).Replace(" ", "0") + "-" + CDate(dic_documento.Item("dtpFecref3")).Day.ToString.PadLeft(2).Replace(" ", "0") '05
                CodRefDTE = ""                      '06
                RazRefDT = ""                       '07
                objWriter.Write(TpoDocRefDTE)           '01
                objWriter.Write("|")
                objWriter.Write(IndGlobalDTE)           '02
                objWriter.Write("|")
                objWriter.Write(FolioDTERef)            '03
                objWriter.Write("|")
                objWriter.Write(RutOtroDTE)             '04
                objWriter.Write("|")
                objWriter.Write(FchRDTERef)             '05
                objWriter.Write("|")
                objWriter.Write(CodRefDTE)              '06
                objWriter.Write("|")
                objWriter.Write(RazRefDT)               '07
                objWriter.WriteLine("}")
            End If

            If dic_documento.Item("Docref4").ToString <> "0" And dic_documento.Item("Docref4").ToString <> "" Then
                TpoDocRefDTE = dic_documento.Item("cmbTipref4")                    '01
                IndGlobalDTE = ""                                                  '02
                FolioDTERef = dic_documento.Item("Docref4")                        '03
                FchRDTERef = CDate(dic_documento.Item("dtpFecref4")).Year.ToString + "-" + CDate(dic_documento.Item("dtpFecref4")).Month.ToString.PadLeft(2).Replace(" ", "0") + "-" + CDate(dic_documento.Item("dtpFecref4")).Day.ToString.PadLeft(2).Replace(" ", "0") '05
                CodRefDTE = ""                      '06
                RazRefDT = ""                       '07
                objWriter.Write(TpoDocRefDTE)           '01
                objWriter.Write("|")
                objWriter.Write(IndGlobalDTE)           '02
                objWriter.Write("|")
                objWriter.Write(FolioDTERef)            '03
                objWriter.Write("|")
                objWriter.Write(RutOtroDTE)             '04
                objWriter.Write("|")
                objWriter.Write(FchRDTERef)             '05
                objWriter.Write("|")
                objWriter.Write(CodRefDTE)              '06
                objWriter.Write("|")
                objWriter.Write(RazRefDT)               '07
                objWriter.WriteLine("}")
            End If

            If dic_documento.Item("Docref5").ToString <> "0" And dic_documento.Item("Docref5").ToString <> "" Then
                TpoDocRefDTE = dic_documento.Item("cmbTipref5")                    '01
                IndGlobalDTE = ""                                                  '02
                FolioDTERef = dic_documento.Item("Docref5")                        '03
                FchRDTERef = CDate(dic_documento.Item("dtpFecref5")).Year.ToString + "-" + CDate(dic_documento.Item("dtpFecref5")).Month.ToString.PadLeft(2).Replace(" ", "0") + "-" + CDate(dic_documento.Item("dtpFecref5")).Day.ToString.PadLeft(2).Replace(" ", "0") '05
                CodRefDTE = ""                      '06
                RazRefDT = ""                       '07
                objWriter.Write(TpoDocRefDTE)           '01
                objWriter.Write("|")
                objWriter.Write(IndGlobalDTE)           '02
                objWriter.Write("|")
                objWriter.Write(FolioDTERef)            '03
                objWriter.Write("|")
                objWriter.Write(RutOtroDTE)             '04
                objWriter.Write("|")
                objWriter.Write(FchRDTERef)             '05
                objWriter.Write("|")
                objWriter.Write(CodRefDTE)              '06
                objWriter.Write("|")
                objWriter.Write(RazRefDT)               '07
                objWriter.WriteLine("}")
            End If

            objWriter.WriteLine("~")
            '================================ COMMENTS ======================================================
            objWriter.Write(ObsDTE1)                           '01
            objWriter.Write("|")
            objWriter.Write(ObsDTE2)                           '02
            objWriter.Write("|")
            objWriter.Write(ObsDTE3)                           '03
            objWriter.Write("|")
            objWriter.Write(ObsDTE4)                           '04
            objWriter.Write("|")
            objWriter.Write(ObsDTE5)                           '05
            objWriter.WriteLine("}")
            objWriter.WriteLine("~")
            '================================ TED ===========================================================
            codigodoc = dic_documento.Item("CodDoc").ToString
            unEncabezado.grudoc = dic_documento.Item("GruDoc").ToString
            unEncabezado.numinv = dic_documento.Item("Numinv").ToString
            unEncabezado.LeerTimeStamp()
            Dim FECHAUTF As DateTime
            FECHAUTF = DateTime.Parse(unEncabezado.timestamp)
            TimbTED = FECHAUTF.ToString("yyyy-MM-dd")

            ' The office name is cut to 20 characters and the resolution date is written as
            ' yyyy-MM-dd. The resolution number is zero-padded to three digits, so 7 becomes "007"
            ' while 1234 stays "1234".
            OFICINASII = unRegistro.oficina_sii.PadRight(20).Substring(0, 20).Trim()
            Dim FECHAUTF1 As DateTime
            FECHAUTF1 = DateTime.Parse(unRegistro.fecha_resol)
            FECRESOL = FECHAUTF1.ToString("yyyy-MM-dd")
            RNUMRESOL = unRegistro.numero_resol.ToString.PadLeft(3).Replace(" ", "0")
            RUTFIR = unRegistro.rut_firmante

            ' Joins Coment1 to Coment10 with "^" and trims "^" only at both ends. "A", "B" and
            ' eight blanks give "A^B"; "A", "", "C" and seven blanks give "A^^C", because empty
            ' comments in the middle keep their separators. No length cap is applied here, unlike
            ' the boleta method.
            Contacto = (dic_documento.Item("Coment1").Trim + "^" + dic_documento.Item("Coment2").Trim + "^" + dic_documento.Item("Coment3").Trim + "^" + dic_documento.Item("Coment4").Trim + "^" + dic_documento.Item("Coment5").Trim + "^" + dic_documento.Item("Coment6").Trim + "^" + dic_documento.Item("Coment7").Trim + "^" + dic_documento.Item("Coment8").Trim + "^" + dic_documento.Item("Coment9").Trim + "^" + dic_documento.Item("Coment10").Trim).Trim("^"c)

            Dim REF_VENDEDOR As String = ""
            Dim REF_SUCURSAL As String = ""
            Dim REF_BODEGA As String = ""


            ' All three Select blocks use the same mapping. Value 1 takes the collector's name and
            ' values 2 to 7 take entries from dic_documento. Any other value yields its own number
            ' followed by " REFERENCIA NO ENCONTRADA".
            Select Case unParametro.referencia1
                Case 1 : REF_VENDEDOR = unCobrador.nomcob
                Case 2 : REF_VENDEDOR = dic_documento.Item("Vendedor")
                Case 3 : REF_VENDEDOR = dic_documento.Item("Sucursal")
                Case 4 : REF_VENDEDOR = dic_documento.Item("Bodega")
                Case 5 : REF_VENDEDOR = dic_documento.Item("Centro")
                Case 6 : REF_VENDEDOR = dic_documento.Item("Analisis")
                Case 7 : REF_VENDEDOR = dic_documento.Item("Glosa")
                Case Else : REF_VENDEDOR = unParametro.referencia1 & " REFERENCIA NO ENCONTRADA"
            End Select


            Select Case unParametro.referencia2
                Case 1 : REF_SUCURSAL = unCobrador.nomcob
                Case 2 : REF_SUCURSAL = dic_documento.Item("Vendedor")
                Case 3 : REF_SUCURSAL = dic_documento.Item("Sucursal")
                Case 4 : REF_SUCURSAL = dic_documento.Item("Bodega")
                Case 5 : REF_SUCURSAL = dic_documento.Item("Centro")
                Case 6 : REF_SUCURSAL = dic_documento.Item("Analisis")
                Case 7 : REF_SUCURSAL = dic_documento.Item("Glosa")
                Case Else : REF_SUCURSAL = unParametro.referencia2 & " REFERENCIA NO ENCONTRADA"
            End Select


            Select Case unParametro.referencia3
                Case 1 : REF_BODEGA = unCobrador.nomcob
                Case 2 : REF_BODEGA = dic_documento.Item("Vendedor")
                Case 3 : REF_BODEGA = dic_documento.Item("Sucursal")
                Case 4 : REF_BODEGA = dic_documento.Item("Bodega")
                Case 5 : REF_BODEGA = dic_documento.Item("Centro")
                Case 6 : REF_BODEGA = dic_documento.Item("Analisis")
                Case 7 : REF_BODEGA = dic_documento.Item("Glosa")
                Case Else : REF_BODEGA = unParametro.referencia3 & " REFERENCIA NO ENCONTRADA"
            End Select

            ' A reference is written only when its parameter is above zero, as label, comma and
            ' value cut to 50 characters. Parameter 0 writes an empty slot, while parameter 8
            ' writes the label followed by ",8 REFERENCIA NO ENCONTRADA". IIf evaluates both
            ' branches, so the text is built even when it is discarded.
            REF_1 = IIf(CDbl(unParametro.referencia1) > 0, (unParametro.etiq_ref1 + "," + REF_VENDEDOR).PadRight(50).Substring(0, 50).Trim(), "")
            REF_2 = IIf(CDbl(unParametro.referencia2) > 0, (unParametro.etiq_ref2 + "," + REF_SUCURSAL).PadRight(50).Substring(0, 50).Trim(), "")
            REF_3 = IIf(CDbl(unParametro.referencia3) > 0, (unParametro.etiq_ref3 + "," + REF_BODEGA).PadRight(50).Substring(0, 50).Trim(), "")

            FORMATOSII = unParametro.Acepta_Formato

            ' Slot eleven is Neto plus Exento after CInt: 84034 and 0 give 84034. A value CInt
            ' cannot convert throws into the Catch.
            MONTO_AFECTO_NETO = CInt(dic_documento.Item("Neto")) + CInt(dic_documento.Item("Exento"))


            ' Stamp record with eleven fields.
            objWriter.Write(TimbTED)                            '01
            objWriter.Write("|")
            objWriter.Write(OFICINASII)                         '02
            objWriter.Write("|")
            objWriter.Write(FECRESOL)                           '03
            objWriter.Write("|")
            objWriter.Write(RNUMRESOL)                          '04
            objWriter.Write("|")
            objWriter.Write(RUTFIR)                             '05
            objWriter.Write("|")
            objWriter.Write(Contacto)                           '06
            objWriter.Write("|")
            objWriter.Write(REF_1)                              '07
            objWriter.Write("|")
            objWriter.Write(REF_2)                              '08
            objWriter.Write("|")
            objWriter.Write(REF_3)                              '09
            objWriter.Write("|")
            objWriter.Write(FORMATOSII)                         '10
            objWriter.Write("|")
            objWriter.Write(MONTO_AFECTO_NETO)                  '11
            objWriter.WriteLine("}")

            ' The closing "~" and "\" lines are written, then Flush runs before flag is set.
            objWriter.WriteLine("~")
            objWriter.WriteLine("\")
            objWriter.Flush()
            flag = True
        Catch ex As Exception
            ' mensaje_ex is not assigned in this method, so the Log call below receives whatever
            ' value it already holds.
            mensaje = "No fué posible crear el archivo o está incompleto." + _
                    Chr(13) + "Archivo : " + Dir_archivo + Chr(13) + Chr(13) + Chr(13) + "Mensaje de Error: " + ex.Message
            flag = False
        Finally
            ' Close runs on every path once the writer exists, which releases the file even after
            ' a failed write.
            If Not objWriter Is Nothing Then
                objWriter.Close()
            End If
        End Try

        ' On success this method only sets mensaje and impresion_ok; it makes no copy, calls no
        ' MarcaImpreso and shows no notification.
        If flag Then
            mensaje = "El archivo " + Dir_archivo + " se generó satisfactoriamente."

            impresion_ok = True 'Impresion Exitosa

        Else
            impresion_ok = False
            Log(dirdellog, String.Format("ERROR – ‘{0}’", "Al Generar Archivo" & mensaje), mensaje_ex, True, MessageBoxIcon.Exclamation, String.Empty, True)
        End If
    End Sub

    ''' <summary>
    ''' Writes the boleta layout to directorio1: header, issuer, receiver, totals, details, an
    ''' optional amount discount and stamp data. Object setup, path naming and the overwrite prompt
    ''' match ArchivoDLL.
    ''' </summary>
    Public Sub ArchivoDLLBoletas()
        Dim flag As Boolean
        Dim mensaje As String = Nothing

        oConexion.BDD_("Inventario") 'Base Inventario

        unUniMed = New Unidades(StrCon)
        unArticulo = New Articulos(StrCon)
        unaFamilia = New Familias(StrCon)
        oConexion.BDD_("ventas") 'BASE VENTAS

        unParametro = New ParametrosVen(StrCon)
        unEncabezado = New ClsEncabezadoVentas(StrCon)
        Documentos = New ClsMDocumentos(StrCon)
        unaForma = New FormaPago(StrCon)
        oConexion.BDD_("alremex")

        unaRegion = New ClsRegion(StrCon)
        unRegistro = New Registro(StrCon)
        oConexion.BDD_("Contabilidad") 'BASE Contabilidad

        unCliente = New Clientes(StrCon)
        unContacto = New ClsContactos(StrCon)
        oConexion.BDD_("Cobranzas") 'BASE COBRANZAS

        unCobrador = New Cobradores(StrCon)

        '------------------------- ENCABEZADO DEL DOCUMENTO ---------------------
        Dim TipoDTE As String = ""
        Dim FolioDTE As String = ""
        Dim FecEmisDTE As String = ""
        Dim IndServDTE As String = ""
        Dim IndVentaDTE As String = ""
        Dim RetencionDTE As String = ""
        Dim FecVencDTE As String = ""
        Dim ContadorDTE As String = ""

        '------------------------ DATOS EMPRESA/SUCURSAL -------------------------------
        Dim RutEmisDTE As String = ""
        Dim RznSEmisDTE As String = ""   'RAZON SOCIAL DE LA EMPRESA
        Dim GiroEmisDTE As String = ""   'Maximo 80 caracteres
        Dim ActecoEmisDTE As String = ""
        Dim DirOrigDTE As String = ""
        Dim CmnaOrigDTE As String = ""
        Dim CiudadOrigDTE As String = ""
        '------------------------ INFORMACION CLIENTE --------------------------
        Dim RutRecepDTE As String = ""
        Dim CodClieDTE As String = ""
        Dim NmbRespDTE As String = ""
        Dim GiroRespDTE As String = ""
        Dim DirContDte As String = ""
        Dim CmnaContDTE As String = ""
        Dim CiudadContDTE As String = ""

        '------------------------ TOTALES BOLETAS --------------------------------------
        Dim MontoExeDTE As String = ""
        Dim MontoTotalDTE As String = ""
        Dim MontoNetoDTE As String = ""
        Dim IVADTE As String = ""
        Dim OtrosImpDTE As String = ""
        Dim TotalBoleta As String

        '------------------------ DETALLE --------------------------------------
        Dim TpoCodigo As String
        Dim VlrCodigo As String
        Dim PrmImpAdiDTE As String
        Dim NomDTE As String
        Dim DscItemDTE As String
        Dim QtyItemDTE As String
        Dim UnmdItemDTE As String
        Dim PrcItemDTE As String
        Dim MontoItemDTE As String

        '------------------------ DESCUENTOS O RECARGOS GLOBALES ---------------
        Dim TpoMvtoDTE As String = ""
        Dim TpoValorDTE As String = ""
        Dim ValorDRDTE As String = ""
        '------------------------ TED -----------------------------------------
        Dim TimbTED As String = ""
        Dim OFICINASII As String = ""
        Dim FECRESOL As String = ""
        Dim RNUMRESOL As String = ""
        Dim RUTFIR As String = ""
        Dim Contacto As String = ""
        '============================================================================

        unRegistro.Leer()
        unParametro.Leer()
        Documentos.Grupo = dic_documento.Item("GruDoc")               '------------- Leer Documentos
        Documentos.coddoc = dic_documento.Item("CodDoc").ToString
        Documentos.Leer()

        ' Same path rule as ArchivoDLL; declining the prompt returns before impresion_ok is
        ' assigned.
        Dim Dir_archivo = unParametro.directorio1 + "\" + Documentos.CodSII.ToString + "_" + dic_documento.Item("Numinv").ToString + ".txt"
        If File.Exists(Dir_archivo) Then
            If MessageBoxEx.Show("Archivo Existente. ¿ Desea Sobreescribirlo ?", "Confirmación", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub
        End If

        Dim objWriter As System.IO.StreamWriter
        objWriter = Nothing
        Try
            ' Here the writer is created inside the Try with File.CreateText, which writes UTF-8,
            ' so a failure to open is logged by the Catch.
            objWriter = File.CreateText(Dir_archivo)

            TipoDTE = Documentos.CodSII.ToString
            Dim mGLosa As String

            Select Case TipoDTE
                Case "39" : mGLosa = "BOLETA ELECTRONICA"
                Case "41" : mGLosa = "BOLETA NO AFECTA O EXENTA ELECTRONICA"
                Case Else : mGLosa = "DOCUMENTO ERRONEO"
            End Select

            Dim mFechahora As DateTime = Convert.ToDateTime(dic_documento.Item("F_Dto").ToString)
            Dim mFechahoravencimiento As DateTime = Convert.ToDateTime(dic_documento.Item("F_Vto").ToString)
            '------------------------ ENCABEZADO DOCUMENTO -------------------------
            FolioDTE = dic_documento.Item("Numinv").ToString                                                            '02
            FecEmisDTE = mFechahora.Year.ToString + "-" + mFechahora.Month.ToString.PadLeft(2).Replace(" ", "0") + "-" + mFechahora.Day.ToString.PadLeft(2).Replace(" ", "0")   '03
            ' Slot four is fixed to 3. Slots five and six both receive the emission date, slot
            ' seven gets the due date, and slot eight (ContadorDTE) stays empty.
            IndServDTE = 3                                                                                                  '04
            IndVentaDTE = mFechahora.Year.ToString + "-" + mFechahora.Month.ToString.PadLeft(2).Replace(" ", "0") + "-" + mFechahora.Day.ToString.PadLeft(2).Replace(" ", "0")     '05
            RetencionDTE = mFechahora.Year.ToString + "-" + mFechahora.Month.ToString.PadLeft(2).Replace(" ", "0") + "-" + mFechahora.Day.ToString.PadLeft(2).Replace(" ", "0")   '06
            FecVencDTE = mFechahoravencimiento.Year.ToString + "-" + mFechahoravencimiento.Month.ToString.PadLeft(2).Replace(" ", "0") + "-" + mFechahoravencimiento.Day.ToString.PadLeft(2).Replace(" ", "0")   '07
            objWriter.Write(TipoDTE)                                '01
            objWriter.Write("|")
            objWriter.Write(FolioDTE)                               '02
            objWriter.Write("|")
            objWriter.Write(FecEmisDTE)                             '03
            objWriter.Write("|")
            objWriter.Write(IndServDTE)                             '04
            objWriter.Write("|")
            objWriter.Write(IndVentaDTE)                            '05
            objWriter.Write("|")
            objWriter.Write(RetencionDTE)                           '06
            objWriter.Write("|")
            objWriter.Write(FecVencDTE)                             '07
            objWriter.Write("|")
            objWriter.Write(ContadorDTE)                            '08

            objWriter.WriteLine("}")
            '=========================== DATOS EMPRESA/SUCURSAL =================================
            RutEmisDTE = dic_documento.Item("RutEmpresa") + "-" + dic_documento.Item("DigEmpresa")                   'Formato solicitado del Ministerio
            RznSEmisDTE = dic_documento.Item("RazonEmpresa").PadRight(40).Substring(0, 40).Trim()                       'RAZON SOCIAL SEGUN SII
            GiroEmisDTE = dic_documento.Item("GiroEmpresa").PadRight(80).Substring(0, 80).Trim()                   'GIRO SEGUN SII
            ActecoEmisDTE = ""
            DirOrigDTE = (dic_documento.Item("DirSucursal").PadRight(60).Substring(0, 60).Trim)    'DIRECCION ORIGEN DE LA EMPRESA O SUCURSAL
            CmnaOrigDTE = dic_documento.Item("ComSucursal").PadRight(20).Substring(0, 20).Trim()  'COMUNA ORIGEN DE LA EMPRESA O SUCURSAL
            CiudadOrigDTE = dic_documento.Item("CiuSucursal").PadRight(20).Substring(0, 20).Trim()  'CIUDAD SEGUN SII

            objWriter.Write(RutEmisDTE)               '01
            objWriter.Write("|")
            objWriter.Write(RznSEmisDTE)              '02
            objWriter.Write("|")
            objWriter.Write(GiroEmisDTE)              '03
            objWriter.Write("|")
            objWriter.Write(ActecoEmisDTE)            '04
            objWriter.Write("|")
            objWriter.Write(DirOrigDTE)               '05
            objWriter.Write("|")
            objWriter.Write(CmnaOrigDTE)              '06
            objWriter.Write("|")
            objWriter.Write(CiudadOrigDTE)            '07
            objWriter.WriteLine("}")
            '=========================== INFORMACION DEL RECEPTOR O CLIENTE ========================================================================
            RutRecepDTE = dic_documento.Item("Rutcte").ToString + "-" + dic_documento.Item("Digver").ToString            '01
            CodClieDTE = dic_documento.Item("CodCte").PadRight(20).Substring(0, 20).Trim()                              '02
            NmbRespDTE = dic_documento.Item("Nomcte").ToString.PadRight(100).Substring(0, 100).Trim()                          '03
            GiroRespDTE = dic_documento.Item("Contacto").ToString.PadRight(80).Substring(0, 80).Trim()             '04
            DirContDte = dic_documento.Item("DirFilial").PadRight(70).Substring(0, 70).Trim()                         '05
            CmnaContDTE = dic_documento.Item("ComFilial").PadRight(20).Substring(0, 20).Trim()                         '06
            CiudadContDTE = dic_documento.Item("CiuFilial").PadRight(20).Substring(0, 20).Trim()                         '07

            objWriter.Write(RutRecepDTE)                '01
            objWriter.Write("|")
            objWriter.Write(CodClieDTE)                 '02
            objWriter.Write("|")
            objWriter.Write(NmbRespDTE)                 '03
            objWriter.Write("|")
            objWriter.Write(GiroRespDTE)                '04
            objWriter.Write("|")
            objWriter.Write(DirContDte)                 '05
            objWriter.Write("|")
            objWriter.Write(CmnaContDTE)                '06
            objWriter.Write("|")
            objWriter.Write(CiudadContDTE)              '07
            objWriter.WriteLine("}")

            '========================== TOTALES ==========================================================================
            MontoExeDTE = dic_documento.Item("Exento").ToString.Replace(".", "")                 '01
            MontoTotalDTE = dic_documento.Item("Total").ToString.Replace(".", "")                '02
            MontoNetoDTE = dic_documento.Item("Total").ToString.Replace(".", "")                 '03
            IVADTE = 0                                                                           '04
            OtrosImpDTE = 0                                                                      '05
            TotalBoleta = dic_documento.Item("Total").ToString.Replace(".", "")                  '06

            objWriter.Write(MontoExeDTE)                                '01
            objWriter.Write("|")
            objWriter.Write(MontoTotalDTE)                              '02
            objWriter.Write("|")
            objWriter.Write(MontoNetoDTE)                               '03
            objWriter.Write("|")
            objWriter.Write(IVADTE)                                     '04
            objWriter.Write("|")
            objWriter.Write(OtrosImpDTE)                                '05
            objWriter.Write("|")
            objWriter.Write(TotalBoleta)                                '06

            objWriter.WriteLine("}")
            objWriter.WriteLine("~")

            ' The row filter and the per-row reset follow ArchivoDLL. The detail has nine fields,
            ' and TpoCodigo is never set, so slot one is always empty.
            For Each Valores_Det As DataGridViewRow In dgvdetalle_g.Rows                            'Recorre grilla
                '============================== DETALLES ===================================================
                TpoCodigo = ""                                                         '01
                VlrCodigo = ""                                                         '02
                PrmImpAdiDTE = ""                                                      '03
                NomDTE = ""                                                            '04
                DscItemDTE = ""                                                        '05
                QtyItemDTE = ""                                                        '06
                UnmdItemDTE = ""                                                       '07
                PrcItemDTE = ""                                                        '08
                MontoItemDTE = ""                                                      '09

                If Not IsDBNull(Valores_Det.Cells("nomart").Value) AndAlso Valores_Det.Cells("nomart").Value <> Nothing Then
                    If Valores_Det.Cells("codbus").Value.ToString.Trim <> "" Then
                        codigobus = Valores_Det.Cells("codbus").Value.ToString

                        ' The search code is cut to 35 characters, as in ArchivoDLL.
                        VlrCodigo = codigobus.PadRight(35).Substring(0, 35).Trim()                                      '02
                        unArticulo.codbus = Valores_Det.Cells("codbus").Value
                        If unArticulo.Leer(False) Then
                            unaFamilia.codfam = unArticulo.codfam
                            If unaFamilia.Leer Then
                                If unaFamilia.exento = 1 Then
                                    DscItemDTE = 1
                                End If
                            End If
                            ' A found article gets its search code in front of the name, so codbus
                            ' "A100" and nomart "TORNILLO" give "A100-TORNILLO", cut to 80
                            ' characters. Otherwise only the grid name is used.
                            NomDTE = (codigobus + "-" & Valores_Det.Cells.Item("nomart").Value).ToString.PadRight(80).Substring(0, 80).Trim()          '04
                        Else
                            NomDTE = Valores_Det.Cells.Item("nomart").Value.ToString.PadRight(80).Substring(0, 80).Trim()                   'ITEM
                        End If
                    Else
                        NomDTE = Valores_Det.Cells.Item("nomart").Value.ToString.PadRight(80).Substring(0, 80).Trim()                   'ITEM
                    End If

                    ' The line description is written as is, without padding or cutting.
                    DscItemDTE = Valores_Det.Cells.Item("glolin").Value.ToString                                                        '05
                    QtyItemDTE = Valores_Det.Cells.Item("cantidad").Value.ToString.Replace(",", ".")                                    'FORMATEO DE PRECIOS
                    QtyItemDTE = QtyItemDTE.Replace(".0000", "")                                                                        '06
                    If Not IsDBNull(Valores_Det.Cells("abruni").Value) Then
                        UnmdItemDTE = Valores_Det.Cells("abruni").Value                                                                 'ABREVIATURA
                    Else
                        UnmdItemDTE = "SER"
                    End If

                    ' Price and amount get the comma-to-dot and ".0000" removal, so "990,0000"
                    ' becomes "990".
                    PrcItemDTE = Valores_Det.Cells.Item("preuni").Value.ToString.Replace(",", ".")                                          'FORMATEO DE PRECIOS
                    PrcItemDTE = PrcItemDTE.Replace(".0000", "")                                                          '08
                    MontoItemDTE = Valores_Det.Cells.Item("pretot").Value.ToString.Replace(",", ".")                                        'FORMATEO DE PRECIOS
                    MontoItemDTE = MontoItemDTE.Replace(".0000", "")                                                      '09

                    objWriter.Write(TpoCodigo)                          '01
                    objWriter.Write("|")
                    objWriter.Write(VlrCodigo)                          '02
                    objWriter.Write("|")
                    objWriter.Write(PrmImpAdiDTE)                       '03
                    objWriter.Write("|")
                    objWriter.Write(NomDTE)                             '04
                    objWriter.Write("|")
                    objWriter.Write(DscItemDTE)                         '05
                    objWriter.Write("|")
                    objWriter.Write(QtyItemDTE)                         '06
                    objWriter.Write("|")
                    objWriter.Write(UnmdItemDTE)                        '07
                    objWriter.Write("|")
                    objWriter.Write(PrcItemDTE)                         '08
                    objWriter.Write("|")
                    objWriter.Write(MontoItemDTE)                       '09
                    objWriter.WriteLine("}")
                    '===========================================================================================
                End If
            Next

            objWriter.WriteLine("~")
            '============================================ DESCUENTOS O RECARGOS GLOBALES ==========================

            If dic_documento.Item("Descuento") > 0 Then
                TpoMvtoDTE = "D"                                                      '01
                TpoValorDTE = "$"                                                     '02
                ValorDRDTE = dic_documento.Item("Descuento")                          '03
            End If


            objWriter.Write(TpoMvtoDTE)                                '01
            objWriter.Write("|")
            objWriter.Write(TpoValorDTE)                               '02
            objWriter.Write("|")
            objWriter.Write(ValorDRDTE)                                '03
            objWriter.WriteLine("}")
            objWriter.WriteLine("~")
            '================================ TED ===========================================================
            codigodoc = dic_documento.Item("CodDoc").ToString
            unEncabezado.grudoc = dic_documento.Item("GruDoc").ToString
            unEncabezado.numinv = dic_documento.Item("Numinv").ToString
            unEncabezado.LeerTimeStamp()
            Dim FECHAUTF As DateTime
            FECHAUTF = DateTime.Parse(unEncabezado.timestamp)
            TimbTED = FECHAUTF.ToString("yyyy-MM-dd")

            OFICINASII = unRegistro.oficina_sii.PadRight(20).Substring(0, 20).Trim()
            Dim FECHAUTF1 As DateTime
            FECHAUTF1 = DateTime.Parse(unRegistro.fecha_resol)
            FECRESOL = FECHAUTF1.ToString("yyyy-MM-dd")
            RNUMRESOL = unRegistro.numero_resol.ToString.PadLeft(3).Replace(" ", "0")
            RUTFIR = unRegistro.rut_firmante

            Contacto = (dic_documento.Item("Coment1").Trim + "^" + dic_documento.Item("Coment2").Trim + "^" + dic_documento.Item("Coment3").Trim + "^" + dic_documento.Item("Coment4").Trim + "^" + dic_documento.Item("Coment5").Trim + "^" + dic_documento.Item("Coment6").Trim + "^" + dic_documento.Item("Coment7").Trim + "^" + dic_documento.Item("Coment8").Trim + "^" + dic_documento.Item("Coment9").Trim + "^" + dic_documento.Item("Coment10").Trim).Trim("^"c)
            ' The joined comments are capped at 100 characters here.
            Contacto = Contacto.PadRight(100).Substring(0, 100).Trim()

            objWriter.Write(TimbTED)                            '01
            objWriter.Write("|")
            objWriter.Write(OFICINASII)                         '02
            objWriter.Write("|")
            objWriter.Write(FECRESOL)                           '03
            objWriter.Write("|")
            objWriter.Write(RNUMRESOL)                          '04
            objWriter.Write("|")
            objWriter.Write(RUTFIR)                             '05
            objWriter.Write("|")
            objWriter.Write(Contacto)                           '06
            objWriter.WriteLine("}")

            objWriter.WriteLine("~")
            objWriter.WriteLine("\")
            objWriter.Flush()
            flag = True
        Catch ex As Exception
            mensaje = "No fué posible crear el archivo o está incompleto." +
                     Chr(13) + "Archivo : " + Dir_archivo + Chr(13) + Chr(13) + Chr(13) + "Mensaje de Error: " + ex.Message
            ' Errors are logged inside the Catch with the stack trace, and the message is shown
            ' again by Error_Msgbox after the Try.
            Log(dirdellog, String.Format("ERROR – ‘{0}’", "Al Realizar Respaldo (ClsAcepta)" & mensaje), ex.StackTrace, False, MessageBoxIcon.Error, 0, True)
            flag = False
        Finally
            If Not objWriter Is Nothing Then
                objWriter.Close()
            End If
        End Try

        ' On success only codigodoc and impresion_ok are set; the file is not copied and the
        ' header is not marked.
        If flag Then
            mensaje = "El archivo " + Dir_archivo + " se generó satisfactoriamente."
            codigodoc = dic_documento.Item("CodDoc").ToString

            impresion_ok = True 'Impresion Exitosa

        Else
            impresion_ok = False
            Error_Msgbox(mensaje, "Error al Generar Archivo")
        End If
    End Sub

End Class
