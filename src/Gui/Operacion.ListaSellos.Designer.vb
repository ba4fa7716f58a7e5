Namespace Gui
Partial Class Operacion
    Inherits Form

    Friend WithEvents ReciboPréstamoEmpleadoToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents PréstamoAEmpleadoToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator12 As ToolStripSeparator
    Friend WithEvents ImportarHojasDeTrabajoToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ExcelDeGastosToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator14 As ToolStripSeparator
    Friend WithEvents ExcelDeComprasDeAgenciaVirtualToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator13 As ToolStripSeparator
    Friend WithEvents NotaDeVentaToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents NotaDeVentaToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents ToolStripStatusLabel1 As ToolStripStatusLabel
    Friend WithEvents ImportarTransaccionesBancariasToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Label2 As Label
    Friend WithEvents cbbLote As ComboBox
    Friend WithEvents ToolStripSeparator15 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator16 As ToolStripSeparator
    Friend WithEvents SellosDeDocumentosToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents tlpLista As TableLayoutPanel
    Friend WithEvents dgvLista As DataGridView
    Friend WithEvents tlpSellosIzq As TableLayoutPanel
    Friend WithEvents grSellar As GroupBox
    Friend WithEvents tlpSellar As TableLayoutPanel
    Friend WithEvents lstSellar As ListBox
    Friend WithEvents Panel2 As Panel
    Friend WithEvents btnSellar As Button
    Friend WithEvents tlpSellosDer As TableLayoutPanel
    Friend WithEvents VerToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents VerSellosDeDocumentosToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents grSellos As GroupBox
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents lstSellos As ListBox
    Friend WithEvents Panel3 As Panel
    Friend WithEvents btnQuitarSellos As Button
    Friend WithEvents grFiltrarSellos As GroupBox
    Friend WithEvents chklstFiltrarSellos As CheckedListBox
    Friend WithEvents DocumentosSATToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents AbrirEnSelecciónToolStripMenuItem As ToolStripMenuItem

    Private WithEvents hijos_ajustes As Hijos
    Private WithEvents hijos_transacciones As Hijos
    Private WithEvents hijos_compras As Hijos
    Private WithEvents hijos_gastos As Hijos
    Private WithEvents hijos_notas_ventas As Hijos
    Private WithEvents hijos_notas_ventas_dte As Hijos
    Private WithEvents hijos_recibo_caja As Hijos
    Private WithEvents hijos_ventas As Hijos
    Private WithEvents hijos_polizas As Hijos
    Private WithEvents hijos_entregas As Hijos
    Private WithEvents hijos_cotizaciones As Hijos
End Class
End Namespace
