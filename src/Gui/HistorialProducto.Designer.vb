Namespace Gui
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class HistorialProducto
    Inherits System.Windows.Forms.Form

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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Historial = New PerpetuumSoft.Reporting.Components.InlineReportSlot(Me.components)
        Me.ReportManager1 = New PerpetuumSoft.Reporting.Components.ReportManager(Me.components)
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.HistorialToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ActualizarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImprimirToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.pnlTop = New System.Windows.Forms.Panel()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.lblDel = New System.Windows.Forms.Label()
        Me.lblAl = New System.Windows.Forms.Label()
        Me.lblBodega = New System.Windows.Forms.Label()
        Me.dtDel = New System.Windows.Forms.DateTimePicker()
        Me.dtAl = New System.Windows.Forms.DateTimePicker()
        Me.cbbBodega = New System.Windows.Forms.ComboBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.LabelInicial = New System.Windows.Forms.Label()
        Me.lblInicial = New System.Windows.Forms.Label()
        Me.LabelIngresos = New System.Windows.Forms.Label()
        Me.lblIngresos = New System.Windows.Forms.Label()
        Me.LabelEgresos = New System.Windows.Forms.Label()
        Me.lblEgresos = New System.Windows.Forms.Label()
        Me.LabelSaldo = New System.Windows.Forms.Label()
        Me.lblSaldo = New System.Windows.Forms.Label()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.grpIngresos = New System.Windows.Forms.GroupBox()
        Me.dgvIngresos = New System.Windows.Forms.DataGridView()
        Me.grpEgresos = New System.Windows.Forms.GroupBox()
        Me.dgvEgresos = New System.Windows.Forms.DataGridView()
        Me.MenuStrip1.SuspendLayout()
        Me.pnlTop.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.grpIngresos.SuspendLayout()
        CType(Me.dgvIngresos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpEgresos.SuspendLayout()
        CType(Me.dgvEgresos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Historial
        '
        CType(Me.Historial, PerpetuumSoft.Reporting.Components.ReportSlot).ReportName = "Historial"
        '
        'ReportManager1
        '
        Me.ReportManager1.DataSources = New PerpetuumSoft.Reporting.Components.ObjectPointerCollection(New String() {}, New Object() {})
        Me.ReportManager1.OwnerForm = Me
        Me.ReportManager1.Reports.AddRange(New PerpetuumSoft.Reporting.Components.ReportSlot() {Me.Historial})
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.HistorialToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.MenuStrip1.Size = New System.Drawing.Size(814, 24)
        Me.MenuStrip1.TabIndex = 3
        '
        'HistorialToolStripMenuItem
        '
        Me.HistorialToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ActualizarToolStripMenuItem, Me.ImprimirToolStripMenuItem})
        Me.HistorialToolStripMenuItem.Name = "HistorialToolStripMenuItem"
        Me.HistorialToolStripMenuItem.Text = "Historial"
        '
        'ActualizarToolStripMenuItem
        '
        Me.ActualizarToolStripMenuItem.Name = "ActualizarToolStripMenuItem"
        Me.ActualizarToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F5
        Me.ActualizarToolStripMenuItem.Text = "Actualizar"
        '
        'ImprimirToolStripMenuItem
        '
        Me.ImprimirToolStripMenuItem.Name = "ImprimirToolStripMenuItem"
        Me.ImprimirToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.ImprimirToolStripMenuItem.Text = "Imprimir"
        '
        'pnlTop
        '
        Me.pnlTop.Controls.Add(Me.GroupBox1)
        Me.pnlTop.Controls.Add(Me.GroupBox2)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Location = New System.Drawing.Point(0, 24)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(814, 96)
        Me.pnlTop.TabIndex = 0
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.lblDel)
        Me.GroupBox2.Controls.Add(Me.dtDel)
        Me.GroupBox2.Controls.Add(Me.lblAl)
        Me.GroupBox2.Controls.Add(Me.dtAl)
        Me.GroupBox2.Controls.Add(Me.lblBodega)
        Me.GroupBox2.Controls.Add(Me.cbbBodega)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Left
        Me.GroupBox2.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(330, 96)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Ver Movimientos"
        '
        'lblDel
        '
        Me.lblDel.AutoSize = True
        Me.lblDel.Location = New System.Drawing.Point(12, 24)
        Me.lblDel.Name = "lblDel"
        Me.lblDel.Text = "Del:"
        '
        'dtDel
        '
        Me.dtDel.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtDel.Location = New System.Drawing.Point(60, 20)
        Me.dtDel.Name = "dtDel"
        Me.dtDel.Size = New System.Drawing.Size(93, 20)
        Me.dtDel.TabIndex = 0
        '
        'lblAl
        '
        Me.lblAl.AutoSize = True
        Me.lblAl.Location = New System.Drawing.Point(170, 24)
        Me.lblAl.Name = "lblAl"
        Me.lblAl.Text = "al:"
        '
        'dtAl
        '
        Me.dtAl.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtAl.Location = New System.Drawing.Point(200, 20)
        Me.dtAl.Name = "dtAl"
        Me.dtAl.Size = New System.Drawing.Size(93, 20)
        Me.dtAl.TabIndex = 1
        '
        'lblBodega
        '
        Me.lblBodega.AutoSize = True
        Me.lblBodega.Location = New System.Drawing.Point(12, 58)
        Me.lblBodega.Name = "lblBodega"
        Me.lblBodega.Text = "Bodega:"
        '
        'cbbBodega
        '
        Me.cbbBodega.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbBodega.FormattingEnabled = True
        Me.cbbBodega.Location = New System.Drawing.Point(60, 54)
        Me.cbbBodega.Name = "cbbBodega"
        Me.cbbBodega.Size = New System.Drawing.Size(233, 21)
        Me.cbbBodega.TabIndex = 2
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.LabelInicial)
        Me.GroupBox1.Controls.Add(Me.lblInicial)
        Me.GroupBox1.Controls.Add(Me.LabelIngresos)
        Me.GroupBox1.Controls.Add(Me.lblIngresos)
        Me.GroupBox1.Controls.Add(Me.LabelEgresos)
        Me.GroupBox1.Controls.Add(Me.lblEgresos)
        Me.GroupBox1.Controls.Add(Me.LabelSaldo)
        Me.GroupBox1.Controls.Add(Me.lblSaldo)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox1.Location = New System.Drawing.Point(330, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(484, 96)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Resumen"
        '
        'LabelInicial
        '
        Me.LabelInicial.AutoSize = True
        Me.LabelInicial.Location = New System.Drawing.Point(20, 24)
        Me.LabelInicial.Name = "LabelInicial"
        Me.LabelInicial.Text = "Inicial:"
        '
        'lblInicial
        '
        Me.lblInicial.Location = New System.Drawing.Point(80, 24)
        Me.lblInicial.Name = "lblInicial"
        Me.lblInicial.Size = New System.Drawing.Size(70, 13)
        Me.lblInicial.Text = "0"
        Me.lblInicial.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LabelIngresos
        '
        Me.LabelIngresos.AutoSize = True
        Me.LabelIngresos.Location = New System.Drawing.Point(20, 44)
        Me.LabelIngresos.Name = "LabelIngresos"
        Me.LabelIngresos.Text = "Ingresos:"
        '
        'lblIngresos
        '
        Me.lblIngresos.Location = New System.Drawing.Point(80, 44)
        Me.lblIngresos.Name = "lblIngresos"
        Me.lblIngresos.Size = New System.Drawing.Size(70, 13)
        Me.lblIngresos.Text = "0"
        Me.lblIngresos.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LabelEgresos
        '
        Me.LabelEgresos.AutoSize = True
        Me.LabelEgresos.Location = New System.Drawing.Point(20, 64)
        Me.LabelEgresos.Name = "LabelEgresos"
        Me.LabelEgresos.Text = "Egresos:"
        '
        'lblEgresos
        '
        Me.lblEgresos.Location = New System.Drawing.Point(80, 64)
        Me.lblEgresos.Name = "lblEgresos"
        Me.lblEgresos.Size = New System.Drawing.Size(70, 13)
        Me.lblEgresos.Text = "0"
        Me.lblEgresos.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LabelSaldo
        '
        Me.LabelSaldo.AutoSize = True
        Me.LabelSaldo.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.LabelSaldo.Location = New System.Drawing.Point(200, 40)
        Me.LabelSaldo.Name = "LabelSaldo"
        Me.LabelSaldo.Text = "En Bodega:"
        '
        'lblSaldo
        '
        Me.lblSaldo.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.lblSaldo.Location = New System.Drawing.Point(300, 40)
        Me.lblSaldo.Name = "lblSaldo"
        Me.lblSaldo.Size = New System.Drawing.Size(100, 20)
        Me.lblSaldo.Text = "0"
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 120)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Panel1.Controls.Add(Me.grpIngresos)
        Me.SplitContainer1.Panel2.Controls.Add(Me.grpEgresos)
        Me.SplitContainer1.Size = New System.Drawing.Size(814, 437)
        Me.SplitContainer1.SplitterDistance = 405
        Me.SplitContainer1.TabIndex = 1
        '
        'grpIngresos
        '
        Me.grpIngresos.Controls.Add(Me.dgvIngresos)
        Me.grpIngresos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpIngresos.Name = "grpIngresos"
        Me.grpIngresos.TabStop = False
        Me.grpIngresos.Text = "Ingresos"
        '
        'dgvIngresos
        '
        Me.dgvIngresos.AllowUserToAddRows = False
        Me.dgvIngresos.AllowUserToDeleteRows = False
        Me.dgvIngresos.AllowUserToResizeRows = False
        Me.dgvIngresos.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgvIngresos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvIngresos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvIngresos.Name = "dgvIngresos"
        Me.dgvIngresos.ReadOnly = True
        Me.dgvIngresos.RowHeadersVisible = False
        Me.dgvIngresos.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvIngresos.TabIndex = 0
        '
        'grpEgresos
        '
        Me.grpEgresos.Controls.Add(Me.dgvEgresos)
        Me.grpEgresos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpEgresos.Name = "grpEgresos"
        Me.grpEgresos.TabStop = False
        Me.grpEgresos.Text = "Egresos"
        '
        'dgvEgresos
        '
        Me.dgvEgresos.AllowUserToAddRows = False
        Me.dgvEgresos.AllowUserToDeleteRows = False
        Me.dgvEgresos.AllowUserToResizeRows = False
        Me.dgvEgresos.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgvEgresos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvEgresos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvEgresos.Name = "dgvEgresos"
        Me.dgvEgresos.ReadOnly = True
        Me.dgvEgresos.RowHeadersVisible = False
        Me.dgvEgresos.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvEgresos.TabIndex = 0
        '
        'HistorialProducto
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(814, 557)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.pnlTop)
        Me.Controls.Add(Me.MenuStrip1)
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "HistorialProducto"
        Me.Text = "HistorialProducto"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.pnlTop.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.grpIngresos.ResumeLayout(False)
        CType(Me.dgvIngresos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpEgresos.ResumeLayout(False)
        CType(Me.dgvEgresos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Historial As PerpetuumSoft.Reporting.Components.InlineReportSlot
    Friend WithEvents ReportManager1 As PerpetuumSoft.Reporting.Components.ReportManager
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents HistorialToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ActualizarToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImprimirToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents lblDel As System.Windows.Forms.Label
    Friend WithEvents lblAl As System.Windows.Forms.Label
    Friend WithEvents lblBodega As System.Windows.Forms.Label
    Friend WithEvents dtDel As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtAl As System.Windows.Forms.DateTimePicker
    Friend WithEvents cbbBodega As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents LabelInicial As System.Windows.Forms.Label
    Friend WithEvents lblInicial As System.Windows.Forms.Label
    Friend WithEvents LabelIngresos As System.Windows.Forms.Label
    Friend WithEvents lblIngresos As System.Windows.Forms.Label
    Friend WithEvents LabelEgresos As System.Windows.Forms.Label
    Friend WithEvents lblEgresos As System.Windows.Forms.Label
    Friend WithEvents LabelSaldo As System.Windows.Forms.Label
    Friend WithEvents lblSaldo As System.Windows.Forms.Label
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents grpIngresos As System.Windows.Forms.GroupBox
    Friend WithEvents dgvIngresos As System.Windows.Forms.DataGridView
    Friend WithEvents grpEgresos As System.Windows.Forms.GroupBox
    Friend WithEvents dgvEgresos As System.Windows.Forms.DataGridView
End Class
End Namespace
