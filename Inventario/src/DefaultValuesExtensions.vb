Imports System.Globalization
Imports System.Runtime.CompilerServices

' The utility names are outside the root namespace (Global), because file-level Imports are
' always fully qualified: Imports PrixusUtiles.DefaultValuesExtensions (Articulos.vb), Imports
' PrixusUtiles (ClsImportacion.vb) and Imports PeldarexUtiles (ClsImportaciones.vb) bind only to
' a namespace of that exact name. A namespace under Inventario would leave all three unresolved.

Namespace Global.PrixusUtiles

    ''' <summary>
    ''' Decimal text for SQL statements: a point as decimal separator, no group separator, fixed
    ''' decimals, whatever the culture (12345,5 gives "12345.50" and "12345.5000").
    ''' </summary>
    Public Module DefaultValuesExtensions

        <Extension>
        Public Function F2_FormattedValue(valor As Decimal) As String
            Return valor.ToString("F2", CultureInfo.InvariantCulture)
        End Function

        <Extension>
        Public Function F4_FormattedValue(valor As Decimal) As String
            Return valor.ToString("F4", CultureInfo.InvariantCulture)
        End Function

    End Module

End Namespace

Namespace Global.PeldarexUtiles

    ''' <summary>The same extensions under the maker's newer name; they use the PrixusUtiles ones.</summary>
    Public Module DefaultValuesExtensions

        <Extension>
        Public Function F2_FormattedValue(valor As Decimal) As String
            Return Global.PrixusUtiles.DefaultValuesExtensions.F2_FormattedValue(valor)
        End Function

        <Extension>
        Public Function F4_FormattedValue(valor As Decimal) As String
            Return Global.PrixusUtiles.DefaultValuesExtensions.F4_FormattedValue(valor)
        End Function

    End Module

End Namespace
