Namespace Gui
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Caja
    Inherits Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.tlpListas = New System.Windows.Forms.TableLayoutPanel()
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.tlpGeneral = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.grFiltrar = New System.Windows.Forms.GroupBox()
        Me.dtFecha = New System.Windows.Forms.DateTimePicker()
        Me.lblUsuario = New System.Windows.Forms.Label()
        Me.cbbUsuario = New System.Windows.Forms.ComboBox()
        Me.lblEmision = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cbbTipo = New System.Windows.Forms.ComboBox()
        Me.grVer = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtBuscar = New System.Windows.Forms.TextBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.dgvLista = New System.Windows.Forms.DataGridView()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.txtRealDolares = New DORSANIA.General.Controles.TextBoxMoneda()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lblDetallePago = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblDiferenciaCheques = New DORSANIA.General.Controles.LabelFormato()
        Me.lblCheques = New DORSANIA.General.Controles.LabelFormato()
        Me.txtRealCheques = New DORSANIA.General.Controles.TextBoxMoneda()
        Me.lblDiferenciaTarjeta = New DORSANIA.General.Controles.LabelFormato()
        Me.lblTarjeta = New DORSANIA.General.Controles.LabelFormato()
        Me.txtRealTarjeta = New DORSANIA.General.Controles.TextBoxMoneda()
        Me.lblDiferenciaEfectivo = New DORSANIA.General.Controles.LabelFormato()
        Me.lblEtiquetaEfectivoDiferencia = New System.Windows.Forms.Label()
        Me.lblEfectivo = New DORSANIA.General.Controles.LabelFormato()
        Me.lblRealEfectivo = New System.Windows.Forms.Label()
        Me.txtRealEfectivo = New DORSANIA.General.Controles.TextBoxMoneda()
        Me.grpCuadre = New System.Windows.Forms.GroupBox()
        Me.lblCuadreDolares = New System.Windows.Forms.Label()
        Me.lblCuadre = New System.Windows.Forms.Label()
        Me.lblDiferenciaDolares = New DORSANIA.General.Controles.LabelFormato()
        Me.lblDolares = New DORSANIA.General.Controles.LabelFormato()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.lblCuentaLista = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripCuenta = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblVentas = New System.Windows.Forms.ToolStripStatusLabel()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.VentasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AgregarNuevaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MarcarQuitarImpresaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ImprimirSelecciónToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RecibosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AgregarNuevoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MarcarQuitarImpresoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CajaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PuntoDeVentaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.IngresoDeEfectivoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SalidaDeEfectivoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AgregarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ImprimirCorteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AgregarNuevaEnDólaresToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReportManager1 = New PerpetuumSoft.Reporting.Components.ReportManager(Me.components)
        Me.tlpGeneral.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.grFiltrar.SuspendLayout()
        Me.grVer.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.dgvLista, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.grpCuadre.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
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
        'BackgroundWorker1
        '
        Me.BackgroundWorker1.WorkerSupportsCancellation = True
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
        Me.tlpGeneral.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.tlpGeneral.Size = New System.Drawing.Size(852, 438)
        Me.tlpGeneral.TabIndex = 4
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.grFiltrar)
        Me.Panel1.Controls.Add(Me.grVer)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(3, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(846, 63)
        Me.Panel1.TabIndex = 0
        '
        'grFiltrar
        '
        Me.grFiltrar.Controls.Add(Me.dtFecha)
        Me.grFiltrar.Controls.Add(Me.lblUsuario)
        Me.grFiltrar.Controls.Add(Me.cbbUsuario)
        Me.grFiltrar.Controls.Add(Me.lblEmision)
        Me.grFiltrar.Controls.Add(Me.Label2)
        Me.grFiltrar.Controls.Add(Me.cbbTipo)
        Me.grFiltrar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grFiltrar.Location = New System.Drawing.Point(215, 0)
        Me.grFiltrar.Name = "grFiltrar"
        Me.grFiltrar.Size = New System.Drawing.Size(631, 63)
        Me.grFiltrar.TabIndex = 2
        Me.grFiltrar.TabStop = False
        Me.grFiltrar.Text = "Filtrar por"
        '
        'dtFecha
        '
        Me.dtFecha.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtFecha.Location = New System.Drawing.Point(61, 27)
        Me.dtFecha.Name = "dtFecha"
        Me.dtFecha.Size = New System.Drawing.Size(103, 20)
        Me.dtFecha.TabIndex = 0
        '
        'lblUsuario
        '
        Me.lblUsuario.AutoSize = True
        Me.lblUsuario.Location = New System.Drawing.Point(367, 30)
        Me.lblUsuario.Name = "lblUsuario"
        Me.lblUsuario.Size = New System.Drawing.Size(46, 17)
        Me.lblUsuario.TabIndex = 155
        Me.lblUsuario.Text = "Usuario:"
        Me.lblUsuario.UseCompatibleTextRendering = True
        '
        'cbbUsuario
        '
        Me.cbbUsuario.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbUsuario.FormattingEnabled = True
        Me.cbbUsuario.Location = New System.Drawing.Point(419, 27)
        Me.cbbUsuario.Name = "cbbUsuario"
        Me.cbbUsuario.Size = New System.Drawing.Size(192, 21)
        Me.cbbUsuario.TabIndex = 2
        '
        'lblEmision
        '
        Me.lblEmision.AutoSize = True
        Me.lblEmision.Location = New System.Drawing.Point(17, 30)
        Me.lblEmision.Name = "lblEmision"
        Me.lblEmision.Size = New System.Drawing.Size(39, 17)
        Me.lblEmision.TabIndex = 154
        Me.lblEmision.Text = "Fecha:"
        Me.lblEmision.UseCompatibleTextRendering = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(171, 30)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(31, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Tipo:"
        '
        'cbbTipo
        '
        Me.cbbTipo.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbbTipo.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbbTipo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbTipo.FormattingEnabled = True
        Me.cbbTipo.Items.AddRange(New Object() {"< todo >", "Efectivo", "Tarjeta", "Cheque", "Dólares", "Ingresos y Salidas de Caja", "Impresas", "No Impresas", "Recibo"})
        Me.cbbTipo.Location = New System.Drawing.Point(208, 27)
        Me.cbbTipo.Name = "cbbTipo"
        Me.cbbTipo.Size = New System.Drawing.Size(148, 21)
        Me.cbbTipo.TabIndex = 1
        '
        'grVer
        '
        Me.grVer.Controls.Add(Me.Label1)
        Me.grVer.Controls.Add(Me.txtBuscar)
        Me.grVer.Dock = System.Windows.Forms.DockStyle.Left
        Me.grVer.Location = New System.Drawing.Point(0, 0)
        Me.grVer.Name = "grVer"
        Me.grVer.Size = New System.Drawing.Size(215, 63)
        Me.grVer.TabIndex = 1
        Me.grVer.TabStop = False
        Me.grVer.Text = "Buscar por"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 30)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(85, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Número, Cliente:"
        '
        'txtBuscar
        '
        Me.txtBuscar.Location = New System.Drawing.Point(98, 27)
        Me.txtBuscar.Name = "txtBuscar"
        Me.txtBuscar.Size = New System.Drawing.Size(105, 20)
        Me.txtBuscar.TabIndex = 0
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.Panel2.Controls.Add(Me.dgvLista)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(3, 72)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(846, 263)
        Me.Panel2.TabIndex = 1
        '
        'dgvLista
        '
        Me.dgvLista.AllowUserToAddRows = False
        Me.dgvLista.AllowUserToDeleteRows = False
        Me.dgvLista.AllowUserToResizeRows = False
        DataGridViewCellStyle5.BackColor = System.Drawing.Color.White
        Me.dgvLista.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle5
        Me.dgvLista.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgvLista.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dgvLista.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgvLista.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvLista.DefaultCellStyle = DataGridViewCellStyle6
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
        Me.dgvLista.Size = New System.Drawing.Size(846, 263)
        Me.dgvLista.StandardTab = True
        Me.dgvLista.TabIndex = 2
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.txtRealDolares)
        Me.Panel3.Controls.Add(Me.GroupBox1)
        Me.Panel3.Controls.Add(Me.Label3)
        Me.Panel3.Controls.Add(Me.lblDiferenciaCheques)
        Me.Panel3.Controls.Add(Me.lblCheques)
        Me.Panel3.Controls.Add(Me.txtRealCheques)
        Me.Panel3.Controls.Add(Me.lblDiferenciaTarjeta)
        Me.Panel3.Controls.Add(Me.lblTarjeta)
        Me.Panel3.Controls.Add(Me.txtRealTarjeta)
        Me.Panel3.Controls.Add(Me.lblDiferenciaEfectivo)
        Me.Panel3.Controls.Add(Me.lblEtiquetaEfectivoDiferencia)
        Me.Panel3.Controls.Add(Me.lblEfectivo)
        Me.Panel3.Controls.Add(Me.lblRealEfectivo)
        Me.Panel3.Controls.Add(Me.txtRealEfectivo)
        Me.Panel3.Controls.Add(Me.grpCuadre)
        Me.Panel3.Controls.Add(Me.lblDiferenciaDolares)
        Me.Panel3.Controls.Add(Me.lblDolares)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(3, 341)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(846, 94)
        Me.Panel3.TabIndex = 2
        '
        'txtRealDolares
        '
        Me.txtRealDolares.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtRealDolares.formato = "$#,##0.00;($#,##0.00)"
        Me.txtRealDolares.Location = New System.Drawing.Point(598, 26)
        Me.txtRealDolares.Name = "txtRealDolares"
        Me.txtRealDolares.Size = New System.Drawing.Size(74, 20)
        Me.txtRealDolares.TabIndex = 1
        Me.txtRealDolares.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.lblDetallePago)
        Me.GroupBox1.Location = New System.Drawing.Point(169, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(271, 91)
        Me.GroupBox1.TabIndex = 164
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Detalle Pago"
        '
        'lblDetallePago
        '
        Me.lblDetallePago.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblDetallePago.Location = New System.Drawing.Point(3, 16)
        Me.lblDetallePago.Name = "lblDetallePago"
        Me.lblDetallePago.Size = New System.Drawing.Size(265, 72)
        Me.lblDetallePago.TabIndex = 166
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(446, 10)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(45, 13)
        Me.Label3.TabIndex = 163
        Me.Label3.Text = "Totales:"
        '
        'lblDiferenciaCheques
        '
        Me.lblDiferenciaCheques.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDiferenciaCheques.Location = New System.Drawing.Point(758, 62)
        Me.lblDiferenciaCheques.Name = "lblDiferenciaCheques"
        Me.lblDiferenciaCheques.Size = New System.Drawing.Size(68, 13)
        Me.lblDiferenciaCheques.TabIndex = 162
        Me.lblDiferenciaCheques.Text = "Q0.00"
        Me.lblDiferenciaCheques.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblCheques
        '
        Me.lblCheques.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblCheques.Location = New System.Drawing.Point(755, 10)
        Me.lblCheques.Name = "lblCheques"
        Me.lblCheques.Size = New System.Drawing.Size(71, 13)
        Me.lblCheques.TabIndex = 161
        Me.lblCheques.Text = "Q0.00"
        Me.lblCheques.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtRealCheques
        '
        Me.txtRealCheques.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtRealCheques.formato = "Q#,##0.00;(Q#,##0.00)"
        Me.txtRealCheques.Location = New System.Drawing.Point(755, 26)
        Me.txtRealCheques.Name = "txtRealCheques"
        Me.txtRealCheques.Size = New System.Drawing.Size(71, 20)
        Me.txtRealCheques.TabIndex = 3
        Me.txtRealCheques.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblDiferenciaTarjeta
        '
        Me.lblDiferenciaTarjeta.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDiferenciaTarjeta.Location = New System.Drawing.Point(678, 62)
        Me.lblDiferenciaTarjeta.Name = "lblDiferenciaTarjeta"
        Me.lblDiferenciaTarjeta.Size = New System.Drawing.Size(71, 13)
        Me.lblDiferenciaTarjeta.TabIndex = 159
        Me.lblDiferenciaTarjeta.Text = "Q0.00"
        Me.lblDiferenciaTarjeta.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTarjeta
        '
        Me.lblTarjeta.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTarjeta.Location = New System.Drawing.Point(675, 10)
        Me.lblTarjeta.Name = "lblTarjeta"
        Me.lblTarjeta.Size = New System.Drawing.Size(74, 13)
        Me.lblTarjeta.TabIndex = 158
        Me.lblTarjeta.Text = "Q0.00"
        Me.lblTarjeta.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtRealTarjeta
        '
        Me.txtRealTarjeta.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtRealTarjeta.formato = "Q#,##0.00;(Q#,##0.00)"
        Me.txtRealTarjeta.Location = New System.Drawing.Point(678, 26)
        Me.txtRealTarjeta.Name = "txtRealTarjeta"
        Me.txtRealTarjeta.Size = New System.Drawing.Size(71, 20)
        Me.txtRealTarjeta.TabIndex = 2
        Me.txtRealTarjeta.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblDiferenciaEfectivo
        '
        Me.lblDiferenciaEfectivo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDiferenciaEfectivo.Location = New System.Drawing.Point(518, 62)
        Me.lblDiferenciaEfectivo.Name = "lblDiferenciaEfectivo"
        Me.lblDiferenciaEfectivo.Size = New System.Drawing.Size(74, 13)
        Me.lblDiferenciaEfectivo.TabIndex = 156
        Me.lblDiferenciaEfectivo.Text = "Q0.00"
        Me.lblDiferenciaEfectivo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblEtiquetaEfectivoDiferencia
        '
        Me.lblEtiquetaEfectivoDiferencia.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblEtiquetaEfectivoDiferencia.AutoSize = True
        Me.lblEtiquetaEfectivoDiferencia.Location = New System.Drawing.Point(446, 62)
        Me.lblEtiquetaEfectivoDiferencia.Name = "lblEtiquetaEfectivoDiferencia"
        Me.lblEtiquetaEfectivoDiferencia.Size = New System.Drawing.Size(58, 13)
        Me.lblEtiquetaEfectivoDiferencia.TabIndex = 155
        Me.lblEtiquetaEfectivoDiferencia.Text = "Diferencia:"
        '
        'lblEfectivo
        '
        Me.lblEfectivo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblEfectivo.Location = New System.Drawing.Point(518, 10)
        Me.lblEfectivo.Name = "lblEfectivo"
        Me.lblEfectivo.Size = New System.Drawing.Size(74, 13)
        Me.lblEfectivo.TabIndex = 154
        Me.lblEfectivo.Text = "Q0.00"
        Me.lblEfectivo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblRealEfectivo
        '
        Me.lblRealEfectivo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblRealEfectivo.AutoSize = True
        Me.lblRealEfectivo.Location = New System.Drawing.Point(446, 29)
        Me.lblRealEfectivo.Name = "lblRealEfectivo"
        Me.lblRealEfectivo.Size = New System.Drawing.Size(32, 13)
        Me.lblRealEfectivo.TabIndex = 153
        Me.lblRealEfectivo.Text = "Real:"
        '
        'txtRealEfectivo
        '
        Me.txtRealEfectivo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtRealEfectivo.formato = "Q#,##0.00;(Q#,##0.00)"
        Me.txtRealEfectivo.Location = New System.Drawing.Point(518, 26)
        Me.txtRealEfectivo.Name = "txtRealEfectivo"
        Me.txtRealEfectivo.Size = New System.Drawing.Size(74, 20)
        Me.txtRealEfectivo.TabIndex = 0
        Me.txtRealEfectivo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'grpCuadre
        '
        Me.grpCuadre.Controls.Add(Me.lblCuadreDolares)
        Me.grpCuadre.Controls.Add(Me.lblCuadre)
        Me.grpCuadre.Location = New System.Drawing.Point(3, 0)
        Me.grpCuadre.Name = "grpCuadre"
        Me.grpCuadre.Size = New System.Drawing.Size(163, 91)
        Me.grpCuadre.TabIndex = 151
        Me.grpCuadre.TabStop = False
        Me.grpCuadre.Text = "Cuadre"
        '
        'lblCuadreDolares
        '
        Me.lblCuadreDolares.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblCuadreDolares.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCuadreDolares.Location = New System.Drawing.Point(3, 46)
        Me.lblCuadreDolares.Name = "lblCuadreDolares"
        Me.lblCuadreDolares.Size = New System.Drawing.Size(157, 42)
        Me.lblCuadreDolares.TabIndex = 153
        Me.lblCuadreDolares.Text = "$0.00"
        Me.lblCuadreDolares.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblCuadre
        '
        Me.lblCuadre.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblCuadre.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCuadre.Location = New System.Drawing.Point(3, 16)
        Me.lblCuadre.Name = "lblCuadre"
        Me.lblCuadre.Size = New System.Drawing.Size(157, 30)
        Me.lblCuadre.TabIndex = 152
        Me.lblCuadre.Text = "Q0.00"
        Me.lblCuadre.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDiferenciaDolares
        '
        Me.lblDiferenciaDolares.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDiferenciaDolares.Location = New System.Drawing.Point(598, 62)
        Me.lblDiferenciaDolares.Name = "lblDiferenciaDolares"
        Me.lblDiferenciaDolares.Size = New System.Drawing.Size(74, 13)
        Me.lblDiferenciaDolares.TabIndex = 167
        Me.lblDiferenciaDolares.Text = "$0.00"
        Me.lblDiferenciaDolares.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblDolares
        '
        Me.lblDolares.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDolares.Location = New System.Drawing.Point(598, 10)
        Me.lblDolares.Name = "lblDolares"
        Me.lblDolares.Size = New System.Drawing.Size(74, 13)
        Me.lblDolares.TabIndex = 166
        Me.lblDolares.Text = "$0.00"
        Me.lblDolares.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblCuentaLista, Me.ToolStripCuenta, Me.lblVentas})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 462)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(852, 22)
        Me.StatusStrip1.TabIndex = 2
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'lblCuentaLista
        '
        Me.lblCuentaLista.Name = "lblCuentaLista"
        Me.lblCuentaLista.Size = New System.Drawing.Size(130, 17)
        Me.lblCuentaLista.Text = "Documentos en la lista:"
        '
        'ToolStripCuenta
        '
        Me.ToolStripCuenta.Name = "ToolStripCuenta"
        Me.ToolStripCuenta.Size = New System.Drawing.Size(13, 17)
        Me.ToolStripCuenta.Text = "0"
        '
        'lblVentas
        '
        Me.lblVentas.Name = "lblVentas"
        Me.lblVentas.Size = New System.Drawing.Size(37, 17)
        Me.lblVentas.Text = "Q0.00"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.BackColor = System.Drawing.SystemColors.Control
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.VentasToolStripMenuItem, Me.RecibosToolStripMenuItem, Me.CajaToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(852, 24)
        Me.MenuStrip1.TabIndex = 5
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'VentasToolStripMenuItem
        '
        Me.VentasToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AgregarNuevaToolStripMenuItem, Me.MarcarQuitarImpresaToolStripMenuItem, Me.ToolStripSeparator2, Me.ImprimirSelecciónToolStripMenuItem})
        Me.VentasToolStripMenuItem.Name = "VentasToolStripMenuItem"
        Me.VentasToolStripMenuItem.Size = New System.Drawing.Size(53, 20)
        Me.VentasToolStripMenuItem.Text = "&Ventas"
        '
        'AgregarNuevaToolStripMenuItem
        '
        Me.AgregarNuevaToolStripMenuItem.Name = "AgregarNuevaToolStripMenuItem"
        Me.AgregarNuevaToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D1), System.Windows.Forms.Keys)
        Me.AgregarNuevaToolStripMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.AgregarNuevaToolStripMenuItem.Text = "Agregar Nueva"
        '
        'MarcarQuitarImpresaToolStripMenuItem
        '
        Me.MarcarQuitarImpresaToolStripMenuItem.Name = "MarcarQuitarImpresaToolStripMenuItem"
        Me.MarcarQuitarImpresaToolStripMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.MarcarQuitarImpresaToolStripMenuItem.Text = "Marcar / Quitar Impresa"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(197, 6)
        '
        'ImprimirSelecciónToolStripMenuItem
        '
        Me.ImprimirSelecciónToolStripMenuItem.Name = "ImprimirSelecciónToolStripMenuItem"
        Me.ImprimirSelecciónToolStripMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.ImprimirSelecciónToolStripMenuItem.Text = "Imprimir Selección"
        '
        'RecibosToolStripMenuItem
        '
        Me.RecibosToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AgregarNuevoToolStripMenuItem, Me.MarcarQuitarImpresoToolStripMenuItem})
        Me.RecibosToolStripMenuItem.Name = "RecibosToolStripMenuItem"
        Me.RecibosToolStripMenuItem.Size = New System.Drawing.Size(60, 20)
        Me.RecibosToolStripMenuItem.Text = "&Recibos"
        '
        'AgregarNuevoToolStripMenuItem
        '
        Me.AgregarNuevoToolStripMenuItem.Name = "AgregarNuevoToolStripMenuItem"
        Me.AgregarNuevoToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D2), System.Windows.Forms.Keys)
        Me.AgregarNuevoToolStripMenuItem.Size = New System.Drawing.Size(201, 22)
        Me.AgregarNuevoToolStripMenuItem.Text = "Agregar Nuevo"
        '
        'MarcarQuitarImpresoToolStripMenuItem
        '
        Me.MarcarQuitarImpresoToolStripMenuItem.Name = "MarcarQuitarImpresoToolStripMenuItem"
        Me.MarcarQuitarImpresoToolStripMenuItem.Size = New System.Drawing.Size(201, 22)
        Me.MarcarQuitarImpresoToolStripMenuItem.Text = "Marcar / Quitar Impreso"
        '
        'CajaToolStripMenuItem
        '
        Me.CajaToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PuntoDeVentaToolStripMenuItem, Me.IngresoDeEfectivoToolStripMenuItem, Me.SalidaDeEfectivoToolStripMenuItem, Me.AgregarToolStripMenuItem, Me.ToolStripSeparator1, Me.ImprimirCorteToolStripMenuItem})
        Me.CajaToolStripMenuItem.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CajaToolStripMenuItem.Name = "CajaToolStripMenuItem"
        Me.CajaToolStripMenuItem.Size = New System.Drawing.Size(42, 20)
        Me.CajaToolStripMenuItem.Text = "Ca&ja"
        '
        'PuntoDeVentaToolStripMenuItem
        '
        Me.PuntoDeVentaToolStripMenuItem.Name = "PuntoDeVentaToolStripMenuItem"
        Me.PuntoDeVentaToolStripMenuItem.Size = New System.Drawing.Size(214, 22)
        Me.PuntoDeVentaToolStripMenuItem.Text = "Punto de Venta"
        '
        'IngresoDeEfectivoToolStripMenuItem
        '
        Me.IngresoDeEfectivoToolStripMenuItem.Name = "IngresoDeEfectivoToolStripMenuItem"
        Me.IngresoDeEfectivoToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D3), System.Windows.Forms.Keys)
        Me.IngresoDeEfectivoToolStripMenuItem.Size = New System.Drawing.Size(214, 22)
        Me.IngresoDeEfectivoToolStripMenuItem.Text = "Ingreso de Efectivo"
        '
        'SalidaDeEfectivoToolStripMenuItem
        '
        Me.SalidaDeEfectivoToolStripMenuItem.Name = "SalidaDeEfectivoToolStripMenuItem"
        Me.SalidaDeEfectivoToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D4), System.Windows.Forms.Keys)
        Me.SalidaDeEfectivoToolStripMenuItem.Size = New System.Drawing.Size(214, 22)
        Me.SalidaDeEfectivoToolStripMenuItem.Text = "Salida de Efectivo"
        '
        'AgregarToolStripMenuItem
        '
        Me.AgregarToolStripMenuItem.Name = "AgregarToolStripMenuItem"
        Me.AgregarToolStripMenuItem.Size = New System.Drawing.Size(214, 22)
        Me.AgregarToolStripMenuItem.Text = "Observaciones del Corte"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(211, 6)
        '
        'ImprimirCorteToolStripMenuItem
        '
        Me.ImprimirCorteToolStripMenuItem.Name = "ImprimirCorteToolStripMenuItem"
        Me.ImprimirCorteToolStripMenuItem.Size = New System.Drawing.Size(214, 22)
        Me.ImprimirCorteToolStripMenuItem.Text = "Imprimir Corte"
        '
        'AgregarNuevaEnDólaresToolStripMenuItem
        '
        Me.AgregarNuevaEnDólaresToolStripMenuItem.Name = "AgregarNuevaEnDólaresToolStripMenuItem"
        Me.AgregarNuevaEnDólaresToolStripMenuItem.Size = New System.Drawing.Size(211, 22)
        Me.AgregarNuevaEnDólaresToolStripMenuItem.Text = "Agregar Nueva en Dólares"
        '
        'ReportManager1
        '
        Me.ReportManager1.DataSources = New PerpetuumSoft.Reporting.Components.ObjectPointerCollection(New String(-1) {}, New Object(-1) {})
        Me.ReportManager1.OwnerForm = Me
        '
        'Caja
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(852, 484)
        Me.Controls.Add(Me.tlpGeneral)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.KeyPreview = True
        Me.Name = "Caja"
        Me.Text = "="
        Me.tlpGeneral.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.grFiltrar.ResumeLayout(False)
        Me.grFiltrar.PerformLayout()
        Me.grVer.ResumeLayout(False)
        Me.grVer.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        CType(Me.dgvLista, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.grpCuadre.ResumeLayout(False)
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblCuentaLista As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripCuenta As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents tlpListas As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents tlpGeneral As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents grFiltrar As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cbbTipo As System.Windows.Forms.ComboBox
    Friend WithEvents grVer As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtBuscar As System.Windows.Forms.TextBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents dgvLista As System.Windows.Forms.DataGridView
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents VentasToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AgregarNuevaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MarcarQuitarImpresaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CajaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents IngresoDeEfectivoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SalidaDeEfectivoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ImprimirCorteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ReportManager1 As PerpetuumSoft.Reporting.Components.ReportManager
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents lblUsuario As System.Windows.Forms.Label
    Friend WithEvents cbbUsuario As System.Windows.Forms.ComboBox
    Friend WithEvents lblEmision As System.Windows.Forms.Label
    Friend WithEvents grpCuadre As System.Windows.Forms.GroupBox
    Friend WithEvents lblCuadre As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblDiferenciaCheques As DORSANIA.General.Controles.LabelFormato
    Friend WithEvents lblCheques As DORSANIA.General.Controles.LabelFormato
    Friend WithEvents txtRealCheques As DORSANIA.General.Controles.TextBoxMoneda
    Friend WithEvents lblDiferenciaTarjeta As DORSANIA.General.Controles.LabelFormato
    Friend WithEvents lblTarjeta As DORSANIA.General.Controles.LabelFormato
    Friend WithEvents txtRealTarjeta As DORSANIA.General.Controles.TextBoxMoneda
    Friend WithEvents lblDiferenciaEfectivo As DORSANIA.General.Controles.LabelFormato
    Friend WithEvents lblEtiquetaEfectivoDiferencia As System.Windows.Forms.Label
    Friend WithEvents lblEfectivo As DORSANIA.General.Controles.LabelFormato
    Friend WithEvents lblRealEfectivo As System.Windows.Forms.Label
    Friend WithEvents txtRealEfectivo As DORSANIA.General.Controles.TextBoxMoneda
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents dtFecha As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblVentas As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents RecibosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AgregarNuevoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MarcarQuitarImpresoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AgregarToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblDetallePago As System.Windows.Forms.Label
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ImprimirSelecciónToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents txtRealDolares As DORSANIA.General.Controles.TextBoxMoneda
    Friend WithEvents lblDiferenciaDolares As DORSANIA.General.Controles.LabelFormato
    Friend WithEvents lblDolares As DORSANIA.General.Controles.LabelFormato
    Friend WithEvents lblCuadreDolares As System.Windows.Forms.Label
    Friend WithEvents PuntoDeVentaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AgregarNuevaEnDólaresToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
End Namespace
