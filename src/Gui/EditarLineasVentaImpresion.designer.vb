Namespace Gui
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EditarLineasVentaImpresion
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
        Me.btnGuardar = New System.Windows.Forms.Button()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.dgvLineas = New System.Windows.Forms.DataGridView()
        Me.pnlMensaje = New System.Windows.Forms.Panel()
        Me.btnBajar = New System.Windows.Forms.Button()
        Me.btnSubir = New System.Windows.Forms.Button()
        Me.btnHojas = New System.Windows.Forms.Button()
        Me.btnSalidas = New System.Windows.Forms.Button()
        Me.btnDetalle = New System.Windows.Forms.Button()
        Me.btnDescuentos = New System.Windows.Forms.Button()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.pnlTop = New System.Windows.Forms.Panel()
        Me.txtCodigo = New System.Windows.Forms.TextBox()
        Me.txtSubtotal = New DORSANIA.General.Controles.TextBoxDecimal()
        Me.labelCantidad = New System.Windows.Forms.Label()
        Me.txtCantidad = New DORSANIA.General.Controles.TextBoxDecimal()
        Me.lblTotal = New DORSANIA.General.Controles.LabelFormato()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtDescuento = New DORSANIA.General.Controles.TextBoxDescuento()
        Me.lblEditando = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblNombre = New System.Windows.Forms.Label()
        Me.lblCodigo = New System.Windows.Forms.Label()
        Me.txtPrecio = New DORSANIA.General.Controles.TextBoxDecimal()
        Me.txtDescripcion = New System.Windows.Forms.TextBox()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.dgvLineas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlMensaje.SuspendLayout()
        Me.pnlTop.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnGuardar
        '
        Me.btnGuardar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnGuardar.Location = New System.Drawing.Point(810, 61)
        Me.btnGuardar.Name = "btnGuardar"
        Me.btnGuardar.Size = New System.Drawing.Size(62, 23)
        Me.btnGuardar.TabIndex = 10
        Me.btnGuardar.Text = "Agregar"
        Me.btnGuardar.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.dgvLineas, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.pnlMensaje, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.pnlTop, 0, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 3
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 128.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 73.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(884, 537)
        Me.TableLayoutPanel1.TabIndex = 0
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
        Me.dgvLineas.Location = New System.Drawing.Point(3, 131)
        Me.dgvLineas.Name = "dgvLineas"
        Me.dgvLineas.ReadOnly = True
        Me.dgvLineas.RowHeadersVisible = False
        Me.dgvLineas.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvLineas.Size = New System.Drawing.Size(878, 330)
        Me.dgvLineas.StandardTab = True
        Me.dgvLineas.TabIndex = 1
        Me.dgvLineas.TabStop = False
        '
        'pnlMensaje
        '
        Me.pnlMensaje.Controls.Add(Me.btnBajar)
        Me.pnlMensaje.Controls.Add(Me.btnSubir)
        Me.pnlMensaje.Controls.Add(Me.btnHojas)
        Me.pnlMensaje.Controls.Add(Me.btnSalidas)
        Me.pnlMensaje.Controls.Add(Me.btnDetalle)
        Me.pnlMensaje.Controls.Add(Me.btnDescuentos)
        Me.pnlMensaje.Controls.Add(Me.btnCerrar)
        Me.pnlMensaje.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMensaje.Location = New System.Drawing.Point(3, 467)
        Me.pnlMensaje.Name = "pnlMensaje"
        Me.pnlMensaje.Size = New System.Drawing.Size(878, 67)
        Me.pnlMensaje.TabIndex = 2
        '
        'btnBajar
        '
        Me.btnBajar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBajar.Location = New System.Drawing.Point(79, 17)
        Me.btnBajar.Name = "btnBajar"
        Me.btnBajar.Size = New System.Drawing.Size(60, 35)
        Me.btnBajar.TabIndex = 7
        Me.btnBajar.Text = "Bajar"
        Me.btnBajar.UseVisualStyleBackColor = True
        '
        'btnSubir
        '
        Me.btnSubir.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSubir.Location = New System.Drawing.Point(13, 17)
        Me.btnSubir.Name = "btnSubir"
        Me.btnSubir.Size = New System.Drawing.Size(60, 35)
        Me.btnSubir.TabIndex = 6
        Me.btnSubir.Text = "Subir"
        Me.btnSubir.UseVisualStyleBackColor = True
        '
        'btnHojas
        '
        Me.btnHojas.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnHojas.Location = New System.Drawing.Point(476, 17)
        Me.btnHojas.Name = "btnHojas"
        Me.btnHojas.Size = New System.Drawing.Size(154, 35)
        Me.btnHojas.TabIndex = 5
        Me.btnHojas.Text = "Importar Hojas de Trabajo"
        Me.btnHojas.UseVisualStyleBackColor = True
        '
        'btnSalidas
        '
        Me.btnSalidas.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSalidas.Location = New System.Drawing.Point(316, 17)
        Me.btnSalidas.Name = "btnSalidas"
        Me.btnSalidas.Size = New System.Drawing.Size(154, 35)
        Me.btnSalidas.TabIndex = 4
        Me.btnSalidas.Text = "Importar Salidas de Bodega"
        Me.btnSalidas.UseVisualStyleBackColor = True
        '
        'btnDetalle
        '
        Me.btnDetalle.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDetalle.Location = New System.Drawing.Point(177, 17)
        Me.btnDetalle.Name = "btnDetalle"
        Me.btnDetalle.Size = New System.Drawing.Size(133, 35)
        Me.btnDetalle.TabIndex = 3
        Me.btnDetalle.Text = "Importar Detalle Venta"
        Me.btnDetalle.UseVisualStyleBackColor = True
        '
        'btnDescuentos
        '
        Me.btnDescuentos.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDescuentos.Location = New System.Drawing.Point(668, 17)
        Me.btnDescuentos.Name = "btnDescuentos"
        Me.btnDescuentos.Size = New System.Drawing.Size(105, 35)
        Me.btnDescuentos.TabIndex = 2
        Me.btnDescuentos.Text = "Aplicar &Descuento"
        Me.btnDescuentos.UseVisualStyleBackColor = True
        '
        'btnCerrar
        '
        Me.btnCerrar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCerrar.Location = New System.Drawing.Point(779, 17)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(90, 35)
        Me.btnCerrar.TabIndex = 1
        Me.btnCerrar.Text = "Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'pnlTop
        '
        Me.pnlTop.Controls.Add(Me.txtCodigo)
        Me.pnlTop.Controls.Add(Me.txtSubtotal)
        Me.pnlTop.Controls.Add(Me.labelCantidad)
        Me.pnlTop.Controls.Add(Me.txtCantidad)
        Me.pnlTop.Controls.Add(Me.lblTotal)
        Me.pnlTop.Controls.Add(Me.Label7)
        Me.pnlTop.Controls.Add(Me.Label6)
        Me.pnlTop.Controls.Add(Me.txtDescuento)
        Me.pnlTop.Controls.Add(Me.lblEditando)
        Me.pnlTop.Controls.Add(Me.Label5)
        Me.pnlTop.Controls.Add(Me.Label4)
        Me.pnlTop.Controls.Add(Me.lblNombre)
        Me.pnlTop.Controls.Add(Me.lblCodigo)
        Me.pnlTop.Controls.Add(Me.btnGuardar)
        Me.pnlTop.Controls.Add(Me.txtPrecio)
        Me.pnlTop.Controls.Add(Me.txtDescripcion)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTop.Location = New System.Drawing.Point(3, 3)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(878, 122)
        Me.pnlTop.TabIndex = 0
        '
        'txtCodigo
        '
        Me.txtCodigo.Location = New System.Drawing.Point(60, 63)
        Me.txtCodigo.Name = "txtCodigo"
        Me.txtCodigo.Size = New System.Drawing.Size(166, 20)
        Me.txtCodigo.TabIndex = 2
        '
        'txtSubtotal
        '
        Me.txtSubtotal.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSubtotal.decimales = 2
        Me.txtSubtotal.Formato = "g"
        Me.txtSubtotal.Location = New System.Drawing.Point(733, 63)
        Me.txtSubtotal.Minimo = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtSubtotal.Name = "txtSubtotal"
        Me.txtSubtotal.Size = New System.Drawing.Size(71, 20)
        Me.txtSubtotal.TabIndex = 9
        Me.txtSubtotal.TabStop = False
        Me.txtSubtotal.Text = "Q0.00"
        Me.txtSubtotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'labelCantidad
        '
        Me.labelCantidad.AutoSize = True
        Me.labelCantidad.Location = New System.Drawing.Point(5, 47)
        Me.labelCantidad.Name = "labelCantidad"
        Me.labelCantidad.Size = New System.Drawing.Size(49, 13)
        Me.labelCantidad.TabIndex = 141
        Me.labelCantidad.Text = "Cantidad"
        '
        'txtCantidad
        '
        Me.txtCantidad.decimales = 2
        Me.txtCantidad.Formato = "g"
        Me.txtCantidad.Location = New System.Drawing.Point(8, 63)
        Me.txtCantidad.MaxLength = 50
        Me.txtCantidad.Minimo = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.txtCantidad.Name = "txtCantidad"
        Me.txtCantidad.Size = New System.Drawing.Size(46, 20)
        Me.txtCantidad.TabIndex = 0
        Me.txtCantidad.Text = "1"
        Me.txtCantidad.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblTotal
        '
        Me.lblTotal.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotal.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblTotal.Location = New System.Drawing.Point(646, 12)
        Me.lblTotal.Name = "lblTotal"
        Me.lblTotal.Size = New System.Drawing.Size(223, 24)
        Me.lblTotal.TabIndex = 139
        Me.lblTotal.Text = "Q0.00"
        Me.lblTotal.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblTotal.UseCompatibleTextRendering = True
        '
        'Label7
        '
        Me.Label7.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(585, 12)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(55, 27)
        Me.Label7.TabIndex = 138
        Me.Label7.Text = "Total:"
        Me.Label7.UseCompatibleTextRendering = True
        '
        'Label6
        '
        Me.Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(665, 47)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(59, 13)
        Me.Label6.TabIndex = 13
        Me.Label6.Text = "Descuento"
        '
        'txtDescuento
        '
        Me.txtDescuento.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDescuento.Formato = "Q#,##0.00;(Q#,##0.00)"
        Me.txtDescuento.Location = New System.Drawing.Point(668, 63)
        Me.txtDescuento.Name = "txtDescuento"
        Me.txtDescuento.Size = New System.Drawing.Size(59, 20)
        Me.txtDescuento.TabIndex = 8
        Me.txtDescuento.Text = "Q0.00"
        Me.txtDescuento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblEditando
        '
        Me.lblEditando.AutoSize = True
        Me.lblEditando.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEditando.ForeColor = System.Drawing.Color.OrangeRed
        Me.lblEditando.Location = New System.Drawing.Point(9, 18)
        Me.lblEditando.Name = "lblEditando"
        Me.lblEditando.Size = New System.Drawing.Size(321, 16)
        Me.lblEditando.TabIndex = 11
        Me.lblEditando.Text = "Editando Línea (presione ESC para cancelar)"
        Me.lblEditando.Visible = False
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(730, 47)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(46, 13)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "Subtotal"
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(588, 47)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(76, 13)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "Precio Unitario"
        '
        'lblNombre
        '
        Me.lblNombre.AutoSize = True
        Me.lblNombre.Location = New System.Drawing.Point(229, 47)
        Me.lblNombre.Name = "lblNombre"
        Me.lblNombre.Size = New System.Drawing.Size(63, 13)
        Me.lblNombre.TabIndex = 6
        Me.lblNombre.Text = "Descripción"
        '
        'lblCodigo
        '
        Me.lblCodigo.AutoSize = True
        Me.lblCodigo.Location = New System.Drawing.Point(63, 47)
        Me.lblCodigo.Name = "lblCodigo"
        Me.lblCodigo.Size = New System.Drawing.Size(40, 13)
        Me.lblCodigo.TabIndex = 3
        Me.lblCodigo.Text = "Código"
        '
        'txtPrecio
        '
        Me.txtPrecio.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPrecio.decimales = 2
        Me.txtPrecio.Formato = "g"
        Me.txtPrecio.Location = New System.Drawing.Point(591, 63)
        Me.txtPrecio.Minimo = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtPrecio.Name = "txtPrecio"
        Me.txtPrecio.Size = New System.Drawing.Size(71, 20)
        Me.txtPrecio.TabIndex = 7
        Me.txtPrecio.TabStop = False
        Me.txtPrecio.Text = "Q0.00"
        Me.txtPrecio.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtDescripcion
        '
        Me.txtDescripcion.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDescripcion.Location = New System.Drawing.Point(232, 63)
        Me.txtDescripcion.MaxLength = 32000
        Me.txtDescripcion.Multiline = True
        Me.txtDescripcion.Name = "txtDescripcion"
        Me.txtDescripcion.Size = New System.Drawing.Size(353, 49)
        Me.txtDescripcion.TabIndex = 4
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 537)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(884, 22)
        Me.StatusStrip1.TabIndex = 1
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'EditarLineasVentaImpresion
        '
        Me.AcceptButton = Me.btnGuardar
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(884, 559)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.KeyPreview = True
        Me.Name = "EditarLineasVentaImpresion"
        Me.Text = "EditarLineasVenta"
        Me.TableLayoutPanel1.ResumeLayout(False)
        CType(Me.dgvLineas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlMensaje.ResumeLayout(False)
        Me.pnlTop.ResumeLayout(False)
        Me.pnlTop.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents dgvLineas As DataGridView
    Friend WithEvents pnlTop As Panel
    Friend WithEvents txtPrecio As General.Controles.TextBoxDecimal
    Friend WithEvents btnGuardar As Button
    Friend WithEvents Label5 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents lblNombre As Label
    Friend WithEvents lblCodigo As Label
    Friend WithEvents lblEditando As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents txtDescuento As General.Controles.TextBoxDescuento
    Friend WithEvents StatusStrip1 As StatusStrip
    Friend WithEvents lblTotal As General.Controles.LabelFormato
    Friend WithEvents Label7 As Label
    Friend WithEvents pnlMensaje As Panel
    Friend WithEvents labelCantidad As Label
    Friend WithEvents txtCantidad As General.Controles.TextBoxDecimal
    Friend WithEvents txtSubtotal As General.Controles.TextBoxDecimal
    Friend WithEvents btnCerrar As Button
    Friend WithEvents txtDescripcion As TextBox
    Friend WithEvents btnDescuentos As Button
    Friend WithEvents txtCodigo As TextBox
    Friend WithEvents btnHojas As Button
    Friend WithEvents btnSalidas As Button
    Friend WithEvents btnDetalle As Button
    Friend WithEvents btnBajar As Button
    Friend WithEvents btnSubir As Button
End Class
End Namespace
