Namespace Gui
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BusquedaProductos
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.lblCuentaLista = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripCuenta = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.tlpListas = New System.Windows.Forms.TableLayoutPanel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.grFiltrar = New System.Windows.Forms.GroupBox()
        Me.labelBodega = New System.Windows.Forms.Label()
        Me.cbbBodega = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cbbCategoria = New System.Windows.Forms.ComboBox()
        Me.grVer = New System.Windows.Forms.GroupBox()
        Me.labelEnter = New System.Windows.Forms.Label()
        Me.txtBuscar = New System.Windows.Forms.TextBox()
        Me.tlpGeneral = New System.Windows.Forms.TableLayoutPanel()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.dgvProductos = New System.Windows.Forms.DataGridView()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.ContextMenuStripImagen = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CopiarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GuardarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnCopiar = New System.Windows.Forms.Button()
        Me.btnGuardarImg = New System.Windows.Forms.Button()
        Me.imagenProducto = New System.Windows.Forms.PictureBox()
        Me.tabAdicionales = New System.Windows.Forms.TabControl()
        Me.tabCampos = New System.Windows.Forms.TabPage()
        Me.dgvCamposAdicionales = New System.Windows.Forms.DataGridView()
        Me.tabVentas = New System.Windows.Forms.TabPage()
        Me.dgvVentas = New System.Windows.Forms.DataGridView()
        Me.tabObservaciones = New System.Windows.Forms.TabPage()
        Me.txtObservaciones = New System.Windows.Forms.TextBox()
        Me.tabMensaje = New System.Windows.Forms.TabPage()
        Me.txtMensaje = New System.Windows.Forms.TextBox()
        Me.Panel1.SuspendLayout()
        Me.grFiltrar.SuspendLayout()
        Me.grVer.SuspendLayout()
        Me.tlpGeneral.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.dgvProductos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.ContextMenuStripImagen.SuspendLayout()
        CType(Me.imagenProducto, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabAdicionales.SuspendLayout()
        Me.tabCampos.SuspendLayout()
        CType(Me.dgvCamposAdicionales, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabVentas.SuspendLayout()
        CType(Me.dgvVentas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabObservaciones.SuspendLayout()
        Me.tabMensaje.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblCuentaLista
        '
        Me.lblCuentaLista.Name = "lblCuentaLista"
        Me.lblCuentaLista.Size = New System.Drawing.Size(116, 17)
        Me.lblCuentaLista.Text = "Productos en la lista:"
        '
        'ToolStripCuenta
        '
        Me.ToolStripCuenta.Name = "ToolStripCuenta"
        Me.ToolStripCuenta.Size = New System.Drawing.Size(13, 17)
        Me.ToolStripCuenta.Text = "0"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblCuentaLista, Me.ToolStripCuenta})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 540)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(1084, 22)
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
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(265, 30)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(47, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Bodega:"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.grFiltrar)
        Me.Panel1.Controls.Add(Me.grVer)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(3, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1078, 71)
        Me.Panel1.TabIndex = 0
        '
        'grFiltrar
        '
        Me.grFiltrar.Controls.Add(Me.labelBodega)
        Me.grFiltrar.Controls.Add(Me.cbbBodega)
        Me.grFiltrar.Controls.Add(Me.Label2)
        Me.grFiltrar.Controls.Add(Me.cbbCategoria)
        Me.grFiltrar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grFiltrar.Location = New System.Drawing.Point(250, 0)
        Me.grFiltrar.Name = "grFiltrar"
        Me.grFiltrar.Size = New System.Drawing.Size(828, 71)
        Me.grFiltrar.TabIndex = 2
        Me.grFiltrar.TabStop = False
        Me.grFiltrar.Text = "Filtrar por"
        '
        'labelBodega
        '
        Me.labelBodega.AutoSize = True
        Me.labelBodega.Location = New System.Drawing.Point(265, 30)
        Me.labelBodega.Name = "labelBodega"
        Me.labelBodega.Size = New System.Drawing.Size(47, 13)
        Me.labelBodega.TabIndex = 5
        Me.labelBodega.Text = "Bodega:"
        '
        'cbbBodega
        '
        Me.cbbBodega.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbbBodega.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbBodega.FormattingEnabled = True
        Me.cbbBodega.Location = New System.Drawing.Point(318, 27)
        Me.cbbBodega.Name = "cbbBodega"
        Me.cbbBodega.Size = New System.Drawing.Size(220, 21)
        Me.cbbBodega.TabIndex = 4
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(16, 30)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(57, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Categoría:"
        '
        'cbbCategoria
        '
        Me.cbbCategoria.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbbCategoria.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbbCategoria.FormattingEnabled = True
        Me.cbbCategoria.Location = New System.Drawing.Point(79, 27)
        Me.cbbCategoria.Name = "cbbCategoria"
        Me.cbbCategoria.Size = New System.Drawing.Size(172, 21)
        Me.cbbCategoria.TabIndex = 2
        '
        'grVer
        '
        Me.grVer.Controls.Add(Me.labelEnter)
        Me.grVer.Controls.Add(Me.txtBuscar)
        Me.grVer.Dock = System.Windows.Forms.DockStyle.Left
        Me.grVer.Location = New System.Drawing.Point(0, 0)
        Me.grVer.Name = "grVer"
        Me.grVer.Size = New System.Drawing.Size(250, 71)
        Me.grVer.TabIndex = 1
        Me.grVer.TabStop = False
        Me.grVer.Text = "Buscar"
        '
        'labelEnter
        '
        Me.labelEnter.AutoSize = True
        Me.labelEnter.Location = New System.Drawing.Point(9, 50)
        Me.labelEnter.Name = "labelEnter"
        Me.labelEnter.Size = New System.Drawing.Size(147, 13)
        Me.labelEnter.TabIndex = 1
        Me.labelEnter.Text = "Presione ENTER para buscar"
        Me.labelEnter.Visible = False
        '
        'txtBuscar
        '
        Me.txtBuscar.Location = New System.Drawing.Point(9, 27)
        Me.txtBuscar.Name = "txtBuscar"
        Me.txtBuscar.Size = New System.Drawing.Size(222, 20)
        Me.txtBuscar.TabIndex = 0
        '
        'tlpGeneral
        '
        Me.tlpGeneral.ColumnCount = 1
        Me.tlpGeneral.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpGeneral.Controls.Add(Me.SplitContainer1, 0, 1)
        Me.tlpGeneral.Controls.Add(Me.Panel1, 0, 0)
        Me.tlpGeneral.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpGeneral.Location = New System.Drawing.Point(0, 0)
        Me.tlpGeneral.Name = "tlpGeneral"
        Me.tlpGeneral.RowCount = 2
        Me.tlpGeneral.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 77.0!))
        Me.tlpGeneral.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpGeneral.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpGeneral.Size = New System.Drawing.Size(1084, 540)
        Me.tlpGeneral.TabIndex = 4
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(3, 80)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.dgvProductos)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.SplitContainer2)
        Me.SplitContainer1.Size = New System.Drawing.Size(1078, 457)
        Me.SplitContainer1.SplitterDistance = 720
        Me.SplitContainer1.TabIndex = 2
        '
        'dgvProductos
        '
        Me.dgvProductos.AllowUserToAddRows = False
        Me.dgvProductos.AllowUserToDeleteRows = False
        Me.dgvProductos.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.White
        Me.dgvProductos.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvProductos.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgvProductos.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dgvProductos.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgvProductos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvProductos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvProductos.Location = New System.Drawing.Point(0, 0)
        Me.dgvProductos.MultiSelect = False
        Me.dgvProductos.Name = "dgvProductos"
        Me.dgvProductos.ReadOnly = True
        Me.dgvProductos.RowHeadersVisible = False
        Me.dgvProductos.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvProductos.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvProductos.ShowCellErrors = False
        Me.dgvProductos.ShowEditingIcon = False
        Me.dgvProductos.ShowRowErrors = False
        Me.dgvProductos.Size = New System.Drawing.Size(720, 457)
        Me.dgvProductos.StandardTab = True
        Me.dgvProductos.TabIndex = 1
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer2.Name = "SplitContainer2"
        Me.SplitContainer2.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.ContextMenuStrip = Me.ContextMenuStripImagen
        Me.SplitContainer2.Panel1.Controls.Add(Me.btnCopiar)
        Me.SplitContainer2.Panel1.Controls.Add(Me.btnGuardarImg)
        Me.SplitContainer2.Panel1.Controls.Add(Me.imagenProducto)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.tabAdicionales)
        Me.SplitContainer2.Size = New System.Drawing.Size(354, 457)
        Me.SplitContainer2.SplitterDistance = 223
        Me.SplitContainer2.TabIndex = 12
        '
        'ContextMenuStripImagen
        '
        Me.ContextMenuStripImagen.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CopiarToolStripMenuItem, Me.GuardarToolStripMenuItem})
        Me.ContextMenuStripImagen.Name = "ContextMenuStripImagen"
        Me.ContextMenuStripImagen.Size = New System.Drawing.Size(126, 48)
        '
        'CopiarToolStripMenuItem
        '
        Me.CopiarToolStripMenuItem.Name = "CopiarToolStripMenuItem"
        Me.CopiarToolStripMenuItem.Size = New System.Drawing.Size(125, 22)
        Me.CopiarToolStripMenuItem.Text = "Copiar"
        '
        'GuardarToolStripMenuItem
        '
        Me.GuardarToolStripMenuItem.Name = "GuardarToolStripMenuItem"
        Me.GuardarToolStripMenuItem.Size = New System.Drawing.Size(125, 22)
        Me.GuardarToolStripMenuItem.Text = "Guardar..."
        '
        'btnCopiar
        '
        Me.btnCopiar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCopiar.Location = New System.Drawing.Point(281, 163)
        Me.btnCopiar.Name = "btnCopiar"
        Me.btnCopiar.Size = New System.Drawing.Size(64, 23)
        Me.btnCopiar.TabIndex = 14
        Me.btnCopiar.Text = "Copiar"
        Me.btnCopiar.UseVisualStyleBackColor = True
        '
        'btnGuardarImg
        '
        Me.btnGuardarImg.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnGuardarImg.Location = New System.Drawing.Point(281, 192)
        Me.btnGuardarImg.Name = "btnGuardarImg"
        Me.btnGuardarImg.Size = New System.Drawing.Size(64, 23)
        Me.btnGuardarImg.TabIndex = 13
        Me.btnGuardarImg.Text = "Guardar"
        Me.btnGuardarImg.UseVisualStyleBackColor = True
        '
        'imagenProducto
        '
        Me.imagenProducto.Dock = System.Windows.Forms.DockStyle.Fill
        Me.imagenProducto.Location = New System.Drawing.Point(0, 0)
        Me.imagenProducto.Name = "imagenProducto"
        Me.imagenProducto.Size = New System.Drawing.Size(354, 223)
        Me.imagenProducto.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.imagenProducto.TabIndex = 12
        Me.imagenProducto.TabStop = False
        '
        'tabAdicionales
        '
        Me.tabAdicionales.Controls.Add(Me.tabCampos)
        Me.tabAdicionales.Controls.Add(Me.tabVentas)
        Me.tabAdicionales.Controls.Add(Me.tabObservaciones)
        Me.tabAdicionales.Controls.Add(Me.tabMensaje)
        Me.tabAdicionales.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabAdicionales.Location = New System.Drawing.Point(0, 0)
        Me.tabAdicionales.Name = "tabAdicionales"
        Me.tabAdicionales.SelectedIndex = 0
        Me.tabAdicionales.Size = New System.Drawing.Size(354, 230)
        Me.tabAdicionales.TabIndex = 0
        '
        'tabCampos
        '
        Me.tabCampos.Controls.Add(Me.dgvCamposAdicionales)
        Me.tabCampos.Location = New System.Drawing.Point(4, 22)
        Me.tabCampos.Name = "tabCampos"
        Me.tabCampos.Padding = New System.Windows.Forms.Padding(3)
        Me.tabCampos.Size = New System.Drawing.Size(346, 204)
        Me.tabCampos.TabIndex = 0
        Me.tabCampos.Text = "Campos Adicionales"
        Me.tabCampos.UseVisualStyleBackColor = True
        '
        'dgvCamposAdicionales
        '
        Me.dgvCamposAdicionales.AllowUserToAddRows = False
        Me.dgvCamposAdicionales.AllowUserToDeleteRows = False
        Me.dgvCamposAdicionales.AllowUserToResizeRows = False
        Me.dgvCamposAdicionales.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvCamposAdicionales.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvCamposAdicionales.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.dgvCamposAdicionales.Location = New System.Drawing.Point(3, 3)
        Me.dgvCamposAdicionales.MultiSelect = False
        Me.dgvCamposAdicionales.Name = "dgvCamposAdicionales"
        Me.dgvCamposAdicionales.ReadOnly = True
        Me.dgvCamposAdicionales.RowHeadersVisible = False
        Me.dgvCamposAdicionales.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvCamposAdicionales.Size = New System.Drawing.Size(340, 198)
        Me.dgvCamposAdicionales.TabIndex = 12
        '
        'tabVentas
        '
        Me.tabVentas.Controls.Add(Me.dgvVentas)
        Me.tabVentas.Location = New System.Drawing.Point(4, 22)
        Me.tabVentas.Name = "tabVentas"
        Me.tabVentas.Padding = New System.Windows.Forms.Padding(3)
        Me.tabVentas.Size = New System.Drawing.Size(346, 204)
        Me.tabVentas.TabIndex = 3
        Me.tabVentas.Text = "Ventas"
        Me.tabVentas.UseVisualStyleBackColor = True
        '
        'dgvVentas
        '
        Me.dgvVentas.AllowUserToAddRows = False
        Me.dgvVentas.AllowUserToDeleteRows = False
        Me.dgvVentas.AllowUserToResizeRows = False
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.White
        Me.dgvVentas.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle2
        Me.dgvVentas.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgvVentas.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgvVentas.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dgvVentas.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgvVentas.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvVentas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvVentas.Location = New System.Drawing.Point(3, 3)
        Me.dgvVentas.MultiSelect = False
        Me.dgvVentas.Name = "dgvVentas"
        Me.dgvVentas.ReadOnly = True
        Me.dgvVentas.RowHeadersVisible = False
        Me.dgvVentas.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvVentas.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvVentas.ShowCellErrors = False
        Me.dgvVentas.ShowEditingIcon = False
        Me.dgvVentas.ShowRowErrors = False
        Me.dgvVentas.Size = New System.Drawing.Size(340, 198)
        Me.dgvVentas.StandardTab = True
        Me.dgvVentas.TabIndex = 2
        '
        'tabObservaciones
        '
        Me.tabObservaciones.Controls.Add(Me.txtObservaciones)
        Me.tabObservaciones.Location = New System.Drawing.Point(4, 22)
        Me.tabObservaciones.Name = "tabObservaciones"
        Me.tabObservaciones.Padding = New System.Windows.Forms.Padding(3)
        Me.tabObservaciones.Size = New System.Drawing.Size(346, 204)
        Me.tabObservaciones.TabIndex = 2
        Me.tabObservaciones.Text = "Observ. Cotización"
        Me.tabObservaciones.UseVisualStyleBackColor = True
        '
        'txtObservaciones
        '
        Me.txtObservaciones.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtObservaciones.Location = New System.Drawing.Point(3, 3)
        Me.txtObservaciones.Multiline = True
        Me.txtObservaciones.Name = "txtObservaciones"
        Me.txtObservaciones.ReadOnly = True
        Me.txtObservaciones.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtObservaciones.Size = New System.Drawing.Size(340, 198)
        Me.txtObservaciones.TabIndex = 1
        '
        'tabMensaje
        '
        Me.tabMensaje.Controls.Add(Me.txtMensaje)
        Me.tabMensaje.Location = New System.Drawing.Point(4, 22)
        Me.tabMensaje.Name = "tabMensaje"
        Me.tabMensaje.Padding = New System.Windows.Forms.Padding(3)
        Me.tabMensaje.Size = New System.Drawing.Size(346, 204)
        Me.tabMensaje.TabIndex = 1
        Me.tabMensaje.Text = "Mensaje al Cobrar"
        Me.tabMensaje.UseVisualStyleBackColor = True
        '
        'txtMensaje
        '
        Me.txtMensaje.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtMensaje.Location = New System.Drawing.Point(3, 3)
        Me.txtMensaje.Multiline = True
        Me.txtMensaje.Name = "txtMensaje"
        Me.txtMensaje.ReadOnly = True
        Me.txtMensaje.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtMensaje.Size = New System.Drawing.Size(340, 198)
        Me.txtMensaje.TabIndex = 0
        '
        'BusquedaProductos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1084, 562)
        Me.Controls.Add(Me.tlpGeneral)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Name = "BusquedaProductos"
        Me.Text = "Búsqueda de Productos"
        Me.Panel1.ResumeLayout(False)
        Me.grFiltrar.ResumeLayout(False)
        Me.grFiltrar.PerformLayout()
        Me.grVer.ResumeLayout(False)
        Me.grVer.PerformLayout()
        Me.tlpGeneral.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.dgvProductos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        Me.ContextMenuStripImagen.ResumeLayout(False)
        CType(Me.imagenProducto, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabAdicionales.ResumeLayout(False)
        Me.tabCampos.ResumeLayout(False)
        CType(Me.dgvCamposAdicionales, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabVentas.ResumeLayout(False)
        CType(Me.dgvVentas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabObservaciones.ResumeLayout(False)
        Me.tabObservaciones.PerformLayout()
        Me.tabMensaje.ResumeLayout(False)
        Me.tabMensaje.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblCuentaLista As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripCuenta As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents tlpListas As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents grFiltrar As System.Windows.Forms.GroupBox
    Friend WithEvents labelBodega As System.Windows.Forms.Label
    Friend WithEvents cbbBodega As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cbbCategoria As System.Windows.Forms.ComboBox
    Friend WithEvents grVer As System.Windows.Forms.GroupBox
    Friend WithEvents labelEnter As System.Windows.Forms.Label
    Friend WithEvents txtBuscar As System.Windows.Forms.TextBox
    Friend WithEvents tlpGeneral As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents dgvProductos As System.Windows.Forms.DataGridView
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents imagenProducto As System.Windows.Forms.PictureBox
    Friend WithEvents ContextMenuStripImagen As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents CopiarToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GuardarToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnCopiar As System.Windows.Forms.Button
    Friend WithEvents btnGuardarImg As System.Windows.Forms.Button
    Friend WithEvents tabAdicionales As System.Windows.Forms.TabControl
    Friend WithEvents tabCampos As System.Windows.Forms.TabPage
    Friend WithEvents dgvCamposAdicionales As System.Windows.Forms.DataGridView
    Friend WithEvents tabMensaje As System.Windows.Forms.TabPage
    Friend WithEvents tabObservaciones As System.Windows.Forms.TabPage
    Friend WithEvents txtMensaje As System.Windows.Forms.TextBox
    Friend WithEvents txtObservaciones As System.Windows.Forms.TextBox
    Friend WithEvents tabVentas As System.Windows.Forms.TabPage
    Friend WithEvents dgvVentas As System.Windows.Forms.DataGridView
End Class
End Namespace
