''' <summary>
''' Filter of the receipts report (Informe 10, invEntradas "Recepciones de Compras e Internas").
''' ComboBox1 picks the kind of receipt (Informe sends index 0, 1, 2 as @tipo 0, 1, 4). Consolidated
''' takes every warehouse (bodi..bodf). Informe reads the default instance, so the menu opens it as
''' FrmInformeEntrada.Show().
''' </summary>
Public Class FrmInformeEntrada
    Inherits FrmFiltroInforme

    ''' <summary>Warehouse range of the consolidated report: every warehouse.</summary>
    Public bodi As Integer = 0, bodf As Integer = 99999999
    Friend WithEvents chkConsolida As CheckBox
    Friend CmbCodUniIni, CmbCodUniFin, CmbCodbodi, CmbCodbodf, ComboBox1 As ComboBox
    Friend DtpIni, DtpFin As DateTimePicker
    Friend TxtNumIni, TxtNumFin As TextBox
    Friend TxtRutDesde, txtruthasta As NumeroEntero

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.Name = "FrmInformeEntrada"
        Me.Text = "Recepciones de Compras e Internas"
        ComboBox1 = Combo("ComboBox1", 170)
        ComboBox1.Items.AddRange(New Object() {"Compras", "Internas", "Todas"})
        ComboBox1.SelectedIndex = 2
        Fila("Recepciones", ComboBox1)
        DtpIni = Fecha("DtpIni")
        DtpIni.Value = New Date(Today.Year, Today.Month, 1)
        DtpFin = Fecha("DtpFin")
        Fila("Fecha desde / hasta", DtpIni, DtpFin)
        TxtNumIni = Numero("TxtNumIni", "0")
        TxtNumFin = Numero("TxtNumFin", "999999999")
        Fila("Documento desde / hasta", TxtNumIni, TxtNumFin)
        TxtRutDesde = Entero("TxtRutDesde", 0, 99999999, 0)
        txtruthasta = Entero("txtruthasta", 0, 99999999, 99999999)
        Fila("RUT proveedor desde / hasta", TxtRutDesde, txtruthasta)
        CmbCodUniIni = Combo("CmbCodUniIni", 170)
        CmbCodUniFin = Combo("CmbCodUniFin", 170)
        Fila("Unidad de negocio", CmbCodUniIni, CmbCodUniFin)
        CmbCodbodi = Combo("CmbCodbodi", 170)
        CmbCodbodf = Combo("CmbCodbodf", 170)
        Fila("Bodega desde / hasta", CmbCodbodi, CmbCodbodf)
        chkConsolida = Marca("chkConsolida", "Todas las bodegas")
        Fila("", chkConsolida)
        Rangos()
        Botones()
    End Sub

    Protected Overrides Sub Cargar()
        Rango(CmbCodUniIni, CmbCodUniFin, SqlUniNeg, 0, 999999)
        Rango(CmbCodbodi, CmbCodbodf, SqlBodegas, bodi, bodf)
    End Sub

    Private Sub chkConsolida_CheckedChanged(sender As Object, e As EventArgs) Handles chkConsolida.CheckedChanged
        CmbCodbodi.Enabled = Not chkConsolida.Checked
        CmbCodbodf.Enabled = Not chkConsolida.Checked
    End Sub

    Protected Overrides Sub Emitir()
        If FechasOk(DtpIni, DtpFin) Then Informe(10, 0, Me)
    End Sub
End Class
