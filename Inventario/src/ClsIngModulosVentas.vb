Imports System.Data.SqlClient

''' <summary>
''' Holds one user's sales permissions as loaded from sp_VenPermisos_Modulo. Every value is kept as
''' String, including the hundred nodo flags, so callers compare text rather than Booleans. Each
''' instance builds its own BD from the connection string given to the constructor.
''' </summary>
Public Class ClsIngModulosVentas

    ''' <summary>
    ''' Filled only by LeerPermisos, from the login column of the first row, trimmed, and only when
    ''' that column is not NULL. No property exposes it, so it is visible only inside the class.
    ''' Both read methods build their command from login_id, not from this field.
    ''' </summary>
    Private _login As String
    ''' <summary>
    ''' Written and read only through the nomusu property. Neither Leer nor LeerPermisos assigns it,
    ''' so it stays Nothing until a caller sets it.
    ''' </summary>
    Private _nomusu As String
    ''' <summary>
    ''' Like _nomusu, this field is pure storage for callers. No read method in the class fills it
    ''' from the procedure's row.
    ''' </summary>
    Private _cargo As String
    ''' <summary>
    ''' Set only through the codigo property. The database reads leave it as the caller last set it,
    ''' or Nothing on a new instance.
    ''' </summary>
    Private _codigo As String
    ''' <summary>
    ''' Set only through the nombre property. Nothing in Leer or LeerPermisos touches it, so it
    ''' never reflects the database by itself.
    ''' </summary>
    Private _nombre As String
    ''' <summary>
    ''' Written by Leer from a column chosen by ordinal, and by the modulo setter. Whichever ran
    ''' last wins. Leer stores the value trimmed, while a caller's value is stored exactly as given.
    ''' </summary>
    Private _modulo As String
    ''' <summary>
    ''' _nodo001 to _nodo100 line up one to one with the columns nodo001 to nodo100 that
    ''' LeerPermisos reads by name. Adding a flag means adding a field, a property and a reader line
    ''' with the same number.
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
    ''' <summary>
    ''' _nodo021 is the last field that LeerPermisos resets to the text "False" before it queries.
    ''' </summary>
    Private _nodo021 As String
    ''' <summary>
    ''' _nodo022 is the first of the fields that LeerPermisos leaves untouched when no row comes
    ''' back. From here through _nodo100, a field is Nothing on a new instance until the first load
    ''' that finds a row.
    ''' </summary>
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

    ''' <summary>
    ''' Set once in the constructor and never replaced. Both read methods send their command through
    ''' it, so every query an instance makes uses the connection string given to New.
    ''' </summary>
    Private _bd As BD

    ''' <summary>
    ''' Both Leer and LeerPermisos set this, so it reflects only the last of the two to run.
    ''' </summary>
    Private _isondatabase As Boolean

    ''' <summary>
    ''' Only _bd is set here. Every String field starts as Nothing, and _isondatabase starts as
    ''' False, until Leer or LeerPermisos finds a row.
    ''' </summary>
    Public Sub New(strCon As String)
        _bd = New BD(strCon)
    End Sub

    ''' <summary>
    ''' Holds text, although Leer takes an Integer argument with the same name. Inside Leer that
    ''' name means the Integer, so Leer writes the field _modulo directly rather than going through
    ''' this property.
    ''' </summary>
    Public Property modulo() As String
        Get
            Return _modulo
        End Get
        Set(value As String)
            _modulo = value
        End Set
    End Property

    ''' <summary>
    ''' Pure storage. Nothing in this class fills nomusu from the database.
    ''' </summary>
    Public Property nomusu() As String
        Get
            Return _nomusu
        End Get
        Set(value As String)
            _nomusu = value
        End Set
    End Property

    ''' <summary>
    ''' Like nomusu, cargo is set only by callers, and no read method assigns _cargo.
    ''' </summary>
    Public Property cargo() As String
        Get
            Return _cargo
        End Get
        Set(value As String)
            _cargo = value
        End Set
    End Property

    ''' <summary>
    ''' This setter declares ByVal explicitly, while most others omit it. In Visual Basic both forms
    ''' mean the same, because ByVal is the default.
    ''' </summary>
    Public Property codigo() As String
        Get
            Return _codigo
        End Get
        Set(ByVal value As String)
            _codigo = value
        End Set
    End Property

    ''' <summary>
    ''' Set only by callers. Neither read method loads a name from the procedure's row.
    ''' </summary>
    Public Property nombre() As String
        Get
            Return _nombre
        End Get
        Set(ByVal value As String)
            _nombre = value
        End Set
    End Property

    ''' <summary>
    ''' The nodo properties only store and return the field, and nothing checks the text. A caller
    ''' can replace a loaded value with any string, and the next LeerPermisos overwrites it.
    ''' </summary>
    Public Property nodo001() As String
        Get
            ' The getter returns text, never a Boolean. With the implicit conversions this file
            ' relies on, If obj.nodo001 Then turns the text back into a Boolean: "True" and
            ' "False" convert, while other non-numeric text throws InvalidCastException.
            Return _nodo001
        End Get
        Set(ByVal value As String)
            _nodo001 = value
        End Set
    End Property

    ''' <summary>
    ''' After a LeerPermisos call that finds no row, this returns "False". That happens because
    ''' _nodo002 is among the fields reset before the query runs.
    ''' </summary>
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
        Set(value As String)
            _nodo003 = value
        End Set
    End Property

    Public Property nodo004() As String
        Get
            Return _nodo004
        End Get
        Set(value As String)
            _nodo004 = value
        End Set
    End Property

    Public Property nodo005() As String
        Get
            Return _nodo005
        End Get
        Set(value As String)
            _nodo005 = value
        End Set
    End Property

    Public Property nodo006() As String
        Get
            Return _nodo006
        End Get
        Set(value As String)
            _nodo006 = value
        End Set
    End Property

    Public Property nodo007() As String
        Get
            Return _nodo007
        End Get
        Set(value As String)
            _nodo007 = value
        End Set
    End Property

    Public Property nodo008() As String
        Get
            Return _nodo008
        End Get
        Set(value As String)
            _nodo008 = value
        End Set
    End Property

    Public Property nodo009() As String
        Get
            Return _nodo009
        End Get
        Set(value As String)
            _nodo009 = value
        End Set
    End Property

    Public Property nodo010() As String
        Get
            Return _nodo010
        End Get
        Set(value As String)
            _nodo010 = value
        End Set
    End Property

    Public Property nodo011() As String
        Get
            Return _nodo011
        End Get
        Set(value As String)
            _nodo011 = value
        End Set
    End Property

    Public Property nodo012() As String
        Get
            Return _nodo012
        End Get
        Set(value As String)
            _nodo012 = value
        End Set
    End Property

    Public Property nodo013() As String
        Get
            Return _nodo013
        End Get
        Set(value As String)
            _nodo013 = value
        End Set
    End Property

    Public Property nodo014() As String
        Get
            Return _nodo014
        End Get
        Set(value As String)
            _nodo014 = value
        End Set
    End Property

    Public Property nodo015() As String
        Get
            Return _nodo015
        End Get
        Set(value As String)
            _nodo015 = value
        End Set
    End Property

    Public Property nodo016() As String
        Get
            Return _nodo016
        End Get
        Set(value As String)
            _nodo016 = value
        End Set
    End Property

    Public Property nodo017() As String
        Get
            Return _nodo017
        End Get
        Set(value As String)
            _nodo017 = value
        End Set
    End Property

    Public Property nodo018() As String
        Get
            Return _nodo018
        End Get
        Set(value As String)
            _nodo018 = value
        End Set
    End Property

    Public Property nodo019() As String
        Get
            Return _nodo019
        End Get
        Set(value As String)
            _nodo019 = value
        End Set
    End Property

    Public Property nodo020() As String
        Get
            Return _nodo020
        End Get
        Set(value As String)
            _nodo020 = value
        End Set
    End Property

    ''' <summary>
    ''' nodo021 is the highest flag whose value is fixed by every LeerPermisos call, either reset to
    ''' "False" or loaded from the row. From nodo022 on, a property can still show a value from an
    ''' earlier load.
    ''' </summary>
    Public Property nodo021() As String
        Get
            Return _nodo021
        End Get
        Set(value As String)
            _nodo021 = value
        End Set
    End Property

    ''' <summary>
    ''' Before any LeerPermisos that found a row, this returns Nothing, not "False", because
    ''' _nodo022 is not reset. In that state a test such as nodo022 = "True" compares Nothing as an
    ''' empty string and gives False.
    ''' </summary>
    Public Property nodo022() As String
        Get
            Return _nodo022
        End Get
        Set(value As String)
            _nodo022 = value
        End Set
    End Property

    Public Property nodo023() As String
        Get
            Return _nodo023
        End Get
        Set(value As String)
            _nodo023 = value
        End Set
    End Property

    Public Property nodo024() As String
        Get
            Return _nodo024
        End Get
        Set(value As String)
            _nodo024 = value
        End Set
    End Property

    Public Property nodo025() As String
        Get
            Return _nodo025
        End Get
        Set(value As String)
            _nodo025 = value
        End Set
    End Property

    Public Property nodo026() As String
        Get
            Return _nodo026
        End Get
        Set(value As String)
            _nodo026 = value
        End Set
    End Property

    Public Property nodo027() As String
        Get
            Return _nodo027
        End Get
        Set(value As String)
            _nodo027 = value
        End Set
    End Property

    Public Property nodo028() As String
        Get
            Return _nodo028
        End Get
        Set(value As String)
            _nodo028 = value
        End Set
    End Property

    Public Property nodo029() As String
        Get
            Return _nodo029
        End Get
        Set(value As String)
            _nodo029 = value
        End Set
    End Property

    Public Property nodo030() As String
        Get
            Return _nodo030
        End Get
        Set(value As String)
            _nodo030 = value
        End Set
    End Property

    Public Property nodo031() As String
        Get
            Return _nodo031
        End Get
        Set(value As String)
            _nodo031 = value
        End Set
    End Property

    Public Property nodo032() As String
        Get
            Return _nodo032
        End Get
        Set(value As String)
            _nodo032 = value
        End Set
    End Property

    Public Property nodo033() As String
        Get
            Return _nodo033
        End Get
        Set(value As String)
            _nodo033 = value
        End Set
    End Property

    Public Property nodo034() As String
        Get
            Return _nodo034
        End Get
        Set(value As String)
            _nodo034 = value
        End Set
    End Property

    Public Property nodo035() As String
        Get
            Return _nodo035
        End Get
        Set(value As String)
            _nodo035 = value
        End Set
    End Property

    Public Property nodo036() As String
        Get
            Return _nodo036
        End Get
        Set(value As String)
            _nodo036 = value
        End Set
    End Property

    Public Property nodo037() As String
        Get
            Return _nodo037
        End Get
        Set(value As String)
            _nodo037 = value
        End Set
    End Property

    Public Property nodo038() As String
        Get
            Return _nodo038
        End Get
        Set(value As String)
            _nodo038 = value
        End Set
    End Property

    Public Property nodo039() As String
        Get
            Return _nodo039
        End Get
        Set(value As String)
            _nodo039 = value
        End Set
    End Property

    Public Property nodo040() As String
        Get
            Return _nodo040
        End Get
        Set(value As String)
            _nodo040 = value
        End Set
    End Property

    Public Property nodo041() As String
        Get
            Return _nodo041
        End Get
        Set(value As String)
            _nodo041 = value
        End Set
    End Property

    Public Property nodo042() As String
        Get
            Return _nodo042
        End Get
        Set(value As String)
            _nodo042 = value
        End Set
    End Property

    Public Property nodo043() As String
        Get
            Return _nodo043
        End Get
        Set(value As String)
            _nodo043 = value
        End Set
    End Property

    Public Property nodo044() As String
        Get
            Return _nodo044
        End Get
        Set(value As String)
            _nodo044 = value
        End Set
    End Property

    Public Property nodo045() As String
        Get
            Return _nodo045
        End Get
        Set(value As String)
            _nodo045 = value
        End Set
    End Property

    Public Property nodo046() As String
        Get
            Return _nodo046
        End Get
        Set(value As String)
            _nodo046 = value
        End Set
    End Property

    Public Property nodo047() As String
        Get
            Return _nodo047
        End Get
        Set(value As String)
            _nodo047 = value
        End Set
    End Property

    Public Property nodo048() As String
        Get
            Return _nodo048
        End Get
        Set(value As String)
            _nodo048 = value
        End Set
    End Property

    Public Property nodo049() As String
        Get
            Return _nodo049
        End Get
        Set(value As String)
            _nodo049 = value
        End Set
    End Property

    Public Property nodo050() As String
        Get
            Return _nodo050
        End Get
        Set(value As String)
            _nodo050 = value
        End Set
    End Property

    Public Property nodo051() As String
        Get
            Return _nodo051
        End Get
        Set(value As String)
            _nodo051 = value
        End Set
    End Property

    Public Property nodo052() As String
        Get
            Return _nodo052
        End Get
        Set(value As String)
            _nodo052 = value
        End Set
    End Property

    Public Property nodo053() As String
        Get
            Return _nodo053
        End Get
        Set(value As String)
            _nodo053 = value
        End Set
    End Property

    Public Property nodo054() As String
        Get
            Return _nodo054
        End Get
        Set(value As String)
            _nodo054 = value
        End Set
    End Property

    Public Property nodo055() As String
        Get
            Return _nodo055
        End Get
        Set(value As String)
            _nodo055 = value
        End Set
    End Property

    Public Property nodo056() As String
        Get
            Return _nodo056
        End Get
        Set(value As String)
            _nodo056 = value
        End Set
    End Property

    Public Property nodo057() As String
        Get
            Return _nodo057
        End Get
        Set(value As String)
            _nodo057 = value
        End Set
    End Property

    Public Property nodo058() As String
        Get
            Return _nodo058
        End Get
        Set(value As String)
            _nodo058 = value
        End Set
    End Property

    Public Property nodo059() As String
        Get
            Return _nodo059
        End Get
        Set(value As String)
            _nodo059 = value
        End Set
    End Property

    Public Property nodo060() As String
        Get
            Return _nodo060
        End Get
        Set(value As String)
            _nodo060 = value
        End Set
    End Property

    Public Property nodo061() As String
        Get
            Return _nodo061
        End Get
        Set(value As String)
            _nodo061 = value
        End Set
    End Property

    Public Property nodo062() As String
        Get
            Return _nodo062
        End Get
        Set(value As String)
            _nodo062 = value
        End Set
    End Property

    Public Property nodo063() As String
        Get
            Return _nodo063
        End Get
        Set(value As String)
            _nodo063 = value
        End Set
    End Property

    Public Property nodo064() As String
        Get
            Return _nodo064
        End Get
        Set(value As String)
            _nodo064 = value
        End Set
    End Property

    Public Property nodo065() As String
        Get
            Return _nodo065
        End Get
        Set(value As String)
            _nodo065 = value
        End Set
    End Property

    Public Property nodo066() As String
        Get
            Return _nodo066
        End Get
        Set(value As String)
            _nodo066 = value
        End Set
    End Property

    Public Property nodo067() As String
        Get
            Return _nodo067
        End Get
        Set(value As String)
            _nodo067 = value
        End Set
    End Property

    Public Property nodo068() As String
        Get
            Return _nodo068
        End Get
        Set(value As String)
            _nodo068 = value
        End Set
    End Property

    Public Property nodo069() As String
        Get
            Return _nodo069
        End Get
        Set(value As String)
            _nodo069 = value
        End Set
    End Property

    Public Property nodo070() As String
        Get
            Return _nodo070
        End Get
        Set(value As String)
            _nodo070 = value
        End Set
    End Property

    Public Property nodo071() As String
        Get
            Return _nodo071
        End Get
        Set(value As String)
            _nodo071 = value
        End Set
    End Property

    Public Property nodo072() As String
        Get
            Return _nodo072
        End Get
        Set(value As String)
            _nodo072 = value
        End Set
    End Property

    Public Property nodo073() As String
        Get
            Return _nodo073
        End Get
        Set(value As String)
            _nodo073 = value
        End Set
    End Property

    Public Property nodo074() As String
        Get
            Return _nodo074
        End Get
        Set(value As String)
            _nodo074 = value
        End Set
    End Property

    Public Property nodo075() As String
        Get
            Return _nodo075
        End Get
        Set(value As String)
            _nodo075 = value
        End Set
    End Property

    Public Property nodo076() As String
        Get
            Return _nodo076
        End Get
        Set(value As String)
            _nodo076 = value
        End Set
    End Property

    Public Property nodo077() As String
        Get
            Return _nodo077
        End Get
        Set(value As String)
            _nodo077 = value
        End Set
    End Property

    Public Property nodo078() As String
        Get
            Return _nodo078
        End Get
        Set(value As String)
            _nodo078 = value
        End Set
    End Property

    Public Property nodo079() As String
        Get
            Return _nodo079
        End Get
        Set(value As String)
            _nodo079 = value
        End Set
    End Property

    Public Property nodo080() As String
        Get
            Return _nodo080
        End Get
        Set(value As String)
            _nodo080 = value
        End Set
    End Property

    Public Property nodo081() As String
        Get
            Return _nodo081
        End Get
        Set(value As String)
            _nodo081 = value
        End Set
    End Property

    Public Property nodo082() As String
        Get
            Return _nodo082
        End Get
        Set(value As String)
            _nodo082 = value
        End Set
    End Property

    Public Property nodo083() As String
        Get
            Return _nodo083
        End Get
        Set(value As String)
            _nodo083 = value
        End Set
    End Property

    Public Property nodo084() As String
        Get
            Return _nodo084
        End Get
        Set(value As String)
            _nodo084 = value
        End Set
    End Property

    Public Property nodo085() As String
        Get
            Return _nodo085
        End Get
        Set(value As String)
            _nodo085 = value
        End Set
    End Property

    Public Property nodo086() As String
        Get
            Return _nodo086
        End Get
        Set(value As String)
            _nodo086 = value
        End Set
    End Property

    Public Property nodo087() As String
        Get
            Return _nodo087
        End Get
        Set(value As String)
            _nodo087 = value
        End Set
    End Property

    Public Property nodo088() As String
        Get
            Return _nodo088
        End Get
        Set(value As String)
            _nodo088 = value
        End Set
    End Property

    Public Property nodo089() As String
        Get
            Return _nodo089
        End Get
        Set(value As String)
            _nodo089 = value
        End Set
    End Property

    Public Property nodo090() As String
        Get
            Return _nodo090
        End Get
        Set(value As String)
            _nodo090 = value
        End Set
    End Property

    Public Property nodo091() As String
        Get
            Return _nodo091
        End Get
        Set(value As String)
            _nodo091 = value
        End Set
    End Property

    Public Property nodo092() As String
        Get
            Return _nodo092
        End Get
        Set(value As String)
            _nodo092 = value
        End Set
    End Property

    Public Property nodo093() As String
        Get
            Return _nodo093
        End Get
        Set(value As String)
            _nodo093 = value
        End Set
    End Property

    Public Property nodo094() As String
        Get
            Return _nodo094
        End Get
        Set(value As String)
            _nodo094 = value
        End Set
    End Property

    Public Property nodo095() As String
        Get
            Return _nodo095
        End Get
        Set(value As String)
            _nodo095 = value
        End Set
    End Property

    Public Property nodo096() As String
        Get
            Return _nodo096
        End Get
        Set(value As String)
            _nodo096 = value
        End Set
    End Property

    Public Property nodo097() As String
        Get
            Return _nodo097
        End Get
        Set(value As String)
            _nodo097 = value
        End Set
    End Property

    Public Property nodo098() As String
        Get
            Return _nodo098
        End Get
        Set(value As String)
            _nodo098 = value
        End Set
    End Property

    Public Property nodo099() As String
        Get
            Return _nodo099
        End Get
        Set(value As String)
            _nodo099 = value
        End Set
    End Property

    ''' <summary>
    ''' nodo100 matches the last column name LeerPermisos reads. A value set through this property
    ''' lasts only until the next load that finds a row.
    ''' </summary>
    Public Property nodo100() As String
        Get
            Return _nodo100
        End Get
        Set(value As String)
            _nodo100 = value
        End Set
    End Property

    ''' <summary>
    ''' Reads one module's access entry for the current login into modulo. The argument is offset by
    ''' 4 to reach the column ordinal. Only the first row returned is used. The result is True when
    ''' at least one row comes back.
    ''' </summary>
    Public Function Leer(modulo As Integer) As Boolean

        ' Doubling each single quote keeps a quote inside the login from ending the T-SQL string
        ' literal. LeerPermisos runs this same procedure with the same argument. Its column layout
        ' therefore has to serve both the ordinal lookup here and the name lookup there.
        Dim cmdExp = "exec sp_VenPermisos_Modulo '" & Replace(login_id, "'", "''") & "'"

        ' For a login of ab'c the command sent is exec sp_VenPermisos_Modulo 'ab''c', and the
        ' server reads the literal back as the single value ab'c, so the procedure receives the
        ' login unchanged.
        Dim reader As SqlDataReader = _bd.obtenerDatos(cmdExp)

        ' Without a row, _modulo is left as it was, so check the return value before relying on
        ' modulo.
        If reader.Read Then
            ' The column is taken by ordinal, not by name. modulo 1 reads ordinal 5, the sixth
            ' column, and modulo 96 reads ordinal 100. Inserting or reordering columns ahead of
            ' these in sp_VenPermisos_Modulo shifts which flag every caller gets. A NULL in that
            ' column leaves _modulo holding whatever an earlier call or the setter put there.
            If Not IsDBNull(reader.Item(modulo + 4)) Then _modulo = Trim(reader.Item(modulo + 4))

            ' _isondatabase always ends equal to the value this method returns.
            _isondatabase = True
            ' Trim first converts the column value to String, so a bit column gives "True" or
            ' "False" and an integer 1 gives "1", with outer spaces removed. The ordinal has to
            ' lie between 0 and FieldCount - 1, so modulo must be at least -4. A modulo that
            ' pushes the ordinal past the last column throws IndexOutOfRangeException from Item.
            Leer = True
        Else
            ' A call that finds no row still sets the shared flag, so any True left by
            ' LeerPermisos is replaced with False here.
            _isondatabase = False
            ' Assigning to the function name sets the return value without leaving the method.
            ' Control therefore still reaches reader.Close below, which an early Return placed
            ' here would skip.
            Leer = False
        End If

        ' Close runs after both branches, so the reader is released whether or not a row was
        ' found.
        reader.Close()

    End Function

    ''' <summary>
    ''' Loads all hundred nodo flags for the current login by column name. Every flag comes from the
    ''' first row of sp_VenPermisos_Modulo.
    ''' </summary>
    Public Function LeerPermisos() As Boolean

        ' Only _nodo001 through _nodo021 are reset here. The Boolean False is stored through
        ' implicit conversion as the text "False". _nodo022 through _nodo100 are not touched, so
        ' when no row comes back they keep their previous values.
        _nodo001 = False
        ' These resets happen before the query runs. If obtenerDatos or Read throws, _nodo001 to
        ' _nodo021 already read "False", while _nodo022 to _nodo100 keep their old text.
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
        ' _nodo021 is the last reset. After a call that finds no row, a caller can therefore see
        ' nodo001 = "False" next to nodo050 = "True" left over from a previous load.
        _nodo021 = False

        ' Same procedure and argument as in Leer, with the same quote doubling on the login.
        Dim cmdExp = "exec sp_VenPermisos_Modulo '" & Replace(login_id, "'", "''") & "'"

        ' The command text is built again here rather than shared with Leer, so a change to the
        ' procedure name or its argument has to be made in both methods.
        Dim reader As SqlDataReader = _bd.obtenerDatos(cmdExp)

        ' Only the first row supplies the flags. When there is none, the fields keep the values
        ' set above or left by earlier calls.
        Dim hayFila As Boolean = reader.Read
        ' Read is called once and its result kept in hayFila, because the flags and the login are
        ' handled in two separate If blocks. Calling Read again for the second block would move to
        ' the next row or past the end.
        If hayFila Then
            ' Each column is matched by name and converted to String implicitly, so a bit column
            ' arrives as "True" or "False". A column name the procedure does not return raises
            ' IndexOutOfRangeException. A NULL value cannot convert to String and throws. In both
            ' cases the fields assigned before that point are already overwritten.
            _nodo001 = reader.Item("nodo001")
            ' Unlike Leer, these assignments do not Trim. A char column padded with spaces keeps
            ' its padding, so a caller comparing with "True" must match the exact stored text.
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
            _nodo020 = reader.Item("nodo020")
            _nodo021 = reader.Item("nodo021")
            ' _nodo022 onward change only in this branch or through their setters. The earlier
            ' reset never reaches them.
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
            ' nodo100 is the last name read. Any column the procedure returns beyond the names
            ' read here is ignored, because nothing looks it up.
            _nodo100 = reader.Item("nodo100")
        End If

        ' This is a second test of the same hayFila, so the login and the return value come from
        ' the same single row as the flags. It runs only when every nodo lookup above has
        ' succeeded.
        If hayFila Then
            ' Unlike the nodo columns, a NULL login is skipped and the value is trimmed. The
            ' column must still exist in the row, or the name lookup throws before _isondatabase
            ' and the return value are set.
            If Not IsDBNull(reader.Item("login")) Then _login = Trim(reader.Item("login"))

            ' Set only after every read above succeeded. A True here means each nodo field came
            ' from this call's row, and _login did too unless that column was NULL.
            _isondatabase = True
            ' This is again a function-name assignment, so, as in Leer, the method goes on to the
            ' Close below.
            LeerPermisos = True
        Else
            ' With no row, the method returns False while nodo001 to nodo021 read "False" and the
            ' higher flags hold whatever they held before. Callers need this result before relying
            ' on nodo022 and above.
            _isondatabase = False
            LeerPermisos = False
        End If

        ' Reached after either branch. An exception from any Item lookup above propagates out of
        ' the method before this line runs.
        reader.Close()

    End Function

End Class
