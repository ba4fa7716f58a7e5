Namespace Gui
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CuentasContables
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
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CuentasContables))
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.labelDebeTexto = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblTotalDebe = New System.Windows.Forms.ToolStripStatusLabel()
        Me.labelHaberTexto = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblTotalHaber = New System.Windows.Forms.ToolStripStatusLabel()
        Me.labelDiferenciaTexto = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblDiferencia = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tlpListas = New System.Windows.Forms.TableLayoutPanel()
        Me.tlpGeneral = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.grSaldo = New System.Windows.Forms.GroupBox()
        Me.cbbEscenario = New System.Windows.Forms.ComboBox()
        Me.comboFechas = New System.Windows.Forms.ComboBox()
        Me.comboFiltro = New System.Windows.Forms.ComboBox()
        Me.dtFecha = New System.Windows.Forms.DateTimePicker()
        Me.grVer = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtBuscar = New System.Windows.Forms.TextBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.dgvLista = New System.Windows.Forms.DataGridView()
        Me.CuentasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditarCuentaContableToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VerMayorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImprimirToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.AsociacionesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NomenclaturaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.ReportesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EstructuraEstadoDeResultadosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PersonalizadosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReportManager1 = New PerpetuumSoft.Reporting.Components.ReportManager(Me.components)
        Me.aLaFecha = New PerpetuumSoft.Reporting.Components.InlineReportSlot(Me.components)
        Me.saldoIntermensual = New PerpetuumSoft.Reporting.Components.InlineReportSlot(Me.components)
        Me.saldoInteranual = New PerpetuumSoft.Reporting.Components.InlineReportSlot(Me.components)
        Me.balanceFecha = New PerpetuumSoft.Reporting.Components.InlineReportSlot(Me.components)
        Me.saldoTrimestral = New PerpetuumSoft.Reporting.Components.InlineReportSlot(Me.components)
        Me.StatusStrip1.SuspendLayout()
        Me.tlpGeneral.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.grSaldo.SuspendLayout()
        Me.grVer.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.dgvLista, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.labelDebeTexto, Me.lblTotalDebe, Me.labelHaberTexto, Me.lblTotalHaber, Me.labelDiferenciaTexto, Me.lblDiferencia})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 485)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(859, 22)
        Me.StatusStrip1.TabIndex = 2
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'labelDebeTexto
        '
        Me.labelDebeTexto.Name = "labelDebeTexto"
        Me.labelDebeTexto.Size = New System.Drawing.Size(65, 17)
        Me.labelDebeTexto.Text = "Total Debe:"
        '
        'lblTotalDebe
        '
        Me.lblTotalDebe.Name = "lblTotalDebe"
        Me.lblTotalDebe.Size = New System.Drawing.Size(37, 17)
        Me.lblTotalDebe.Text = "Q0.00"
        '
        'labelHaberTexto
        '
        Me.labelHaberTexto.Name = "labelHaberTexto"
        Me.labelHaberTexto.Size = New System.Drawing.Size(70, 17)
        Me.labelHaberTexto.Text = "Total Haber:"
        '
        'lblTotalHaber
        '
        Me.lblTotalHaber.Name = "lblTotalHaber"
        Me.lblTotalHaber.Size = New System.Drawing.Size(37, 17)
        Me.lblTotalHaber.Text = "Q0.00"
        '
        'labelDiferenciaTexto
        '
        Me.labelDiferenciaTexto.Name = "labelDiferenciaTexto"
        Me.labelDiferenciaTexto.Size = New System.Drawing.Size(63, 17)
        Me.labelDiferenciaTexto.Text = "Diferencia:"
        '
        'lblDiferencia
        '
        Me.lblDiferencia.Name = "lblDiferencia"
        Me.lblDiferencia.Size = New System.Drawing.Size(37, 17)
        Me.lblDiferencia.Text = "Q0.00"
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
        'tlpGeneral
        '
        Me.tlpGeneral.ColumnCount = 1
        Me.tlpGeneral.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpGeneral.Controls.Add(Me.Panel1, 0, 0)
        Me.tlpGeneral.Controls.Add(Me.Panel2, 0, 1)
        Me.tlpGeneral.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpGeneral.Location = New System.Drawing.Point(0, 24)
        Me.tlpGeneral.Name = "tlpGeneral"
        Me.tlpGeneral.RowCount = 2
        Me.tlpGeneral.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 69.0!))
        Me.tlpGeneral.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpGeneral.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 72.0!))
        Me.tlpGeneral.Size = New System.Drawing.Size(859, 461)
        Me.tlpGeneral.TabIndex = 4
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.grSaldo)
        Me.Panel1.Controls.Add(Me.grVer)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(3, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(853, 63)
        Me.Panel1.TabIndex = 0
        '
        'grSaldo
        '
        Me.grSaldo.Controls.Add(Me.cbbEscenario)
        Me.grSaldo.Controls.Add(Me.comboFechas)
        Me.grSaldo.Controls.Add(Me.comboFiltro)
        Me.grSaldo.Controls.Add(Me.dtFecha)
        Me.grSaldo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grSaldo.Location = New System.Drawing.Point(246, 0)
        Me.grSaldo.Name = "grSaldo"
        Me.grSaldo.Size = New System.Drawing.Size(607, 63)
        Me.grSaldo.TabIndex = 1
        Me.grSaldo.TabStop = False
        Me.grSaldo.Text = "Ver"
        '
        'cbbEscenario
        '
        Me.cbbEscenario.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbEscenario.FormattingEnabled = True
        Me.cbbEscenario.Location = New System.Drawing.Point(330, 27)
        Me.cbbEscenario.Name = "cbbEscenario"
        Me.cbbEscenario.Size = New System.Drawing.Size(268, 21)
        Me.cbbEscenario.TabIndex = 2
        '
        'comboFechas
        '
        Me.comboFechas.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboFechas.FormattingEnabled = True
        Me.comboFechas.Location = New System.Drawing.Point(203, 27)
        Me.comboFechas.Name = "comboFechas"
        Me.comboFechas.Size = New System.Drawing.Size(121, 21)
        Me.comboFechas.TabIndex = 1
        '
        'comboFiltro
        '
        Me.comboFiltro.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboFiltro.FormattingEnabled = True
        Me.comboFiltro.Location = New System.Drawing.Point(15, 27)
        Me.comboFiltro.Name = "comboFiltro"
        Me.comboFiltro.Size = New System.Drawing.Size(182, 21)
        Me.comboFiltro.TabIndex = 0
        '
        'dtFecha
        '
        Me.dtFecha.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtFecha.Location = New System.Drawing.Point(203, 27)
        Me.dtFecha.Name = "dtFecha"
        Me.dtFecha.Size = New System.Drawing.Size(103, 20)
        Me.dtFecha.TabIndex = 1
        '
        'grVer
        '
        Me.grVer.Controls.Add(Me.Label1)
        Me.grVer.Controls.Add(Me.txtBuscar)
        Me.grVer.Dock = System.Windows.Forms.DockStyle.Left
        Me.grVer.Location = New System.Drawing.Point(0, 0)
        Me.grVer.Name = "grVer"
        Me.grVer.Size = New System.Drawing.Size(246, 63)
        Me.grVer.TabIndex = 0
        Me.grVer.TabStop = False
        Me.grVer.Text = "Buscar por"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 30)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(92, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Código o Nombre:"
        '
        'txtBuscar
        '
        Me.txtBuscar.Location = New System.Drawing.Point(107, 27)
        Me.txtBuscar.Name = "txtBuscar"
        Me.txtBuscar.Size = New System.Drawing.Size(124, 20)
        Me.txtBuscar.TabIndex = 0
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.Panel2.Controls.Add(Me.dgvLista)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(3, 72)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(853, 386)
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
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvLista.DefaultCellStyle = DataGridViewCellStyle3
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
        Me.dgvLista.Size = New System.Drawing.Size(853, 386)
        Me.dgvLista.StandardTab = True
        Me.dgvLista.TabIndex = 2
        '
        'CuentasToolStripMenuItem
        '
        Me.CuentasToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EditarCuentaContableToolStripMenuItem, Me.VerMayorToolStripMenuItem, Me.ImprimirToolStripMenuItem, Me.ToolStripSeparator1, Me.AsociacionesToolStripMenuItem, Me.NomenclaturaToolStripMenuItem})
        Me.CuentasToolStripMenuItem.Name = "CuentasToolStripMenuItem"
        Me.CuentasToolStripMenuItem.Size = New System.Drawing.Size(118, 20)
        Me.CuentasToolStripMenuItem.Text = "C&uentas Contables"
        '
        'EditarCuentaContableToolStripMenuItem
        '
        Me.EditarCuentaContableToolStripMenuItem.Name = "EditarCuentaContableToolStripMenuItem"
        Me.EditarCuentaContableToolStripMenuItem.ShortcutKeyDisplayString = "Enter"
        Me.EditarCuentaContableToolStripMenuItem.Size = New System.Drawing.Size(230, 22)
        Me.EditarCuentaContableToolStripMenuItem.Text = "Editar Cuenta Contable"
        '
        'VerMayorToolStripMenuItem
        '
        Me.VerMayorToolStripMenuItem.Name = "VerMayorToolStripMenuItem"
        Me.VerMayorToolStripMenuItem.ShortcutKeyDisplayString = "Shift + Enter"
        Me.VerMayorToolStripMenuItem.Size = New System.Drawing.Size(230, 22)
        Me.VerMayorToolStripMenuItem.Text = "Ver Mayor"
        '
        'ImprimirToolStripMenuItem
        '
        Me.ImprimirToolStripMenuItem.Name = "ImprimirToolStripMenuItem"
        Me.ImprimirToolStripMenuItem.ShortcutKeyDisplayString = "Ctrl + P"
        Me.ImprimirToolStripMenuItem.Size = New System.Drawing.Size(230, 22)
        Me.ImprimirToolStripMenuItem.Text = "Imprimir"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(227, 6)
        '
        'AsociacionesToolStripMenuItem
        '
        Me.AsociacionesToolStripMenuItem.Name = "AsociacionesToolStripMenuItem"
        Me.AsociacionesToolStripMenuItem.Size = New System.Drawing.Size(230, 22)
        Me.AsociacionesToolStripMenuItem.Text = "Asociaciones"
        '
        'NomenclaturaToolStripMenuItem
        '
        Me.NomenclaturaToolStripMenuItem.Name = "NomenclaturaToolStripMenuItem"
        Me.NomenclaturaToolStripMenuItem.Size = New System.Drawing.Size(230, 22)
        Me.NomenclaturaToolStripMenuItem.Text = "Editar Nomenclatura"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.BackColor = System.Drawing.SystemColors.Control
        Me.MenuStrip1.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.World)
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CuentasToolStripMenuItem, Me.ReportesToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(859, 24)
        Me.MenuStrip1.TabIndex = 3
        '
        'ReportesToolStripMenuItem
        '
        Me.ReportesToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EstructuraEstadoDeResultadosToolStripMenuItem, Me.PersonalizadosToolStripMenuItem})
        Me.ReportesToolStripMenuItem.Name = "ReportesToolStripMenuItem"
        Me.ReportesToolStripMenuItem.Size = New System.Drawing.Size(104, 20)
        Me.ReportesToolStripMenuItem.Text = "Diseño Reportes"
        '
        'EstructuraEstadoDeResultadosToolStripMenuItem
        '
        Me.EstructuraEstadoDeResultadosToolStripMenuItem.Name = "EstructuraEstadoDeResultadosToolStripMenuItem"
        Me.EstructuraEstadoDeResultadosToolStripMenuItem.Size = New System.Drawing.Size(185, 22)
        Me.EstructuraEstadoDeResultadosToolStripMenuItem.Text = "Estado de Resultados"
        '
        'PersonalizadosToolStripMenuItem
        '
        Me.PersonalizadosToolStripMenuItem.Name = "PersonalizadosToolStripMenuItem"
        Me.PersonalizadosToolStripMenuItem.Size = New System.Drawing.Size(185, 22)
        Me.PersonalizadosToolStripMenuItem.Text = "Personalizados"
        '
        'ReportManager1
        '
        Me.ReportManager1.DataSources = New PerpetuumSoft.Reporting.Components.ObjectPointerCollection(New String(-1) {}, New Object(-1) {})
        Me.ReportManager1.OwnerForm = Me
        Me.ReportManager1.Reports.AddRange(New PerpetuumSoft.Reporting.Components.ReportSlot() {Me.aLaFecha, Me.saldoIntermensual, Me.saldoInteranual, Me.balanceFecha, Me.saldoTrimestral})
        '
        'aLaFecha
        '
        Me.aLaFecha.DocumentStream = resources.GetString("aLaFecha.DocumentStream")
        Me.aLaFecha.ReportName = ""
        Me.aLaFecha.ReportScriptType = GetType(PerpetuumSoft.Reporting.Rendering.ReportScriptBase)
        '
        'saldoIntermensual
        '
        Me.saldoIntermensual.DocumentStream = resources.GetString("saldoIntermensual.DocumentStream")
        Me.saldoIntermensual.ReportName = ""
        Me.saldoIntermensual.ReportScriptType = GetType(PerpetuumSoft.Reporting.Rendering.ReportScriptBase)
        '
        'saldoInteranual
        '
        Me.saldoInteranual.DocumentStream = resources.GetString("saldoInteranual.DocumentStream")
        Me.saldoInteranual.ReportName = ""
        Me.saldoInteranual.ReportScriptType = GetType(PerpetuumSoft.Reporting.Rendering.ReportScriptBase)
        '
        'balanceFecha
        '
        Me.balanceFecha.DocumentStream = resources.GetString("balanceFecha.DocumentStream")
        Me.balanceFecha.ReportName = ""
        Me.balanceFecha.ReportScriptType = GetType(PerpetuumSoft.Reporting.Rendering.ReportScriptBase)
        '
        'saldoTrimestral
        '
        Me.saldoTrimestral.DocumentStream = resources.GetString("saldoTrimestral.DocumentStream")
        Me.saldoTrimestral.ReportName = ""
        Me.saldoTrimestral.ReportScriptType = GetType(PerpetuumSoft.Reporting.Rendering.ReportScriptBase)
        '
        'CuentasContables
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(859, 507)
        Me.Controls.Add(Me.tlpGeneral)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.KeyPreview = True
        Me.Name = "CuentasContables"
        Me.Text = "Cuentas Contables"
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.tlpGeneral.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.grSaldo.ResumeLayout(False)
        Me.grVer.ResumeLayout(False)
        Me.grVer.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        CType(Me.dgvLista, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents tlpListas As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents tlpGeneral As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents grSaldo As System.Windows.Forms.GroupBox
    Friend WithEvents grVer As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtBuscar As System.Windows.Forms.TextBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents dgvLista As System.Windows.Forms.DataGridView
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents CuentasToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VerMayorToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NomenclaturaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents dtFecha As System.Windows.Forms.DateTimePicker
    Friend WithEvents labelDebeTexto As ToolStripStatusLabel
    Friend WithEvents lblTotalDebe As ToolStripStatusLabel
    Friend WithEvents labelHaberTexto As ToolStripStatusLabel
    Friend WithEvents lblTotalHaber As ToolStripStatusLabel
    Friend WithEvents labelDiferenciaTexto As ToolStripStatusLabel
    Friend WithEvents lblDiferencia As ToolStripStatusLabel
    Friend WithEvents EditarCuentaContableToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents AsociacionesToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents comboFiltro As ComboBox
    Friend WithEvents comboFechas As ComboBox
    Friend WithEvents ImprimirToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ReportManager1 As PerpetuumSoft.Reporting.Components.ReportManager
    Friend WithEvents aLaFecha As PerpetuumSoft.Reporting.Components.InlineReportSlot
    Friend WithEvents saldoIntermensual As PerpetuumSoft.Reporting.Components.InlineReportSlot
    Friend WithEvents saldoInteranual As PerpetuumSoft.Reporting.Components.InlineReportSlot
    Friend WithEvents cbbEscenario As ComboBox
    Friend WithEvents balanceFecha As PerpetuumSoft.Reporting.Components.InlineReportSlot
    Friend WithEvents saldoTrimestral As PerpetuumSoft.Reporting.Components.InlineReportSlot
    Friend WithEvents ReportesToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents EstructuraEstadoDeResultadosToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents PersonalizadosToolStripMenuItem As ToolStripMenuItem
End Class
End Namespace
