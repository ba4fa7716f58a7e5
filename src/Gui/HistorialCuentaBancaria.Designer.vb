Namespace Gui
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class HistorialCuentaBancaria
    Inherits Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(HistorialCuentaBancaria))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.ReportManager1 = New PerpetuumSoft.Reporting.Components.ReportManager(Me.components)
        Me.Historial = New PerpetuumSoft.Reporting.Components.InlineReportSlot(Me.components)
        Me.FlujoDetalle = New PerpetuumSoft.Reporting.Components.InlineReportSlot(Me.components)
        Me.FlujoResumen = New PerpetuumSoft.Reporting.Components.InlineReportSlot(Me.components)
        Me.tlpGeneral = New System.Windows.Forms.TableLayoutPanel()
        Me.tlpListas = New System.Windows.Forms.TableLayoutPanel()
        Me.dgvEgresos = New System.Windows.Forms.DataGridView()
        Me.dgvIngresos = New System.Windows.Forms.DataGridView()
        Me.pnlTop = New System.Windows.Forms.Panel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lblSaldo = New System.Windows.Forms.Label()
        Me.LabelSaldo = New System.Windows.Forms.Label()
        Me.lblEgresos = New System.Windows.Forms.Label()
        Me.lblIngresos = New System.Windows.Forms.Label()
        Me.LabelEgresos = New System.Windows.Forms.Label()
        Me.LabelIngresos = New System.Windows.Forms.Label()
        Me.lblInicial = New System.Windows.Forms.Label()
        Me.LabelInicial = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtBuscar = New System.Windows.Forms.TextBox()
        Me.lblAl = New System.Windows.Forms.Label()
        Me.lblDel = New System.Windows.Forms.Label()
        Me.dtAl = New System.Windows.Forms.DateTimePicker()
        Me.dtDel = New System.Windows.Forms.DateTimePicker()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.HistorialToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImprimirToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImprimirDetalleFlujoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImprimirResumenFlujoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.TransaccionesSeleccionadasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SelecciónToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.QuitarConciliadoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CategorizarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImprimirToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnPartida = New System.Windows.Forms.Button()
        Me.btnDoc = New System.Windows.Forms.Button()
        Me.tlpGeneral.SuspendLayout()
        Me.tlpListas.SuspendLayout()
        CType(Me.dgvEgresos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvIngresos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTop.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ReportManager1
        '
        Me.ReportManager1.DataSources = New PerpetuumSoft.Reporting.Components.ObjectPointerCollection(New String(-1) {}, New Object(-1) {})
        Me.ReportManager1.OwnerForm = Me
        Me.ReportManager1.Reports.AddRange(New PerpetuumSoft.Reporting.Components.ReportSlot() {Me.Historial, Me.FlujoDetalle, Me.FlujoResumen})
        '
        'Historial
        '
        Me.Historial.DocumentStream = resources.GetString("Historial.DocumentStream")
        Me.Historial.ReportName = "Historial"
        Me.Historial.ReportScriptType = GetType(PerpetuumSoft.Reporting.Rendering.ReportScriptBase)
        '
        'FlujoDetalle
        '
        Me.FlujoDetalle.DocumentStream = resources.GetString("FlujoDetalle.DocumentStream")
        Me.FlujoDetalle.ReportName = "FlujoDetalle"
        Me.FlujoDetalle.ReportScriptType = GetType(PerpetuumSoft.Reporting.Rendering.ReportScriptBase)
        '
        'FlujoResumen
        '
        Me.FlujoResumen.DocumentStream = resources.GetString("FlujoResumen.DocumentStream")
        Me.FlujoResumen.ReportName = "FlujoResumen"
        Me.FlujoResumen.ReportScriptType = GetType(PerpetuumSoft.Reporting.Rendering.ReportScriptBase)
        '
        'tlpGeneral
        '
        Me.tlpGeneral.ColumnCount = 1
        Me.tlpGeneral.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpGeneral.Controls.Add(Me.tlpListas, 0, 1)
        Me.tlpGeneral.Controls.Add(Me.pnlTop, 0, 0)
        Me.tlpGeneral.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpGeneral.Location = New System.Drawing.Point(0, 25)
        Me.tlpGeneral.Name = "tlpGeneral"
        Me.tlpGeneral.RowCount = 2
        Me.tlpGeneral.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 138.0!))
        Me.tlpGeneral.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpGeneral.Size = New System.Drawing.Size(1064, 574)
        Me.tlpGeneral.TabIndex = 0
        '
        'tlpListas
        '
        Me.tlpListas.ColumnCount = 2
        Me.tlpListas.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpListas.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpListas.Controls.Add(Me.dgvEgresos, 0, 0)
        Me.tlpListas.Controls.Add(Me.dgvIngresos, 0, 0)
        Me.tlpListas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpListas.Location = New System.Drawing.Point(3, 141)
        Me.tlpListas.Name = "tlpListas"
        Me.tlpListas.RowCount = 1
        Me.tlpListas.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpListas.Size = New System.Drawing.Size(1058, 430)
        Me.tlpListas.TabIndex = 1
        '
        'dgvEgresos
        '
        Me.dgvEgresos.AllowUserToAddRows = False
        Me.dgvEgresos.AllowUserToDeleteRows = False
        Me.dgvEgresos.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.White
        Me.dgvEgresos.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvEgresos.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgvEgresos.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dgvEgresos.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgvEgresos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvEgresos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvEgresos.Location = New System.Drawing.Point(532, 3)
        Me.dgvEgresos.Name = "dgvEgresos"
        Me.dgvEgresos.ReadOnly = True
        Me.dgvEgresos.RowHeadersVisible = False
        Me.dgvEgresos.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvEgresos.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvEgresos.ShowCellErrors = False
        Me.dgvEgresos.ShowEditingIcon = False
        Me.dgvEgresos.ShowRowErrors = False
        Me.dgvEgresos.Size = New System.Drawing.Size(523, 424)
        Me.dgvEgresos.StandardTab = True
        Me.dgvEgresos.TabIndex = 1
        '
        'dgvIngresos
        '
        Me.dgvIngresos.AllowUserToAddRows = False
        Me.dgvIngresos.AllowUserToDeleteRows = False
        Me.dgvIngresos.AllowUserToResizeRows = False
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.White
        Me.dgvIngresos.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle2
        Me.dgvIngresos.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgvIngresos.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dgvIngresos.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgvIngresos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvIngresos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvIngresos.Location = New System.Drawing.Point(3, 3)
        Me.dgvIngresos.Name = "dgvIngresos"
        Me.dgvIngresos.ReadOnly = True
        Me.dgvIngresos.RowHeadersVisible = False
        Me.dgvIngresos.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvIngresos.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvIngresos.ShowCellErrors = False
        Me.dgvIngresos.ShowEditingIcon = False
        Me.dgvIngresos.ShowRowErrors = False
        Me.dgvIngresos.Size = New System.Drawing.Size(523, 424)
        Me.dgvIngresos.StandardTab = True
        Me.dgvIngresos.TabIndex = 0
        '
        'pnlTop
        '
        Me.pnlTop.Controls.Add(Me.GroupBox1)
        Me.pnlTop.Controls.Add(Me.GroupBox2)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTop.Location = New System.Drawing.Point(3, 3)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(1058, 132)
        Me.pnlTop.TabIndex = 0
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblSaldo)
        Me.GroupBox1.Controls.Add(Me.LabelSaldo)
        Me.GroupBox1.Controls.Add(Me.lblEgresos)
        Me.GroupBox1.Controls.Add(Me.lblIngresos)
        Me.GroupBox1.Controls.Add(Me.LabelEgresos)
        Me.GroupBox1.Controls.Add(Me.LabelIngresos)
        Me.GroupBox1.Controls.Add(Me.lblInicial)
        Me.GroupBox1.Controls.Add(Me.LabelInicial)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox1.Location = New System.Drawing.Point(457, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(601, 132)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Resumen"
        '
        'lblSaldo
        '
        Me.lblSaldo.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSaldo.Location = New System.Drawing.Point(309, 39)
        Me.lblSaldo.Name = "lblSaldo"
        Me.lblSaldo.Size = New System.Drawing.Size(136, 20)
        Me.lblSaldo.TabIndex = 13
        Me.lblSaldo.Text = "0.00"
        '
        'LabelSaldo
        '
        Me.LabelSaldo.AutoSize = True
        Me.LabelSaldo.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSaldo.Location = New System.Drawing.Point(249, 39)
        Me.LabelSaldo.Name = "LabelSaldo"
        Me.LabelSaldo.Size = New System.Drawing.Size(54, 20)
        Me.LabelSaldo.TabIndex = 12
        Me.LabelSaldo.Text = "Saldo:"
        '
        'lblEgresos
        '
        Me.lblEgresos.Location = New System.Drawing.Point(106, 60)
        Me.lblEgresos.Name = "lblEgresos"
        Me.lblEgresos.Size = New System.Drawing.Size(123, 13)
        Me.lblEgresos.TabIndex = 11
        Me.lblEgresos.Text = "0.00"
        Me.lblEgresos.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblIngresos
        '
        Me.lblIngresos.Location = New System.Drawing.Point(106, 44)
        Me.lblIngresos.Name = "lblIngresos"
        Me.lblIngresos.Size = New System.Drawing.Size(123, 13)
        Me.lblIngresos.TabIndex = 10
        Me.lblIngresos.Text = "0.00"
        Me.lblIngresos.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LabelEgresos
        '
        Me.LabelEgresos.AutoSize = True
        Me.LabelEgresos.Location = New System.Drawing.Point(34, 60)
        Me.LabelEgresos.Name = "LabelEgresos"
        Me.LabelEgresos.Size = New System.Drawing.Size(48, 13)
        Me.LabelEgresos.TabIndex = 9
        Me.LabelEgresos.Text = "Egresos:"
        '
        'LabelIngresos
        '
        Me.LabelIngresos.AutoSize = True
        Me.LabelIngresos.Location = New System.Drawing.Point(34, 44)
        Me.LabelIngresos.Name = "LabelIngresos"
        Me.LabelIngresos.Size = New System.Drawing.Size(50, 13)
        Me.LabelIngresos.TabIndex = 8
        Me.LabelIngresos.Text = "Ingresos:"
        '
        'lblInicial
        '
        Me.lblInicial.Location = New System.Drawing.Point(106, 28)
        Me.lblInicial.Name = "lblInicial"
        Me.lblInicial.Size = New System.Drawing.Size(123, 13)
        Me.lblInicial.TabIndex = 7
        Me.lblInicial.Text = "0.00"
        Me.lblInicial.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LabelInicial
        '
        Me.LabelInicial.AutoSize = True
        Me.LabelInicial.Location = New System.Drawing.Point(34, 28)
        Me.LabelInicial.Name = "LabelInicial"
        Me.LabelInicial.Size = New System.Drawing.Size(37, 13)
        Me.LabelInicial.TabIndex = 6
        Me.LabelInicial.Text = "Inicial:"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.btnPartida)
        Me.GroupBox2.Controls.Add(Me.btnDoc)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.txtBuscar)
        Me.GroupBox2.Controls.Add(Me.lblAl)
        Me.GroupBox2.Controls.Add(Me.lblDel)
        Me.GroupBox2.Controls.Add(Me.dtAl)
        Me.GroupBox2.Controls.Add(Me.dtDel)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Left
        Me.GroupBox2.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(457, 132)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Ver Movimientos"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(44, 51)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(122, 26)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "Filtrar por Número, Nombre o Descripción:"
        '
        'txtBuscar
        '
        Me.txtBuscar.Location = New System.Drawing.Point(172, 57)
        Me.txtBuscar.Name = "txtBuscar"
        Me.txtBuscar.Size = New System.Drawing.Size(117, 20)
        Me.txtBuscar.TabIndex = 2
        '
        'lblAl
        '
        Me.lblAl.AutoSize = True
        Me.lblAl.Location = New System.Drawing.Point(172, 28)
        Me.lblAl.Name = "lblAl"
        Me.lblAl.Size = New System.Drawing.Size(18, 13)
        Me.lblAl.TabIndex = 7
        Me.lblAl.Text = "al:"
        '
        'lblDel
        '
        Me.lblDel.AutoSize = True
        Me.lblDel.Location = New System.Drawing.Point(44, 28)
        Me.lblDel.Name = "lblDel"
        Me.lblDel.Size = New System.Drawing.Size(26, 13)
        Me.lblDel.TabIndex = 6
        Me.lblDel.Text = "Del:"
        '
        'dtAl
        '
        Me.dtAl.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtAl.Location = New System.Drawing.Point(196, 24)
        Me.dtAl.Name = "dtAl"
        Me.dtAl.Size = New System.Drawing.Size(93, 20)
        Me.dtAl.TabIndex = 1
        '
        'dtDel
        '
        Me.dtDel.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtDel.Location = New System.Drawing.Point(76, 24)
        Me.dtDel.Name = "dtDel"
        Me.dtDel.Size = New System.Drawing.Size(90, 20)
        Me.dtDel.TabIndex = 0
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 599)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(1064, 22)
        Me.StatusStrip1.TabIndex = 2
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.HistorialToolStripMenuItem, Me.SelecciónToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.MenuStrip1.Size = New System.Drawing.Size(1064, 25)
        Me.MenuStrip1.TabIndex = 3
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'HistorialToolStripMenuItem
        '
        Me.HistorialToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ImprimirToolStripMenuItem, Me.ImprimirDetalleFlujoToolStripMenuItem, Me.ImprimirResumenFlujoToolStripMenuItem, Me.ToolStripSeparator1, Me.TransaccionesSeleccionadasToolStripMenuItem})
        Me.HistorialToolStripMenuItem.Name = "HistorialToolStripMenuItem"
        Me.HistorialToolStripMenuItem.Size = New System.Drawing.Size(69, 21)
        Me.HistorialToolStripMenuItem.Text = "&Imprimir"
        '
        'ImprimirToolStripMenuItem
        '
        Me.ImprimirToolStripMenuItem.Name = "ImprimirToolStripMenuItem"
        Me.ImprimirToolStripMenuItem.Size = New System.Drawing.Size(246, 22)
        Me.ImprimirToolStripMenuItem.Text = "&Movimiento"
        '
        'ImprimirDetalleFlujoToolStripMenuItem
        '
        Me.ImprimirDetalleFlujoToolStripMenuItem.Name = "ImprimirDetalleFlujoToolStripMenuItem"
        Me.ImprimirDetalleFlujoToolStripMenuItem.Size = New System.Drawing.Size(246, 22)
        Me.ImprimirDetalleFlujoToolStripMenuItem.Text = "&Detalle Flujo por Categoría"
        '
        'ImprimirResumenFlujoToolStripMenuItem
        '
        Me.ImprimirResumenFlujoToolStripMenuItem.Name = "ImprimirResumenFlujoToolStripMenuItem"
        Me.ImprimirResumenFlujoToolStripMenuItem.Size = New System.Drawing.Size(246, 22)
        Me.ImprimirResumenFlujoToolStripMenuItem.Text = "&Resumen Flujo por Categoría"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(243, 6)
        '
        'TransaccionesSeleccionadasToolStripMenuItem
        '
        Me.TransaccionesSeleccionadasToolStripMenuItem.Name = "TransaccionesSeleccionadasToolStripMenuItem"
        Me.TransaccionesSeleccionadasToolStripMenuItem.Size = New System.Drawing.Size(246, 22)
        Me.TransaccionesSeleccionadasToolStripMenuItem.Text = "Transacciones Seleccionadas"
        '
        'SelecciónToolStripMenuItem
        '
        Me.SelecciónToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.QuitarConciliadoToolStripMenuItem, Me.CategorizarToolStripMenuItem, Me.ImprimirToolStripMenuItem1})
        Me.SelecciónToolStripMenuItem.Name = "SelecciónToolStripMenuItem"
        Me.SelecciónToolStripMenuItem.Size = New System.Drawing.Size(74, 21)
        Me.SelecciónToolStripMenuItem.Text = "Selección"
        '
        'QuitarConciliadoToolStripMenuItem
        '
        Me.QuitarConciliadoToolStripMenuItem.Name = "QuitarConciliadoToolStripMenuItem"
        Me.QuitarConciliadoToolStripMenuItem.Size = New System.Drawing.Size(212, 22)
        Me.QuitarConciliadoToolStripMenuItem.Text = "Poner/quitar conciliado"
        '
        'CategorizarToolStripMenuItem
        '
        Me.CategorizarToolStripMenuItem.Name = "CategorizarToolStripMenuItem"
        Me.CategorizarToolStripMenuItem.Size = New System.Drawing.Size(212, 22)
        Me.CategorizarToolStripMenuItem.Text = "Categorizar"
        '
        'ImprimirToolStripMenuItem1
        '
        Me.ImprimirToolStripMenuItem1.Name = "ImprimirToolStripMenuItem1"
        Me.ImprimirToolStripMenuItem1.Size = New System.Drawing.Size(212, 22)
        Me.ImprimirToolStripMenuItem1.Text = "Imprimir"
        '
        'btnPartida
        '
        Me.btnPartida.Location = New System.Drawing.Point(174, 89)
        Me.btnPartida.Name = "btnPartida"
        Me.btnPartida.Size = New System.Drawing.Size(121, 33)
        Me.btnPartida.TabIndex = 15
        Me.btnPartida.Text = "Abrir &Partida (F2)"
        Me.btnPartida.UseVisualStyleBackColor = True
        '
        'btnDoc
        '
        Me.btnDoc.Location = New System.Drawing.Point(47, 89)
        Me.btnDoc.Name = "btnDoc"
        Me.btnDoc.Size = New System.Drawing.Size(121, 33)
        Me.btnDoc.TabIndex = 16
        Me.btnDoc.Text = "Abrir &Documento (F1)"
        Me.btnDoc.UseVisualStyleBackColor = True
        '
        'HistorialCuentaBancaria
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1064, 621)
        Me.Controls.Add(Me.tlpGeneral)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "HistorialCuentaBancaria"
        Me.Text = "HistorialProducto"
        Me.tlpGeneral.ResumeLayout(False)
        Me.tlpListas.ResumeLayout(False)
        CType(Me.dgvEgresos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvIngresos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTop.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents tlpGeneral As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents tlpListas As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents dgvEgresos As System.Windows.Forms.DataGridView
    Friend WithEvents dgvIngresos As System.Windows.Forms.DataGridView
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblSaldo As System.Windows.Forms.Label
    Friend WithEvents LabelSaldo As System.Windows.Forms.Label
    Friend WithEvents lblEgresos As System.Windows.Forms.Label
    Friend WithEvents lblIngresos As System.Windows.Forms.Label
    Friend WithEvents LabelEgresos As System.Windows.Forms.Label
    Friend WithEvents LabelIngresos As System.Windows.Forms.Label
    Friend WithEvents lblInicial As System.Windows.Forms.Label
    Friend WithEvents LabelInicial As System.Windows.Forms.Label
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents lblAl As System.Windows.Forms.Label
    Friend WithEvents lblDel As System.Windows.Forms.Label
    Friend WithEvents dtAl As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtDel As System.Windows.Forms.DateTimePicker
    Friend WithEvents ReportManager1 As PerpetuumSoft.Reporting.Components.ReportManager
    Friend WithEvents Historial As PerpetuumSoft.Reporting.Components.InlineReportSlot
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents HistorialToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImprimirToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtBuscar As System.Windows.Forms.TextBox
    Friend WithEvents ImprimirDetalleFlujoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImprimirResumenFlujoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FlujoDetalle As PerpetuumSoft.Reporting.Components.InlineReportSlot
    Friend WithEvents FlujoResumen As PerpetuumSoft.Reporting.Components.InlineReportSlot
    Friend WithEvents SelecciónToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents QuitarConciliadoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CategorizarToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TransaccionesSeleccionadasToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImprimirToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnPartida As System.Windows.Forms.Button
    Friend WithEvents btnDoc As System.Windows.Forms.Button
End Class
End Namespace
