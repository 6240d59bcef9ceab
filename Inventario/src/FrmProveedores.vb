' Declares a partial form class, marked as designer-generated, built on the DotNetBar Office 2007
' ribbon form. It holds the labels, combo boxes, text boxes, button items, numeric editors, a grid
' and a validation highlighter that make up the form. Controls are Friend and WithEvents, so other
' code in the assembly can reach them and handler methods can attach through Handles clauses. A
' private region at the end holds the object references the form works with, kept apart from the
' control fields.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmProveedores
    Inherits DevComponents.DotNetBar.Office2007RibbonForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Every control field below is WithEvents, so assigning a new control to one moves the
    ''' Handles-bound handlers from the old instance to the new one.
    ''' </summary>
    Friend WithEvents LabelX13 As DevComponents.DotNetBar.LabelX
    Friend WithEvents CmbCodcen As System.Windows.Forms.ComboBox
    Friend WithEvents CmbCodven As System.Windows.Forms.ComboBox
    Friend WithEvents GroupPanel6 As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents CmbMedpag As System.Windows.Forms.ComboBox
    Friend WithEvents LabelX44 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX36 As DevComponents.DotNetBar.LabelX
    Friend WithEvents txtComent As System.Windows.Forms.TextBox
    Friend WithEvents ButtonX2 As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ButtonX1 As DevComponents.DotNetBar.ButtonX
    Friend WithEvents TxtMotivo As System.Windows.Forms.TextBox
    Friend WithEvents TxtCiudad As System.Windows.Forms.TextBox
    Friend WithEvents ElementStyle1 As DevComponents.DotNetBar.ElementStyle
    Friend WithEvents ElementStyle3 As DevComponents.DotNetBar.ElementStyle
    Friend WithEvents ElementStyle2 As DevComponents.DotNetBar.ElementStyle
    Friend WithEvents LabelX22 As DevComponents.DotNetBar.LabelX
    Friend WithEvents TxtRegion As System.Windows.Forms.TextBox
    Friend WithEvents ElementStyle4 As DevComponents.DotNetBar.ElementStyle
    Friend WithEvents TxtDiscred As System.Windows.Forms.TextBox
    Friend WithEvents TxtUticred As System.Windows.Forms.TextBox
    Friend WithEvents TxtMaxcred As System.Windows.Forms.TextBox
    Friend WithEvents Highlighter1 As DevComponents.DotNetBar.Validator.Highlighter
    Friend WithEvents ButtonItem2 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem10 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem11 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem12 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem1 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents Btn_Agrega_Region As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem4 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem5 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem6 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem7 As DevComponents.DotNetBar.ButtonItem
    ''' <summary>
    ''' These two fields use DotNetBar IntegerInput editors, so their values are integers, unlike
    ''' the free-text TextBoxX declared just after them.
    ''' </summary>
    Friend WithEvents txtCodcte As DevComponents.Editors.IntegerInput
    Friend WithEvents txtRutcte As DevComponents.Editors.IntegerInput
    Friend WithEvents dgvdetalle As System.Windows.Forms.DataGridView
    Friend WithEvents txtDigcte As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX7 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Bar1 As DevComponents.DotNetBar.Bar
    Friend WithEvents LabelItem2 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents lblnombrefantasia As DevComponents.DotNetBar.LabelItem
    Friend WithEvents lblIngreso As DevComponents.DotNetBar.LabelItem
    Friend WithEvents lblModificado As DevComponents.DotNetBar.LabelItem

#Region " Campos "

    ''' <summary>
    ''' The field is typed as Clientes, not as a type matching its name, so code using it works with
    ''' the Clientes members.
    ''' </summary>
    Private unproveedor As Clientes
    Private unContacto As ClsContactos

    ''' <summary>
    ''' The type is System.Drawing.Region, a graphics area from the drawing library, not a record
    ''' like the neighbouring fields.
    ''' </summary>
    Private unaRegion As System.Drawing.Region
    Private uncentro As UniNeg

#End Region

End Class
