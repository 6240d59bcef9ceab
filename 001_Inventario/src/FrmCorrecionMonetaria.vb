''' <summary>
''' Filter of the monetary correction report (Informe 14, InvCorrecionMonetaria): the year.
''' Informe reads the default instance, so the menu opens it as FrmCorrecionMonetaria.Show().
''' </summary>
Public Class FrmCorrecionMonetaria
    Inherits FrmFiltroInforme

    Friend txtAgno As NumeroEntero

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.Name = "FrmCorrecionMonetaria"
        Me.Text = "Informe de Corrección Monetaria"
        txtAgno = Entero("txtAgno", 1900, 2100, Today.Year)
        Fila("Año", txtAgno)
        Botones()
    End Sub

    Protected Overrides Sub Emitir()
        Informe(14, 0, Me)
    End Sub
End Class
