Namespace Gui
Partial Public Class EditarVentaOperacion
    Inherits FormEdicion

    Friend WithEvents cbbSerie As DORSANIA.General.Controles.Edicion.ComboBox
    Friend WithEvents AnticiposToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents labelAnticipos As Label
    Friend WithEvents lblAnticipos As DORSANIA.General.Controles.LabelFormato
    Friend WithEvents labelPagar As Label
    Friend WithEvents lblPagar As DORSANIA.General.Controles.LabelFormato
    Friend WithEvents btnQuitarContacto As Button
    Friend WithEvents btnCrearNueva As Button
    Friend WithEvents Label5 As Label
    Friend WithEvents cbbListaPrecios As DORSANIA.General.Controles.Edicion.ComboBox
    Friend WithEvents CotizacionesToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Label14 As Label
    Friend WithEvents cbbBodega As DORSANIA.General.Controles.Edicion.ComboBox
    Friend WithEvents txtComisionVendedor As DORSANIA.General.Controles.Edicion.TextBoxPorcentaje
    Friend WithEvents Label15 As Label
    Friend WithEvents txtFechaEstimadaCobro As DORSANIA.General.Controles.Edicion.TextBoxFecha
    Friend WithEvents Label16 As Label
    Friend WithEvents txtTasa As DORSANIA.General.Controles.Edicion.TextBoxDecimal
    Friend WithEvents grFel As GroupBox
    Friend WithEvents labelDatosFEL As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents Label17 As Label
    Friend WithEvents txtFelNumero As TextBox
    Friend WithEvents txtFelSerie As TextBox
    Friend WithEvents txtFelUuid As TextBox
    Friend WithEvents DetalleImpresiónToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents labelImprimirTotal As Label
    Friend WithEvents labelImprimir As DORSANIA.General.Controles.LabelFormato
    Friend WithEvents flowTotales As FlowLayoutPanel
    Friend WithEvents pnlTasa As Panel
    Friend WithEvents pnlDescuento As Panel
    Friend WithEvents labelDescuento As Label
    Friend WithEvents labelSubtotal As Label
    Friend WithEvents lblDescuento As DORSANIA.General.Controles.LabelFormato
    Friend WithEvents lblSubtotal As DORSANIA.General.Controles.LabelFormato
    Friend WithEvents pnlTotal As Panel
    Friend WithEvents Label7 As Label
    Friend WithEvents lblTotal As DORSANIA.General.Controles.LabelFormato
    Friend WithEvents pnlAPagar As Panel
    Friend WithEvents pnlImprimir As Panel
    Friend WithEvents chkExportacion As DORSANIA.General.Controles.Edicion.CheckBox
    Friend WithEvents DetalleProyectosToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Label2 As Label
    Friend WithEvents DevolucionesToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents btnSAT As Button
    Friend WithEvents PDFVentaToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents EnviarPorCorreoToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents VerEnCarpetaToolStripMenuItem As ToolStripMenuItem
    Private WithEvents f_lineas As EditarLineasVenta
    Private WithEvents f_devoluciones As EditarDevolucionesVenta
    Private WithEvents f_impresion As EditarLineasVentaImpresion
    Private WithEvents f_cliente As EditarContacto
    Private WithEvents f_entregas As EntregasVenta
    Private WithEvents f_clientes As Contactos
End Class
End Namespace
