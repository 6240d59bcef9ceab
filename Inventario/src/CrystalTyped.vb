Imports System.IO
Imports CrystalDecisions.CrystalReports.Engine

' The typed Crystal reports of the program, one class per .rpt, each naming its report in
' ResourceName. The .rpt layouts are not part of the sources; the classes carry the names the
' cached report components (CachedCrp*.vb, CRYSTAL.vb, _CrystalReports.vb) build.

''' <summary>Base of the typed reports: ResourceName is the class name plus ".rpt".</summary>
Public MustInherit Class InformeCrystal
    Inherits ReportClass

    Public Overrides Property ResourceName As String
        Get
            Return Me.GetType().Name & ".rpt"
        End Get
        Set(value As String)
        End Set
    End Property

    ''' <summary>The query of a listing whose .rpt reads its own table; empty when the caller gives the data.</summary>
    Protected Overridable ReadOnly Property Consulta As String
        Get
            Return ""
        End Get
    End Property

    Public Overrides Sub Refresh()
        If Consulta <> "" Then SetDataSource(FrmMaestroBase.Tabla(Consulta))
    End Sub

    ''' <summary>Loads the .rpt at a Windows-style path (backslashes, any letter case) here too.</summary>
    Public Shadows Sub Load(filename As String)
        MyBase.Load(RutaLocal(filename))
    End Sub

    ''' <summary>
    ''' The path as this file system spells it: "\" read as a separator and each part matched
    ''' without regard to case when it is not found as written.
    ''' </summary>
    Public Shared Function RutaLocal(ruta As String) As String
        If String.IsNullOrEmpty(ruta) OrElse File.Exists(ruta) OrElse Path.DirectorySeparatorChar = "\"c Then Return ruta
        Dim partes As String() = ruta.Replace("\"c, "/"c).Split("/"c)
        Dim actual As String = If(partes(0) = "", "/", partes(0))
        For i As Integer = 1 To partes.Length - 1
            If partes(i) = "" Then Continue For
            Dim siguiente As String = Path.Combine(actual, partes(i))
            If Not File.Exists(siguiente) AndAlso Not Directory.Exists(siguiente) AndAlso Directory.Exists(actual) Then
                Dim parte As String = partes(i)
                Dim igual As String = Directory.GetFileSystemEntries(actual).FirstOrDefault(Function(x) String.Equals(Path.GetFileName(x), parte, StringComparison.OrdinalIgnoreCase))
                If igual IsNot Nothing Then siguiente = igual
            End If
            actual = siguiente
        Next
        Return actual
    End Function
End Class

Public Class CrpConsumo
    Inherits InformeCrystal
End Class

Public Class CrpDevolucion
    Inherits InformeCrystal
End Class

Public Class CrpEntrada
    Inherits InformeCrystal
End Class

Public Class CrpEstNegocio
    Inherits InformeCrystal
End Class

Public Class CrpGuias
    Inherits InformeCrystal
End Class

Public Class CrpListaArticulos
    Inherits InformeCrystal

    Protected Overrides ReadOnly Property Consulta As String
        Get
            Return "SELECT a.codbus AS Código, a.nomart AS Nombre, a.codfam AS Línea, a.codsub AS Sublínea, u.abruni AS Unidad, a.precio AS Precio" &
                   " FROM InvArticulos a LEFT JOIN InvUnidadMedida u ON u.coduni = a.coduni ORDER BY a.codbus"
        End Get
    End Property
End Class

Public Class CrpListaBodega
    Inherits InformeCrystal

    Protected Overrides ReadOnly Property Consulta As String
        Get
            Return "SELECT codbod AS Código, nombod AS Nombre FROM InvBodega ORDER BY codbod"
        End Get
    End Property
End Class

Public Class CrpListaCentroCosto
    Inherits InformeCrystal

    Protected Overrides ReadOnly Property Consulta As String
        Get
            Return "SELECT idunineg AS Código, descripcion AS Nombre, ctacontable AS Cuenta, CASE WHEN activo = 1 THEN 'SI' ELSE 'NO' END AS Activa FROM conUnidadNegocio ORDER BY idunineg"
        End Get
    End Property
End Class

Public Class crpListadoBancos
    Inherits InformeCrystal

    Protected Overrides ReadOnly Property Consulta As String
        Get
            Return "SELECT codban AS Código, nomban AS Nombre, codsbif AS SBIF FROM conBancos ORDER BY codban"
        End Get
    End Property
End Class

Public Class crpListadoMonedas
    Inherits InformeCrystal

    Protected Overrides ReadOnly Property Consulta As String
        Get
            Return "SELECT codmon AS Código, nommon AS Nombre, sigmon AS Símbolo, mandec AS Decimales FROM ConMonedas ORDER BY codmon"
        End Get
    End Property
End Class

Public Class CrpListadoUnidadesMed
    Inherits InformeCrystal

    Protected Overrides ReadOnly Property Consulta As String
        Get
            Return "SELECT coduni AS Código, nomuni AS Nombre, abruni AS Abreviatura FROM InvUnidadMedida ORDER BY coduni"
        End Get
    End Property
End Class

Public Class CrpListaFormasPago
    Inherits InformeCrystal

    Protected Overrides ReadOnly Property Consulta As String
        Get
            Return "SELECT codpag AS Código, nompag AS Nombre, candia AS Días, coment AS Comentario FROM VenCondicionPago ORDER BY codpag"
        End Get
    End Property
End Class

Public Class CrpListaProveedores
    Inherits InformeCrystal

    Protected Overrides ReadOnly Property Consulta As String
        Get
            Return "SELECT rutcte AS Rut, digcte AS Dv, nomcte AS Nombre, dircte AS Dirección, foncte1 AS Fono FROM conCtacte WHERE tipo IN (2, 9) ORDER BY nomcte"
        End Get
    End Property
End Class

Public Class CrpListaSubFamilia
    Inherits InformeCrystal

    Protected Overrides ReadOnly Property Consulta As String
        Get
            Return "SELECT s.codfam AS Línea, f.nomfam AS Nombre_Línea, s.codsub AS Código, s.nomsub AS Nombre FROM InvSubFamilia s LEFT JOIN InvFamilia f ON f.codfam = s.codfam ORDER BY s.codfam, s.codsub"
        End Get
    End Property
End Class

Public Class CrpListaUsuario
    Inherits InformeCrystal

    Protected Overrides ReadOnly Property Consulta As String
        Get
            Return "SELECT login AS Usuario, nomusu AS Nombre, cargo AS Cargo, perfil AS Perfil FROM Usuarios ORDER BY login"
        End Get
    End Property
End Class

Public Class CrpOrden
    Inherits InformeCrystal
End Class

Public Class CrpSolicitud
    Inherits InformeCrystal
End Class

''' <summary>
''' Articles with their images (FrmPruebaImagenes), loaded from informes\Articulos_mas_imagenes.rpt
''' beside the program. Its tables: sp_Registro_Sel;1 (company, ALREMEX) and InvArticulos.
''' </summary>
Public Class Articulos_mas_imagenes
    Inherits InformeCrystal

    Public Sub New()
        Database.Tables.Add("sp_Registro_Sel;1")
        Database.Tables.Add("InvArticulos")
    End Sub

    ''' <summary>
    ''' The articles whose line, subline, article and search codes fall in the ranges of the eight
    ''' parameters (@codfami to @codfamf, @codsubi to @codsubf, @codarti to @codartf, @codbusi to
    ''' @codbusf; "*" leaves that end open), each with the bytes of the file named after its search
    ''' code (any extension) in the folder Path_Imagenes; no file leaves the image empty.
    ''' </summary>
    Public Overrides Sub Refresh()
        Dim filtro As String = "", pares As New List(Of Object)
        For Each campo As String In {"codfam", "codsub", "codart", "codbus"}
            For Each extremo As String In {"i", "f"}
                Dim v As String = Parametro("@" & campo & extremo)
                If v = "*" OrElse v = "" Then Continue For
                filtro &= " AND " & campo & If(extremo = "i", " >= @", " <= @") & campo & extremo
                pares.AddRange({"@" & campo & extremo, v})
            Next
        Next
        Dim t As DataTable = FrmMaestroBase.Tabla("SELECT codbus, codfam, codsub, codart, nomart FROM InvArticulos WHERE 1 = 1" & filtro & " ORDER BY codbus", pares.ToArray)
        t.Columns.Add("imagen", GetType(Byte()))
        Dim carpeta As String = RutaLocal(Parametro("Path_Imagenes"))
        If carpeta <> "" AndAlso Directory.Exists(carpeta) Then
            For Each r As DataRow In t.Rows
                Dim codigo As String = r("codbus").ToString.Trim
                Dim archivo As String = Directory.GetFiles(carpeta).FirstOrDefault(Function(f) String.Equals(Path.GetFileNameWithoutExtension(f), codigo, StringComparison.OrdinalIgnoreCase))
                If archivo IsNot Nothing Then r("imagen") = File.ReadAllBytes(archivo)
            Next
        End If
        SetDataSource(t)
    End Sub

    ''' <summary>The first value of a parameter as text, "" when it has none.</summary>
    Private Function Parametro(nombre As String) As String
        For Each v As CrystalDecisions.Shared.ParameterDiscreteValue In DataDefinition.ParameterFields(nombre).CurrentValues
            Return If(v.Value, "").ToString.Trim
        Next
        Return ""
    End Function
End Class

''' <summary>Window that shows one Crystal report in crvInforme.</summary>
Public Class FrmCrystalReport
    Inherits Form

    Friend WithEvents crvInforme As CrystalDecisions.Windows.Forms.CrystalReportViewer

    Public Sub New()
        crvInforme = New CrystalDecisions.Windows.Forms.CrystalReportViewer()
        SuspendLayout()
        crvInforme.Dock = DockStyle.Fill
        crvInforme.Name = "crvInforme"
        Controls.Add(crvInforme)
        ClientSize = New Size(900, 600)
        Name = "FrmCrystalReport"
        StartPosition = FormStartPosition.CenterScreen
        WindowState = FormWindowState.Maximized
        Text = "Informe"
        ResumeLayout(False)
    End Sub

    ''' <summary>Shows a Crystal report or listing (a cached report component) in a window of its own.</summary>
    Public Shared Sub Mostrar(titulo As String, fuente As Object)
        Dim frm As New FrmCrystalReport
        frm.Text = titulo
        frm.crvInforme.ReportSource = fuente
        frm.Show()
    End Sub
End Class
