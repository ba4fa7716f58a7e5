Namespace Gui
Partial Class Busqueda
    Inherits Form

    Friend WithEvents tlpMain As TableLayoutPanel
    Friend WithEvents pnlTop As Panel
    Friend WithEvents grFiltrar As GroupBox
    Friend WithEvents cbbDocumento As ComboBox
    Friend WithEvents grBuscar As GroupBox
    Friend WithEvents Label3 As Label
    Friend WithEvents txtFechaDel As General.Controles.TextBoxFecha
    Friend WithEvents Label1 As Label
    Friend WithEvents txtBuscar As TextBox
    Friend WithEvents MenuStrip1 As MenuStrip
    Friend WithEvents SeleccionToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ReportManager1 As PerpetuumSoft.Reporting.Components.ReportManager
    Friend WithEvents Label2 As Label
    Friend WithEvents txtFechaAl As General.Controles.TextBoxFecha
    Friend WithEvents ExportarToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents TransaccionesAsociadasToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents ImprimirSeleccionToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents GenerarPolizasToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As ToolStripSeparator
    Friend WithEvents EliminarPartidasToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents DuplicarToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ImprimirToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents EnviarVentasPorCorreoToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents StatusStrip1 As StatusStrip
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents labelSeleccion As ToolStripStatusLabel
    Friend WithEvents CertificarVentasToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents labelTotales As ToolStripStatusLabel
    Friend WithEvents VerToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents SellosDeDocumentosToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents dgvLista As DataGridView
    Friend WithEvents tlpBotones As TableLayoutPanel
    Friend WithEvents Panel1 As Panel
    Friend WithEvents btnLimpiar As Button
    Friend WithEvents btnBuscar As Button
    Friend WithEvents tlpSellosIzq As TableLayoutPanel
    Friend WithEvents tlpSellosDer As TableLayoutPanel
    Friend WithEvents grSellar As GroupBox
    Friend WithEvents tlpSellar As TableLayoutPanel
    Friend WithEvents Panel2 As Panel
    Friend WithEvents btnSellar As Button
    Friend WithEvents lstSellar As ListBox
    Friend WithEvents grSellos As GroupBox
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents lstSellos As ListBox
    Friend WithEvents Panel3 As Panel
    Friend WithEvents btnQuitarSellos As Button
    Friend WithEvents grFiltrarSellos As GroupBox
    Friend WithEvents chklstFiltrarSellos As CheckedListBox
    Friend WithEvents AbrirSelecciónToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents CuentaCorrienteToolStripMenuItem As ToolStripMenuItem
End Class
End Namespace
