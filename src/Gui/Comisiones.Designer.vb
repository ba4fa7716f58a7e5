Namespace Gui
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Comisiones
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
        Me.tlpMain = New System.Windows.Forms.TableLayoutPanel()
        Me.dgvComisiones = New System.Windows.Forms.DataGridView()
        Me.pnlTop = New System.Windows.Forms.Panel()
        Me.grFiltrar = New System.Windows.Forms.GroupBox()
        Me.txtAl = New DORSANIA.General.Controles.TextBoxFecha()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtDel = New DORSANIA.General.Controles.TextBoxFecha()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.grVer = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtBuscar = New System.Windows.Forms.TextBox()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.AjustesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AgregarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MotivosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditarListaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripLabelCuenta = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripVentas = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripBase = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripComisiones = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tlpMain.SuspendLayout()
        CType(Me.dgvComisiones, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTop.SuspendLayout()
        Me.grFiltrar.SuspendLayout()
        Me.grVer.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'tlpMain
        '
        Me.tlpMain.ColumnCount = 1
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpMain.Controls.Add(Me.dgvComisiones, 0, 1)
        Me.tlpMain.Controls.Add(Me.pnlTop, 0, 0)
        Me.tlpMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpMain.Location = New System.Drawing.Point(0, 24)
        Me.tlpMain.Name = "tlpMain"
        Me.tlpMain.RowCount = 2
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 67.0!))
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpMain.Size = New System.Drawing.Size(629, 331)
        Me.tlpMain.TabIndex = 0
        '
        'dgvComisiones
        '
        Me.dgvComisiones.AllowUserToAddRows = False
        Me.dgvComisiones.AllowUserToDeleteRows = False
        Me.dgvComisiones.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.White
        Me.dgvComisiones.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvComisiones.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgvComisiones.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dgvComisiones.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgvComisiones.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvComisiones.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvComisiones.Location = New System.Drawing.Point(3, 70)
        Me.dgvComisiones.Name = "dgvComisiones"
        Me.dgvComisiones.ReadOnly = True
        Me.dgvComisiones.RowHeadersVisible = False
        Me.dgvComisiones.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvComisiones.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvComisiones.ShowCellErrors = False
        Me.dgvComisiones.ShowEditingIcon = False
        Me.dgvComisiones.ShowRowErrors = False
        Me.dgvComisiones.Size = New System.Drawing.Size(623, 258)
        Me.dgvComisiones.StandardTab = True
        Me.dgvComisiones.TabIndex = 2
        '
        'pnlTop
        '
        Me.pnlTop.Controls.Add(Me.grFiltrar)
        Me.pnlTop.Controls.Add(Me.grVer)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTop.Location = New System.Drawing.Point(3, 3)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(623, 61)
        Me.pnlTop.TabIndex = 1
        '
        'grFiltrar
        '
        Me.grFiltrar.Controls.Add(Me.txtAl)
        Me.grFiltrar.Controls.Add(Me.Label3)
        Me.grFiltrar.Controls.Add(Me.txtDel)
        Me.grFiltrar.Controls.Add(Me.Label2)
        Me.grFiltrar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grFiltrar.Location = New System.Drawing.Point(265, 0)
        Me.grFiltrar.Name = "grFiltrar"
        Me.grFiltrar.Size = New System.Drawing.Size(358, 61)
        Me.grFiltrar.TabIndex = 1
        Me.grFiltrar.TabStop = False
        Me.grFiltrar.Text = "Filtrar por fecha"
        '
        'txtAl
        '
        Me.txtAl.Location = New System.Drawing.Point(219, 27)
        Me.txtAl.Name = "txtAl"
        Me.txtAl.Size = New System.Drawing.Size(100, 20)
        Me.txtAl.TabIndex = 1
        Me.txtAl.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(194, 30)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(19, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Al:"
        '
        'txtDel
        '
        Me.txtDel.Location = New System.Drawing.Point(65, 27)
        Me.txtDel.Name = "txtDel"
        Me.txtDel.Size = New System.Drawing.Size(100, 20)
        Me.txtDel.TabIndex = 0
        Me.txtDel.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(33, 30)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(26, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Del:"
        '
        'grVer
        '
        Me.grVer.Controls.Add(Me.Label1)
        Me.grVer.Controls.Add(Me.txtBuscar)
        Me.grVer.Dock = System.Windows.Forms.DockStyle.Left
        Me.grVer.Location = New System.Drawing.Point(0, 0)
        Me.grVer.Name = "grVer"
        Me.grVer.Size = New System.Drawing.Size(265, 61)
        Me.grVer.TabIndex = 0
        Me.grVer.TabStop = False
        Me.grVer.Text = "Buscar por"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(16, 30)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(47, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Nombre:"
        '
        'txtBuscar
        '
        Me.txtBuscar.Location = New System.Drawing.Point(69, 27)
        Me.txtBuscar.Name = "txtBuscar"
        Me.txtBuscar.Size = New System.Drawing.Size(180, 20)
        Me.txtBuscar.TabIndex = 0
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AjustesToolStripMenuItem, Me.MotivosToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.MenuStrip1.Size = New System.Drawing.Size(629, 24)
        Me.MenuStrip1.TabIndex = 1
        '
        'AjustesToolStripMenuItem
        '
        Me.AjustesToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AgregarToolStripMenuItem})
        Me.AjustesToolStripMenuItem.Name = "AjustesToolStripMenuItem"
        Me.AjustesToolStripMenuItem.Size = New System.Drawing.Size(76, 20)
        Me.AjustesToolStripMenuItem.Text = "&Vendedores"
        '
        'AgregarToolStripMenuItem
        '
        Me.AgregarToolStripMenuItem.Name = "AgregarToolStripMenuItem"
        Me.AgregarToolStripMenuItem.Size = New System.Drawing.Size(173, 22)
        Me.AgregarToolStripMenuItem.Text = "Agregar vendedor"
        '
        'MotivosToolStripMenuItem
        '
        Me.MotivosToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EditarListaToolStripMenuItem})
        Me.MotivosToolStripMenuItem.Name = "MotivosToolStripMenuItem"
        Me.MotivosToolStripMenuItem.Size = New System.Drawing.Size(72, 20)
        Me.MotivosToolStripMenuItem.Text = "C&omisiones"
        '
        'EditarListaToolStripMenuItem
        '
        Me.EditarListaToolStripMenuItem.Name = "EditarListaToolStripMenuItem"
        Me.EditarListaToolStripMenuItem.Size = New System.Drawing.Size(148, 22)
        Me.EditarListaToolStripMenuItem.Text = "Editar Reglas"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabelCuenta, Me.ToolStripVentas, Me.ToolStripStatusLabel2, Me.ToolStripBase, Me.ToolStripStatusLabel1, Me.ToolStripComisiones})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 355)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(629, 22)
        Me.StatusStrip1.TabIndex = 4
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripLabelCuenta
        '
        Me.ToolStripLabelCuenta.Name = "ToolStripLabelCuenta"
        Me.ToolStripLabelCuenta.Size = New System.Drawing.Size(71, 17)
        Me.ToolStripLabelCuenta.Text = "Total Ventas:"
        '
        'ToolStripVentas
        '
        Me.ToolStripVentas.Name = "ToolStripVentas"
        Me.ToolStripVentas.Size = New System.Drawing.Size(37, 17)
        Me.ToolStripVentas.Text = "Q0.00"
        '
        'ToolStripStatusLabel2
        '
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        Me.ToolStripStatusLabel2.Size = New System.Drawing.Size(64, 17)
        Me.ToolStripStatusLabel2.Text = "Total Base: "
        '
        'ToolStripBase
        '
        Me.ToolStripBase.Name = "ToolStripBase"
        Me.ToolStripBase.Size = New System.Drawing.Size(37, 17)
        Me.ToolStripBase.Text = "Q0.00"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(94, 17)
        Me.ToolStripStatusLabel1.Text = "Total Comisiones: "
        '
        'ToolStripComisiones
        '
        Me.ToolStripComisiones.Name = "ToolStripComisiones"
        Me.ToolStripComisiones.Size = New System.Drawing.Size(37, 17)
        Me.ToolStripComisiones.Text = "Q0.00"
        '
        'Comisiones
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(629, 377)
        Me.Controls.Add(Me.tlpMain)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Name = "Comisiones"
        Me.Text = "Comisiones"
        Me.tlpMain.ResumeLayout(False)
        CType(Me.dgvComisiones, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTop.ResumeLayout(False)
        Me.grFiltrar.ResumeLayout(False)
        Me.grFiltrar.PerformLayout()
        Me.grVer.ResumeLayout(False)
        Me.grVer.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As MenuStrip
    Friend WithEvents AjustesToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents AgregarToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents MotivosToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents EditarListaToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents tlpMain As TableLayoutPanel
    Friend WithEvents pnlTop As Panel
    Friend WithEvents grFiltrar As GroupBox
    Friend WithEvents Label2 As Label
    Friend WithEvents grVer As GroupBox
    Friend WithEvents Label1 As Label
    Friend WithEvents txtBuscar As TextBox
    Friend WithEvents StatusStrip1 As StatusStrip
    Friend WithEvents ToolStripLabelCuenta As ToolStripStatusLabel
    Friend WithEvents ToolStripVentas As ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel1 As ToolStripStatusLabel
    Friend WithEvents ToolStripBase As ToolStripStatusLabel
    Friend WithEvents txtAl As General.Controles.TextBoxFecha
    Friend WithEvents Label3 As Label
    Friend WithEvents txtDel As General.Controles.TextBoxFecha
    Friend WithEvents dgvComisiones As DataGridView
    Friend WithEvents ToolStripStatusLabel2 As ToolStripStatusLabel
    Friend WithEvents ToolStripComisiones As ToolStripStatusLabel
End Class
End Namespace
