Namespace Gui
Partial Class Operacion
    Inherits Form

    Friend WithEvents GenerarPolizasToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents EliminarPartidasToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents VentaEnDolaresToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CompraEnDolaresToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ReciboConsignaciónToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DevoluciónConsignaciónToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ConteoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FormatosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents RetenciónToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents IVArecibidaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents IVAEmitidaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ISREmitidaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ISRRecibidaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ISRNoResidentesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents VencimientosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FacturaEspecialToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExcelDeDetalleDeVentasToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExcelDeFacturasEspecialesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OrdenDeCompraToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GenerarToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BoletasDeSueldoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ArchivoDeCargaIGSSToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ArchivoDeCargaBancaEnLíneaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ArchivoDeCargaInformeDelEmpleadorToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ArchivoDeCargaProyecciónISREmpleadosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ArchivoDeCargaRetencionesISREmpleadosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BoletasToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BoletaDePagoDeSueldoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AnticipoDeSueldoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents VacacionesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LicenciaIGSSToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SuspensiónIGSSToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
End Namespace
