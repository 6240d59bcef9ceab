''' <summary>
''' Master of sales document types (VenDocumentos), keyed by Grupo (grudoc) and coddoc: its name,
''' SII code and Folio, the highest folio authorised.
''' </summary>
Public Class ClsMDocumentos
    Private ReadOnly _con As String

    Public Property Grupo As String = ""
    Public Property coddoc As String = ""
    Public Property Nombre As String = ""
    Public Property CodSII As String = "0"
    Public Property Folio As Long = 0

    Public Sub New(strCon As String)
        _con = strCon
    End Sub

    ''' <summary>True when the type exists. When it does not, Nombre is "", CodSII "0" and Folio 0.</summary>
    Public Function Leer() As Boolean
        Nombre = "" : CodSII = "0" : Folio = 0
        Try
            Dim t As DataTable = SqlTabla(_con, "SELECT * FROM VenDocumentos WHERE grudoc = @grudoc AND coddoc = @coddoc", "@grudoc", CInt(Num(Grupo)), "@coddoc", CInt(Num(coddoc)))
            If t.Rows.Count = 0 Then Return False
            Nombre = Txt(t.Rows(0), "nombre")
            CodSII = Txt(t.Rows(0), "codsii", "0")
            Folio = CLng(Num(Txt(t.Rows(0), "folio", "0")))
            Return True
        Catch ex As Exception
            Log(dirdellog, "ERROR – Al Leer Tipo de Documento " & ex.Message, ex.StackTrace, True, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
End Class
