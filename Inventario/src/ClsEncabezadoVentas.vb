''' <summary>
''' Header of a sales document in venEncabezado, keyed by grudoc (group), coddoc and numinv. Used to
''' propose and check folios, to read the SII code of a document and to mark it printed.
''' </summary>
Public Class ClsEncabezadoVentas
    Protected ReadOnly _con As String

    Public Property grudoc As String = ""
    Public Property coddoc As String = ""
    Public Property numinv As String = ""
    Public Property numinvfin As String = "0"
    Public Property codsii As String = "0"
    Public Property codsuc As String = "0"
    Public Property rutcte As String = "0"
    Public Property fecdoc As String = ""
    Public Property total As String = "0"
    Public Property timestamp As String = ""

    Public Sub New(strCon As String)
        _con = strCon
    End Sub

    Private Function Llave() As Object()
        Return New Object() {"@grudoc", CInt(Num(grudoc)), "@coddoc", CInt(Num(coddoc)), "@numinv", CLng(Num(numinv))}
    End Function

    ''' <summary>True when the document exists; loads codsii, numinvfin, branch, customer, date, total.</summary>
    Public Function Leer() As Boolean
        Try
            Dim t As DataTable = SqlTabla(_con, "SELECT * FROM venEncabezado WHERE grudoc = @grudoc AND coddoc = @coddoc AND numinv = @numinv", Llave)
            If t.Rows.Count = 0 Then Return False
            Dim r As DataRow = t.Rows(0)
            codsii = Txt(r, "codsii", "0") : numinvfin = Txt(r, "numinvfin", "0") : codsuc = Txt(r, "codsuc", "0")
            rutcte = Txt(r, "rutcte", "0") : fecdoc = Txt(r, "fecdoc") : total = Monto(r, "total")
            Return True
        Catch ex As Exception
            Log(dirdellog, "ERROR – Al Leer Documento de Venta " & ex.Message, ex.StackTrace, True, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>True when the folio grudoc/coddoc/numinv is already used.</summary>
    Public Function LeerCorrelativo() As Boolean
        Try
            Return CInt(SqlValor(_con, "SELECT COUNT(*) FROM venEncabezado WHERE grudoc = @grudoc AND coddoc = @coddoc AND numinv = @numinv", Llave)) > 0
        Catch ex As Exception
            Log(dirdellog, "ERROR – Al Leer Correlativo " & ex.Message, ex.StackTrace, True, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>Highest folio of grudoc/coddoc into numinv; False when there is none yet.</summary>
    Public Function UltimoDocto() As Boolean
        Return Ultimo("SELECT MAX(numinv) FROM venEncabezado WHERE grudoc = @grudoc AND coddoc = @coddoc")
    End Function

    ''' <summary>Same as UltimoDocto within the branch codigosuc (folios per branch).</summary>
    Public Function UltimoDocto_suc() As Boolean
        Return Ultimo("SELECT MAX(numinv) FROM venEncabezado WHERE grudoc = @grudoc AND coddoc = @coddoc AND codsuc = @codsuc")
    End Function

    Private Function Ultimo(sql As String) As Boolean
        Try
            Dim v As Object = SqlValor(_con, sql, "@grudoc", CInt(Num(grudoc)), "@coddoc", CInt(Num(coddoc)), "@codsuc", CInt(Num(codigosuc)))
            If v Is Nothing Then Return False
            numinv = CLng(v).ToString
            Return True
        Catch ex As Exception
            Log(dirdellog, "ERROR – Al Leer Último Documento " & ex.Message, ex.StackTrace, True, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Creation date and time of grudoc/numinv (coddoc, or codigodoc when coddoc is not set) into
    ''' timestamp, as text DateTime.Parse reads; the current time when it has none.
    ''' </summary>
    Public Function LeerTimeStamp() As Boolean
        timestamp = Now.ToString
        Try
            Dim v As Object = SqlValor(_con, "SELECT ISNULL(fecing, fecdoc) FROM venEncabezado WHERE grudoc = @grudoc AND coddoc = @coddoc AND numinv = @numinv",
                "@grudoc", CInt(Num(grudoc)), "@coddoc", CInt(Num(If(coddoc = "", codigodoc, coddoc))), "@numinv", CLng(Num(numinv)))
            If v Is Nothing Then Return False
            timestamp = CDate(v).ToString
            Return True
        Catch ex As Exception
            Log(dirdellog, "ERROR – Al Leer Fecha del Documento " & ex.Message, ex.StackTrace, True, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>Marks grudoc/coddoc/numinv as printed (flgimp 1); True when a row was changed.</summary>
    Public Function MarcaImpreso() As Boolean
        Return Marcar(_con, grudoc, coddoc, numinv)
    End Function

    Friend Shared Function Marcar(con As String, grudoc As String, coddoc As String, numinv As String) As Boolean
        Try
            Return SqlEjecutar(con, "UPDATE venEncabezado SET flgimp = 1, fecmod = GETDATE() WHERE grudoc = @grudoc AND coddoc = @coddoc AND numinv = @numinv",
                "@grudoc", CInt(Num(grudoc)), "@coddoc", CInt(Num(coddoc)), "@numinv", CLng(Num(numinv))) > 0
        Catch ex As Exception
            Log(dirdellog, "ERROR – Al Marcar Impreso " & ex.Message, ex.StackTrace, True, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
End Class
