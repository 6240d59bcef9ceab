Imports System.Runtime.InteropServices

''' <summary>
''' Clase para el Manejo de Archivos de Texto con iniciacion
''' </summary>
Public Class CIniClass
    ''' <summary>
    ''' Windows looks up a path without a directory in the Windows directory, not the working
    ''' folder.
    ''' </summary>
    Private m_Ini As String
    Private m_Ini_Proxy As String

    ''' <summary>
    ''' The ANSI entry points convert text through the system code page.
    ''' </summary>
    Private Declare Function GetPrivateProfileStringKey Lib "kernel32" _
    Alias "GetPrivateProfileStringA" (ByVal lpApplicationName As String, _
    ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As String, _
    ByVal nSize As Integer, ByVal lpFileName As String) As Integer

    Private Declare Function WritePrivateProfileString Lib "kernel32" _
   Alias "WritePrivateProfileStringA" (ByVal lpApplicationName As String, _
   ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer

    ''' <summary>
    ''' Propiedad para establecer o Leer  el Nombre del Archivo de Configuracion
    ''' </summary>
    ''' <value>Archivo de Configuracion</value>
    ''' <returns>Archivo de Configuracion</returns>
    Property Archivo() As String
        Get
            Return m_Ini
        End Get
        Set(Valor As String)
            m_Ini = Valor
        End Set
    End Property

    ''' <summary>
    ''' Propiedad para establecer o Leer el Nombre del Archivo de Configuracion de Proxy
    ''' </summary>
    ''' <value>Archivo de Proxy</value>
    ''' <returns>Archivo de Proxy</returns>
    Property Archivo_Config_Proxy() As String
        Get
            Return m_Ini_Proxy
        End Get
        Set(value As String)
            m_Ini_Proxy = value
        End Set
    End Property

    ''' <summary>
    ''' Metodo para Leer una llave del archivo de Configuracion
    ''' </summary>
    ''' <param name="Seccion">Seccion del archivo de Configuracion</param>
    ''' <param name="Llave">Llave de Lectura</param>
    ''' <param name="PorDefault">Valor Por Default</param>
    Public Function LeeIni(Seccion As String, Llave As String, Optional PorDefault As String = "") As String
        Dim nRet As Long
        ' The buffer holds 255 characters, so the API returns at most 254 characters of a value
        ' and longer values come back cut short.
        Dim RetVal As String = New String(" ", 255)
        Dim Valor As String

        Valor = ""

        ' An empty default is passed here so that a missing key returns empty text. PorDefault is
        ' applied afterwards, which also covers keys that are present but blank.
        nRet = GetPrivateProfileStringKey(Seccion, Llave, Valor, RetVal, Len(RetVal), m_Ini)
        If InStr(RetVal, Chr(0)) <> 0 Then
            RetVal = Left(RetVal, Len(RetVal) - 1)
        End If
        ' Nulls become spaces and are trimmed away, so spaces at either end of a stored value are
        ' lost.
        LeeIni = RetVal.Trim.Replace(Chr(0), " ").Trim
        ' A value that is only spaces counts as missing and yields PorDefault.
        If LeeIni = "" Then
            LeeIni = PorDefault
        End If
    End Function

    ''' <summary>
    ''' Metodo para Grabar/Actualizar una Llave
    ''' </summary>
    ''' <param name="Seccion"> Seccion en la que se va a escribir</param>
    ''' <param name="Llave"> Llave que se va a escribir</param>
    ''' <param name="Valor">Valor que se va a escribir</param>

    Public Sub GrabaIni(Seccion As String, Llave As String, Valor As String)
        Dim ret As Long

        ' Writes go only to m_Ini. Windows creates the file or section if it does not exist. A
        ' Nothing key deletes the whole section, and a Nothing value deletes the key.
        ret = WritePrivateProfileString(Seccion, Llave, Valor, m_Ini)

    End Sub

    ''' <summary>
    ''' Metodo para Leer una llave de Proxy
    ''' </summary>
    ''' <param name="Seccion">Seccion del archivo de Configuracion Proxy</param>
    ''' <param name="Llave">Llave de Lectura</param>
    ''' <param name="PorDefault">Valor Por Default</param>
    Public Function LeeIniProxy(Seccion As String, Llave As String, Optional PorDefault As String = "") As String
        Dim nRet As Long
        Dim RetVal As String = New String(" ", 255)
        Dim Valor As String

        Valor = ""
        nRet = GetPrivateProfileStringKey(Seccion, Llave, Valor, RetVal, Len(RetVal), m_Ini_Proxy)
        If InStr(RetVal, Chr(0)) <> 0 Then
            RetVal = Left(RetVal, Len(RetVal) - 1)
        End If
        LeeIniProxy = RetVal.Trim.Replace(Chr(0), " ").Trim
        If LeeIniProxy = "" Then
            LeeIniProxy = PorDefault
        End If
    End Function

    ''' <summary>
    ''' This property shares m_Ini_Proxy with Archivo_Config_Proxy, so setting either one changes
    ''' the file both use.
    ''' </summary>
    Property Archivo_Config_Peldarex() As String
        Get
            Return m_Ini_Proxy
        End Get
        Set(value As String)
            m_Ini_Proxy = value
        End Set
    End Property

    ''' <summary>
    ''' Metodo para Leer una llave de Proxy
    ''' </summary>
    ''' <param name="Seccion">Seccion del archivo de Configuracion Proxy</param>
    ''' <param name="Llave">Llave de Lectura</param>
    ''' <param name="PorDefault">Valor Por Default</param>
    Public Function LeeIniPeldarex(Seccion As String, Llave As String, Optional PorDefault As String = "") As String
        Dim nRet As Long
        Dim RetVal As String = New String(" ", 255)
        Dim Valor As String

        Valor = ""
        ' This reads the same file as LeeIniProxy.
        nRet = GetPrivateProfileStringKey(Seccion, Llave, Valor, RetVal, Len(RetVal), m_Ini_Proxy)
        If InStr(RetVal, Chr(0)) <> 0 Then
            RetVal = Left(RetVal, Len(RetVal) - 1)
        End If
        LeeIniPeldarex = RetVal.Trim.Replace(Chr(0), " ").Trim
        If LeeIniPeldarex = "" Then
            LeeIniPeldarex = PorDefault
        End If
    End Function


End Class
