' This module keeps one set of company data for the whole program: tax ID and check digit, legal
' name, business activity, district, address, and the number and date of each authorization
' resolution for invoices and receipts. Actualizar fills that state from a stored procedure and
' from a parameters table, then sets DatosOK. DatosOK controls the descriptive getters, which
' return Nothing until a load has succeeded. Produccion picks whether the resolution getters read
' the production fields or the certification fields. Call Actualizar before reading any guarded
' property.
Option Strict Off
Imports System.Data.SqlClient

Namespace My.DTE.Estructuras.Empresa
    Module mdlEmpresa
#Region "Variables privadas"
        ''' <summary>
        ''' The ID is kept as text from the reader, while Actualizar needs it as an Integer when it
        ''' is called with no argument.
        ''' </summary>
        Private _rut As String
        Private _DV As String
        Private _razonSocial As String
        Private _giroComercial As String
        Private _comuna As String
        Private _direccion As String
        ''' <summary>
        ''' This flag picks the production fields (Pro) or the certification fields (Cer) for the
        ''' resolution getters below.
        ''' </summary>
        Private _produccion As Boolean
        Private _numResFacCer As Integer
        Private _fecResFacCer As Date
        Private _numResFacPro As Integer
        Private _fecResFacPro As Date
        Private _numResBolCer As Integer
        Private _fecResBolCer As Date
        Private _numResBolPro As Integer
        Private _fecResBolPro As Date
        ''' <summary>
        ''' The guard flag. Actualizar sets it to False at the start and to True only after a full
        ''' load succeeds, so a failed load hides the data behind every guarded getter.
        ''' </summary>
        Private _datosOK As Boolean
#End Region
#Region "Atributos"
#Region "Propiedades de consulta"
        Public ReadOnly Property Rut_DV As String
            Get
                If Not _datosOK Then
                    Return Nothing
                End If

                ' This joins the untrimmed fields, unlike Rut and DV, which trim. For example,
                ' "12345678 " and "5" give "12345678 -5".
                Return _rut & "-" & _DV
            End Get
        End Property


