' Holds one user's permission flags for the inventory application's menu nodes as strings. The
' values come from the result row of the stored procedure sp_InvPermisos_Modulo, called for the
' login id in MdlVariables.login_id. A caller builds the object with a connection string, then
' calls either Leer or LeerPermisos. Both send the same procedure call through _bd.obtenerDatos,
' copy the first returned row into the private _nodo fields, and expose them through plain get/set
' properties. Leer reads by column position, fills only login, _modulo and _nodo001 to _nodo076,
' and skips null columns; LeerPermisos reads every node field by column name. Both record in
' _isondatabase whether a row came back and return that same result.
Imports System.Data.SqlClient

Public Class Cls_IngModulos
    ''' <summary>
    ''' Both Leer and LeerPermisos overwrite this with the trimmed "login" column of the procedure's
    ''' row when that column is not null. If the row's login is null, or no row comes back, the
    ''' earlier value stays.
    ''' </summary>
    Private _login As String 'c(20), \* 0 \*/
    ''' <summary>
    ''' No read method in this class assigns _nomusu, _cargo, _codigo or _nombre. They hold only
    ''' what a caller sets through their properties and are Nothing otherwise.
    ''' </summary>
    Private _nomusu As String
    Private _cargo As String
    Private _codigo As String
    Private _nombre As String
    ''' <summary>
    ''' Leer copies into this the trimmed column at index modulo + 4, which is the same column it
    ''' also copies into one of the _nodo fields. For modulo 3 that is column 7, so _modulo ends up
    ''' equal to _nodo003. LeerPermisos never touches this field.
    ''' </summary>
    Private _modulo As String
    ''' <summary>
    ''' For _nodo001 to _nodo076, Leer reads result column index = node number + 4, so _nodo001
    ''' comes from column 5 and _nodo076 from column 80. LeerPermisos reads the same fields by the
    ''' column names nodo001 to nodo076, so the procedure's column order matters only to Leer.
    ''' </summary>
    Private _nodo001 As String '/*ABASTECIMIENTO*/
    Private _nodo002 As String 'Abastecimiento\  --Archivo de Proveedores
    Private _nodo003 As String  'Abastecimiento\Archivo de Proveedores\Buscar
    Private _nodo004 As String  'Abastecimiento\Archivo de Proveedores\Nuevo
    Private _nodo005 As String 'Abastecimiento\Archivo de Proveedores\Modificar
    Private _nodo006 As String 'Abastecimiento\Archivo de Proveedores\Borrar
    Private _nodo007 As String 'Abastecimiento\Archivo de Proveedores\Imprimir
    ''' <summary>
    ''' Leer fills this from result column 12 (8 + 4); LeerPermisos fills it from the column named
    ''' nodo008.
    ''' </summary>
    Private _nodo008 As String 'Abastecimiento\ --Orden de Compra
    Private _nodo009 As String 'Abastecimiento\Orden de Compra\Buscar
    Private _nodo010 As String 'Abastecimiento\Orden de Compra\Nuevo
    Private _nodo011 As String 'Abastecimiento\Archivo de Proveedores\Modificar
    Private _nodo012 As String 'Abastecimiento\Archivo de Proveedores\Borrar
    Private _nodo013 As String 'Abastecimiento\Archivo de Proveedores\Imprimir
    ''' <summary>
    ''' Leer's positional read puts this at column 18 (14 + 4).
    ''' </summary>
    Private _nodo014 As String 'Abastecimiento\  --Requisición de Materiales
    Private _nodo015 As String 'Abastecimiento\Orden de Compra\Buscar
    Private _nodo016 As String 'Abastecimiento\Orden de Compra\Nuevo
    Private _nodo017 As String 'Abastecimiento\Archivo de Proveedores\Modificar
    Private _nodo018 As String 'Abastecimiento\Archivo de Proveedores\Borrar
    Private _nodo019 As String 'Abastecimiento\Archivo de Proveedores\Imprimir
    ''' <summary>
    ''' Leer fills this from column 24. The node number + 4 mapping continues unbroken through this
    ''' section and the ones after it.
    ''' </summary>
    Private _nodo020 As String '/*INVENTARIO*/
    Private _nodo021 As String 'Inventario\      --Artículos
    Private _nodo022 As String 'Inventario\   Artículos\        --Buscar
    Private _nodo023 As String 'Inventario\   Artículos\        --Nuevo
    Private _nodo024 As String 'Inventario\   Artículos\        --Customizar colores
    Private _nodo025 As String 'Inventario\    Artículos\       --Modificar
    Private _nodo026 As String 'Inventario\    Artículos\       --Borrar
    Private _nodo027 As String 'Inventario\    Artículos\       --Imprimir
    ''' <summary>
    ''' Leer reads this from column 32 (28 + 4).
    ''' </summary>
    Private _nodo028 As String 'Inventario\                      --Unidades de Medida
    Private _nodo029 As String 'Inventario\    Unidades de Medida\       --Buscar
    Private _nodo030 As String 'Inventario\    Unidades de Medida\       --Nuevo
    Private _nodo031 As String 'Inventario\    Unidades de Medida\       --Personalizar colores
    Private _nodo032 As String 'Inventario\    Unidades de Medida\       --Modificar
    Private _nodo033 As String 'Inventario\    Unidades de Medida\       --Borrar
    Private _nodo034 As String 'Inventario\    Unidades de Medida\       --Imprimir
    ''' <summary>
    ''' Leer reads this from column 39 (35 + 4).
    ''' </summary>
    Private _nodo035 As String 'INVENTARIO\       Ubicaciones de Almacén\       --Buscar              '
    Private _nodo036 As String 'INVENTARIO\       Ubicaciones de Almacén\       --Nueva               '
    Private _nodo037 As String 'INVENTARIO\       Ubicaciones de Almacén\       --Personalizar Colores            '
    Private _nodo038 As String 'INVENTARIO\       Ubicaciones de Almacén\       --Modificar         '
    Private _nodo039 As String 'INVENTARIO\       Ubicaciones de Almacén\       --Borrar            '
    Private _nodo040 As String 'INVENTARIO\       Ubicaciones de Almacén\       --Imprimir        '
    ''' <summary>
    ''' Leer reads this from column 45 (41 + 4). It is a different field from _nodo41 further down,
    ''' which only LeerPermisos fills.
    ''' </summary>
    Private _nodo041 As String 'Inventario\                                        --Sublíneas  Antes sublista
    Private _nodo042 As String 'Inventario\         Sublíneas \        --Buscar     Antes sublista
    Private _nodo043 As String 'Inventario\         Sublíneas \        --Nuevo        Antes sublista
    Private _nodo044 As String 'Inventario\         Sublíneas \        --Personalizar Color   Antes sublista
    Private _nodo045 As String 'Inventario\         Sublíneas \        --Modificar   Antes sublista
    Private _nodo046 As String 'Inventario\         Sublíneas \        --Borrar  Antes sublista
    Private _nodo047 As String 'Inventario\         Sublíneas \        --Imprimir   Antes sublista
    ''' <summary>
    ''' Leer reads this from column 52 (48 + 4).
    ''' </summary>
    Private _nodo048 As String 'Inventario\         Provisión Salidas  --   Agregado 2007_09_01
    Private _nodo049 As String 'Inventario\   Provisión Salidas\        --Buscar        Agregado 2007_09_01
    Private _nodo050 As String 'Inventario\  Provisión Salidas\        --Nuevo    Agregado 2007_09_01
    Private _nodo051 As String 'Inventario\  Provisión Salidas\        --Personalizar Color    Agregado 2007_09_01
    Private _nodo052 As String 'Inventario\  Provisión Salidas\        --Modificar   Agregado 2007_09_01
    Private _nodo053 As String 'Inventario\  Provisión Salidas\        --Borrar  Agregado 2007_09_01
    Private _nodo054 As String 'Inventario\  Provisión Salidas\        --Imprimir  Agregado 2007_09_01
    ''' <summary>
    ''' Leer reads this from column 59 (55 + 4).
    ''' </summary>
    Private _nodo055 As String 'Inventario\  Provisión Entradas --   Agregado 2007_09_06
    Private _nodo056 As String 'Inventario\  Provisión Entradas\        --Buscar    Agregado 2007_09_06
    Private _nodo057 As String 'Inventario\  Provisión Entradas\        --Nuevo   Agregado 2007_09_06
    Private _nodo058 As String 'Inventario\  Provisión Entradas\        --Personalizar Color     Agregado 2007_09_06
    Private _nodo059 As String 'Inventario\  Provisión Entradas\        --Modificar   Agregado 2007_09_06
    Private _nodo060 As String 'Inventario\  Provisión Entradas\        --Borrar  Agregado 2007_09_06
    Private _nodo061 As String 'Inventario\  Provisión Entradas\        --Imprimir  Agregado 2007_09_06

    ''' <summary>
    ''' Leer reads this from column 66 (62 + 4).
    ''' </summary>
    Private _nodo062 As String  'Inventario\   Inventario Físico
    Private _nodo063 As String  'Inventario\   Inventario Físico\     --Buscar
    Private _nodo064 As String 'Inventario\   Inventario Físico\       --Nuevo
    Private _nodo065 As String 'Inventario\   Inventario Físico\       --Personalizar Color
    Private _nodo066 As String 'Inventario\   Inventario Físico\       --Modificar
    Private _nodo067 As String  'Inventario\   Inventario Físico\      --Borrar
    Private _nodo068 As String  'Inventario\   Inventario Físico\      --Imprimir

    ''' <summary>
    ''' Leer reads this from column 73 (69 + 4).
    ''' </summary>
    Private _nodo069 As String  'Inventario\   Movimientos Internos --   Agregado 2008_03_05
    Private _nodo070 As String  'Inventario\   Movimientos Internos\     --Buscar
    Private _nodo071 As String  'Inventario\   Movimientos Internos\n_nuevo       --Nuevo
    Private _nodo072 As String  'Inventario\   Movimientos Internos\      --Personalizar Color
    Private _nodo073 As String  'Inventario\   Movimientos Internos\      --Modificar
    Private _nodo074 As String  'Inventario\   Movimientos Internos\      --Borrar
    Private _nodo075 As String  'Inventario\   Movimientos Internos\      --Imprimir

    ''' <summary>
    ''' Column 80 (76 + 4) is the last column Leer reads, so this is the highest node field it
    ''' fills.
    ''' </summary>
    Private _nodo076 As String     'PV ESTADISTICAS
    ''' <summary>
    ''' From _nodo077 onward, Leer does not assign these fields; only LeerPermisos fills them, from
    ''' the columns named nodo077 and up. After a Leer call alone they keep Nothing or whatever they
    ''' held before.
    ''' </summary>
    Private _nodo077 As String  ' _nodo077 : Movimiento de Costos

    Private _nodo078 As String '/*COSTOS*/
    Private _nodo079 As String ' Estadística de Costos
    Private _nodo080 As String 'Costos\   Promedios        --CAMBIO


    Private _nodo081 As String  ' _nodo081 : Costos promedio por sublinea

    Private _nodo082 As String '/*ADMINISTRACIÓN*/ --PERMISOS
    Private _nodo083 As String 'permisos INVENTARIOS
    Private _nodo084 As String 'permisos ARTICULOS
    Private _nodo085 As String 'permisos UNIDADES MEDIDA
    Private _nodo086 As String 'permisos UBICACIONES
    Private _nodo087 As String ' Sublíneas
    Private _nodo088 As String ' Provisión Salidas
    Private _nodo089 As String ' Provisión Salidas
    Private _nodo090 As String 'Inventario físico  --18-04-2016
    Private _nodo091 As String ' Movimientos Internos
    Private _nodo092 As String 'Abastecimiento  --18-04-2016
    Private _nodo093 As String 'permisos ORDEN DE COMPRA
    Private _nodo094 As String 'permisos REQUISICION
    Private _nodo095 As String 'permisos PROVEEDORES
    Private _nodo096 As String '/*COSTOS*/
    Private _nodo097 As String '------- Costos de Ventas por Sublínea  28/07/2021
    Private _nodo098 As String '------- Costos de Entrada por Sublínea  28/07/2021
    Private _nodo099 As String ' Costo de Reportes  03/08/2021
    Private _nodo100 As String 'Costos Promedios 04/08/2021
    Private _nodo101 As String '------- Costos de Ventas por Proveedor  11/08/2021
    ''' <summary>
    ''' _nodo102 to _nodo109 and _nodo40 to _nodo45 start as "0", while every other node field
    ''' starts as Nothing. Until LeerPermisos replaces them, their properties return "0" rather than
    ''' Nothing. Leer never changes them.
    ''' </summary>
    Private _nodo102 As String = "0" '/* PROVEediti Perfiles *** revisar inventario master
    Private _nodo103 As String = "0" '/* ALMACEN *** revisar inventario master
    Private _nodo104 As String = "0" '/* revisar inventario master

    Private _nodo105 As String = "0" ' Provisiones
    Private _nodo106 As String = "0" ' Salidas
    Private _nodo107 As String = "0" ' Entradas
    Private _nodo108 As String = "0" ' Movimientos Internos
    Private _nodo109 As String = "0" '/* PERFILES *** revisar inventario master
    ''' <summary>
    ''' _nodo40 to _nodo45 are separate fields from _nodo040 to _nodo045 and are read from the
    ''' differently named columns nodo40 to nodo45. The properties nodo40 and nodo040 likewise
    ''' return different values, so keep the missing zero intact when editing either set.
    ''' </summary>
    Private _nodo40 As String = "0"
    Private _nodo41 As String = "0"
    Private _nodo42 As String = "0"
    Private _nodo43 As String = "0"
    Private _nodo44 As String = "0"
    Private _nodo45 As String = "0"

    ''' <summary>
    ''' Set True when the last Leer or LeerPermisos call found a row and False when it found none,
    ''' matching what that method returns. If a read throws partway through, this keeps the value
    ''' from the call before.
    ''' </summary>
    Private _isondatabase As Boolean

    ''' <summary>
    ''' Created once in the constructor from the connection string. Both read methods use it for the
    ''' procedure call, and each instance of this class gets its own.
    ''' </summary>
    Private _bd As BD

    ''' <summary>
    ''' The connection string goes only to the BD constructor and nothing is queried here. Until
    ''' Leer or LeerPermisos runs, every node field keeps its initial value: Nothing, or "0" for the
    ''' pre-set ones.
    ''' </summary>
    Public Sub New(ByVal strCon As String)

        ' The rest of the class reaches the database only through this field, via obtenerDatos and
        ' CerrarBD.
        _bd = New BD(strCon)

    End Sub
    '------------------------------------------------------------------------------------------------------
    'Permisos de cada Nodo 
    Public Property login() As String
        Get
            ' Not validated. Both reads overwrite it with the procedure's login column when that
            ' column has a value, so a value set here survives a read only if the row's login is
            ' null or no row comes back.
            Return _login
        End Get
        Set(ByVal Value As String)
            _login = Value
        End Set
    End Property
    Public Property modulo() As String
        Get
            ' Only Leer writes this field, using the column chosen by its modulo argument. Setting
            ' it from outside does not change which column a later Leer call reads.
            Return _modulo
        End Get
        Set(ByVal Value As String)
            _modulo = Value
        End Set
    End Property
    ''' <summary>
    ''' For nodes up to 076, the getter returns whatever the last read stored. After Leer that is
    ''' the trimmed text of the column at position node number + 4 (column 5 here); after
    ''' LeerPermisos it is the converted value of the column named nodo001.
    ''' </summary>
    Public Property nodo001() As String
        Get
            Return _nodo001
        End Get
        Set(ByVal Value As String)
            _nodo001 = Value
        End Set
    End Property

    ''' <summary>
    ''' LeerPermisos sets nodes 001 to 021 to "False" before it queries. If no row comes back, this
    ''' property and the others in that range return "False" instead of a value a caller set
    ''' earlier. Leer reads this node from column 6.
    ''' </summary>
    Public Property nodo002() As String
        Get
            Return _nodo002
        End Get
        Set(ByVal Value As String)
            _nodo002 = Value
        End Set

    End Property
    ''' <summary>
    ''' Leer fills this from column 7. A Leer call with modulo 3 also copies that same text into the
    ''' modulo property.
    ''' </summary>
    Public Property nodo003() As String
        Get
            Return _nodo003
        End Get
        Set(ByVal Value As String)
            _nodo003 = Value
        End Set
    End Property
    Public Property nodo004() As String
        Get
            Return _nodo004
        End Get
        Set(ByVal Value As String)
            _nodo004 = Value
        End Set
    End Property
    Public Property nodo005() As String
        Get
            Return _nodo005
        End Get
        Set(ByVal Value As String)
            _nodo005 = Value
        End Set
    End Property
    Public Property nodo006() As String
        Get
            Return _nodo006
        End Get
        Set(ByVal Value As String)
            _nodo006 = Value
        End Set
    End Property
    ''' <summary>
    ''' Leer fills this from column 11. LeerPermisos fills it from the column named nodo007, after
    ''' first setting it to "False".
    ''' </summary>
    Public Property nodo007() As String

        Get
            Return _nodo007
        End Get

        Set(ByVal Value As String)
            _nodo007 = Value
        End Set

    End Property
    ''' <summary>
    ''' Leer reads this from column 12. Setters across the class accept any string, including
    ''' Nothing; no node value is checked to be a flag.
    ''' </summary>
    Public Property nodo008() As String
        Get
            Return _nodo008
        End Get
        Set(ByVal Value As String)
            _nodo008 = Value
        End Set
    End Property
    Public Property nodo009() As String

        Get
            Return _nodo009
        End Get

        Set(ByVal Value As String)
            _nodo009 = Value
        End Set

    End Property
    Public Property nodo010() As String
        Get
            Return _nodo010
        End Get
        Set(ByVal Value As String)
            _nodo010 = Value
        End Set
    End Property
    ''' <summary>
    ''' Leer reads this from column 15. Unlike LeerPermisos, Leer skips null columns, so a value set
    ''' here survives a Leer call when column 15 is null.
    ''' </summary>
    Public Property nodo011() As String

        Get
            Return _nodo011
        End Get

        Set(ByVal Value As String)
            _nodo011 = Value
        End Set

    End Property
    Public Property nodo012() As String
        Get
            Return _nodo012
        End Get
        Set(ByVal Value As String)
            _nodo012 = Value
        End Set
    End Property
    Public Property nodo013() As String

        Get
            Return _nodo013
        End Get

        Set(ByVal Value As String)
            _nodo013 = Value
        End Set

    End Property
    ''' <summary>
    ''' Leer reads this from column 18; LeerPermisos reads it from the column named nodo014.
    ''' </summary>
    Public Property nodo014() As String
        Get
            Return _nodo014
        End Get
        Set(ByVal Value As String)
            _nodo014 = Value
        End Set
    End Property
    Public Property nodo015() As String

        Get
            Return _nodo015
        End Get

        Set(ByVal Value As String)
            _nodo015 = Value
        End Set

    End Property
    Public Property nodo016() As String
        Get
            Return _nodo016
        End Get
        Set(ByVal Value As String)
            _nodo016 = Value
        End Set
    End Property
    Public Property nodo017() As String

        Get
            Return _nodo017
        End Get

        Set(ByVal Value As String)
            _nodo017 = Value
        End Set

    End Property
    Public Property nodo018() As String
        Get
            Return _nodo018
        End Get
        Set(ByVal Value As String)
            _nodo018 = Value
        End Set
    End Property
    ''' <summary>
    ''' Leer reads this from column 23.
    ''' </summary>
    Public Property nodo019() As String

        Get
            Return _nodo019
        End Get

        Set(ByVal Value As String)
            _nodo019 = Value
        End Set

    End Property
    'A partir de aqui julio 5 2010
    Public Property nodo020() As String

        Get
            Return _nodo020
        End Get

        Set(ByVal Value As String)
            _nodo020 = Value
        End Set

    End Property
    ''' <summary>
    ''' Leer reads this from column 25. This is the last node that LeerPermisos resets to "False"
    ''' before querying; from nodo022 on, a call that finds no row leaves the earlier values in
    ''' place.
    ''' </summary>
    Public Property nodo021() As String
        Get
            Return _nodo021
        End Get
        Set(ByVal Value As String)
            _nodo021 = Value
        End Set
    End Property
    Public Property nodo022() As String

        Get
            Return _nodo022
        End Get

        Set(ByVal Value As String)
            _nodo022 = Value
        End Set

    End Property
    ''' <summary>
    ''' Leer reads this from column 27. Because LeerPermisos does not reset it, a LeerPermisos call
    ''' that returns False leaves this property unchanged.
    ''' </summary>
    Public Property nodo023() As String
        Get
            Return _nodo023
        End Get
        Set(ByVal Value As String)
            _nodo023 = Value
        End Set
    End Property

    Public Property nodo024() As String

        Get
            Return _nodo024
        End Get

        Set(ByVal Value As String)
            _nodo024 = Value
        End Set

    End Property
    Public Property nodo025() As String
        Get
            Return _nodo025
        End Get
        Set(ByVal Value As String)
            _nodo025 = Value
        End Set
    End Property
    Public Property nodo026() As String

        Get
            Return _nodo026
        End Get

        Set(ByVal Value As String)
            _nodo026 = Value
        End Set

    End Property
    Public Property nodo027() As String
        Get
            Return _nodo027
        End Get
        Set(ByVal Value As String)
            _nodo027 = Value
        End Set
    End Property
    ''' <summary>
    ''' Leer reads this from column 32.
    ''' </summary>
    Public Property nodo028() As String

        Get
            Return _nodo028
        End Get

        Set(ByVal Value As String)
            _nodo028 = Value
        End Set

    End Property
    Public Property nodo029() As String
        Get
            Return _nodo029
        End Get
        Set(ByVal Value As String)
            _nodo029 = Value
        End Set
    End Property
    Public Property nodo030() As String

        Get
            Return _nodo030
        End Get

        Set(ByVal Value As String)
            _nodo030 = Value
        End Set

    End Property
    Public Property nodo031() As String
        Get
            Return _nodo031
        End Get
        Set(ByVal Value As String)
            _nodo031 = Value
        End Set
    End Property
    Public Property nodo032() As String

        Get
            Return _nodo032
        End Get

        Set(ByVal Value As String)
            _nodo032 = Value
        End Set

    End Property
    Public Property nodo033() As String
        Get
            Return _nodo033
        End Get
        Set(ByVal Value As String)
            _nodo033 = Value
        End Set
    End Property
    Public Property nodo034() As String

        Get
            Return _nodo034
        End Get

        Set(ByVal Value As String)
            _nodo034 = Value
        End Set

    End Property
    ''' <summary>
    ''' Leer reads this from column 39.
    ''' </summary>
    Public Property nodo035() As String
        Get
            Return _nodo035
        End Get
        Set(ByVal Value As String)
            _nodo035 = Value
        End Set
    End Property
    Public Property nodo036() As String

        Get
            Return _nodo036
        End Get

        Set(ByVal Value As String)
            _nodo036 = Value
        End Set

    End Property
    Public Property nodo037() As String
        Get
            Return _nodo037
        End Get
        Set(ByVal Value As String)
            _nodo037 = Value
        End Set
    End Property
    Public Property nodo038() As String

        Get
            Return _nodo038
        End Get

        Set(ByVal Value As String)
            _nodo038 = Value
        End Set

    End Property
    Public Property nodo039() As String
        Get
            Return _nodo039
        End Get
        Set(ByVal Value As String)
            _nodo039 = Value
        End Set
    End Property
    ''' <summary>
    ''' Backed by _nodo040 (Leer column 44, LeerPermisos column nodo040), not by _nodo40; the nodo40
    ''' property further down returns a different field.
    ''' </summary>
    Public Property nodo040() As String

        Get
            Return _nodo040
        End Get

        Set(ByVal Value As String)
            _nodo040 = Value
        End Set

    End Property
    ''' <summary>
    ''' Leer reads this from column 45. It is separate from the nodo41 property, which exposes
    ''' _nodo41.
    ''' </summary>
    Public Property nodo041() As String
        Get
            Return _nodo041
        End Get
        Set(ByVal Value As String)
            _nodo041 = Value
        End Set
    End Property
    Public Property nodo042() As String

        Get
            Return _nodo042
        End Get

        Set(ByVal Value As String)
            _nodo042 = Value
        End Set

    End Property
    Public Property nodo043() As String
        Get
            Return _nodo043
        End Get
        Set(ByVal Value As String)
            _nodo043 = Value
        End Set
    End Property
    Public Property nodo044() As String

        Get
            Return _nodo044
        End Get

        Set(ByVal Value As String)
            _nodo044 = Value
        End Set

    End Property
    Public Property nodo045() As String
        Get
            Return _nodo045
        End Get
        Set(ByVal Value As String)
            _nodo045 = Value
        End Set
    End Property

    Public Property nodo046() As String

        Get
            Return _nodo046
        End Get

        Set(ByVal Value As String)
            _nodo046 = Value
        End Set
    End Property
    Public Property nodo047() As String
        Get
            Return _nodo047
        End Get
        Set(ByVal Value As String)
            _nodo047 = Value
        End Set
    End Property
    ''' <summary>
    ''' Leer reads this from column 52.
    ''' </summary>
    Public Property nodo048() As String

        Get
            Return _nodo048
        End Get

        Set(ByVal Value As String)
            _nodo048 = Value
        End Set

    End Property
    Public Property nodo049() As String
        Get
            Return _nodo049
        End Get
        Set(ByVal Value As String)
            _nodo049 = Value
        End Set
    End Property
    Public Property nodo050() As String

        Get
            Return _nodo050
        End Get

        Set(ByVal Value As String)
            _nodo050 = Value
        End Set

    End Property
    Public Property nodo051() As String
        Get
            Return _nodo051
        End Get
        Set(ByVal Value As String)
            _nodo051 = Value
        End Set
    End Property
    Public Property nodo052() As String

        Get
            Return _nodo052
        End Get

        Set(ByVal Value As String)
            _nodo052 = Value
        End Set

    End Property
    Public Property nodo053() As String
        Get
            Return _nodo053
        End Get
        Set(ByVal Value As String)
            _nodo053 = Value
        End Set
    End Property
    Public Property nodo054() As String

        Get
            Return _nodo054
        End Get

        Set(ByVal Value As String)
            _nodo054 = Value
        End Set

    End Property
    ''' <summary>
    ''' Leer reads this from column 59.
    ''' </summary>
    Public Property nodo055() As String
        Get
            Return _nodo055
        End Get
        Set(ByVal Value As String)
            _nodo055 = Value
        End Set
    End Property
    Public Property nodo056() As String

        Get
            Return _nodo056
        End Get

        Set(ByVal Value As String)
            _nodo056 = Value
        End Set

    End Property
    Public Property nodo057() As String
        Get
            Return _nodo057
        End Get
        Set(ByVal Value As String)
            _nodo057 = Value
        End Set
    End Property
    Public Property nodo058() As String

        Get
            Return _nodo058
        End Get

        Set(ByVal Value As String)
            _nodo058 = Value
        End Set

    End Property
    Public Property nodo059() As String
        Get
            Return _nodo059
        End Get
        Set(ByVal Value As String)
            _nodo059 = Value
        End Set
    End Property
    Public Property nodo060() As String

        Get
            Return _nodo060
        End Get

        Set(ByVal Value As String)
            _nodo060 = Value
        End Set

    End Property
    Public Property nodo061() As String
        Get
            Return _nodo061
        End Get
        Set(ByVal Value As String)
            _nodo061 = Value
        End Set
    End Property
    ''' <summary>
    ''' Leer reads this from column 66.
    ''' </summary>
    Public Property nodo062() As String

        Get
            Return _nodo062
        End Get

        Set(ByVal Value As String)
            _nodo062 = Value
        End Set

    End Property
    Public Property nodo063() As String
        Get
            Return _nodo063
        End Get
        Set(ByVal Value As String)
            _nodo063 = Value
        End Set
    End Property
    Public Property nodo064() As String

        Get
            Return _nodo064
        End Get

        Set(ByVal Value As String)
            _nodo064 = Value
        End Set

    End Property
    Public Property nodo065() As String
        Get
            Return _nodo065
        End Get
        Set(ByVal Value As String)
            _nodo065 = Value
        End Set
    End Property
    Public Property nodo066() As String

        Get
            Return _nodo066
        End Get

        Set(ByVal Value As String)
            _nodo066 = Value
        End Set

    End Property
    Public Property nodo067() As String
        Get
            Return _nodo067
        End Get
        Set(ByVal Value As String)
            _nodo067 = Value
        End Set
    End Property
    Public Property nodo068() As String

        Get
            Return _nodo068
        End Get

        Set(ByVal Value As String)
            _nodo068 = Value
        End Set

    End Property
    ''' <summary>
    ''' Leer reads this from column 73.
    ''' </summary>
    Public Property nodo069() As String
        Get
            Return _nodo069
        End Get
        Set(ByVal Value As String)
            _nodo069 = Value
        End Set
    End Property
    Public Property nodo070() As String

        Get
            Return _nodo070
        End Get

        Set(ByVal Value As String)
            _nodo070 = Value
        End Set

    End Property
    Public Property nodo071() As String
        Get
            Return _nodo071
        End Get
        Set(ByVal Value As String)
            _nodo071 = Value
        End Set
    End Property
    Public Property nodo072() As String

        Get
            Return _nodo072
        End Get

        Set(ByVal Value As String)
            _nodo072 = Value
        End Set

    End Property
    Public Property nodo073() As String
        Get
            Return _nodo073
        End Get
        Set(ByVal Value As String)
            _nodo073 = Value
        End Set
    End Property
    Public Property nodo074() As String

        Get
            Return _nodo074
        End Get

        Set(ByVal Value As String)
            _nodo074 = Value
        End Set

    End Property
    Public Property nodo075() As String
        Get
            Return _nodo075
        End Get
        Set(ByVal Value As String)
            _nodo075 = Value
        End Set
    End Property
    ''' <summary>
    ''' Leer reads this from column 80, its last positional read. No higher node is touched by Leer.
    ''' </summary>
    Public Property nodo076() As String

        Get
            Return _nodo076
        End Get

        Set(ByVal Value As String)
            _nodo076 = Value
        End Set

    End Property
    ''' <summary>
    ''' Filled only by LeerPermisos, from the column named nodo077. If only Leer has run, this
    ''' returns Nothing unless a caller set it.
    ''' </summary>
    Public Property nodo077() As String
        Get
            Return _nodo077
        End Get
        Set(ByVal Value As String)
            _nodo077 = Value
        End Set
    End Property
    Public Property nodo078() As String

        Get
            Return _nodo078
        End Get

        Set(ByVal Value As String)
            _nodo078 = Value
        End Set

    End Property
    Public Property nodo079() As String
        Get
            Return _nodo079
        End Get

        Set(ByVal Value As String)
            _nodo079 = Value
        End Set

    End Property
    'INICIO CAMBIO 04/10/2010
    Public Property nodo080() As String

        Get
            Return _nodo080
        End Get

        Set(ByVal Value As String)
            _nodo080 = Value
        End Set

    End Property
    ''' <summary>
    ''' Filled only by LeerPermisos, from the column named nodo081.
    ''' </summary>
    Public Property nodo081() As String

        Get
            Return _nodo081
        End Get

        Set(ByVal Value As String)
            _nodo081 = Value
        End Set

    End Property
    'FIN CAMBIO 04/10/2010
    Public Property nodo082() As String

        Get
            Return _nodo082
        End Get

        Set(ByVal Value As String)
            _nodo082 = Value
        End Set

    End Property
    ''' <summary>
    ''' Filled only by LeerPermisos, from the column named nodo083; Leer leaves it as it was.
    ''' </summary>
    Public Property nodo083() As String

        Get
            Return _nodo083
        End Get

        Set(ByVal Value As String)
            _nodo083 = Value
        End Set

    End Property
    Public Property nodo084() As String

        Get
            Return _nodo084
        End Get

        Set(ByVal Value As String)
            _nodo084 = Value
        End Set

    End Property
    Public Property nodo085() As String

        Get
            Return _nodo085
        End Get

        Set(ByVal Value As String)
            _nodo085 = Value
        End Set

    End Property
    Public Property nodo086() As String

        Get
            Return _nodo086
        End Get

        Set(ByVal Value As String)
            _nodo086 = Value
        End Set

    End Property
    Public Property nodo087() As String

        Get
            Return _nodo087
        End Get

        Set(ByVal Value As String)
            _nodo087 = Value
        End Set

    End Property
    Public Property nodo088() As String

        Get
            Return _nodo088
        End Get

        Set(ByVal Value As String)
            _nodo088 = Value
        End Set

    End Property
    Public Property nodo089() As String

        Get
            Return _nodo089
        End Get

        Set(ByVal Value As String)
            _nodo089 = Value
        End Set

    End Property
    Public Property nodo090() As String

        Get
            Return _nodo090
        End Get

        Set(ByVal Value As String)
            _nodo090 = Value
        End Set

    End Property
    Public Property nodo091() As String

        Get
            Return _nodo091
        End Get
        Set(ByVal Value As String)
            _nodo091 = Value
        End Set
    End Property
    Public Property nodo092() As String

        Get
            Return _nodo092
        End Get
        Set(ByVal Value As String)
            _nodo092 = Value
        End Set
    End Property
    Public Property nodo093() As String

        Get
            Return _nodo093
        End Get
        Set(ByVal Value As String)
            _nodo093 = Value
        End Set
    End Property

    Public Property nodo094() As String

        Get
            Return _nodo094
        End Get
        Set(ByVal Value As String)
            _nodo094 = Value
        End Set
    End Property

    Public Property nodo095() As String

        Get
            Return _nodo095
        End Get
        Set(ByVal Value As String)
            _nodo095 = Value
        End Set
    End Property
    ''' <summary>
    ''' Filled only by LeerPermisos, from the column named nodo096.
    ''' </summary>
    Public Property nodo096() As String
        Get
            Return _nodo096
        End Get
        Set(ByVal Value As String)
            _nodo096 = Value
        End Set
    End Property
    Public Property nodo097() As String
        Get
            Return _nodo097
        End Get
        Set(ByVal Value As String)
            _nodo097 = Value
        End Set
    End Property
    Public Property nodo098() As String
        Get
            Return _nodo098
        End Get
        Set(ByVal Value As String)
            _nodo098 = Value
        End Set
    End Property

    Public Property nodo099() As String
        Get
            Return _nodo099
        End Get
        Set(ByVal Value As String)
            _nodo099 = Value
        End Set
    End Property
    Public Property nodo100() As String
        Get
            Return _nodo100
        End Get
        Set(ByVal Value As String)
            _nodo100 = Value
        End Set
    End Property
    Public Property nodo101() As String
        Get
            Return _nodo101
        End Get
        Set(ByVal Value As String)
            _nodo101 = Value
        End Set
    End Property
    ''' <summary>
    ''' Returns "0" until LeerPermisos replaces it with the nodo102 column. Leer never writes it.
    ''' </summary>
    Public Property nodo102() As String
        Get
            Return _nodo102
        End Get
        Set(ByVal Value As String)
            _nodo102 = Value
        End Set
    End Property
    Public Property nodo103() As String
        Get
            Return _nodo103
        End Get
        Set(ByVal Value As String)
            _nodo103 = Value
        End Set
    End Property
    Public Property nodo104() As String
        Get
            Return _nodo104
        End Get
        Set(ByVal Value As String)
            _nodo104 = Value
        End Set
    End Property
    Public Property nodo105() As String
        Get
            Return _nodo105
        End Get
        Set(ByVal Value As String)
            _nodo105 = Value
        End Set
    End Property
    Public Property nodo106() As String
        Get
            Return _nodo106
        End Get
        Set(ByVal Value As String)
            _nodo106 = Value
        End Set
    End Property
    Public Property nodo107() As String
        Get
            Return _nodo107
        End Get
        Set(ByVal Value As String)
            _nodo107 = Value
        End Set
    End Property
    Public Property nodo108() As String
        Get
            Return _nodo108
        End Get
        Set(ByVal Value As String)
            _nodo108 = Value
        End Set
    End Property
    'INICIO ADMIN PERFILES

    Public Property nodo109() As String
        Get
            Return _nodo109
        End Get
        Set(ByVal Value As String)
            _nodo109 = Value
        End Set
    End Property
    ''' <summary>
    ''' Backed by _nodo40, which starts as "0" and is filled only by LeerPermisos from the column
    ''' named nodo40. It is not the same as nodo040.
    ''' </summary>
    Public Property nodo40() As String
        Get
            Return _nodo40
        End Get
        Set(ByVal Value As String)
            _nodo40 = Value
        End Set
    End Property
    Public Property nodo41() As String
        Get
            Return _nodo41
        End Get
        Set(ByVal Value As String)
            _nodo41 = Value
        End Set
    End Property
    Public Property nodo42() As String
        Get
            Return _nodo42
        End Get
        Set(ByVal Value As String)
            _nodo42 = Value
        End Set
    End Property
    Public Property nodo43() As String
        Get
            Return _nodo43
        End Get
        Set(ByVal Value As String)
            _nodo43 = Value
        End Set
    End Property
    Public Property nodo44() As String
        Get
            Return _nodo44
        End Get
        Set(ByVal Value As String)
            _nodo44 = Value
        End Set
    End Property
    Public Property nodo45() As String
        Get
            Return _nodo45
        End Get
        Set(ByVal Value As String)
            _nodo45 = Value
        End Set
    End Property
    ''' <summary>
    ''' Neither read method fills this property or the cargo, codigo and nombre properties below;
    ''' they return only what a caller set.
    ''' </summary>
    Public Property nomusu() As String
        Get
            Return _nomusu
        End Get
        Set(ByVal Value As String)
            _nomusu = Value
        End Set
    End Property
    Public Property cargo() As String
        Get
            Return _cargo
        End Get
        Set(ByVal Value As String)
            _cargo = Value
        End Set
    End Property
    Public Property codigo() As String
        Get
            Return _codigo
        End Get
        Set(ByVal Value As String)
            _codigo = Value
        End Set
    End Property
    Public Property nombre() As String
        Get
            Return _nombre
        End Get
        Set(ByVal Value As String)
            _nombre = Value
        End Set
    End Property
    '------------------------------------------------------------------------------------------------------
    '------------------------------------------------------------------------------------------------------
    'Revisa los permisos que tiene 
    Public Function Leer(ByVal modulo As Integer) As Boolean

        ' Reads the permission row for the current login by column position. It copies it into
        ' login, into _modulo (the column at modulo + 4), and into _nodo001 to _nodo076, skipping
        ' nulls. It returns True when a row was found.
        Dim tSQL As String

        ' Builds the call as literal text. login_id is converted with CStr and each apostrophe is
        ' doubled, so an id such as ab'c is sent as 'ab''c' and stays one string argument. The
        ' modulo argument is not part of the call, so the procedure returns the same row whatever
        ' modulo is.
        tSQL = "exec sp_InvPermisos_Modulo '" & Replace(CStr(MdlVariables.login_id), "'", "''") & "'"

        ' obtenerDatos returns an open SqlDataReader, and this method closes it at the end.
        Dim reader As SqlDataReader = _bd.obtenerDatos(tSQL)

        ' Read is called once, so only the first row counts and any further rows are ignored. With
        ' no row, no field changes.
        If reader.Read Then

            ' Every assignment in this block is guarded by IsDBNull, so a null column leaves the
            ' field as it was instead of being converted. Trim removes leading and trailing spaces
            ' from the value.
            If Not IsDBNull(reader.Item("login")) Then _login = Trim(reader.Item("login"))
            ' Column index modulo + 4 puts module 1 on column 5, module 20 on column 24 and module
            ' 76 on column 80, the same columns that fill _nodo001, _nodo020 and _nodo076 below.
            ' The index must exist in the result, or SqlDataReader raises
            ' IndexOutOfRangeException. Modulo 0 would read column 4, which no other line here
            ' reads.
            If Not IsDBNull(reader.Item(modulo + 4)) Then _modulo = Trim(reader.Item(modulo + 4))
            ' From here the node fields are read strictly by position, from column 5 upward.
            ' Inserting, removing or reordering columns in the procedure's result shifts every
            ' later node.
            If Not IsDBNull(reader.Item(5)) Then _nodo001 = Trim(reader.Item(5))
            If Not IsDBNull(reader.Item(6)) Then _nodo002 = Trim(reader.Item(6))
            If Not IsDBNull(reader.Item(7)) Then _nodo003 = Trim(reader.Item(7))
            If Not IsDBNull(reader.Item(8)) Then _nodo004 = Trim(reader.Item(8))
            If Not IsDBNull(reader.Item(9)) Then _nodo005 = Trim(reader.Item(9))
            If Not IsDBNull(reader.Item(10)) Then _nodo006 = Trim(reader.Item(10))
            If Not IsDBNull(reader.Item(11)) Then _nodo007 = Trim(reader.Item(11))
            If Not IsDBNull(reader.Item(12)) Then _nodo008 = Trim(reader.Item(12))
            If Not IsDBNull(reader.Item(13)) Then _nodo009 = Trim(reader.Item(13))
            If Not IsDBNull(reader.Item(14)) Then _nodo010 = Trim(reader.Item(14))
            If Not IsDBNull(reader.Item(15)) Then _nodo011 = Trim(reader.Item(15))
            If Not IsDBNull(reader.Item(16)) Then _nodo012 = Trim(reader.Item(16))
            If Not IsDBNull(reader.Item(17)) Then _nodo013 = Trim(reader.Item(17))
            If Not IsDBNull(reader.Item(18)) Then _nodo014 = Trim(reader.Item(18))
            If Not IsDBNull(reader.Item(19)) Then _nodo015 = Trim(reader.Item(19))
            If Not IsDBNull(reader.Item(20)) Then _nodo016 = Trim(reader.Item(20))
            If Not IsDBNull(reader.Item(21)) Then _nodo017 = Trim(reader.Item(21))
            If Not IsDBNull(reader.Item(22)) Then _nodo018 = Trim(reader.Item(22))
            If Not IsDBNull(reader.Item(23)) Then _nodo019 = Trim(reader.Item(23))

            ' Column 24 starts the block for nodes 020 onward, still at node number + 4.
            If Not IsDBNull(reader.Item(24)) Then _nodo020 = Trim(reader.Item(24))
            If Not IsDBNull(reader.Item(25)) Then _nodo021 = Trim(reader.Item(25))
            If Not IsDBNull(reader.Item(26)) Then _nodo022 = Trim(reader.Item(26))
            If Not IsDBNull(reader.Item(27)) Then _nodo023 = Trim(reader.Item(27))
            If Not IsDBNull(reader.Item(28)) Then _nodo024 = Trim(reader.Item(28))
            If Not IsDBNull(reader.Item(29)) Then _nodo025 = Trim(reader.Item(29))
            If Not IsDBNull(reader.Item(30)) Then _nodo026 = Trim(reader.Item(30))
            If Not IsDBNull(reader.Item(31)) Then _nodo027 = Trim(reader.Item(31))
            If Not IsDBNull(reader.Item(32)) Then _nodo028 = Trim(reader.Item(32))
            If Not IsDBNull(reader.Item(33)) Then _nodo029 = Trim(reader.Item(33))
            If Not IsDBNull(reader.Item(34)) Then _nodo030 = Trim(reader.Item(34))
            If Not IsDBNull(reader.Item(35)) Then _nodo031 = Trim(reader.Item(35))
            If Not IsDBNull(reader.Item(36)) Then _nodo032 = Trim(reader.Item(36))
            If Not IsDBNull(reader.Item(37)) Then _nodo033 = Trim(reader.Item(37))
            If Not IsDBNull(reader.Item(38)) Then _nodo034 = Trim(reader.Item(38))
            If Not IsDBNull(reader.Item(39)) Then _nodo035 = Trim(reader.Item(39))
            If Not IsDBNull(reader.Item(40)) Then _nodo036 = Trim(reader.Item(40))
            If Not IsDBNull(reader.Item(41)) Then _nodo037 = Trim(reader.Item(41))
            If Not IsDBNull(reader.Item(42)) Then _nodo038 = Trim(reader.Item(42))
            If Not IsDBNull(reader.Item(43)) Then _nodo039 = Trim(reader.Item(43))
            If Not IsDBNull(reader.Item(44)) Then _nodo040 = Trim(reader.Item(44))
            If Not IsDBNull(reader.Item(45)) Then _nodo041 = Trim(reader.Item(45))
            If Not IsDBNull(reader.Item(46)) Then _nodo042 = Trim(reader.Item(46))
            If Not IsDBNull(reader.Item(47)) Then _nodo043 = Trim(reader.Item(47))
            If Not IsDBNull(reader.Item(48)) Then _nodo044 = Trim(reader.Item(48))
            If Not IsDBNull(reader.Item(49)) Then _nodo045 = Trim(reader.Item(49))

            ' Column 50 goes to _nodo046 (46 + 4); the mapping stays the same through this block.
            If Not IsDBNull(reader.Item(50)) Then _nodo046 = Trim(reader.Item(50))
            If Not IsDBNull(reader.Item(51)) Then _nodo047 = Trim(reader.Item(51))
            If Not IsDBNull(reader.Item(52)) Then _nodo048 = Trim(reader.Item(52))
            If Not IsDBNull(reader.Item(53)) Then _nodo049 = Trim(reader.Item(53))
            If Not IsDBNull(reader.Item(54)) Then _nodo050 = Trim(reader.Item(54))
            If Not IsDBNull(reader.Item(55)) Then _nodo051 = Trim(reader.Item(55))
            If Not IsDBNull(reader.Item(56)) Then _nodo052 = Trim(reader.Item(56))
            If Not IsDBNull(reader.Item(57)) Then _nodo053 = Trim(reader.Item(57))
            If Not IsDBNull(reader.Item(58)) Then _nodo054 = Trim(reader.Item(58))
            If Not IsDBNull(reader.Item(59)) Then _nodo055 = Trim(reader.Item(59))
            If Not IsDBNull(reader.Item(60)) Then _nodo056 = Trim(reader.Item(60))
            If Not IsDBNull(reader.Item(61)) Then _nodo057 = Trim(reader.Item(61))
            If Not IsDBNull(reader.Item(62)) Then _nodo058 = Trim(reader.Item(62))
            If Not IsDBNull(reader.Item(63)) Then _nodo059 = Trim(reader.Item(63))
            If Not IsDBNull(reader.Item(64)) Then _nodo060 = Trim(reader.Item(64))
            If Not IsDBNull(reader.Item(65)) Then _nodo061 = Trim(reader.Item(65))

            ' Column 66 goes to _nodo062 (62 + 4).
            If Not IsDBNull(reader.Item(66)) Then _nodo062 = Trim(reader.Item(66))
            If Not IsDBNull(reader.Item(67)) Then _nodo063 = Trim(reader.Item(67))
            If Not IsDBNull(reader.Item(68)) Then _nodo064 = Trim(reader.Item(68))
            If Not IsDBNull(reader.Item(69)) Then _nodo065 = Trim(reader.Item(69))
            If Not IsDBNull(reader.Item(70)) Then _nodo066 = Trim(reader.Item(70))
            If Not IsDBNull(reader.Item(71)) Then _nodo067 = Trim(reader.Item(71))
            If Not IsDBNull(reader.Item(72)) Then _nodo068 = Trim(reader.Item(72))
            If Not IsDBNull(reader.Item(73)) Then _nodo069 = Trim(reader.Item(73))
            If Not IsDBNull(reader.Item(74)) Then _nodo070 = Trim(reader.Item(74))
            If Not IsDBNull(reader.Item(75)) Then _nodo071 = Trim(reader.Item(75))
            If Not IsDBNull(reader.Item(76)) Then _nodo072 = Trim(reader.Item(76))
            If Not IsDBNull(reader.Item(77)) Then _nodo073 = Trim(reader.Item(77))
            If Not IsDBNull(reader.Item(78)) Then _nodo074 = Trim(reader.Item(78))
            If Not IsDBNull(reader.Item(79)) Then _nodo075 = Trim(reader.Item(79))
            ' Column 80 is the last read. Node fields 077 and above, the "0"-initialised ones, and
            ' _nodo40 to _nodo45 keep their previous values after Leer.
            If Not IsDBNull(reader.Item(80)) Then _nodo076 = Trim(reader.Item(80))
            ' Assigning Leer sets the return value without leaving the function, so the Close
            ' calls below still run.
            _isondatabase = True
            Leer = True

        Else
            ' On the no-row path, every field stays as it was before the call, including login and
            ' _modulo.
            _isondatabase = False
            Leer = False
        End If
        ' The reader is closed first and then _bd.CerrarBD is called; both run whether or not a
        ' row was found.
        reader.Close()
        ' No Try/Finally surrounds this method, so these two calls run only when every read above
        ' succeeds.
        _bd.CerrarBD()

    End Function

    ''' <summary>
    ''' Reads the same procedure row as Leer, but by column name and into every node field,
    ''' including _nodo077 to _nodo109 and _nodo40 to _nodo45, which Leer never fills. It does not
    ''' skip null node columns and does not set _modulo. It returns True when a row was found.
    ''' </summary>
    Public Function LeerPermisos() As Boolean
        ' Assigning the Boolean False to these String fields goes through VB's implicit
        ' conversion, so _nodo001 to _nodo021 each hold the text "False" unless the row replaces
        ' it. Only these 21 are reset. When no row comes back, they read "False" while _nodo022
        ' and later keep whatever the previous read left.
        _nodo001 = False
        _nodo002 = False
        _nodo003 = False
        _nodo004 = False
        _nodo005 = False
        _nodo006 = False
        _nodo007 = False
        _nodo008 = False
        _nodo009 = False
        _nodo010 = False
        _nodo011 = False
        _nodo012 = False
        _nodo013 = False
        _nodo014 = False
        _nodo015 = False
        _nodo016 = False
        _nodo017 = False
        _nodo018 = False
        _nodo019 = False
        _nodo020 = False
        _nodo021 = False
        ' The statement text below is the same as in Leer, so the two methods differ only in how
        ' they read the returned row.
        Dim tSQL As String


        ' Apostrophes in login_id are doubled, as in Leer, so the id stays one quoted argument. No
        ' module number is sent.
        tSQL = "exec sp_InvPermisos_Modulo '" & Replace(CStr(MdlVariables.login_id), "'", "''") & "'"

        ' The reader is closed in the Finally below.
        Dim reader As SqlDataReader = _bd.obtenerDatos(tSQL)
        ' hayFila keeps the single Read result so the second If can test it again. Calling Read a
        ' second time would move to the next row and leave the current one.
        Dim hayFila As Boolean

        ' The Try has no Catch, so an exception from any column read passes on to the caller, but
        ' only after the Finally closes the reader.
        Try
        ' Only the first row is read; any further rows are ignored.
        hayFila = reader.Read
        If hayFila Then

            ' Each column is looked up by name, so the procedure's column order does not matter
            ' here. Every name from nodo001 to nodo109 and nodo40 to nodo45 must be present, or
            ' SqlDataReader raises IndexOutOfRangeException. Each value is converted to String
            ' implicitly, with no IsDBNull check, so a null column goes through that conversion
            ' instead of being skipped as in Leer.
            _nodo001 = reader.Item("nodo001")
            _nodo002 = reader.Item("nodo002")
            _nodo003 = reader.Item("nodo003")
            _nodo004 = reader.Item("nodo004")
            _nodo005 = reader.Item("nodo005")
            _nodo006 = reader.Item("nodo006")
            _nodo007 = reader.Item("nodo007")
            _nodo008 = reader.Item("nodo008")
            _nodo009 = reader.Item("nodo009")
            _nodo010 = reader.Item("nodo010")
            _nodo011 = reader.Item("nodo011")
            _nodo012 = reader.Item("nodo012")
            _nodo013 = reader.Item("nodo013")
            _nodo014 = reader.Item("nodo014")
            _nodo015 = reader.Item("nodo015")
            _nodo016 = reader.Item("nodo016")
            _nodo017 = reader.Item("nodo017")
            _nodo018 = reader.Item("nodo018")
            _nodo019 = reader.Item("nodo019")
            ' Nodes from 020 on are read the same way, but only nodes up to 021 were reset to
            ' "False" before the query.
            _nodo020 = reader.Item("nodo020")
            _nodo021 = reader.Item("nodo021")
            _nodo022 = reader.Item("nodo022")
            _nodo023 = reader.Item("nodo023")
            _nodo024 = reader.Item("nodo024")
            _nodo025 = reader.Item("nodo025")
            _nodo026 = reader.Item("nodo026")
            _nodo027 = reader.Item("nodo027")
            _nodo028 = reader.Item("nodo028")
            _nodo029 = reader.Item("nodo029")
            _nodo030 = reader.Item("nodo030")
            _nodo031 = reader.Item("nodo031")
            _nodo032 = reader.Item("nodo032")
            _nodo033 = reader.Item("nodo033")
            _nodo034 = reader.Item("nodo034")
            _nodo035 = reader.Item("nodo035")
            _nodo036 = reader.Item("nodo036")
            _nodo037 = reader.Item("nodo037")
            _nodo038 = reader.Item("nodo038")
            _nodo039 = reader.Item("nodo039")
            _nodo040 = reader.Item("nodo040")
            _nodo041 = reader.Item("nodo041")
            _nodo042 = reader.Item("nodo042")
            _nodo043 = reader.Item("nodo043")
            _nodo044 = reader.Item("nodo044")
            _nodo045 = reader.Item("nodo045")
            _nodo046 = reader.Item("nodo046")
            _nodo047 = reader.Item("nodo047")
            _nodo048 = reader.Item("nodo048")
            _nodo049 = reader.Item("nodo049")
            _nodo050 = reader.Item("nodo050")
            _nodo051 = reader.Item("nodo051")
            _nodo052 = reader.Item("nodo052")
            _nodo053 = reader.Item("nodo053")
            _nodo054 = reader.Item("nodo054")
            _nodo055 = reader.Item("nodo055")
            _nodo056 = reader.Item("nodo056")
            _nodo057 = reader.Item("nodo057")
            _nodo058 = reader.Item("nodo058")
            _nodo059 = reader.Item("nodo059")
            _nodo060 = reader.Item("nodo060")
            _nodo061 = reader.Item("nodo061")
            _nodo062 = reader.Item("nodo062")
            _nodo063 = reader.Item("nodo063")
            _nodo064 = reader.Item("nodo064")
            _nodo065 = reader.Item("nodo065")
            _nodo066 = reader.Item("nodo066")
            _nodo067 = reader.Item("nodo067")
            _nodo068 = reader.Item("nodo068")
            _nodo069 = reader.Item("nodo069")
            _nodo070 = reader.Item("nodo070")
            _nodo071 = reader.Item("nodo071")
            _nodo072 = reader.Item("nodo072")
            _nodo073 = reader.Item("nodo073")
            _nodo074 = reader.Item("nodo074")
            _nodo075 = reader.Item("nodo075")
            _nodo076 = reader.Item("nodo076")
            ' From nodo077 onward, these fields are filled by this method alone; Leer leaves them
            ' untouched.
            _nodo077 = reader.Item("nodo077")
            _nodo078 = reader.Item("nodo078")
            _nodo079 = reader.Item("nodo079")
            _nodo080 = reader.Item("nodo080")
            _nodo081 = reader.Item("nodo081")
            _nodo082 = reader.Item("nodo082")
            _nodo083 = reader.Item("nodo083")
            _nodo084 = reader.Item("nodo084")
            _nodo085 = reader.Item("nodo085")
            _nodo086 = reader.Item("nodo086")
            _nodo087 = reader.Item("nodo087")
            _nodo088 = reader.Item("nodo088")
            _nodo089 = reader.Item("nodo089")
            _nodo090 = reader.Item("nodo090")
            _nodo091 = reader.Item("nodo091")
            _nodo092 = reader.Item("nodo092")
            _nodo093 = reader.Item("nodo093")
            _nodo094 = reader.Item("nodo094")
            _nodo095 = reader.Item("nodo095")
            _nodo096 = reader.Item("nodo096")
            _nodo097 = reader.Item("nodo097")
            _nodo098 = reader.Item("nodo098")
            _nodo099 = reader.Item("nodo099")
            _nodo100 = reader.Item("nodo100")
            _nodo101 = reader.Item("nodo101")
            _nodo102 = reader.Item("nodo102") '/* PROVEedor *** revisar inventario master
            _nodo103 = reader.Item("nodo103") '/* ALMACEN *** revisar inventario master
            _nodo104 = reader.Item("nodo104") '/* revisar inventario master
            _nodo105 = reader.Item("nodo105") '/* revisar inventario master rev
            _nodo106 = reader.Item("nodo106") '/* revisar inventario master salidas
            _nodo107 = reader.Item("nodo107") '/* revisar inventario master entradasr
            _nodo108 = reader.Item("nodo108") '/* revisar inventario master movimin
            'ADMIN PERFILES COMIENZA 
            _nodo109 = reader.Item("nodo109")
            ' These column names have no leading zero. nodo40 goes to _nodo40, a different field
            ' and column from the nodo040 read above into _nodo040.
            _nodo40 = reader.Item("nodo40")
            _nodo41 = reader.Item("nodo41")
            _nodo42 = reader.Item("nodo42")
            _nodo43 = reader.Item("nodo43")
            _nodo44 = reader.Item("nodo44")
            _nodo45 = reader.Item("nodo45")
        End If


        ' login is read after all the node columns and, unlike them, is guarded by IsDBNull, so a
        ' null login keeps the old _login.
        If hayFila Then

            If Not IsDBNull(reader.Item("login")) Then _login = Trim(reader.Item("login"))
            ' _isondatabase and the return value are set together so they always agree after a
            ' successful call.
            _isondatabase = True
            LeerPermisos = True
        Else
            ' On the no-row path, nodes 001 to 021 hold "False" from the reset above, and every
            ' other field keeps its earlier value.
            _isondatabase = False
            LeerPermisos = False
        End If
        Finally
        ' Runs when a row was found, when none was found, and when a column read throws.
        reader.Close()
        End Try
        ' Returns the value held in the function-name variable LeerPermisos, set by the If above.
        ' If an exception was raised inside the Try, this line is not reached.
        Return LeerPermisos
    End Function

    '---------------------------------------------------------------------------------------------------------------
End Class
