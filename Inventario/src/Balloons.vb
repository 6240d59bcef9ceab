''' <summary>
''' The four notices of Mensaje_Balloom: each shows msjballoon1 over msjballoon2 (DotNetBar bold
''' markup removed) in its own colour.
''' </summary>
Public Class BalloonInfo
    Inherits DevComponents.DotNetBar.Balloon

    ''' <summary>
    ''' Each balloon type passes only its background colour to Mostrar, so size, layout and text
    ''' handling are the same for all four.
    ''' </summary>
    Public Sub New()
        Mostrar(Me, Color.LightSteelBlue)
    End Sub

    ''' <summary>
    ''' The text comes from msjballoon1 and msjballoon2 at construction, so both must be set before
    ''' a balloon is created. One label filling the balloon centres the two lines.
    ''' </summary>
    Friend Shared Sub Mostrar(ByVal globo As DevComponents.DotNetBar.Balloon, ByVal fondo As Color)
        globo.Size = New Size(320, 90)
        globo.BackColor = fondo
        Dim texto As New Label
        texto.Dock = DockStyle.Fill
        texto.TextAlign = ContentAlignment.MiddleCenter
        texto.Text = (msjballoon1 & vbCrLf & msjballoon2).Replace("<b>", "").Replace("</b>", "")
        globo.Controls.Add(texto)
    End Sub
End Class

Public Class BalloonAlert
    Inherits DevComponents.DotNetBar.Balloon
    Public Sub New()
        BalloonInfo.Mostrar(Me, Color.Khaki)
    End Sub
End Class

Public Class BalloonError
    Inherits DevComponents.DotNetBar.Balloon
    Public Sub New()
        BalloonInfo.Mostrar(Me, Color.LightCoral)
    End Sub
End Class

Public Class BalloonCierre
    Inherits DevComponents.DotNetBar.Balloon
    Public Sub New()
        BalloonInfo.Mostrar(Me, Color.Orange)
    End Sub
End Class
