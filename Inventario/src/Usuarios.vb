Imports System.Data.SqlClient
''' <summary>
''' Holds one user's account fields, the permission flags of that user's profile and a few per-user
''' parameters. All database traffic goes through one BD object. Callers set login or perfil, call a
''' Leer method to load, change properties, then call the matching Grabar method. The two ondatabase
''' flags record whether the last read or save left a row in place, and that choice between UPDATE
''' and INSERT is why the read should come before the save.
''' </summary>
Public Class Usuarios
    ''' <summary>
    ''' Key of the usuarios row. Leer, the UPDATE branch of Grabar and Borrar all filter on login
    ''' equal to this value, so it must be set before any of them runs. Every query wraps it in a
    ''' quoted literal with single quotes doubled.
    ''' </summary>
    Private _login As String
    Private _nomusu As String
    Private _cargo As String
    ''' <summary>
    ''' Leer reads it back exactly as stored. Both branches of Grabar write it with a 0 placed in
    ''' front, so a codcen of 12 is sent as '012'.
    ''' </summary>
    Private _codcen As String
    Private _nomper As String
    ''' <summary>
    ''' Profile code. Leer copies it from the usuarios row, and Leer_Perfil, Grabar_Perfil and
    ''' Borrar_Perfil use it as the codigo key of InvPerfiles. Loading a user with Leer and then
    ''' calling Leer_Perfil therefore loads that user's own profile.
    ''' </summary>
    Private _perfil As String
    ''' <summary>
    ''' Loaded by Leer and saved by Grabar as a quoted string literal with single quotes doubled.
    ''' The value is stored in the form it holds here.
    ''' </summary>
    Private _clave As String

    Private _sishab As String
    ''' <summary>
    ''' Filled by leer_sucursalUsuario from priParametrosUsuario. A NULL column leaves the earlier
    ''' value in place. leer_parametrosUsuario copies whatever this holds into sucursal_usuario
    ''' without reading it again.
    ''' </summary>
    Private _sucursal As String

    ''' <summary>
    ''' The profile flags nodo001 to nodo109 start as "0". A profile saved by Grabar_Perfil without
    ''' a prior Leer_Perfil, or without explicit assignments, therefore writes '0' into each of
    ''' these columns. Leer_Perfil overwrites each one from the InvPerfiles column with the same
    ''' three-digit name.
    ''' </summary>
    Private _nodo001 As String = "0"
    Private _nodo002 As String = "0"
    Private _nodo003 As String = "0"
    Private _nodo004 As String = "0"
    Private _nodo005 As String = "0"
    Private _nodo006 As String = "0"
    Private _nodo007 As String = "0"
    Private _nodo008 As String = "0"
    Private _nodo009 As String = "0"
    Private _nodo010 As String = "0"
    Private _nodo011 As String = "0"
    Private _nodo012 As String = "0"
    Private _nodo013 As String = "0"
    Private _nodo014 As String = "0"
    Private _nodo015 As String = "0"
    Private _nodo016 As String = "0"
    Private _nodo017 As String = "0"
    Private _nodo018 As String = "0"
    Private _nodo019 As String = "0"
    Private _nodo020 As String = "0"
    Private _nodo021 As String = "0"
    Private _nodo022 As String = "0"
    Private _nodo023 As String = "0"
    Private _nodo024 As String = "0"
    Private _nodo025 As String = "0"
    Private _nodo026 As String = "0"
    Private _nodo027 As String = "0"
    Private _nodo028 As String = "0"
    Private _nodo029 As String = "0"
    Private _nodo030 As String = "0"
    Private _nodo031 As String = "0"
    Private _nodo032 As String = "0"
    Private _nodo033 As String = "0"
    Private _nodo034 As String = "0"
    Private _nodo035 As String = "0"
    Private _nodo036 As String = "0"
    Private _nodo037 As String = "0"
    Private _nodo038 As String = "0"
    Private _nodo039 As String = "0"
    Private _nodo040 As String = "0"
    Private _nodo041 As String = "0"
    Private _nodo042 As String = "0"
    Private _nodo043 As String = "0"
    Private _nodo044 As String = "0"
    Private _nodo045 As String = "0"
    Private _nodo046 As String = "0"
    Private _nodo047 As String = "0"
    Private _nodo048 As String = "0"
    Private _nodo049 As String = "0"
    Private _nodo050 As String = "0"
    Private _nodo051 As String = "0"
    Private _nodo052 As String = "0"
    Private _nodo053 As String = "0"
    Private _nodo054 As String = "0"
    Private _nodo055 As String = "0"
    Private _nodo056 As String = "0"
    Private _nodo057 As String = "0"
    Private _nodo058 As String = "0"
    Private _nodo059 As String = "0"
    Private _nodo060 As String = "0"
    Private _nodo061 As String = "0"
    Private _nodo062 As String = "0"
    Private _nodo063 As String = "0"
    Private _nodo064 As String = "0"
    Private _nodo065 As String = "0"
    Private _nodo066 As String = "0"
    Private _nodo067 As String = "0"
    Private _nodo068 As String = "0"
    Private _nodo069 As String = "0"
    Private _nodo070 As String = "0"
    Private _nodo071 As String = "0"
    Private _nodo072 As String = "0"
    Private _nodo073 As String = "0"
    Private _nodo074 As String = "0"
    Private _nodo075 As String = "0"
    Private _nodo076 As String = "0"
    Private _nodo077 As String = "0"
    Private _nodo078 As String = "0"
    Private _nodo079 As String = "0"
    Private _nodo080 As String = "0"
    Private _nodo081 As String = "0"
    Private _nodo082 As String = "0"
    Private _nodo083 As String = "0"
    Private _nodo084 As String = "0"
    Private _nodo085 As String = "0"
    Private _nodo086 As String = "0"
    Private _nodo087 As String = "0"
    Private _nodo088 As String = "0"
    Private _nodo089 As String = "0"
    Private _nodo090 As String = "0"
    Private _nodo091 As String = "0"
    Private _nodo092 As String = "0"
    Private _nodo093 As String = "0"
    Private _nodo094 As String = "0"
    Private _nodo095 As String = "0"
    Private _nodo096 As String = "0"
    Private _nodo097 As String = "0"
    Private _nodo098 As String = "0"
    Private _nodo099 As String = "0"
    Private _nodo100 As String = "0"
    Private _nodo101 As String = "0"
    Private _nodo102 As String = "0"
    Private _nodo103 As String = "0"
    Private _nodo104 As String = "0"
    Private _nodo105 As String = "0"
    Private _nodo106 As String = "0"
    Private _nodo107 As String = "0"
    Private _nodo108 As String = "0"
    Private _nodo109 As String = "0"
    ''' <summary>
    ''' nodo110 to nodo140 have no initial value, so they hold Nothing until assigned through their
    ''' properties. Leer_Perfil and Grabar_Perfil do not name these columns in their SQL, so the
    ''' values stay on this object.
    ''' </summary>
    Private _nodo110 As String
    Private _nodo111 As String
    Private _nodo112 As String
    Private _nodo113 As String
    Private _nodo114 As String
    Private _nodo115 As String
    Private _nodo116 As String
    Private _nodo117 As String
    Private _nodo118 As String
    Private _nodo119 As String
    Private _nodo120 As String
    Private _nodo121 As String
    Private _nodo122 As String
    Private _nodo123 As String
    Private _nodo124 As String
    Private _nodo125 As String
    Private _nodo126 As String
    Private _nodo127 As String
    Private _nodo128 As String
    Private _nodo129 As String
    Private _nodo130 As String
    Private _nodo131 As String
    Private _nodo132 As String
    Private _nodo133 As String
    Private _nodo134 As String
    Private _nodo135 As String
    Private _nodo136 As String
    Private _nodo137 As String
    Private _nodo138 As String
    Private _nodo139 As String
    Private _nodo140 As String
    ''' <summary>
    ''' These six are separate from _nodo040 to _nodo045. They map to columns named nodo40 to
    ''' nodo45, without the leading zero, and Leer_Perfil and Grabar_Perfil read and write both sets
    ''' side by side. Like the three-digit flags, they default to "0".
    ''' </summary>
    Private _nodo40 As String = "0"
    Private _nodo41 As String = "0"
    Private _nodo42 As String = "0"
    Private _nodo43 As String = "0"
    Private _nodo44 As String = "0"
    Private _nodo45 As String = "0"
    ''' <summary>
    ''' Data access object created once in the constructor. Every query in the class runs through
    ''' its obtenerDatos for readers or its EjecutarSQL for commands.
    ''' </summary>
    Private _bd As BD
    ''' <summary>
    ''' True when the usuarios row is taken to exist. Leer, Grabar and LeerUsuarioObusToken set it,
    ''' and Borrar clears it. Grabar issues an UPDATE when it is True and an INSERT when it is
    ''' False, so a fresh object that was never read inserts on its first save.
    ''' </summary>
    Private _isondatabase As Boolean
    ''' <summary>
    ''' Plays the same role for InvPerfiles as _isondatabase does for usuarios. Leer_Perfil and
    ''' Grabar_Perfil set it, and Borrar_Perfil clears it. It decides whether Grabar_Perfil updates
    ''' the row keyed by _perfil or inserts a new one.
    ''' </summary>
    Private _perfilondatabase As Boolean
    ''' <summary>
    ''' Starts at 0 as an Integer. leer_parametrosUsuario overwrites it only when the column is not
    ''' NULL, so a NULL keeps 0 or whatever an earlier call stored. _bodega follows the same rule.
    ''' </summary>
    Private _vendedor As Integer
    Private _bodega As Integer
    ''' <summary>
    ''' Only hands the connection string to BD; no query runs here. Every field stays at its
    ''' declared default until a Leer method or a property setter fills it.
    ''' </summary>
    Public Sub New(ByVal strCon As String)
        '                               Connection String to SQL SERVER
        _bd = New BD(strCon)
    End Sub

    ' Propiedades
    Public Property login() As String
        Get
            Return _login
        End Get
        Set(ByVal value As String)
            _login = value
        End Set
    End Property
    Public Property cargo() As String
        Get
            Return _cargo
        End Get
        Set(ByVal value As String)
            _cargo = value
        End Set
    End Property

    Public Property nomusu() As String
        Get
            Return _nomusu
        End Get
        Set(ByVal value As String)
            _nomusu = value
        End Set
    End Property
    Public Property nomper() As String
        Get
            Return _nomper
        End Get
        Set(ByVal value As String)
            _nomper = value
        End Set
    End Property
    Public Property codcen() As String
        Get
            Return _codcen
        End Get
        Set(ByVal value As String)
            _codcen = value
        End Set
    End Property
    ''' <summary>
    ''' Changing perfil leaves _perfilondatabase as it was. After a successful Leer_Perfil, a new
    ''' code followed by Grabar_Perfil updates the row whose codigo is the new code. If no such row
    ''' exists, nothing is changed.
    ''' </summary>
    Public Property perfil() As String
        Get
            Return _perfil
        End Get
        Set(ByVal value As String)
            _perfil = value
        End Set
    End Property
    ''' <summary>
    ''' Grabar writes this into the clave column of usuarios in both branches. Leer is the only
    ''' method here that refreshes it from the table.
    ''' </summary>
    Public Property clave() As String
        Get
            Return _clave
        End Get
        Set(ByVal value As String)
            _clave = value
        End Set
    End Property
    Public Property sishab() As String
        Get
            Return _sishab
        End Get
        Set(ByVal value As String)
            _sishab = value
        End Set
    End Property
    ''' <summary>
    ''' Assigning this only changes the field. No method in this class writes sucursal to a table,
    ''' and leer_parametrosUsuario copies the current value into sucursal_usuario.
    ''' </summary>
    Public Property sucursal() As String
        Get
            Return _sucursal
        End Get
        Set(ByVal value As String)
            _sucursal = value
        End Set
    End Property

    ''' <summary>
    ''' Each nodoNNN property is a plain get and set over its field. The values are strings because
    ''' Leer_Perfil fills them by implicit conversion from reader columns and Grabar_Perfil embeds
    ''' them as quoted literals. A value like 1 therefore travels as '1'.
    ''' </summary>
    Public Property nodo001() As String
        Get
            Return _nodo001
        End Get
        Set(ByVal value As String)
            _nodo001 = value
        End Set
    End Property
    Public Property nodo002() As String
        Get
            Return _nodo002
        End Get
        Set(ByVal value As String)
            _nodo002 = value
        End Set
    End Property
    Public Property nodo003() As String
        Get
            Return _nodo003
        End Get
        Set(ByVal value As String)
            _nodo003 = value
        End Set
    End Property
    Public Property nodo004() As String
        Get
            Return _nodo004
        End Get
        Set(ByVal value As String)
            _nodo004 = value
        End Set
    End Property
    Public Property nodo005() As String
        Get
            Return _nodo005
        End Get
        Set(ByVal value As String)
            _nodo005 = value
        End Set
    End Property
    Public Property nodo006() As String
        Get
            Return _nodo006
        End Get
        Set(ByVal value As String)
            _nodo006 = value
        End Set
    End Property
    Public Property nodo007() As String
        Get
            Return _nodo007
        End Get
        Set(ByVal value As String)
            _nodo007 = value
        End Set
    End Property
    Public Property nodo008() As String
        Get
            Return _nodo008
        End Get
        Set(ByVal value As String)
            _nodo008 = value
        End Set
    End Property
    Public Property nodo009() As String
        Get
            Return _nodo009
        End Get
        Set(ByVal value As String)
            _nodo009 = value
        End Set
    End Property
    Public Property nodo010() As String
        Get
            Return _nodo010
        End Get
        Set(ByVal value As String)
            _nodo010 = value
        End Set
    End Property
    Public Property nodo011() As String
        Get
            Return _nodo011
        End Get
        Set(ByVal value As String)
            _nodo011 = value
        End Set
    End Property
    Public Property nodo012() As String
        Get
            Return _nodo012
        End Get
        Set(ByVal value As String)
            _nodo012 = value
        End Set
    End Property
    Public Property nodo013() As String
        Get
            Return _nodo013
        End Get
        Set(ByVal value As String)
            _nodo013 = value
        End Set
    End Property
    Public Property nodo014() As String
        Get
            Return _nodo014
        End Get
        Set(ByVal value As String)
            _nodo014 = value
        End Set
    End Property
    Public Property nodo015() As String
        Get
            Return _nodo015
        End Get
        Set(ByVal value As String)
            _nodo015 = value
        End Set
    End Property
    Public Property nodo016() As String
        Get
            Return _nodo016
        End Get
        Set(ByVal value As String)
            _nodo016 = value
        End Set
    End Property
    Public Property nodo017() As String
        Get
            Return _nodo017
        End Get
        Set(ByVal value As String)
            _nodo017 = value
        End Set
    End Property
    Public Property nodo018() As String
        Get
            Return _nodo018
        End Get
        Set(ByVal value As String)
            _nodo018 = value
        End Set
    End Property
    Public Property nodo019() As String
        Get
            Return _nodo019
        End Get
        Set(ByVal value As String)
            _nodo019 = value
        End Set
    End Property
    Public Property nodo020() As String
        Get
            Return _nodo020
        End Get
        Set(ByVal value As String)
            _nodo020 = value
        End Set
    End Property
    Public Property nodo021() As String
        Get
            Return _nodo021
        End Get
        Set(ByVal value As String)
            _nodo021 = value
        End Set
    End Property
    Public Property nodo022() As String
        Get
            Return _nodo022
        End Get
        Set(ByVal value As String)
            _nodo022 = value
        End Set
    End Property
    Public Property nodo023() As String
        Get
            Return _nodo023
        End Get
        Set(ByVal value As String)
            _nodo023 = value
        End Set
    End Property
    Public Property nodo024() As String
        Get
            Return _nodo024
        End Get
        Set(ByVal value As String)
            _nodo024 = value
        End Set
    End Property
    Public Property nodo025() As String
        Get
            Return _nodo025
        End Get
        Set(ByVal value As String)
            _nodo025 = value
        End Set
    End Property
    Public Property nodo026() As String
        Get
            Return _nodo026
        End Get
        Set(ByVal value As String)
            _nodo026 = value
        End Set
    End Property
    Public Property nodo027() As String
        Get
            Return _nodo027
        End Get
        Set(ByVal value As String)
            _nodo027 = value
        End Set
    End Property
    Public Property nodo028() As String
        Get
            Return _nodo028
        End Get
        Set(ByVal value As String)
            _nodo028 = value
        End Set
    End Property
    Public Property nodo029() As String
        Get
            Return _nodo029
        End Get
        Set(ByVal value As String)
            _nodo029 = value
        End Set
    End Property
    Public Property nodo030() As String
        Get
            Return _nodo030
        End Get
        Set(ByVal value As String)
            _nodo030 = value
        End Set
    End Property
    Public Property nodo031() As String
        Get
            Return _nodo031
        End Get
        Set(ByVal value As String)
            _nodo031 = value
        End Set
    End Property
    Public Property nodo032() As String
        Get
            Return _nodo032
        End Get
        Set(ByVal value As String)
            _nodo032 = value
        End Set
    End Property
    Public Property nodo033() As String
        Get
            Return _nodo033
        End Get
        Set(ByVal value As String)
            _nodo033 = value
        End Set
    End Property
    Public Property nodo034() As String
        Get
            Return _nodo034
        End Get
        Set(ByVal value As String)
            _nodo034 = value
        End Set
    End Property
    Public Property nodo035() As String
        Get
            Return _nodo035
        End Get
        Set(ByVal value As String)
            _nodo035 = value
        End Set
    End Property
    Public Property nodo036() As String
        Get
            Return _nodo036
        End Get
        Set(ByVal value As String)
            _nodo036 = value
        End Set
    End Property
    Public Property nodo037() As String
        Get
            Return _nodo037
        End Get
        Set(ByVal value As String)
            _nodo037 = value
        End Set
    End Property
    Public Property nodo038() As String
        Get
            Return _nodo038
        End Get
        Set(ByVal value As String)
            _nodo038 = value
        End Set
    End Property
    Public Property nodo039() As String
        Get
            Return _nodo039
        End Get
        Set(ByVal value As String)
            _nodo039 = value
        End Set
    End Property
    Public Property nodo040() As String
        Get
            Return _nodo040
        End Get
        Set(ByVal value As String)
            _nodo040 = value
        End Set
    End Property
    Public Property nodo041() As String
        Get
            Return _nodo041
        End Get
        Set(ByVal value As String)
            _nodo041 = value
        End Set
    End Property
    Public Property nodo042() As String
        Get
            Return _nodo042
        End Get
        Set(ByVal value As String)
            _nodo042 = value
        End Set
    End Property
    Public Property nodo043() As String
        Get
            Return _nodo043
        End Get
        Set(ByVal value As String)
            _nodo043 = value
        End Set
    End Property
    Public Property nodo044() As String
        Get
            Return _nodo044
        End Get
        Set(ByVal value As String)
            _nodo044 = value
        End Set
    End Property
    Public Property nodo045() As String
        Get
            Return _nodo045
        End Get
        Set(ByVal value As String)
            _nodo045 = value
        End Set
    End Property
    Public Property nodo046() As String
        Get
            Return _nodo046
        End Get
        Set(ByVal value As String)
            _nodo046 = value
        End Set
    End Property
    Public Property nodo047() As String
        Get
            Return _nodo047
        End Get
        Set(ByVal value As String)
            _nodo047 = value
        End Set
    End Property
    Public Property nodo048() As String
        Get
            Return _nodo048
        End Get
        Set(ByVal value As String)
            _nodo048 = value
        End Set
    End Property
    Public Property nodo049() As String
        Get
            Return _nodo049
        End Get
        Set(ByVal value As String)
            _nodo049 = value
        End Set
    End Property
    Public Property nodo050() As String
        Get
            Return _nodo050
        End Get
        Set(ByVal value As String)
            _nodo050 = value
        End Set
    End Property
    Public Property nodo051() As String
        Get
            Return _nodo051
        End Get
        Set(ByVal value As String)
            _nodo051 = value
        End Set
    End Property
    Public Property nodo052() As String
        Get
            Return _nodo052
        End Get
        Set(ByVal value As String)
            _nodo052 = value
        End Set
    End Property
    Public Property nodo053() As String
        Get
            Return _nodo053
        End Get
        Set(ByVal value As String)
            _nodo053 = value
        End Set
    End Property
    Public Property nodo054() As String
        Get
            Return _nodo054
        End Get
        Set(ByVal value As String)
            _nodo054 = value
        End Set
    End Property
    Public Property nodo055() As String
        Get
            Return _nodo055
        End Get
        Set(ByVal value As String)
            _nodo055 = value
        End Set
    End Property
    Public Property nodo056() As String
        Get
            Return _nodo056
        End Get
        Set(ByVal value As String)
            _nodo056 = value
        End Set
    End Property
    Public Property nodo057() As String
        Get
            Return _nodo057
        End Get
        Set(ByVal value As String)
            _nodo057 = value
        End Set
    End Property
    Public Property nodo058() As String
        Get
            Return _nodo058
        End Get
        Set(ByVal value As String)
            _nodo058 = value
        End Set
    End Property
    Public Property nodo059() As String
        Get
            Return _nodo059
        End Get
        Set(ByVal value As String)
            _nodo059 = value
        End Set
    End Property
    Public Property nodo060() As String
        Get
            Return _nodo060
        End Get
        Set(ByVal value As String)
            _nodo060 = value
        End Set
    End Property
    Public Property nodo061() As String
        Get
            Return _nodo061
        End Get
        Set(ByVal value As String)
            _nodo061 = value
        End Set
    End Property
    Public Property nodo062() As String
        Get
            Return _nodo062
        End Get
        Set(ByVal value As String)
            _nodo062 = value
        End Set
    End Property
    Public Property nodo063() As String
        Get
            Return _nodo063
        End Get
        Set(ByVal value As String)
            _nodo063 = value
        End Set
    End Property
    Public Property nodo064() As String
        Get
            Return _nodo064
        End Get
        Set(ByVal value As String)
            _nodo064 = value
        End Set
    End Property
    Public Property nodo065() As String
        Get
            Return _nodo065
        End Get
        Set(ByVal value As String)
            _nodo065 = value
        End Set
    End Property
    Public Property nodo066() As String
        Get
            Return _nodo066
        End Get
        Set(ByVal value As String)
            _nodo066 = value
        End Set
    End Property
    Public Property nodo067() As String
        Get
            Return _nodo067
        End Get
        Set(ByVal value As String)
            _nodo067 = value
        End Set
    End Property
    Public Property nodo068() As String
        Get
            Return _nodo068
        End Get
        Set(ByVal value As String)
            _nodo068 = value
        End Set
    End Property
    Public Property nodo069() As String
        Get
            Return _nodo069
        End Get
        Set(ByVal value As String)
            _nodo069 = value
        End Set
    End Property
    Public Property nodo070() As String
        Get
            Return _nodo070
        End Get
        Set(ByVal value As String)
            _nodo070 = value
        End Set
    End Property
    Public Property nodo071() As String
        Get
            Return _nodo071
        End Get
        Set(ByVal value As String)
            _nodo071 = value
        End Set
    End Property
    Public Property nodo072() As String
        Get
            Return _nodo072
        End Get
        Set(ByVal value As String)
            _nodo072 = value
        End Set
    End Property
    Public Property nodo073() As String
        Get
            Return _nodo073
        End Get
        Set(ByVal value As String)
            _nodo073 = value
        End Set
    End Property
    Public Property nodo074() As String
        Get
            Return _nodo074
        End Get
        Set(ByVal value As String)
            _nodo074 = value
        End Set
    End Property
    Public Property nodo075() As String
        Get
            Return _nodo075
        End Get
        Set(ByVal value As String)
            _nodo075 = value
        End Set
    End Property
    Public Property nodo076() As String
        Get
            Return _nodo076
        End Get
        Set(ByVal value As String)
            _nodo076 = value
        End Set
    End Property
    Public Property nodo077() As String
        Get
            Return _nodo077
        End Get
        Set(ByVal value As String)
            _nodo077 = value
        End Set
    End Property
    Public Property nodo078() As String
        Get
            Return _nodo078
        End Get
        Set(ByVal value As String)
            _nodo078 = value
        End Set
    End Property
    Public Property nodo079() As String
        Get
            Return _nodo079
        End Get
        Set(ByVal value As String)
            _nodo079 = value
        End Set
    End Property
    Public Property nodo080() As String
        Get
            Return _nodo080
        End Get
        Set(ByVal value As String)
            _nodo080 = value
        End Set
    End Property
    Public Property nodo081() As String
        Get
            Return _nodo081
        End Get
        Set(ByVal value As String)
            _nodo081 = value
        End Set
    End Property
    Public Property nodo082() As String
        Get
            Return _nodo082
        End Get
        Set(ByVal value As String)
            _nodo082 = value
        End Set
    End Property
    Public Property nodo083() As String
        Get
            Return _nodo083
        End Get
        Set(ByVal value As String)
            _nodo083 = value
        End Set
    End Property
    Public Property nodo084() As String
        Get
            Return _nodo084
        End Get
        Set(ByVal value As String)
            _nodo084 = value
        End Set
    End Property
    Public Property nodo085() As String
        Get
            Return _nodo085
        End Get
        Set(ByVal value As String)
            _nodo085 = value
        End Set
    End Property
    Public Property nodo086() As String
        Get
            Return _nodo086
        End Get
        Set(ByVal value As String)
            _nodo086 = value
        End Set
    End Property
    Public Property nodo087() As String
        Get
            Return _nodo087
        End Get
        Set(ByVal value As String)
            _nodo087 = value
        End Set
    End Property
    Public Property nodo088() As String
        Get
            Return _nodo088
        End Get
        Set(ByVal value As String)
            _nodo088 = value
        End Set
    End Property
    Public Property nodo089() As String
        Get
            Return _nodo089
        End Get
        Set(ByVal value As String)
            _nodo089 = value
        End Set
    End Property
    Public Property nodo090() As String
        Get
            Return _nodo090
        End Get
        Set(ByVal value As String)
            _nodo090 = value
        End Set
    End Property
    Public Property nodo091() As String
        Get
            Return _nodo091
        End Get
        Set(ByVal value As String)
            _nodo091 = value
        End Set
    End Property
    Public Property nodo092() As String
        Get
            Return _nodo092
        End Get
        Set(ByVal value As String)
            _nodo092 = value
        End Set
    End Property
    Public Property nodo093() As String
        Get
            Return _nodo093
        End Get
        Set(ByVal value As String)
            _nodo093 = value
        End Set
    End Property
    Public Property nodo094() As String
        Get
            Return _nodo094
        End Get
        Set(ByVal value As String)
            _nodo094 = value
        End Set
    End Property
    Public Property nodo095() As String
        Get
            Return _nodo095
        End Get
        Set(ByVal value As String)
            _nodo095 = value
        End Set
    End Property
    Public Property nodo096() As String
        Get
            Return _nodo096
        End Get
        Set(ByVal value As String)
            _nodo096 = value
        End Set
    End Property
    Public Property nodo097() As String
        Get
            Return _nodo097
        End Get
        Set(ByVal value As String)
            _nodo097 = value
        End Set
    End Property
    Public Property nodo098() As String
        Get
            Return _nodo098
        End Get
        Set(ByVal value As String)
            _nodo098 = value
        End Set
    End Property
    Public Property nodo099() As String
        Get
            Return _nodo099
        End Get
        Set(ByVal value As String)
            _nodo099 = value
        End Set
    End Property
    Public Property nodo100() As String
        Get
            Return _nodo100
        End Get
        Set(ByVal value As String)
            _nodo100 = value
        End Set
    End Property
    Public Property nodo101() As String
        Get
            Return _nodo101
        End Get
        Set(ByVal value As String)
            _nodo101 = value
        End Set
    End Property
    Public Property nodo102() As String
        Get
            Return _nodo102
        End Get
        Set(ByVal value As String)
            _nodo102 = value
        End Set
    End Property
    Public Property nodo103() As String
        Get
            Return _nodo103
        End Get
        Set(ByVal value As String)
            _nodo103 = value
        End Set
    End Property
    Public Property nodo104() As String
        Get
            Return _nodo104
        End Get
        Set(ByVal value As String)
            _nodo104 = value
        End Set
    End Property
    Public Property nodo105() As String
        Get
            Return _nodo105
        End Get
        Set(ByVal value As String)
            _nodo105 = value
        End Set
    End Property
    Public Property nodo106() As String
        Get
            Return _nodo106
        End Get
        Set(ByVal value As String)
            _nodo106 = value
        End Set
    End Property
    Public Property nodo107() As String
        Get
            Return _nodo107
        End Get
        Set(ByVal value As String)
            _nodo107 = value
        End Set
    End Property
    Public Property nodo108() As String
        Get
            Return _nodo108
        End Get
        Set(ByVal value As String)
            _nodo108 = value
        End Set
    End Property
    Public Property nodo109() As String
        Get
            Return _nodo109
        End Get
        Set(ByVal value As String)
            _nodo109 = value
        End Set
    End Property
    ''' <summary>
    ''' From nodo110 on, the properties only carry values in memory. Their fields start as Nothing,
    ''' and the profile queries in this class neither fill nor save them.
    ''' </summary>
    Public Property nodo110() As String
        Get
            Return _nodo110
        End Get
        Set(ByVal value As String)
            _nodo110 = value
        End Set
    End Property
    Public Property nodo111() As String
        Get
            Return _nodo111
        End Get
        Set(ByVal value As String)
            _nodo111 = value
        End Set
    End Property
    Public Property nodo112() As String
        Get
            Return _nodo112
        End Get
        Set(ByVal value As String)
            _nodo112 = value
        End Set
    End Property
    Public Property nodo113() As String
        Get
            Return _nodo113
        End Get
        Set(ByVal value As String)
            _nodo113 = value
        End Set
    End Property
    Public Property nodo114() As String
        Get
            Return _nodo114
        End Get
        Set(ByVal value As String)
            _nodo114 = value
        End Set
    End Property
    Public Property nodo115() As String
        Get
            Return _nodo115
        End Get
        Set(ByVal value As String)
            _nodo115 = value
        End Set
    End Property
    Public Property nodo116() As String
        Get
            Return _nodo116
        End Get
        Set(ByVal value As String)
            _nodo116 = value
        End Set
    End Property
    Public Property nodo117() As String
        Get
            Return _nodo117
        End Get
        Set(ByVal value As String)
            _nodo117 = value
        End Set
    End Property
    Public Property nodo118() As String
        Get
            Return _nodo118
        End Get
        Set(ByVal value As String)
            _nodo118 = value
        End Set
    End Property
    Public Property nodo119() As String
        Get
            Return _nodo119
        End Get
        Set(ByVal value As String)
            _nodo119 = value
        End Set
    End Property
    Public Property nodo120() As String
        Get
            Return _nodo120
        End Get
        Set(ByVal value As String)
            _nodo120 = value
        End Set
    End Property
    Public Property nodo121() As String
        Get
            Return _nodo121
        End Get
        Set(ByVal value As String)
            _nodo121 = value
        End Set
    End Property
    Public Property nodo122() As String
        Get
            Return _nodo122
        End Get
        Set(ByVal value As String)
            _nodo122 = value
        End Set
    End Property
    Public Property nodo123() As String
        Get
            Return _nodo123
        End Get
        Set(ByVal value As String)
            _nodo123 = value
        End Set
    End Property
    Public Property nodo124() As String
        Get
            Return _nodo124
        End Get
        Set(ByVal value As String)
            _nodo124 = value
        End Set
    End Property
    Public Property nodo125() As String
        Get
            Return _nodo125
        End Get
        Set(ByVal value As String)
            _nodo125 = value
        End Set
    End Property
    Public Property nodo126() As String
        Get
            Return _nodo126
        End Get
        Set(ByVal value As String)
            _nodo126 = value
        End Set
    End Property
    Public Property nodo127() As String
        Get
            Return _nodo127
        End Get
        Set(ByVal value As String)
            _nodo127 = value
        End Set
    End Property
    Public Property nodo128() As String
        Get
            Return _nodo128
        End Get
        Set(ByVal value As String)
            _nodo128 = value
        End Set
    End Property
    Public Property nodo129() As String
        Get
            Return _nodo129
        End Get
        Set(ByVal value As String)
            _nodo129 = value
        End Set
    End Property
    Public Property nodo130() As String
        Get
            Return _nodo130
        End Get
        Set(ByVal value As String)
            _nodo130 = value
        End Set
    End Property
    Public Property nodo131() As String
        Get
            Return _nodo131
        End Get
        Set(ByVal value As String)
            _nodo131 = value
        End Set
    End Property
    Public Property nodo132() As String
        Get
            Return _nodo132
        End Get
        Set(ByVal value As String)
            _nodo132 = value
        End Set
    End Property
    Public Property nodo133() As String
        Get
            Return _nodo133
        End Get
        Set(ByVal value As String)
            _nodo133 = value
        End Set
    End Property
    Public Property nodo134() As String
        Get
            Return _nodo134
        End Get
        Set(ByVal value As String)
            _nodo134 = value
        End Set
    End Property
    Public Property nodo135() As String
        Get
            Return _nodo135
        End Get
        Set(ByVal value As String)
            _nodo135 = value
        End Set
    End Property
    Public Property nodo136() As String
        Get
            Return _nodo136
        End Get
        Set(ByVal value As String)
            _nodo136 = value
        End Set
    End Property
    Public Property nodo137() As String
        Get
            Return _nodo137
        End Get
        Set(ByVal value As String)
            _nodo137 = value
        End Set
    End Property
    Public Property nodo138() As String
        Get
            Return _nodo138
        End Get
        Set(ByVal value As String)
            _nodo138 = value
        End Set
    End Property
    Public Property nodo139() As String
        Get
            Return _nodo139
        End Get
        Set(ByVal value As String)
            _nodo139 = value
        End Set
    End Property
    Public Property nodo140() As String
        Get
            Return _nodo140
        End Get
        Set(ByVal value As String)
            _nodo140 = value
        End Set
    End Property
    ''' <summary>
    ''' Filled by leer_parametrosUsuario when the priParametrosUsuario row has a non-NULL vendedor.
    ''' No method here writes it back.
    ''' </summary>
    Public Property vendedor() As Integer
        Get
            Return _vendedor
        End Get
        Set(ByVal value As Integer)
            _vendedor = value
        End Set
    End Property
    ''' <summary>
    ''' Filled by leer_parametrosUsuario under the same non-NULL rule as vendedor. Like vendedor,
    ''' nothing in this class saves it.
    ''' </summary>
    Public Property bodega() As Integer
        Get
            Return _bodega
        End Get
        Set(ByVal value As Integer)
            _bodega = value
        End Set
    End Property

    ''' <summary>
    ''' nodo40 to nodo45 are distinct from nodo040 to nodo045. A caller setting one name does not
    ''' change the other, and Grabar_Perfil writes each to its own column.
    ''' </summary>
    Public Property nodo40() As String
        Get
            Return _nodo40
        End Get
        Set(ByVal value As String)
            _nodo40 = value
        End Set
    End Property
    Public Property nodo41() As String
        Get
            Return _nodo41
        End Get
        Set(ByVal value As String)
            _nodo41 = value
        End Set
    End Property
    Public Property nodo42() As String
        Get
            Return _nodo42
        End Get
        Set(ByVal value As String)
            _nodo42 = value
        End Set
    End Property
    Public Property nodo43() As String
        Get
            Return _nodo43
        End Get
        Set(ByVal value As String)
            _nodo43 = value
        End Set
    End Property
    Public Property nodo44() As String
        Get
            Return _nodo44
        End Get
        Set(ByVal value As String)
            _nodo44 = value
        End Set
    End Property
    Public Property nodo45() As String
        Get
            Return _nodo45
        End Get
        Set(ByVal value As String)
            _nodo45 = value
        End Set
    End Property

    ''' <summary>
    ''' Filled only by LeerUsuarioObusToken from the host column. A NULL host, a missing row or an
    ''' empty login_id leaves the previous value untouched.
    ''' </summary>
    Private _hostObus As String
    Public Property hostObus As String
        Get
            Return _hostObus
        End Get
        Set(value As String)
            _hostObus = value
        End Set
    End Property
    ' Metodos 

    Public Function Leer() As Boolean

        Dim strSQL As String
        ' Selects every column of usuarios for the row whose login equals _login. Single quotes
        ' are doubled, so a login of O'Hara becomes 'O''Hara' inside the literal. The function
        ' returns the same value it stores in _isondatabase.
        strSQL = " SELECT * FROM usuarios "
        strSQL = strSQL & "WHERE login = '" & Replace(_login, "'", "''") & "'"
        ' Only one Read is made, so if several rows shared a login, only the first one returned
        ' would be loaded.
        Dim dr As SqlDataReader = _bd.obtenerDatos(strSQL)

        ' A hit copies five columns into the fields. A miss only clears the flag and leaves
        ' earlier field values in place, so callers should check the return value before trusting
        ' the fields. A NULL in any copied column raises a conversion error, since this method
        ' does not test IsDBNull.
        If dr.Read() Then
            _nomusu = dr("nomusu")
            _cargo = dr("cargo")
            _codcen = dr("codcen")
            _perfil = dr("perfil")
            _clave = dr("clave".Trim)
            _isondatabase = True
            Leer = True
        Else
            _isondatabase = False
            Leer = False
        End If

        ' Reached on both branches, so the reader is closed whether or not a row was found.
        dr.Close()

    End Function

    ''' <summary>
    ''' Loads the InvPerfiles row whose codigo equals _perfil, so Leer or an explicit perfil
    ''' assignment must come first. On a hit it copies nombre into _nomper and 115 flag columns into
    ''' their fields: nodo001 to nodo109 plus nodo40 to nodo45. It then sets _perfilondatabase. On a
    ''' miss the fields keep their current values and only the flag is cleared.
    ''' </summary>
    Public Function Leer_Perfil() As Boolean

        Dim strSQL As String
        strSQL = " SELECT * FROM InvPerfiles "
        ' The profile code is quoted with single quotes doubled, like every key in this class. An
        ' empty perfil produces codigo = '' and normally finds no row.
        strSQL = strSQL & "WHERE codigo = '" & Replace(_perfil, "'", "''") & "'"
        Dim dr As SqlDataReader = _bd.obtenerDatos(strSQL)

        If dr.Read() Then
            ' nombre becomes the profile name that Grabar_Perfil later writes back in both its
            ' UPDATE and INSERT forms.
            _nomper = dr("nombre")

            ' Each column is converted implicitly to String. A NULL raises a conversion error, and
            ' a name the reader does not have raises an error from the reader. Any flag added to
            ' this list must exist as a column in InvPerfiles.
            _nodo001 = dr("nodo001")
            _nodo002 = dr("nodo002")
            _nodo003 = dr("nodo003")
            _nodo004 = dr("nodo004")
            _nodo005 = dr("nodo005")
            _nodo006 = dr("nodo006")
            _nodo007 = dr("nodo007")
            _nodo008 = dr("nodo008")
            _nodo009 = dr("nodo009")
            _nodo010 = dr("nodo010")
            _nodo011 = dr("nodo011")
            _nodo012 = dr("nodo012")
            _nodo013 = dr("nodo013")
            _nodo014 = dr("nodo014")
            _nodo015 = dr("nodo015")
            _nodo016 = dr("nodo016")
            _nodo017 = dr("nodo017")
            _nodo018 = dr("nodo018")
            _nodo019 = dr("nodo019")
            _nodo020 = dr("nodo020")
            _nodo021 = dr("nodo021")
            _nodo022 = dr("nodo022")
            _nodo023 = dr("nodo023")
            _nodo024 = dr("nodo024")
            _nodo025 = dr("nodo025")
            _nodo026 = dr("nodo026")
            _nodo027 = dr("nodo027")
            _nodo028 = dr("nodo028")
            _nodo029 = dr("nodo029")
            _nodo030 = dr("nodo030")
            _nodo031 = dr("nodo031")
            _nodo032 = dr("nodo032")
            _nodo033 = dr("nodo033")
            _nodo034 = dr("nodo034")
            _nodo035 = dr("nodo035")
            _nodo036 = dr("nodo036")
            _nodo037 = dr("nodo037")
            _nodo038 = dr("nodo038")
            _nodo039 = dr("nodo039")
            _nodo040 = dr("nodo040")
            _nodo041 = dr("nodo041")
            _nodo042 = dr("nodo042")
            _nodo043 = dr("nodo043")
            _nodo044 = dr("nodo044")
            _nodo045 = dr("nodo045")
            _nodo046 = dr("nodo046")
            _nodo047 = dr("nodo047")
            _nodo048 = dr("nodo048")
            _nodo049 = dr("nodo049")
            _nodo050 = dr("nodo050")
            _nodo051 = dr("nodo051")
            _nodo052 = dr("nodo052")
            _nodo053 = dr("nodo053")
            _nodo054 = dr("nodo054")
            _nodo055 = dr("nodo055")
            _nodo056 = dr("nodo056")
            _nodo057 = dr("nodo057")
            _nodo058 = dr("nodo058")
            _nodo059 = dr("nodo059")
            _nodo060 = dr("nodo060")
            _nodo061 = dr("nodo061")
            _nodo062 = dr("nodo062")
            _nodo063 = dr("nodo063")
            _nodo064 = dr("nodo064")
            _nodo065 = dr("nodo065")
            _nodo066 = dr("nodo066")
            _nodo067 = dr("nodo067")
            _nodo068 = dr("nodo068")
            _nodo069 = dr("nodo069")
            _nodo070 = dr("nodo070")
            _nodo071 = dr("nodo071")
            _nodo072 = dr("nodo072")
            _nodo073 = dr("nodo073")
            _nodo074 = dr("nodo074")
            _nodo075 = dr("nodo075")
            _nodo076 = dr("nodo076")
            _nodo077 = dr("nodo077")
            _nodo078 = dr("nodo078")
            _nodo079 = dr("nodo079")
            _nodo080 = dr("nodo080")
            _nodo081 = dr("nodo081")
            _nodo082 = dr("nodo082")
            _nodo083 = dr("nodo083")
            _nodo084 = dr("nodo084")
            _nodo085 = dr("nodo085")
            _nodo086 = dr("nodo086")
            _nodo087 = dr("nodo087")
            _nodo088 = dr("nodo088")
            _nodo089 = dr("nodo089")
            _nodo090 = dr("nodo090")
            _nodo091 = dr("nodo091")
            _nodo092 = dr("nodo092")
            _nodo093 = dr("nodo093")
            _nodo094 = dr("nodo094")
            _nodo095 = dr("nodo095")
            _nodo096 = dr("nodo096")
            _nodo097 = dr("nodo097")
            _nodo098 = dr("nodo098")
            _nodo099 = dr("nodo099")
            _nodo100 = dr("nodo100")
            _nodo101 = dr("nodo101")
            _nodo102 = dr("nodo102")
            _nodo103 = dr("nodo103")
            _nodo104 = dr("nodo104")
            _nodo105 = dr("nodo105")
            _nodo106 = dr("nodo106")
            _nodo107 = dr("nodo107")
            _nodo108 = dr("nodo108")
            _nodo109 = dr("nodo109")
            ' These read the columns without the leading zero and are independent of the nodo040
            ' to nodo045 assignments above. A profile can hold different values under, for
            ' example, nodo40 and nodo040.
            _nodo40 = dr("nodo40")
            _nodo41 = dr("nodo41")
            _nodo42 = dr("nodo42")
            _nodo43 = dr("nodo43")
            _nodo44 = dr("nodo44")
            _nodo45 = dr("nodo45")
            _perfilondatabase = True
            ' The return value mirrors _perfilondatabase. True means the fields now reflect the
            ' table, and False means they still hold whatever they held before the call.
            Leer_Perfil = True
        Else
            _perfilondatabase = False
            Leer_Perfil = False
        End If

        dr.Close()

    End Function

    ''' <summary>
    ''' Saves the account fields to usuarios and returns True whenever EjecutarSQL comes back. If
    ''' _isondatabase is True, it rewrites nomusu, cargo, codcen, perfil and clave for the row
    ''' matching login. Otherwise it inserts a new row with all six columns. Either way the flag
    ''' becomes True afterwards, so a second call on the same object sends an UPDATE.
    ''' </summary>
    Public Function Grabar() As Boolean
        Dim strSQL As String
        ' This flag is set by the latest Leer, Grabar, Borrar or LeerUsuarioObusToken. The order
        ' of calls on this object, not the table contents, decides which statement is built.
        If _isondatabase Then
            strSQL = " UPDATE usuarios "
            strSQL = strSQL & " SET    nomusu" & "      = '" & Replace(_nomusu, "'", "''") & "'"
            strSQL = strSQL & "        ,cargo" & "      = '" & Replace(_cargo, "'", "''") & "'"
            ' The opening literal ends in '0, so a 0 is prepended to codcen. With codcen 7 the
            ' fragment reads ,codcen = '07'. The INSERT branch below builds the value the same
            ' way.
            strSQL = strSQL & "        ,codcen" & "     = '0" & Replace(_codcen, "'", "''") & "'"
            strSQL = strSQL & "        ,perfil" & "     = '" & Replace(_perfil, "'", "''") & "'"
            strSQL = strSQL & "        ,clave" & "      = '" & Replace(_clave, "'", "''") & "'"
            ' The row is found by login, so this statement cannot change a user's login. Renaming
            ' would need a separate DELETE and INSERT through Borrar and Grabar.
            strSQL = strSQL & " WHERE  login = '" & Replace(_login, "'", "''") & "'"
        Else
            ' The column list and the VALUES list share one order: login, nomusu, cargo, codcen,
            ' perfil, clave. Any new column needs a matching entry at the same position in both.
            strSQL = " INSERT INTO Usuarios ("
            strSQL += "  login "
            strSQL += ", nomusu"
            strSQL += ", cargo"
            strSQL += ", codcen"
            strSQL += ", perfil"
            strSQL += ", clave"
            strSQL += ")"
            strSQL = strSQL & " VALUES ( '" & Replace(_login, "'", "''") & "'"
            strSQL = strSQL & "         ,'" & Replace(_nomusu, "'", "''") & "'"
            strSQL = strSQL & "         ,'" & Replace(_cargo, "'", "''") & "'"
            strSQL = strSQL & "         ,'0" & Replace(_codcen, "'", "''") & "'"
            strSQL = strSQL & "         ,'" & Replace(_perfil, "'", "''") & "'"
            strSQL = strSQL & "         ,'" & Replace(_clave, "'", "''") & "'"
            strSQL += " )"
        End If

        ' The result of EjecutarSQL is not inspected. The flag below is set and True returned as
        ' soon as the call returns.
        _bd.EjecutarSQL(strSQL, False, True)
        _isondatabase = True
        Return True
    End Function

    ''' <summary>
    ''' Saves the profile name and its 115 flags to InvPerfiles and returns True once EjecutarSQL
    ''' returns. _perfilondatabase chooses between updating the row whose codigo is _perfil and
    ''' inserting a new one, and it is set to True afterwards. Flag fields never loaded or assigned
    ''' are written as their default "0".
    ''' </summary>
    Public Function Grabar_Perfil() As Boolean

        Dim strSQL As String
        If _perfilondatabase Then
            strSQL = " UPDATE InvPerfiles "
            strSQL = strSQL & " SET     " & "nombre" & " = '" & Replace(_nomper, "'", "''") & "'"

            ' From here each fragment ends right after the opening quote of its own value. The
            ' next fragment starts with the quote that closes it, and the WHERE fragment supplies
            ' the last closing quote. With nodo001 = 1 and nodo002 = 0 the text reads ,nodo001=
            ' '1'        ,nodo002= '0' and so on. Adding or removing a line must keep this
            ' pattern, or the quotes fall out of step.
            strSQL = strSQL & "        ,nodo001" & "= '" & Replace(_nodo001, "'", "''")
            strSQL = strSQL & "'        ,nodo002" & "= '" & Replace(_nodo002, "'", "''")
            strSQL = strSQL & "'        ,nodo003" & "= '" & Replace(_nodo003, "'", "''")
            strSQL = strSQL & "'        ,nodo004" & "= '" & Replace(_nodo004, "'", "''")
            strSQL = strSQL & "'        ,nodo005" & "= '" & Replace(_nodo005, "'", "''")
            strSQL = strSQL & "'        ,nodo006" & "= '" & Replace(_nodo006, "'", "''")
            strSQL = strSQL & "'        ,nodo007" & "= '" & Replace(_nodo007, "'", "''")
            strSQL = strSQL & "'        ,nodo008" & "= '" & Replace(_nodo008, "'", "''")
            strSQL = strSQL & "'        ,nodo009" & "= '" & Replace(_nodo009, "'", "''")
            strSQL = strSQL & "'        ,nodo010" & "= '" & Replace(_nodo010, "'", "''")
            strSQL = strSQL & "'        ,nodo011" & "= '" & Replace(_nodo011, "'", "''")
            strSQL = strSQL & "'        ,nodo012" & "= '" & Replace(_nodo012, "'", "''")
            strSQL = strSQL & "'        ,nodo013" & "= '" & Replace(_nodo013, "'", "''")
            strSQL = strSQL & "'        ,nodo014" & "= '" & Replace(_nodo014, "'", "''")
            strSQL = strSQL & "'        ,nodo015" & "= '" & Replace(_nodo015, "'", "''")
            strSQL = strSQL & "'        ,nodo016" & "= '" & Replace(_nodo016, "'", "''")
            strSQL = strSQL & "'        ,nodo017" & "= '" & Replace(_nodo017, "'", "''")
            strSQL = strSQL & "'        ,nodo018" & "= '" & Replace(_nodo018, "'", "''")
            strSQL = strSQL & "'        ,nodo019" & "= '" & Replace(_nodo019, "'", "''")
            strSQL = strSQL & "'        ,nodo020" & "= '" & Replace(_nodo020, "'", "''")
            strSQL = strSQL & "'        ,nodo021" & "= '" & Replace(_nodo021, "'", "''")
            strSQL = strSQL & "'        ,nodo022" & "= '" & Replace(_nodo022, "'", "''")
            strSQL = strSQL & "'        ,nodo023" & "= '" & Replace(_nodo023, "'", "''")
            strSQL = strSQL & "'        ,nodo024" & "= '" & Replace(_nodo024, "'", "''")
            strSQL = strSQL & "'        ,nodo025" & "= '" & Replace(_nodo025, "'", "''")
            strSQL = strSQL & "'        ,nodo026" & "= '" & Replace(_nodo026, "'", "''")
            strSQL = strSQL & "'        ,nodo027" & "= '" & Replace(_nodo027, "'", "''")
            strSQL = strSQL & "'        ,nodo028" & "= '" & Replace(_nodo028, "'", "''")
            strSQL = strSQL & "'        ,nodo029" & "= '" & Replace(_nodo029, "'", "''")
            strSQL = strSQL & "'        ,nodo030" & "= '" & Replace(_nodo030, "'", "''")
            strSQL = strSQL & "'        ,nodo031" & "= '" & Replace(_nodo031, "'", "''")
            strSQL = strSQL & "'        ,nodo032" & "= '" & Replace(_nodo032, "'", "''")
            strSQL = strSQL & "'        ,nodo033" & "= '" & Replace(_nodo033, "'", "''")
            strSQL = strSQL & "'        ,nodo034" & "= '" & Replace(_nodo034, "'", "''")
            strSQL = strSQL & "'        ,nodo035" & "= '" & Replace(_nodo035, "'", "''")
            strSQL = strSQL & "'        ,nodo036" & "= '" & Replace(_nodo036, "'", "''")
            strSQL = strSQL & "'        ,nodo037" & "= '" & Replace(_nodo037, "'", "''")
            strSQL = strSQL & "'        ,nodo038" & "= '" & Replace(_nodo038, "'", "''")
            strSQL = strSQL & "'        ,nodo039" & "= '" & Replace(_nodo039, "'", "''")
            strSQL = strSQL & "'        ,nodo040" & "= '" & Replace(_nodo040, "'", "''")
            strSQL = strSQL & "'        ,nodo041" & "= '" & Replace(_nodo041, "'", "''")
            strSQL = strSQL & "'        ,nodo042" & "= '" & Replace(_nodo042, "'", "''")
            strSQL = strSQL & "'        ,nodo043" & "= '" & Replace(_nodo043, "'", "''")
            strSQL = strSQL & "'        ,nodo044" & "= '" & Replace(_nodo044, "'", "''")
            strSQL = strSQL & "'        ,nodo045" & "= '" & Replace(_nodo045, "'", "''")
            strSQL = strSQL & "'        ,nodo046" & "= '" & Replace(_nodo046, "'", "''")
            strSQL = strSQL & "'        ,nodo047" & "= '" & Replace(_nodo047, "'", "''")
            strSQL = strSQL & "'        ,nodo048" & "= '" & Replace(_nodo048, "'", "''")
            strSQL = strSQL & "'        ,nodo049" & "= '" & Replace(_nodo049, "'", "''")
            strSQL = strSQL & "'        ,nodo050" & "= '" & Replace(_nodo050, "'", "''")
            strSQL = strSQL & "'        ,nodo051" & "= '" & Replace(_nodo051, "'", "''")
            strSQL = strSQL & "'        ,nodo052" & "= '" & Replace(_nodo052, "'", "''")
            strSQL = strSQL & "'        ,nodo053" & "= '" & Replace(_nodo053, "'", "''")
            strSQL = strSQL & "'        ,nodo054" & "= '" & Replace(_nodo054, "'", "''")
            strSQL = strSQL & "'        ,nodo055" & "= '" & Replace(_nodo055, "'", "''")
            strSQL = strSQL & "'        ,nodo056" & "= '" & Replace(_nodo056, "'", "''")
            strSQL = strSQL & "'        ,nodo057" & "= '" & Replace(_nodo057, "'", "''")
            strSQL = strSQL & "'        ,nodo058" & "= '" & Replace(_nodo058, "'", "''")
            strSQL = strSQL & "'        ,nodo059" & "= '" & Replace(_nodo059, "'", "''")
            strSQL = strSQL & "'        ,nodo060" & "= '" & Replace(_nodo060, "'", "''")
            strSQL = strSQL & "'        ,nodo061" & "= '" & Replace(_nodo061, "'", "''")
            strSQL = strSQL & "'        ,nodo062" & "= '" & Replace(_nodo062, "'", "''")
            strSQL = strSQL & "'        ,nodo063" & "= '" & Replace(_nodo063, "'", "''")
            strSQL = strSQL & "'        ,nodo064" & "= '" & Replace(_nodo064, "'", "''")
            strSQL = strSQL & "'        ,nodo065" & "= '" & Replace(_nodo065, "'", "''")
            strSQL = strSQL & "'        ,nodo066" & "= '" & Replace(_nodo066, "'", "''")
            strSQL = strSQL & "'        ,nodo067" & "= '" & Replace(_nodo067, "'", "''")
            strSQL = strSQL & "'        ,nodo068" & "= '" & Replace(_nodo068, "'", "''")
            strSQL = strSQL & "'        ,nodo069" & "= '" & Replace(_nodo069, "'", "''")
            strSQL = strSQL & "'        ,nodo070" & "= '" & Replace(_nodo070, "'", "''")
            strSQL = strSQL & "'        ,nodo071" & "= '" & Replace(_nodo071, "'", "''")
            strSQL = strSQL & "'        ,nodo072" & "= '" & Replace(_nodo072, "'", "''")
            strSQL = strSQL & "'        ,nodo073" & "= '" & Replace(_nodo073, "'", "''")
            strSQL = strSQL & "'        ,nodo074" & "= '" & Replace(_nodo074, "'", "''")
            strSQL = strSQL & "'        ,nodo075" & "= '" & Replace(_nodo075, "'", "''")
            strSQL = strSQL & "'        ,nodo076" & "= '" & Replace(_nodo076, "'", "''")
            strSQL = strSQL & "'        ,nodo077" & "= '" & Replace(_nodo077, "'", "''")
            strSQL = strSQL & "'        ,nodo078" & "= '" & Replace(_nodo078, "'", "''")
            strSQL = strSQL & "'        ,nodo079" & "= '" & Replace(_nodo079, "'", "''")
            strSQL = strSQL & "'       ,nodo080" & "= '" & Replace(_nodo080, "'", "''")
            strSQL = strSQL & "'       ,nodo081" & "= '" & Replace(_nodo081, "'", "''")
            strSQL = strSQL & "'       ,nodo082" & "= '" & Replace(_nodo082, "'", "''")
            strSQL = strSQL & "'       ,nodo083" & "= '" & Replace(_nodo083, "'", "''")
            strSQL = strSQL & "'       ,nodo084" & "= '" & Replace(_nodo084, "'", "''")
            strSQL = strSQL & "'       ,nodo085" & "= '" & Replace(_nodo085, "'", "''")
            strSQL = strSQL & "'       ,nodo086" & "= '" & Replace(_nodo086, "'", "''")
            strSQL = strSQL & "'       ,nodo087" & "= '" & Replace(_nodo087, "'", "''")
            strSQL = strSQL & "'       ,nodo088" & "= '" & Replace(_nodo088, "'", "''")
            strSQL = strSQL & "'       ,nodo089" & "= '" & Replace(_nodo089, "'", "''")
            strSQL = strSQL & "'       ,nodo090" & "= '" & Replace(_nodo090, "'", "''")
            strSQL = strSQL & "'       ,nodo091" & "= '" & Replace(_nodo091, "'", "''")
            strSQL = strSQL & "'       ,nodo092" & "= '" & Replace(_nodo092, "'", "''")
            strSQL = strSQL & "'       ,nodo093" & "= '" & Replace(_nodo093, "'", "''")
            strSQL = strSQL & "'       ,nodo094" & "= '" & Replace(_nodo094, "'", "''")
            strSQL = strSQL & "'       ,nodo095" & "= '" & Replace(_nodo095, "'", "''")
            strSQL = strSQL & "'       ,nodo096" & "= '" & Replace(_nodo096, "'", "''")
            strSQL = strSQL & "'       ,nodo097" & "= '" & Replace(_nodo097, "'", "''")
            strSQL = strSQL & "'       ,nodo098" & "= '" & Replace(_nodo098, "'", "''")
            strSQL = strSQL & "'       ,nodo099" & "= '" & Replace(_nodo099, "'", "''")
            strSQL = strSQL & "'       ,nodo100" & "= '" & Replace(_nodo100, "'", "''")
            strSQL = strSQL & "'       ,nodo101" & "= '" & Replace(_nodo101, "'", "''")
            strSQL = strSQL & "'       ,nodo102" & "= '" & Replace(_nodo102, "'", "''")
            strSQL = strSQL & "'       ,nodo103" & "= '" & Replace(_nodo103, "'", "''")
            strSQL = strSQL & "'       ,nodo104" & "= '" & Replace(_nodo104, "'", "''")
            strSQL = strSQL & "'       ,nodo105" & "= '" & Replace(_nodo105, "'", "''")
            strSQL = strSQL & "'       ,nodo106" & "= '" & Replace(_nodo106, "'", "''")
            strSQL = strSQL & "'       ,nodo107" & "= '" & Replace(_nodo107, "'", "''")
            strSQL = strSQL & "'       ,nodo108" & "= '" & Replace(_nodo108, "'", "''")
            strSQL = strSQL & "'       ,nodo109" & "= '" & Replace(_nodo109, "'", "''")
            ' These update the unpadded columns nodo40 to nodo45 separately from nodo040 to
            ' nodo045 above, following the same quote-carrying pattern.
            strSQL = strSQL & "'        ,nodo40" & "= '" & Replace(_nodo40, "'", "''")
            strSQL = strSQL & "'        ,nodo41" & "= '" & Replace(_nodo41, "'", "''")
            strSQL = strSQL & "'        ,nodo42" & "= '" & Replace(_nodo42, "'", "''")
            strSQL = strSQL & "'        ,nodo43" & "= '" & Replace(_nodo43, "'", "''")
            strSQL = strSQL & "'        ,nodo44" & "= '" & Replace(_nodo44, "'", "''")
            strSQL = strSQL & "'        ,nodo45" & "= '" & Replace(_nodo45, "'", "''")
            ' The leading quote closes nodo45's value. The row is chosen by codigo = _perfil, so
            ' the profile code itself is never changed by this UPDATE.
            strSQL = strSQL & "' WHERE  codigo = '" & Replace(_perfil, "'", "''") & "'"
        Else
            ' The column list has 117 entries: codigo, nombre, nodo001 to nodo109, and nodo40 to
            ' nodo45. The VALUES part below must list its literals in exactly this order and
            ' count.
            strSQL = " INSERT INTO InvPerfiles ("
            strSQL += "  codigo"
            strSQL += ", nombre"
            strSQL += "        ,nodo001"
            strSQL += "        ,nodo002"
            strSQL += "        ,nodo003"
            strSQL += "        ,nodo004"
            strSQL += "        ,nodo005"
            strSQL += "        ,nodo006"
            strSQL += "        ,nodo007"
            strSQL += "        ,nodo008"
            strSQL += "        ,nodo009"
            strSQL += "        ,nodo010"
            strSQL += "        ,nodo011"
            strSQL += "        ,nodo012"
            strSQL += "        ,nodo013"
            strSQL += "        ,nodo014"
            strSQL += "        ,nodo015"
            strSQL += "        ,nodo016"
            strSQL += "        ,nodo017"
            strSQL += "        ,nodo018"
            strSQL += "        ,nodo019"
            strSQL += "        ,nodo020"
            strSQL += "        ,nodo021"
            strSQL += "        ,nodo022"
            strSQL += "        ,nodo023"
            strSQL += "        ,nodo024"
            strSQL += "        ,nodo025"
            strSQL += "        ,nodo026"
            strSQL += "        ,nodo027"
            strSQL += "        ,nodo028"
            strSQL += "        ,nodo029"
            strSQL += "        ,nodo030"
            strSQL += "        ,nodo031"
            strSQL += "        ,nodo032"
            strSQL += "        ,nodo033"
            strSQL += "        ,nodo034"
            strSQL += "        ,nodo035"
            strSQL += "        ,nodo036"
            strSQL += "        ,nodo037"
            strSQL += "        ,nodo038"
            strSQL += "        ,nodo039"
            strSQL += "        ,nodo040"
            strSQL += "        ,nodo041"
            strSQL += "        ,nodo042"
            strSQL += "        ,nodo043"
            strSQL += "        ,nodo044"
            strSQL += "        ,nodo045"
            strSQL += "        ,nodo046"
            strSQL += "        ,nodo047"
            strSQL += "        ,nodo048"
            strSQL += "        ,nodo049"
            strSQL += "        ,nodo050"
            strSQL += "        ,nodo051"
            strSQL += "        ,nodo052"
            strSQL += "        ,nodo053"
            strSQL += "        ,nodo054"
            strSQL += "        ,nodo055"
            strSQL += "        ,nodo056"
            strSQL += "        ,nodo057"
            strSQL += "        ,nodo058"
            strSQL += "        ,nodo059"
            strSQL += "        ,nodo060"
            strSQL += "        ,nodo061"
            strSQL += "        ,nodo062"
            strSQL += "        ,nodo063"
            strSQL += "        ,nodo064"
            strSQL += "        ,nodo065"
            strSQL += "        ,nodo066"
            strSQL += "        ,nodo067"
            strSQL += "        ,nodo068"
            strSQL += "        ,nodo069"
            strSQL += "        ,nodo070"
            strSQL += "        ,nodo071"
            strSQL += "        ,nodo072"
            strSQL += "        ,nodo073"
            strSQL += "        ,nodo074"
            strSQL += "        ,nodo075"
            strSQL += "        ,nodo076"
            strSQL += "        ,nodo077"
            strSQL += "        ,nodo078"
            strSQL += "        ,nodo079"
            strSQL += "        ,nodo080"
            strSQL += "        ,nodo081"
            strSQL += "        ,nodo082"
            strSQL += "        ,nodo083"
            strSQL += "        ,nodo084"
            strSQL += "        ,nodo085"
            strSQL += "        ,nodo086"
            strSQL += "        ,nodo087"
            strSQL += "        ,nodo088"
            strSQL += "        ,nodo089"
            strSQL += "        ,nodo090"
            strSQL += "        ,nodo091"
            strSQL += "        ,nodo092"
            strSQL += "        ,nodo093"
            strSQL += "        ,nodo094"
            strSQL += "        ,nodo095"
            strSQL += "        ,nodo096"
            strSQL += "        ,nodo097"
            strSQL += "        ,nodo098"
            strSQL += "        ,nodo099"
            strSQL += "        ,nodo100"
            strSQL += "        ,nodo101"
            strSQL += "        ,nodo102"
            strSQL += "        ,nodo103"
            strSQL += "        ,nodo104"
            strSQL += "        ,nodo105"
            strSQL += "        ,nodo106"
            strSQL += "        ,nodo107"
            strSQL += "        ,nodo108"
            strSQL += "        ,nodo109"
            strSQL += "        ,nodo40"
            strSQL += "        ,nodo41"
            strSQL += "        ,nodo42"
            strSQL += "        ,nodo43"
            strSQL += "        ,nodo44"
            strSQL += "        ,nodo45"
            strSQL += ")"
            ' After the first two complete literals, each "','" fragment closes the previous flag
            ' and opens the next one. With nodo001 = 1 and nodo002 = 0 the text reads ,'1','0'.
            ' The closing "')" at the end finishes nodo45's literal and the value list.
            strSQL = strSQL & " VALUES ('" & Replace(_perfil, "'", "''") & "'"
            strSQL = strSQL & "         ,'" & Replace(_nomper, "'", "''") & "'"
            strSQL = strSQL & ",'" & Replace(_nodo001, "'", "''")
            strSQL = strSQL & "','" & Replace(_nodo002, "'", "''")
            strSQL = strSQL & "','" & Replace(_nodo003, "'", "''")
            strSQL = strSQL & "','" & Replace(_nodo004, "'", "''")
            strSQL = strSQL & "','" & Replace(_nodo005, "'", "''")
            strSQL = strSQL & "','" & Replace(_nodo006, "'", "''")
            strSQL = strSQL & "','" & Replace(_nodo007, "'", "''")
            strSQL = strSQL & "','" & Replace(_nodo008, "'", "''")
            strSQL = strSQL & "','" & Replace(_nodo009, "'", "''")
            strSQL = strSQL & "','" & Replace(_nodo010, "'", "''")
            strSQL = strSQL & "','" & Replace(_nodo011, "'", "''")
            strSQL = strSQL & "','" & Replace(_nodo012, "'", "''")
            strSQL = strSQL & "','" & Replace(_nodo013, "'", "''")
            strSQL = strSQL & "','" & Replace(_nodo014, "'", "''")
            strSQL = strSQL & "','" & Replace(_nodo015, "'", "''")
            strSQL = strSQL & "','" & Replace(_nodo016, "'", "''")
            strSQL = strSQL & "','" & Replace(_nodo017, "'", "''")
            strSQL = strSQL & "','" & Replace(_nodo018, "'", "''")
            strSQL = strSQL & "','" & Replace(_nodo019, "'", "''")
            strSQL = strSQL & "','" & Replace(_nodo020, "'", "''")
            strSQL = strSQL & "','" & Replace(_nodo021, "'", "''")
            strSQL = strSQL & "','" & Replace(_nodo022, "'", "''")
            strSQL = strSQL & "','" & Replace(_nodo023, "'", "''")
            strSQL = strSQL & "','" & Replace(_nodo024, "'", "''")
            strSQL = strSQL & "','" & Replace(_nodo025, "'", "''")
            strSQL = strSQL & "','" & Replace(_nodo026, "'", "''")
            strSQL = strSQL & "','" & Replace(_nodo027, "'", "''")
            strSQL = strSQL & "','" & Replace(_nodo028, "'", "''")
            strSQL = strSQL & "','" & Replace(_nodo029, "'", "''")
            strSQL = strSQL & "','" & Replace(_nodo030, "'", "''")
            strSQL = strSQL & "','" & Replace(_nodo031, "'", "''")
            strSQL = strSQL & "','" & Replace(_nodo032, "'", "''")
            strSQL = strSQL & "','" & Replace(_nodo033, "'", "''")
            strSQL = strSQL & "','" & Replace(_nodo034, "'", "''")
            strSQL = strSQL & "','" & Replace(_nodo035, "'", "''")
            strSQL = strSQL & "','" & Replace(_nodo036, "'", "''")
            strSQL = strSQL & "','" & Replace(_nodo037, "'", "''")
            strSQL = strSQL & "','" & Replace(_nodo038, "'", "''")
            strSQL = strSQL & "','" & Replace(_nodo039, "'", "''")
            strSQL = strSQL & "','" & Replace(_nodo040, "'", "''")
            strSQL = strSQL & "','" & Replace(_nodo041, "'", "''")
            strSQL = strSQL & "','" & Replace(_nodo042, "'", "''")
            strSQL = strSQL & "','" & Replace(_nodo043, "'", "''")
            strSQL = strSQL & "','" & Replace(_nodo044, "'", "''")
            strSQL = strSQL & "','" & Replace(_nodo045, "'", "''")
            strSQL = strSQL & "','" & Replace(_nodo046, "'", "''")
            strSQL = strSQL & "','" & Replace(_nodo047, "'", "''")
            strSQL = strSQL & "','" & Replace(_nodo048, "'", "''")
            strSQL = strSQL & "','" & Replace(_nodo049, "'", "''")
            strSQL = strSQL & "','" & Replace(_nodo050, "'", "''")
            strSQL = strSQL & "','" & Replace(_nodo051, "'", "''")
            strSQL = strSQL & "','" & Replace(_nodo052, "'", "''")
            strSQL = strSQL & "','" & Replace(_nodo053, "'", "''")
            strSQL = strSQL & "','" & Replace(_nodo054, "'", "''")
            strSQL = strSQL & "','" & Replace(_nodo055, "'", "''")
            strSQL = strSQL & "','" & Replace(_nodo056, "'", "''")
            strSQL = strSQL & "','" & Replace(_nodo057, "'", "''")
            strSQL = strSQL & "','" & Replace(_nodo058, "'", "''")
            strSQL = strSQL & "','" & Replace(_nodo059, "'", "''")
            strSQL = strSQL & "','" & Replace(_nodo060, "'", "''")
            strSQL = strSQL & "','" & Replace(_nodo061, "'", "''")
            strSQL = strSQL & "','" & Replace(_nodo062, "'", "''")
            strSQL = strSQL & "','" & Replace(_nodo063, "'", "''")
            strSQL = strSQL & "','" & Replace(_nodo064, "'", "''")
            strSQL = strSQL & "','" & Replace(_nodo065, "'", "''")
            strSQL = strSQL & "','" & Replace(_nodo066, "'", "''")
            strSQL = strSQL & "','" & Replace(_nodo067, "'", "''")
            strSQL = strSQL & "','" & Replace(_nodo068, "'", "''")
            strSQL = strSQL & "','" & Replace(_nodo069, "'", "''")
            strSQL = strSQL & "','" & Replace(_nodo070, "'", "''")
            strSQL = strSQL & "','" & Replace(_nodo071, "'", "''")
            strSQL = strSQL & "','" & Replace(_nodo072, "'", "''")
            strSQL = strSQL & "','" & Replace(_nodo073, "'", "''")
            strSQL = strSQL & "','" & Replace(_nodo074, "'", "''")
            strSQL = strSQL & "','" & Replace(_nodo075, "'", "''")
            strSQL = strSQL & "','" & Replace(_nodo076, "'", "''")
            strSQL = strSQL & "','" & Replace(_nodo077, "'", "''")
            strSQL = strSQL & "','" & Replace(_nodo078, "'", "''")
            strSQL = strSQL & "','" & Replace(_nodo079, "'", "''")
            strSQL = strSQL & "','" & Replace(_nodo080, "'", "''")
            strSQL = strSQL & "','" & Replace(_nodo081, "'", "''")
            strSQL = strSQL & "','" & Replace(_nodo082, "'", "''")
            strSQL = strSQL & "','" & Replace(_nodo083, "'", "''")
            strSQL = strSQL & "','" & Replace(_nodo084, "'", "''")
            strSQL = strSQL & "','" & Replace(_nodo085, "'", "''")
            strSQL = strSQL & "','" & Replace(_nodo086, "'", "''")
            strSQL = strSQL & "','" & Replace(_nodo087, "'", "''")
            strSQL = strSQL & "','" & Replace(_nodo088, "'", "''")
            strSQL = strSQL & "','" & Replace(_nodo089, "'", "''")
            strSQL = strSQL & "','" & Replace(_nodo090, "'", "''")
            strSQL = strSQL & "','" & Replace(_nodo091, "'", "''")
            strSQL = strSQL & "','" & Replace(_nodo092, "'", "''")
            strSQL = strSQL & "','" & Replace(_nodo093, "'", "''")
            strSQL = strSQL & "','" & Replace(_nodo094, "'", "''")
            strSQL = strSQL & "','" & Replace(_nodo095, "'", "''")
            strSQL = strSQL & "','" & Replace(_nodo096, "'", "''")
            strSQL = strSQL & "','" & Replace(_nodo097, "'", "''")
            strSQL = strSQL & "','" & Replace(_nodo098, "'", "''")
            strSQL = strSQL & "','" & Replace(_nodo099, "'", "''")
            strSQL = strSQL & "','" & Replace(_nodo100, "'", "''")
            strSQL = strSQL & "','" & Replace(_nodo101, "'", "''")
            strSQL = strSQL & "','" & Replace(_nodo102, "'", "''")
            strSQL = strSQL & "','" & Replace(_nodo103, "'", "''")
            strSQL = strSQL & "','" & Replace(_nodo104, "'", "''")
            strSQL = strSQL & "','" & Replace(_nodo105, "'", "''")
            strSQL = strSQL & "','" & Replace(_nodo106, "'", "''")
            strSQL = strSQL & "','" & Replace(_nodo107, "'", "''")
            strSQL = strSQL & "','" & Replace(_nodo108, "'", "''")
            strSQL = strSQL & "','" & Replace(_nodo109, "'", "''")
            strSQL = strSQL & "','" & Replace(_nodo40, "'", "''")
            strSQL = strSQL & "','" & Replace(_nodo41, "'", "''")
            strSQL = strSQL & "','" & Replace(_nodo42, "'", "''")
            strSQL = strSQL & "','" & Replace(_nodo43, "'", "''")
            strSQL = strSQL & "','" & Replace(_nodo44, "'", "''")
            strSQL = strSQL & "','" & Replace(_nodo45, "'", "''")
            strSQL += "')"
        End If
        ' As in Grabar, the return of EjecutarSQL is not checked. The flag is set and True
        ' returned once the call comes back, so the next call on this object sends an UPDATE.
        _bd.EjecutarSQL(strSQL, False, True)
        _perfilondatabase = True
        Return True
    End Function

    ''' <summary>
    ''' Sends a DELETE only when _isondatabase is True and returns True in that case. Otherwise
    ''' nothing is sent and it returns False. The flag is cleared on both paths, so a following
    ''' Grabar inserts a fresh row.
    ''' </summary>
    Public Function Borrar() As Boolean
        Dim strSQL As String
        Borrar = False
        If _isondatabase Then
            strSQL = " DELETE Usuarios "
            strSQL = strSQL & " WHERE  login = '" & Replace(_login, "'", "''") & "'"
            ' The row is matched by login with quotes doubled, the same key Leer and Grabar use.
            _bd.EjecutarSQL(strSQL, False, True)
            Borrar = True
        End If
        _isondatabase = False

    End Function
    ''' <summary>
    ''' Unlike Borrar, this sends the DELETE without consulting _perfilondatabase, so it runs even
    ''' if no profile was read. It returns True whenever EjecutarSQL returns. Clearing the flag
    ''' afterwards makes the next Grabar_Perfil insert.
    ''' </summary>
    Public Function Borrar_Perfil() As Boolean
        Dim strSQL As String
        Borrar_Perfil = False
        strSQL = " DELETE invPerfiles "
        strSQL = strSQL & " WHERE  codigo = '" & Replace(_perfil, "'", "''") & "'"

        _bd.EjecutarSQL(strSQL, False, True)
        Borrar_Perfil = True

        _perfilondatabase = False

    End Function

    ''' <summary>
    ''' Reads only the sucursal column of priParametrosUsuario for the login passed in, which need
    ''' not equal _login. If a row exists it returns True even when the column is NULL; _sucursal
    ''' then keeps its earlier value, and that value is copied to sucursal_usuario. With no row it
    ''' returns False and neither value changes.
    ''' </summary>
    Public Function leer_sucursalUsuario(ByVal usuario As String) As Boolean
        Dim strSql As String
        leer_sucursalUsuario = False
        strSql = " SELECT sucursal FROM priParametrosUsuario WHERE login = '" & Replace(usuario, "'", "''") & "'"

        Dim dr As SqlDataReader = _bd.obtenerDatos(strSql)

        If dr.Read() Then
            ' IsDBNull is tested before the assignment because converting DBNull to String would
            ' raise an error.
            If Not IsDBNull(dr("sucursal")) Then
                _sucursal = dr("sucursal")
            End If
            leer_sucursalUsuario = True
            ' sucursal_usuario receives the same branch value, so code reading that name outside
            ' this object sees what was just loaded, or the earlier value when the column was
            ' NULL.
            sucursal_usuario = _sucursal
        Else
            leer_sucursalUsuario = False
        End If
        dr.Close()
    End Function

    ''' <summary>
    ''' Reads vendedor and bodega from the priParametrosUsuario row for the login passed in and
    ''' returns True whenever that row exists. Each value is copied only when it is not NULL;
    ''' otherwise the Integer field keeps 0 or its previous value. The columns are converted
    ''' implicitly to Integer on assignment.
    ''' </summary>
    Public Function leer_parametrosUsuario(ByVal usuario As String) As Boolean
        Dim strSql As String
        leer_parametrosUsuario = False
        strSql = " SELECT * FROM priParametrosUsuario WHERE login= '" & Replace(usuario, "'", "''") & "'"
        Dim dr As SqlDataReader = _bd.obtenerDatos(strSql)

        If dr.Read() Then

            ' The NULL checks let a row with only one of the two parameters still load the other.
            ' A row with vendedor 4 and a NULL bodega, for example, sets _vendedor to 4 and leaves
            ' _bodega unchanged.
            If Not IsDBNull(dr("vendedor")) Then
                _vendedor = dr("vendedor")
            End If
            If Not IsDBNull(dr("bodega")) Then
                _bodega = dr("bodega")
            End If

            leer_parametrosUsuario = True
            ' This query does not change _sucursal, so the value copied out is whatever it already
            ' holds. That may come from an earlier leer_sucursalUsuario, or be Nothing if none has
            ' run on this object.
            sucursal_usuario = _sucursal
        Else
            leer_parametrosUsuario = False
        End If
        dr.Close()
    End Function
    ''' <summary>
    ''' Looks up the ObusToken table of the PRIXUS database by login_id and idContrato, not by
    ''' _login. When login_id is empty no query is sent, _isondatabase stays as it was, and the
    ''' function returns False, the default of Leido. Otherwise a found row copies host into
    ''' _hostObus and sets _isondatabase True. A missing row or a Nothing reader sets it False.
    ''' </summary>
    Public Function LeerUsuarioObusToken() As Boolean
        Dim Leido As Boolean
        Dim strSql As String
        strSql = " SELECT * FROM [PRIXUS].[dbo].[ObusToken]"
        strSql = strSql & " WHERE usuario = '" & Replace(login_id, "'", "''") & "'"
        ' idContrato is turned into a String with CType before quotes are doubled. A numeric
        ' contract such as 15 becomes the literal '15' and is compared as text.
        strSql = strSql & " AND  contrato = '" & Replace(CType(idContrato, String), "'", "''") & "'"

        ' The statement above is always assembled, but it is only sent when login_id is not empty.
        If login_id <> "" Then
            Dim dr As SqlDataReader = _bd.obtenerDatos(strSql)
            ' IsNothing covers the case where obtenerDatos returns no reader, and AndAlso keeps
            ' Read from being called on Nothing. That case falls into the not-found branch.
            If Not IsNothing(dr) AndAlso dr.Read() Then
                If Not IsDBNull(dr("host")) Then
                    _hostObus = dr("host")
                End If
                ' This is the same flag Grabar and Borrar consult. After this call they treat the
                ' usuarios row as present or absent according to the ObusToken lookup rather than
                ' a Leer.
                _isondatabase = True
                Leido = True
            Else
                _isondatabase = False
                Leido = False
            End If

            ' The reader is closed only if it exists and is still open, which also covers the
            ' Nothing result handled above.
            If Not IsNothing(dr) Then
                If Not dr.IsClosed Then
                    dr.Close()
                End If
            End If

        End If
        ' Leido is only assigned inside the login_id branch, so an empty login_id returns False,
        ' the Boolean default.
        Return Leido
    End Function

End Class
