Namespace Gui
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class EditarLineasCompra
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
    Me.dgvLineas = New System.Windows.Forms.DataGridView()
    Me.pnlTop = New System.Windows.Forms.Panel()
    Me.GroupBox1 = New System.Windows.Forms.GroupBox()
    Me.txtFiltrarLista = New System.Windows.Forms.TextBox()
    Me.lblEditando = New System.Windows.Forms.Label()
    Me.labelTotalCantidad = New System.Windows.Forms.Label()
    Me.Label11 = New System.Windows.Forms.Label()
    Me.txtObservaciones = New System.Windows.Forms.TextBox()
    Me.Label10 = New System.Windows.Forms.Label()
    Me.cbbUnidades = New System.Windows.Forms.ComboBox()
    Me.Label5 = New System.Windows.Forms.Label()
    Me.Label4 = New System.Windows.Forms.Label()
    Me.labelCantidad = New System.Windows.Forms.Label()
    Me.Label2 = New System.Windows.Forms.Label()
    Me.Label1 = New System.Windows.Forms.Label()
    Me.btnAgregar = New System.Windows.Forms.Button()
    Me.txtSubtotal = New DORSANIA.General.Controles.TextBoxDecimal()
    Me.txtPrecio = New DORSANIA.General.Controles.TextBoxDecimal()
    Me.txtCantidad = New DORSANIA.General.Controles.TextBoxDecimal()
    Me.cbbNombre = New System.Windows.Forms.ComboBox()
    Me.cbbCodigo = New System.Windows.Forms.ComboBox()
    Me.grDetalles = New System.Windows.Forms.GroupBox()
    Me.btnEtiquetasHoja = New System.Windows.Forms.Button()
    Me.btnEtiquetas = New System.Windows.Forms.Button()
    Me.btnImportar = New System.Windows.Forms.Button()
    Me.btnDescuentos = New System.Windows.Forms.Button()
    Me.btnCerrar = New System.Windows.Forms.Button()
    Me.lblNombre = New System.Windows.Forms.Label()
    Me.lblCodigo = New System.Windows.Forms.Label()
    Me.Label9 = New System.Windows.Forms.Label()
    Me.lblExistencia = New DORSANIA.General.Controles.LabelFormato()
    Me.lblPrecio = New DORSANIA.General.Controles.LabelFormato()
    Me.lblUltimoCosto = New DORSANIA.General.Controles.LabelFormato()
    Me.Label8 = New System.Windows.Forms.Label()
    Me.Label7 = New System.Windows.Forms.Label()
    Me.Label6 = New System.Windows.Forms.Label()
    Me.ReportManager1 = New PerpetuumSoft.Reporting.Components.ReportManager(Me.components)
    CType(Me.dgvLineas, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.pnlTop.SuspendLayout()
    Me.GroupBox1.SuspendLayout()
    Me.grDetalles.SuspendLayout()
    Me.SuspendLayout()
    '
    'dgvLineas
    '
    Me.dgvLineas.AllowUserToAddRows = False
    Me.dgvLineas.AllowUserToDeleteRows = False
    Me.dgvLineas.AllowUserToResizeRows = False
    Me.dgvLineas.BackgroundColor = System.Drawing.SystemColors.Window
    Me.dgvLineas.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.dgvLineas.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
    Me.dgvLineas.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
    Me.dgvLineas.Dock = System.Windows.Forms.DockStyle.Fill
    Me.dgvLineas.Location = New System.Drawing.Point(10, 182)
    Me.dgvLineas.Name = "dgvLineas"
    Me.dgvLineas.ReadOnly = True
    Me.dgvLineas.RowHeadersVisible = False
    Me.dgvLineas.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
    Me.dgvLineas.Size = New System.Drawing.Size(824, 205)
    Me.dgvLineas.StandardTab = True
    Me.dgvLineas.TabIndex = 4
    Me.dgvLineas.TabStop = False
    '
    'pnlTop
    '
    Me.pnlTop.Controls.Add(Me.GroupBox1)
    Me.pnlTop.Controls.Add(Me.lblEditando)
    Me.pnlTop.Controls.Add(Me.labelTotalCantidad)
    Me.pnlTop.Controls.Add(Me.Label11)
    Me.pnlTop.Controls.Add(Me.txtObservaciones)
    Me.pnlTop.Controls.Add(Me.Label10)
    Me.pnlTop.Controls.Add(Me.cbbUnidades)
    Me.pnlTop.Controls.Add(Me.Label5)
    Me.pnlTop.Controls.Add(Me.Label4)
    Me.pnlTop.Controls.Add(Me.labelCantidad)
    Me.pnlTop.Controls.Add(Me.Label2)
    Me.pnlTop.Controls.Add(Me.Label1)
    Me.pnlTop.Controls.Add(Me.btnAgregar)
    Me.pnlTop.Controls.Add(Me.txtSubtotal)
    Me.pnlTop.Controls.Add(Me.txtPrecio)
    Me.pnlTop.Controls.Add(Me.txtCantidad)
    Me.pnlTop.Controls.Add(Me.cbbNombre)
    Me.pnlTop.Controls.Add(Me.cbbCodigo)
    Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
    Me.pnlTop.Location = New System.Drawing.Point(10, 0)
    Me.pnlTop.Name = "pnlTop"
    Me.pnlTop.Size = New System.Drawing.Size(824, 182)
    Me.pnlTop.TabIndex = 0
    '
    'GroupBox1
    '
    Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.GroupBox1.Controls.Add(Me.txtFiltrarLista)
    Me.GroupBox1.Location = New System.Drawing.Point(3, 125)
    Me.GroupBox1.Name = "GroupBox1"
    Me.GroupBox1.Size = New System.Drawing.Size(811, 51)
    Me.GroupBox1.TabIndex = 22
    Me.GroupBox1.TabStop = False
    Me.GroupBox1.Text = "&Filtrar Lista"
    '
    'txtFiltrarLista
    '
    Me.txtFiltrarLista.Location = New System.Drawing.Point(10, 19)
    Me.txtFiltrarLista.Name = "txtFiltrarLista"
    Me.txtFiltrarLista.Size = New System.Drawing.Size(183, 20)
    Me.txtFiltrarLista.TabIndex = 0
    '
    'lblEditando
    '
    Me.lblEditando.AutoSize = True
    Me.lblEditando.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblEditando.ForeColor = System.Drawing.Color.OrangeRed
    Me.lblEditando.Location = New System.Drawing.Point(227, 11)
    Me.lblEditando.Name = "lblEditando"
    Me.lblEditando.Size = New System.Drawing.Size(321, 16)
    Me.lblEditando.TabIndex = 21
    Me.lblEditando.Text = "Editando Línea (presione ESC para cancelar)"
    Me.lblEditando.Visible = False
    '
    'labelTotalCantidad
    '
    Me.labelTotalCantidad.AutoSize = True
    Me.labelTotalCantidad.Location = New System.Drawing.Point(25, 56)
    Me.labelTotalCantidad.Name = "labelTotalCantidad"
    Me.labelTotalCantidad.Size = New System.Drawing.Size(13, 13)
    Me.labelTotalCantidad.TabIndex = 20
    Me.labelTotalCantidad.Text = "0"
    '
    'Label11
    '
    Me.Label11.AutoSize = True
    Me.Label11.Location = New System.Drawing.Point(10, 82)
    Me.Label11.Name = "Label11"
    Me.Label11.Size = New System.Drawing.Size(81, 13)
    Me.Label11.TabIndex = 19
    Me.Label11.Text = "Observaciones:"
    '
    'txtObservaciones
    '
    Me.txtObservaciones.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.txtObservaciones.Location = New System.Drawing.Point(97, 79)
    Me.txtObservaciones.MaxLength = 200
    Me.txtObservaciones.Multiline = True
    Me.txtObservaciones.Name = "txtObservaciones"
    Me.txtObservaciones.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
    Me.txtObservaciones.Size = New System.Drawing.Size(623, 35)
    Me.txtObservaciones.TabIndex = 6
    '
    'Label10
    '
    Me.Label10.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.Label10.AutoSize = True
    Me.Label10.Location = New System.Drawing.Point(530, 35)
    Me.Label10.Name = "Label10"
    Me.Label10.Size = New System.Drawing.Size(44, 13)
    Me.Label10.TabIndex = 17
    Me.Label10.Text = "Unidad:"
    '
    'cbbUnidades
    '
    Me.cbbUnidades.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.cbbUnidades.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
    Me.cbbUnidades.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
    Me.cbbUnidades.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cbbUnidades.FormattingEnabled = True
    Me.cbbUnidades.Location = New System.Drawing.Point(532, 53)
    Me.cbbUnidades.Name = "cbbUnidades"
    Me.cbbUnidades.Size = New System.Drawing.Size(122, 21)
    Me.cbbUnidades.TabIndex = 3
    '
    'Label5
    '
    Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.Label5.AutoSize = True
    Me.Label5.Location = New System.Drawing.Point(737, 35)
    Me.Label5.Name = "Label5"
    Me.Label5.Size = New System.Drawing.Size(49, 13)
    Me.Label5.TabIndex = 10
    Me.Label5.Text = "Subtotal:"
    '
    'Label4
    '
    Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.Label4.AutoSize = True
    Me.Label4.Location = New System.Drawing.Point(657, 35)
    Me.Label4.Name = "Label4"
    Me.Label4.Size = New System.Drawing.Size(37, 13)
    Me.Label4.TabIndex = 9
    Me.Label4.Text = "Precio"
    '
    'labelCantidad
    '
    Me.labelCantidad.AutoSize = True
    Me.labelCantidad.Location = New System.Drawing.Point(10, 35)
    Me.labelCantidad.Name = "labelCantidad"
    Me.labelCantidad.Size = New System.Drawing.Size(52, 13)
    Me.labelCantidad.TabIndex = 0
    Me.labelCantidad.Text = "Cantidad:"
    '
    'Label2
    '
    Me.Label2.AutoSize = True
    Me.Label2.Location = New System.Drawing.Point(199, 35)
    Me.Label2.Name = "Label2"
    Me.Label2.Size = New System.Drawing.Size(47, 13)
    Me.Label2.TabIndex = 7
    Me.Label2.Text = "Nombre:"
    '
    'Label1
    '
    Me.Label1.AutoSize = True
    Me.Label1.Location = New System.Drawing.Point(67, 35)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(43, 13)
    Me.Label1.TabIndex = 6
    Me.Label1.Text = "Código:"
    '
    'btnAgregar
    '
    Me.btnAgregar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.btnAgregar.Location = New System.Drawing.Point(739, 79)
    Me.btnAgregar.Name = "btnAgregar"
    Me.btnAgregar.Size = New System.Drawing.Size(75, 35)
    Me.btnAgregar.TabIndex = 7
    Me.btnAgregar.Text = "Agregar"
    Me.btnAgregar.UseVisualStyleBackColor = True
    '
    'txtSubtotal
    '
    Me.txtSubtotal.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.txtSubtotal.decimales = 2
    Me.txtSubtotal.Formato = "g"
    Me.txtSubtotal.Location = New System.Drawing.Point(740, 52)
    Me.txtSubtotal.Minimo = New Decimal(New Integer() {0, 0, 0, 0})
    Me.txtSubtotal.Name = "txtSubtotal"
    Me.txtSubtotal.Size = New System.Drawing.Size(74, 20)
    Me.txtSubtotal.TabIndex = 5
    Me.txtSubtotal.Text = "Q0.00"
    Me.txtSubtotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'txtPrecio
    '
    Me.txtPrecio.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.txtPrecio.decimales = 2
    Me.txtPrecio.Formato = "g"
    Me.txtPrecio.Location = New System.Drawing.Point(660, 52)
    Me.txtPrecio.Minimo = New Decimal(New Integer() {0, 0, 0, 0})
    Me.txtPrecio.Name = "txtPrecio"
    Me.txtPrecio.Size = New System.Drawing.Size(74, 20)
    Me.txtPrecio.TabIndex = 4
    Me.txtPrecio.Text = "Q0.00"
    Me.txtPrecio.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'txtCantidad
    '
    Me.txtCantidad.decimales = 2
    Me.txtCantidad.Formato = "g"
    Me.txtCantidad.Location = New System.Drawing.Point(12, 53)
    Me.txtCantidad.MaxLength = 50
    Me.txtCantidad.Minimo = New Decimal(New Integer() {1, 0, 0, 131072})
    Me.txtCantidad.Name = "txtCantidad"
    Me.txtCantidad.Size = New System.Drawing.Size(49, 20)
    Me.txtCantidad.TabIndex = 0
    Me.txtCantidad.Text = "1"
    Me.txtCantidad.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'cbbNombre
    '
    Me.cbbNombre.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.cbbNombre.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
    Me.cbbNombre.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
    Me.cbbNombre.FormattingEnabled = True
    Me.cbbNombre.Location = New System.Drawing.Point(202, 53)
    Me.cbbNombre.Name = "cbbNombre"
    Me.cbbNombre.Size = New System.Drawing.Size(324, 21)
    Me.cbbNombre.TabIndex = 2
    '
    'cbbCodigo
    '
    Me.cbbCodigo.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
    Me.cbbCodigo.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
    Me.cbbCodigo.FormattingEnabled = True
    Me.cbbCodigo.Location = New System.Drawing.Point(67, 53)
    Me.cbbCodigo.Name = "cbbCodigo"
    Me.cbbCodigo.Size = New System.Drawing.Size(129, 21)
    Me.cbbCodigo.TabIndex = 1
    '
    'grDetalles
    '
    Me.grDetalles.Controls.Add(Me.btnEtiquetasHoja)
    Me.grDetalles.Controls.Add(Me.btnEtiquetas)
    Me.grDetalles.Controls.Add(Me.btnImportar)
    Me.grDetalles.Controls.Add(Me.btnDescuentos)
    Me.grDetalles.Controls.Add(Me.btnCerrar)
    Me.grDetalles.Controls.Add(Me.lblNombre)
    Me.grDetalles.Controls.Add(Me.lblCodigo)
    Me.grDetalles.Controls.Add(Me.Label9)
    Me.grDetalles.Controls.Add(Me.lblExistencia)
    Me.grDetalles.Controls.Add(Me.lblPrecio)
    Me.grDetalles.Controls.Add(Me.lblUltimoCosto)
    Me.grDetalles.Controls.Add(Me.Label8)
    Me.grDetalles.Controls.Add(Me.Label7)
    Me.grDetalles.Controls.Add(Me.Label6)
    Me.grDetalles.Dock = System.Windows.Forms.DockStyle.Bottom
    Me.grDetalles.Location = New System.Drawing.Point(10, 387)
    Me.grDetalles.Name = "grDetalles"
    Me.grDetalles.Size = New System.Drawing.Size(824, 169)
    Me.grDetalles.TabIndex = 2
    Me.grDetalles.TabStop = False
    Me.grDetalles.Text = "Detalles del Producto Seleccionado"
    '
    'btnEtiquetasHoja
    '
    Me.btnEtiquetasHoja.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.btnEtiquetasHoja.Enabled = False
    Me.btnEtiquetasHoja.Location = New System.Drawing.Point(374, 130)
    Me.btnEtiquetasHoja.Name = "btnEtiquetasHoja"
    Me.btnEtiquetasHoja.Size = New System.Drawing.Size(114, 31)
    Me.btnEtiquetasHoja.TabIndex = 3
    Me.btnEtiquetasHoja.Text = "Etiquetas en Hoja"
    Me.btnEtiquetasHoja.UseVisualStyleBackColor = True
    '
    'btnEtiquetas
    '
    Me.btnEtiquetas.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.btnEtiquetas.Location = New System.Drawing.Point(254, 130)
    Me.btnEtiquetas.Name = "btnEtiquetas"
    Me.btnEtiquetas.Size = New System.Drawing.Size(114, 31)
    Me.btnEtiquetas.TabIndex = 2
    Me.btnEtiquetas.Text = "Etiquetas en Serie"
    Me.btnEtiquetas.UseVisualStyleBackColor = True
    '
    'btnImportar
    '
    Me.btnImportar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.btnImportar.Location = New System.Drawing.Point(13, 130)
    Me.btnImportar.Name = "btnImportar"
    Me.btnImportar.Size = New System.Drawing.Size(114, 31)
    Me.btnImportar.TabIndex = 0
    Me.btnImportar.Text = "Importar Excel"
    Me.btnImportar.UseVisualStyleBackColor = True
    '
    'btnDescuentos
    '
    Me.btnDescuentos.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.btnDescuentos.Location = New System.Drawing.Point(134, 130)
    Me.btnDescuentos.Name = "btnDescuentos"
    Me.btnDescuentos.Size = New System.Drawing.Size(114, 31)
    Me.btnDescuentos.TabIndex = 1
    Me.btnDescuentos.Text = "Aplicar &Descuento"
    Me.btnDescuentos.UseVisualStyleBackColor = True
    '
    'btnCerrar
    '
    Me.btnCerrar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.btnCerrar.Location = New System.Drawing.Point(700, 127)
    Me.btnCerrar.Name = "btnCerrar"
    Me.btnCerrar.Size = New System.Drawing.Size(114, 35)
    Me.btnCerrar.TabIndex = 5
    Me.btnCerrar.Text = "&Cerrar"
    Me.btnCerrar.UseVisualStyleBackColor = True
    '
    'lblNombre
    '
    Me.lblNombre.AutoSize = True
    Me.lblNombre.Location = New System.Drawing.Point(68, 51)
    Me.lblNombre.Name = "lblNombre"
    Me.lblNombre.Size = New System.Drawing.Size(0, 13)
    Me.lblNombre.TabIndex = 8
    '
    'lblCodigo
    '
    Me.lblCodigo.AutoSize = True
    Me.lblCodigo.Location = New System.Drawing.Point(68, 27)
    Me.lblCodigo.Name = "lblCodigo"
    Me.lblCodigo.Size = New System.Drawing.Size(0, 13)
    Me.lblCodigo.TabIndex = 7
    '
    'Label9
    '
    Me.Label9.AutoSize = True
    Me.Label9.Location = New System.Drawing.Point(9, 27)
    Me.Label9.Name = "Label9"
    Me.Label9.Size = New System.Drawing.Size(53, 13)
    Me.Label9.TabIndex = 6
    Me.Label9.Text = "Producto:"
    '
    'lblExistencia
    '
    Me.lblExistencia.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.lblExistencia.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.lblExistencia.Location = New System.Drawing.Point(687, 51)
    Me.lblExistencia.Name = "lblExistencia"
    Me.lblExistencia.Size = New System.Drawing.Size(127, 13)
    Me.lblExistencia.TabIndex = 5
    Me.lblExistencia.Text = "0"
    Me.lblExistencia.TextAlign = System.Drawing.ContentAlignment.TopRight
    '
    'lblPrecio
    '
    Me.lblPrecio.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.lblPrecio.Location = New System.Drawing.Point(682, 27)
    Me.lblPrecio.Name = "lblPrecio"
    Me.lblPrecio.Size = New System.Drawing.Size(132, 13)
    Me.lblPrecio.TabIndex = 4
    Me.lblPrecio.Text = "Q0.00"
    Me.lblPrecio.TextAlign = System.Drawing.ContentAlignment.TopRight
    '
    'lblUltimoCosto
    '
    Me.lblUltimoCosto.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.lblUltimoCosto.Location = New System.Drawing.Point(721, 75)
    Me.lblUltimoCosto.Name = "lblUltimoCosto"
    Me.lblUltimoCosto.Size = New System.Drawing.Size(93, 13)
    Me.lblUltimoCosto.TabIndex = 3
    Me.lblUltimoCosto.Text = "Q0.00"
    Me.lblUltimoCosto.TextAlign = System.Drawing.ContentAlignment.TopRight
    '
    'Label8
    '
    Me.Label8.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.Label8.AutoSize = True
    Me.Label8.Location = New System.Drawing.Point(576, 75)
    Me.Label8.Name = "Label8"
    Me.Label8.Size = New System.Drawing.Size(126, 13)
    Me.Label8.TabIndex = 2
    Me.Label8.Text = "Último Precio de Compra:"
    '
    'Label7
    '
    Me.Label7.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.Label7.AutoSize = True
    Me.Label7.Location = New System.Drawing.Point(577, 51)
    Me.Label7.Name = "Label7"
    Me.Label7.Size = New System.Drawing.Size(91, 13)
    Me.Label7.TabIndex = 1
    Me.Label7.Text = "Existencia Actual:"
    '
    'Label6
    '
    Me.Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.Label6.AutoSize = True
    Me.Label6.Location = New System.Drawing.Point(577, 27)
    Me.Label6.Name = "Label6"
    Me.Label6.Size = New System.Drawing.Size(86, 13)
    Me.Label6.TabIndex = 0
    Me.Label6.Text = "Precio de Venta:"
    '
    'ReportManager1
    '
    Me.ReportManager1.DataSources = New PerpetuumSoft.Reporting.Components.ObjectPointerCollection(New String(-1) {}, New Object(-1) {})
    Me.ReportManager1.OwnerForm = Me
    '
    'EditarLineasCompra
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(844, 556)
    Me.Controls.Add(Me.dgvLineas)
    Me.Controls.Add(Me.grDetalles)
    Me.Controls.Add(Me.pnlTop)
    Me.KeyPreview = True
    Me.Name = "EditarLineasCompra"
    Me.Padding = New System.Windows.Forms.Padding(10, 0, 10, 0)
    Me.Text = "EditarLineasCompra"
    CType(Me.dgvLineas, System.ComponentModel.ISupportInitialize).EndInit()
    Me.pnlTop.ResumeLayout(False)
    Me.pnlTop.PerformLayout()
    Me.GroupBox1.ResumeLayout(False)
    Me.GroupBox1.PerformLayout()
    Me.grDetalles.ResumeLayout(False)
    Me.grDetalles.PerformLayout()
    Me.ResumeLayout(False)

  End Sub

  Friend WithEvents dgvLineas As System.Windows.Forms.DataGridView
  Friend WithEvents pnlTop As System.Windows.Forms.Panel
  Friend WithEvents Label11 As System.Windows.Forms.Label
  Friend WithEvents txtObservaciones As System.Windows.Forms.TextBox
  Friend WithEvents Label10 As System.Windows.Forms.Label
  Friend WithEvents cbbUnidades As System.Windows.Forms.ComboBox
  Friend WithEvents Label5 As System.Windows.Forms.Label
  Friend WithEvents Label4 As System.Windows.Forms.Label
  Friend WithEvents labelCantidad As System.Windows.Forms.Label
  Friend WithEvents Label2 As System.Windows.Forms.Label
  Friend WithEvents Label1 As System.Windows.Forms.Label
  Friend WithEvents btnAgregar As System.Windows.Forms.Button
  Friend WithEvents txtSubtotal As General.Controles.TextBoxDecimal
  Friend WithEvents txtPrecio As General.Controles.TextBoxDecimal
  Friend WithEvents txtCantidad As General.Controles.TextBoxDecimal
  Friend WithEvents cbbNombre As System.Windows.Forms.ComboBox
  Friend WithEvents cbbCodigo As System.Windows.Forms.ComboBox
  Friend WithEvents grDetalles As System.Windows.Forms.GroupBox
  Friend WithEvents btnImportar As System.Windows.Forms.Button
  Friend WithEvents btnDescuentos As System.Windows.Forms.Button
  Friend WithEvents btnCerrar As System.Windows.Forms.Button
  Friend WithEvents lblNombre As System.Windows.Forms.Label
  Friend WithEvents lblCodigo As System.Windows.Forms.Label
  Friend WithEvents Label9 As System.Windows.Forms.Label
  Friend WithEvents lblExistencia As General.Controles.LabelFormato
  Friend WithEvents lblPrecio As General.Controles.LabelFormato
  Friend WithEvents lblUltimoCosto As General.Controles.LabelFormato
  Friend WithEvents Label8 As System.Windows.Forms.Label
  Friend WithEvents Label7 As System.Windows.Forms.Label
  Friend WithEvents Label6 As System.Windows.Forms.Label
  Friend WithEvents labelTotalCantidad As System.Windows.Forms.Label
  Friend WithEvents btnEtiquetas As System.Windows.Forms.Button
  Friend WithEvents ReportManager1 As PerpetuumSoft.Reporting.Components.ReportManager
  Friend WithEvents btnEtiquetasHoja As System.Windows.Forms.Button
  Friend WithEvents lblEditando As System.Windows.Forms.Label
  Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
  Friend WithEvents txtFiltrarLista As System.Windows.Forms.TextBox
End Class
End Namespace
