Namespace Gui
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class HistorialPreciosProducto
    Inherits Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(HistorialPreciosProducto))
    Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Me.Historial = New PerpetuumSoft.Reporting.Components.InlineReportSlot(Me.components)
    Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
    Me.ReportManager1 = New PerpetuumSoft.Reporting.Components.ReportManager(Me.components)
    Me.pnlTop = New System.Windows.Forms.Panel()
    Me.GroupBox3 = New System.Windows.Forms.GroupBox()
    Me.lblContactoBajo = New System.Windows.Forms.Label()
    Me.lblContactoAlto = New System.Windows.Forms.Label()
    Me.lblPromedio = New DORSANIA.General.Controles.LabelFormato()
    Me.lblBajo = New DORSANIA.General.Controles.LabelFormato()
    Me.LabelEgresos = New System.Windows.Forms.Label()
    Me.lblAlto = New DORSANIA.General.Controles.LabelFormato()
    Me.LabelIngresos = New System.Windows.Forms.Label()
    Me.LabelInicial = New System.Windows.Forms.Label()
    Me.GroupBox2 = New System.Windows.Forms.GroupBox()
    Me.Label1 = New System.Windows.Forms.Label()
    Me.cbbTipo = New System.Windows.Forms.ComboBox()
    Me.Label6 = New System.Windows.Forms.Label()
    Me.txtBuscar = New System.Windows.Forms.TextBox()
    Me.lblAl = New System.Windows.Forms.Label()
    Me.lblDel = New System.Windows.Forms.Label()
    Me.dtAl = New System.Windows.Forms.DateTimePicker()
    Me.dtDel = New System.Windows.Forms.DateTimePicker()
    Me.tlpGeneral = New System.Windows.Forms.TableLayoutPanel()
    Me.dgvLista = New System.Windows.Forms.DataGridView()
    Me.pnlTop.SuspendLayout()
    Me.GroupBox3.SuspendLayout()
    Me.GroupBox2.SuspendLayout()
    Me.tlpGeneral.SuspendLayout()
    CType(Me.dgvLista, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'Historial
    '
    Me.Historial.DocumentStream = resources.GetString("Historial.DocumentStream")
    Me.Historial.ReportName = "Historial"
    Me.Historial.StyleSheet = Nothing
    '
    'StatusStrip1
    '
    Me.StatusStrip1.Location = New System.Drawing.Point(0, 545)
    Me.StatusStrip1.Name = "StatusStrip1"
    Me.StatusStrip1.Size = New System.Drawing.Size(852, 22)
    Me.StatusStrip1.TabIndex = 2
    Me.StatusStrip1.Text = "StatusStrip1"
    '
    'ReportManager1
    '
    Me.ReportManager1.DataSources = New PerpetuumSoft.Reporting.Components.ObjectPointerCollection(New String(-1) {}, New Object(-1) {})
    Me.ReportManager1.OwnerForm = Me
    Me.ReportManager1.Reports.AddRange(New PerpetuumSoft.Reporting.Components.ReportSlot() {Me.Historial})
    Me.ReportManager1.StringRegKey = "{PERPETUUMSOFT_REGISTRATION_KEY}"
    '
    'pnlTop
    '
    Me.pnlTop.Controls.Add(Me.GroupBox3)
    Me.pnlTop.Controls.Add(Me.GroupBox2)
    Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Fill
    Me.pnlTop.Location = New System.Drawing.Point(3, 3)
    Me.pnlTop.Name = "pnlTop"
    Me.pnlTop.Size = New System.Drawing.Size(846, 106)
    Me.pnlTop.TabIndex = 0
    '
    'GroupBox3
    '
    Me.GroupBox3.Controls.Add(Me.lblContactoBajo)
    Me.GroupBox3.Controls.Add(Me.lblContactoAlto)
    Me.GroupBox3.Controls.Add(Me.lblPromedio)
    Me.GroupBox3.Controls.Add(Me.lblBajo)
    Me.GroupBox3.Controls.Add(Me.LabelEgresos)
    Me.GroupBox3.Controls.Add(Me.lblAlto)
    Me.GroupBox3.Controls.Add(Me.LabelIngresos)
    Me.GroupBox3.Controls.Add(Me.LabelInicial)
    Me.GroupBox3.Dock = System.Windows.Forms.DockStyle.Fill
    Me.GroupBox3.Location = New System.Drawing.Point(423, 0)
    Me.GroupBox3.Name = "GroupBox3"
    Me.GroupBox3.Size = New System.Drawing.Size(423, 106)
    Me.GroupBox3.TabIndex = 2
    Me.GroupBox3.TabStop = False
    Me.GroupBox3.Text = "Estadísticas"
    '
    'lblContactoBajo
    '
    Me.lblContactoBajo.AutoSize = True
    Me.lblContactoBajo.Location = New System.Drawing.Point(144, 52)
    Me.lblContactoBajo.Name = "lblContactoBajo"
    Me.lblContactoBajo.Size = New System.Drawing.Size(67, 13)
    Me.lblContactoBajo.TabIndex = 14
    Me.lblContactoBajo.Text = "< contacto >"
    '
    'lblContactoAlto
    '
    Me.lblContactoAlto.AutoSize = True
    Me.lblContactoAlto.Location = New System.Drawing.Point(144, 36)
    Me.lblContactoAlto.Name = "lblContactoAlto"
    Me.lblContactoAlto.Size = New System.Drawing.Size(67, 13)
    Me.lblContactoAlto.TabIndex = 13
    Me.lblContactoAlto.Text = "< contacto >"
    '
    'lblPromedio
    '
    Me.lblPromedio.AutoSize = True
    Me.lblPromedio.Location = New System.Drawing.Point(74, 68)
    Me.lblPromedio.Name = "lblPromedio"
    Me.lblPromedio.Size = New System.Drawing.Size(36, 13)
    Me.lblPromedio.TabIndex = 12
    Me.lblPromedio.Text = "Q0.00"
    '
    'lblBajo
    '
    Me.lblBajo.AutoSize = True
    Me.lblBajo.Location = New System.Drawing.Point(74, 52)
    Me.lblBajo.Name = "lblBajo"
    Me.lblBajo.Size = New System.Drawing.Size(36, 13)
    Me.lblBajo.TabIndex = 11
    Me.lblBajo.Text = "Q0.00"
    '
    'LabelEgresos
    '
    Me.LabelEgresos.AutoSize = True
    Me.LabelEgresos.Location = New System.Drawing.Point(17, 68)
    Me.LabelEgresos.Name = "LabelEgresos"
    Me.LabelEgresos.Size = New System.Drawing.Size(54, 13)
    Me.LabelEgresos.TabIndex = 9
    Me.LabelEgresos.Text = "Promedio:"
    '
    'lblAlto
    '
    Me.lblAlto.AutoSize = True
    Me.lblAlto.Location = New System.Drawing.Point(74, 36)
    Me.lblAlto.Name = "lblAlto"
    Me.lblAlto.Size = New System.Drawing.Size(36, 13)
    Me.lblAlto.TabIndex = 10
    Me.lblAlto.Text = "Q0.00"
    '
    'LabelIngresos
    '
    Me.LabelIngresos.AutoSize = True
    Me.LabelIngresos.Location = New System.Drawing.Point(17, 52)
    Me.LabelIngresos.Name = "LabelIngresos"
    Me.LabelIngresos.Size = New System.Drawing.Size(54, 13)
    Me.LabelIngresos.TabIndex = 8
    Me.LabelIngresos.Text = "Más Bajo:"
    '
    'LabelInicial
    '
    Me.LabelInicial.AutoSize = True
    Me.LabelInicial.Location = New System.Drawing.Point(17, 36)
    Me.LabelInicial.Name = "LabelInicial"
    Me.LabelInicial.Size = New System.Drawing.Size(51, 13)
    Me.LabelInicial.TabIndex = 6
    Me.LabelInicial.Text = "Más Alto:"
    '
    'GroupBox2
    '
    Me.GroupBox2.Controls.Add(Me.Label1)
    Me.GroupBox2.Controls.Add(Me.cbbTipo)
    Me.GroupBox2.Controls.Add(Me.Label6)
    Me.GroupBox2.Controls.Add(Me.txtBuscar)
    Me.GroupBox2.Controls.Add(Me.lblAl)
    Me.GroupBox2.Controls.Add(Me.lblDel)
    Me.GroupBox2.Controls.Add(Me.dtAl)
    Me.GroupBox2.Controls.Add(Me.dtDel)
    Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Left
    Me.GroupBox2.Location = New System.Drawing.Point(0, 0)
    Me.GroupBox2.Name = "GroupBox2"
    Me.GroupBox2.Size = New System.Drawing.Size(423, 106)
    Me.GroupBox2.TabIndex = 0
    Me.GroupBox2.TabStop = False
    Me.GroupBox2.Text = "Ver Movimientos"
    '
    'Label1
    '
    Me.Label1.AutoSize = True
    Me.Label1.Location = New System.Drawing.Point(160, 42)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(78, 13)
    Me.Label1.TabIndex = 13
    Me.Label1.Text = "Ver precios de:"
    '
    'cbbTipo
    '
    Me.cbbTipo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cbbTipo.FormattingEnabled = True
    Me.cbbTipo.Items.AddRange(New Object() {"Venta", "Compra"})
    Me.cbbTipo.Location = New System.Drawing.Point(163, 58)
    Me.cbbTipo.Name = "cbbTipo"
    Me.cbbTipo.Size = New System.Drawing.Size(121, 21)
    Me.cbbTipo.TabIndex = 2
    '
    'Label6
    '
    Me.Label6.AutoSize = True
    Me.Label6.Location = New System.Drawing.Point(287, 41)
    Me.Label6.Name = "Label6"
    Me.Label6.Size = New System.Drawing.Size(122, 13)
    Me.Label6.TabIndex = 11
    Me.Label6.Text = "Buscar número, nombre:"
    '
    'txtBuscar
    '
    Me.txtBuscar.Location = New System.Drawing.Point(290, 58)
    Me.txtBuscar.Name = "txtBuscar"
    Me.txtBuscar.Size = New System.Drawing.Size(119, 20)
    Me.txtBuscar.TabIndex = 3
    '
    'lblAl
    '
    Me.lblAl.AutoSize = True
    Me.lblAl.Location = New System.Drawing.Point(26, 66)
    Me.lblAl.Name = "lblAl"
    Me.lblAl.Size = New System.Drawing.Size(18, 13)
    Me.lblAl.TabIndex = 7
    Me.lblAl.Text = "al:"
    '
    'lblDel
    '
    Me.lblDel.AutoSize = True
    Me.lblDel.Location = New System.Drawing.Point(18, 40)
    Me.lblDel.Name = "lblDel"
    Me.lblDel.Size = New System.Drawing.Size(26, 13)
    Me.lblDel.TabIndex = 6
    Me.lblDel.Text = "Del:"
    '
    'dtAl
    '
    Me.dtAl.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
    Me.dtAl.Location = New System.Drawing.Point(50, 62)
    Me.dtAl.Name = "dtAl"
    Me.dtAl.Size = New System.Drawing.Size(93, 20)
    Me.dtAl.TabIndex = 1
    '
    'dtDel
    '
    Me.dtDel.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
    Me.dtDel.Location = New System.Drawing.Point(50, 36)
    Me.dtDel.Name = "dtDel"
    Me.dtDel.Size = New System.Drawing.Size(93, 20)
    Me.dtDel.TabIndex = 0
    '
    'tlpGeneral
    '
    Me.tlpGeneral.ColumnCount = 1
    Me.tlpGeneral.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
    Me.tlpGeneral.Controls.Add(Me.dgvLista, 0, 1)
    Me.tlpGeneral.Controls.Add(Me.pnlTop, 0, 0)
    Me.tlpGeneral.Dock = System.Windows.Forms.DockStyle.Fill
    Me.tlpGeneral.Location = New System.Drawing.Point(0, 0)
    Me.tlpGeneral.Name = "tlpGeneral"
    Me.tlpGeneral.RowCount = 2
    Me.tlpGeneral.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 112.0!))
    Me.tlpGeneral.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
    Me.tlpGeneral.Size = New System.Drawing.Size(852, 545)
    Me.tlpGeneral.TabIndex = 0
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
    Me.dgvLista.Dock = System.Windows.Forms.DockStyle.Fill
    Me.dgvLista.Location = New System.Drawing.Point(3, 115)
    Me.dgvLista.Name = "dgvLista"
    Me.dgvLista.ReadOnly = True
    Me.dgvLista.RowHeadersVisible = False
    Me.dgvLista.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
    Me.dgvLista.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
    Me.dgvLista.ShowCellErrors = False
    Me.dgvLista.ShowEditingIcon = False
    Me.dgvLista.ShowRowErrors = False
    Me.dgvLista.Size = New System.Drawing.Size(846, 427)
    Me.dgvLista.StandardTab = True
    Me.dgvLista.TabIndex = 1
    '
    'HistorialPreciosProducto
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(852, 567)
    Me.Controls.Add(Me.tlpGeneral)
    Me.Controls.Add(Me.StatusStrip1)
    Me.KeyPreview = True
    Me.Name = "HistorialPreciosProducto"
    Me.Text = "HistorialPreciosProducto"
    Me.pnlTop.ResumeLayout(False)
    Me.GroupBox3.ResumeLayout(False)
    Me.GroupBox3.PerformLayout()
    Me.GroupBox2.ResumeLayout(False)
    Me.GroupBox2.PerformLayout()
    Me.tlpGeneral.ResumeLayout(False)
    CType(Me.dgvLista, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)
    Me.PerformLayout()

    End Sub
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ReportManager1 As PerpetuumSoft.Reporting.Components.ReportManager
    Friend WithEvents Historial As PerpetuumSoft.Reporting.Components.InlineReportSlot
    Friend WithEvents tlpGeneral As TableLayoutPanel
    Friend WithEvents dgvLista As DataGridView
    Friend WithEvents pnlTop As Panel
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents lblContactoBajo As Label
    Friend WithEvents lblContactoAlto As Label
    Friend WithEvents lblPromedio As General.Controles.LabelFormato
    Friend WithEvents lblBajo As General.Controles.LabelFormato
    Friend WithEvents LabelEgresos As Label
    Friend WithEvents lblAlto As General.Controles.LabelFormato
    Friend WithEvents LabelIngresos As Label
    Friend WithEvents LabelInicial As Label
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents Label6 As Label
    Friend WithEvents txtBuscar As TextBox
    Friend WithEvents lblAl As Label
    Friend WithEvents lblDel As Label
    Friend WithEvents dtAl As DateTimePicker
    Friend WithEvents dtDel As DateTimePicker
    Friend WithEvents cbbTipo As ComboBox
    Friend WithEvents Label1 As Label
End Class
End Namespace
