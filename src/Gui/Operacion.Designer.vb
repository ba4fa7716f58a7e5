Namespace Gui
Partial Class Operacion
    Inherits Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim dgvLstCellStyle As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Operacion))
        Me.tlpMain = New System.Windows.Forms.TableLayoutPanel()
        Me.tlpListas = New System.Windows.Forms.TableLayoutPanel()
        Me.tlpLista = New System.Windows.Forms.TableLayoutPanel()
        Me.tlpSellosDer = New System.Windows.Forms.TableLayoutPanel()
        Me.grSellos = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.lstSellos = New System.Windows.Forms.ListBox()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.btnQuitarSellos = New System.Windows.Forms.Button()
        Me.grFiltrarSellos = New System.Windows.Forms.GroupBox()
        Me.chklstFiltrarSellos = New System.Windows.Forms.CheckedListBox()
        Me.tlpSellosIzq = New System.Windows.Forms.TableLayoutPanel()
        Me.grSellar = New System.Windows.Forms.GroupBox()
        Me.tlpSellar = New System.Windows.Forms.TableLayoutPanel()
        Me.lstSellar = New System.Windows.Forms.ListBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.btnSellar = New System.Windows.Forms.Button()
        Me.dgvLista = New System.Windows.Forms.DataGridView()
        Me.pnlTop = New System.Windows.Forms.Panel()
        Me.grBuscar = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtBuscar = New System.Windows.Forms.TextBox()
        Me.grFiltrar = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cbbLote = New System.Windows.Forms.ComboBox()
        Me.lblDocumento = New System.Windows.Forms.Label()
        Me.cbbDocumento = New System.Windows.Forms.ComboBox()
        Me.lblFecha = New System.Windows.Forms.Label()
        Me.dtFiltro = New System.Windows.Forms.DateTimePicker()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.AgregarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TransaccionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VentaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VentaEnDolaresToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CotizacionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EgresoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CompraToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PolizaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReciboDeCajaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FacturaEspecialToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.OrdenDeCompraToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AjusteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConteoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MovimientoDeBodegaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SalidaDeBodegaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HojasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReciboConsignaciónToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DevoluciónConsignaciónToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.NotaDeProveedorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NotaVentaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NotaDeVentaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NotaDeVentaToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.RetenciónToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.IVArecibidaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.IVAEmitidaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.ISREmitidaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ISRRecibidaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.ISRNoResidentesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.BoletasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BoletaDePagoDeSueldoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AnticipoDeSueldoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.VacacionesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LicenciaIGSSToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SuspensiónIGSSToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReciboPréstamoEmpleadoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PréstamoAEmpleadoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.CompraEnDolaresToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MantenimientoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MesesAbiertosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.SeriesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FormatosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.BodegasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CategoriasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator()
        Me.CategoriasDeServicioToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EncargadosServiciosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator()
        Me.SellosDeDocumentosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MotivosDeAjustesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProveedoresTarjetasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VencimientosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImprimirPolizasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AbrirEnSelecciónToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImprimirSeleccionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GenerarPolizasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.EliminarPartidasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImportarToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImportarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImportarTransaccionesBancariasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DocumentosSATToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExcelToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExcelDeDetalleDeVentasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExcelDeFacturasEspecialesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExcelDeComprasDeAgenciaVirtualToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.ImportarHojasDeTrabajoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GenerarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BoletasDeSueldoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ArchivoDeCargaIGSSToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ArchivoDeCargaBancaEnLíneaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ArchivoDeCargaInformeDelEmpleadorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ArchivoDeCargaProyecciónISREmpleadosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ArchivoDeCargaRetencionesISREmpleadosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VerSellosDeDocumentosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ReportManager1 = New PerpetuumSoft.Reporting.Components.ReportManager(Me.components)
        Me.ImprimirPolizas = New PerpetuumSoft.Reporting.Components.InlineReportSlot(Me.components)
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExcelDeGastosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tlpMain.SuspendLayout()
        Me.tlpListas.SuspendLayout()
        Me.tlpLista.SuspendLayout()
        Me.tlpSellosDer.SuspendLayout()
        Me.grSellos.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.grFiltrarSellos.SuspendLayout()
        Me.tlpSellosIzq.SuspendLayout()
        Me.grSellar.SuspendLayout()
        Me.tlpSellar.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.dgvLista, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTop.SuspendLayout()
        Me.grBuscar.SuspendLayout()
        Me.grFiltrar.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'tlpMain
        '
        Me.tlpMain.ColumnCount = 1
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpMain.Controls.Add(Me.tlpListas, 0, 1)
        Me.tlpMain.Controls.Add(Me.pnlTop, 0, 0)
        Me.tlpMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpMain.Location = New System.Drawing.Point(0, 25)
        Me.tlpMain.Name = "tlpMain"
        Me.tlpMain.RowCount = 2
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 87.0!))
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpMain.Size = New System.Drawing.Size(1104, 574)
        Me.tlpMain.TabIndex = 0
        '
        'tlpListas
        '
        Me.tlpListas.ColumnCount = 1
        Me.tlpListas.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 46.543!))
        Me.tlpListas.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 53.457!))
        Me.tlpListas.Controls.Add(Me.tlpLista, 0, 0)
        Me.tlpListas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpListas.Location = New System.Drawing.Point(3, 90)
        Me.tlpListas.Name = "tlpListas"
        Me.tlpListas.RowCount = 1
        Me.tlpListas.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpListas.Size = New System.Drawing.Size(1098, 481)
        Me.tlpListas.TabIndex = 2
        '
        'tlpLista
        '
        Me.tlpLista.ColumnCount = 3
        Me.tlpLista.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 200.0!))
        Me.tlpLista.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpLista.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 200.0!))
        Me.tlpLista.Controls.Add(Me.tlpSellosDer, 2, 0)
        Me.tlpLista.Controls.Add(Me.tlpSellosIzq, 0, 0)
        Me.tlpLista.Controls.Add(Me.dgvLista, 1, 0)
        Me.tlpLista.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpLista.Location = New System.Drawing.Point(3, 3)
        Me.tlpLista.Name = "tlpLista"
        Me.tlpLista.RowCount = 2
        Me.tlpLista.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpLista.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpLista.Size = New System.Drawing.Size(1092, 475)
        Me.tlpLista.TabIndex = 0
        '
        'tlpSellosDer
        '
        Me.tlpSellosDer.ColumnCount = 1
        Me.tlpSellosDer.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpSellosDer.Controls.Add(Me.grSellos, 0, 1)
        Me.tlpSellosDer.Controls.Add(Me.grFiltrarSellos, 0, 0)
        Me.tlpSellosDer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpSellosDer.Location = New System.Drawing.Point(895, 3)
        Me.tlpSellosDer.Name = "tlpSellosDer"
        Me.tlpSellosDer.RowCount = 2
        Me.tlpLista.SetRowSpan(Me.tlpSellosDer, 2)
        Me.tlpSellosDer.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpSellosDer.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpSellosDer.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpSellosDer.Size = New System.Drawing.Size(194, 469)
        Me.tlpSellosDer.TabIndex = 8
        '
        'grSellos
        '
        Me.grSellos.Controls.Add(Me.TableLayoutPanel1)
        Me.grSellos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grSellos.Location = New System.Drawing.Point(3, 237)
        Me.grSellos.Name = "grSellos"
        Me.grSellos.Size = New System.Drawing.Size(188, 229)
        Me.grSellos.TabIndex = 12
        Me.grSellos.TabStop = False
        Me.grSellos.Text = "Sellos de la selección"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.lstSellos, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel3, 0, 1)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(3, 16)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 59.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(182, 210)
        Me.TableLayoutPanel1.TabIndex = 5
        '
        'lstSellos
        '
        Me.lstSellos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstSellos.FormattingEnabled = True
        Me.lstSellos.Location = New System.Drawing.Point(3, 3)
        Me.lstSellos.Name = "lstSellos"
        Me.lstSellos.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstSellos.Size = New System.Drawing.Size(176, 145)
        Me.lstSellos.TabIndex = 3
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.btnQuitarSellos)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(3, 154)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(176, 53)
        Me.Panel3.TabIndex = 0
        '
        'btnQuitarSellos
        '
        Me.btnQuitarSellos.Location = New System.Drawing.Point(0, 14)
        Me.btnQuitarSellos.Name = "btnQuitarSellos"
        Me.btnQuitarSellos.Size = New System.Drawing.Size(176, 34)
        Me.btnQuitarSellos.TabIndex = 5
        Me.btnQuitarSellos.Text = "Quitar de Selección"
        Me.btnQuitarSellos.UseVisualStyleBackColor = True
        '
        'grFiltrarSellos
        '
        Me.grFiltrarSellos.Controls.Add(Me.chklstFiltrarSellos)
        Me.grFiltrarSellos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grFiltrarSellos.Location = New System.Drawing.Point(3, 3)
        Me.grFiltrarSellos.Name = "grFiltrarSellos"
        Me.grFiltrarSellos.Size = New System.Drawing.Size(188, 228)
        Me.grFiltrarSellos.TabIndex = 10
        Me.grFiltrarSellos.TabStop = False
        Me.grFiltrarSellos.Text = "Filtrar Combinación"
        '
        'chklstFiltrarSellos
        '
        Me.chklstFiltrarSellos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chklstFiltrarSellos.FormattingEnabled = True
        Me.chklstFiltrarSellos.Location = New System.Drawing.Point(3, 16)
        Me.chklstFiltrarSellos.Name = "chklstFiltrarSellos"
        Me.chklstFiltrarSellos.Size = New System.Drawing.Size(182, 209)
        Me.chklstFiltrarSellos.TabIndex = 0
        '
        'tlpSellosIzq
        '
        Me.tlpSellosIzq.ColumnCount = 1
        Me.tlpSellosIzq.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpSellosIzq.Controls.Add(Me.grSellar, 0, 0)
        Me.tlpSellosIzq.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpSellosIzq.Location = New System.Drawing.Point(3, 3)
        Me.tlpSellosIzq.Name = "tlpSellosIzq"
        Me.tlpSellosIzq.RowCount = 2
        Me.tlpLista.SetRowSpan(Me.tlpSellosIzq, 2)
        Me.tlpSellosIzq.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 40.0!))
        Me.tlpSellosIzq.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 60.0!))
        Me.tlpSellosIzq.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpSellosIzq.Size = New System.Drawing.Size(194, 469)
        Me.tlpSellosIzq.TabIndex = 7
        '
        'grSellar
        '
        Me.grSellar.Controls.Add(Me.tlpSellar)
        Me.grSellar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grSellar.Location = New System.Drawing.Point(3, 3)
        Me.grSellar.Name = "grSellar"
        Me.tlpSellosIzq.SetRowSpan(Me.grSellar, 2)
        Me.grSellar.Size = New System.Drawing.Size(188, 463)
        Me.grSellar.TabIndex = 1
        Me.grSellar.TabStop = False
        Me.grSellar.Text = "Sellar selección"
        '
        'tlpSellar
        '
        Me.tlpSellar.ColumnCount = 1
        Me.tlpSellar.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpSellar.Controls.Add(Me.lstSellar, 0, 0)
        Me.tlpSellar.Controls.Add(Me.Panel2, 0, 1)
        Me.tlpSellar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpSellar.Location = New System.Drawing.Point(3, 16)
        Me.tlpSellar.Name = "tlpSellar"
        Me.tlpSellar.RowCount = 2
        Me.tlpSellar.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpSellar.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 59.0!))
        Me.tlpSellar.Size = New System.Drawing.Size(182, 444)
        Me.tlpSellar.TabIndex = 5
        '
        'lstSellar
        '
        Me.lstSellar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstSellar.FormattingEnabled = True
        Me.lstSellar.Location = New System.Drawing.Point(3, 3)
        Me.lstSellar.Name = "lstSellar"
        Me.lstSellar.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstSellar.Size = New System.Drawing.Size(176, 379)
        Me.lstSellar.TabIndex = 3
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.btnSellar)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(3, 388)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(176, 53)
        Me.Panel2.TabIndex = 0
        '
        'btnSellar
        '
        Me.btnSellar.Location = New System.Drawing.Point(0, 14)
        Me.btnSellar.Name = "btnSellar"
        Me.btnSellar.Size = New System.Drawing.Size(176, 34)
        Me.btnSellar.TabIndex = 5
        Me.btnSellar.Text = "Sellar Selección"
        Me.btnSellar.UseVisualStyleBackColor = True
        '
        'dgvLista
        '
        Me.dgvLista.AllowUserToAddRows = False
        Me.dgvLista.AllowUserToDeleteRows = False
        Me.dgvLista.AllowUserToResizeRows = False
        dgvLstCellStyle.BackColor = System.Drawing.Color.White
        Me.dgvLista.AlternatingRowsDefaultCellStyle = dgvLstCellStyle
        Me.dgvLista.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgvLista.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dgvLista.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgvLista.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvLista.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvLista.Location = New System.Drawing.Point(203, 3)
        Me.dgvLista.Name = "dgvLista"
        Me.dgvLista.ReadOnly = True
        Me.dgvLista.RowHeadersVisible = False
        Me.dgvLista.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.tlpLista.SetRowSpan(Me.dgvLista, 2)
        Me.dgvLista.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvLista.ShowCellErrors = False
        Me.dgvLista.ShowEditingIcon = False
        Me.dgvLista.ShowRowErrors = False
        Me.dgvLista.Size = New System.Drawing.Size(686, 469)
        Me.dgvLista.StandardTab = True
        Me.dgvLista.TabIndex = 3
        '
        'pnlTop
        '
        Me.pnlTop.Controls.Add(Me.grBuscar)
        Me.pnlTop.Controls.Add(Me.grFiltrar)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTop.Location = New System.Drawing.Point(3, 3)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(1098, 81)
        Me.pnlTop.TabIndex = 1
        '
        'grBuscar
        '
        Me.grBuscar.Controls.Add(Me.Label1)
        Me.grBuscar.Controls.Add(Me.txtBuscar)
        Me.grBuscar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grBuscar.Location = New System.Drawing.Point(0, 0)
        Me.grBuscar.MinimumSize = New System.Drawing.Size(250, 0)
        Me.grBuscar.Name = "grBuscar"
        Me.grBuscar.Size = New System.Drawing.Size(250, 81)
        Me.grBuscar.TabIndex = 0
        Me.grBuscar.TabStop = False
        Me.grBuscar.Text = "Buscar"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(18, 29)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(96, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Número o Nombre:"
        '
        'txtBuscar
        '
        Me.txtBuscar.Location = New System.Drawing.Point(21, 45)
        Me.txtBuscar.MaxLength = 50
        Me.txtBuscar.Name = "txtBuscar"
        Me.txtBuscar.Size = New System.Drawing.Size(208, 20)
        Me.txtBuscar.TabIndex = 2
        '
        'grFiltrar
        '
        Me.grFiltrar.Controls.Add(Me.Label2)
        Me.grFiltrar.Controls.Add(Me.cbbLote)
        Me.grFiltrar.Controls.Add(Me.lblDocumento)
        Me.grFiltrar.Controls.Add(Me.cbbDocumento)
        Me.grFiltrar.Controls.Add(Me.lblFecha)
        Me.grFiltrar.Controls.Add(Me.dtFiltro)
        Me.grFiltrar.Dock = System.Windows.Forms.DockStyle.Right
        Me.grFiltrar.Location = New System.Drawing.Point(250, 0)
        Me.grFiltrar.Name = "grFiltrar"
        Me.grFiltrar.Size = New System.Drawing.Size(848, 81)
        Me.grFiltrar.TabIndex = 1
        Me.grFiltrar.TabStop = False
        Me.grFiltrar.Text = "Filtrar por"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(343, 29)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(98, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Lote de Operación:"
        '
        'cbbLote
        '
        Me.cbbLote.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbLote.FormattingEnabled = True
        Me.cbbLote.Location = New System.Drawing.Point(346, 45)
        Me.cbbLote.Name = "cbbLote"
        Me.cbbLote.Size = New System.Drawing.Size(251, 21)
        Me.cbbLote.Sorted = True
        Me.cbbLote.TabIndex = 5
        '
        'lblDocumento
        '
        Me.lblDocumento.AutoSize = True
        Me.lblDocumento.Location = New System.Drawing.Point(120, 29)
        Me.lblDocumento.Name = "lblDocumento"
        Me.lblDocumento.Size = New System.Drawing.Size(104, 13)
        Me.lblDocumento.TabIndex = 4
        Me.lblDocumento.Text = "Tipo de Documento:"
        '
        'cbbDocumento
        '
        Me.cbbDocumento.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbDocumento.FormattingEnabled = True
        Me.cbbDocumento.Location = New System.Drawing.Point(123, 45)
        Me.cbbDocumento.Name = "cbbDocumento"
        Me.cbbDocumento.Size = New System.Drawing.Size(217, 21)
        Me.cbbDocumento.Sorted = True
        Me.cbbDocumento.TabIndex = 1
        '
        'lblFecha
        '
        Me.lblFecha.AutoSize = True
        Me.lblFecha.Location = New System.Drawing.Point(13, 29)
        Me.lblFecha.Name = "lblFecha"
        Me.lblFecha.Size = New System.Drawing.Size(67, 13)
        Me.lblFecha.TabIndex = 2
        Me.lblFecha.Text = "Operados el:"
        '
        'dtFiltro
        '
        Me.dtFiltro.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtFiltro.Location = New System.Drawing.Point(16, 45)
        Me.dtFiltro.Name = "dtFiltro"
        Me.dtFiltro.Size = New System.Drawing.Size(101, 20)
        Me.dtFiltro.TabIndex = 0
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AgregarToolStripMenuItem, Me.MantenimientoToolStripMenuItem, Me.ImprimirPolizasToolStripMenuItem, Me.ImportarToolStripMenuItem1, Me.GenerarToolStripMenuItem, Me.VerToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.MenuStrip1.Size = New System.Drawing.Size(1104, 25)
        Me.MenuStrip1.TabIndex = 1
        '
        'AgregarToolStripMenuItem
        '
        Me.AgregarToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TransaccionToolStripMenuItem, Me.VentaToolStripMenuItem, Me.VentaEnDolaresToolStripMenuItem, Me.CotizacionToolStripMenuItem, Me.EgresoToolStripMenuItem, Me.CompraToolStripMenuItem, Me.PolizaToolStripMenuItem, Me.ReciboDeCajaToolStripMenuItem, Me.FacturaEspecialToolStripMenuItem, Me.ToolStripSeparator1, Me.OrdenDeCompraToolStripMenuItem, Me.AjusteToolStripMenuItem, Me.ConteoToolStripMenuItem, Me.MovimientoDeBodegaToolStripMenuItem, Me.SalidaDeBodegaToolStripMenuItem, Me.HojasToolStripMenuItem, Me.ReciboConsignaciónToolStripMenuItem, Me.DevoluciónConsignaciónToolStripMenuItem, Me.ToolStripSeparator2, Me.NotaDeProveedorToolStripMenuItem, Me.NotaVentaToolStripMenuItem, Me.ToolStripSeparator6, Me.RetenciónToolStripMenuItem, Me.ToolStripSeparator5, Me.BoletasToolStripMenuItem, Me.ReciboPréstamoEmpleadoToolStripMenuItem, Me.PréstamoAEmpleadoToolStripMenuItem, Me.ToolStripSeparator12, Me.CompraEnDolaresToolStripMenuItem})
        Me.AgregarToolStripMenuItem.Name = "AgregarToolStripMenuItem"
        Me.AgregarToolStripMenuItem.Size = New System.Drawing.Size(62, 21)
        Me.AgregarToolStripMenuItem.Text = "Operar"
        '
        'TransaccionToolStripMenuItem
        '
        Me.TransaccionToolStripMenuItem.Name = "TransaccionToolStripMenuItem"
        Me.TransaccionToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D1), System.Windows.Forms.Keys)
        Me.TransaccionToolStripMenuItem.Size = New System.Drawing.Size(247, 22)
        Me.TransaccionToolStripMenuItem.Text = "Transacción Bancaria"
        '
        'VentaToolStripMenuItem
        '
        Me.VentaToolStripMenuItem.Name = "VentaToolStripMenuItem"
        Me.VentaToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D2), System.Windows.Forms.Keys)
        Me.VentaToolStripMenuItem.Size = New System.Drawing.Size(247, 22)
        Me.VentaToolStripMenuItem.Text = "Venta"
        '
        'VentaEnDolaresToolStripMenuItem
        '
        Me.VentaEnDolaresToolStripMenuItem.Name = "VentaEnDolaresToolStripMenuItem"
        Me.VentaEnDolaresToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D3), System.Windows.Forms.Keys)
        Me.VentaEnDolaresToolStripMenuItem.Size = New System.Drawing.Size(247, 22)
        Me.VentaEnDolaresToolStripMenuItem.Text = "Venta en dólares"
        '
        'CotizacionToolStripMenuItem
        '
        Me.CotizacionToolStripMenuItem.Name = "CotizacionToolStripMenuItem"
        Me.CotizacionToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D4), System.Windows.Forms.Keys)
        Me.CotizacionToolStripMenuItem.Size = New System.Drawing.Size(247, 22)
        Me.CotizacionToolStripMenuItem.Text = "Cotización"
        '
        'EgresoToolStripMenuItem
        '
        Me.EgresoToolStripMenuItem.Name = "EgresoToolStripMenuItem"
        Me.EgresoToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D5), System.Windows.Forms.Keys)
        Me.EgresoToolStripMenuItem.Size = New System.Drawing.Size(247, 22)
        Me.EgresoToolStripMenuItem.Text = "Gasto"
        '
        'CompraToolStripMenuItem
        '
        Me.CompraToolStripMenuItem.Name = "CompraToolStripMenuItem"
        Me.CompraToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D6), System.Windows.Forms.Keys)
        Me.CompraToolStripMenuItem.Size = New System.Drawing.Size(247, 22)
        Me.CompraToolStripMenuItem.Text = "Compra de Inventario"
        '
        'PolizaToolStripMenuItem
        '
        Me.PolizaToolStripMenuItem.Name = "PolizaToolStripMenuItem"
        Me.PolizaToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D7), System.Windows.Forms.Keys)
        Me.PolizaToolStripMenuItem.Size = New System.Drawing.Size(247, 22)
        Me.PolizaToolStripMenuItem.Text = "Póliza"
        '
        'ReciboDeCajaToolStripMenuItem
        '
        Me.ReciboDeCajaToolStripMenuItem.Name = "ReciboDeCajaToolStripMenuItem"
        Me.ReciboDeCajaToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D8), System.Windows.Forms.Keys)
        Me.ReciboDeCajaToolStripMenuItem.Size = New System.Drawing.Size(247, 22)
        Me.ReciboDeCajaToolStripMenuItem.Text = "Recibo de Caja"
        '
        'FacturaEspecialToolStripMenuItem
        '
        Me.FacturaEspecialToolStripMenuItem.Name = "FacturaEspecialToolStripMenuItem"
        Me.FacturaEspecialToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D9), System.Windows.Forms.Keys)
        Me.FacturaEspecialToolStripMenuItem.Size = New System.Drawing.Size(247, 22)
        Me.FacturaEspecialToolStripMenuItem.Text = "Factura Especial"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(244, 6)
        '
        'OrdenDeCompraToolStripMenuItem
        '
        Me.OrdenDeCompraToolStripMenuItem.Name = "OrdenDeCompraToolStripMenuItem"
        Me.OrdenDeCompraToolStripMenuItem.Size = New System.Drawing.Size(247, 22)
        Me.OrdenDeCompraToolStripMenuItem.Text = "Orden de Compra"
        '
        'AjusteToolStripMenuItem
        '
        Me.AjusteToolStripMenuItem.Name = "AjusteToolStripMenuItem"
        Me.AjusteToolStripMenuItem.Size = New System.Drawing.Size(247, 22)
        Me.AjusteToolStripMenuItem.Text = "Ajuste de Inventario"
        '
        'ConteoToolStripMenuItem
        '
        Me.ConteoToolStripMenuItem.Name = "ConteoToolStripMenuItem"
        Me.ConteoToolStripMenuItem.Size = New System.Drawing.Size(247, 22)
        Me.ConteoToolStripMenuItem.Text = "Conteo de Existencias"
        '
        'MovimientoDeBodegaToolStripMenuItem
        '
        Me.MovimientoDeBodegaToolStripMenuItem.Name = "MovimientoDeBodegaToolStripMenuItem"
        Me.MovimientoDeBodegaToolStripMenuItem.Size = New System.Drawing.Size(247, 22)
        Me.MovimientoDeBodegaToolStripMenuItem.Text = "Movimiento de Bodega"
        '
        'SalidaDeBodegaToolStripMenuItem
        '
        Me.SalidaDeBodegaToolStripMenuItem.Name = "SalidaDeBodegaToolStripMenuItem"
        Me.SalidaDeBodegaToolStripMenuItem.Size = New System.Drawing.Size(247, 22)
        Me.SalidaDeBodegaToolStripMenuItem.Text = "Salida de Bodega"
        '
        'HojasToolStripMenuItem
        '
        Me.HojasToolStripMenuItem.Name = "HojasToolStripMenuItem"
        Me.HojasToolStripMenuItem.Size = New System.Drawing.Size(247, 22)
        Me.HojasToolStripMenuItem.Text = "Hoja de Trabajo"
        '
        'ReciboConsignaciónToolStripMenuItem
        '
        Me.ReciboConsignaciónToolStripMenuItem.Name = "ReciboConsignaciónToolStripMenuItem"
        Me.ReciboConsignaciónToolStripMenuItem.Size = New System.Drawing.Size(247, 22)
        Me.ReciboConsignaciónToolStripMenuItem.Text = "Recibo consignación"
        '
        'DevoluciónConsignaciónToolStripMenuItem
        '
        Me.DevoluciónConsignaciónToolStripMenuItem.Name = "DevoluciónConsignaciónToolStripMenuItem"
        Me.DevoluciónConsignaciónToolStripMenuItem.Size = New System.Drawing.Size(247, 22)
        Me.DevoluciónConsignaciónToolStripMenuItem.Text = "Devolución consignación"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(244, 6)
        '
        'NotaDeProveedorToolStripMenuItem
        '
        Me.NotaDeProveedorToolStripMenuItem.Name = "NotaDeProveedorToolStripMenuItem"
        Me.NotaDeProveedorToolStripMenuItem.Size = New System.Drawing.Size(247, 22)
        Me.NotaDeProveedorToolStripMenuItem.Text = "Nota de Proveedor"
        '
        'NotaVentaToolStripMenuItem
        '
        Me.NotaVentaToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NotaDeVentaToolStripMenuItem, Me.NotaDeVentaToolStripMenuItem1})
        Me.NotaVentaToolStripMenuItem.Name = "NotaVentaToolStripMenuItem"
        Me.NotaVentaToolStripMenuItem.Size = New System.Drawing.Size(247, 22)
        Me.NotaVentaToolStripMenuItem.Text = "Notas de Crédito de Venta"
        '
        'NotaDeVentaToolStripMenuItem
        '
        Me.NotaDeVentaToolStripMenuItem.Name = "NotaDeVentaToolStripMenuItem"
        Me.NotaDeVentaToolStripMenuItem.Size = New System.Drawing.Size(173, 22)
        Me.NotaDeVentaToolStripMenuItem.Text = "Electrónica (DTE)"
        '
        'NotaDeVentaToolStripMenuItem1
        '
        Me.NotaDeVentaToolStripMenuItem1.Name = "NotaDeVentaToolStripMenuItem1"
        Me.NotaDeVentaToolStripMenuItem1.Size = New System.Drawing.Size(173, 22)
        Me.NotaDeVentaToolStripMenuItem1.Text = "Preimpresa"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(244, 6)
        '
        'RetenciónToolStripMenuItem
        '
        Me.RetenciónToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.IVArecibidaToolStripMenuItem, Me.IVAEmitidaToolStripMenuItem, Me.ToolStripSeparator9, Me.ISREmitidaToolStripMenuItem, Me.ISRRecibidaToolStripMenuItem, Me.ToolStripSeparator10, Me.ISRNoResidentesToolStripMenuItem})
        Me.RetenciónToolStripMenuItem.Name = "RetenciónToolStripMenuItem"
        Me.RetenciónToolStripMenuItem.Size = New System.Drawing.Size(247, 22)
        Me.RetenciónToolStripMenuItem.Text = "Retención"
        '
        'IVArecibidaToolStripMenuItem
        '
        Me.IVArecibidaToolStripMenuItem.Name = "IVArecibidaToolStripMenuItem"
        Me.IVArecibidaToolStripMenuItem.Size = New System.Drawing.Size(177, 22)
        Me.IVArecibidaToolStripMenuItem.Text = "IVA recibida"
        '
        'IVAEmitidaToolStripMenuItem
        '
        Me.IVAEmitidaToolStripMenuItem.Name = "IVAEmitidaToolStripMenuItem"
        Me.IVAEmitidaToolStripMenuItem.Size = New System.Drawing.Size(177, 22)
        Me.IVAEmitidaToolStripMenuItem.Text = "IVA emitida"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(174, 6)
        '
        'ISREmitidaToolStripMenuItem
        '
        Me.ISREmitidaToolStripMenuItem.Name = "ISREmitidaToolStripMenuItem"
        Me.ISREmitidaToolStripMenuItem.Size = New System.Drawing.Size(177, 22)
        Me.ISREmitidaToolStripMenuItem.Text = "ISR emitida"
        '
        'ISRRecibidaToolStripMenuItem
        '
        Me.ISRRecibidaToolStripMenuItem.Name = "ISRRecibidaToolStripMenuItem"
        Me.ISRRecibidaToolStripMenuItem.Size = New System.Drawing.Size(177, 22)
        Me.ISRRecibidaToolStripMenuItem.Text = "ISR recibida"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(174, 6)
        '
        'ISRNoResidentesToolStripMenuItem
        '
        Me.ISRNoResidentesToolStripMenuItem.Name = "ISRNoResidentesToolStripMenuItem"
        Me.ISRNoResidentesToolStripMenuItem.Size = New System.Drawing.Size(177, 22)
        Me.ISRNoResidentesToolStripMenuItem.Text = "ISR no residentes"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(244, 6)
        '
        'BoletasToolStripMenuItem
        '
        Me.BoletasToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BoletaDePagoDeSueldoToolStripMenuItem, Me.AnticipoDeSueldoToolStripMenuItem, Me.ToolStripSeparator11, Me.VacacionesToolStripMenuItem, Me.LicenciaIGSSToolStripMenuItem, Me.SuspensiónIGSSToolStripMenuItem})
        Me.BoletasToolStripMenuItem.Name = "BoletasToolStripMenuItem"
        Me.BoletasToolStripMenuItem.Size = New System.Drawing.Size(247, 22)
        Me.BoletasToolStripMenuItem.Text = "Boletas"
        '
        'BoletaDePagoDeSueldoToolStripMenuItem
        '
        Me.BoletaDePagoDeSueldoToolStripMenuItem.Name = "BoletaDePagoDeSueldoToolStripMenuItem"
        Me.BoletaDePagoDeSueldoToolStripMenuItem.Size = New System.Drawing.Size(186, 22)
        Me.BoletaDePagoDeSueldoToolStripMenuItem.Text = "Pago de Sueldo"
        '
        'AnticipoDeSueldoToolStripMenuItem
        '
        Me.AnticipoDeSueldoToolStripMenuItem.Name = "AnticipoDeSueldoToolStripMenuItem"
        Me.AnticipoDeSueldoToolStripMenuItem.Size = New System.Drawing.Size(186, 22)
        Me.AnticipoDeSueldoToolStripMenuItem.Text = "Anticipo de Sueldo"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(183, 6)
        '
        'VacacionesToolStripMenuItem
        '
        Me.VacacionesToolStripMenuItem.Name = "VacacionesToolStripMenuItem"
        Me.VacacionesToolStripMenuItem.Size = New System.Drawing.Size(186, 22)
        Me.VacacionesToolStripMenuItem.Text = "Vacaciones"
        '
        'LicenciaIGSSToolStripMenuItem
        '
        Me.LicenciaIGSSToolStripMenuItem.Name = "LicenciaIGSSToolStripMenuItem"
        Me.LicenciaIGSSToolStripMenuItem.Size = New System.Drawing.Size(186, 22)
        Me.LicenciaIGSSToolStripMenuItem.Text = "Licencia IGSS"
        '
        'SuspensiónIGSSToolStripMenuItem
        '
        Me.SuspensiónIGSSToolStripMenuItem.Name = "SuspensiónIGSSToolStripMenuItem"
        Me.SuspensiónIGSSToolStripMenuItem.Size = New System.Drawing.Size(186, 22)
        Me.SuspensiónIGSSToolStripMenuItem.Text = "Suspensión IGSS"
        '
        'ReciboPréstamoEmpleadoToolStripMenuItem
        '
        Me.ReciboPréstamoEmpleadoToolStripMenuItem.Name = "ReciboPréstamoEmpleadoToolStripMenuItem"
        Me.ReciboPréstamoEmpleadoToolStripMenuItem.Size = New System.Drawing.Size(247, 22)
        Me.ReciboPréstamoEmpleadoToolStripMenuItem.Text = "Recibo préstamo empleado"
        '
        'PréstamoAEmpleadoToolStripMenuItem
        '
        Me.PréstamoAEmpleadoToolStripMenuItem.Name = "PréstamoAEmpleadoToolStripMenuItem"
        Me.PréstamoAEmpleadoToolStripMenuItem.Size = New System.Drawing.Size(247, 22)
        Me.PréstamoAEmpleadoToolStripMenuItem.Text = "Préstamo a empleado"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(244, 6)
        '
        'CompraEnDolaresToolStripMenuItem
        '
        Me.CompraEnDolaresToolStripMenuItem.Name = "CompraEnDolaresToolStripMenuItem"
        Me.CompraEnDolaresToolStripMenuItem.Size = New System.Drawing.Size(247, 22)
        Me.CompraEnDolaresToolStripMenuItem.Text = "Compra en dólares"
        '
        'MantenimientoToolStripMenuItem
        '
        Me.MantenimientoToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MesesAbiertosToolStripMenuItem, Me.ToolStripSeparator3, Me.SeriesToolStripMenuItem, Me.FormatosToolStripMenuItem, Me.ToolStripSeparator8, Me.BodegasToolStripMenuItem, Me.CategoriasToolStripMenuItem, Me.ToolStripSeparator15, Me.CategoriasDeServicioToolStripMenuItem, Me.EncargadosServiciosToolStripMenuItem, Me.ToolStripSeparator16, Me.SellosDeDocumentosToolStripMenuItem, Me.MotivosDeAjustesToolStripMenuItem, Me.ProveedoresTarjetasToolStripMenuItem, Me.VencimientosToolStripMenuItem})
        Me.MantenimientoToolStripMenuItem.Name = "MantenimientoToolStripMenuItem"
        Me.MantenimientoToolStripMenuItem.Size = New System.Drawing.Size(107, 21)
        Me.MantenimientoToolStripMenuItem.Text = "Mantenimiento"
        '
        'MesesAbiertosToolStripMenuItem
        '
        Me.MesesAbiertosToolStripMenuItem.Name = "MesesAbiertosToolStripMenuItem"
        Me.MesesAbiertosToolStripMenuItem.Size = New System.Drawing.Size(265, 22)
        Me.MesesAbiertosToolStripMenuItem.Text = "Meses Abiertos"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(262, 6)
        '
        'SeriesToolStripMenuItem
        '
        Me.SeriesToolStripMenuItem.Name = "SeriesToolStripMenuItem"
        Me.SeriesToolStripMenuItem.Size = New System.Drawing.Size(265, 22)
        Me.SeriesToolStripMenuItem.Text = "Series"
        '
        'FormatosToolStripMenuItem
        '
        Me.FormatosToolStripMenuItem.Name = "FormatosToolStripMenuItem"
        Me.FormatosToolStripMenuItem.Size = New System.Drawing.Size(265, 22)
        Me.FormatosToolStripMenuItem.Text = "Formatos de Impresión"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(262, 6)
        '
        'BodegasToolStripMenuItem
        '
        Me.BodegasToolStripMenuItem.Name = "BodegasToolStripMenuItem"
        Me.BodegasToolStripMenuItem.Size = New System.Drawing.Size(265, 22)
        Me.BodegasToolStripMenuItem.Text = "Bodegas"
        '
        'CategoriasToolStripMenuItem
        '
        Me.CategoriasToolStripMenuItem.Name = "CategoriasToolStripMenuItem"
        Me.CategoriasToolStripMenuItem.Size = New System.Drawing.Size(265, 22)
        Me.CategoriasToolStripMenuItem.Text = "Categorías de Gasto"
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.ToolStripSeparator15.Size = New System.Drawing.Size(262, 6)
        '
        'CategoriasDeServicioToolStripMenuItem
        '
        Me.CategoriasDeServicioToolStripMenuItem.Name = "CategoriasDeServicioToolStripMenuItem"
        Me.CategoriasDeServicioToolStripMenuItem.Size = New System.Drawing.Size(265, 22)
        Me.CategoriasDeServicioToolStripMenuItem.Text = "Categorías de Servicio"
        '
        'EncargadosServiciosToolStripMenuItem
        '
        Me.EncargadosServiciosToolStripMenuItem.Name = "EncargadosServiciosToolStripMenuItem"
        Me.EncargadosServiciosToolStripMenuItem.Size = New System.Drawing.Size(265, 22)
        Me.EncargadosServiciosToolStripMenuItem.Text = "Encargados de Servicios"
        '
        'ToolStripSeparator16
        '
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        Me.ToolStripSeparator16.Size = New System.Drawing.Size(262, 6)
        '
        'SellosDeDocumentosToolStripMenuItem
        '
        Me.SellosDeDocumentosToolStripMenuItem.Name = "SellosDeDocumentosToolStripMenuItem"
        Me.SellosDeDocumentosToolStripMenuItem.Size = New System.Drawing.Size(265, 22)
        Me.SellosDeDocumentosToolStripMenuItem.Text = "Sellos de Documentos"
        '
        'MotivosDeAjustesToolStripMenuItem
        '
        Me.MotivosDeAjustesToolStripMenuItem.Name = "MotivosDeAjustesToolStripMenuItem"
        Me.MotivosDeAjustesToolStripMenuItem.Size = New System.Drawing.Size(265, 22)
        Me.MotivosDeAjustesToolStripMenuItem.Text = "Motivos de Ajustes"
        '
        'ProveedoresTarjetasToolStripMenuItem
        '
        Me.ProveedoresTarjetasToolStripMenuItem.Name = "ProveedoresTarjetasToolStripMenuItem"
        Me.ProveedoresTarjetasToolStripMenuItem.Size = New System.Drawing.Size(265, 22)
        Me.ProveedoresTarjetasToolStripMenuItem.Text = "Proveedores Tarjetas de Crédito"
        '
        'VencimientosToolStripMenuItem
        '
        Me.VencimientosToolStripMenuItem.Name = "VencimientosToolStripMenuItem"
        Me.VencimientosToolStripMenuItem.Size = New System.Drawing.Size(265, 22)
        Me.VencimientosToolStripMenuItem.Text = "Vencimientos"
        '
        'ImprimirPolizasToolStripMenuItem
        '
        Me.ImprimirPolizasToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AbrirEnSelecciónToolStripMenuItem, Me.ImprimirSeleccionToolStripMenuItem, Me.GenerarPolizasToolStripMenuItem, Me.ToolStripSeparator4, Me.EliminarPartidasToolStripMenuItem})
        Me.ImprimirPolizasToolStripMenuItem.Name = "ImprimirPolizasToolStripMenuItem"
        Me.ImprimirPolizasToolStripMenuItem.Size = New System.Drawing.Size(60, 21)
        Me.ImprimirPolizasToolStripMenuItem.Text = "&Pólizas"
        '
        'AbrirEnSelecciónToolStripMenuItem
        '
        Me.AbrirEnSelecciónToolStripMenuItem.Name = "AbrirEnSelecciónToolStripMenuItem"
        Me.AbrirEnSelecciónToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F2
        Me.AbrirEnSelecciónToolStripMenuItem.Size = New System.Drawing.Size(226, 22)
        Me.AbrirEnSelecciónToolStripMenuItem.Text = "Abrir selección"
        '
        'ImprimirSeleccionToolStripMenuItem
        '
        Me.ImprimirSeleccionToolStripMenuItem.Name = "ImprimirSeleccionToolStripMenuItem"
        Me.ImprimirSeleccionToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.ImprimirSeleccionToolStripMenuItem.Size = New System.Drawing.Size(226, 22)
        Me.ImprimirSeleccionToolStripMenuItem.Text = "Imprimir selección"
        '
        'GenerarPolizasToolStripMenuItem
        '
        Me.GenerarPolizasToolStripMenuItem.Name = "GenerarPolizasToolStripMenuItem"
        Me.GenerarPolizasToolStripMenuItem.Size = New System.Drawing.Size(226, 22)
        Me.GenerarPolizasToolStripMenuItem.Text = "Generar en selección"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(223, 6)
        '
        'EliminarPartidasToolStripMenuItem
        '
        Me.EliminarPartidasToolStripMenuItem.Name = "EliminarPartidasToolStripMenuItem"
        Me.EliminarPartidasToolStripMenuItem.Size = New System.Drawing.Size(226, 22)
        Me.EliminarPartidasToolStripMenuItem.Text = "Eliminar en selección"
        '
        'ImportarToolStripMenuItem1
        '
        Me.ImportarToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ImportarToolStripMenuItem, Me.ImportarTransaccionesBancariasToolStripMenuItem, Me.DocumentosSATToolStripMenuItem, Me.ToolStripSeparator14, Me.ExcelToolStripMenuItem, Me.ExcelDeDetalleDeVentasToolStripMenuItem, Me.ExcelDeFacturasEspecialesToolStripMenuItem, Me.ExcelDeComprasDeAgenciaVirtualToolStripMenuItem, Me.ToolStripSeparator13, Me.ImportarHojasDeTrabajoToolStripMenuItem})
        Me.ImportarToolStripMenuItem1.Name = "ImportarToolStripMenuItem1"
        Me.ImportarToolStripMenuItem1.Size = New System.Drawing.Size(71, 21)
        Me.ImportarToolStripMenuItem1.Text = "&Importar"
        '
        'ImportarToolStripMenuItem
        '
        Me.ImportarToolStripMenuItem.Name = "ImportarToolStripMenuItem"
        Me.ImportarToolStripMenuItem.Size = New System.Drawing.Size(291, 22)
        Me.ImportarToolStripMenuItem.Text = "Archivo q3"
        '
        'ImportarTransaccionesBancariasToolStripMenuItem
        '
        Me.ImportarTransaccionesBancariasToolStripMenuItem.Name = "ImportarTransaccionesBancariasToolStripMenuItem"
        Me.ImportarTransaccionesBancariasToolStripMenuItem.Size = New System.Drawing.Size(291, 22)
        Me.ImportarTransaccionesBancariasToolStripMenuItem.Text = "Transacciones Bancarias"
        '
        'DocumentosSATToolStripMenuItem
        '
        Me.DocumentosSATToolStripMenuItem.Name = "DocumentosSATToolStripMenuItem"
        Me.DocumentosSATToolStripMenuItem.Size = New System.Drawing.Size(291, 22)
        Me.DocumentosSATToolStripMenuItem.Text = "Documentos SAT"
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(288, 6)
        '
        'ExcelToolStripMenuItem
        '
        Me.ExcelToolStripMenuItem.Name = "ExcelToolStripMenuItem"
        Me.ExcelToolStripMenuItem.Size = New System.Drawing.Size(291, 22)
        Me.ExcelToolStripMenuItem.Text = "&Excel de Ventas"
        '
        'ExcelDeDetalleDeVentasToolStripMenuItem
        '
        Me.ExcelDeDetalleDeVentasToolStripMenuItem.Name = "ExcelDeDetalleDeVentasToolStripMenuItem"
        Me.ExcelDeDetalleDeVentasToolStripMenuItem.Size = New System.Drawing.Size(291, 22)
        Me.ExcelDeDetalleDeVentasToolStripMenuItem.Text = "Excel de &Detalle de Ventas"
        '
        'ExcelDeFacturasEspecialesToolStripMenuItem
        '
        Me.ExcelDeFacturasEspecialesToolStripMenuItem.Name = "ExcelDeFacturasEspecialesToolStripMenuItem"
        Me.ExcelDeFacturasEspecialesToolStripMenuItem.Size = New System.Drawing.Size(291, 22)
        Me.ExcelDeFacturasEspecialesToolStripMenuItem.Text = "Excel de Facturas &Especiales"
        '
        'ExcelDeComprasDeAgenciaVirtualToolStripMenuItem
        '
        Me.ExcelDeComprasDeAgenciaVirtualToolStripMenuItem.Name = "ExcelDeComprasDeAgenciaVirtualToolStripMenuItem"
        Me.ExcelDeComprasDeAgenciaVirtualToolStripMenuItem.Size = New System.Drawing.Size(291, 22)
        Me.ExcelDeComprasDeAgenciaVirtualToolStripMenuItem.Text = "Excel de Compras de Agencia Virtual"
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(288, 6)
        '
        'ImportarHojasDeTrabajoToolStripMenuItem
        '
        Me.ImportarHojasDeTrabajoToolStripMenuItem.Name = "ImportarHojasDeTrabajoToolStripMenuItem"
        Me.ImportarHojasDeTrabajoToolStripMenuItem.Size = New System.Drawing.Size(291, 22)
        Me.ImportarHojasDeTrabajoToolStripMenuItem.Text = "Hojas de Trabajo"
        '
        'GenerarToolStripMenuItem
        '
        Me.GenerarToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BoletasDeSueldoToolStripMenuItem, Me.ArchivoDeCargaIGSSToolStripMenuItem, Me.ArchivoDeCargaBancaEnLíneaToolStripMenuItem, Me.ArchivoDeCargaInformeDelEmpleadorToolStripMenuItem, Me.ArchivoDeCargaProyecciónISREmpleadosToolStripMenuItem, Me.ArchivoDeCargaRetencionesISREmpleadosToolStripMenuItem})
        Me.GenerarToolStripMenuItem.Name = "GenerarToolStripMenuItem"
        Me.GenerarToolStripMenuItem.Size = New System.Drawing.Size(67, 21)
        Me.GenerarToolStripMenuItem.Text = "&Generar"
        '
        'BoletasDeSueldoToolStripMenuItem
        '
        Me.BoletasDeSueldoToolStripMenuItem.Name = "BoletasDeSueldoToolStripMenuItem"
        Me.BoletasDeSueldoToolStripMenuItem.Size = New System.Drawing.Size(337, 22)
        Me.BoletasDeSueldoToolStripMenuItem.Text = "Boletas de Sueldo"
        '
        'ArchivoDeCargaIGSSToolStripMenuItem
        '
        Me.ArchivoDeCargaIGSSToolStripMenuItem.Name = "ArchivoDeCargaIGSSToolStripMenuItem"
        Me.ArchivoDeCargaIGSSToolStripMenuItem.Size = New System.Drawing.Size(337, 22)
        Me.ArchivoDeCargaIGSSToolStripMenuItem.Text = "Archivo de carga IGSS"
        '
        'ArchivoDeCargaBancaEnLíneaToolStripMenuItem
        '
        Me.ArchivoDeCargaBancaEnLíneaToolStripMenuItem.Name = "ArchivoDeCargaBancaEnLíneaToolStripMenuItem"
        Me.ArchivoDeCargaBancaEnLíneaToolStripMenuItem.Size = New System.Drawing.Size(337, 22)
        Me.ArchivoDeCargaBancaEnLíneaToolStripMenuItem.Text = "Archivo de carga banca en línea"
        '
        'ArchivoDeCargaInformeDelEmpleadorToolStripMenuItem
        '
        Me.ArchivoDeCargaInformeDelEmpleadorToolStripMenuItem.Name = "ArchivoDeCargaInformeDelEmpleadorToolStripMenuItem"
        Me.ArchivoDeCargaInformeDelEmpleadorToolStripMenuItem.Size = New System.Drawing.Size(337, 22)
        Me.ArchivoDeCargaInformeDelEmpleadorToolStripMenuItem.Text = "Archivo de carga informe del empleador"
        '
        'ArchivoDeCargaProyecciónISREmpleadosToolStripMenuItem
        '
        Me.ArchivoDeCargaProyecciónISREmpleadosToolStripMenuItem.Name = "ArchivoDeCargaProyecciónISREmpleadosToolStripMenuItem"
        Me.ArchivoDeCargaProyecciónISREmpleadosToolStripMenuItem.Size = New System.Drawing.Size(337, 22)
        Me.ArchivoDeCargaProyecciónISREmpleadosToolStripMenuItem.Text = "Archivo de carga proyección ISR empleados"
        '
        'ArchivoDeCargaRetencionesISREmpleadosToolStripMenuItem
        '
        Me.ArchivoDeCargaRetencionesISREmpleadosToolStripMenuItem.Name = "ArchivoDeCargaRetencionesISREmpleadosToolStripMenuItem"
        Me.ArchivoDeCargaRetencionesISREmpleadosToolStripMenuItem.Size = New System.Drawing.Size(337, 22)
        Me.ArchivoDeCargaRetencionesISREmpleadosToolStripMenuItem.Text = "Archivo de carga retenciones ISR empleados"
        '
        'VerToolStripMenuItem
        '
        Me.VerToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.VerSellosDeDocumentosToolStripMenuItem})
        Me.VerToolStripMenuItem.Name = "VerToolStripMenuItem"
        Me.VerToolStripMenuItem.Size = New System.Drawing.Size(39, 21)
        Me.VerToolStripMenuItem.Text = "&Ver"
        '
        'VerSellosDeDocumentosToolStripMenuItem
        '
        Me.VerSellosDeDocumentosToolStripMenuItem.CheckOnClick = True
        Me.VerSellosDeDocumentosToolStripMenuItem.Name = "VerSellosDeDocumentosToolStripMenuItem"
        Me.VerSellosDeDocumentosToolStripMenuItem.Size = New System.Drawing.Size(205, 22)
        Me.VerSellosDeDocumentosToolStripMenuItem.Text = "&Sellos de documentos"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 599)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(1104, 22)
        Me.StatusStrip1.TabIndex = 2
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(43, 17)
        Me.ToolStripStatusLabel1.Text = "label1"
        '
        'ReportManager1
        '
        Me.ReportManager1.DataSources = New PerpetuumSoft.Reporting.Components.ObjectPointerCollection(New String(-1) {}, New Object(-1) {})
        Me.ReportManager1.OwnerForm = Me
        Me.ReportManager1.Reports.AddRange(New PerpetuumSoft.Reporting.Components.ReportSlot() {Me.ImprimirPolizas})
        '
        'ImprimirPolizas
        '
        Me.ImprimirPolizas.DocumentStream = resources.GetString("ImprimirPolizas.DocumentStream")
        Me.ImprimirPolizas.ReportName = "ImprimirPolizas"
        Me.ImprimirPolizas.ReportScriptType = GetType(PerpetuumSoft.Reporting.Rendering.ReportScriptBase)
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(232, 6)
        '
        'ExcelDeGastosToolStripMenuItem
        '
        Me.ExcelDeGastosToolStripMenuItem.Name = "ExcelDeGastosToolStripMenuItem"
        Me.ExcelDeGastosToolStripMenuItem.Size = New System.Drawing.Size(272, 22)
        Me.ExcelDeGastosToolStripMenuItem.Text = "Excel de &Gastos desde Agencia Virtual"
        '
        'Operacion
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1104, 621)
        Me.Controls.Add(Me.tlpMain)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "Operacion"
        Me.Text = "Operación de Documentos"
        Me.tlpMain.ResumeLayout(False)
        Me.tlpListas.ResumeLayout(False)
        Me.tlpLista.ResumeLayout(False)
        Me.tlpSellosDer.ResumeLayout(False)
        Me.grSellos.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.grFiltrarSellos.ResumeLayout(False)
        Me.tlpSellosIzq.ResumeLayout(False)
        Me.grSellar.ResumeLayout(False)
        Me.tlpSellar.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        CType(Me.dgvLista, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTop.ResumeLayout(False)
        Me.grBuscar.ResumeLayout(False)
        Me.grBuscar.PerformLayout()
        Me.grFiltrar.ResumeLayout(False)
        Me.grFiltrar.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
End Namespace
