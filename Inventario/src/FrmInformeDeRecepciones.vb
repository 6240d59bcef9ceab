''' <summary>
''' Filter of the receptions report (Informe 18, InvInformeDeRecepciones): dates, guide numbers,
''' a range of articles or one article (RadioButton2, whose code goes in codbus), and only the
''' lines with differences (chkConsolida). Informe reads the default instance, so the menu opens it
''' as FrmInformeDeRecepciones.Show().
''' </summary>
Public Class FrmInformeDeRecepciones
    Inherits FrmFiltroInforme

    ''' <summary>Article of the single-article mode.</summary>
    Public codbus As String
    Friend WithEvents RadioButton2 As RadioButton
    Friend RadioButton1 As RadioButton
    Friend chkConsolida As CheckBox
    Friend DtpIni, DtpFin As DateTimePicker
    Friend TxtNumIni, TxtNumFin As TextBox

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.Name = "FrmInformeDeRecepciones"
        Me.Text = "Informe de Recepciones"
        DtpIni = Fecha("DtpIni")
        DtpIni.Value = New Date(Today.Year, Today.Month, 1)
        DtpFin = Fecha("DtpFin")
        Fila("Fecha desde / hasta", DtpIni, DtpFin)
        TxtNumIni = Numero("TxtNumIni", "0")
        TxtNumFin = Numero("TxtNumFin", "999999999")
        Fila("Guía desde / hasta", TxtNumIni, TxtNumFin)
        RadioButton1 = Opcion("RadioButton1", "Rango de artículos", True)
        RadioButton2 = Opcion("RadioButton2", "Un artículo (el código desde)")
        Fila("Artículos", Grupo(RadioButton1, RadioButton2))
        Rangos(False)
        chkConsolida = Marca("chkConsolida", "Solo recepciones con diferencias")
        Fila("", chkConsolida)
        Botones()
    End Sub

    Private Sub RadioButton2_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton2.CheckedChanged
        Txtcodbusf.Enabled = Not RadioButton2.Checked
    End Sub

    Protected Overrides Sub Emitir()
        If Not FechasOk(DtpIni, DtpFin) Then Exit Sub
        codbus = Txtcodbusi.Text.Trim
        If RadioButton2.Checked AndAlso codbus = "" Then
            Alerta_Msgbox("Indique el código del artículo.")
            Exit Sub
        End If
        Informe(18, 0, Me)
    End Sub
End Class
