Namespace Gui
Partial Class Busqueda
    Inherits Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.tlpMain = New System.Windows.Forms.TableLayoutPanel()
        Me.tlpSellosDer = New System.Windows.Forms.TableLayoutPanel()
        Me.grFiltrarSellos = New System.Windows.Forms.GroupBox()
        Me.chklstFiltrarSellos = New System.Windows.Forms.CheckedListBox()
        Me.grSellos = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.lstSellos = New System.Windows.Forms.ListBox()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.btnQuitarSellos = New System.Windows.Forms.Button()
        Me.dgvLista = New System.Windows.Forms.DataGridView()
        Me.pnlTop = New System.Windows.Forms.Panel()
        Me.grFiltrar = New System.Windows.Forms.GroupBox()
        Me.cbbDocumento = New System.Windows.Forms.ComboBox()
        Me.grBuscar = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtFechaAl = New DORSANIA.General.Controles.TextBoxFecha()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtFechaDel = New DORSANIA.General.Controles.TextBoxFecha()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtBuscar = New System.Windows.Forms.TextBox()
        Me.tlpBotones = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnLimpiar = New System.Windows.Forms.Button()
        Me.btnBuscar = New System.Windows.Forms.Button()
        Me.tlpSellosIzq = New System.Windows.Forms.TableLayoutPanel()
        Me.grSellar = New System.Windows.Forms.GroupBox()
        Me.tlpSellar = New System.Windows.Forms.TableLayoutPanel()
        Me.lstSellar = New System.Windows.Forms.ListBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.btnSellar = New System.Windows.Forms.Button()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.SeleccionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TransaccionesAsociadasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImprimirToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExportarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EnviarVentasPorCorreoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DuplicarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.CertificarVentasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.AbrirSelecciónToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImprimirSeleccionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GenerarPolizasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.EliminarPartidasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SellosDeDocumentosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReportManager1 = New PerpetuumSoft.Reporting.Components.ReportManager(Me.components)
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.labelTotales = New System.Windows.Forms.ToolStripStatusLabel()
        Me.labelSeleccion = New System.Windows.Forms.ToolStripStatusLabel()
        Me.CuentaCorrienteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tlpMain.SuspendLayout()
        Me.tlpSellosDer.SuspendLayout()
        Me.grFiltrarSellos.SuspendLayout()
        Me.grSellos.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        CType(Me.dgvLista, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTop.SuspendLayout()
        Me.grFiltrar.SuspendLayout()
        Me.grBuscar.SuspendLayout()
        Me.tlpBotones.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.tlpSellosIzq.SuspendLayout()
        Me.grSellar.SuspendLayout()
        Me.tlpSellar.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'tlpMain
        '
        Me.tlpMain.ColumnCount = 3
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 200.0!))
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 200.0!))
        Me.tlpMain.Controls.Add(Me.tlpSellosDer, 2, 1)
        Me.tlpMain.Controls.Add(Me.dgvLista, 1, 1)
        Me.tlpMain.Controls.Add(Me.pnlTop, 0, 0)
        Me.tlpMain.Controls.Add(Me.tlpBotones, 1, 2)
        Me.tlpMain.Controls.Add(Me.tlpSellosIzq, 0, 1)
        Me.tlpMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpMain.Location = New System.Drawing.Point(0, 25)
        Me.tlpMain.Name = "tlpMain"
        Me.tlpMain.RowCount = 3
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 94.0!))
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 68.0!))
        Me.tlpMain.Size = New System.Drawing.Size(1104, 574)
        Me.tlpMain.TabIndex = 0
        '
        'tlpSellosDer
        '
        Me.tlpSellosDer.ColumnCount = 1
        Me.tlpSellosDer.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpSellosDer.Controls.Add(Me.grFiltrarSellos, 0, 0)
        Me.tlpSellosDer.Controls.Add(Me.grSellos, 0, 1)
        Me.tlpSellosDer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpSellosDer.Location = New System.Drawing.Point(907, 97)
        Me.tlpSellosDer.Name = "tlpSellosDer"
        Me.tlpSellosDer.RowCount = 2
        Me.tlpMain.SetRowSpan(Me.tlpSellosDer, 2)
        Me.tlpSellosDer.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpSellosDer.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpSellosDer.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpSellosDer.Size = New System.Drawing.Size(194, 474)
        Me.tlpSellosDer.TabIndex = 7
        '
        'grFiltrarSellos
        '
        Me.grFiltrarSellos.Controls.Add(Me.chklstFiltrarSellos)
        Me.grFiltrarSellos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grFiltrarSellos.Location = New System.Drawing.Point(3, 3)
        Me.grFiltrarSellos.Name = "grFiltrarSellos"
        Me.grFiltrarSellos.Size = New System.Drawing.Size(188, 231)
        Me.grFiltrarSellos.TabIndex = 3
        Me.grFiltrarSellos.TabStop = False
        Me.grFiltrarSellos.Text = "Filtrar Combinación"
        '
        'chklstFiltrarSellos
        '
        Me.chklstFiltrarSellos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chklstFiltrarSellos.FormattingEnabled = True
        Me.chklstFiltrarSellos.Location = New System.Drawing.Point(3, 16)
        Me.chklstFiltrarSellos.Name = "chklstFiltrarSellos"
        Me.chklstFiltrarSellos.Size = New System.Drawing.Size(182, 212)
        Me.chklstFiltrarSellos.TabIndex = 0
        '
        'grSellos
        '
        Me.grSellos.Controls.Add(Me.TableLayoutPanel1)
        Me.grSellos.Location = New System.Drawing.Point(3, 240)
        Me.grSellos.Name = "grSellos"
        Me.grSellos.Size = New System.Drawing.Size(188, 231)
        Me.grSellos.TabIndex = 2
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
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(182, 212)
        Me.TableLayoutPanel1.TabIndex = 5
        '
        'lstSellos
        '
        Me.lstSellos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstSellos.FormattingEnabled = True
        Me.lstSellos.Location = New System.Drawing.Point(3, 3)
        Me.lstSellos.Name = "lstSellos"
        Me.lstSellos.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstSellos.Size = New System.Drawing.Size(176, 147)
        Me.lstSellos.TabIndex = 3
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.btnQuitarSellos)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(3, 156)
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
        'dgvLista
        '
        Me.dgvLista.AllowUserToAddRows = False
        Me.dgvLista.AllowUserToDeleteRows = False
        Me.dgvLista.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.White
        Me.dgvLista.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvLista.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgvLista.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dgvLista.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgvLista.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvLista.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvLista.Location = New System.Drawing.Point(203, 97)
        Me.dgvLista.Name = "dgvLista"
        Me.dgvLista.ReadOnly = True
        Me.dgvLista.RowHeadersVisible = False
        Me.dgvLista.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvLista.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvLista.ShowCellErrors = False
        Me.dgvLista.ShowEditingIcon = False
        Me.dgvLista.ShowRowErrors = False
        Me.dgvLista.Size = New System.Drawing.Size(698, 406)
        Me.dgvLista.StandardTab = True
        Me.dgvLista.TabIndex = 4
        '
        'pnlTop
        '
        Me.tlpMain.SetColumnSpan(Me.pnlTop, 3)
        Me.pnlTop.Controls.Add(Me.grFiltrar)
        Me.pnlTop.Controls.Add(Me.grBuscar)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTop.Location = New System.Drawing.Point(3, 3)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(1098, 88)
        Me.pnlTop.TabIndex = 0
        '
        'grFiltrar
        '
        Me.grFiltrar.Controls.Add(Me.cbbDocumento)
        Me.grFiltrar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grFiltrar.Location = New System.Drawing.Point(404, 0)
        Me.grFiltrar.Name = "grFiltrar"
        Me.grFiltrar.Size = New System.Drawing.Size(694, 88)
        Me.grFiltrar.TabIndex = 1
        Me.grFiltrar.TabStop = False
        Me.grFiltrar.Text = "Filtrar por Tipo de Documento"
        '
        'cbbDocumento
        '
        Me.cbbDocumento.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbDocumento.DropDownWidth = 350
        Me.cbbDocumento.FormattingEnabled = True
        Me.cbbDocumento.Location = New System.Drawing.Point(21, 38)
        Me.cbbDocumento.Name = "cbbDocumento"
        Me.cbbDocumento.Size = New System.Drawing.Size(473, 21)
        Me.cbbDocumento.TabIndex = 0
        '
        'grBuscar
        '
        Me.grBuscar.Controls.Add(Me.Label2)
        Me.grBuscar.Controls.Add(Me.txtFechaAl)
        Me.grBuscar.Controls.Add(Me.Label3)
        Me.grBuscar.Controls.Add(Me.txtFechaDel)
        Me.grBuscar.Controls.Add(Me.Label1)
        Me.grBuscar.Controls.Add(Me.txtBuscar)
        Me.grBuscar.Dock = System.Windows.Forms.DockStyle.Left
        Me.grBuscar.Location = New System.Drawing.Point(0, 0)
        Me.grBuscar.Name = "grBuscar"
        Me.grBuscar.Size = New System.Drawing.Size(404, 88)
        Me.grBuscar.TabIndex = 0
        Me.grBuscar.TabStop = False
        Me.grBuscar.Text = "Buscar por"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(275, 58)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(18, 13)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "al:"
        '
        'txtFechaAl
        '
        Me.txtFechaAl.Location = New System.Drawing.Point(299, 55)
        Me.txtFechaAl.MaxLength = 20
        Me.txtFechaAl.Name = "txtFechaAl"
        Me.txtFechaAl.Size = New System.Drawing.Size(86, 20)
        Me.txtFechaAl.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(60, 58)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(111, 13)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Fecha de Emisión del:"
        '
        'txtFechaDel
        '
        Me.txtFechaDel.Location = New System.Drawing.Point(177, 55)
        Me.txtFechaDel.MaxLength = 20
        Me.txtFechaDel.Name = "txtFechaDel"
        Me.txtFechaDel.Size = New System.Drawing.Size(86, 20)
        Me.txtFechaDel.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(10, 32)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(162, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Número, Nombre, NIT, Teléfono:"
        '
        'txtBuscar
        '
        Me.txtBuscar.Location = New System.Drawing.Point(177, 29)
        Me.txtBuscar.MaxLength = 50
        Me.txtBuscar.Name = "txtBuscar"
        Me.txtBuscar.Size = New System.Drawing.Size(208, 20)
        Me.txtBuscar.TabIndex = 0
        '
        'tlpBotones
        '
        Me.tlpBotones.ColumnCount = 3
        Me.tlpBotones.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpBotones.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 400.0!))
        Me.tlpBotones.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpBotones.Controls.Add(Me.Panel1, 1, 0)
        Me.tlpBotones.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpBotones.Location = New System.Drawing.Point(203, 509)
        Me.tlpBotones.Name = "tlpBotones"
        Me.tlpBotones.RowCount = 1
        Me.tlpBotones.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpBotones.Size = New System.Drawing.Size(698, 62)
        Me.tlpBotones.TabIndex = 5
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnLimpiar)
        Me.Panel1.Controls.Add(Me.btnBuscar)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(152, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(394, 56)
        Me.Panel1.TabIndex = 3
        '
        'btnLimpiar
        '
        Me.btnLimpiar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnLimpiar.Location = New System.Drawing.Point(216, 11)
        Me.btnLimpiar.Name = "btnLimpiar"
        Me.btnLimpiar.Size = New System.Drawing.Size(144, 34)
        Me.btnLimpiar.TabIndex = 3
        Me.btnLimpiar.Text = "Limpiar (ESC)"
        Me.btnLimpiar.UseVisualStyleBackColor = True
        '
        'btnBuscar
        '
        Me.btnBuscar.Location = New System.Drawing.Point(66, 11)
        Me.btnBuscar.Name = "btnBuscar"
        Me.btnBuscar.Size = New System.Drawing.Size(144, 34)
        Me.btnBuscar.TabIndex = 2
        Me.btnBuscar.Text = "Buscar (Enter)"
        Me.btnBuscar.UseVisualStyleBackColor = True
        '
        'tlpSellosIzq
        '
        Me.tlpSellosIzq.ColumnCount = 1
        Me.tlpSellosIzq.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpSellosIzq.Controls.Add(Me.grSellar, 0, 0)
        Me.tlpSellosIzq.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpSellosIzq.Location = New System.Drawing.Point(3, 97)
        Me.tlpSellosIzq.Name = "tlpSellosIzq"
        Me.tlpSellosIzq.RowCount = 2
        Me.tlpMain.SetRowSpan(Me.tlpSellosIzq, 2)
        Me.tlpSellosIzq.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 40.0!))
        Me.tlpSellosIzq.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 60.0!))
        Me.tlpSellosIzq.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpSellosIzq.Size = New System.Drawing.Size(194, 474)
        Me.tlpSellosIzq.TabIndex = 6
        '
        'grSellar
        '
        Me.grSellar.Controls.Add(Me.tlpSellar)
        Me.grSellar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grSellar.Location = New System.Drawing.Point(3, 3)
        Me.grSellar.Name = "grSellar"
        Me.tlpSellosIzq.SetRowSpan(Me.grSellar, 2)
        Me.grSellar.Size = New System.Drawing.Size(188, 468)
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
        Me.tlpSellar.Size = New System.Drawing.Size(182, 449)
        Me.tlpSellar.TabIndex = 5
        '
        'lstSellar
        '
        Me.lstSellar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstSellar.FormattingEnabled = True
        Me.lstSellar.Location = New System.Drawing.Point(3, 3)
        Me.lstSellar.Name = "lstSellar"
        Me.lstSellar.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstSellar.Size = New System.Drawing.Size(176, 384)
        Me.lstSellar.TabIndex = 3
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.btnSellar)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(3, 393)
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
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SeleccionToolStripMenuItem, Me.ToolStripMenuItem1, Me.VerToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.MenuStrip1.Size = New System.Drawing.Size(1104, 25)
        Me.MenuStrip1.TabIndex = 1
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'SeleccionToolStripMenuItem
        '
        Me.SeleccionToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TransaccionesAsociadasToolStripMenuItem, Me.CuentaCorrienteToolStripMenuItem, Me.ImprimirToolStripMenuItem, Me.ToolStripSeparator1, Me.ExportarToolStripMenuItem, Me.EnviarVentasPorCorreoToolStripMenuItem, Me.DuplicarToolStripMenuItem, Me.ToolStripSeparator2, Me.CertificarVentasToolStripMenuItem})
        Me.SeleccionToolStripMenuItem.Name = "SeleccionToolStripMenuItem"
        Me.SeleccionToolStripMenuItem.Size = New System.Drawing.Size(74, 21)
        Me.SeleccionToolStripMenuItem.Text = "Selección"
        '
        'TransaccionesAsociadasToolStripMenuItem
        '
        Me.TransaccionesAsociadasToolStripMenuItem.Name = "TransaccionesAsociadasToolStripMenuItem"
        Me.TransaccionesAsociadasToolStripMenuItem.Size = New System.Drawing.Size(270, 22)
        Me.TransaccionesAsociadasToolStripMenuItem.Text = "Transacciones Asociadas"
        '
        'ImprimirToolStripMenuItem
        '
        Me.ImprimirToolStripMenuItem.Name = "ImprimirToolStripMenuItem"
        Me.ImprimirToolStripMenuItem.ShortcutKeyDisplayString = ""
        Me.ImprimirToolStripMenuItem.Size = New System.Drawing.Size(270, 22)
        Me.ImprimirToolStripMenuItem.Text = "Imprimir"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(267, 6)
        '
        'ExportarToolStripMenuItem
        '
        Me.ExportarToolStripMenuItem.Name = "ExportarToolStripMenuItem"
        Me.ExportarToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.E), System.Windows.Forms.Keys)
        Me.ExportarToolStripMenuItem.Size = New System.Drawing.Size(270, 22)
        Me.ExportarToolStripMenuItem.Text = "Exportar Ventas a Archivo"
        '
        'EnviarVentasPorCorreoToolStripMenuItem
        '
        Me.EnviarVentasPorCorreoToolStripMenuItem.Name = "EnviarVentasPorCorreoToolStripMenuItem"
        Me.EnviarVentasPorCorreoToolStripMenuItem.Size = New System.Drawing.Size(270, 22)
        Me.EnviarVentasPorCorreoToolStripMenuItem.Text = "Enviar Ventas por Correo"
        '
        'DuplicarToolStripMenuItem
        '
        Me.DuplicarToolStripMenuItem.Name = "DuplicarToolStripMenuItem"
        Me.DuplicarToolStripMenuItem.Size = New System.Drawing.Size(270, 22)
        Me.DuplicarToolStripMenuItem.Text = "Duplicar Ventas"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(267, 6)
        '
        'CertificarVentasToolStripMenuItem
        '
        Me.CertificarVentasToolStripMenuItem.Name = "CertificarVentasToolStripMenuItem"
        Me.CertificarVentasToolStripMenuItem.Size = New System.Drawing.Size(270, 22)
        Me.CertificarVentasToolStripMenuItem.Text = "Certificar Ventas"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AbrirSelecciónToolStripMenuItem, Me.ImprimirSeleccionToolStripMenuItem, Me.GenerarPolizasToolStripMenuItem, Me.ToolStripSeparator4, Me.EliminarPartidasToolStripMenuItem})
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(60, 21)
        Me.ToolStripMenuItem1.Text = "&Pólizas"
        '
        'AbrirSelecciónToolStripMenuItem
        '
        Me.AbrirSelecciónToolStripMenuItem.Name = "AbrirSelecciónToolStripMenuItem"
        Me.AbrirSelecciónToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F2
        Me.AbrirSelecciónToolStripMenuItem.Size = New System.Drawing.Size(226, 22)
        Me.AbrirSelecciónToolStripMenuItem.Text = "Abrir selección"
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
        'VerToolStripMenuItem
        '
        Me.VerToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SellosDeDocumentosToolStripMenuItem})
        Me.VerToolStripMenuItem.Name = "VerToolStripMenuItem"
        Me.VerToolStripMenuItem.Size = New System.Drawing.Size(39, 21)
        Me.VerToolStripMenuItem.Text = "Ver"
        '
        'SellosDeDocumentosToolStripMenuItem
        '
        Me.SellosDeDocumentosToolStripMenuItem.CheckOnClick = True
        Me.SellosDeDocumentosToolStripMenuItem.Name = "SellosDeDocumentosToolStripMenuItem"
        Me.SellosDeDocumentosToolStripMenuItem.Size = New System.Drawing.Size(205, 22)
        Me.SellosDeDocumentosToolStripMenuItem.Text = "Sellos de documentos"
        '
        'ReportManager1
        '
        Me.ReportManager1.DataSources = New PerpetuumSoft.Reporting.Components.ObjectPointerCollection(New String(-1) {}, New Object(-1) {})
        Me.ReportManager1.OwnerForm = Me
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.labelTotales, Me.labelSeleccion})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 599)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(1104, 22)
        Me.StatusStrip1.TabIndex = 2
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'labelTotales
        '
        Me.labelTotales.Name = "labelTotales"
        Me.labelTotales.Size = New System.Drawing.Size(46, 17)
        Me.labelTotales.Text = "Label2"
        '
        'labelSeleccion
        '
        Me.labelSeleccion.Name = "labelSeleccion"
        Me.labelSeleccion.Size = New System.Drawing.Size(46, 17)
        Me.labelSeleccion.Text = "Label1"
        '
        'CuentaCorrienteToolStripMenuItem
        '
        Me.CuentaCorrienteToolStripMenuItem.Name = "CuentaCorrienteToolStripMenuItem"
        Me.CuentaCorrienteToolStripMenuItem.Size = New System.Drawing.Size(270, 22)
        Me.CuentaCorrienteToolStripMenuItem.Text = "Cuenta Corriente"
        '
        'Busqueda
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1104, 621)
        Me.Controls.Add(Me.tlpMain)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "Busqueda"
        Me.Text = "Búsqueda"
        Me.tlpMain.ResumeLayout(False)
        Me.tlpSellosDer.ResumeLayout(False)
        Me.grFiltrarSellos.ResumeLayout(False)
        Me.grSellos.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        CType(Me.dgvLista, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTop.ResumeLayout(False)
        Me.grFiltrar.ResumeLayout(False)
        Me.grBuscar.ResumeLayout(False)
        Me.grBuscar.PerformLayout()
        Me.tlpBotones.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.tlpSellosIzq.ResumeLayout(False)
        Me.grSellar.ResumeLayout(False)
        Me.tlpSellar.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
End Namespace
