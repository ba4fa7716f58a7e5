Namespace Gui
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AsociadosComprasVentas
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.tlpMain = New System.Windows.Forms.TableLayoutPanel()
        Me.tlpListas = New System.Windows.Forms.TableLayoutPanel()
        Me.panelPartida = New System.Windows.Forms.Panel()
        Me.dgvPartidas = New System.Windows.Forms.DataGridView()
        Me.panelDocs = New System.Windows.Forms.Panel()
        Me.dgvLista = New System.Windows.Forms.DataGridView()
        Me.pnlTop = New System.Windows.Forms.Panel()
        Me.grDocumentos = New System.Windows.Forms.GroupBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.labelLiquidado = New System.Windows.Forms.Label()
        Me.labelSaldo = New System.Windows.Forms.Label()
        Me.labelCantidad = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.labelPagado = New System.Windows.Forms.Label()
        Me.grPartidas = New System.Windows.Forms.GroupBox()
        Me.labelHaber = New System.Windows.Forms.Label()
        Me.labelSaldoPartidas = New System.Windows.Forms.Label()
        Me.labelDebe = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.grVer = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtBuscar = New System.Windows.Forms.TextBox()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.labelDebeSelNombre = New System.Windows.Forms.ToolStripStatusLabel()
        Me.labelDebeSel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.labelHaberSelNombre = New System.Windows.Forms.ToolStripStatusLabel()
        Me.labelHaberSel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.labelSaldoSelNombre = New System.Windows.Forms.ToolStripStatusLabel()
        Me.labelSaldoSel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tlpMain.SuspendLayout()
        Me.tlpListas.SuspendLayout()
        Me.panelPartida.SuspendLayout()
        CType(Me.dgvPartidas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panelDocs.SuspendLayout()
        CType(Me.dgvLista, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTop.SuspendLayout()
        Me.grDocumentos.SuspendLayout()
        Me.grPartidas.SuspendLayout()
        Me.grVer.SuspendLayout()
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
        Me.tlpMain.Location = New System.Drawing.Point(0, 0)
        Me.tlpMain.Name = "tlpMain"
        Me.tlpMain.RowCount = 2
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 83.0!))
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpMain.Size = New System.Drawing.Size(904, 589)
        Me.tlpMain.TabIndex = 0
        '
        'tlpListas
        '
        Me.tlpListas.ColumnCount = 1
        Me.tlpListas.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpListas.Controls.Add(Me.panelPartida, 0, 1)
        Me.tlpListas.Controls.Add(Me.panelDocs, 0, 0)
        Me.tlpListas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpListas.Location = New System.Drawing.Point(3, 86)
        Me.tlpListas.Name = "tlpListas"
        Me.tlpListas.RowCount = 2
        Me.tlpListas.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpListas.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpListas.Size = New System.Drawing.Size(898, 500)
        Me.tlpListas.TabIndex = 1
        '
        'panelPartida
        '
        Me.panelPartida.Controls.Add(Me.dgvPartidas)
        Me.panelPartida.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panelPartida.Location = New System.Drawing.Point(3, 168)
        Me.panelPartida.Name = "panelPartida"
        Me.panelPartida.Size = New System.Drawing.Size(892, 329)
        Me.panelPartida.TabIndex = 1
        '
        'dgvPartidas
        '
        Me.dgvPartidas.AllowUserToAddRows = False
        Me.dgvPartidas.AllowUserToDeleteRows = False
        Me.dgvPartidas.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.White
        Me.dgvPartidas.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvPartidas.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgvPartidas.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dgvPartidas.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgvPartidas.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvPartidas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvPartidas.Location = New System.Drawing.Point(0, 0)
        Me.dgvPartidas.Name = "dgvPartidas"
        Me.dgvPartidas.ReadOnly = True
        Me.dgvPartidas.RowHeadersVisible = False
        Me.dgvPartidas.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvPartidas.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvPartidas.ShowCellErrors = False
        Me.dgvPartidas.ShowEditingIcon = False
        Me.dgvPartidas.ShowRowErrors = False
        Me.dgvPartidas.Size = New System.Drawing.Size(892, 329)
        Me.dgvPartidas.StandardTab = True
        Me.dgvPartidas.TabIndex = 0
        '
        'panelDocs
        '
        Me.panelDocs.Controls.Add(Me.dgvLista)
        Me.panelDocs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panelDocs.Location = New System.Drawing.Point(3, 3)
        Me.panelDocs.Name = "panelDocs"
        Me.panelDocs.Size = New System.Drawing.Size(892, 159)
        Me.panelDocs.TabIndex = 0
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
        Me.dgvLista.Location = New System.Drawing.Point(0, 0)
        Me.dgvLista.Name = "dgvLista"
        Me.dgvLista.ReadOnly = True
        Me.dgvLista.RowHeadersVisible = False
        Me.dgvLista.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvLista.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvLista.ShowCellErrors = False
        Me.dgvLista.ShowEditingIcon = False
        Me.dgvLista.ShowRowErrors = False
        Me.dgvLista.Size = New System.Drawing.Size(892, 159)
        Me.dgvLista.StandardTab = True
        Me.dgvLista.TabIndex = 0
        '
        'pnlTop
        '
        Me.pnlTop.Controls.Add(Me.grDocumentos)
        Me.pnlTop.Controls.Add(Me.grPartidas)
        Me.pnlTop.Controls.Add(Me.grVer)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTop.Location = New System.Drawing.Point(3, 3)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(898, 77)
        Me.pnlTop.TabIndex = 0
        '
        'grDocumentos
        '
        Me.grDocumentos.Controls.Add(Me.Label6)
        Me.grDocumentos.Controls.Add(Me.labelLiquidado)
        Me.grDocumentos.Controls.Add(Me.labelSaldo)
        Me.grDocumentos.Controls.Add(Me.labelCantidad)
        Me.grDocumentos.Controls.Add(Me.Label10)
        Me.grDocumentos.Controls.Add(Me.labelPagado)
        Me.grDocumentos.Dock = System.Windows.Forms.DockStyle.Right
        Me.grDocumentos.Location = New System.Drawing.Point(491, 0)
        Me.grDocumentos.Name = "grDocumentos"
        Me.grDocumentos.Size = New System.Drawing.Size(200, 77)
        Me.grDocumentos.TabIndex = 15
        Me.grDocumentos.TabStop = False
        Me.grDocumentos.Text = "Documentos"
        '
        'Label6
        '
        Me.Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(17, 40)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(37, 13)
        Me.Label6.TabIndex = 12
        Me.Label6.Text = "Saldo:"
        '
        'labelLiquidado
        '
        Me.labelLiquidado.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.labelLiquidado.AutoSize = True
        Me.labelLiquidado.Location = New System.Drawing.Point(17, 23)
        Me.labelLiquidado.Name = "labelLiquidado"
        Me.labelLiquidado.Size = New System.Drawing.Size(47, 13)
        Me.labelLiquidado.TabIndex = 10
        Me.labelLiquidado.Text = "Pagado:"
        '
        'labelSaldo
        '
        Me.labelSaldo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.labelSaldo.Location = New System.Drawing.Point(89, 40)
        Me.labelSaldo.Name = "labelSaldo"
        Me.labelSaldo.Size = New System.Drawing.Size(101, 13)
        Me.labelSaldo.TabIndex = 13
        Me.labelSaldo.Text = "Q0.00"
        Me.labelSaldo.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'labelCantidad
        '
        Me.labelCantidad.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.labelCantidad.Location = New System.Drawing.Point(89, 57)
        Me.labelCantidad.Name = "labelCantidad"
        Me.labelCantidad.Size = New System.Drawing.Size(101, 13)
        Me.labelCantidad.TabIndex = 9
        Me.labelCantidad.Text = "0"
        Me.labelCantidad.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label10
        '
        Me.Label10.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(18, 57)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(52, 13)
        Me.Label10.TabIndex = 8
        Me.Label10.Text = "Cantidad:"
        '
        'labelPagado
        '
        Me.labelPagado.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.labelPagado.Location = New System.Drawing.Point(89, 23)
        Me.labelPagado.Name = "labelPagado"
        Me.labelPagado.Size = New System.Drawing.Size(101, 13)
        Me.labelPagado.TabIndex = 11
        Me.labelPagado.Text = "Q0.00"
        Me.labelPagado.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'grPartidas
        '
        Me.grPartidas.Controls.Add(Me.labelHaber)
        Me.grPartidas.Controls.Add(Me.labelSaldoPartidas)
        Me.grPartidas.Controls.Add(Me.labelDebe)
        Me.grPartidas.Controls.Add(Me.Label12)
        Me.grPartidas.Controls.Add(Me.Label5)
        Me.grPartidas.Controls.Add(Me.Label2)
        Me.grPartidas.Dock = System.Windows.Forms.DockStyle.Right
        Me.grPartidas.Location = New System.Drawing.Point(691, 0)
        Me.grPartidas.Name = "grPartidas"
        Me.grPartidas.Size = New System.Drawing.Size(207, 77)
        Me.grPartidas.TabIndex = 9
        Me.grPartidas.TabStop = False
        Me.grPartidas.Text = "Partidas"
        '
        'labelHaber
        '
        Me.labelHaber.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.labelHaber.Location = New System.Drawing.Point(59, 36)
        Me.labelHaber.Name = "labelHaber"
        Me.labelHaber.Size = New System.Drawing.Size(137, 13)
        Me.labelHaber.TabIndex = 13
        Me.labelHaber.Text = "Q0.00"
        Me.labelHaber.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'labelSaldoPartidas
        '
        Me.labelSaldoPartidas.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.labelSaldoPartidas.Location = New System.Drawing.Point(59, 53)
        Me.labelSaldoPartidas.Name = "labelSaldoPartidas"
        Me.labelSaldoPartidas.Size = New System.Drawing.Size(137, 13)
        Me.labelSaldoPartidas.TabIndex = 15
        Me.labelSaldoPartidas.Text = "Q0.00"
        Me.labelSaldoPartidas.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'labelDebe
        '
        Me.labelDebe.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.labelDebe.Location = New System.Drawing.Point(59, 19)
        Me.labelDebe.Name = "labelDebe"
        Me.labelDebe.Size = New System.Drawing.Size(137, 13)
        Me.labelDebe.TabIndex = 11
        Me.labelDebe.Text = "Q0.00"
        Me.labelDebe.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label12
        '
        Me.Label12.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(17, 57)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(37, 13)
        Me.Label12.TabIndex = 14
        Me.Label12.Text = "Saldo:"
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(17, 40)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(39, 13)
        Me.Label5.TabIndex = 12
        Me.Label5.Text = "Haber:"
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(17, 23)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(36, 13)
        Me.Label2.TabIndex = 10
        Me.Label2.Text = "Debe:"
        '
        'grVer
        '
        Me.grVer.Controls.Add(Me.Label1)
        Me.grVer.Controls.Add(Me.txtBuscar)
        Me.grVer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grVer.Location = New System.Drawing.Point(0, 0)
        Me.grVer.Name = "grVer"
        Me.grVer.Size = New System.Drawing.Size(898, 77)
        Me.grVer.TabIndex = 0
        Me.grVer.TabStop = False
        Me.grVer.Text = "Filtrar por"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(19, 36)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(90, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Número, Nombre:"
        '
        'txtBuscar
        '
        Me.txtBuscar.Location = New System.Drawing.Point(115, 33)
        Me.txtBuscar.Name = "txtBuscar"
        Me.txtBuscar.Size = New System.Drawing.Size(139, 20)
        Me.txtBuscar.TabIndex = 0
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.labelDebeSelNombre, Me.labelDebeSel, Me.labelHaberSelNombre, Me.labelHaberSel, Me.labelSaldoSelNombre, Me.labelSaldoSel})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 589)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(904, 22)
        Me.StatusStrip1.TabIndex = 2
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'labelDebeSelNombre
        '
        Me.labelDebeSelNombre.Name = "labelDebeSelNombre"
        Me.labelDebeSelNombre.Size = New System.Drawing.Size(42, 17)
        Me.labelDebeSelNombre.Text = "Debe:"
        '
        'labelDebeSel
        '
        Me.labelDebeSel.Name = "labelDebeSel"
        Me.labelDebeSel.Size = New System.Drawing.Size(32, 17)
        Me.labelDebeSel.Text = "0.00"
        '
        'labelHaberSelNombre
        '
        Me.labelHaberSelNombre.Name = "labelHaberSelNombre"
        Me.labelHaberSelNombre.Size = New System.Drawing.Size(44, 17)
        Me.labelHaberSelNombre.Text = "Haber"
        '
        'labelHaberSel
        '
        Me.labelHaberSel.Name = "labelHaberSel"
        Me.labelHaberSel.Size = New System.Drawing.Size(32, 17)
        Me.labelHaberSel.Text = "0.00"
        '
        'labelSaldoSelNombre
        '
        Me.labelSaldoSelNombre.Name = "labelSaldoSelNombre"
        Me.labelSaldoSelNombre.Size = New System.Drawing.Size(41, 17)
        Me.labelSaldoSelNombre.Text = "Saldo"
        '
        'labelSaldoSel
        '
        Me.labelSaldoSel.Name = "labelSaldoSel"
        Me.labelSaldoSel.Size = New System.Drawing.Size(32, 17)
        Me.labelSaldoSel.Text = "0.00"
        '
        'AsociadosComprasVentas
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(904, 611)
        Me.Controls.Add(Me.tlpMain)
        Me.Controls.Add(Me.StatusStrip1)
        Me.KeyPreview = True
        Me.Name = "AsociadosComprasVentas"
        Me.tlpMain.ResumeLayout(False)
        Me.tlpListas.ResumeLayout(False)
        Me.panelPartida.ResumeLayout(False)
        CType(Me.dgvPartidas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panelDocs.ResumeLayout(False)
        CType(Me.dgvLista, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTop.ResumeLayout(False)
        Me.grDocumentos.ResumeLayout(False)
        Me.grDocumentos.PerformLayout()
        Me.grPartidas.ResumeLayout(False)
        Me.grPartidas.PerformLayout()
        Me.grVer.ResumeLayout(False)
        Me.grVer.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents tlpMain As TableLayoutPanel
    Friend WithEvents tlpListas As TableLayoutPanel
    Friend WithEvents panelDocs As Panel
    Friend WithEvents pnlTop As Panel
    Friend WithEvents dgvLista As DataGridView
    Friend WithEvents StatusStrip1 As StatusStrip
    Friend WithEvents grVer As GroupBox
    Friend WithEvents Label1 As Label
    Friend WithEvents txtBuscar As TextBox
    Friend WithEvents panelPartida As Panel
    Friend WithEvents dgvPartidas As DataGridView
    Friend WithEvents grDocumentos As GroupBox
    Friend WithEvents labelHaber As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents labelDebe As Label
    Friend WithEvents labelLiquidado As Label
    Friend WithEvents labelCantidad As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents grPartidas As GroupBox
    Friend WithEvents labelSaldoPartidas As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents labelSaldo As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents labelPagado As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents labelDebeSelNombre As ToolStripStatusLabel
    Friend WithEvents labelDebeSel As ToolStripStatusLabel
    Friend WithEvents labelHaberSelNombre As ToolStripStatusLabel
    Friend WithEvents labelHaberSel As ToolStripStatusLabel
    Friend WithEvents labelSaldoSelNombre As ToolStripStatusLabel
    Friend WithEvents labelSaldoSel As ToolStripStatusLabel
End Class
End Namespace
