''' <summary>
''' Builds its designer-defined components at construction by calling InitializeComponent.
''' </summary>
Public Class FrmImbox

    Public Sub New()
        InitializeComponent()
    End Sub

End Class
