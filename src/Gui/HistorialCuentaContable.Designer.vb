Namespace Gui
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class HistorialCuentaContable
    Inherits Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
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

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(HistorialCuentaContable))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.ReportManager1 = New PerpetuumSoft.Reporting.Components.ReportManager(Me.components)
        Me.Historial = New PerpetuumSoft.Reporting.Components.InlineReportSlot(Me.components)
        Me.tlpGeneral = New System.Windows.Forms.TableLayoutPanel()
        Me.tlpListas = New System.Windows.Forms.TableLayoutPanel()
        Me.dgvHaber = New System.Windows.Forms.DataGridView()
        Me.dgvDebe = New System.Windows.Forms.DataGridView()
        Me.pnlTop = New System.Windows.Forms.Panel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lblSaldo = New DORSANIA.General.Controles.LabelFormato()
        Me.LabelSaldo = New System.Windows.Forms.Label()
        Me.lblHaber = New DORSANIA.General.Controles.LabelFormato()
        Me.lblDebe = New DORSANIA.General.Controles.LabelFormato()
        Me.LabelEgresos = New System.Windows.Forms.Label()
        Me.LabelIngresos = New System.Windows.Forms.Label()
        Me.lblInicial = New DORSANIA.General.Controles.LabelFormato()
        Me.LabelInicial = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cbbEscenario = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cbbTipo = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtBuscar = New System.Windows.Forms.TextBox()
        Me.lblAl = New System.Windows.Forms.Label()
        Me.lblDel = New System.Windows.Forms.Label()
        Me.dtAl = New System.Windows.Forms.DateTimePicker()
        Me.dtDel = New System.Windows.Forms.DateTimePicker()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.lblSubtotalDebe = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblSubtotalHaber = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblSaldoSubtotal = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblTotalSeleccion = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ImprimirToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.MayorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnDoc = New System.Windows.Forms.Button()
        Me.btnPartida = New System.Windows.Forms.Button()
        Me.tlpGeneral.SuspendLayout()
        Me.tlpListas.SuspendLayout()
        CType(Me.dgvHaber, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvDebe, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTop.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ReportManager1
        '
        Me.ReportManager1.DataSources = New PerpetuumSoft.Reporting.Components.ObjectPointerCollection(New String(-1) {}, New Object(-1) {})
        Me.ReportManager1.OwnerForm = Me
        Me.ReportManager1.Reports.AddRange(New PerpetuumSoft.Reporting.Components.ReportSlot() {Me.Historial})
        '
        'Historial
        '
        Me.Historial.DocumentStream = resources.GetString("Historial.DocumentStream")
        Me.Historial.ReportName = "Historial"
        Me.Historial.ReportScriptType = GetType(PerpetuumSoft.Reporting.Rendering.ReportScriptBase)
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
        Me.tlpGeneral.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 140.0!))
        Me.tlpGeneral.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpGeneral.Size = New System.Drawing.Size(934, 549)
        Me.tlpGeneral.TabIndex = 0
        '
        'tlpListas
        '
        Me.tlpListas.ColumnCount = 2
        Me.tlpListas.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpListas.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpListas.Controls.Add(Me.dgvHaber, 1, 0)
        Me.tlpListas.Controls.Add(Me.dgvDebe, 0, 0)
        Me.tlpListas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpListas.Location = New System.Drawing.Point(3, 143)
        Me.tlpListas.Name = "tlpListas"
        Me.tlpListas.RowCount = 1
        Me.tlpListas.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpListas.Size = New System.Drawing.Size(928, 403)
        Me.tlpListas.TabIndex = 1
        '
        'dgvHaber
        '
        Me.dgvHaber.AllowUserToAddRows = False
        Me.dgvHaber.AllowUserToDeleteRows = False
        Me.dgvHaber.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.White
        Me.dgvHaber.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvHaber.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgvHaber.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dgvHaber.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgvHaber.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvHaber.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvHaber.Location = New System.Drawing.Point(467, 3)
        Me.dgvHaber.Name = "dgvHaber"
        Me.dgvHaber.ReadOnly = True
        Me.dgvHaber.RowHeadersVisible = False
        Me.dgvHaber.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvHaber.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvHaber.ShowCellErrors = False
        Me.dgvHaber.ShowEditingIcon = False
        Me.dgvHaber.ShowRowErrors = False
        Me.dgvHaber.Size = New System.Drawing.Size(458, 397)
        Me.dgvHaber.StandardTab = True
        Me.dgvHaber.TabIndex = 1
        '
        'dgvDebe
        '
        Me.dgvDebe.AllowUserToAddRows = False
        Me.dgvDebe.AllowUserToDeleteRows = False
        Me.dgvDebe.AllowUserToResizeRows = False
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.White
        Me.dgvDebe.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle2
        Me.dgvDebe.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgvDebe.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dgvDebe.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgvDebe.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvDebe.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvDebe.Location = New System.Drawing.Point(3, 3)
        Me.dgvDebe.Name = "dgvDebe"
        Me.dgvDebe.ReadOnly = True
        Me.dgvDebe.RowHeadersVisible = False
        Me.dgvDebe.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvDebe.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvDebe.ShowCellErrors = False
        Me.dgvDebe.ShowEditingIcon = False
        Me.dgvDebe.ShowRowErrors = False
        Me.dgvDebe.Size = New System.Drawing.Size(458, 397)
        Me.dgvDebe.StandardTab = True
        Me.dgvDebe.TabIndex = 0
        '
        'pnlTop
        '
        Me.pnlTop.Controls.Add(Me.GroupBox1)
        Me.pnlTop.Controls.Add(Me.GroupBox2)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTop.Location = New System.Drawing.Point(3, 3)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(928, 134)
        Me.pnlTop.TabIndex = 0
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblSaldo)
        Me.GroupBox1.Controls.Add(Me.LabelSaldo)
        Me.GroupBox1.Controls.Add(Me.lblHaber)
        Me.GroupBox1.Controls.Add(Me.lblDebe)
        Me.GroupBox1.Controls.Add(Me.LabelEgresos)
        Me.GroupBox1.Controls.Add(Me.LabelIngresos)
        Me.GroupBox1.Controls.Add(Me.lblInicial)
        Me.GroupBox1.Controls.Add(Me.LabelInicial)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox1.Location = New System.Drawing.Point(530, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(398, 134)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Resumen"
        '
        'lblSaldo
        '
        Me.lblSaldo.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSaldo.Location = New System.Drawing.Point(236, 43)
        Me.lblSaldo.Name = "lblSaldo"
        Me.lblSaldo.Size = New System.Drawing.Size(136, 20)
        Me.lblSaldo.TabIndex = 13
        Me.lblSaldo.Text = "0.00"
        '
        'LabelSaldo
        '
        Me.LabelSaldo.AutoSize = True
        Me.LabelSaldo.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSaldo.Location = New System.Drawing.Point(226, 23)
        Me.LabelSaldo.Name = "LabelSaldo"
        Me.LabelSaldo.Size = New System.Drawing.Size(54, 20)
        Me.LabelSaldo.TabIndex = 12
        Me.LabelSaldo.Text = "Saldo:"
        '
        'lblHaber
        '
        Me.lblHaber.Location = New System.Drawing.Point(86, 60)
        Me.lblHaber.Name = "lblHaber"
        Me.lblHaber.Size = New System.Drawing.Size(123, 13)
        Me.lblHaber.TabIndex = 11
        Me.lblHaber.Text = "0.00"
        Me.lblHaber.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblDebe
        '
        Me.lblDebe.Location = New System.Drawing.Point(86, 44)
        Me.lblDebe.Name = "lblDebe"
        Me.lblDebe.Size = New System.Drawing.Size(123, 13)
        Me.lblDebe.TabIndex = 10
        Me.lblDebe.Text = "0.00"
        Me.lblDebe.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LabelEgresos
        '
        Me.LabelEgresos.AutoSize = True
        Me.LabelEgresos.Location = New System.Drawing.Point(14, 60)
        Me.LabelEgresos.Name = "LabelEgresos"
        Me.LabelEgresos.Size = New System.Drawing.Size(39, 13)
        Me.LabelEgresos.TabIndex = 9
        Me.LabelEgresos.Text = "Haber:"
        '
        'LabelIngresos
        '
        Me.LabelIngresos.AutoSize = True
        Me.LabelIngresos.Location = New System.Drawing.Point(14, 44)
        Me.LabelIngresos.Name = "LabelIngresos"
        Me.LabelIngresos.Size = New System.Drawing.Size(36, 13)
        Me.LabelIngresos.TabIndex = 8
        Me.LabelIngresos.Text = "Debe:"
        '
        'lblInicial
        '
        Me.lblInicial.Location = New System.Drawing.Point(86, 28)
        Me.lblInicial.Name = "lblInicial"
        Me.lblInicial.Size = New System.Drawing.Size(123, 13)
        Me.lblInicial.TabIndex = 7
        Me.lblInicial.Text = "0.00"
        Me.lblInicial.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LabelInicial
        '
        Me.LabelInicial.AutoSize = True
        Me.LabelInicial.Location = New System.Drawing.Point(14, 28)
        Me.LabelInicial.Name = "LabelInicial"
        Me.LabelInicial.Size = New System.Drawing.Size(37, 13)
        Me.LabelInicial.TabIndex = 6
        Me.LabelInicial.Text = "Inicial:"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.btnPartida)
        Me.GroupBox2.Controls.Add(Me.btnDoc)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.cbbEscenario)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.cbbTipo)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.txtBuscar)
        Me.GroupBox2.Controls.Add(Me.lblAl)
        Me.GroupBox2.Controls.Add(Me.lblDel)
        Me.GroupBox2.Controls.Add(Me.dtAl)
        Me.GroupBox2.Controls.Add(Me.dtDel)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Left
        Me.GroupBox2.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(530, 134)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Ver Movimientos"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(256, 63)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(57, 13)
        Me.Label3.TabIndex = 13
        Me.Label3.Text = "Escenario:"
        '
        'cbbEscenario
        '
        Me.cbbEscenario.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbEscenario.FormattingEnabled = True
        Me.cbbEscenario.Location = New System.Drawing.Point(319, 60)
        Me.cbbEscenario.Name = "cbbEscenario"
        Me.cbbEscenario.Size = New System.Drawing.Size(205, 21)
        Me.cbbEscenario.TabIndex = 4
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(282, 28)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(31, 13)
        Me.Label2.TabIndex = 11
        Me.Label2.Text = "Tipo:"
        '
        'cbbTipo
        '
        Me.cbbTipo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbTipo.FormattingEnabled = True
        Me.cbbTipo.Location = New System.Drawing.Point(319, 25)
        Me.cbbTipo.Name = "cbbTipo"
        Me.cbbTipo.Size = New System.Drawing.Size(205, 21)
        Me.cbbTipo.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(20, 54)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(95, 26)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "Filtrar por Número o Descripción:"
        '
        'txtBuscar
        '
        Me.txtBuscar.Location = New System.Drawing.Point(121, 60)
        Me.txtBuscar.Name = "txtBuscar"
        Me.txtBuscar.Size = New System.Drawing.Size(117, 20)
        Me.txtBuscar.TabIndex = 3
        '
        'lblAl
        '
        Me.lblAl.AutoSize = True
        Me.lblAl.Location = New System.Drawing.Point(144, 28)
        Me.lblAl.Name = "lblAl"
        Me.lblAl.Size = New System.Drawing.Size(18, 13)
        Me.lblAl.TabIndex = 7
        Me.lblAl.Text = "al:"
        '
        'lblDel
        '
        Me.lblDel.AutoSize = True
        Me.lblDel.Location = New System.Drawing.Point(16, 28)
        Me.lblDel.Name = "lblDel"
        Me.lblDel.Size = New System.Drawing.Size(26, 13)
        Me.lblDel.TabIndex = 6
        Me.lblDel.Text = "Del:"
        '
        'dtAl
        '
        Me.dtAl.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtAl.Location = New System.Drawing.Point(168, 24)
        Me.dtAl.Name = "dtAl"
        Me.dtAl.Size = New System.Drawing.Size(93, 20)
        Me.dtAl.TabIndex = 1
        '
        'dtDel
        '
        Me.dtDel.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtDel.Location = New System.Drawing.Point(48, 24)
        Me.dtDel.Name = "dtDel"
        Me.dtDel.Size = New System.Drawing.Size(90, 20)
        Me.dtDel.TabIndex = 0
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblSubtotalDebe, Me.lblSubtotalHaber, Me.lblSaldoSubtotal, Me.lblTotalSeleccion})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 574)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(934, 22)
        Me.StatusStrip1.TabIndex = 2
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'lblSubtotalDebe
        '
        Me.lblSubtotalDebe.Name = "lblSubtotalDebe"
        Me.lblSubtotalDebe.Size = New System.Drawing.Size(102, 17)
        Me.lblSubtotalDebe.Text = "Total Debe: 0.00"
        '
        'lblSubtotalHaber
        '
        Me.lblSubtotalHaber.Name = "lblSubtotalHaber"
        Me.lblSubtotalHaber.Size = New System.Drawing.Size(107, 17)
        Me.lblSubtotalHaber.Text = "Total Haber: 0.00"
        '
        'lblSaldoSubtotal
        '
        Me.lblSaldoSubtotal.Name = "lblSaldoSubtotal"
        Me.lblSaldoSubtotal.Size = New System.Drawing.Size(72, 17)
        Me.lblSaldoSubtotal.Text = "Saldo: 0.00"
        '
        'lblTotalSeleccion
        '
        Me.lblTotalSeleccion.Name = "lblTotalSeleccion"
        Me.lblTotalSeleccion.Size = New System.Drawing.Size(125, 17)
        Me.lblTotalSeleccion.Text = "Total Selección: 0.00"
        '
        'ImprimirToolStripMenuItem
        '
        Me.ImprimirToolStripMenuItem.Name = "ImprimirToolStripMenuItem"
        Me.ImprimirToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.ImprimirToolStripMenuItem.Size = New System.Drawing.Size(169, 22)
        Me.ImprimirToolStripMenuItem.Text = "Imprimir"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MayorToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.MenuStrip1.Size = New System.Drawing.Size(934, 25)
        Me.MenuStrip1.TabIndex = 3
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'MayorToolStripMenuItem
        '
        Me.MayorToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ImprimirToolStripMenuItem})
        Me.MayorToolStripMenuItem.Name = "MayorToolStripMenuItem"
        Me.MayorToolStripMenuItem.Size = New System.Drawing.Size(58, 21)
        Me.MayorToolStripMenuItem.Text = "Mayor"
        '
        'btnDoc
        '
        Me.btnDoc.Location = New System.Drawing.Point(19, 95)
        Me.btnDoc.Name = "btnDoc"
        Me.btnDoc.Size = New System.Drawing.Size(121, 33)
        Me.btnDoc.TabIndex = 14
        Me.btnDoc.Text = "Abrir &Documento (F1)"
        Me.btnDoc.UseVisualStyleBackColor = True
        '
        'btnPartida
        '
        Me.btnPartida.Location = New System.Drawing.Point(146, 95)
        Me.btnPartida.Name = "btnPartida"
        Me.btnPartida.Size = New System.Drawing.Size(121, 33)
        Me.btnPartida.TabIndex = 14
        Me.btnPartida.Text = "Abrir &Partida (F2)"
        Me.btnPartida.UseVisualStyleBackColor = True
        '
        'HistorialCuentaContable
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(934, 596)
        Me.Controls.Add(Me.tlpGeneral)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "HistorialCuentaContable"
        Me.Text = "HistorialCuentaContable"
        Me.tlpGeneral.ResumeLayout(False)
        Me.tlpListas.ResumeLayout(False)
        CType(Me.dgvHaber, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvDebe, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTop.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents tlpGeneral As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents tlpListas As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents dgvHaber As System.Windows.Forms.DataGridView
    Friend WithEvents dgvDebe As System.Windows.Forms.DataGridView
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblSaldo As DORSANIA.General.Controles.LabelFormato
    Friend WithEvents LabelSaldo As System.Windows.Forms.Label
    Friend WithEvents lblHaber As DORSANIA.General.Controles.LabelFormato
    Friend WithEvents lblDebe As DORSANIA.General.Controles.LabelFormato
    Friend WithEvents LabelEgresos As System.Windows.Forms.Label
    Friend WithEvents LabelIngresos As System.Windows.Forms.Label
    Friend WithEvents lblInicial As DORSANIA.General.Controles.LabelFormato
    Friend WithEvents LabelInicial As System.Windows.Forms.Label
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents lblAl As System.Windows.Forms.Label
    Friend WithEvents lblDel As System.Windows.Forms.Label
    Friend WithEvents dtAl As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtDel As System.Windows.Forms.DateTimePicker
    Friend WithEvents ReportManager1 As PerpetuumSoft.Reporting.Components.ReportManager
    Friend WithEvents Historial As PerpetuumSoft.Reporting.Components.InlineReportSlot
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtBuscar As System.Windows.Forms.TextBox
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents MayorToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImprimirToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cbbTipo As System.Windows.Forms.ComboBox
    Friend WithEvents lblSubtotalDebe As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblSubtotalHaber As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblTotalSeleccion As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblSaldoSubtotal As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cbbEscenario As System.Windows.Forms.ComboBox
    Friend WithEvents btnPartida As System.Windows.Forms.Button
    Friend WithEvents btnDoc As System.Windows.Forms.Button
End Class
End Namespace
