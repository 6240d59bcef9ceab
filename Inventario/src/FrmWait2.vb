''' <summary>
''' Adds no members or event handlers to this form class.
''' </summary>
Public Class FrmWait2

End Class
