<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmClientes
    Inherits DevComponents.DotNetBar.Office2007RibbonForm

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declaring these controls WithEvents lets members of this partial class handle their events
    ''' through Handles clauses, and assigning a new control to a field moves those handlers to it.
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
    ''' <summary>
    ''' ElementStyle objects are style definitions rather than visible controls, so they only change
    ''' appearance when a control or cell refers to them.
    ''' </summary>
    Friend WithEvents ElementStyle1 As DevComponents.DotNetBar.ElementStyle
    Friend WithEvents ElementStyle3 As DevComponents.DotNetBar.ElementStyle
    Friend WithEvents ElementStyle2 As DevComponents.DotNetBar.ElementStyle
    Friend WithEvents LabelX22 As DevComponents.DotNetBar.LabelX
    Friend WithEvents TxtRegion As System.Windows.Forms.TextBox
    Friend WithEvents ElementStyle4 As DevComponents.DotNetBar.ElementStyle
    ''' <summary>
    ''' These three are plain TextBox controls, so their contents arrive as strings and any
    ''' arithmetic on them needs an explicit conversion first.
    ''' </summary>
    Friend WithEvents TxtDiscred As System.Windows.Forms.TextBox
    Friend WithEvents TxtUticred As System.Windows.Forms.TextBox
    Friend WithEvents TxtMaxcred As System.Windows.Forms.TextBox
    ''' <summary>
    ''' The Highlighter draws a visual highlight around the controls it is told about, so it shows a
    ''' state without blocking input.
    ''' </summary>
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
    ''' IntegerInput holds an Integer, so the customer code and the tax number are limited to the
    ''' Int32 range.
    ''' </summary>
    Friend WithEvents txtCodcte As DevComponents.Editors.IntegerInput
    Friend WithEvents txtRutcte As DevComponents.Editors.IntegerInput
    ''' <summary>
    ''' The grid holds rows, separate from the single-value inputs above, so its data must be read
    ''' row by row.
    ''' </summary>
    Friend WithEvents dgvdetalle As Windows.Forms.DataGridView
    ''' <summary>
    ''' The check digit is a separate text box, apart from the integer tax number, so the two must
    ''' be read and written together.
    ''' </summary>
    Friend WithEvents txtDigcte As DevComponents.DotNetBar.Controls.TextBoxX

    ''' <summary>
    ''' Dim at class level makes these fields Private to the form, and none is assigned in this
    ''' part, so each keeps its default until another member sets it.
    ''' </summary>
    Dim unCliente As Clientes
    Dim unContacto As ClsContactos
    ''' <summary>
    ''' System.Drawing.Region describes a GDI+ drawing area and is disposable, unlike the record
    ''' types declared around it.
    ''' </summary>
    Dim unaRegion As System.Drawing.Region
    Dim uncentro As UniNeg

End Class
