''' <summary>
''' Sales parameters (VenParametros through ParametrosVen) and the open months of each year
''' (VenPeriodos): the folders of the electronic-document files and the layout they are written in
''' (doctoelectronico, read by FrmDocumentos.GenerarArchivo), the e-invoicing service, folio per
''' branch, the default branch, the three references of the files with their labels, maximum
''' discounts.
''' </summary>
Public Class FrmParametrosVen
    Inherits FrmParametrosBase

    Public Sub New()
        Me.Name = "FrmParametrosVen"
        Me.Text = "Parámetros de Ventas"
        Fila("Directorio de Archivos", Caja("directorio1", 330))
        Fila("Directorio de Respaldo", Caja("directorio2", 330))
        Fila("Documento Electrónico", Lista("doctoelectronico", "ACEPTA", "ACEPTA DLL", "ACEPTA HOTEL", "SIGNATURE"))
        Fila("Servidor / Puerto", Caja("Acepta_Servidor", 200), Cifra("Acepta_Puerto"))
        Fila("Tiempo / Uso / Formato", Cifra("Acepta_Tiempo"), Cifra("Acepta_Uso"), Cifra("Acepta_Formato"))
        Fila("Sucursal por Defecto", Cifra("default_sucursal"), Marca("folio_suc", "Folio por Sucursal"))
        Dim fuentes() As String = {"(NINGUNA)", "COBRADOR", "VENDEDOR", "SUCURSAL", "BODEGA", "CENTRO DE COSTO", "ANÁLISIS", "GLOSA"}
        For i As Integer = 1 To 3
            Fila("Referencia " & i & " / Etiqueta", Lista("referencia" & i, fuentes), Caja("etiq_ref" & i))
        Next
        Fila("Desc. Máx. % Lín./Glob.", Cifra("Max_desc_lineal"), Cifra("Max_desc_global"))
        Fila("Tolerancia", Cifra("tolerancia"))
        Periodos()
    End Sub

    Protected Overrides Function Parametros() As Object
        Return New ParametrosVen(StrCon)
    End Function
End Class
