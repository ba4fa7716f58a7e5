Namespace Gui
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Bancos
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
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Bancos))
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.tlpListas = New System.Windows.Forms.TableLayoutPanel()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.CuentasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AgregarNuevaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VerHistorialToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConciliarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.RefrescarListaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FondosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AgregarNuevoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FondosVerHistorialToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ReporteDeGastosPorProyectoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReporteDeTransaccionesPorProyectoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BancosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImprimirToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImprimirMovimientoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ChequesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DocumentosAsociadosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CategoríasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditarListaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tlpGeneral = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.grTipo = New System.Windows.Forms.GroupBox()
        Me.comboMoneda = New System.Windows.Forms.ComboBox()
        Me.comboVista = New System.Windows.Forms.ComboBox()
        Me.comboFechas = New System.Windows.Forms.ComboBox()
        Me.comboTipo = New System.Windows.Forms.ComboBox()
        Me.grVer = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtBuscar = New System.Windows.Forms.TextBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.dgvLista = New System.Windows.Forms.DataGridView()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.grFormatos2 = New System.Windows.Forms.GroupBox()
        Me.btnOriginalOtros = New System.Windows.Forms.Button()
        Me.btnQuitarOtros = New System.Windows.Forms.Button()
        Me.btnBajarOtros = New System.Windows.Forms.Button()
        Me.btnSubirOtros = New System.Windows.Forms.Button()
        Me.grFormatos = New System.Windows.Forms.GroupBox()
        Me.btnOriginal = New System.Windows.Forms.Button()
        Me.btnQuitar = New System.Windows.Forms.Button()
        Me.btnBajar = New System.Windows.Forms.Button()
        Me.btnSubir = New System.Windows.Forms.Button()
        Me.ReportManager1 = New PerpetuumSoft.Reporting.Components.ReportManager(Me.components)
        Me.Movimientos = New PerpetuumSoft.Reporting.Components.InlineReportSlot(Me.components)
        Me.Asociados = New PerpetuumSoft.Reporting.Components.InlineReportSlot(Me.components)
        Me.MovimientosFondo = New PerpetuumSoft.Reporting.Components.InlineReportSlot(Me.components)
        Me.GastosPorProyecto = New PerpetuumSoft.Reporting.Components.InlineReportSlot(Me.components)
        Me.TransaccionesPorProyecto = New PerpetuumSoft.Reporting.Components.InlineReportSlot(Me.components)
        Me.FlujoIntermensual = New PerpetuumSoft.Reporting.Components.InlineReportSlot(Me.components)
        Me.FlujoInteranual = New PerpetuumSoft.Reporting.Components.InlineReportSlot(Me.components)
        Me.MenuStrip1.SuspendLayout()
        Me.tlpGeneral.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.grTipo.SuspendLayout()
        Me.grVer.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.dgvLista, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        Me.grFormatos2.SuspendLayout()
        Me.grFormatos.SuspendLayout()
        Me.SuspendLayout()
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 599)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(1064, 22)
        Me.StatusStrip1.TabIndex = 2
        Me.StatusStrip1.Text = "StatusStrip1"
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
        Me.MenuStrip1.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.World)
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CuentasToolStripMenuItem, Me.FondosToolStripMenuItem, Me.BancosToolStripMenuItem, Me.ImprimirToolStripMenuItem, Me.CategoríasToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1064, 24)
        Me.MenuStrip1.TabIndex = 3
        '
        'CuentasToolStripMenuItem
        '
        Me.CuentasToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AgregarNuevaToolStripMenuItem, Me.VerHistorialToolStripMenuItem, Me.ConciliarToolStripMenuItem, Me.ToolStripSeparator1, Me.RefrescarListaToolStripMenuItem})
        Me.CuentasToolStripMenuItem.Name = "CuentasToolStripMenuItem"
        Me.CuentasToolStripMenuItem.Size = New System.Drawing.Size(62, 20)
        Me.CuentasToolStripMenuItem.Text = "C&uentas"
        '
        'AgregarNuevaToolStripMenuItem
        '
        Me.AgregarNuevaToolStripMenuItem.Name = "AgregarNuevaToolStripMenuItem"
        Me.AgregarNuevaToolStripMenuItem.Size = New System.Drawing.Size(233, 22)
        Me.AgregarNuevaToolStripMenuItem.Text = "Agregar &Nueva"
        '
        'VerHistorialToolStripMenuItem
        '
        Me.VerHistorialToolStripMenuItem.Name = "VerHistorialToolStripMenuItem"
        Me.VerHistorialToolStripMenuItem.ShortcutKeyDisplayString = "Shift + Enter"
        Me.VerHistorialToolStripMenuItem.Size = New System.Drawing.Size(233, 22)
        Me.VerHistorialToolStripMenuItem.Text = "&Historial"
        '
        'ConciliarToolStripMenuItem
        '
        Me.ConciliarToolStripMenuItem.Name = "ConciliarToolStripMenuItem"
        Me.ConciliarToolStripMenuItem.ShortcutKeyDisplayString = "Ctrl+Shift+Enter"
        Me.ConciliarToolStripMenuItem.Size = New System.Drawing.Size(233, 22)
        Me.ConciliarToolStripMenuItem.Text = "C&onciliación"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(230, 6)
        '
        'RefrescarListaToolStripMenuItem
        '
        Me.RefrescarListaToolStripMenuItem.Name = "RefrescarListaToolStripMenuItem"
        Me.RefrescarListaToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F5
        Me.RefrescarListaToolStripMenuItem.Size = New System.Drawing.Size(233, 22)
        Me.RefrescarListaToolStripMenuItem.Text = "Refrescar Lista"
        '
        'FondosToolStripMenuItem
        '
        Me.FondosToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AgregarNuevoToolStripMenuItem, Me.FondosVerHistorialToolStripMenuItem, Me.ToolStripSeparator2, Me.ToolStripMenuItem1, Me.ToolStripSeparator3, Me.ReporteDeGastosPorProyectoToolStripMenuItem, Me.ReporteDeTransaccionesPorProyectoToolStripMenuItem})
        Me.FondosToolStripMenuItem.Name = "FondosToolStripMenuItem"
        Me.FondosToolStripMenuItem.ShortcutKeyDisplayString = "Shift + Enter"
        Me.FondosToolStripMenuItem.Size = New System.Drawing.Size(58, 20)
        Me.FondosToolStripMenuItem.Text = "&Fondos"
        Me.FondosToolStripMenuItem.Visible = False
        '
        'AgregarNuevoToolStripMenuItem
        '
        Me.AgregarNuevoToolStripMenuItem.Name = "AgregarNuevoToolStripMenuItem"
        Me.AgregarNuevoToolStripMenuItem.Size = New System.Drawing.Size(236, 22)
        Me.AgregarNuevoToolStripMenuItem.Text = "Agregar &Nuevo"
        '
        'FondosVerHistorialToolStripMenuItem
        '
        Me.FondosVerHistorialToolStripMenuItem.Name = "FondosVerHistorialToolStripMenuItem"
        Me.FondosVerHistorialToolStripMenuItem.ShortcutKeyDisplayString = "Shift + Enter"
        Me.FondosVerHistorialToolStripMenuItem.Size = New System.Drawing.Size(236, 22)
        Me.FondosVerHistorialToolStripMenuItem.Text = "&Historial"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(233, 6)
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.ShortcutKeys = System.Windows.Forms.Keys.F5
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(236, 22)
        Me.ToolStripMenuItem1.Text = "Refrescar Lista"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(233, 6)
        '
        'ReporteDeGastosPorProyectoToolStripMenuItem
        '
        Me.ReporteDeGastosPorProyectoToolStripMenuItem.Name = "ReporteDeGastosPorProyectoToolStripMenuItem"
        Me.ReporteDeGastosPorProyectoToolStripMenuItem.Size = New System.Drawing.Size(236, 22)
        Me.ReporteDeGastosPorProyectoToolStripMenuItem.Text = "Ver gastos por proyecto"
        '
        'ReporteDeTransaccionesPorProyectoToolStripMenuItem
        '
        Me.ReporteDeTransaccionesPorProyectoToolStripMenuItem.Name = "ReporteDeTransaccionesPorProyectoToolStripMenuItem"
        Me.ReporteDeTransaccionesPorProyectoToolStripMenuItem.Size = New System.Drawing.Size(236, 22)
        Me.ReporteDeTransaccionesPorProyectoToolStripMenuItem.Text = "Ver transacciones por proyecto"
        '
        'BancosToolStripMenuItem
        '
        Me.BancosToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EditarToolStripMenuItem})
        Me.BancosToolStripMenuItem.Name = "BancosToolStripMenuItem"
        Me.BancosToolStripMenuItem.Size = New System.Drawing.Size(57, 20)
        Me.BancosToolStripMenuItem.Text = "&Bancos"
        '
        'EditarToolStripMenuItem
        '
        Me.EditarToolStripMenuItem.Name = "EditarToolStripMenuItem"
        Me.EditarToolStripMenuItem.Size = New System.Drawing.Size(131, 22)
        Me.EditarToolStripMenuItem.Text = "&Editar Lista"
        '
        'ImprimirToolStripMenuItem
        '
        Me.ImprimirToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ImprimirMovimientoToolStripMenuItem, Me.ToolStripSeparator4, Me.ChequesToolStripMenuItem, Me.DocumentosAsociadosToolStripMenuItem})
        Me.ImprimirToolStripMenuItem.Name = "ImprimirToolStripMenuItem"
        Me.ImprimirToolStripMenuItem.Size = New System.Drawing.Size(65, 20)
        Me.ImprimirToolStripMenuItem.Text = "&Imprimir"
        '
        'ImprimirMovimientoToolStripMenuItem
        '
        Me.ImprimirMovimientoToolStripMenuItem.Name = "ImprimirMovimientoToolStripMenuItem"
        Me.ImprimirMovimientoToolStripMenuItem.ShortcutKeyDisplayString = ""
        Me.ImprimirMovimientoToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.ImprimirMovimientoToolStripMenuItem.Size = New System.Drawing.Size(199, 22)
        Me.ImprimirMovimientoToolStripMenuItem.Text = "Imprimir Vista"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(196, 6)
        '
        'ChequesToolStripMenuItem
        '
        Me.ChequesToolStripMenuItem.Name = "ChequesToolStripMenuItem"
        Me.ChequesToolStripMenuItem.Size = New System.Drawing.Size(199, 22)
        Me.ChequesToolStripMenuItem.Text = "Cheques"
        '
        'DocumentosAsociadosToolStripMenuItem
        '
        Me.DocumentosAsociadosToolStripMenuItem.Name = "DocumentosAsociadosToolStripMenuItem"
        Me.DocumentosAsociadosToolStripMenuItem.Size = New System.Drawing.Size(199, 22)
        Me.DocumentosAsociadosToolStripMenuItem.Text = "Documentos Asociados"
        '
        'CategoríasToolStripMenuItem
        '
        Me.CategoríasToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EditarListaToolStripMenuItem})
        Me.CategoríasToolStripMenuItem.Name = "CategoríasToolStripMenuItem"
        Me.CategoríasToolStripMenuItem.Size = New System.Drawing.Size(75, 20)
        Me.CategoríasToolStripMenuItem.Text = "&Categorías"
        '
        'EditarListaToolStripMenuItem
        '
        Me.EditarListaToolStripMenuItem.Name = "EditarListaToolStripMenuItem"
        Me.EditarListaToolStripMenuItem.Size = New System.Drawing.Size(131, 22)
        Me.EditarListaToolStripMenuItem.Text = "&Editar Lista"
        '
        'tlpGeneral
        '
        Me.tlpGeneral.ColumnCount = 1
        Me.tlpGeneral.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpGeneral.Controls.Add(Me.Panel1, 0, 0)
        Me.tlpGeneral.Controls.Add(Me.Panel2, 0, 1)
        Me.tlpGeneral.Controls.Add(Me.Panel3, 0, 2)
        Me.tlpGeneral.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpGeneral.Location = New System.Drawing.Point(0, 24)
        Me.tlpGeneral.Name = "tlpGeneral"
        Me.tlpGeneral.RowCount = 3
        Me.tlpGeneral.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 69.0!))
        Me.tlpGeneral.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpGeneral.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 65.0!))
        Me.tlpGeneral.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 72.0!))
        Me.tlpGeneral.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpGeneral.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpGeneral.Size = New System.Drawing.Size(1064, 575)
        Me.tlpGeneral.TabIndex = 4
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.grTipo)
        Me.Panel1.Controls.Add(Me.grVer)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(3, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1058, 63)
        Me.Panel1.TabIndex = 0
        '
        'grTipo
        '
        Me.grTipo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grTipo.Controls.Add(Me.comboMoneda)
        Me.grTipo.Controls.Add(Me.comboVista)
        Me.grTipo.Controls.Add(Me.comboFechas)
        Me.grTipo.Controls.Add(Me.comboTipo)
        Me.grTipo.Location = New System.Drawing.Point(224, 0)
        Me.grTipo.Name = "grTipo"
        Me.grTipo.Size = New System.Drawing.Size(834, 63)
        Me.grTipo.TabIndex = 2
        Me.grTipo.TabStop = False
        Me.grTipo.Text = "Ver"
        '
        'comboMoneda
        '
        Me.comboMoneda.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.comboMoneda.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.comboMoneda.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboMoneda.FormattingEnabled = True
        Me.comboMoneda.Location = New System.Drawing.Point(520, 27)
        Me.comboMoneda.Name = "comboMoneda"
        Me.comboMoneda.Size = New System.Drawing.Size(140, 21)
        Me.comboMoneda.TabIndex = 5
        '
        'comboVista
        '
        Me.comboVista.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.comboVista.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.comboVista.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboVista.FormattingEnabled = True
        Me.comboVista.Location = New System.Drawing.Point(212, 27)
        Me.comboVista.Name = "comboVista"
        Me.comboVista.Size = New System.Drawing.Size(181, 21)
        Me.comboVista.TabIndex = 4
        '
        'comboFechas
        '
        Me.comboFechas.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.comboFechas.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.comboFechas.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboFechas.FormattingEnabled = True
        Me.comboFechas.Location = New System.Drawing.Point(399, 27)
        Me.comboFechas.Name = "comboFechas"
        Me.comboFechas.Size = New System.Drawing.Size(115, 21)
        Me.comboFechas.TabIndex = 3
        '
        'comboTipo
        '
        Me.comboTipo.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.comboTipo.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.comboTipo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboTipo.FormattingEnabled = True
        Me.comboTipo.Location = New System.Drawing.Point(20, 27)
        Me.comboTipo.Name = "comboTipo"
        Me.comboTipo.Size = New System.Drawing.Size(186, 21)
        Me.comboTipo.TabIndex = 2
        '
        'grVer
        '
        Me.grVer.Controls.Add(Me.Label1)
        Me.grVer.Controls.Add(Me.txtBuscar)
        Me.grVer.Dock = System.Windows.Forms.DockStyle.Left
        Me.grVer.Location = New System.Drawing.Point(0, 0)
        Me.grVer.Name = "grVer"
        Me.grVer.Size = New System.Drawing.Size(218, 63)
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
        Me.txtBuscar.Size = New System.Drawing.Size(90, 20)
        Me.txtBuscar.TabIndex = 0
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.Panel2.Controls.Add(Me.dgvLista)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(3, 72)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1058, 435)
        Me.Panel2.TabIndex = 1
        '
        'dgvLista
        '
        Me.dgvLista.AllowUserToAddRows = False
        Me.dgvLista.AllowUserToDeleteRows = False
        Me.dgvLista.AllowUserToResizeRows = False
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.White
        Me.dgvLista.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle2
        Me.dgvLista.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgvLista.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dgvLista.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgvLista.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvLista.DefaultCellStyle = DataGridViewCellStyle1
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
        Me.dgvLista.Size = New System.Drawing.Size(1058, 435)
        Me.dgvLista.StandardTab = True
        Me.dgvLista.TabIndex = 2
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.grFormatos2)
        Me.Panel3.Controls.Add(Me.grFormatos)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(3, 513)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(1058, 59)
        Me.Panel3.TabIndex = 2
        '
        'grFormatos2
        '
        Me.grFormatos2.Controls.Add(Me.btnOriginalOtros)
        Me.grFormatos2.Controls.Add(Me.btnQuitarOtros)
        Me.grFormatos2.Controls.Add(Me.btnBajarOtros)
        Me.grFormatos2.Controls.Add(Me.btnSubirOtros)
        Me.grFormatos2.Dock = System.Windows.Forms.DockStyle.Right
        Me.grFormatos2.Location = New System.Drawing.Point(676, 0)
        Me.grFormatos2.Name = "grFormatos2"
        Me.grFormatos2.Size = New System.Drawing.Size(382, 59)
        Me.grFormatos2.TabIndex = 4
        Me.grFormatos2.TabStop = False
        Me.grFormatos2.Text = "Formato de Depósitos, Débitos y Créditos"
        '
        'btnOriginalOtros
        '
        Me.btnOriginalOtros.Enabled = False
        Me.btnOriginalOtros.Location = New System.Drawing.Point(190, 23)
        Me.btnOriginalOtros.Name = "btnOriginalOtros"
        Me.btnOriginalOtros.Size = New System.Drawing.Size(83, 27)
        Me.btnOriginalOtros.TabIndex = 44
        Me.btnOriginalOtros.Text = "Bajar Original"
        Me.btnOriginalOtros.UseVisualStyleBackColor = True
        '
        'btnQuitarOtros
        '
        Me.btnQuitarOtros.Enabled = False
        Me.btnQuitarOtros.Location = New System.Drawing.Point(279, 23)
        Me.btnQuitarOtros.Name = "btnQuitarOtros"
        Me.btnQuitarOtros.Size = New System.Drawing.Size(83, 27)
        Me.btnQuitarOtros.TabIndex = 43
        Me.btnQuitarOtros.Text = "Quitar"
        Me.btnQuitarOtros.UseVisualStyleBackColor = True
        '
        'btnBajarOtros
        '
        Me.btnBajarOtros.Enabled = False
        Me.btnBajarOtros.Location = New System.Drawing.Point(101, 23)
        Me.btnBajarOtros.Name = "btnBajarOtros"
        Me.btnBajarOtros.Size = New System.Drawing.Size(83, 27)
        Me.btnBajarOtros.TabIndex = 42
        Me.btnBajarOtros.Text = "Bajar"
        Me.btnBajarOtros.UseVisualStyleBackColor = True
        '
        'btnSubirOtros
        '
        Me.btnSubirOtros.Enabled = False
        Me.btnSubirOtros.Location = New System.Drawing.Point(12, 23)
        Me.btnSubirOtros.Name = "btnSubirOtros"
        Me.btnSubirOtros.Size = New System.Drawing.Size(83, 27)
        Me.btnSubirOtros.TabIndex = 41
        Me.btnSubirOtros.Text = "Subir"
        Me.btnSubirOtros.UseVisualStyleBackColor = True
        '
        'grFormatos
        '
        Me.grFormatos.Controls.Add(Me.btnOriginal)
        Me.grFormatos.Controls.Add(Me.btnQuitar)
        Me.grFormatos.Controls.Add(Me.btnBajar)
        Me.grFormatos.Controls.Add(Me.btnSubir)
        Me.grFormatos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grFormatos.Location = New System.Drawing.Point(0, 0)
        Me.grFormatos.Name = "grFormatos"
        Me.grFormatos.Size = New System.Drawing.Size(1058, 59)
        Me.grFormatos.TabIndex = 3
        Me.grFormatos.TabStop = False
        Me.grFormatos.Text = "Formato de Cheques"
        '
        'btnOriginal
        '
        Me.btnOriginal.Enabled = False
        Me.btnOriginal.Location = New System.Drawing.Point(190, 23)
        Me.btnOriginal.Name = "btnOriginal"
        Me.btnOriginal.Size = New System.Drawing.Size(83, 27)
        Me.btnOriginal.TabIndex = 44
        Me.btnOriginal.Text = "Bajar Original"
        Me.btnOriginal.UseVisualStyleBackColor = True
        '
        'btnQuitar
        '
        Me.btnQuitar.Enabled = False
        Me.btnQuitar.Location = New System.Drawing.Point(279, 23)
        Me.btnQuitar.Name = "btnQuitar"
        Me.btnQuitar.Size = New System.Drawing.Size(83, 27)
        Me.btnQuitar.TabIndex = 43
        Me.btnQuitar.Text = "Quitar"
        Me.btnQuitar.UseVisualStyleBackColor = True
        '
        'btnBajar
        '
        Me.btnBajar.Enabled = False
        Me.btnBajar.Location = New System.Drawing.Point(101, 23)
        Me.btnBajar.Name = "btnBajar"
        Me.btnBajar.Size = New System.Drawing.Size(83, 27)
        Me.btnBajar.TabIndex = 42
        Me.btnBajar.Text = "Bajar"
        Me.btnBajar.UseVisualStyleBackColor = True
        '
        'btnSubir
        '
        Me.btnSubir.Enabled = False
        Me.btnSubir.Location = New System.Drawing.Point(12, 23)
        Me.btnSubir.Name = "btnSubir"
        Me.btnSubir.Size = New System.Drawing.Size(83, 27)
        Me.btnSubir.TabIndex = 41
        Me.btnSubir.Text = "Subir"
        Me.btnSubir.UseVisualStyleBackColor = True
        '
        'ReportManager1
        '
        Me.ReportManager1.DataSources = New PerpetuumSoft.Reporting.Components.ObjectPointerCollection(New String(-1) {}, New Object(-1) {})
        Me.ReportManager1.OwnerForm = Me
        Me.ReportManager1.Reports.AddRange(New PerpetuumSoft.Reporting.Components.ReportSlot() {Me.Movimientos, Me.Asociados, Me.MovimientosFondo, Me.GastosPorProyecto, Me.TransaccionesPorProyecto, Me.FlujoIntermensual, Me.FlujoInteranual})
        '
        'Movimientos
        '
        Me.Movimientos.DocumentStream = resources.GetString("Movimientos.DocumentStream")
        Me.Movimientos.ReportName = "Movimiento"
        Me.Movimientos.ReportScriptType = GetType(PerpetuumSoft.Reporting.Rendering.ReportScriptBase)
        '
        'Asociados
        '
        Me.Asociados.DocumentStream = resources.GetString("Asociados.DocumentStream")
        Me.Asociados.ReportName = ""
        Me.Asociados.ReportScriptType = GetType(PerpetuumSoft.Reporting.Rendering.ReportScriptBase)
        '
        'MovimientosFondo
        '
        Me.MovimientosFondo.DocumentStream = resources.GetString("MovimientosFondo.DocumentStream")
        Me.MovimientosFondo.ReportName = ""
        Me.MovimientosFondo.ReportScriptType = GetType(PerpetuumSoft.Reporting.Rendering.ReportScriptBase)
        '
        'GastosPorProyecto
        '
        Me.GastosPorProyecto.DocumentStream = resources.GetString("GastosPorProyecto.DocumentStream")
        Me.GastosPorProyecto.ReportName = ""
        Me.GastosPorProyecto.ReportScriptType = GetType(PerpetuumSoft.Reporting.Rendering.ReportScriptBase)
        '
        'TransaccionesPorProyecto
        '
        Me.TransaccionesPorProyecto.DocumentStream = resources.GetString("TransaccionesPorProyecto.DocumentStream")
        Me.TransaccionesPorProyecto.ReportName = ""
        Me.TransaccionesPorProyecto.ReportScriptType = GetType(PerpetuumSoft.Reporting.Rendering.ReportScriptBase)
        '
        'FlujoIntermensual
        '
        Me.FlujoIntermensual.DocumentStream = resources.GetString("FlujoIntermensual.DocumentStream")
        Me.FlujoIntermensual.ReportName = ""
        Me.FlujoIntermensual.ReportScriptType = GetType(PerpetuumSoft.Reporting.Rendering.ReportScriptBase)
        '
        'FlujoInteranual
        '
        Me.FlujoInteranual.DocumentStream = resources.GetString("FlujoInteranual.DocumentStream")
        Me.FlujoInteranual.ReportName = ""
        Me.FlujoInteranual.ReportScriptType = GetType(PerpetuumSoft.Reporting.Rendering.ReportScriptBase)
        '
        'Bancos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1064, 621)
        Me.Controls.Add(Me.tlpGeneral)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.KeyPreview = True
        Me.Name = "Bancos"
        Me.Text = "Cuentas Bancarias"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.tlpGeneral.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.grTipo.ResumeLayout(False)
        Me.grVer.ResumeLayout(False)
        Me.grVer.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        CType(Me.dgvLista, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        Me.grFormatos2.ResumeLayout(False)
        Me.grFormatos.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents tlpListas As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents BancosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditarToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CuentasToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AgregarNuevaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VerHistorialToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tlpGeneral As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents grTipo As System.Windows.Forms.GroupBox
    Friend WithEvents comboTipo As System.Windows.Forms.ComboBox
    Friend WithEvents grVer As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtBuscar As System.Windows.Forms.TextBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents dgvLista As System.Windows.Forms.DataGridView
    Friend WithEvents ReportManager1 As PerpetuumSoft.Reporting.Components.ReportManager
    Friend WithEvents Movimientos As PerpetuumSoft.Reporting.Components.InlineReportSlot
    Friend WithEvents ConciliarToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RefrescarListaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImprimirToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImprimirMovimientoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ChequesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents grFormatos2 As System.Windows.Forms.GroupBox
    Friend WithEvents btnOriginalOtros As System.Windows.Forms.Button
    Friend WithEvents btnQuitarOtros As System.Windows.Forms.Button
    Friend WithEvents btnBajarOtros As System.Windows.Forms.Button
    Friend WithEvents btnSubirOtros As System.Windows.Forms.Button
    Friend WithEvents grFormatos As System.Windows.Forms.GroupBox
    Friend WithEvents btnOriginal As System.Windows.Forms.Button
    Friend WithEvents btnQuitar As System.Windows.Forms.Button
    Friend WithEvents btnBajar As System.Windows.Forms.Button
    Friend WithEvents btnSubir As System.Windows.Forms.Button
    Friend WithEvents DocumentosAsociadosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Asociados As PerpetuumSoft.Reporting.Components.InlineReportSlot
    Friend WithEvents FondosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AgregarNuevoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FondosVerHistorialToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MovimientosFondo As PerpetuumSoft.Reporting.Components.InlineReportSlot
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ReporteDeGastosPorProyectoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ReporteDeTransaccionesPorProyectoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GastosPorProyecto As PerpetuumSoft.Reporting.Components.InlineReportSlot
    Friend WithEvents TransaccionesPorProyecto As PerpetuumSoft.Reporting.Components.InlineReportSlot
    Friend WithEvents CategoríasToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditarListaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents comboFechas As System.Windows.Forms.ComboBox
    Friend WithEvents comboVista As System.Windows.Forms.ComboBox
    Friend WithEvents FlujoIntermensual As PerpetuumSoft.Reporting.Components.InlineReportSlot
    Friend WithEvents FlujoInteranual As PerpetuumSoft.Reporting.Components.InlineReportSlot
    Friend WithEvents ToolStripSeparator4 As ToolStripSeparator
    Friend WithEvents comboMoneda As ComboBox
End Class
End Namespace
