Namespace Gui
Partial Class EditarVentaOperacion
    Inherits FormEdicion

    Friend WithEvents btnGuardar As Button
    Friend WithEvents btnCerrar As Button
    Friend WithEvents grDocumento As GroupBox
    Friend WithEvents Label1 As Label
    Friend WithEvents cbbVendedores As General.Controles.Edicion.ComboBox
    Friend WithEvents lblVence As Label
    Friend WithEvents txtEmision As General.Controles.Edicion.TextBoxFecha
    Friend WithEvents lblEmision As Label
    Friend WithEvents txtNumero As General.Controles.Edicion.TextBox
    Friend WithEvents lblNumero As Label
    Friend WithEvents grCliente As GroupBox
    Friend WithEvents btnEditar As Button
    Friend WithEvents lblDoc As Label
    Friend WithEvents txtTelefono As General.Controles.Edicion.TextBox
    Friend WithEvents lblTelefono As Label
    Friend WithEvents lblDireccion As Label
    Friend WithEvents txtDireccion As General.Controles.Edicion.TextBox
    Friend WithEvents txtNombre As General.Controles.Edicion.TextBox
    Friend WithEvents txtNit As General.Controles.Edicion.TextBox
    Friend WithEvents lblNombre As Label
    Friend WithEvents lblNit As Label
    Friend WithEvents ReportManager1 As PerpetuumSoft.Reporting.Components.ReportManager
    Friend WithEvents lblAvisoEdicion As Label
    Friend WithEvents btnBuscar As Button
    Friend WithEvents lblCliente As Label
    Friend WithEvents chkImpreso As General.Controles.Edicion.CheckBox
    Friend WithEvents cbbUsuario As General.Controles.Edicion.ComboBox
    Friend WithEvents lblUsuario As Label
    Friend WithEvents chkanulado As General.Controles.Edicion.CheckBox
    Friend WithEvents cbbVence As General.Controles.Edicion.ComboBox
    Friend WithEvents cbbDoc As General.Controles.Edicion.ComboBox
    Friend WithEvents Label3 As Label
    Friend WithEvents MenuStrip1 As MenuStrip
    Friend WithEvents EditarToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents EntregasToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ObservacionesToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents chkInmediata As General.Controles.Edicion.CheckBox
    Friend WithEvents grTotales As GroupBox
    Friend WithEvents btnImprimir As System.Windows.Forms.Button
    Friend WithEvents DetalleToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DetallePartidaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cbbOrigen As General.Controles.Edicion.ComboBox
    Friend WithEvents SolicitudesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents grTotalesPartida As System.Windows.Forms.GroupBox
    Friend WithEvents lblDebe As General.Controles.LabelFormato
    Friend WithEvents lblHaber As General.Controles.LabelFormato
    Friend WithEvents lblSaldo As General.Controles.LabelFormato
    Friend WithEvents Label6 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents PagosToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Label13 As Label
    Friend WithEvents cbbLibroIva As General.Controles.Edicion.ComboBox
    Friend WithEvents flpDerecha As FlowLayoutPanel
End Class
End Namespace
