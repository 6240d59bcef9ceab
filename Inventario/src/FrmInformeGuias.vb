''' <summary>
''' Filter of the dispatch guides report (Informe 12, InvConsumos "Informe de Guías de Despacho"):
''' sales or transfer guides (CmbTipoTrastados), branches of origin and destination (0 = all), an
''' unchecked date leaves that side open. Informe reads the default instance, so the menu opens it
''' as FrmInformeGuias.Show().
''' </summary>
Public Class FrmInformeGuias
    Inherits FrmFiltroInforme

    Friend CmbTipoTrastados, CmbCodUniIni, CmbCodUniFin, CmbSucOrig, CmbSucDest As ComboBox
    Friend DtpIni, DtpFin As DateTimePicker
    Friend TxtNumIni, TxtNumFin As TextBox

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.Name = "FrmInformeGuias"
        Me.Text = "Informe de Guías de Despacho"
        CmbTipoTrastados = Combo("CmbTipoTrastados", 170)
        CmbTipoTrastados.Items.AddRange(New Object() {"TODAS", "VENTAS", "TRASLADO"})
        CmbTipoTrastados.SelectedIndex = 0
        Fila("Tipo de guía", CmbTipoTrastados)
        DtpIni = Fecha("DtpIni", True)
        DtpIni.Value = New Date(Today.Year, Today.Month, 1)
        DtpFin = Fecha("DtpFin", True)
        Fila("Fecha desde / hasta", DtpIni, DtpFin)
        TxtNumIni = Numero("TxtNumIni", "0")
        TxtNumFin = Numero("TxtNumFin", "999999999")
        Fila("Guía desde / hasta", TxtNumIni, TxtNumFin)
        CmbSucOrig = Combo("CmbSucOrig", 170)
        CmbSucDest = Combo("CmbSucDest", 170)
        Fila("Sucursal origen / destino", CmbSucOrig, CmbSucDest)
        CmbCodUniIni = Combo("CmbCodUniIni", 170)
        CmbCodUniFin = Combo("CmbCodUniFin", 170)
        Fila("Unidad de negocio", CmbCodUniIni, CmbCodUniFin)
        Rangos()
        Botones()
    End Sub

    Protected Overrides Sub Cargar()
        Rango(CmbCodUniIni, CmbCodUniFin, SqlUniNeg, 0, 999999)
        Dim suc = Tabla(SqlSucursales, New Object() {0, "TODAS"})
        Enlazar(CmbSucOrig, suc)
        Enlazar(CmbSucDest, suc.Copy())
    End Sub

    Protected Overrides Sub Emitir()
        If DtpIni.Checked AndAlso DtpFin.Checked AndAlso Not FechasOk(DtpIni, DtpFin) Then Exit Sub
        Informe(12, 0, Me)
    End Sub
End Class
