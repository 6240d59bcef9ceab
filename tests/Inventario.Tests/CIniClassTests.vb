Imports System.IO
Imports Inventario

''' <summary>
''' Checks that CIniClass writes a value under a section and key and reads it back, and what LeeIni
''' returns when the key is missing or blank. Each test points Archivo at a new file name in the
''' temp folder, built from a fresh GUID. That way no test sees values written by another test or by
''' an earlier run.
''' </summary>
Public Class CIniClassTests

    Private Function NuevoIni() As CIniClass
        Dim ini As New CIniClass
        ini.Archivo = Path.Combine(Path.GetTempPath(), "ini_" & Guid.NewGuid().ToString("N") & ".ini")
        Return ini
    End Function

    <Fact>
    Public Sub GrabaIni_y_LeeIni_devuelven_el_valor()
        Dim ini = NuevoIni()
        ini.GrabaIni("DEFAULT", "IMPRESORA", "PDF Writer")
        ini.GrabaIni("DEFAULT", "servidor", "127.0.0.1,1433")
        Assert.Equal("PDF Writer", ini.LeeIni("DEFAULT", "IMPRESORA"))
        Assert.Equal("127.0.0.1,1433", ini.LeeIni("default", "SERVIDOR"))
        ini.GrabaIni("DEFAULT", "IMPRESORA", "Otra")
        Assert.Equal("Otra", ini.LeeIni("DEFAULT", "IMPRESORA"))
    End Sub

    <Fact>
    Public Sub LeeIni_llave_ausente_o_en_blanco_da_el_valor_por_defecto()
        Dim ini = NuevoIni()
        ini.GrabaIni("DEFAULT", "vacia", "   ")
        Assert.Equal("x", ini.LeeIni("DEFAULT", "noexiste", "x"))
        Assert.Equal("y", ini.LeeIni("DEFAULT", "vacia", "y"))
        Assert.Equal("", ini.LeeIni("OTRA", "noexiste"))
    End Sub

End Class
