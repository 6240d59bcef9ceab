' Part of a ribbon form that builds its designer controls when constructed, holds helper objects
' and two state fields for its other parts, and frees its designer components on disposal.
Imports System.Data.SqlClient
Imports DevComponents.DotNetBar.SuperGrid

Partial Public Class FrmClientes
    Inherits DevComponents.DotNetBar.Office2007RibbonForm

    Dim oConexion As New ClsConexion

    Dim clsUtiles As New Cls_Utiles

    Dim nuevo As Boolean = True

    Dim tipo As Integer = 1

    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only on explicit disposal, not during finalization, and only if
        ' the designer created them.
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

End Class
