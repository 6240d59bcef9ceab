''' <summary>
''' Holds one user's permission data read from sp_VenPermisos_Modulo: one module value through Leer,
''' and up to 150 access switches through LeerPermisos. The switches are String fields, yet both the
''' reset and the loading assign Boolean or Object values to them. That compiles only with Option
''' Strict off, so turning it on breaks LeerPermisos.
''' </summary>
Public Class ClsIngModulos

#Region "Campos"

    Private _login As String
    ''' <summary>
    ''' nomusu, cargo, codigo and nombre are set only through their properties. Neither Leer nor
    ''' LeerPermisos writes them.
    ''' </summary>
    Private _nomusu As String
    Private _cargo As String
    Private _codigo As String
    Private _nombre As String
    ''' <summary>
    ''' Written only by Leer and by the modulo setter. Leer picks the column from its argument, so
    ''' Leer(1) followed by Leer(3) leaves here the text of ordinal 5 and then of ordinal 7. Each
    ''' call replaces the last value unless the newer column is null.
    ''' </summary>
    Private _modulo As String
    ''' <summary>
    ''' Each _nodoNNN field matches the result column of the same name without the underscore, and
    ''' LeerPermisos reads that column by name. Keep the three-digit numbering so a field and its
    ''' column name stay identical.
    ''' </summary>
    Private _nodo001 As String
    Private _nodo002 As String
    Private _nodo003 As String
    Private _nodo004 As String
    Private _nodo005 As String
    Private _nodo006 As String
    Private _nodo007 As String
    Private _nodo008 As String
    Private _nodo009 As String
    Private _nodo010 As String
    Private _nodo011 As String
    Private _nodo012 As String
    Private _nodo013 As String
    Private _nodo014 As String
    Private _nodo015 As String
    Private _nodo016 As String
    Private _nodo017 As String
    Private _nodo018 As String
    Private _nodo019 As String
    Private _nodo020 As String
    Private _nodo021 As String
    Private _nodo022 As String
    Private _nodo023 As String
    Private _nodo024 As String
    Private _nodo025 As String
    Private _nodo026 As String
    Private _nodo027 As String
    Private _nodo028 As String
    Private _nodo029 As String
    Private _nodo030 As String
    Private _nodo031 As String
    Private _nodo032 As String
    Private _nodo033 As String
    Private _nodo034 As String
    Private _nodo035 As String
    Private _nodo036 As String
    Private _nodo037 As String
    Private _nodo038 As String
    Private _nodo039 As String
    Private _nodo040 As String
    Private _nodo041 As String
    Private _nodo042 As String
    Private _nodo043 As String
    Private _nodo044 As String
    Private _nodo045 As String
    Private _nodo046 As String
    Private _nodo047 As String
    Private _nodo048 As String
    Private _nodo049 As String
    Private _nodo050 As String
    Private _nodo051 As String
    Private _nodo052 As String
    Private _nodo053 As String
    Private _nodo054 As String
    Private _nodo055 As String
    Private _nodo056 As String
    Private _nodo057 As String
    Private _nodo058 As String
    Private _nodo059 As String
    Private _nodo060 As String
    Private _nodo061 As String
    Private _nodo062 As String
    Private _nodo063 As String
    Private _nodo064 As String
    Private _nodo065 As String
    Private _nodo066 As String
    Private _nodo067 As String
    Private _nodo068 As String
    Private _nodo069 As String
    Private _nodo070 As String
    Private _nodo071 As String
    Private _nodo072 As String
    Private _nodo073 As String
    Private _nodo074 As String
    Private _nodo075 As String
    Private _nodo076 As String
    Private _nodo077 As String
    Private _nodo078 As String
    Private _nodo079 As String
    Private _nodo080 As String
    Private _nodo081 As String
    Private _nodo082 As String
    Private _nodo083 As String
    Private _nodo084 As String
    Private _nodo085 As String
    Private _nodo086 As String
    Private _nodo087 As String
    Private _nodo088 As String
    Private _nodo089 As String
    Private _nodo090 As String
    Private _nodo091 As String
    Private _nodo092 As String
    Private _nodo093 As String
    Private _nodo094 As String
    Private _nodo095 As String
    Private _nodo096 As String
    Private _nodo097 As String
    Private _nodo098 As String
    Private _nodo099 As String
    Private _nodo100 As String
    Private _nodo101 As String
    Private _nodo102 As String
    Private _nodo103 As String
    Private _nodo104 As String
    Private _nodo105 As String
    Private _nodo106 As String
    Private _nodo107 As String
    Private _nodo108 As String
    Private _nodo109 As String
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
    ''' <summary>
    ''' From _nodo132 to _nodo150, the fields are written only by the reset in LeerPermisos and by
    ''' their property setters. A value a caller puts in one of them becomes "False" on the next
    ''' LeerPermisos call and is never refilled from the query.
    ''' </summary>
    Private _nodo132 As String
    Private _nodo133 As String
    Private _nodo134 As String
    Private _nodo135 As String
    Private _nodo136 As String
    Private _nodo137 As String
    Private _nodo138 As String
    Private _nodo139 As String
    Private _nodo140 As String
    Private _nodo141 As String
    Private _nodo142 As String
    Private _nodo143 As String
    Private _nodo144 As String
    Private _nodo145 As String
    Private _nodo146 As String
    Private _nodo147 As String
    Private _nodo148 As String
    Private _nodo149 As String
    ''' <summary>
    ''' The reset in LeerPermisos runs through this highest-numbered field, so every load starts the
    ''' whole range 001 to 150 from the same text.
    ''' </summary>
    Private _nodo150 As String

    ''' <summary>
    ''' Created once in the constructor. Both read methods send their query through this instance.
    ''' </summary>
    Private _bd As BD
    ''' <summary>
    ''' True when the last Leer or LeerPermisos call got a row, False when it got none. Both methods
    ''' also return this value. A call that throws before the end leaves it unchanged.
    ''' </summary>
    Private _isondatabase As Boolean

