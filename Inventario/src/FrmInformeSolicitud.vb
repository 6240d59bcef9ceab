''' <summary>
''' Filter of the deliveries per request report (Informe 3, TrazaSOL_CON "Entregas por
''' Solicitud"). Informe reads the default instance, so the menu opens it as
''' FrmInformeSolicitud.Show().
''' </summary>
Public Class FrmInformeSolicitud
    Inherits FrmFiltroInforme

    Friend CmbCodUniIni, CmbCodUniFin, ComboBox1 As ComboBox
    Friend DtpIni, DtpFin As DateTimePicker
    Friend TxtNumIni, TxtNumFin As TextBox
    Friend CheckBox1 As CheckBox

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.Name = "FrmInformeSolicitud"
        Me.Text = "Entregas por Solicitud"
        DtpIni = Fecha("DtpIni")
        DtpIni.Value = New Date(Today.Year, Today.Month, 1)
        DtpFin = Fecha("DtpFin")
        Fila("Fecha desde / hasta", DtpIni, DtpFin)
        TxtNumIni = Numero("TxtNumIni", "0")
        TxtNumFin = Numero("TxtNumFin", "999999999")
        Fila("Solicitud desde / hasta", TxtNumIni, TxtNumFin)
        CmbCodUniIni = Combo("CmbCodUniIni", 170)
        CmbCodUniFin = Combo("CmbCodUniFin", 170)
        Fila("Unidad de negocio desde / hasta", CmbCodUniIni, CmbCodUniFin)
        Rangos()
        ComboBox1 = Combo("ComboBox1")
        Fila("Usuario", ComboBox1)
        CheckBox1 = Marca("CheckBox1", "Solo solicitudes con saldo")
        Fila("", CheckBox1)
        Botones()
    End Sub

    ''' <summary>
    ''' The business-unit range is filled from the unit list, bounded 0 to 999999.
    ''' </summary>
    Protected Overrides Sub Cargar()
        Rango(CmbCodUniIni, CmbCodUniFin, SqlUniNeg, 0, 999999)
        Enlazar(ComboBox1, Tabla(SqlUsuarios, New Object() {"0", "TODOS"}))
    End Sub

    Protected Overrides Sub Emitir()
        ' The report runs only when FechasOk accepts the two dates; otherwise nothing is emitted.
        If FechasOk(DtpIni, DtpFin) Then Informe(3, 0, Me)
    End Sub
End Class
