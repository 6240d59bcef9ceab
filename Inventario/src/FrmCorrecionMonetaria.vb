''' <summary>
''' Filter of the monetary correction report (Informe 14, InvCorrecionMonetaria): the year and the
''' currency whose monthly rates give the correction factors. Accepting writes the year's rows of
''' invCorreccion (sp_invCorreccion_Calculo), then shows the report.
''' Informe reads the default instance, so the menu opens it as FrmCorrecionMonetaria.Show().
''' </summary>
Public Class FrmCorrecionMonetaria
    Inherits FrmFiltroInforme

    Friend txtAgno As NumeroEntero
    Friend CmbMoneda As ComboBox

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.Name = "FrmCorrecionMonetaria"
        Me.Text = "Informe de Corrección Monetaria"
        txtAgno = Entero("txtAgno", 1900, 2100, Today.Year)
        Fila("Año", txtAgno)
        CmbMoneda = Combo("CmbMoneda")
        Fila("Moneda de reajuste", CmbMoneda)
        Botones()
    End Sub

    Protected Overrides Sub Cargar()
        Dim monedas As New Monedas(StrCon)
        monedas.cargamonedas(CmbMoneda)
    End Sub

    ''' <summary>Writes the correction of the year; False (with the reason shown) when it cannot.</summary>
    Public Function Calcular() As Boolean
        Try
            FrmMaestroBase.Ejecutar("EXEC sp_invCorreccion_Calculo @periodo, @codmon, @login", "@periodo", txtAgno.Value,
                                    "@codmon", CInt(If(CmbMoneda.SelectedValue, 0)), "@login", If(login_id, ""))
            Return True
        Catch ex As SqlClient.SqlException
            Alerta_Msgbox(ex.Errors(0).Message)
            Return False
        End Try
    End Function

    Protected Overrides Sub Emitir()
        If Calcular() Then Informe(14, 0, Me)
    End Sub
End Class