#End Region

#Region "Constructor"
    ''' <summary>
    ''' Every query this object runs uses the connection string given here.
    ''' </summary>
    Public Sub New(ByVal strCon As String)

        ' No member assigns _bd again, so the object stays bound to this connection string for its
        ' whole life. Reaching another database needs a new ClsIngModulos. Leer, LeerPermisos and
        ' the CerrarBD call in LeerPermisos all act on this one instance.
        _bd = New BD(strCon)

    End Sub
#End Region

#Region "Propiedades"

    ''' <summary>
    ''' Leer fills this with the trimmed text of one result column. When the column is null or no
    ''' row comes back, Leer leaves it unchanged, so it can still hold an earlier call's value.
    ''' </summary>
    Public Property modulo As String
        Get
            ' Returns the last text written by Leer or by the setter, and Nothing on a new
            ' instance before either runs. For example, Leer(2) reads ordinal 2 + 4 = 6, and if
            ' that column holds "  A  " this getter then returns "A".
            Return _modulo
        End Get
        Set(ByVal value As String)
            ' A value set here survives a later Leer call that finds a null column or no row. Any
            ' Leer call that reads a non-null column replaces it.
            _modulo = value
        End Set
    End Property

    ''' <summary>
    ''' Stored and returned exactly as given, with no trimming or checks, so Nothing and text with
    ''' surrounding spaces come back unchanged.
    ''' </summary>
    Public Property nomusu As String
        Get
            Return _nomusu
        End Get
        Set(ByVal value As String)
            _nomusu = value
        End Set
    End Property

    Public Property cargo As String
        Get
            Return _cargo
        End Get
        Set(ByVal value As String)
            _cargo = value
        End Set
    End Property

    Public Property codigo As String
        Get
            Return _codigo
        End Get
        Set(ByVal value As String)
            _codigo = value
        End Set
    End Property

    Public Property nombre As String
        Get
            Return _nombre
        End Get
        Set(ByVal value As String)
            _nombre = value
        End Set
    End Property

    ''' <summary>
    ''' nodo001 to nodo150 hold the access switches as text. They are Nothing before LeerPermisos
    ''' runs. After it they hold "False" or the String form of the loaded column.
    ''' </summary>
    Public Property nodo001 As String
        Get
            ' Before any LeerPermisos call this returns Nothing. A Visual Basic String comparison
            ' such as nodo001 = "True" treats Nothing as an empty string, so it yields False, the
            ' same answer as for "False".
            Return _nodo001
        End Get
        Set(ByVal value As String)
            ' A value set here lasts only until the next LeerPermisos call. Its reset writes
            ' "False" over it before the query runs, even when the query then finds no row.
            _nodo001 = value
        End Set
    End Property

    Public Property nodo002 As String
        Get
            Return _nodo002
        End Get
        Set(ByVal value As String)
            _nodo002 = value
        End Set
    End Property

    Public Property nodo003 As String
        Get
            Return _nodo003
        End Get
        Set(ByVal value As String)
            _nodo003 = value
        End Set
    End Property

    Public Property nodo004 As String
        Get
            Return _nodo004
        End Get
        Set(ByVal value As String)
            _nodo004 = value
        End Set
    End Property

    Public Property nodo005 As String
        Get
            Return _nodo005
        End Get
        Set(ByVal value As String)
            _nodo005 = value
        End Set
    End Property

    Public Property nodo006 As String
        Get
            Return _nodo006
        End Get
        Set(ByVal value As String)
            _nodo006 = value
        End Set
    End Property

    Public Property nodo007 As String
        Get
            Return _nodo007
        End Get
        Set(ByVal value As String)
            _nodo007 = value
        End Set
    End Property

    Public Property nodo008 As String
        Get
            Return _nodo008
        End Get
        Set(ByVal value As String)
            _nodo008 = value
        End Set
    End Property

    Public Property nodo009 As String
        Get
            Return _nodo009
        End Get
        Set(ByVal value As String)
            _nodo009 = value
        End Set
    End Property

    Public Property nodo010 As String
        Get
            Return _nodo010
        End Get
        Set(ByVal value As String)
            _nodo010 = value
        End Set
    End Property

    Public Property nodo011 As String
        Get
            Return _nodo011
        End Get
        Set(ByVal value As String)
            _nodo011 = value
        End Set
    End Property

    Public Property nodo012 As String
        Get
            Return _nodo012
        End Get
        Set(ByVal value As String)
            _nodo012 = value
        End Set
    End Property

    Public Property nodo013 As String
        Get
            Return _nodo013
        End Get
        Set(ByVal value As String)
            _nodo013 = value
        End Set
    End Property

    Public Property nodo014 As String
        Get
            Return _nodo014
        End Get
        Set(ByVal value As String)
            _nodo014 = value
        End Set
    End Property

    Public Property nodo015 As String
        Get
            Return _nodo015
        End Get
        Set(ByVal value As String)
            _nodo015 = value
        End Set
    End Property

    Public Property nodo016 As String
        Get
            Return _nodo016
        End Get
        Set(ByVal value As String)
            _nodo016 = value
        End Set
    End Property

    Public Property nodo017 As String
        Get
            Return _nodo017
        End Get
        Set(ByVal value As String)
            _nodo017 = value
        End Set
    End Property

    Public Property nodo018 As String
        Get
            Return _nodo018
        End Get
        Set(ByVal value As String)
            _nodo018 = value
        End Set
    End Property

    Public Property nodo019 As String
        Get
            Return _nodo019
        End Get
        Set(ByVal value As String)
            _nodo019 = value
        End Set
    End Property

    Public Property nodo020 As String
        Get
            Return _nodo020
        End Get
        Set(ByVal value As String)
            _nodo020 = value
        End Set
    End Property

    Public Property nodo021 As String
        Get
            Return _nodo021
        End Get
        Set(ByVal value As String)
            _nodo021 = value
        End Set
    End Property

    Public Property nodo022 As String
        Get
            Return _nodo022
        End Get
        Set(ByVal value As String)
            _nodo022 = value
        End Set
    End Property

    Public Property nodo023 As String
        Get
            Return _nodo023
        End Get
        Set(ByVal value As String)
            _nodo023 = value
        End Set
    End Property

    Public Property nodo024 As String
        Get
            Return _nodo024
        End Get
        Set(ByVal value As String)
            _nodo024 = value
        End Set
    End Property

    Public Property nodo025 As String
        Get
            Return _nodo025
        End Get
        Set(ByVal value As String)
            _nodo025 = value
        End Set
    End Property

    Public Property nodo026 As String
        Get
            Return _nodo026
        End Get
        Set(ByVal value As String)
            _nodo026 = value
        End Set
    End Property

    Public Property nodo027 As String
        Get
            Return _nodo027
        End Get
        Set(ByVal value As String)
            _nodo027 = value
        End Set
    End Property

    Public Property nodo028 As String
        Get
            Return _nodo028
        End Get
        Set(ByVal value As String)
            _nodo028 = value
        End Set
    End Property

    Public Property nodo029 As String
        Get
            Return _nodo029
        End Get
        Set(ByVal value As String)
            _nodo029 = value
        End Set
    End Property

    Public Property nodo030 As String
        Get
            Return _nodo030
        End Get
        Set(ByVal value As String)
            _nodo030 = value
        End Set
    End Property

    Public Property nodo031 As String
        Get
            Return _nodo031
        End Get
        Set(ByVal value As String)
            _nodo031 = value
        End Set
    End Property

    Public Property nodo032 As String
        Get
            Return _nodo032
        End Get
        Set(ByVal value As String)
            _nodo032 = value
        End Set
    End Property

    Public Property nodo033 As String
        Get
            Return _nodo033
        End Get
        Set(ByVal value As String)
            _nodo033 = value
        End Set
    End Property

    Public Property nodo034 As String
        Get
            Return _nodo034
        End Get
        Set(ByVal value As String)
            _nodo034 = value
        End Set
    End Property

    Public Property nodo035 As String
        Get
            Return _nodo035
        End Get
        Set(ByVal value As String)
            _nodo035 = value
        End Set
    End Property

    Public Property nodo036 As String
        Get
            Return _nodo036
        End Get
        Set(ByVal value As String)
            _nodo036 = value
        End Set
    End Property

    Public Property nodo037 As String
        Get
            Return _nodo037
        End Get
        Set(ByVal value As String)
            _nodo037 = value
        End Set
    End Property

    Public Property nodo038 As String
        Get
            Return _nodo038
        End Get
        Set(ByVal value As String)
            _nodo038 = value
        End Set
    End Property

    Public Property nodo039 As String
        Get
            Return _nodo039
        End Get
        Set(ByVal value As String)
            _nodo039 = value
        End Set
    End Property

    Public Property nodo040 As String
        Get
            Return _nodo040
        End Get
        Set(ByVal value As String)
            _nodo040 = value
        End Set
    End Property

    Public Property nodo041 As String
        Get
            Return _nodo041
        End Get
        Set(ByVal value As String)
            _nodo041 = value
        End Set
    End Property

    Public Property nodo042 As String
        Get
            Return _nodo042
        End Get
        Set(ByVal value As String)
            _nodo042 = value
        End Set
    End Property

    Public Property nodo043 As String
        Get
            Return _nodo043
        End Get
        Set(ByVal value As String)
            _nodo043 = value
        End Set
    End Property

    Public Property nodo044 As String
        Get
            Return _nodo044
        End Get
        Set(ByVal value As String)
            _nodo044 = value
        End Set
    End Property

    Public Property nodo045 As String
        Get
            Return _nodo045
        End Get
        Set(ByVal value As String)
            _nodo045 = value
        End Set
    End Property

    Public Property nodo046 As String
        Get
            Return _nodo046
        End Get
        Set(ByVal value As String)
            _nodo046 = value
        End Set
    End Property

    Public Property nodo047 As String
        Get
            Return _nodo047
        End Get
        Set(ByVal value As String)
            _nodo047 = value
        End Set
    End Property

    Public Property nodo048 As String
        Get
            Return _nodo048
        End Get
        Set(ByVal value As String)
            _nodo048 = value
        End Set
    End Property

    Public Property nodo049 As String
        Get
            Return _nodo049
        End Get
        Set(ByVal value As String)
            _nodo049 = value
        End Set
    End Property

    Public Property nodo050 As String
        Get
            Return _nodo050
        End Get
        Set(ByVal value As String)
            _nodo050 = value
        End Set
    End Property

    Public Property nodo051 As String
        Get
            Return _nodo051
        End Get
        Set(ByVal value As String)
            _nodo051 = value
        End Set
    End Property

    Public Property nodo052 As String
        Get
            Return _nodo052
        End Get
        Set(ByVal value As String)
            _nodo052 = value
        End Set
    End Property

    Public Property nodo053 As String
        Get
            Return _nodo053
        End Get
        Set(ByVal value As String)
            _nodo053 = value
        End Set
    End Property

    Public Property nodo054 As String
        Get
            Return _nodo054
        End Get
        Set(ByVal value As String)
            _nodo054 = value
        End Set
    End Property

    Public Property nodo055 As String
        Get
            Return _nodo055
        End Get
        Set(ByVal value As String)
            _nodo055 = value
        End Set
    End Property

    Public Property nodo056 As String
        Get
            Return _nodo056
        End Get
        Set(ByVal value As String)
            _nodo056 = value
        End Set
    End Property

    Public Property nodo057 As String
        Get
            Return _nodo057
        End Get
        Set(ByVal value As String)
            _nodo057 = value
        End Set
    End Property

    Public Property nodo058 As String
        Get
            Return _nodo058
        End Get
        Set(ByVal value As String)
            _nodo058 = value
        End Set
    End Property

    Public Property nodo059 As String
        Get
            Return _nodo059
        End Get
        Set(ByVal value As String)
            _nodo059 = value
        End Set
    End Property

    Public Property nodo060 As String
        Get
            Return _nodo060
        End Get
        Set(ByVal value As String)
            _nodo060 = value
        End Set
    End Property

    Public Property nodo061 As String
        Get
            Return _nodo061
        End Get
        Set(ByVal value As String)
            _nodo061 = value
        End Set
    End Property

    Public Property nodo062 As String
        Get
            Return _nodo062
        End Get
        Set(ByVal value As String)
            _nodo062 = value
        End Set
    End Property

    Public Property nodo063 As String
        Get
            Return _nodo063
        End Get
        Set(ByVal value As String)
            _nodo063 = value
        End Set
    End Property

    Public Property nodo064 As String
        Get
            Return _nodo064
        End Get
        Set(ByVal value As String)
            _nodo064 = value
        End Set
    End Property

    Public Property nodo065 As String
        Get
            Return _nodo065
        End Get
        Set(ByVal value As String)
            _nodo065 = value
        End Set
    End Property

    Public Property nodo066 As String
        Get
            Return _nodo066
        End Get
        Set(ByVal value As String)
            _nodo066 = value
        End Set
    End Property

    Public Property nodo067 As String
        Get
            Return _nodo067
        End Get
        Set(ByVal value As String)
            _nodo067 = value
        End Set
    End Property

    Public Property nodo068 As String
        Get
            Return _nodo068
        End Get
        Set(ByVal value As String)
            _nodo068 = value
        End Set
    End Property

    Public Property nodo069 As String
        Get
            Return _nodo069
        End Get
        Set(ByVal value As String)
            _nodo069 = value
        End Set
    End Property

    Public Property nodo070 As String
        Get
            Return _nodo070
        End Get
        Set(ByVal value As String)
            _nodo070 = value
        End Set
    End Property

    Public Property nodo071 As String
        Get
            Return _nodo071
        End Get
        Set(ByVal value As String)
            _nodo071 = value
        End Set
    End Property

    Public Property nodo072 As String
        Get
            Return _nodo072
        End Get
        Set(ByVal value As String)
            _nodo072 = value
        End Set
    End Property

    Public Property nodo073 As String
        Get
            Return _nodo073
        End Get
        Set(ByVal value As String)
            _nodo073 = value
        End Set
    End Property

    Public Property nodo074 As String
        Get
            Return _nodo074
        End Get
        Set(ByVal value As String)
            _nodo074 = value
        End Set
    End Property

    Public Property nodo075 As String
        Get
            Return _nodo075
        End Get
        Set(ByVal value As String)
            _nodo075 = value
        End Set
    End Property

    Public Property nodo076 As String
        Get
            Return _nodo076
        End Get
        Set(ByVal value As String)
            _nodo076 = value
        End Set
    End Property

    Public Property nodo077 As String
        Get
            Return _nodo077
        End Get
        Set(ByVal value As String)
            _nodo077 = value
        End Set
    End Property

    Public Property nodo078 As String
        Get
            Return _nodo078
        End Get
        Set(ByVal value As String)
            _nodo078 = value
        End Set
    End Property

    Public Property nodo079 As String
        Get
            Return _nodo079
        End Get
        Set(ByVal value As String)
            _nodo079 = value
        End Set
    End Property

    Public Property nodo080 As String
        Get
            Return _nodo080
        End Get
        Set(ByVal value As String)
            _nodo080 = value
        End Set
    End Property

    Public Property nodo081 As String
        Get
            Return _nodo081
        End Get
        Set(ByVal value As String)
            _nodo081 = value
        End Set
    End Property

    Public Property nodo082 As String
        Get
            Return _nodo082
        End Get
        Set(ByVal value As String)
            _nodo082 = value
        End Set
    End Property

    Public Property nodo083 As String
        Get
            Return _nodo083
        End Get
        Set(ByVal value As String)
            _nodo083 = value
        End Set
    End Property

    Public Property nodo084 As String
        Get
            Return _nodo084
        End Get
        Set(ByVal value As String)
            _nodo084 = value
        End Set
    End Property

    Public Property nodo085 As String
        Get
            Return _nodo085
        End Get
        Set(ByVal value As String)
            _nodo085 = value
        End Set
    End Property

    Public Property nodo086 As String
        Get
            Return _nodo086
        End Get
        Set(ByVal value As String)
            _nodo086 = value
        End Set
    End Property

    Public Property nodo087 As String
        Get
            Return _nodo087
        End Get
        Set(ByVal value As String)
            _nodo087 = value
        End Set
    End Property

    Public Property nodo088 As String
        Get
            Return _nodo088
        End Get
        Set(ByVal value As String)
            _nodo088 = value
        End Set
    End Property

    Public Property nodo089 As String
        Get
            Return _nodo089
        End Get
        Set(ByVal value As String)
            _nodo089 = value
        End Set
    End Property

    Public Property nodo090 As String
        Get
            Return _nodo090
        End Get
        Set(ByVal value As String)
            _nodo090 = value
        End Set
    End Property

    Public Property nodo091 As String
        Get
            Return _nodo091
        End Get
        Set(ByVal value As String)
            _nodo091 = value
        End Set
    End Property

    Public Property nodo092 As String
        Get
            Return _nodo092
        End Get
        Set(ByVal value As String)
            _nodo092 = value
        End Set
    End Property

    Public Property nodo093 As String
        Get
            Return _nodo093
        End Get
        Set(ByVal value As String)
            _nodo093 = value
        End Set
    End Property

    Public Property nodo094 As String
        Get
            Return _nodo094
        End Get
        Set(ByVal value As String)
            _nodo094 = value
        End Set
    End Property

    Public Property nodo095 As String
        Get
            Return _nodo095
        End Get
        Set(ByVal value As String)
            _nodo095 = value
        End Set
    End Property

    Public Property nodo096 As String
        Get
            Return _nodo096
        End Get
        Set(ByVal value As String)
            _nodo096 = value
        End Set
    End Property

    Public Property nodo097 As String
        Get
            Return _nodo097
        End Get
        Set(ByVal value As String)
            _nodo097 = value
        End Set
    End Property

    Public Property nodo098 As String
        Get
            Return _nodo098
        End Get
        Set(ByVal value As String)
            _nodo098 = value
        End Set
    End Property

    Public Property nodo099 As String
        Get
            Return _nodo099
        End Get
        Set(ByVal value As String)
            _nodo099 = value
        End Set
    End Property

    Public Property nodo100 As String
        Get
            Return _nodo100
        End Get
        Set(ByVal value As String)
            _nodo100 = value
        End Set
    End Property

    ''' <summary>
    ''' LeerPermisos resets nodo101 to nodo110 and then loads them. After that call they hold the
    ''' String form of the loaded column, or "False" when no row is found.
    ''' </summary>
    Public Property nodo101 As String
        Get
            ' After the first LeerPermisos call that gets past the reset, this never returns
            ' Nothing unless a caller sets it so, because both the reset and the load store text.
            Return _nodo101
        End Get
        Set(ByVal value As String)
            _nodo101 = value
        End Set
    End Property

    Public Property nodo102 As String
        Get
            Return _nodo102
        End Get
        Set(ByVal value As String)
            _nodo102 = value
        End Set
    End Property

    Public Property nodo103 As String
        Get
            Return _nodo103
        End Get
        Set(ByVal value As String)
            _nodo103 = value
        End Set
    End Property

    Public Property nodo104 As String
        Get
            Return _nodo104
        End Get
        Set(ByVal value As String)
            _nodo104 = value
        End Set
    End Property

    Public Property nodo105 As String
        Get
            Return _nodo105
        End Get
        Set(ByVal value As String)
            _nodo105 = value
        End Set
    End Property

    Public Property nodo106 As String
        Get
            Return _nodo106
        End Get
        Set(ByVal value As String)
            _nodo106 = value
        End Set
    End Property

    Public Property nodo107 As String
        Get
            Return _nodo107
        End Get
        Set(ByVal value As String)
            _nodo107 = value
        End Set
    End Property

    Public Property nodo108 As String
        Get
            Return _nodo108
        End Get
        Set(ByVal value As String)
            _nodo108 = value
        End Set
    End Property

    Public Property nodo109 As String
        Get
            Return _nodo109
        End Get
        Set(ByVal value As String)
            _nodo109 = value
        End Set
    End Property

    Public Property nodo110 As String
        Get
            Return _nodo110
        End Get
        Set(ByVal value As String)
            _nodo110 = value
        End Set
    End Property

    Public Property nodo111 As String
        Get
            Return _nodo111
        End Get
        Set(ByVal value As String)
            _nodo111 = value
        End Set
    End Property

    Public Property nodo112 As String
        Get
            Return _nodo112
        End Get
        Set(ByVal value As String)
            _nodo112 = value
        End Set
    End Property

    Public Property nodo113 As String
        Get
            Return _nodo113
        End Get
        Set(ByVal value As String)
            _nodo113 = value
        End Set
    End Property

    Public Property nodo114 As String
        Get
            Return _nodo114
        End Get
        Set(ByVal value As String)
            _nodo114 = value
        End Set
    End Property

    Public Property nodo115 As String
        Get
            Return _nodo115
        End Get
        Set(ByVal value As String)
            _nodo115 = value
        End Set
    End Property

    Public Property nodo116 As String
        Get
            Return _nodo116
        End Get
        Set(ByVal value As String)
            _nodo116 = value
        End Set
    End Property

    Public Property nodo117 As String
        Get
            Return _nodo117
        End Get
        Set(ByVal value As String)
            _nodo117 = value
        End Set
    End Property

    Public Property nodo118 As String
        Get
            Return _nodo118
        End Get
        Set(ByVal value As String)
            _nodo118 = value
        End Set
    End Property

    Public Property nodo119 As String
        Get
            Return _nodo119
        End Get
        Set(ByVal value As String)
            _nodo119 = value
        End Set
    End Property

    Public Property nodo120 As String
        Get
            Return _nodo120
        End Get
        Set(ByVal value As String)
            _nodo120 = value
        End Set
    End Property

    Public Property nodo121 As String
        Get
            Return _nodo121
        End Get
        Set(ByVal value As String)
            _nodo121 = value
        End Set
    End Property

    Public Property nodo122 As String
        Get
            Return _nodo122
        End Get
        Set(ByVal value As String)
            _nodo122 = value
        End Set
    End Property

    Public Property nodo123 As String
        Get
            Return _nodo123
        End Get
        Set(ByVal value As String)
            _nodo123 = value
        End Set
    End Property

    Public Property nodo124 As String
        Get
            Return _nodo124
        End Get
        Set(ByVal value As String)
            _nodo124 = value
        End Set
    End Property

    Public Property nodo125 As String
        Get
            Return _nodo125
        End Get
        Set(ByVal value As String)
            _nodo125 = value
        End Set
    End Property

    Public Property nodo126 As String
        Get
            Return _nodo126
        End Get
        Set(ByVal value As String)
            _nodo126 = value
        End Set
    End Property

    Public Property nodo127 As String
        Get
            Return _nodo127
        End Get
        Set(ByVal value As String)
            _nodo127 = value
        End Set
    End Property

    Public Property nodo128 As String
        Get
            Return _nodo128
        End Get
        Set(ByVal value As String)
            _nodo128 = value
        End Set
    End Property

    Public Property nodo129 As String
        Get
            Return _nodo129
        End Get
        Set(ByVal value As String)
            _nodo129 = value
        End Set
    End Property

    Public Property nodo130 As String
        Get
            Return _nodo130
        End Get
        Set(ByVal value As String)
            _nodo130 = value
        End Set
    End Property

    Public Property nodo131 As String
        Get
            Return _nodo131
        End Get
        Set(ByVal value As String)
            _nodo131 = value
        End Set
    End Property

    ''' <summary>
    ''' From this property to nodo150, the getter returns "False" after any LeerPermisos call that
    ''' completes, with or without a row, unless a caller has set a value since that call.
    ''' </summary>
    Public Property nodo132 As String
        Get
            Return _nodo132
        End Get
        Set(ByVal value As String)
            _nodo132 = value
        End Set
    End Property

    Public Property nodo133 As String
        Get
            Return _nodo133
        End Get
        Set(ByVal value As String)
            _nodo133 = value
        End Set
    End Property

    Public Property nodo134 As String
        Get
            Return _nodo134
        End Get
        Set(ByVal value As String)
            _nodo134 = value
        End Set
    End Property

    Public Property nodo135 As String
        Get
            Return _nodo135
        End Get
        Set(ByVal value As String)
            _nodo135 = value
        End Set
    End Property

    Public Property nodo136 As String
        Get
            Return _nodo136
        End Get
        Set(ByVal value As String)
            _nodo136 = value
        End Set
    End Property

    Public Property nodo137 As String
        Get
            Return _nodo137
        End Get
        Set(ByVal value As String)
            _nodo137 = value
        End Set
    End Property

    Public Property nodo138 As String
        Get
            Return _nodo138
        End Get
        Set(ByVal value As String)
            _nodo138 = value
        End Set
    End Property

    Public Property nodo139 As String
        Get
            Return _nodo139
        End Get
        Set(ByVal value As String)
            _nodo139 = value
        End Set
    End Property

    Public Property nodo140 As String
        Get
            Return _nodo140
        End Get
        Set(ByVal value As String)
            _nodo140 = value
        End Set
    End Property

    Public Property nodo141 As String
        Get
            Return _nodo141
        End Get
        Set(ByVal value As String)
            _nodo141 = value
        End Set
    End Property

    Public Property nodo142 As String
        Get
            Return _nodo142
        End Get
        Set(ByVal value As String)
            _nodo142 = value
        End Set
    End Property

    Public Property nodo143 As String
        Get
            Return _nodo143
        End Get
        Set(ByVal value As String)
            _nodo143 = value
        End Set
    End Property

    Public Property nodo144 As String
        Get
            Return _nodo144
        End Get
        Set(ByVal value As String)
            _nodo144 = value
        End Set
    End Property

    Public Property nodo145 As String
        Get
            Return _nodo145
        End Get
        Set(ByVal value As String)
            _nodo145 = value
        End Set
    End Property

    Public Property nodo146 As String
        Get
            Return _nodo146
        End Get
        Set(ByVal value As String)
            _nodo146 = value
        End Set
    End Property

    Public Property nodo147 As String
        Get
            Return _nodo147
        End Get
        Set(ByVal value As String)
            _nodo147 = value
        End Set
    End Property

    Public Property nodo148 As String
        Get
            Return _nodo148
        End Get
        Set(ByVal value As String)
            _nodo148 = value
        End Set
    End Property

    Public Property nodo149 As String
        Get
            Return _nodo149
        End Get
        Set(ByVal value As String)
            _nodo149 = value
        End Set
    End Property

    Public Property nodo150 As String
        Get
            Return _nodo150
        End Get
        Set(ByVal value As String)
            ' Through the setters is the only way nodo132 to nodo150 hold anything other than
            ' Nothing or "False".
            _nodo150 = value
        End Set
    End Property

#End Region

#Region "Metodos"


    ''' <summary>
    ''' Reads one column of the user's permission row by position and stores it in modulo. It
    ''' returns True when the procedure returns a row and False otherwise. Only the first row is
    ''' used. Inside this method the Integer parameter shadows the modulo property, so the
    ''' property's backing field is written as _modulo.
    ''' </summary>
    Public Function Leer(ByVal modulo As Integer) As Boolean
        ' Doubling each single quote stops a quote inside login_id from closing the SQL literal
        ' early. For example, a'b is sent as 'a''b'.
        Dim consulta = "exec sp_VenPermisos_Modulo '" & Replace(login_id, "'", "''") & "'"
        ' This sends the same procedure call as LeerPermisos. Leer picks its column by position,
        ' while LeerPermisos picks by name. Reordering the procedure's columns therefore changes
        ' what Leer returns but not what LeerPermisos loads.
        Dim reader = _bd.obtenerDatos(consulta)
        ' Only the first row is looked at. Any further rows are ignored.
        If reader.Read Then
            ' The module number is offset by four, so modulo 1 reads ordinal 5 (the sixth column)
            ' and modulo 0 reads ordinal 4. With modulo at 0 or above, ordinals 0 to 3 are never
            ' reached. modulo + 4 must lie between 0 and the column count minus one, or the
            ' indexer throws. A null column leaves _modulo as it was. Trim strips leading and
            ' trailing spaces from the converted text.
            If Not IsDBNull(reader(modulo + 4)) Then _modulo = Trim(reader(modulo + 4))
            ' This is set only after the column has been read, so an out-of-range index leaves it
            ' at its previous value.
            _isondatabase = True

            ' Assigning to the function name sets the result without leaving the method, so
            ' control still falls through to reader.Close below.
            Leer = True
        Else
            ' _modulo is not cleared here. The return value is the only thing that tells a missing
            ' row apart from a value left by an earlier call.
            _isondatabase = False
            ' Reached when the first Read finds no row. No exception is raised for that case, and,
            ' as in the True branch, control falls through to reader.Close.
            Leer = False
        End If
        ' Only the reader is closed here. LeerPermisos also calls CerrarBD after closing its
        ' reader, and this method does not.
        reader.Close()
    End Function

    ''' <summary>
    ''' Loads the access switches from the user's permission row and returns True when a row is
    ''' found. All 150 switches are reset before the query. Because of that, a missing row leaves
    ''' every switch at "False" rather than at an earlier call's values.
    ''' </summary>
    Public Function LeerPermisos() As Boolean
        ' Implicit conversion stores False as the String "False". The reset must stay ahead of the
        ' query. The Else branch assigns nothing, and the numbers that are never loaded rely on
        ' this reset for their value.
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
        _nodo022 = False
        _nodo023 = False
        _nodo024 = False
        _nodo025 = False
        _nodo026 = False
        _nodo027 = False
        _nodo028 = False
        _nodo029 = False
        _nodo030 = False
        _nodo031 = False
        _nodo032 = False
        _nodo033 = False
        _nodo034 = False
        _nodo035 = False
        _nodo036 = False
        _nodo037 = False
        _nodo038 = False
        _nodo039 = False
        _nodo040 = False
        _nodo041 = False
        _nodo042 = False
        _nodo043 = False
        _nodo044 = False
        _nodo045 = False
        _nodo046 = False
        _nodo047 = False
        _nodo048 = False
        _nodo049 = False
        _nodo050 = False
        _nodo051 = False
        _nodo052 = False
        _nodo053 = False
        _nodo054 = False
        _nodo055 = False
        _nodo056 = False
        _nodo057 = False
        _nodo058 = False
        _nodo059 = False
        _nodo060 = False
        _nodo061 = False
        _nodo062 = False
        _nodo063 = False
        _nodo064 = False
        _nodo065 = False
        _nodo066 = False
        _nodo067 = False
        _nodo068 = False
        _nodo069 = False
        _nodo070 = False
        _nodo071 = False
        _nodo072 = False
        _nodo073 = False
        _nodo074 = False
        _nodo075 = False
        _nodo076 = False
        _nodo077 = False
        _nodo078 = False
        _nodo079 = False
        _nodo080 = False
        _nodo081 = False
        _nodo082 = False
        _nodo083 = False
        _nodo084 = False
        _nodo085 = False
        _nodo086 = False
        _nodo087 = False
        _nodo088 = False
        _nodo089 = False
        _nodo090 = False
        _nodo091 = False
        _nodo092 = False
        _nodo093 = False
        _nodo094 = False
        _nodo095 = False
        _nodo096 = False
        _nodo097 = False
        _nodo098 = False
        _nodo099 = False
        _nodo100 = False
        _nodo101 = False
        _nodo102 = False
        _nodo103 = False
        _nodo104 = False
        _nodo105 = False
        _nodo106 = False
        _nodo107 = False
        _nodo108 = False
        _nodo109 = False
        _nodo110 = False
        _nodo111 = False
        _nodo112 = False
        _nodo113 = False
        _nodo114 = False
        _nodo115 = False
        _nodo116 = False
        _nodo117 = False
        _nodo118 = False
        _nodo119 = False
        _nodo120 = False
        _nodo121 = False
        _nodo122 = False
        _nodo123 = False
        _nodo124 = False
        _nodo125 = False
        _nodo126 = False
        _nodo127 = False
        _nodo128 = False
        _nodo129 = False
        _nodo130 = False
        _nodo131 = False
        _nodo132 = False
        _nodo133 = False
        _nodo134 = False
        _nodo135 = False
        _nodo136 = False
        _nodo137 = False
        _nodo138 = False
        _nodo139 = False
        _nodo140 = False
        _nodo141 = False
        _nodo142 = False
        _nodo143 = False
        _nodo144 = False
        _nodo145 = False
        _nodo146 = False
        _nodo147 = False
        _nodo148 = False
        _nodo149 = False
        ' Once this line runs, every field from 001 to 150 holds "False", whatever earlier calls
        ' or setters left in them. A failure in the query below therefore cannot expose switches
        ' from an earlier load.
        _nodo150 = False

        ' Built exactly as in Leer, so both methods ask for the same user's row. A change to the
        ' quoting or the procedure name must be made in both places, or the two methods could read
        ' different rows for one login.
        Dim consulta = "exec sp_VenPermisos_Modulo '" & Replace(login_id, "'", "''") & "'"
        ' If this call throws, the reset has already run, so every switch reads "False" while
        ' _isondatabase keeps its earlier value.
        Dim reader = _bd.obtenerDatos(consulta)
        ' Only the first row is read. Any further rows are ignored.
        If reader.Read Then
            ' Each column is converted to String on assignment, so a Boolean column becomes "True"
            ' or "False", the same text the reset uses. A DBNull column makes that conversion
            ' throw, and so does a column name missing from the result. Either way the method
            ' exits before _isondatabase or the return value is set. Switches assigned before the
            ' failing one keep their new values, and the rest stay "False".
            _nodo001 = reader("nodo001")
            ' For example, if column nodo002 holds the Boolean True, _nodo002 becomes "True". If
            ' it held the integer 1, it would become "1", so a caller comparing against "True"
            ' treats only Boolean columns as switched on.
            _nodo002 = reader("nodo002")
            _nodo003 = reader("nodo003")
            _nodo004 = reader("nodo004")
            _nodo005 = reader("nodo005")
            _nodo006 = reader("nodo006")
            _nodo007 = reader("nodo007")
            _nodo008 = reader("nodo008")
            _nodo009 = reader("nodo009")
            _nodo010 = reader("nodo010")
            _nodo011 = reader("nodo011")
            _nodo012 = reader("nodo012")
            _nodo013 = reader("nodo013")
            _nodo014 = reader("nodo014")
            _nodo015 = reader("nodo015")
            _nodo016 = reader("nodo016")
            _nodo017 = reader("nodo017")
            _nodo018 = reader("nodo018")
            _nodo019 = reader("nodo019")
            _nodo020 = reader("nodo020")
            _nodo021 = reader("nodo021")
            _nodo022 = reader("nodo022")
            _nodo023 = reader("nodo023")
            _nodo024 = reader("nodo024")
            _nodo025 = reader("nodo025")
            _nodo026 = reader("nodo026")
            _nodo027 = reader("nodo027")
            _nodo028 = reader("nodo028")
            _nodo029 = reader("nodo029")
            _nodo030 = reader("nodo030")
            _nodo031 = reader("nodo031")
            _nodo032 = reader("nodo032")
            _nodo033 = reader("nodo033")
            _nodo034 = reader("nodo034")
            _nodo035 = reader("nodo035")
            _nodo036 = reader("nodo036")
            _nodo037 = reader("nodo037")
            _nodo038 = reader("nodo038")
            _nodo039 = reader("nodo039")
            _nodo040 = reader("nodo040")
            _nodo041 = reader("nodo041")
            _nodo042 = reader("nodo042")
            _nodo043 = reader("nodo043")
            _nodo044 = reader("nodo044")
            _nodo045 = reader("nodo045")
            _nodo046 = reader("nodo046")
            _nodo047 = reader("nodo047")
            _nodo048 = reader("nodo048")
            _nodo049 = reader("nodo049")
            _nodo050 = reader("nodo050")
            _nodo051 = reader("nodo051")
            _nodo052 = reader("nodo052")
            _nodo053 = reader("nodo053")
            _nodo054 = reader("nodo054")
            _nodo055 = reader("nodo055")
            _nodo056 = reader("nodo056")
            _nodo057 = reader("nodo057")
            _nodo058 = reader("nodo058")
            _nodo059 = reader("nodo059")
            _nodo060 = reader("nodo060")
            _nodo061 = reader("nodo061")
            _nodo062 = reader("nodo062")
            _nodo063 = reader("nodo063")
            _nodo064 = reader("nodo064")
            _nodo065 = reader("nodo065")
            _nodo066 = reader("nodo066")
            _nodo067 = reader("nodo067")
            _nodo068 = reader("nodo068")
            _nodo069 = reader("nodo069")
            _nodo070 = reader("nodo070")
            _nodo071 = reader("nodo071")
            _nodo072 = reader("nodo072")
            _nodo073 = reader("nodo073")
            _nodo074 = reader("nodo074")
            _nodo075 = reader("nodo075")
            _nodo076 = reader("nodo076")
            _nodo077 = reader("nodo077")
            _nodo078 = reader("nodo078")
            _nodo079 = reader("nodo079")
            _nodo080 = reader("nodo080")
            _nodo081 = reader("nodo081")
            _nodo082 = reader("nodo082")
            _nodo083 = reader("nodo083")
            _nodo084 = reader("nodo084")
            _nodo085 = reader("nodo085")
            _nodo086 = reader("nodo086")
            _nodo087 = reader("nodo087")
            _nodo088 = reader("nodo088")
            _nodo089 = reader("nodo089")
            _nodo090 = reader("nodo090")
            _nodo091 = reader("nodo091")
            _nodo092 = reader("nodo092")
            _nodo093 = reader("nodo093")
            _nodo094 = reader("nodo094")
            _nodo095 = reader("nodo095")
            _nodo096 = reader("nodo096")
            _nodo097 = reader("nodo097")
            _nodo098 = reader("nodo098")
            _nodo099 = reader("nodo099")
            _nodo100 = reader("nodo100")
            _nodo101 = reader("nodo101")
            _nodo102 = reader("nodo102")
            _nodo103 = reader("nodo103")
            _nodo104 = reader("nodo104")
            _nodo105 = reader("nodo105")
            _nodo106 = reader("nodo106")
            _nodo107 = reader("nodo107")
            _nodo108 = reader("nodo108")
            _nodo109 = reader("nodo109")
            _nodo110 = reader("nodo110")
            ' Reading nodo113 before nodo112 has no effect, because each column is looked up by
            ' name.
            _nodo111 = reader("nodo111")
            _nodo113 = reader("nodo113")
            _nodo112 = reader("nodo112")
            _nodo114 = reader("nodo114")
            _nodo115 = reader("nodo115")
            _nodo116 = reader("nodo116")
            _nodo117 = reader("nodo117")
            _nodo118 = reader("nodo118")
            _nodo119 = reader("nodo119")
            _nodo120 = reader("nodo120")
            _nodo121 = reader("nodo121")
            _nodo122 = reader("nodo122")
            _nodo123 = reader("nodo123")
            _nodo124 = reader("nodo124")
            _nodo125 = reader("nodo125")
            _nodo126 = reader("nodo126")
            _nodo127 = reader("nodo127")
            _nodo128 = reader("nodo128")
            _nodo129 = reader("nodo129")
            _nodo130 = reader("nodo130")
            ' nodo131 is the last switch loaded. nodo132 to nodo150 keep the "False" set by the
            ' reset.
            _nodo131 = reader("nodo131")

            ' This is set only after every column has converted. If any conversion above throws,
            ' _isondatabase keeps its previous value.
            _isondatabase = True
            ' As in Leer, the result is assigned through the function name, so execution continues
            ' to reader.Close and CerrarBD instead of returning here.
            LeerPermisos = True
        Else
            ' All switches stay at the "False" written by the reset.
            _isondatabase = False
            ' To a caller reading the properties, a missing row looks the same as a row whose
            ' switches are all False. Only this return value or _isondatabase shows that no row
            ' came back.
            LeerPermisos = False
        End If
        ' Neither this line nor CerrarBD runs when a conversion above throws, because nothing in
        ' this method catches the exception.
        reader.Close()
        ' This sits after the If block, so every call that reaches it runs it, with or without a
        ' row. Leer has no such call, and a Leer made after a LeerPermisos works through the same
        ' _bd after CerrarBD has run on it.
        _bd.CerrarBD()
    End Function


#End Region

End Class
