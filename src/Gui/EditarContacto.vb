' Declares the designer-generated part of an editing form derived from FormEdicion. It holds the
' WithEvents label, text box, combo box, check box, button and group box fields, named for
' collection, invoicing, vendor and occupation data. It also keeps three pieces of form state: a
' contact, a history object and a selected date. Dispose frees the designer's component container
' and then hands off to the base form.
Imports PerpetuumSoft.Framework.OLAP.Engine.Impl.FieldValueCalculator
Imports Q3.Cobros
Imports Q3.Datos
Imports DORSANIA.General

Namespace Gui
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class EditarContacto
    Inherits FormEdicion

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these controls; assigning a new control to a field
    ''' moves the handlers from the old instance to the new one.
    ''' </summary>
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtNombreContactoCobros As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txtObservacionesCobros As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents txtZonaCobros As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents txtDireccion2Cobros As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents txtDireccionCobros As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents cbbMunicipioCobros As DORSANIA.General.Controles.Edicion.ComboBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents txtTelefonoFactura As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents txtDireccionFac As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents lblNombreFac As System.Windows.Forms.Label
    Friend WithEvents txtNit As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents lblNIT As System.Windows.Forms.Label
    Friend WithEvents txtNombreFac As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents lblDirFac As System.Windows.Forms.Label
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents cbbVendedor As DORSANIA.General.Controles.Edicion.ComboBox
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents chkParcial As System.Windows.Forms.CheckBox
    Friend WithEvents cbbCodigoOcupacion As DORSANIA.General.Controles.Edicion.ComboBox
    Friend WithEvents txtCodigoEmpleado As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents btnReferencias As System.Windows.Forms.Button
    Friend WithEvents grVer As System.Windows.Forms.GroupBox

    ''' <summary>
    ''' Public, so code outside the form can set or read the contact; it is Nothing until something
    ''' assigns it.
    ''' </summary>
    Public m_contacto As Contacto

    ''' <summary>
    ''' Starts as Nothing, like every object field here.
    ''' </summary>
    Private f_historial As HistorialContacto

    ''' <summary>
    ''' Defaults to DateTime.MinValue until assigned.
    ''' </summary>
    Private fechaSeleccionada As DateTime

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are freed only on an explicit Dispose call, not from the finalizer
        ' path, and only if the container was ever created.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs on both paths so the base form always releases its own resources.
        MyBase.Dispose(disposing)
    End Sub
End Class
End Namespace