#End Region
        Public Property Rut As String
            Get
                If Not _datosOK Then
                    Return Nothing
                End If

                ' Trimmed here because the stored value may carry padding from the database
                ' column.
                Return _rut.Trim()
            End Get
            Set(value As String)
                _rut = value
            End Set
        End Property

        Public Property DV As String
            Get
                If Not _datosOK Then
                    Return Nothing
                End If

                Return _DV.Trim()
            End Get
            Set(value As String)
                _DV = value
            End Set
        End Property

        Public Property RazonSocial As String
            Get
                If Not _datosOK Then
                    Return Nothing
                End If

                Return _razonSocial
            End Get
            Set(value As String)
                _razonSocial = value
            End Set
        End Property

        Public Property GiroComercial As String
            Get
                If Not _datosOK Then
                    Return Nothing
                End If

                Return _giroComercial
            End Get
            Set(value As String)
                _giroComercial = value
            End Set
        End Property

        Public Property Comuna As String
            Get
                If Not _datosOK Then
                    Return Nothing
                End If
                Return _comuna
            End Get
            Set(value As String)
                _comuna = value
            End Set
        End Property

        Public Property Direccion As String
            Get
                If Not _datosOK Then
                    Return Nothing
                End If

                Return _direccion
            End Get
            Set(value As String)
                _direccion = value
            End Set
        End Property

        Public ReadOnly Property NumeroResolucionFactura As Integer
            Get
                If Not _datosOK Then
                    ' Nothing converted to Integer is 0, so callers get 0 here when no data is
                    ' loaded, not Nothing.
                    Return Nothing
                End If

                Dim resultado As Integer = Nothing

                ' Example: with Produccion True, _numResFacPro 80 and _numResFacCer 12, this
                ' returns 80. With Produccion False it returns 12.
                If Produccion Then
                    resultado = _numResFacPro
                Else
                    resultado = _numResFacCer
                End If

                Return resultado
            End Get
        End Property

        Public ReadOnly Property FechaResolucionFactura As Date
            Get
                If Not _datosOK Then
                    ' Nothing converted to Date is #1/1/0001#, the value callers see while no data
                    ' is loaded.
                    Return Nothing
                End If

                Dim resultado As Date = Nothing

                If Produccion Then
                    resultado = _fecResFacPro
                Else
                    resultado = _fecResFacCer
                End If

                Return resultado
            End Get
        End Property


        ''' <summary>
        ''' This follows the same selection as NumeroResolucionFactura, using the receipt fields.
        ''' </summary>
        Public ReadOnly Property NumeroResolucionBoleta As Integer
            Get
                If Not _datosOK Then
                    Return Nothing
                End If

                Dim resultado As Integer = Nothing

                If Produccion Then
                    resultado = _numResBolPro
                Else
                    resultado = _numResBolCer
                End If

                Return resultado
            End Get
        End Property

        Public ReadOnly Property FechaResolucionBoleta As Date
            Get
                If Not _datosOK Then
                    Return Nothing
                End If

                Dim resultado As Date = Nothing

                If Produccion Then
                    resultado = _fecResBolPro
                Else
                    resultado = _fecResBolCer
                End If

                Return resultado
            End Get
        End Property


        ''' <summary>
        ''' Callers can also set this. Setting it to True makes the guarded getters return whatever
        ''' the fields hold, loaded or not.
        ''' </summary>
        Public Property DatosOK As Boolean
            Get
                Return _datosOK
            End Get
            Set(value As Boolean)
                _datosOK = value
            End Set
        End Property

        ''' <summary>
        ''' These raw resolution accessors have no DatosOK guard, so they return the stored values,
        ''' defaulting to 0 or #1/1/0001#, whatever the load state.
        ''' </summary>
        Public Property NumResFacCer As Integer
            Get
                Return _numResFacCer
            End Get
            Set(value As Integer)
                _numResFacCer = value
            End Set
        End Property

        Public Property FecResFacCer As Date
            Get
                Return _fecResFacCer
            End Get
            Set(value As Date)
                _fecResFacCer = value
            End Set
        End Property

        Public Property NumResFacPro As Integer
            Get
                Return _numResFacPro
            End Get
            Set(value As Integer)
                _numResFacPro = value
            End Set
        End Property

        Public Property FecResFacPro As Date
            Get
                Return _fecResFacPro
            End Get
            Set(value As Date)
                _fecResFacPro = value
            End Set
        End Property

        Public Property NumResBolCer As Integer
            Get
                Return _numResBolCer
            End Get
            Set(value As Integer)
                _numResBolCer = value
            End Set
        End Property

        Public Property FecResBolCer As Date
            Get
                Return _fecResBolCer
            End Get
            Set(value As Date)
                _fecResBolCer = value
            End Set
        End Property

        Public Property NumResBolPro As Integer
            Get
                Return _numResBolPro
            End Get
            Set(value As Integer)
                _numResBolPro = value
            End Set
        End Property

        Public Property FecResBolPro As Date
            Get
                Return _fecResBolPro
            End Get
            Set(value As Date)
                _fecResBolPro = value
            End Set
        End Property

        ''' <summary>
        ''' Actualizar reads this from the parameters table. It also decides which resolution set
        ''' the combined getters return.
        ''' </summary>
        Public Property Produccion As Boolean
            Get
                Return _produccion
            End Get
            Set(value As Boolean)
                _produccion = value
            End Set
        End Property


#End Region

#Region "Metodos"

        ''' <summary>
        ''' Actualiza la informacion de la empresa
        ''' </summary>
        Public Function Actualizar(Optional ByVal rut As Integer = Nothing) As Boolean
            'Por defecto el estado devuelto sera negativo
            DatosOK = False
            ' An omitted Integer optional defaults to 0, and comparing with Nothing means
            ' comparing with 0. So passing 0 explicitly also reuses the stored ID.
            If rut = Nothing Then
                ' This runs before the Try, so a conversion error on _rut goes to the caller
                ' instead of being turned into a False result.
                rut = CInt(_rut)
            End If


            'Si puede, cargara los datos de la empresa
            Dim bd As BD = New BD(Conn2)
            Dim bdPro As BD = Nothing
            Dim dr As SqlDataReader = Nothing

            Try
                ' The ID is concatenated into the command text. Because it is an Integer, only
                ' digits and a possible minus sign can appear.
                dr = bd.obtenerDatos("Exec PELDAREX.dbo.sp_info_empresa " & rut)

                'Vericar si la respuesta es nula
                If IsNothing(dr) Then
                    ' DatosOK is still False here, so a null reader reports a failed load.
                    Return DatosOK
                End If

                'Leer los datos
                If Not dr.Read() Then
                    ' With no row, nothing is overwritten and the result is False.
                    Return DatosOK
                End If

                'Cargar los datos
                If Not IsDBNull(dr("rut")) Then
                    ' Each column is copied only when it is not DBNull. A null column leaves the
                    ' value from any earlier load in place.
                    _rut = dr("rut").ToString()
                End If

                If Not IsDBNull(dr("dv")) Then
                    _DV = dr("dv").ToString()
                End If

                If Not IsDBNull(dr("empresa")) Then
                    RazonSocial = dr("empresa").ToString()
                End If

                If Not IsDBNull(dr("giro")) Then
                    GiroComercial = dr("giro").ToString()
                End If

                If Not IsDBNull(dr("nomcom")) Then
                    Comuna = dr("nomcom").ToString()
                End If

                If Not IsDBNull(dr("direccion")) Then
                    Direccion = dr("direccion").ToString()
                End If


                ' The columns without a "_cer" suffix fill the production fields, and the "_cer"
                ' columns fill the certification fields.
                If Not IsDBNull(dr("numero_resol")) Then
                    NumResFacPro = CInt(dr("numero_resol"))
                End If

                If Not IsDBNull(dr("fecha_resol")) Then
                    FecResFacPro = CDate(dr("fecha_resol"))
                End If


                If Not IsDBNull(dr("numero_resol_cer")) Then
                    NumResFacCer = CInt(dr("numero_resol_cer"))
                End If

                If Not IsDBNull(dr("fecha_resol_cer")) Then
                    FecResFacCer = CDate(dr("fecha_resol_cer"))
                End If

                If Not IsDBNull(dr("numero_resol_bol")) Then
                    NumResBolPro = CInt(dr("numero_resol_bol"))
                End If

                If Not IsDBNull(dr("fecha_resol_bol")) Then
                    FecResBolPro = CDate(dr("fecha_resol_bol"))
                End If

                If Not IsDBNull(dr("numero_resol_bol_cer")) Then
                    NumResBolCer = CInt(dr("numero_resol_bol_cer"))
                End If

                If Not IsDBNull(dr("fecha_resol_bol_cer")) Then
                    FecResBolCer = CDate(dr("fecha_resol_bol_cer"))
                End If

                ' The mode flag comes through a different connection string from the company data.
                bdPro = New BD(StrCon)
                ' Option Strict Off lets the returned value be converted to Boolean implicitly. A
                ' value that cannot be converted throws and sends control to the Catch.
                Produccion = bdPro.obtenerValor("SELECT TOP(1) dtePro FROM venParametros")


                ' This is reached only when every read and conversion above succeeded.
                DatosOK = True
            Catch ex As Exception
                ' Any exception marks the load failed. Fields assigned before the failure keep
                ' their new values, but the guarded getters hide them.
                DatosOK = False
            Finally
                ' Finally runs on every path, including the early Returns, so the reader is closed
                ' and both connections are disposed each time.
                If dr IsNot Nothing Then dr.Close()
                bd.Dispose()
                If bdPro IsNot Nothing Then bdPro.Dispose()
            End Try

            Return DatosOK
        End Function
#End Region

    End Module


End Namespace
