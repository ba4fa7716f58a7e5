Imports DORSANIA.General
Imports DORSANIA.General.Recursos
Imports Npgsql
Imports Q3.Datos
Imports Q3.DAL
Imports DORSANIA.General.Controles.Edicion

Namespace Gui
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class ParametrosGenerales
    Inherits DORSANIA.Gui.FormEdicion
    Implements IFormPadre

    ''' <summary>
    ''' The designer adds non-visual components to this container so they can be disposed together
    ''' with the form.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Declared WithEvents so that any Handles clauses on this form follow whichever control is
    ''' assigned to the field, and reassigning it detaches handlers from the old control.
    ''' </summary>
    Friend WithEvents txtNIC As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents txtNIIF As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents Label46 As System.Windows.Forms.Label
    ''' <summary>
    ''' Friend access lets other code in the same assembly reach this combo box directly, not only
    ''' this form.
    ''' </summary>
    Friend WithEvents cbbRubroBoletaSueldo As DORSANIA.General.Controles.Edicion.ComboBox
    ''' <summary>
    ''' Uses the numeric edit text box, unlike txtNIC and txtNIIF, which use the plain one.
    ''' </summary>
    Friend WithEvents txtDecimalesPrecioUnitario As DORSANIA.General.Controles.Edicion.TextBoxNumero
    Friend WithEvents Label47 As System.Windows.Forms.Label

    Private m As ParametroGeneral
    Private p As Empresa

End Class
End Namespace
