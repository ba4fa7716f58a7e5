Namespace Gui
Partial Class ParametrosGenerales
    Inherits FormEdicion

    Friend WithEvents btnGuardar As System.Windows.Forms.Button
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents grOpciones As System.Windows.Forms.GroupBox
    Friend WithEvents tabGeneral As System.Windows.Forms.TabControl
    Friend WithEvents tabParametros As System.Windows.Forms.TabPage
    Friend WithEvents tabEmpresas As System.Windows.Forms.TabPage
    Friend WithEvents chbMostrarAdministrativo As System.Windows.Forms.CheckBox
    Friend WithEvents chkUltimo As System.Windows.Forms.CheckBox
    Friend WithEvents tabImpresion As System.Windows.Forms.TabPage
    Friend WithEvents chbPreferirFactura As System.Windows.Forms.CheckBox
    Friend WithEvents chkImprimirAsociados As System.Windows.Forms.CheckBox
    Friend WithEvents chkSucursal As System.Windows.Forms.CheckBox
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cbbTipo As General.Controles.Edicion.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cbbOrigen As General.Controles.Edicion.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtTasa As General.Controles.TextBoxDecimal
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cbbVencimientos As General.Controles.Edicion.ComboBox
    Friend WithEvents cbbCampoEstandar As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cbbTipoDoc As System.Windows.Forms.ComboBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents btnBuscarDocs As System.Windows.Forms.Button
    Friend WithEvents txtDocumentos As General.Controles.Edicion.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents chkLibroEnCompras As System.Windows.Forms.CheckBox
    Friend WithEvents chkActivarLibro As System.Windows.Forms.CheckBox
    Friend WithEvents chkUsarGruposCategorias As System.Windows.Forms.CheckBox
    Friend WithEvents chkSurtirBodegasDetalleCompras As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents chkLector As System.Windows.Forms.CheckBox
    Friend WithEvents chkCliente As System.Windows.Forms.CheckBox
    Friend WithEvents chbTarjetaRegalo As System.Windows.Forms.CheckBox
    Friend WithEvents chkExistencias As System.Windows.Forms.CheckBox
    Friend WithEvents chkDetalle As System.Windows.Forms.CheckBox
    Friend WithEvents chkRequerirProveedor As System.Windows.Forms.CheckBox
    Friend WithEvents groupDigifact As System.Windows.Forms.GroupBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtFelAppToken As General.Controles.Edicion.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtFelUrl As General.Controles.Edicion.TextBox
    Friend WithEvents chkRequerirProyecto As System.Windows.Forms.CheckBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents cbbRegimenIsr As General.Controles.Edicion.ComboBox
    Friend WithEvents chkMostrarObservaciones As System.Windows.Forms.CheckBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
End Class
End Namespace
