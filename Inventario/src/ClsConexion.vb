''' <summary>
''' Points the shared StrCon at the catalog that config.ini maps a BDD_ key to (section [BDD]), on
''' mi_Servidor with usuario and pass. A key that config.ini does not map uses the company
''' database bdempresa.
''' </summary>
Public Class ClsConexion

    Public Sub BDD_(ByVal base As String)
        Dim ini As New CIniClass
        ini.Archivo = dirini
        Dim catalogo As String = ini.LeeIni("BDD", base, bdempresa)
        StrCon = "Data Source=" & mi_Servidor & ";Initial Catalog=" & catalogo & ";Persist Security Info=True;User ID=" & usuario & ";Password=" & pass
    End Sub

End Class

Namespace Global.Peldarex.Ayudantes
    ''' <summary>
    ''' The same connection switch under the maker's name.
    ''' </summary>
    Public Class ClsConexion
        Inherits Global.Inventario.ClsConexion
    End Class
End Namespace
