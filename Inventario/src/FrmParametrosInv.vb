''' <summary>
''' Inventory parameters (InvParametros through ParametrosInv) and the open months of each year
''' (InvPeriodos): code lengths, the options the documents and lookups read, maximum discounts.
''' </summary>
Public Class FrmParametrosInv
    Inherits FrmParametrosBase

    Public Sub New()
        Me.Name = "FrmParametrosInv"
        Me.Text = "Parámetros de Inventario"
        Fila("Largo de Códigos", Caja("larfam", 40), Caja("larsub", 40), Caja("larart", 40))
        Fila("Cuenta Existencia", Caja("ctaexistencia"))
        Fila("Desc. Máx. % Lín./Glob.", Cifra("Max_desc_lineal"), Cifra("Max_desc_global"))
        Fila("Opciones", Marca("manejaitem", "Ítems de Gasto"), Marca("aprobaciones", "Aprobar Solicitudes"), Marca("permitedecimal", "Decimales"))
        Fila("", Marca("manejaserie", "Series y Lotes"), Marca("ultimaCompra", "Precio Última Compra"), Marca("ManejaOfertas", "Ofertas"))
        Fila("", Marca("unidadAlternativa", "Unidad Alternativa"), Marca("BusquedaExacta", "Búsqueda Exacta"), Marca("costoauto", "Costo Automático"))
        Fila("", Marca("DevuelveComponentes", "Devolver Componentes"))
        Periodos()
    End Sub

    Protected Overrides Function Parametros() As Object
        Return New ParametrosInv(StrCon)
    End Function
End Class
