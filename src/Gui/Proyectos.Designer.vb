Namespace Gui
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Proyectos
    Inherits Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Proyectos))
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tlpListas = New System.Windows.Forms.TableLayoutPanel()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.CuentasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AgregarNuevaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditarRubrosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImprimirToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BalanceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BalanceDetalladoToolStripMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.EstadoDeCuentaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PresupuestoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.DetalleMaterialesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DetalleManoDeObraToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DetalleGastosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DetalleImpuestosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.GastosPorFondoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TransaccionesPorFondoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VehículosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ListaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.TiposToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MarcasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LineasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SelecciónToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VerPresupuestoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VerContratosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ImportarDeArchivoQ3ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExportarAArchivoQ3ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.DuplicarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReportesContablesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BalanceDeSaldosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BalanceGeneralToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EstadoDeResultadosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.MayorGeneralToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MayorGeneralDetalladoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.LibroDiarioToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LibroDiarioDetalladoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LibroDiarioResumidoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LibroDiarioResumidoPorTipoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tlpGeneral = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.grFiltrar = New System.Windows.Forms.GroupBox()
        Me.labelAl = New System.Windows.Forms.Label()
        Me.txtAl = New DORSANIA.General.Controles.TextBoxFecha()
        Me.cbbFiltro = New System.Windows.Forms.ComboBox()
        Me.grVer = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtBuscar = New System.Windows.Forms.TextBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.dgvLista = New System.Windows.Forms.DataGridView()
        Me.ReportManager1 = New PerpetuumSoft.Reporting.Components.ReportManager(Me.components)
        Me.BalanceDetallado = New PerpetuumSoft.Reporting.Components.InlineReportSlot(Me.components)
        Me.Estado = New PerpetuumSoft.Reporting.Components.InlineReportSlot(Me.components)
        Me.Presupuesto = New PerpetuumSoft.Reporting.Components.InlineReportSlot(Me.components)
        Me.Materiales = New PerpetuumSoft.Reporting.Components.InlineReportSlot(Me.components)
        Me.ManoDeObra = New PerpetuumSoft.Reporting.Components.InlineReportSlot(Me.components)
        Me.Gastos = New PerpetuumSoft.Reporting.Components.InlineReportSlot(Me.components)
        Me.Balance = New PerpetuumSoft.Reporting.Components.InlineReportSlot(Me.components)
        Me.Impuestos = New PerpetuumSoft.Reporting.Components.InlineReportSlot(Me.components)
        Me.GastosPorFondo = New PerpetuumSoft.Reporting.Components.InlineReportSlot(Me.components)
        Me.TransaccionesPorFondo = New PerpetuumSoft.Reporting.Components.InlineReportSlot(Me.components)
        Me.GenerarVentasDesdeContratosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StatusStrip1.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.tlpGeneral.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.grFiltrar.SuspendLayout()
        Me.grVer.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.dgvLista, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 579)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(752, 22)
        Me.StatusStrip1.TabIndex = 2
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(43, 17)
        Me.ToolStripStatusLabel1.Text = "label1"
        '
        'tlpListas
        '
        Me.tlpListas.ColumnCount = 1
        Me.tlpListas.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpListas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpListas.Location = New System.Drawing.Point(0, 0)
        Me.tlpListas.Name = "tlpListas"
        Me.tlpListas.RowCount = 1
        Me.tlpListas.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpListas.Size = New System.Drawing.Size(200, 100)
        Me.tlpListas.TabIndex = 0
        '
        'MenuStrip1
        '
        Me.MenuStrip1.BackColor = System.Drawing.SystemColors.Control
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CuentasToolStripMenuItem, Me.ImprimirToolStripMenuItem, Me.VehículosToolStripMenuItem, Me.SelecciónToolStripMenuItem, Me.ReportesContablesToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(752, 25)
        Me.MenuStrip1.TabIndex = 3
        '
        'CuentasToolStripMenuItem
        '
        Me.CuentasToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AgregarNuevaToolStripMenuItem, Me.EditarRubrosToolStripMenuItem})
        Me.CuentasToolStripMenuItem.Name = "CuentasToolStripMenuItem"
        Me.CuentasToolStripMenuItem.Size = New System.Drawing.Size(77, 21)
        Me.CuentasToolStripMenuItem.Text = "&Proyectos"
        '
        'AgregarNuevaToolStripMenuItem
        '
        Me.AgregarNuevaToolStripMenuItem.Name = "AgregarNuevaToolStripMenuItem"
        Me.AgregarNuevaToolStripMenuItem.Size = New System.Drawing.Size(166, 22)
        Me.AgregarNuevaToolStripMenuItem.Text = "Agregar &Nuevo"
        '
        'EditarRubrosToolStripMenuItem
        '
        Me.EditarRubrosToolStripMenuItem.Name = "EditarRubrosToolStripMenuItem"
        Me.EditarRubrosToolStripMenuItem.Size = New System.Drawing.Size(166, 22)
        Me.EditarRubrosToolStripMenuItem.Text = "Editar Rubros"
        '
        'ImprimirToolStripMenuItem
        '
        Me.ImprimirToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BalanceToolStripMenuItem, Me.BalanceDetalladoToolStripMenu, Me.EstadoDeCuentaToolStripMenuItem, Me.PresupuestoToolStripMenuItem, Me.ToolStripSeparator2, Me.DetalleMaterialesToolStripMenuItem, Me.DetalleManoDeObraToolStripMenuItem, Me.DetalleGastosToolStripMenuItem, Me.DetalleImpuestosToolStripMenuItem, Me.ToolStripSeparator4, Me.GastosPorFondoToolStripMenuItem, Me.TransaccionesPorFondoToolStripMenuItem})
        Me.ImprimirToolStripMenuItem.Name = "ImprimirToolStripMenuItem"
        Me.ImprimirToolStripMenuItem.Size = New System.Drawing.Size(69, 21)
        Me.ImprimirToolStripMenuItem.Text = "&Imprimir"
        '
        'BalanceToolStripMenuItem
        '
        Me.BalanceToolStripMenuItem.Name = "BalanceToolStripMenuItem"
        Me.BalanceToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.BalanceToolStripMenuItem.Size = New System.Drawing.Size(257, 22)
        Me.BalanceToolStripMenuItem.Text = "&Balance"
        '
        'BalanceDetalladoToolStripMenu
        '
        Me.BalanceDetalladoToolStripMenu.Name = "BalanceDetalladoToolStripMenu"
        Me.BalanceDetalladoToolStripMenu.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.BalanceDetalladoToolStripMenu.Size = New System.Drawing.Size(257, 22)
        Me.BalanceDetalladoToolStripMenu.Text = "&Balance detallado"
        '
        'EstadoDeCuentaToolStripMenuItem
        '
        Me.EstadoDeCuentaToolStripMenuItem.Name = "EstadoDeCuentaToolStripMenuItem"
        Me.EstadoDeCuentaToolStripMenuItem.Size = New System.Drawing.Size(257, 22)
        Me.EstadoDeCuentaToolStripMenuItem.Text = "&Estado de Cuenta"
        '
        'PresupuestoToolStripMenuItem
        '
        Me.PresupuestoToolStripMenuItem.Name = "PresupuestoToolStripMenuItem"
        Me.PresupuestoToolStripMenuItem.Size = New System.Drawing.Size(257, 22)
        Me.PresupuestoToolStripMenuItem.Text = "&Presupuesto"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(254, 6)
        '
        'DetalleMaterialesToolStripMenuItem
        '
        Me.DetalleMaterialesToolStripMenuItem.Name = "DetalleMaterialesToolStripMenuItem"
        Me.DetalleMaterialesToolStripMenuItem.Size = New System.Drawing.Size(257, 22)
        Me.DetalleMaterialesToolStripMenuItem.Text = "Detalle &Materiales"
        '
        'DetalleManoDeObraToolStripMenuItem
        '
        Me.DetalleManoDeObraToolStripMenuItem.Name = "DetalleManoDeObraToolStripMenuItem"
        Me.DetalleManoDeObraToolStripMenuItem.Size = New System.Drawing.Size(257, 22)
        Me.DetalleManoDeObraToolStripMenuItem.Text = "Detalle Mano de &Obra"
        '
        'DetalleGastosToolStripMenuItem
        '
        Me.DetalleGastosToolStripMenuItem.Name = "DetalleGastosToolStripMenuItem"
        Me.DetalleGastosToolStripMenuItem.Size = New System.Drawing.Size(257, 22)
        Me.DetalleGastosToolStripMenuItem.Text = "Detalle &Gastos"
        '
        'DetalleImpuestosToolStripMenuItem
        '
        Me.DetalleImpuestosToolStripMenuItem.Name = "DetalleImpuestosToolStripMenuItem"
        Me.DetalleImpuestosToolStripMenuItem.Size = New System.Drawing.Size(257, 22)
        Me.DetalleImpuestosToolStripMenuItem.Text = "Detalle &Impuestos"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(254, 6)
        '
        'GastosPorFondoToolStripMenuItem
        '
        Me.GastosPorFondoToolStripMenuItem.Name = "GastosPorFondoToolStripMenuItem"
        Me.GastosPorFondoToolStripMenuItem.Size = New System.Drawing.Size(257, 22)
        Me.GastosPorFondoToolStripMenuItem.Text = "Gastos por Fondo"
        '
        'TransaccionesPorFondoToolStripMenuItem
        '
        Me.TransaccionesPorFondoToolStripMenuItem.Name = "TransaccionesPorFondoToolStripMenuItem"
        Me.TransaccionesPorFondoToolStripMenuItem.Size = New System.Drawing.Size(257, 22)
        Me.TransaccionesPorFondoToolStripMenuItem.Text = "Transacciones por Fondo"
        '
        'VehículosToolStripMenuItem
        '
        Me.VehículosToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ListaToolStripMenuItem, Me.ToolStripSeparator1, Me.TiposToolStripMenuItem, Me.MarcasToolStripMenuItem, Me.LineasToolStripMenuItem})
        Me.VehículosToolStripMenuItem.Name = "VehículosToolStripMenuItem"
        Me.VehículosToolStripMenuItem.Size = New System.Drawing.Size(74, 21)
        Me.VehículosToolStripMenuItem.Text = "&Vehículos"
        '
        'ListaToolStripMenuItem
        '
        Me.ListaToolStripMenuItem.Name = "ListaToolStripMenuItem"
        Me.ListaToolStripMenuItem.Size = New System.Drawing.Size(119, 22)
        Me.ListaToolStripMenuItem.Text = "&Lista"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(116, 6)
        '
        'TiposToolStripMenuItem
        '
        Me.TiposToolStripMenuItem.Name = "TiposToolStripMenuItem"
        Me.TiposToolStripMenuItem.Size = New System.Drawing.Size(119, 22)
        Me.TiposToolStripMenuItem.Text = "&Tipos"
        '
        'MarcasToolStripMenuItem
        '
        Me.MarcasToolStripMenuItem.Name = "MarcasToolStripMenuItem"
        Me.MarcasToolStripMenuItem.Size = New System.Drawing.Size(119, 22)
        Me.MarcasToolStripMenuItem.Text = "&Marcas"
        '
        'LineasToolStripMenuItem
        '
        Me.LineasToolStripMenuItem.Name = "LineasToolStripMenuItem"
        Me.LineasToolStripMenuItem.Size = New System.Drawing.Size(119, 22)
        Me.LineasToolStripMenuItem.Text = "&Líneas"
        '
        'SelecciónToolStripMenuItem
        '
        Me.SelecciónToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.VerPresupuestoToolStripMenuItem, Me.VerContratosToolStripMenuItem, Me.ToolStripSeparator3, Me.ImportarDeArchivoQ3ToolStripMenuItem, Me.ExportarAArchivoQ3ToolStripMenuItem, Me.ToolStripSeparator5, Me.DuplicarToolStripMenuItem, Me.GenerarVentasDesdeContratosToolStripMenuItem})
        Me.SelecciónToolStripMenuItem.Name = "SelecciónToolStripMenuItem"
        Me.SelecciónToolStripMenuItem.Size = New System.Drawing.Size(74, 21)
        Me.SelecciónToolStripMenuItem.Text = "Selección"
        '
        'VerPresupuestoToolStripMenuItem
        '
        Me.VerPresupuestoToolStripMenuItem.Name = "VerPresupuestoToolStripMenuItem"
        Me.VerPresupuestoToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F1
        Me.VerPresupuestoToolStripMenuItem.Size = New System.Drawing.Size(263, 22)
        Me.VerPresupuestoToolStripMenuItem.Text = "Ver presupuesto"
        '
        'VerContratosToolStripMenuItem
        '
        Me.VerContratosToolStripMenuItem.Name = "VerContratosToolStripMenuItem"
        Me.VerContratosToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F2
        Me.VerContratosToolStripMenuItem.Size = New System.Drawing.Size(263, 22)
        Me.VerContratosToolStripMenuItem.Text = "Ver contratos"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(260, 6)
        '
        'ImportarDeArchivoQ3ToolStripMenuItem
        '
        Me.ImportarDeArchivoQ3ToolStripMenuItem.Name = "ImportarDeArchivoQ3ToolStripMenuItem"
        Me.ImportarDeArchivoQ3ToolStripMenuItem.Size = New System.Drawing.Size(263, 22)
        Me.ImportarDeArchivoQ3ToolStripMenuItem.Text = "Importar de archivo q3"
        '
        'ExportarAArchivoQ3ToolStripMenuItem
        '
        Me.ExportarAArchivoQ3ToolStripMenuItem.Name = "ExportarAArchivoQ3ToolStripMenuItem"
        Me.ExportarAArchivoQ3ToolStripMenuItem.Size = New System.Drawing.Size(263, 22)
        Me.ExportarAArchivoQ3ToolStripMenuItem.Text = "Exportar a archivo q3"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(260, 6)
        '
        'DuplicarToolStripMenuItem
        '
        Me.DuplicarToolStripMenuItem.Name = "DuplicarToolStripMenuItem"
        Me.DuplicarToolStripMenuItem.Size = New System.Drawing.Size(263, 22)
        Me.DuplicarToolStripMenuItem.Text = "Duplicar"
        '
        'ReportesContablesToolStripMenuItem
        '
        Me.ReportesContablesToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BalanceDeSaldosToolStripMenuItem, Me.BalanceGeneralToolStripMenuItem, Me.EstadoDeResultadosToolStripMenuItem, Me.ToolStripSeparator7, Me.MayorGeneralToolStripMenuItem, Me.MayorGeneralDetalladoToolStripMenuItem, Me.ToolStripSeparator6, Me.LibroDiarioToolStripMenuItem, Me.LibroDiarioDetalladoToolStripMenuItem, Me.LibroDiarioResumidoToolStripMenuItem, Me.LibroDiarioResumidoPorTipoToolStripMenuItem})
        Me.ReportesContablesToolStripMenuItem.Name = "ReportesContablesToolStripMenuItem"
        Me.ReportesContablesToolStripMenuItem.Size = New System.Drawing.Size(135, 21)
        Me.ReportesContablesToolStripMenuItem.Text = "Reportes Contables"
        '
        'BalanceDeSaldosToolStripMenuItem
        '
        Me.BalanceDeSaldosToolStripMenuItem.Name = "BalanceDeSaldosToolStripMenuItem"
        Me.BalanceDeSaldosToolStripMenuItem.Size = New System.Drawing.Size(262, 22)
        Me.BalanceDeSaldosToolStripMenuItem.Text = "Balance de Saldos"
        '
        'BalanceGeneralToolStripMenuItem
        '
        Me.BalanceGeneralToolStripMenuItem.Name = "BalanceGeneralToolStripMenuItem"
        Me.BalanceGeneralToolStripMenuItem.Size = New System.Drawing.Size(262, 22)
        Me.BalanceGeneralToolStripMenuItem.Text = "Balance General"
        '
        'EstadoDeResultadosToolStripMenuItem
        '
        Me.EstadoDeResultadosToolStripMenuItem.Name = "EstadoDeResultadosToolStripMenuItem"
        Me.EstadoDeResultadosToolStripMenuItem.Size = New System.Drawing.Size(262, 22)
        Me.EstadoDeResultadosToolStripMenuItem.Text = "Estado de Resultados"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(259, 6)
        '
        'MayorGeneralToolStripMenuItem
        '
        Me.MayorGeneralToolStripMenuItem.Name = "MayorGeneralToolStripMenuItem"
        Me.MayorGeneralToolStripMenuItem.Size = New System.Drawing.Size(262, 22)
        Me.MayorGeneralToolStripMenuItem.Text = "Mayor General"
        '
        'MayorGeneralDetalladoToolStripMenuItem
        '
        Me.MayorGeneralDetalladoToolStripMenuItem.Name = "MayorGeneralDetalladoToolStripMenuItem"
        Me.MayorGeneralDetalladoToolStripMenuItem.Size = New System.Drawing.Size(262, 22)
        Me.MayorGeneralDetalladoToolStripMenuItem.Text = "Mayor General Detallado"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(259, 6)
        '
        'LibroDiarioToolStripMenuItem
        '
        Me.LibroDiarioToolStripMenuItem.Name = "LibroDiarioToolStripMenuItem"
        Me.LibroDiarioToolStripMenuItem.Size = New System.Drawing.Size(262, 22)
        Me.LibroDiarioToolStripMenuItem.Text = "Libro Diario"
        '
        'LibroDiarioDetalladoToolStripMenuItem
        '
        Me.LibroDiarioDetalladoToolStripMenuItem.Name = "LibroDiarioDetalladoToolStripMenuItem"
        Me.LibroDiarioDetalladoToolStripMenuItem.Size = New System.Drawing.Size(262, 22)
        Me.LibroDiarioDetalladoToolStripMenuItem.Text = "Libro Diario Detallado"
        '
        'LibroDiarioResumidoToolStripMenuItem
        '
        Me.LibroDiarioResumidoToolStripMenuItem.Name = "LibroDiarioResumidoToolStripMenuItem"
        Me.LibroDiarioResumidoToolStripMenuItem.Size = New System.Drawing.Size(262, 22)
        Me.LibroDiarioResumidoToolStripMenuItem.Text = "Libro Diario Resumido"
        '
        'LibroDiarioResumidoPorTipoToolStripMenuItem
        '
        Me.LibroDiarioResumidoPorTipoToolStripMenuItem.Name = "LibroDiarioResumidoPorTipoToolStripMenuItem"
        Me.LibroDiarioResumidoPorTipoToolStripMenuItem.Size = New System.Drawing.Size(262, 22)
        Me.LibroDiarioResumidoPorTipoToolStripMenuItem.Text = "Libro Diario Resumido por Tipo"
        '
        'tlpGeneral
        '
        Me.tlpGeneral.ColumnCount = 1
        Me.tlpGeneral.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpGeneral.Controls.Add(Me.Panel1, 0, 0)
        Me.tlpGeneral.Controls.Add(Me.Panel2, 0, 1)
        Me.tlpGeneral.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpGeneral.Location = New System.Drawing.Point(0, 25)
        Me.tlpGeneral.Name = "tlpGeneral"
        Me.tlpGeneral.RowCount = 2
        Me.tlpGeneral.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 69.0!))
        Me.tlpGeneral.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpGeneral.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 72.0!))
        Me.tlpGeneral.Size = New System.Drawing.Size(752, 554)
        Me.tlpGeneral.TabIndex = 4
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.grFiltrar)
        Me.Panel1.Controls.Add(Me.grVer)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(3, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(746, 63)
        Me.Panel1.TabIndex = 0
        '
        'grFiltrar
        '
        Me.grFiltrar.Controls.Add(Me.labelAl)
        Me.grFiltrar.Controls.Add(Me.txtAl)
        Me.grFiltrar.Controls.Add(Me.cbbFiltro)
        Me.grFiltrar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grFiltrar.Location = New System.Drawing.Point(279, 0)
        Me.grFiltrar.Name = "grFiltrar"
        Me.grFiltrar.Size = New System.Drawing.Size(467, 63)
        Me.grFiltrar.TabIndex = 2
        Me.grFiltrar.TabStop = False
        Me.grFiltrar.Text = "Filtrar por Estado"
        '
        'labelAl
        '
        Me.labelAl.AutoSize = True
        Me.labelAl.Location = New System.Drawing.Point(216, 30)
        Me.labelAl.Name = "labelAl"
        Me.labelAl.Size = New System.Drawing.Size(18, 13)
        Me.labelAl.TabIndex = 4
        Me.labelAl.Text = "al:"
        '
        'txtAl
        '
        Me.txtAl.Enabled = False
        Me.txtAl.Location = New System.Drawing.Point(240, 27)
        Me.txtAl.Name = "txtAl"
        Me.txtAl.Size = New System.Drawing.Size(100, 20)
        Me.txtAl.TabIndex = 3
        '
        'cbbFiltro
        '
        Me.cbbFiltro.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbbFiltro.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbbFiltro.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbFiltro.FormattingEnabled = True
        Me.cbbFiltro.Items.AddRange(New Object() {"Abiertos", "Cerrados", "Por Vencer", "Vencidos", "< todos >"})
        Me.cbbFiltro.Location = New System.Drawing.Point(29, 27)
        Me.cbbFiltro.Name = "cbbFiltro"
        Me.cbbFiltro.Size = New System.Drawing.Size(172, 21)
        Me.cbbFiltro.TabIndex = 2
        '
        'grVer
        '
        Me.grVer.Controls.Add(Me.Label1)
        Me.grVer.Controls.Add(Me.txtBuscar)
        Me.grVer.Dock = System.Windows.Forms.DockStyle.Left
        Me.grVer.Location = New System.Drawing.Point(0, 0)
        Me.grVer.Name = "grVer"
        Me.grVer.Size = New System.Drawing.Size(279, 63)
        Me.grVer.TabIndex = 1
        Me.grVer.TabStop = False
        Me.grVer.Text = "Buscar por"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 30)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(96, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Número o Nombre:"
        '
        'txtBuscar
        '
        Me.txtBuscar.Location = New System.Drawing.Point(111, 27)
        Me.txtBuscar.Name = "txtBuscar"
        Me.txtBuscar.Size = New System.Drawing.Size(147, 20)
        Me.txtBuscar.TabIndex = 0
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.Panel2.Controls.Add(Me.dgvLista)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(3, 72)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(746, 479)
        Me.Panel2.TabIndex = 1
        '
        'dgvLista
        '
        Me.dgvLista.AllowUserToAddRows = False
        Me.dgvLista.AllowUserToDeleteRows = False
        Me.dgvLista.AllowUserToResizeRows = False
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.White
        Me.dgvLista.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle4
        Me.dgvLista.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgvLista.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dgvLista.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgvLista.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvLista.DefaultCellStyle = DataGridViewCellStyle5
        Me.dgvLista.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvLista.Location = New System.Drawing.Point(0, 0)
        Me.dgvLista.Name = "dgvLista"
        Me.dgvLista.ReadOnly = True
        Me.dgvLista.RowHeadersVisible = False
        Me.dgvLista.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvLista.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvLista.ShowCellErrors = False
        Me.dgvLista.ShowEditingIcon = False
        Me.dgvLista.ShowRowErrors = False
        Me.dgvLista.Size = New System.Drawing.Size(746, 479)
        Me.dgvLista.StandardTab = True
        Me.dgvLista.TabIndex = 2
        '
        'ReportManager1
        '
        Me.ReportManager1.DataSources = New PerpetuumSoft.Reporting.Components.ObjectPointerCollection(New String(-1) {}, New Object(-1) {})
        Me.ReportManager1.OwnerForm = Me
        Me.ReportManager1.Reports.AddRange(New PerpetuumSoft.Reporting.Components.ReportSlot() {Me.BalanceDetallado, Me.Estado, Me.Presupuesto, Me.Materiales, Me.ManoDeObra, Me.Gastos, Me.Balance, Me.Impuestos, Me.GastosPorFondo, Me.TransaccionesPorFondo})
        '
        'BalanceDetallado
        '
        Me.BalanceDetallado.DocumentStream = resources.GetString("BalanceDetallado.DocumentStream")
        Me.BalanceDetallado.ReportName = "Balance"
        Me.BalanceDetallado.ReportScriptType = GetType(PerpetuumSoft.Reporting.Rendering.ReportScriptBase)
        '
        'Estado
        '
        Me.Estado.DocumentStream = resources.GetString("Estado.DocumentStream")
        Me.Estado.ReportName = "Estado"
        Me.Estado.ReportScriptType = GetType(PerpetuumSoft.Reporting.Rendering.ReportScriptBase)
        '
        'Presupuesto
        '
        Me.Presupuesto.DocumentStream = resources.GetString("Presupuesto.DocumentStream")
        Me.Presupuesto.ReportName = "Presupuesto de Egresos"
        Me.Presupuesto.ReportScriptType = GetType(PerpetuumSoft.Reporting.Rendering.ReportScriptBase)
        '
        'Materiales
        '
        Me.Materiales.DocumentStream = resources.GetString("Materiales.DocumentStream")
        Me.Materiales.ReportName = "Materiales"
        Me.Materiales.ReportScriptType = GetType(PerpetuumSoft.Reporting.Rendering.ReportScriptBase)
        '
        'ManoDeObra
        '
        Me.ManoDeObra.DocumentStream = resources.GetString("ManoDeObra.DocumentStream")
        Me.ManoDeObra.ReportName = "ManoDeObra"
        Me.ManoDeObra.ReportScriptType = GetType(PerpetuumSoft.Reporting.Rendering.ReportScriptBase)
        '
        'Gastos
        '
        Me.Gastos.DocumentStream = resources.GetString("Gastos.DocumentStream")
        Me.Gastos.ReportName = "Gastos"
        Me.Gastos.ReportScriptType = GetType(PerpetuumSoft.Reporting.Rendering.ReportScriptBase)
        '
        'Balance
        '
        Me.Balance.DocumentStream = resources.GetString("Balance.DocumentStream")
        Me.Balance.ReportName = ""
        Me.Balance.ReportScriptType = GetType(PerpetuumSoft.Reporting.Rendering.ReportScriptBase)
        '
        'Impuestos
        '
        Me.Impuestos.DocumentStream = resources.GetString("Impuestos.DocumentStream")
        Me.Impuestos.ReportName = ""
        Me.Impuestos.ReportScriptType = GetType(PerpetuumSoft.Reporting.Rendering.ReportScriptBase)
        '
        'GastosPorFondo
        '
        Me.GastosPorFondo.DocumentStream = resources.GetString("GastosPorFondo.DocumentStream")
        Me.GastosPorFondo.ReportName = ""
        Me.GastosPorFondo.ReportScriptType = GetType(PerpetuumSoft.Reporting.Rendering.ReportScriptBase)
        '
        'TransaccionesPorFondo
        '
        Me.TransaccionesPorFondo.DocumentStream = resources.GetString("TransaccionesPorFondo.DocumentStream")
        Me.TransaccionesPorFondo.ReportName = ""
        Me.TransaccionesPorFondo.ReportScriptType = GetType(PerpetuumSoft.Reporting.Rendering.ReportScriptBase)
        '
        'GenerarVentasDesdeContratosToolStripMenuItem
        '
        Me.GenerarVentasDesdeContratosToolStripMenuItem.Name = "GenerarVentasDesdeContratosToolStripMenuItem"
        Me.GenerarVentasDesdeContratosToolStripMenuItem.Size = New System.Drawing.Size(263, 22)
        Me.GenerarVentasDesdeContratosToolStripMenuItem.Text = "Generar ventas desde contratos"
        '
        'Proyectos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(752, 601)
        Me.Controls.Add(Me.tlpGeneral)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.KeyPreview = True
        Me.Name = "Proyectos"
        Me.Text = "Proyectos"
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.tlpGeneral.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.grFiltrar.ResumeLayout(False)
        Me.grFiltrar.PerformLayout()
        Me.grVer.ResumeLayout(False)
        Me.grVer.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        CType(Me.dgvLista, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents tlpListas As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents CuentasToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AgregarNuevaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tlpGeneral As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents grFiltrar As System.Windows.Forms.GroupBox
    Friend WithEvents cbbFiltro As System.Windows.Forms.ComboBox
    Friend WithEvents grVer As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtBuscar As System.Windows.Forms.TextBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents dgvLista As System.Windows.Forms.DataGridView
    Friend WithEvents ReportManager1 As PerpetuumSoft.Reporting.Components.ReportManager
    Friend WithEvents BalanceDetallado As PerpetuumSoft.Reporting.Components.InlineReportSlot
    Friend WithEvents Presupuesto As PerpetuumSoft.Reporting.Components.InlineReportSlot
    Friend WithEvents Estado As PerpetuumSoft.Reporting.Components.InlineReportSlot
    Friend WithEvents Materiales As PerpetuumSoft.Reporting.Components.InlineReportSlot
    Friend WithEvents ImprimirToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BalanceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EstadoDeCuentaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PresupuestoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents DetalleMaterialesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DetalleManoDeObraToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DetalleGastosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ManoDeObra As PerpetuumSoft.Reporting.Components.InlineReportSlot
    Friend WithEvents Gastos As PerpetuumSoft.Reporting.Components.InlineReportSlot
    Friend WithEvents BalanceDetalladoToolStripMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Balance As PerpetuumSoft.Reporting.Components.InlineReportSlot
    Friend WithEvents VehículosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ListaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TiposToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MarcasToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LineasToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SelecciónToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VerContratosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VerPresupuestoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditarRubrosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Impuestos As PerpetuumSoft.Reporting.Components.InlineReportSlot
    Friend WithEvents DetalleImpuestosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportarAArchivoQ3ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ImportarDeArchivoQ3ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents GastosPorFondoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TransaccionesPorFondoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GastosPorFondo As PerpetuumSoft.Reporting.Components.InlineReportSlot
    Friend WithEvents TransaccionesPorFondo As PerpetuumSoft.Reporting.Components.InlineReportSlot
    Friend WithEvents labelAl As System.Windows.Forms.Label
    Friend WithEvents txtAl As DORSANIA.General.Controles.TextBoxFecha
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents DuplicarToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ReportesContablesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BalanceDeSaldosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BalanceGeneralToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EstadoDeResultadosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MayorGeneralToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LibroDiarioToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MayorGeneralDetalladoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents LibroDiarioDetalladoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LibroDiarioResumidoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LibroDiarioResumidoPorTipoToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents GenerarVentasDesdeContratosToolStripMenuItem As ToolStripMenuItem
End Class
End Namespace
