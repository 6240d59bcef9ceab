''' <summary>
''' Filter of the purchases per supplier report (Informe 25, InvMatrizProveedores "Informe Matriz
''' de Proveedores", sp_invMatrizProveedores): dates, supplier RUT, branch and the article, line and
''' subline ranges. Informe reads the default instance, so the menu opens it as
''' FrmInformeMatrizProveedores.Show().
''' </summary>
Public Class FrmInformeMatrizProveedores
    Inherits FrmFiltroInforme

    Friend DtpIni, DtpFin As DateTimePicker
    Friend TxtRutDesde, txtruthasta As NumeroEntero
    Friend CmbSucIni, CmbSucFin As ComboBox

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.Name = "FrmInformeMatrizProveedores"
        Me.Text = "Informe Matriz de Proveedores"
        DtpIni = Fecha("DtpIni")
        DtpIni.Value = New Date(Today.Year, 1, 1)
        DtpFin = Fecha("DtpFin")
        Fila("Fecha desde / hasta", DtpIni, DtpFin)
        TxtRutDesde = Entero("TxtRutDesde", 0, 99999999, 0)
        txtruthasta = Entero("txtruthasta", 0, 99999999, 99999999)
        Fila("RUT proveedor desde / hasta", TxtRutDesde, txtruthasta)
        CmbSucIni = Combo("CmbSucIni", 170)
        CmbSucFin = Combo("CmbSucFin", 170)
        Fila("Sucursal desde / hasta", CmbSucIni, CmbSucFin)
        Rangos()
        Botones()
    End Sub

    Protected Overrides Sub Cargar()
        Rango(CmbSucIni, CmbSucFin, SqlSucursales, 0, 999999)
    End Sub

    Protected Overrides Sub Emitir()
        If FechasOk(DtpIni, DtpFin) Then Informe(25, 0, Me)
    End Sub
End Class
