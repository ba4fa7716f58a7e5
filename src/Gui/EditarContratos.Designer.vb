Namespace Gui
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EditarContratos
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
        Me.tlpGeneral = New System.Windows.Forms.TableLayoutPanel()
        Me.tlpImpresion = New System.Windows.Forms.TableLayoutPanel()
        Me.dgvImpresion = New System.Windows.Forms.DataGridView()
        Me.tlpHeaderImpresion = New System.Windows.Forms.TableLayoutPanel()
        Me.labelImpresion = New System.Windows.Forms.Label()
        Me.labelLineasImpresion = New System.Windows.Forms.Label()
        Me.labelTotalImpresion = New DORSANIA.General.Controles.LabelFormato()
        Me.labelCantidadImpresion = New DORSANIA.General.Controles.LabelFormato()
        Me.labelDescuentoImpresion = New DORSANIA.General.Controles.LabelFormato()
        Me.pnlMensaje = New System.Windows.Forms.Panel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnImagen = New System.Windows.Forms.Button()
        Me.btnVer = New System.Windows.Forms.Button()
        Me.btnDuplicar = New System.Windows.Forms.Button()
        Me.btnEliminarContrato = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.btnGenerarVenta = New System.Windows.Forms.Button()
        Me.btnAbrirVenta = New System.Windows.Forms.Button()
        Me.btnAsociarVenta = New System.Windows.Forms.Button()
        Me.btnQuitarVenta = New System.Windows.Forms.Button()
        Me.tabOperar = New System.Windows.Forms.TabControl()
        Me.tabContratos = New System.Windows.Forms.TabPage()
        Me.pnlTop = New System.Windows.Forms.Panel()
        Me.chkDescuentoAplicado = New System.Windows.Forms.CheckBox()
        Me.txtMontoDescontado = New DORSANIA.General.Controles.TextBoxDecimal()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.chkIva = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtNumero = New System.Windows.Forms.TextBox()
        Me.txtFecha = New DORSANIA.General.Controles.TextBoxFecha()
        Me.txtMonto = New DORSANIA.General.Controles.TextBoxDecimal()
        Me.labelEditandoContratos = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblCodigo = New System.Windows.Forms.Label()
        Me.btnGuardar = New System.Windows.Forms.Button()
        Me.txtDescripcion = New System.Windows.Forms.TextBox()
        Me.tabDetalle = New System.Windows.Forms.TabPage()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.txtDescuentoDetalle = New DORSANIA.General.Controles.TextBoxDecimal()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.labelAvisoDetalle = New System.Windows.Forms.Label()
        Me.chkAbierto = New System.Windows.Forms.CheckBox()
        Me.txtSubtotalDetalle = New DORSANIA.General.Controles.TextBoxDecimal()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtCantidadDetalle = New DORSANIA.General.Controles.TextBoxDecimal()
        Me.labelEditandoDetalle = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.labelNombreDetalle = New System.Windows.Forms.Label()
        Me.labelCodigoDetalle = New System.Windows.Forms.Label()
        Me.btnGuardarDetalle = New System.Windows.Forms.Button()
        Me.cbbNombre = New System.Windows.Forms.ComboBox()
        Me.cbbCodigo = New System.Windows.Forms.ComboBox()
        Me.txtDescripcionDetalle = New System.Windows.Forms.TextBox()
        Me.tabImpresion = New System.Windows.Forms.TabPage()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtDescuentoImpresion = New DORSANIA.General.Controles.TextBoxDecimal()
        Me.labelAvisoImpresion = New System.Windows.Forms.Label()
        Me.txtSubtotalImpresion = New DORSANIA.General.Controles.TextBoxDecimal()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btnGuardarImpresion = New System.Windows.Forms.Button()
        Me.txtCodigoImpresion = New System.Windows.Forms.TextBox()
        Me.labelCantidad = New System.Windows.Forms.Label()
        Me.txtCantidadImpresion = New DORSANIA.General.Controles.TextBoxDecimal()
        Me.labelEditandoImpresion = New System.Windows.Forms.Label()
        Me.lblNombre = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtDescripcionImpresion = New System.Windows.Forms.TextBox()
        Me.tlpDetalle = New System.Windows.Forms.TableLayoutPanel()
        Me.dgvDetalle = New System.Windows.Forms.DataGridView()
        Me.tlpHeaderDetalle = New System.Windows.Forms.TableLayoutPanel()
        Me.labelDetalle = New System.Windows.Forms.Label()
        Me.labelLineasDetalle = New System.Windows.Forms.Label()
        Me.labelTotalDetalle = New DORSANIA.General.Controles.LabelFormato()
        Me.labelCantidadDetalle = New DORSANIA.General.Controles.LabelFormato()
        Me.labelDescuentoDetalle = New DORSANIA.General.Controles.LabelFormato()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.btnBorrarTodos = New System.Windows.Forms.Button()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.tlpContratos = New System.Windows.Forms.TableLayoutPanel()
        Me.tlpHeaderContratos = New System.Windows.Forms.TableLayoutPanel()
        Me.labelContratos = New System.Windows.Forms.Label()
        Me.labelLineasContratos = New System.Windows.Forms.Label()
        Me.labelTotalContratos = New DORSANIA.General.Controles.LabelFormato()
        Me.labelCantidadContratos = New DORSANIA.General.Controles.LabelFormato()
        Me.labelDescuentoContratos = New DORSANIA.General.Controles.LabelFormato()
        Me.dgvLineas = New System.Windows.Forms.DataGridView()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.btnCopiarDetalle = New System.Windows.Forms.Button()
        Me.tlpGeneral.SuspendLayout()
        Me.tlpImpresion.SuspendLayout()
        CType(Me.dgvImpresion, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tlpHeaderImpresion.SuspendLayout()
        Me.pnlMensaje.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.tabOperar.SuspendLayout()
        Me.tabContratos.SuspendLayout()
        Me.pnlTop.SuspendLayout()
        Me.tabDetalle.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.tabImpresion.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.tlpDetalle.SuspendLayout()
        CType(Me.dgvDetalle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tlpHeaderDetalle.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.tlpContratos.SuspendLayout()
        Me.tlpHeaderContratos.SuspendLayout()
        CType(Me.dgvLineas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tlpGeneral
        '
        Me.tlpGeneral.ColumnCount = 2
        Me.tlpGeneral.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 52.3126!))
        Me.tlpGeneral.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 47.6874!))
        Me.tlpGeneral.Controls.Add(Me.tlpImpresion, 1, 2)
        Me.tlpGeneral.Controls.Add(Me.pnlMensaje, 0, 3)
        Me.tlpGeneral.Controls.Add(Me.tabOperar, 0, 0)
        Me.tlpGeneral.Controls.Add(Me.tlpDetalle, 1, 1)
        Me.tlpGeneral.Controls.Add(Me.Panel3, 1, 3)
        Me.tlpGeneral.Controls.Add(Me.tlpContratos, 0, 1)
        Me.tlpGeneral.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpGeneral.Location = New System.Drawing.Point(0, 0)
        Me.tlpGeneral.Name = "tlpGeneral"
        Me.tlpGeneral.RowCount = 4
        Me.tlpGeneral.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 153.0!))
        Me.tlpGeneral.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpGeneral.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpGeneral.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 67.0!))
        Me.tlpGeneral.Size = New System.Drawing.Size(1294, 739)
        Me.tlpGeneral.TabIndex = 0
        '
        'tlpImpresion
        '
        Me.tlpImpresion.ColumnCount = 1
        Me.tlpImpresion.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpImpresion.Controls.Add(Me.dgvImpresion, 0, 1)
        Me.tlpImpresion.Controls.Add(Me.tlpHeaderImpresion, 0, 0)
        Me.tlpImpresion.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpImpresion.Location = New System.Drawing.Point(679, 415)
        Me.tlpImpresion.Name = "tlpImpresion"
        Me.tlpImpresion.RowCount = 2
        Me.tlpImpresion.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 35.0!))
        Me.tlpImpresion.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpImpresion.Size = New System.Drawing.Size(612, 253)
        Me.tlpImpresion.TabIndex = 14
        '
        'dgvImpresion
        '
        Me.dgvImpresion.AllowUserToAddRows = False
        Me.dgvImpresion.AllowUserToDeleteRows = False
        Me.dgvImpresion.AllowUserToResizeRows = False
        Me.dgvImpresion.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgvImpresion.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dgvImpresion.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgvImpresion.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvImpresion.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvImpresion.Location = New System.Drawing.Point(3, 38)
        Me.dgvImpresion.Name = "dgvImpresion"
        Me.dgvImpresion.ReadOnly = True
        Me.dgvImpresion.RowHeadersVisible = False
        Me.dgvImpresion.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvImpresion.Size = New System.Drawing.Size(606, 212)
        Me.dgvImpresion.StandardTab = True
        Me.dgvImpresion.TabIndex = 0
        Me.dgvImpresion.TabStop = False
        '
        'tlpHeaderImpresion
        '
        Me.tlpHeaderImpresion.ColumnCount = 5
        Me.tlpHeaderImpresion.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 120.0!))
        Me.tlpHeaderImpresion.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.tlpHeaderImpresion.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.tlpHeaderImpresion.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpHeaderImpresion.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpHeaderImpresion.Controls.Add(Me.labelImpresion, 0, 0)
        Me.tlpHeaderImpresion.Controls.Add(Me.labelLineasImpresion, 1, 0)
        Me.tlpHeaderImpresion.Controls.Add(Me.labelTotalImpresion, 4, 0)
        Me.tlpHeaderImpresion.Controls.Add(Me.labelCantidadImpresion, 2, 0)
        Me.tlpHeaderImpresion.Controls.Add(Me.labelDescuentoImpresion, 3, 0)
        Me.tlpHeaderImpresion.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpHeaderImpresion.Location = New System.Drawing.Point(3, 3)
        Me.tlpHeaderImpresion.Name = "tlpHeaderImpresion"
        Me.tlpHeaderImpresion.RowCount = 1
        Me.tlpHeaderImpresion.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpHeaderImpresion.Size = New System.Drawing.Size(606, 29)
        Me.tlpHeaderImpresion.TabIndex = 4
        '
        'labelImpresion
        '
        Me.labelImpresion.AutoSize = True
        Me.labelImpresion.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labelImpresion.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelImpresion.Location = New System.Drawing.Point(3, 0)
        Me.labelImpresion.Name = "labelImpresion"
        Me.labelImpresion.Size = New System.Drawing.Size(114, 29)
        Me.labelImpresion.TabIndex = 146
        Me.labelImpresion.Text = "Impresión Venta"
        Me.labelImpresion.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.labelImpresion.UseCompatibleTextRendering = True
        '
        'labelLineasImpresion
        '
        Me.labelLineasImpresion.AutoSize = True
        Me.labelLineasImpresion.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labelLineasImpresion.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelLineasImpresion.Location = New System.Drawing.Point(123, 0)
        Me.labelLineasImpresion.Name = "labelLineasImpresion"
        Me.labelLineasImpresion.Size = New System.Drawing.Size(54, 29)
        Me.labelLineasImpresion.TabIndex = 144
        Me.labelLineasImpresion.Text = "Líneas:"
        Me.labelLineasImpresion.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.labelLineasImpresion.UseCompatibleTextRendering = True
        '
        'labelTotalImpresion
        '
        Me.labelTotalImpresion.AutoSize = True
        Me.labelTotalImpresion.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labelTotalImpresion.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelTotalImpresion.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.labelTotalImpresion.Location = New System.Drawing.Point(554, 0)
        Me.labelTotalImpresion.Margin = New System.Windows.Forms.Padding(3, 0, 10, 0)
        Me.labelTotalImpresion.Name = "labelTotalImpresion"
        Me.labelTotalImpresion.Size = New System.Drawing.Size(42, 29)
        Me.labelTotalImpresion.TabIndex = 142
        Me.labelTotalImpresion.Text = "Q0.00"
        Me.labelTotalImpresion.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.labelTotalImpresion.UseCompatibleTextRendering = True
        '
        'labelCantidadImpresion
        '
        Me.labelCantidadImpresion.AutoSize = True
        Me.labelCantidadImpresion.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labelCantidadImpresion.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelCantidadImpresion.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.labelCantidadImpresion.Location = New System.Drawing.Point(183, 0)
        Me.labelCantidadImpresion.Name = "labelCantidadImpresion"
        Me.labelCantidadImpresion.Size = New System.Drawing.Size(54, 29)
        Me.labelCantidadImpresion.TabIndex = 145
        Me.labelCantidadImpresion.Text = "0"
        Me.labelCantidadImpresion.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.labelCantidadImpresion.UseCompatibleTextRendering = True
        '
        'labelDescuentoImpresion
        '
        Me.labelDescuentoImpresion.AutoSize = True
        Me.labelDescuentoImpresion.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labelDescuentoImpresion.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelDescuentoImpresion.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.labelDescuentoImpresion.Location = New System.Drawing.Point(243, 0)
        Me.labelDescuentoImpresion.Name = "labelDescuentoImpresion"
        Me.labelDescuentoImpresion.Size = New System.Drawing.Size(305, 29)
        Me.labelDescuentoImpresion.TabIndex = 147
        Me.labelDescuentoImpresion.Text = "Q0.00"
        Me.labelDescuentoImpresion.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.labelDescuentoImpresion.UseCompatibleTextRendering = True
        '
        'pnlMensaje
        '
        Me.pnlMensaje.Controls.Add(Me.GroupBox1)
        Me.pnlMensaje.Controls.Add(Me.GroupBox2)
        Me.pnlMensaje.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMensaje.Location = New System.Drawing.Point(3, 674)
        Me.pnlMensaje.Name = "pnlMensaje"
        Me.pnlMensaje.Size = New System.Drawing.Size(670, 62)
        Me.pnlMensaje.TabIndex = 3
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.btnImagen)
        Me.GroupBox1.Controls.Add(Me.btnVer)
        Me.GroupBox1.Controls.Add(Me.btnDuplicar)
        Me.GroupBox1.Controls.Add(Me.btnEliminarContrato)
        Me.GroupBox1.Location = New System.Drawing.Point(293, -1)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(353, 59)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Contrato Seleccionado"
        '
        'btnImagen
        '
        Me.btnImagen.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnImagen.Location = New System.Drawing.Point(257, 17)
        Me.btnImagen.Name = "btnImagen"
        Me.btnImagen.Size = New System.Drawing.Size(88, 35)
        Me.btnImagen.TabIndex = 0
        Me.btnImagen.Text = "Asignar Imagen"
        Me.btnImagen.UseVisualStyleBackColor = True
        '
        'btnVer
        '
        Me.btnVer.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnVer.Location = New System.Drawing.Point(171, 17)
        Me.btnVer.Name = "btnVer"
        Me.btnVer.Size = New System.Drawing.Size(80, 35)
        Me.btnVer.TabIndex = 1
        Me.btnVer.Text = "Ver Imagen"
        Me.btnVer.UseVisualStyleBackColor = True
        '
        'btnDuplicar
        '
        Me.btnDuplicar.Location = New System.Drawing.Point(16, 17)
        Me.btnDuplicar.Name = "btnDuplicar"
        Me.btnDuplicar.Size = New System.Drawing.Size(70, 35)
        Me.btnDuplicar.TabIndex = 1
        Me.btnDuplicar.Text = "&Duplicar"
        Me.btnDuplicar.UseVisualStyleBackColor = True
        '
        'btnEliminarContrato
        '
        Me.btnEliminarContrato.Location = New System.Drawing.Point(92, 17)
        Me.btnEliminarContrato.Name = "btnEliminarContrato"
        Me.btnEliminarContrato.Size = New System.Drawing.Size(64, 35)
        Me.btnEliminarContrato.TabIndex = 0
        Me.btnEliminarContrato.Text = "&Eliminar"
        Me.btnEliminarContrato.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.btnGenerarVenta)
        Me.GroupBox2.Controls.Add(Me.btnAbrirVenta)
        Me.GroupBox2.Controls.Add(Me.btnAsociarVenta)
        Me.GroupBox2.Controls.Add(Me.btnQuitarVenta)
        Me.GroupBox2.Location = New System.Drawing.Point(2, 0)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(285, 59)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Venta del Contrato Seleccionado"
        '
        'btnGenerarVenta
        '
        Me.btnGenerarVenta.Location = New System.Drawing.Point(135, 16)
        Me.btnGenerarVenta.Name = "btnGenerarVenta"
        Me.btnGenerarVenta.Size = New System.Drawing.Size(58, 35)
        Me.btnGenerarVenta.TabIndex = 0
        Me.btnGenerarVenta.Text = "&Generar"
        Me.btnGenerarVenta.UseVisualStyleBackColor = True
        '
        'btnAbrirVenta
        '
        Me.btnAbrirVenta.Location = New System.Drawing.Point(7, 16)
        Me.btnAbrirVenta.Name = "btnAbrirVenta"
        Me.btnAbrirVenta.Size = New System.Drawing.Size(58, 35)
        Me.btnAbrirVenta.TabIndex = 1
        Me.btnAbrirVenta.Text = "A&brir"
        Me.btnAbrirVenta.UseVisualStyleBackColor = True
        '
        'btnAsociarVenta
        '
        Me.btnAsociarVenta.Location = New System.Drawing.Point(71, 16)
        Me.btnAsociarVenta.Name = "btnAsociarVenta"
        Me.btnAsociarVenta.Size = New System.Drawing.Size(58, 35)
        Me.btnAsociarVenta.TabIndex = 2
        Me.btnAsociarVenta.Text = "Asociar"
        Me.btnAsociarVenta.UseVisualStyleBackColor = True
        '
        'btnQuitarVenta
        '
        Me.btnQuitarVenta.Location = New System.Drawing.Point(221, 16)
        Me.btnQuitarVenta.Name = "btnQuitarVenta"
        Me.btnQuitarVenta.Size = New System.Drawing.Size(58, 35)
        Me.btnQuitarVenta.TabIndex = 3
        Me.btnQuitarVenta.Text = "Quitar"
        Me.btnQuitarVenta.UseVisualStyleBackColor = True
        '
        'tabOperar
        '
        Me.tlpGeneral.SetColumnSpan(Me.tabOperar, 2)
        Me.tabOperar.Controls.Add(Me.tabContratos)
        Me.tabOperar.Controls.Add(Me.tabDetalle)
        Me.tabOperar.Controls.Add(Me.tabImpresion)
        Me.tabOperar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabOperar.Location = New System.Drawing.Point(3, 3)
        Me.tabOperar.Name = "tabOperar"
        Me.tabOperar.SelectedIndex = 0
        Me.tabOperar.Size = New System.Drawing.Size(1288, 147)
        Me.tabOperar.TabIndex = 0
        '
        'tabContratos
        '
        Me.tabContratos.Controls.Add(Me.pnlTop)
        Me.tabContratos.Location = New System.Drawing.Point(4, 22)
        Me.tabContratos.Name = "tabContratos"
        Me.tabContratos.Padding = New System.Windows.Forms.Padding(3)
        Me.tabContratos.Size = New System.Drawing.Size(1280, 121)
        Me.tabContratos.TabIndex = 0
        Me.tabContratos.Text = "Contratos (F4)"
        Me.tabContratos.UseVisualStyleBackColor = True
        '
        'pnlTop
        '
        Me.pnlTop.Controls.Add(Me.chkDescuentoAplicado)
        Me.pnlTop.Controls.Add(Me.txtMontoDescontado)
        Me.pnlTop.Controls.Add(Me.Label7)
        Me.pnlTop.Controls.Add(Me.chkIva)
        Me.pnlTop.Controls.Add(Me.Label2)
        Me.pnlTop.Controls.Add(Me.Label1)
        Me.pnlTop.Controls.Add(Me.txtNumero)
        Me.pnlTop.Controls.Add(Me.txtFecha)
        Me.pnlTop.Controls.Add(Me.txtMonto)
        Me.pnlTop.Controls.Add(Me.labelEditandoContratos)
        Me.pnlTop.Controls.Add(Me.Label5)
        Me.pnlTop.Controls.Add(Me.lblCodigo)
        Me.pnlTop.Controls.Add(Me.btnGuardar)
        Me.pnlTop.Controls.Add(Me.txtDescripcion)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTop.Location = New System.Drawing.Point(3, 3)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(1274, 115)
        Me.pnlTop.TabIndex = 0
        '
        'chkDescuentoAplicado
        '
        Me.chkDescuentoAplicado.AutoSize = True
        Me.chkDescuentoAplicado.Location = New System.Drawing.Point(747, 81)
        Me.chkDescuentoAplicado.Name = "chkDescuentoAplicado"
        Me.chkDescuentoAplicado.Size = New System.Drawing.Size(122, 17)
        Me.chkDescuentoAplicado.TabIndex = 6
        Me.chkDescuentoAplicado.Text = "Descuento Aplicado"
        Me.chkDescuentoAplicado.UseVisualStyleBackColor = True
        '
        'txtMontoDescontado
        '
        Me.txtMontoDescontado.decimales = 2
        Me.txtMontoDescontado.Formato = "g"
        Me.txtMontoDescontado.Location = New System.Drawing.Point(479, 53)
        Me.txtMontoDescontado.Minimo = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtMontoDescontado.Name = "txtMontoDescontado"
        Me.txtMontoDescontado.Size = New System.Drawing.Size(128, 20)
        Me.txtMontoDescontado.TabIndex = 3
        Me.txtMontoDescontado.Text = "Q0.00"
        Me.txtMontoDescontado.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(479, 37)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(98, 13)
        Me.Label7.TabIndex = 150
        Me.Label7.Text = "Monto Descontado"
        '
        'chkIva
        '
        Me.chkIva.AutoSize = True
        Me.chkIva.Location = New System.Drawing.Point(747, 55)
        Me.chkIva.Name = "chkIva"
        Me.chkIva.Size = New System.Drawing.Size(80, 17)
        Me.chkIva.TabIndex = 5
        Me.chkIva.Text = "Incluye IVA"
        Me.chkIva.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(5, 37)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(37, 13)
        Me.Label2.TabIndex = 148
        Me.Label2.Text = "Fecha"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(79, 37)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(44, 13)
        Me.Label1.TabIndex = 147
        Me.Label1.Text = "Número"
        '
        'txtNumero
        '
        Me.txtNumero.Location = New System.Drawing.Point(82, 53)
        Me.txtNumero.MaxLength = 50
        Me.txtNumero.Name = "txtNumero"
        Me.txtNumero.Size = New System.Drawing.Size(79, 20)
        Me.txtNumero.TabIndex = 1
        '
        'txtFecha
        '
        Me.txtFecha.Location = New System.Drawing.Point(8, 53)
        Me.txtFecha.Name = "txtFecha"
        Me.txtFecha.Size = New System.Drawing.Size(68, 20)
        Me.txtFecha.TabIndex = 0
        '
        'txtMonto
        '
        Me.txtMonto.decimales = 2
        Me.txtMonto.Formato = "g"
        Me.txtMonto.Location = New System.Drawing.Point(613, 53)
        Me.txtMonto.Minimo = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtMonto.Name = "txtMonto"
        Me.txtMonto.Size = New System.Drawing.Size(128, 20)
        Me.txtMonto.TabIndex = 4
        Me.txtMonto.Text = "Q0.00"
        Me.txtMonto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'labelEditandoContratos
        '
        Me.labelEditandoContratos.AutoSize = True
        Me.labelEditandoContratos.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelEditandoContratos.ForeColor = System.Drawing.Color.OrangeRed
        Me.labelEditandoContratos.Location = New System.Drawing.Point(5, 9)
        Me.labelEditandoContratos.Name = "labelEditandoContratos"
        Me.labelEditandoContratos.Size = New System.Drawing.Size(321, 16)
        Me.labelEditandoContratos.TabIndex = 11
        Me.labelEditandoContratos.Text = "Editando Línea (presione ESC para cancelar)"
        Me.labelEditandoContratos.Visible = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(610, 37)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(37, 13)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "Monto"
        '
        'lblCodigo
        '
        Me.lblCodigo.AutoSize = True
        Me.lblCodigo.Location = New System.Drawing.Point(167, 37)
        Me.lblCodigo.Name = "lblCodigo"
        Me.lblCodigo.Size = New System.Drawing.Size(63, 13)
        Me.lblCodigo.TabIndex = 6
        Me.lblCodigo.Text = "Descripción"
        '
        'btnGuardar
        '
        Me.btnGuardar.Location = New System.Drawing.Point(886, 53)
        Me.btnGuardar.Name = "btnGuardar"
        Me.btnGuardar.Size = New System.Drawing.Size(112, 33)
        Me.btnGuardar.TabIndex = 7
        Me.btnGuardar.Text = "Agregar"
        Me.btnGuardar.UseVisualStyleBackColor = True
        '
        'txtDescripcion
        '
        Me.txtDescripcion.Location = New System.Drawing.Point(167, 53)
        Me.txtDescripcion.MaxLength = 250
        Me.txtDescripcion.Multiline = True
        Me.txtDescripcion.Name = "txtDescripcion"
        Me.txtDescripcion.Size = New System.Drawing.Size(306, 45)
        Me.txtDescripcion.TabIndex = 2
        '
        'tabDetalle
        '
        Me.tabDetalle.Controls.Add(Me.Panel2)
        Me.tabDetalle.Location = New System.Drawing.Point(4, 22)
        Me.tabDetalle.Name = "tabDetalle"
        Me.tabDetalle.Padding = New System.Windows.Forms.Padding(3)
        Me.tabDetalle.Size = New System.Drawing.Size(1280, 121)
        Me.tabDetalle.TabIndex = 2
        Me.tabDetalle.Text = "Detalle Venta (F1)"
        Me.tabDetalle.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.txtDescuentoDetalle)
        Me.Panel2.Controls.Add(Me.Label3)
        Me.Panel2.Controls.Add(Me.labelAvisoDetalle)
        Me.Panel2.Controls.Add(Me.chkAbierto)
        Me.Panel2.Controls.Add(Me.txtSubtotalDetalle)
        Me.Panel2.Controls.Add(Me.Label10)
        Me.Panel2.Controls.Add(Me.txtCantidadDetalle)
        Me.Panel2.Controls.Add(Me.labelEditandoDetalle)
        Me.Panel2.Controls.Add(Me.Label14)
        Me.Panel2.Controls.Add(Me.labelNombreDetalle)
        Me.Panel2.Controls.Add(Me.labelCodigoDetalle)
        Me.Panel2.Controls.Add(Me.btnGuardarDetalle)
        Me.Panel2.Controls.Add(Me.cbbNombre)
        Me.Panel2.Controls.Add(Me.cbbCodigo)
        Me.Panel2.Controls.Add(Me.txtDescripcionDetalle)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(3, 3)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1274, 115)
        Me.Panel2.TabIndex = 1
        '
        'txtDescuentoDetalle
        '
        Me.txtDescuentoDetalle.decimales = 2
        Me.txtDescuentoDetalle.Formato = "g"
        Me.txtDescuentoDetalle.Location = New System.Drawing.Point(590, 49)
        Me.txtDescuentoDetalle.Minimo = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDescuentoDetalle.Name = "txtDescuentoDetalle"
        Me.txtDescuentoDetalle.Size = New System.Drawing.Size(101, 20)
        Me.txtDescuentoDetalle.TabIndex = 4
        Me.txtDescuentoDetalle.Text = "Q0.00"
        Me.txtDescuentoDetalle.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(587, 33)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(65, 13)
        Me.Label3.TabIndex = 154
        Me.Label3.Text = "Descontado"
        '
        'labelAvisoDetalle
        '
        Me.labelAvisoDetalle.Location = New System.Drawing.Point(801, 82)
        Me.labelAvisoDetalle.Name = "labelAvisoDetalle"
        Me.labelAvisoDetalle.Size = New System.Drawing.Size(129, 32)
        Me.labelAvisoDetalle.TabIndex = 152
        Me.labelAvisoDetalle.Text = "Seleccione un contrato de la lista para agregar detalle"
        Me.labelAvisoDetalle.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'chkAbierto
        '
        Me.chkAbierto.AutoSize = True
        Me.chkAbierto.Location = New System.Drawing.Point(10, 9)
        Me.chkAbierto.Name = "chkAbierto"
        Me.chkAbierto.Size = New System.Drawing.Size(59, 17)
        Me.chkAbierto.TabIndex = 7
        Me.chkAbierto.TabStop = False
        Me.chkAbierto.Text = "&Abierto"
        Me.chkAbierto.UseVisualStyleBackColor = True
        '
        'txtSubtotalDetalle
        '
        Me.txtSubtotalDetalle.decimales = 2
        Me.txtSubtotalDetalle.Formato = "g"
        Me.txtSubtotalDetalle.Location = New System.Drawing.Point(697, 49)
        Me.txtSubtotalDetalle.Minimo = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtSubtotalDetalle.Name = "txtSubtotalDetalle"
        Me.txtSubtotalDetalle.Size = New System.Drawing.Size(101, 20)
        Me.txtSubtotalDetalle.TabIndex = 5
        Me.txtSubtotalDetalle.Text = "Q0.00"
        Me.txtSubtotalDetalle.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(7, 33)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(49, 13)
        Me.Label10.TabIndex = 141
        Me.Label10.Text = "Cantidad"
        '
        'txtCantidadDetalle
        '
        Me.txtCantidadDetalle.decimales = 2
        Me.txtCantidadDetalle.Formato = "g"
        Me.txtCantidadDetalle.Location = New System.Drawing.Point(10, 49)
        Me.txtCantidadDetalle.MaxLength = 50
        Me.txtCantidadDetalle.Minimo = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.txtCantidadDetalle.Name = "txtCantidadDetalle"
        Me.txtCantidadDetalle.Size = New System.Drawing.Size(70, 20)
        Me.txtCantidadDetalle.TabIndex = 0
        Me.txtCantidadDetalle.Text = "1"
        Me.txtCantidadDetalle.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'labelEditandoDetalle
        '
        Me.labelEditandoDetalle.AutoSize = True
        Me.labelEditandoDetalle.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelEditandoDetalle.ForeColor = System.Drawing.Color.OrangeRed
        Me.labelEditandoDetalle.Location = New System.Drawing.Point(85, 8)
        Me.labelEditandoDetalle.Name = "labelEditandoDetalle"
        Me.labelEditandoDetalle.Size = New System.Drawing.Size(321, 16)
        Me.labelEditandoDetalle.TabIndex = 11
        Me.labelEditandoDetalle.Text = "Editando Línea (presione ESC para cancelar)"
        Me.labelEditandoDetalle.Visible = False
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(694, 33)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(46, 13)
        Me.Label14.TabIndex = 10
        Me.Label14.Text = "Subtotal"
        '
        'labelNombreDetalle
        '
        Me.labelNombreDetalle.AutoSize = True
        Me.labelNombreDetalle.Location = New System.Drawing.Point(238, 33)
        Me.labelNombreDetalle.Name = "labelNombreDetalle"
        Me.labelNombreDetalle.Size = New System.Drawing.Size(44, 13)
        Me.labelNombreDetalle.TabIndex = 6
        Me.labelNombreDetalle.Text = "Nombre"
        '
        'labelCodigoDetalle
        '
        Me.labelCodigoDetalle.AutoSize = True
        Me.labelCodigoDetalle.Location = New System.Drawing.Point(83, 33)
        Me.labelCodigoDetalle.Name = "labelCodigoDetalle"
        Me.labelCodigoDetalle.Size = New System.Drawing.Size(40, 13)
        Me.labelCodigoDetalle.TabIndex = 3
        Me.labelCodigoDetalle.Text = "Código"
        '
        'btnGuardarDetalle
        '
        Me.btnGuardarDetalle.Location = New System.Drawing.Point(804, 47)
        Me.btnGuardarDetalle.Name = "btnGuardarDetalle"
        Me.btnGuardarDetalle.Size = New System.Drawing.Size(126, 32)
        Me.btnGuardarDetalle.TabIndex = 6
        Me.btnGuardarDetalle.Text = "Agregar"
        Me.btnGuardarDetalle.UseVisualStyleBackColor = True
        '
        'cbbNombre
        '
        Me.cbbNombre.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbbNombre.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbbNombre.Location = New System.Drawing.Point(240, 49)
        Me.cbbNombre.Name = "cbbNombre"
        Me.cbbNombre.Size = New System.Drawing.Size(344, 21)
        Me.cbbNombre.TabIndex = 2
        '
        'cbbCodigo
        '
        Me.cbbCodigo.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbbCodigo.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbbCodigo.DropDownHeight = 130
        Me.cbbCodigo.DropDownWidth = 200
        Me.cbbCodigo.IntegralHeight = False
        Me.cbbCodigo.Location = New System.Drawing.Point(86, 48)
        Me.cbbCodigo.MaxDropDownItems = 10
        Me.cbbCodigo.Name = "cbbCodigo"
        Me.cbbCodigo.Size = New System.Drawing.Size(148, 21)
        Me.cbbCodigo.TabIndex = 1
        '
        'txtDescripcionDetalle
        '
        Me.txtDescripcionDetalle.Location = New System.Drawing.Point(86, 49)
        Me.txtDescripcionDetalle.Multiline = True
        Me.txtDescripcionDetalle.Name = "txtDescripcionDetalle"
        Me.txtDescripcionDetalle.Size = New System.Drawing.Size(498, 51)
        Me.txtDescripcionDetalle.TabIndex = 3
        Me.txtDescripcionDetalle.Visible = False
        '
        'tabImpresion
        '
        Me.tabImpresion.Controls.Add(Me.Panel1)
        Me.tabImpresion.Location = New System.Drawing.Point(4, 22)
        Me.tabImpresion.Name = "tabImpresion"
        Me.tabImpresion.Padding = New System.Windows.Forms.Padding(3)
        Me.tabImpresion.Size = New System.Drawing.Size(1280, 121)
        Me.tabImpresion.TabIndex = 1
        Me.tabImpresion.Text = "Impresión Venta (F2)"
        Me.tabImpresion.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnCopiarDetalle)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.txtDescuentoImpresion)
        Me.Panel1.Controls.Add(Me.labelAvisoImpresion)
        Me.Panel1.Controls.Add(Me.txtSubtotalImpresion)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.btnGuardarImpresion)
        Me.Panel1.Controls.Add(Me.txtCodigoImpresion)
        Me.Panel1.Controls.Add(Me.labelCantidad)
        Me.Panel1.Controls.Add(Me.txtCantidadImpresion)
        Me.Panel1.Controls.Add(Me.labelEditandoImpresion)
        Me.Panel1.Controls.Add(Me.lblNombre)
        Me.Panel1.Controls.Add(Me.Label9)
        Me.Panel1.Controls.Add(Me.txtDescripcionImpresion)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(3, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1274, 115)
        Me.Panel1.TabIndex = 1
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(640, 30)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(65, 13)
        Me.Label8.TabIndex = 155
        Me.Label8.Text = "Descontado"
        '
        'txtDescuentoImpresion
        '
        Me.txtDescuentoImpresion.decimales = 2
        Me.txtDescuentoImpresion.Formato = "g"
        Me.txtDescuentoImpresion.Location = New System.Drawing.Point(643, 46)
        Me.txtDescuentoImpresion.Minimo = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDescuentoImpresion.Name = "txtDescuentoImpresion"
        Me.txtDescuentoImpresion.Size = New System.Drawing.Size(103, 20)
        Me.txtDescuentoImpresion.TabIndex = 3
        Me.txtDescuentoImpresion.Text = "Q0.00"
        Me.txtDescuentoImpresion.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'labelAvisoImpresion
        '
        Me.labelAvisoImpresion.Location = New System.Drawing.Point(856, 81)
        Me.labelAvisoImpresion.Name = "labelAvisoImpresion"
        Me.labelAvisoImpresion.Size = New System.Drawing.Size(129, 32)
        Me.labelAvisoImpresion.TabIndex = 153
        Me.labelAvisoImpresion.Text = "Seleccione un contrato de la lista para agregar detalle"
        Me.labelAvisoImpresion.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'txtSubtotalImpresion
        '
        Me.txtSubtotalImpresion.decimales = 2
        Me.txtSubtotalImpresion.Formato = "g"
        Me.txtSubtotalImpresion.Location = New System.Drawing.Point(752, 46)
        Me.txtSubtotalImpresion.Minimo = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtSubtotalImpresion.Name = "txtSubtotalImpresion"
        Me.txtSubtotalImpresion.Size = New System.Drawing.Size(101, 20)
        Me.txtSubtotalImpresion.TabIndex = 4
        Me.txtSubtotalImpresion.Text = "Q0.00"
        Me.txtSubtotalImpresion.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(749, 30)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(46, 13)
        Me.Label4.TabIndex = 145
        Me.Label4.Text = "Subtotal"
        '
        'btnGuardarImpresion
        '
        Me.btnGuardarImpresion.Location = New System.Drawing.Point(859, 46)
        Me.btnGuardarImpresion.Name = "btnGuardarImpresion"
        Me.btnGuardarImpresion.Size = New System.Drawing.Size(126, 32)
        Me.btnGuardarImpresion.TabIndex = 5
        Me.btnGuardarImpresion.Text = "Agregar"
        Me.btnGuardarImpresion.UseVisualStyleBackColor = True
        '
        'txtCodigoImpresion
        '
        Me.txtCodigoImpresion.Location = New System.Drawing.Point(60, 46)
        Me.txtCodigoImpresion.Name = "txtCodigoImpresion"
        Me.txtCodigoImpresion.Size = New System.Drawing.Size(166, 20)
        Me.txtCodigoImpresion.TabIndex = 1
        '
        'labelCantidad
        '
        Me.labelCantidad.AutoSize = True
        Me.labelCantidad.Location = New System.Drawing.Point(5, 30)
        Me.labelCantidad.Name = "labelCantidad"
        Me.labelCantidad.Size = New System.Drawing.Size(49, 13)
        Me.labelCantidad.TabIndex = 141
        Me.labelCantidad.Text = "Cantidad"
        '
        'txtCantidadImpresion
        '
        Me.txtCantidadImpresion.decimales = 2
        Me.txtCantidadImpresion.Formato = "g"
        Me.txtCantidadImpresion.Location = New System.Drawing.Point(8, 46)
        Me.txtCantidadImpresion.MaxLength = 50
        Me.txtCantidadImpresion.Minimo = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.txtCantidadImpresion.Name = "txtCantidadImpresion"
        Me.txtCantidadImpresion.Size = New System.Drawing.Size(46, 20)
        Me.txtCantidadImpresion.TabIndex = 0
        Me.txtCantidadImpresion.Text = "1"
        Me.txtCantidadImpresion.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'labelEditandoImpresion
        '
        Me.labelEditandoImpresion.AutoSize = True
        Me.labelEditandoImpresion.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelEditandoImpresion.ForeColor = System.Drawing.Color.OrangeRed
        Me.labelEditandoImpresion.Location = New System.Drawing.Point(6, 8)
        Me.labelEditandoImpresion.Name = "labelEditandoImpresion"
        Me.labelEditandoImpresion.Size = New System.Drawing.Size(321, 16)
        Me.labelEditandoImpresion.TabIndex = 11
        Me.labelEditandoImpresion.Text = "Editando Línea (presione ESC para cancelar)"
        Me.labelEditandoImpresion.Visible = False
        '
        'lblNombre
        '
        Me.lblNombre.AutoSize = True
        Me.lblNombre.Location = New System.Drawing.Point(229, 30)
        Me.lblNombre.Name = "lblNombre"
        Me.lblNombre.Size = New System.Drawing.Size(63, 13)
        Me.lblNombre.TabIndex = 6
        Me.lblNombre.Text = "Descripción"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(63, 30)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(40, 13)
        Me.Label9.TabIndex = 3
        Me.Label9.Text = "Código"
        '
        'txtDescripcionImpresion
        '
        Me.txtDescripcionImpresion.Location = New System.Drawing.Point(232, 46)
        Me.txtDescripcionImpresion.Multiline = True
        Me.txtDescripcionImpresion.Name = "txtDescripcionImpresion"
        Me.txtDescripcionImpresion.Size = New System.Drawing.Size(405, 49)
        Me.txtDescripcionImpresion.TabIndex = 2
        '
        'tlpDetalle
        '
        Me.tlpDetalle.ColumnCount = 1
        Me.tlpDetalle.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpDetalle.Controls.Add(Me.dgvDetalle, 0, 1)
        Me.tlpDetalle.Controls.Add(Me.tlpHeaderDetalle, 0, 0)
        Me.tlpDetalle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpDetalle.Location = New System.Drawing.Point(679, 156)
        Me.tlpDetalle.Name = "tlpDetalle"
        Me.tlpDetalle.RowCount = 2
        Me.tlpDetalle.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 35.0!))
        Me.tlpDetalle.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpDetalle.Size = New System.Drawing.Size(612, 253)
        Me.tlpDetalle.TabIndex = 13
        '
        'dgvDetalle
        '
        Me.dgvDetalle.AllowUserToAddRows = False
        Me.dgvDetalle.AllowUserToDeleteRows = False
        Me.dgvDetalle.AllowUserToResizeRows = False
        Me.dgvDetalle.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgvDetalle.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dgvDetalle.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgvDetalle.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvDetalle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvDetalle.Location = New System.Drawing.Point(3, 38)
        Me.dgvDetalle.Name = "dgvDetalle"
        Me.dgvDetalle.ReadOnly = True
        Me.dgvDetalle.RowHeadersVisible = False
        Me.dgvDetalle.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvDetalle.Size = New System.Drawing.Size(606, 212)
        Me.dgvDetalle.StandardTab = True
        Me.dgvDetalle.TabIndex = 0
        Me.dgvDetalle.TabStop = False
        '
        'tlpHeaderDetalle
        '
        Me.tlpHeaderDetalle.ColumnCount = 5
        Me.tlpHeaderDetalle.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 120.0!))
        Me.tlpHeaderDetalle.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.tlpHeaderDetalle.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.tlpHeaderDetalle.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpHeaderDetalle.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpHeaderDetalle.Controls.Add(Me.labelDetalle, 0, 0)
        Me.tlpHeaderDetalle.Controls.Add(Me.labelLineasDetalle, 1, 0)
        Me.tlpHeaderDetalle.Controls.Add(Me.labelTotalDetalle, 4, 0)
        Me.tlpHeaderDetalle.Controls.Add(Me.labelCantidadDetalle, 2, 0)
        Me.tlpHeaderDetalle.Controls.Add(Me.labelDescuentoDetalle, 3, 0)
        Me.tlpHeaderDetalle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpHeaderDetalle.Location = New System.Drawing.Point(3, 3)
        Me.tlpHeaderDetalle.Name = "tlpHeaderDetalle"
        Me.tlpHeaderDetalle.RowCount = 1
        Me.tlpHeaderDetalle.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpHeaderDetalle.Size = New System.Drawing.Size(606, 29)
        Me.tlpHeaderDetalle.TabIndex = 4
        '
        'labelDetalle
        '
        Me.labelDetalle.AutoSize = True
        Me.labelDetalle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labelDetalle.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelDetalle.Location = New System.Drawing.Point(3, 0)
        Me.labelDetalle.Name = "labelDetalle"
        Me.labelDetalle.Size = New System.Drawing.Size(114, 29)
        Me.labelDetalle.TabIndex = 146
        Me.labelDetalle.Text = "Detalle Venta"
        Me.labelDetalle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.labelDetalle.UseCompatibleTextRendering = True
        '
        'labelLineasDetalle
        '
        Me.labelLineasDetalle.AutoSize = True
        Me.labelLineasDetalle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labelLineasDetalle.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelLineasDetalle.Location = New System.Drawing.Point(123, 0)
        Me.labelLineasDetalle.Name = "labelLineasDetalle"
        Me.labelLineasDetalle.Size = New System.Drawing.Size(54, 29)
        Me.labelLineasDetalle.TabIndex = 144
        Me.labelLineasDetalle.Text = "Líneas:"
        Me.labelLineasDetalle.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.labelLineasDetalle.UseCompatibleTextRendering = True
        '
        'labelTotalDetalle
        '
        Me.labelTotalDetalle.AutoSize = True
        Me.labelTotalDetalle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labelTotalDetalle.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelTotalDetalle.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.labelTotalDetalle.Location = New System.Drawing.Point(554, 0)
        Me.labelTotalDetalle.Margin = New System.Windows.Forms.Padding(3, 0, 10, 0)
        Me.labelTotalDetalle.Name = "labelTotalDetalle"
        Me.labelTotalDetalle.Size = New System.Drawing.Size(42, 29)
        Me.labelTotalDetalle.TabIndex = 142
        Me.labelTotalDetalle.Text = "Q0.00"
        Me.labelTotalDetalle.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.labelTotalDetalle.UseCompatibleTextRendering = True
        '
        'labelCantidadDetalle
        '
        Me.labelCantidadDetalle.AutoSize = True
        Me.labelCantidadDetalle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labelCantidadDetalle.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelCantidadDetalle.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.labelCantidadDetalle.Location = New System.Drawing.Point(183, 0)
        Me.labelCantidadDetalle.Name = "labelCantidadDetalle"
        Me.labelCantidadDetalle.Size = New System.Drawing.Size(54, 29)
        Me.labelCantidadDetalle.TabIndex = 145
        Me.labelCantidadDetalle.Text = "0"
        Me.labelCantidadDetalle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.labelCantidadDetalle.UseCompatibleTextRendering = True
        '
        'labelDescuentoDetalle
        '
        Me.labelDescuentoDetalle.AutoSize = True
        Me.labelDescuentoDetalle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labelDescuentoDetalle.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelDescuentoDetalle.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.labelDescuentoDetalle.Location = New System.Drawing.Point(243, 0)
        Me.labelDescuentoDetalle.Name = "labelDescuentoDetalle"
        Me.labelDescuentoDetalle.Size = New System.Drawing.Size(305, 29)
        Me.labelDescuentoDetalle.TabIndex = 147
        Me.labelDescuentoDetalle.Text = "Q0.00"
        Me.labelDescuentoDetalle.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.labelDescuentoDetalle.UseCompatibleTextRendering = True
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.btnBorrarTodos)
        Me.Panel3.Controls.Add(Me.btnCerrar)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(679, 674)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(612, 62)
        Me.Panel3.TabIndex = 15
        '
        'btnBorrarTodos
        '
        Me.btnBorrarTodos.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnBorrarTodos.Location = New System.Drawing.Point(7, 16)
        Me.btnBorrarTodos.Name = "btnBorrarTodos"
        Me.btnBorrarTodos.Size = New System.Drawing.Size(156, 35)
        Me.btnBorrarTodos.TabIndex = 2
        Me.btnBorrarTodos.Text = "Eliminar Todos los Contratos"
        Me.btnBorrarTodos.UseVisualStyleBackColor = True
        '
        'btnCerrar
        '
        Me.btnCerrar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCerrar.Location = New System.Drawing.Point(487, 16)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(112, 35)
        Me.btnCerrar.TabIndex = 2
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'tlpContratos
        '
        Me.tlpContratos.ColumnCount = 1
        Me.tlpContratos.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpContratos.Controls.Add(Me.tlpHeaderContratos, 0, 0)
        Me.tlpContratos.Controls.Add(Me.dgvLineas, 0, 1)
        Me.tlpContratos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpContratos.Location = New System.Drawing.Point(3, 156)
        Me.tlpContratos.Name = "tlpContratos"
        Me.tlpContratos.RowCount = 2
        Me.tlpGeneral.SetRowSpan(Me.tlpContratos, 2)
        Me.tlpContratos.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 35.0!))
        Me.tlpContratos.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpContratos.Size = New System.Drawing.Size(670, 512)
        Me.tlpContratos.TabIndex = 16
        '
        'tlpHeaderContratos
        '
        Me.tlpHeaderContratos.ColumnCount = 5
        Me.tlpHeaderContratos.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 120.0!))
        Me.tlpHeaderContratos.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.tlpHeaderContratos.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.tlpHeaderContratos.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpHeaderContratos.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpHeaderContratos.Controls.Add(Me.labelContratos, 0, 0)
        Me.tlpHeaderContratos.Controls.Add(Me.labelLineasContratos, 1, 0)
        Me.tlpHeaderContratos.Controls.Add(Me.labelTotalContratos, 4, 0)
        Me.tlpHeaderContratos.Controls.Add(Me.labelCantidadContratos, 2, 0)
        Me.tlpHeaderContratos.Controls.Add(Me.labelDescuentoContratos, 3, 0)
        Me.tlpHeaderContratos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpHeaderContratos.Location = New System.Drawing.Point(3, 3)
        Me.tlpHeaderContratos.Name = "tlpHeaderContratos"
        Me.tlpHeaderContratos.RowCount = 1
        Me.tlpHeaderContratos.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpHeaderContratos.Size = New System.Drawing.Size(664, 29)
        Me.tlpHeaderContratos.TabIndex = 5
        '
        'labelContratos
        '
        Me.labelContratos.AutoSize = True
        Me.labelContratos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labelContratos.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelContratos.Location = New System.Drawing.Point(3, 0)
        Me.labelContratos.Name = "labelContratos"
        Me.labelContratos.Size = New System.Drawing.Size(114, 29)
        Me.labelContratos.TabIndex = 146
        Me.labelContratos.Text = "Contratos"
        Me.labelContratos.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.labelContratos.UseCompatibleTextRendering = True
        '
        'labelLineasContratos
        '
        Me.labelLineasContratos.AutoSize = True
        Me.labelLineasContratos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labelLineasContratos.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelLineasContratos.Location = New System.Drawing.Point(123, 0)
        Me.labelLineasContratos.Name = "labelLineasContratos"
        Me.labelLineasContratos.Size = New System.Drawing.Size(54, 29)
        Me.labelLineasContratos.TabIndex = 144
        Me.labelLineasContratos.Text = "Líneas:"
        Me.labelLineasContratos.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.labelLineasContratos.UseCompatibleTextRendering = True
        '
        'labelTotalContratos
        '
        Me.labelTotalContratos.AutoSize = True
        Me.labelTotalContratos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labelTotalContratos.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelTotalContratos.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.labelTotalContratos.Location = New System.Drawing.Point(612, 0)
        Me.labelTotalContratos.Margin = New System.Windows.Forms.Padding(3, 0, 10, 0)
        Me.labelTotalContratos.Name = "labelTotalContratos"
        Me.labelTotalContratos.Size = New System.Drawing.Size(42, 29)
        Me.labelTotalContratos.TabIndex = 142
        Me.labelTotalContratos.Text = "Q0.00"
        Me.labelTotalContratos.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.labelTotalContratos.UseCompatibleTextRendering = True
        '
        'labelCantidadContratos
        '
        Me.labelCantidadContratos.AutoSize = True
        Me.labelCantidadContratos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labelCantidadContratos.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelCantidadContratos.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.labelCantidadContratos.Location = New System.Drawing.Point(183, 0)
        Me.labelCantidadContratos.Name = "labelCantidadContratos"
        Me.labelCantidadContratos.Size = New System.Drawing.Size(54, 29)
        Me.labelCantidadContratos.TabIndex = 145
        Me.labelCantidadContratos.Text = "0"
        Me.labelCantidadContratos.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.labelCantidadContratos.UseCompatibleTextRendering = True
        '
        'labelDescuentoContratos
        '
        Me.labelDescuentoContratos.AutoSize = True
        Me.labelDescuentoContratos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labelDescuentoContratos.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelDescuentoContratos.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.labelDescuentoContratos.Location = New System.Drawing.Point(243, 0)
        Me.labelDescuentoContratos.Name = "labelDescuentoContratos"
        Me.labelDescuentoContratos.Size = New System.Drawing.Size(363, 29)
        Me.labelDescuentoContratos.TabIndex = 148
        Me.labelDescuentoContratos.Text = "Q0.00"
        Me.labelDescuentoContratos.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.labelDescuentoContratos.UseCompatibleTextRendering = True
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
        Me.dgvLineas.Location = New System.Drawing.Point(3, 38)
        Me.dgvLineas.MultiSelect = False
        Me.dgvLineas.Name = "dgvLineas"
        Me.dgvLineas.ReadOnly = True
        Me.dgvLineas.RowHeadersVisible = False
        Me.dgvLineas.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvLineas.Size = New System.Drawing.Size(664, 471)
        Me.dgvLineas.StandardTab = True
        Me.dgvLineas.TabIndex = 0
        Me.dgvLineas.TabStop = False
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 739)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(1294, 22)
        Me.StatusStrip1.TabIndex = 1
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'btnCopiarDetalle
        '
        Me.btnCopiarDetalle.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnCopiarDetalle.Location = New System.Drawing.Point(1112, 46)
        Me.btnCopiarDetalle.Name = "btnCopiarDetalle"
        Me.btnCopiarDetalle.Size = New System.Drawing.Size(156, 32)
        Me.btnCopiarDetalle.TabIndex = 3
        Me.btnCopiarDetalle.Text = "Copiar desde Detalle"
        Me.btnCopiarDetalle.UseVisualStyleBackColor = True
        '
        'EditarContratos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1294, 761)
        Me.Controls.Add(Me.tlpGeneral)
        Me.Controls.Add(Me.StatusStrip1)
        Me.KeyPreview = True
        Me.Name = "EditarContratos"
        Me.Text = "EditarContratos"
        Me.tlpGeneral.ResumeLayout(False)
        Me.tlpImpresion.ResumeLayout(False)
        CType(Me.dgvImpresion, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tlpHeaderImpresion.ResumeLayout(False)
        Me.tlpHeaderImpresion.PerformLayout()
        Me.pnlMensaje.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.tabOperar.ResumeLayout(False)
        Me.tabContratos.ResumeLayout(False)
        Me.pnlTop.ResumeLayout(False)
        Me.pnlTop.PerformLayout()
        Me.tabDetalle.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.tabImpresion.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.tlpDetalle.ResumeLayout(False)
        CType(Me.dgvDetalle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tlpHeaderDetalle.ResumeLayout(False)
        Me.tlpHeaderDetalle.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.tlpContratos.ResumeLayout(False)
        Me.tlpHeaderContratos.ResumeLayout(False)
        Me.tlpHeaderContratos.PerformLayout()
        CType(Me.dgvLineas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tlpGeneral As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents pnlMensaje As System.Windows.Forms.Panel
    Friend WithEvents tabOperar As System.Windows.Forms.TabControl
    Friend WithEvents tabContratos As System.Windows.Forms.TabPage
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents chkIva As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtNumero As System.Windows.Forms.TextBox
    Friend WithEvents txtFecha As DORSANIA.General.Controles.TextBoxFecha
    Friend WithEvents txtMonto As DORSANIA.General.Controles.TextBoxDecimal
    Friend WithEvents labelEditandoContratos As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblCodigo As System.Windows.Forms.Label
    Friend WithEvents btnGuardar As System.Windows.Forms.Button
    Friend WithEvents txtDescripcion As System.Windows.Forms.TextBox
    Friend WithEvents tabImpresion As System.Windows.Forms.TabPage
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents txtCodigoImpresion As System.Windows.Forms.TextBox
    Friend WithEvents labelCantidad As System.Windows.Forms.Label
    Friend WithEvents txtCantidadImpresion As DORSANIA.General.Controles.TextBoxDecimal
    Friend WithEvents labelEditandoImpresion As System.Windows.Forms.Label
    Friend WithEvents lblNombre As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtDescripcionImpresion As System.Windows.Forms.TextBox
    Friend WithEvents tabDetalle As System.Windows.Forms.TabPage
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents chkAbierto As System.Windows.Forms.CheckBox
    Friend WithEvents txtSubtotalDetalle As DORSANIA.General.Controles.TextBoxDecimal
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtCantidadDetalle As DORSANIA.General.Controles.TextBoxDecimal
    Friend WithEvents labelEditandoDetalle As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents labelNombreDetalle As System.Windows.Forms.Label
    Friend WithEvents labelCodigoDetalle As System.Windows.Forms.Label
    Friend WithEvents btnGuardarDetalle As System.Windows.Forms.Button
    Friend WithEvents cbbNombre As System.Windows.Forms.ComboBox
    Friend WithEvents cbbCodigo As System.Windows.Forms.ComboBox
    Friend WithEvents txtDescripcionDetalle As System.Windows.Forms.TextBox
    Friend WithEvents tlpDetalle As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents dgvDetalle As System.Windows.Forms.DataGridView
    Friend WithEvents tlpHeaderDetalle As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents labelDetalle As System.Windows.Forms.Label
    Friend WithEvents labelLineasDetalle As System.Windows.Forms.Label
    Friend WithEvents labelTotalDetalle As DORSANIA.General.Controles.LabelFormato
    Friend WithEvents labelCantidadDetalle As DORSANIA.General.Controles.LabelFormato
    Friend WithEvents tlpImpresion As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents dgvImpresion As System.Windows.Forms.DataGridView
    Friend WithEvents tlpHeaderImpresion As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents labelImpresion As System.Windows.Forms.Label
    Friend WithEvents labelLineasImpresion As System.Windows.Forms.Label
    Friend WithEvents labelTotalImpresion As DORSANIA.General.Controles.LabelFormato
    Friend WithEvents labelCantidadImpresion As DORSANIA.General.Controles.LabelFormato
    Friend WithEvents txtMontoDescontado As DORSANIA.General.Controles.TextBoxDecimal
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents btnVer As System.Windows.Forms.Button
    Friend WithEvents btnImagen As System.Windows.Forms.Button
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents tlpContratos As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents dgvLineas As System.Windows.Forms.DataGridView
    Friend WithEvents tlpHeaderContratos As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents labelContratos As System.Windows.Forms.Label
    Friend WithEvents labelLineasContratos As System.Windows.Forms.Label
    Friend WithEvents labelTotalContratos As DORSANIA.General.Controles.LabelFormato
    Friend WithEvents labelCantidadContratos As DORSANIA.General.Controles.LabelFormato
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents txtSubtotalImpresion As DORSANIA.General.Controles.TextBoxDecimal
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnGuardarImpresion As System.Windows.Forms.Button
    Friend WithEvents labelAvisoDetalle As System.Windows.Forms.Label
    Friend WithEvents labelAvisoImpresion As System.Windows.Forms.Label
    Friend WithEvents btnBorrarTodos As System.Windows.Forms.Button
    Friend WithEvents btnDuplicar As System.Windows.Forms.Button
    Friend WithEvents txtDescuentoDetalle As DORSANIA.General.Controles.TextBoxDecimal
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtDescuentoImpresion As DORSANIA.General.Controles.TextBoxDecimal
    Friend WithEvents labelDescuentoDetalle As DORSANIA.General.Controles.LabelFormato
    Friend WithEvents labelDescuentoImpresion As DORSANIA.General.Controles.LabelFormato
    Friend WithEvents labelDescuentoContratos As DORSANIA.General.Controles.LabelFormato
    Friend WithEvents chkDescuentoAplicado As System.Windows.Forms.CheckBox
    Friend WithEvents btnAbrirVenta As System.Windows.Forms.Button
    Friend WithEvents btnEliminarContrato As System.Windows.Forms.Button
    Friend WithEvents btnQuitarVenta As System.Windows.Forms.Button
    Friend WithEvents btnAsociarVenta As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents btnGenerarVenta As System.Windows.Forms.Button
    Friend WithEvents btnCopiarDetalle As System.Windows.Forms.Button
End Class
End Namespace
