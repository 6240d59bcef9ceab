Imports System.Timers
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.SuperGrid
Imports System.Data.SqlClient
Partial Public Class FrmProveedores
    Inherits DevComponents.DotNetBar.Office2007RibbonForm

    'Required by the Windows Form Designer

    Private oConexion As New ClsConexion
    Private clsUtiles As New Cls_Utiles
    Dim nuevo As Boolean = True
    Dim tipo As Integer = 2

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Skipped when called from the finalizer or when no components were created, since
        ' components is then Nothing.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Always runs, so the base form still releases its resources.
        MyBase.Dispose(disposing)
    End Sub

End Class
