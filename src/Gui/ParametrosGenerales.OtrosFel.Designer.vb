Namespace Gui
Partial Class ParametrosGenerales
    Inherits DORSANIA.Gui.FormEdicion

    Friend WithEvents cbbLibroIVA As DORSANIA.General.Controles.Edicion.ComboBox
    Friend WithEvents chkActivarVehiculos As System.Windows.Forms.CheckBox
    Friend WithEvents chkPreciosDolares As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cbbCertificador As DORSANIA.General.Controles.Edicion.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents groupEcofactura As System.Windows.Forms.GroupBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtUsuario As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents txtCliente As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents labelCliente As System.Windows.Forms.Label
    Friend WithEvents txtClave As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents cbbAfiliacionIva As DORSANIA.General.Controles.Edicion.ComboBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents tabProyectos As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents cbbRubroGasto As System.Windows.Forms.ComboBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents cbbRubroRetencion As DORSANIA.General.Controles.Edicion.ComboBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents cbbRubroFactura As DORSANIA.General.Controles.Edicion.ComboBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents cbbRubroHoja As DORSANIA.General.Controles.Edicion.ComboBox
    Friend WithEvents cbbRubroSalida As System.Windows.Forms.ComboBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents txtDescuento As DORSANIA.General.Controles.TextBoxPorcentaje
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents txtMargen As DORSANIA.General.Controles.TextBoxPorcentaje
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents txtCop As DORSANIA.General.Controles.TextBoxPorcentaje
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents txtAduanales As DORSANIA.General.Controles.TextBoxPorcentaje
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents txtIva As DORSANIA.General.Controles.TextBoxPorcentaje
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents txtArancel As DORSANIA.General.Controles.TextBoxPorcentaje
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents txtEnvio As DORSANIA.General.Controles.TextBoxPorcentaje
    Friend WithEvents labelUrl2 As System.Windows.Forms.Label
    Friend WithEvents txtUrl2 As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtTasaIva As DORSANIA.General.Controles.TextBoxPorcentaje
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents chkAgenteRetenedor As System.Windows.Forms.CheckBox
    Friend WithEvents txtLimiteDescuento As DORSANIA.General.Controles.Edicion.TextBoxPorcentaje
    Friend WithEvents chkLimiteDescuento As System.Windows.Forms.CheckBox
    Friend WithEvents tabEnvioFEL As TabPage
    Friend WithEvents GroupBox9 As GroupBox
    Friend WithEvents Label37 As Label
    Friend WithEvents txtAsuntoSmtp As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents Label36 As Label
End Class
End Namespace
