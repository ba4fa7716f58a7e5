Namespace Gui
Partial Class AsociacionesGenerales
    Inherits DORSANIA.Gui.FormEdicion

    Friend WithEvents btnGuardar As System.Windows.Forms.Button
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents lblIvaCobrar As System.Windows.Forms.Label
    Friend WithEvents btnBuscarIvaCobrar As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblIvaPagar As System.Windows.Forms.Label
    Friend WithEvents btnBuscarIvaPagar As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblVentas As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnVentas As System.Windows.Forms.Button
    Friend WithEvents lblCuentasCobrar As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents btnCuentasCobrar As System.Windows.Forms.Button
    Friend WithEvents lblCompra As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents btnCompra As System.Windows.Forms.Button
    Friend WithEvents lblCuentasPagar As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents btnCuentasPagar As System.Windows.Forms.Button
    Friend WithEvents lblCaja As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents btnCaja As System.Windows.Forms.Button
    Friend WithEvents btnQuitarIvaPagar As System.Windows.Forms.Button
    Friend WithEvents btnQuitarIvaCobrar As System.Windows.Forms.Button
    Friend WithEvents btnQuitarCuentasPagar As System.Windows.Forms.Button
    Friend WithEvents btnQuitarCompra As System.Windows.Forms.Button
    Friend WithEvents btnQuitarCuentasCobrar As System.Windows.Forms.Button
    Friend WithEvents btnQuitarCaja As System.Windows.Forms.Button
    Friend WithEvents btnQuitarVentas As System.Windows.Forms.Button
    Friend WithEvents btnQuitarExento As System.Windows.Forms.Button
    Friend WithEvents lblExento As System.Windows.Forms.Label
    Friend WithEvents btnBuscarExento As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents btnQuitarInventario As System.Windows.Forms.Button
    Friend WithEvents lblInventario As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents btnInventario As System.Windows.Forms.Button
    Friend WithEvents btnQuitarResultados As System.Windows.Forms.Button
    Friend WithEvents lblResultados As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents btnBuscarResultados As System.Windows.Forms.Button
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents tabImpuestos As System.Windows.Forms.TabPage
    Friend WithEvents tabVentasCompras As System.Windows.Forms.TabPage
    Friend WithEvents tabNomina As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents lblOtrosDescuentos As System.Windows.Forms.Label
    Friend WithEvents btnOtrosDescuentos As System.Windows.Forms.Button
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents btnQuitarOtrosDescuentos As System.Windows.Forms.Button
    Friend WithEvents lblDescuentos As System.Windows.Forms.Label
    Friend WithEvents btnDescuentos As System.Windows.Forms.Button
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents btnQuitarDescuentos As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblOtrosIngresos As System.Windows.Forms.Label
End Class
End Namespace
