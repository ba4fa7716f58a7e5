Namespace Gui
Partial Class ParametrosGenerales
    Inherits FormEdicion

    Friend WithEvents txtCCSmtp As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents Label35 As Label
    Friend WithEvents txtMensajeSmtp As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents btnEnviarCorreoPrueba As Button
    Friend WithEvents Label34 As Label
    Friend WithEvents txtPasswordSmtp As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents Label33 As Label
    Friend WithEvents Label32 As Label
    Friend WithEvents txtPuertoSmtp As DORSANIA.General.Controles.Edicion.TextBoxNumero
    Friend WithEvents txtUsuarioSmtp As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents Label31 As Label
    Friend WithEvents txtServidorSmtp As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents GroupBox8 As GroupBox
    Friend WithEvents Label30 As Label
    Friend WithEvents cbbPdfFelAgrupar As DORSANIA.General.Controles.Edicion.ComboBox
    Friend WithEvents Label29 As Label
    Friend WithEvents btnPdfFelCarpeta As Button
    Friend WithEvents txtPdfFelCarpeta As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents Label38 As Label
    Friend WithEvents cbbListaPrecios As DORSANIA.General.Controles.Edicion.ComboBox
    Friend WithEvents GroupBox10 As GroupBox
    Friend WithEvents txtUbicacion As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents Label39 As Label
    Friend WithEvents txtDireccionEmpresa As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents Label41 As Label
    Friend WithEvents lblRazon As Label
    Friend WithEvents txtRazonEmpresa As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents lblNit As Label
    Friend WithEvents txtNombreEmpresa As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents txtNitEmpresa As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents lblNombre As Label
    Friend WithEvents btnEmpresa As Button
    Friend WithEvents chkRequerirDetalleContratosProyectos As CheckBox
    Friend WithEvents GroupBox11 As GroupBox
    Friend WithEvents Label42 As Label
    Friend WithEvents cbbDiaLimite As DORSANIA.General.Controles.Edicion.ComboBox
    Friend WithEvents Label43 As Label
    Friend WithEvents cbbSerie As DORSANIA.General.Controles.Edicion.ComboBox
    Friend WithEvents chkNoFacturarCobrosParciales As CheckBox
    Friend WithEvents MenuStrip1 As MenuStrip
    Friend WithEvents ConfigurarToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents PerfilesDeImportaciónToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ReferenciasToolStripMenuItem As ToolStripMenuItem
    Private WithEvents Label40 As Label
    Friend WithEvents cbbPersoneria As DORSANIA.General.Controles.Edicion.ComboBox
    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents TabPage4 As TabPage
    Friend WithEvents txtNITContador As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents txtNombreContador As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents Label44 As Label
    Friend WithEvents Label45 As Label
    Friend WithEvents TabPage2 As TabPage
End Class
End Namespace
