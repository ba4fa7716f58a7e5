Namespace Gui
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EditarReciboCaja
    Inherits FormEdicion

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
        Me.grRecibo = New System.Windows.Forms.GroupBox()
        Me.btnQuitarProyecto = New System.Windows.Forms.Button()
        Me.lblProyecto = New System.Windows.Forms.Label()
        Me.btnBuscarProyecto = New System.Windows.Forms.Button()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtObservaciones = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.chbAnticipo = New DORSANIA.General.Controles.Edicion.CheckBox()
        Me.lblCliente = New System.Windows.Forms.Label()
        Me.chbImpreso = New DORSANIA.General.Controles.Edicion.CheckBox()
        Me.btnBuscarCliente = New System.Windows.Forms.Button()
        Me.btnEditar = New System.Windows.Forms.Button()
        Me.lblDoc = New System.Windows.Forms.Label()
        Me.txtEmision = New DORSANIA.General.Controles.Edicion.TextBoxFecha()
        Me.lblEmision = New System.Windows.Forms.Label()
        Me.txtNumero = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.lblNumero = New System.Windows.Forms.Label()
        Me.btnGuardar = New System.Windows.Forms.Button()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.grDetalle = New System.Windows.Forms.GroupBox()
        Me.lblTotalLineas = New DORSANIA.General.Controles.LabelFormato()
        Me.lblLineas = New System.Windows.Forms.Label()
        Me.btnLineas = New System.Windows.Forms.Button()
        Me.grTotal = New System.Windows.Forms.GroupBox()
        Me.txtSubtotal = New DORSANIA.General.Controles.Edicion.TextBoxDecimal()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtDescuento = New DORSANIA.General.Controles.Edicion.TextBoxDescuento()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.btnImprimir = New System.Windows.Forms.Button()
        Me.lblTotal = New DORSANIA.General.Controles.LabelFormato()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.ReportManager1 = New PerpetuumSoft.Reporting.Components.ReportManager(Me.components)
        Me.lblAvisoEdicion = New System.Windows.Forms.Label()
        Me.grPago = New System.Windows.Forms.GroupBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtTasa = New DORSANIA.General.Controles.TextBoxDecimal()
        Me.btnDolares = New System.Windows.Forms.Button()
        Me.lblPagoDolares = New System.Windows.Forms.Label()
        Me.txtVueltoDolares = New DORSANIA.General.Controles.TextBoxDecimal()
        Me.txtDolares = New DORSANIA.General.Controles.Edicion.TextBoxDecimal()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtDetalleTarjeta = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.btnCheque = New System.Windows.Forms.Button()
        Me.btnTarjeta = New System.Windows.Forms.Button()
        Me.btnEfectivo = New System.Windows.Forms.Button()
        Me.lblPago = New System.Windows.Forms.Label()
        Me.txtPagoVuelto = New DORSANIA.General.Controles.TextBoxDecimal()
        Me.lblVuelto = New System.Windows.Forms.Label()
        Me.txtCheque = New DORSANIA.General.Controles.Edicion.TextBoxDecimal()
        Me.txtTarjeta = New DORSANIA.General.Controles.Edicion.TextBoxDecimal()
        Me.txtEfectivo = New DORSANIA.General.Controles.Edicion.TextBoxDecimal()
        Me.txtNumCheque = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.cbbTarjeta = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.lblVueltoEtiqueta = New System.Windows.Forms.Label()
        Me.lblVueltoDolares = New DORSANIA.General.Controles.LabelFormato()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.grAnticipo = New System.Windows.Forms.GroupBox()
        Me.lblDescripcion = New System.Windows.Forms.Label()
        Me.btnEditarAnticipo = New System.Windows.Forms.Button()
        Me.lblTipo = New System.Windows.Forms.Label()
        Me.lblUsuario = New System.Windows.Forms.Label()
        Me.cbbUsuario = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.grRecibo.SuspendLayout()
        Me.grDetalle.SuspendLayout()
        Me.grTotal.SuspendLayout()
        Me.grPago.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.grAnticipo.SuspendLayout()
        Me.SuspendLayout()
        '
        'grRecibo
        '
        Me.grRecibo.Controls.Add(Me.btnQuitarProyecto)
        Me.grRecibo.Controls.Add(Me.lblProyecto)
        Me.grRecibo.Controls.Add(Me.btnBuscarProyecto)
        Me.grRecibo.Controls.Add(Me.Label12)
        Me.grRecibo.Controls.Add(Me.txtObservaciones)
        Me.grRecibo.Controls.Add(Me.Label3)
        Me.grRecibo.Controls.Add(Me.chbAnticipo)
        Me.grRecibo.Controls.Add(Me.lblCliente)
        Me.grRecibo.Controls.Add(Me.chbImpreso)
        Me.grRecibo.Controls.Add(Me.btnBuscarCliente)
        Me.grRecibo.Controls.Add(Me.btnEditar)
        Me.grRecibo.Controls.Add(Me.lblDoc)
        Me.grRecibo.Controls.Add(Me.txtEmision)
        Me.grRecibo.Controls.Add(Me.lblEmision)
        Me.grRecibo.Controls.Add(Me.txtNumero)
        Me.grRecibo.Controls.Add(Me.lblNumero)
        Me.grRecibo.Location = New System.Drawing.Point(3, 3)
        Me.grRecibo.Name = "grRecibo"
        Me.grRecibo.Size = New System.Drawing.Size(466, 244)
        Me.grRecibo.TabIndex = 0
        Me.grRecibo.TabStop = False
        Me.grRecibo.Text = "Recibo"
        '
        'btnQuitarProyecto
        '
        Me.btnQuitarProyecto.Location = New System.Drawing.Point(375, 164)
        Me.btnQuitarProyecto.Name = "btnQuitarProyecto"
        Me.btnQuitarProyecto.Size = New System.Drawing.Size(64, 23)
        Me.btnQuitarProyecto.TabIndex = 174
        Me.btnQuitarProyecto.Text = "Qu&itar"
        Me.btnQuitarProyecto.UseVisualStyleBackColor = True
        '
        'lblProyecto
        '
        Me.lblProyecto.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblProyecto.Location = New System.Drawing.Point(89, 136)
        Me.lblProyecto.Name = "lblProyecto"
        Me.lblProyecto.Size = New System.Drawing.Size(360, 20)
        Me.lblProyecto.TabIndex = 175
        Me.lblProyecto.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnBuscarProyecto
        '
        Me.btnBuscarProyecto.Location = New System.Drawing.Point(305, 164)
        Me.btnBuscarProyecto.Name = "btnBuscarProyecto"
        Me.btnBuscarProyecto.Size = New System.Drawing.Size(64, 23)
        Me.btnBuscarProyecto.TabIndex = 173
        Me.btnBuscarProyecto.Text = "B&uscar"
        Me.btnBuscarProyecto.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(19, 140)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(52, 17)
        Me.Label12.TabIndex = 176
        Me.Label12.Text = "Proyecto:"
        Me.Label12.UseCompatibleTextRendering = True
        '
        'txtObservaciones
        '
        Me.txtObservaciones.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtObservaciones.Location = New System.Drawing.Point(89, 193)
        Me.txtObservaciones.Multiline = True
        Me.txtObservaciones.Name = "txtObservaciones"
        Me.txtObservaciones.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtObservaciones.Size = New System.Drawing.Size(360, 39)
        Me.txtObservaciones.TabIndex = 6
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(19, 196)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(67, 17)
        Me.Label3.TabIndex = 119
        Me.Label3.Text = "Descripción:"
        Me.Label3.UseCompatibleTextRendering = True
        '
        'chbAnticipo
        '
        Me.chbAnticipo.AutoSize = True
        Me.chbAnticipo.Location = New System.Drawing.Point(385, 36)
        Me.chbAnticipo.Name = "chbAnticipo"
        Me.chbAnticipo.Size = New System.Drawing.Size(64, 17)
        Me.chbAnticipo.TabIndex = 3
        Me.chbAnticipo.Text = "&Anticipo"
        Me.chbAnticipo.UseVisualStyleBackColor = True
        '
        'lblCliente
        '
        Me.lblCliente.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCliente.Location = New System.Drawing.Point(89, 83)
        Me.lblCliente.Name = "lblCliente"
        Me.lblCliente.Size = New System.Drawing.Size(360, 20)
        Me.lblCliente.TabIndex = 16
        Me.lblCliente.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chbImpreso
        '
        Me.chbImpreso.AutoSize = True
        Me.chbImpreso.Enabled = False
        Me.chbImpreso.Location = New System.Drawing.Point(315, 36)
        Me.chbImpreso.Name = "chbImpreso"
        Me.chbImpreso.Size = New System.Drawing.Size(63, 17)
        Me.chbImpreso.TabIndex = 2
        Me.chbImpreso.Text = "Impreso"
        Me.chbImpreso.UseVisualStyleBackColor = True
        Me.chbImpreso.Visible = False
        '
        'btnBuscarCliente
        '
        Me.btnBuscarCliente.Location = New System.Drawing.Point(375, 110)
        Me.btnBuscarCliente.Name = "btnBuscarCliente"
        Me.btnBuscarCliente.Size = New System.Drawing.Size(64, 23)
        Me.btnBuscarCliente.TabIndex = 5
        Me.btnBuscarCliente.Text = "&Buscar"
        Me.btnBuscarCliente.UseVisualStyleBackColor = True
        '
        'btnEditar
        '
        Me.btnEditar.Location = New System.Drawing.Point(305, 110)
        Me.btnEditar.Name = "btnEditar"
        Me.btnEditar.Size = New System.Drawing.Size(64, 23)
        Me.btnEditar.TabIndex = 4
        Me.btnEditar.Text = "&Editar"
        Me.btnEditar.UseVisualStyleBackColor = True
        '
        'lblDoc
        '
        Me.lblDoc.AutoSize = True
        Me.lblDoc.Location = New System.Drawing.Point(18, 87)
        Me.lblDoc.Name = "lblDoc"
        Me.lblDoc.Size = New System.Drawing.Size(43, 17)
        Me.lblDoc.TabIndex = 13
        Me.lblDoc.Text = "Cliente:"
        Me.lblDoc.UseCompatibleTextRendering = True
        '
        'txtEmision
        '
        Me.txtEmision.Location = New System.Drawing.Point(89, 57)
        Me.txtEmision.MaxLength = 20
        Me.txtEmision.Name = "txtEmision"
        Me.txtEmision.Size = New System.Drawing.Size(121, 20)
        Me.txtEmision.TabIndex = 1
        Me.txtEmision.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblEmision
        '
        Me.lblEmision.AutoSize = True
        Me.lblEmision.Location = New System.Drawing.Point(19, 60)
        Me.lblEmision.Name = "lblEmision"
        Me.lblEmision.Size = New System.Drawing.Size(48, 17)
        Me.lblEmision.TabIndex = 3
        Me.lblEmision.Text = "Emisión:"
        Me.lblEmision.UseCompatibleTextRendering = True
        '
        'txtNumero
        '
        Me.txtNumero.BackColor = System.Drawing.SystemColors.Window
        Me.txtNumero.Location = New System.Drawing.Point(89, 33)
        Me.txtNumero.MaxLength = 200
        Me.txtNumero.Name = "txtNumero"
        Me.txtNumero.Size = New System.Drawing.Size(121, 20)
        Me.txtNumero.TabIndex = 0
        '
        'lblNumero
        '
        Me.lblNumero.AutoSize = True
        Me.lblNumero.Location = New System.Drawing.Point(19, 36)
        Me.lblNumero.Name = "lblNumero"
        Me.lblNumero.Size = New System.Drawing.Size(48, 17)
        Me.lblNumero.TabIndex = 2
        Me.lblNumero.Text = "Número:"
        Me.lblNumero.UseCompatibleTextRendering = True
        '
        'btnGuardar
        '
        Me.btnGuardar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnGuardar.Enabled = False
        Me.btnGuardar.Location = New System.Drawing.Point(216, 577)
        Me.btnGuardar.Name = "btnGuardar"
        Me.btnGuardar.Size = New System.Drawing.Size(178, 37)
        Me.btnGuardar.TabIndex = 4
        Me.btnGuardar.Text = "&Guardar"
        Me.btnGuardar.UseCompatibleTextRendering = True
        Me.btnGuardar.UseVisualStyleBackColor = True
        '
        'btnCerrar
        '
        Me.btnCerrar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnCerrar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCerrar.Location = New System.Drawing.Point(400, 577)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(178, 37)
        Me.btnCerrar.TabIndex = 5
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseCompatibleTextRendering = True
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'grDetalle
        '
        Me.grDetalle.Controls.Add(Me.lblTotalLineas)
        Me.grDetalle.Controls.Add(Me.lblLineas)
        Me.grDetalle.Controls.Add(Me.btnLineas)
        Me.grDetalle.Location = New System.Drawing.Point(520, 82)
        Me.grDetalle.Name = "grDetalle"
        Me.grDetalle.Size = New System.Drawing.Size(223, 60)
        Me.grDetalle.TabIndex = 2
        Me.grDetalle.TabStop = False
        Me.grDetalle.Text = "Detalle"
        '
        'lblTotalLineas
        '
        Me.lblTotalLineas.AutoSize = True
        Me.lblTotalLineas.Location = New System.Drawing.Point(86, 27)
        Me.lblTotalLineas.Name = "lblTotalLineas"
        Me.lblTotalLineas.Size = New System.Drawing.Size(10, 17)
        Me.lblTotalLineas.TabIndex = 3
        Me.lblTotalLineas.Text = "0"
        Me.lblTotalLineas.UseCompatibleTextRendering = True
        '
        'lblLineas
        '
        Me.lblLineas.AutoSize = True
        Me.lblLineas.Location = New System.Drawing.Point(12, 27)
        Me.lblLineas.Name = "lblLineas"
        Me.lblLineas.Size = New System.Drawing.Size(41, 17)
        Me.lblLineas.TabIndex = 1
        Me.lblLineas.Text = "Líneas:"
        Me.lblLineas.UseCompatibleTextRendering = True
        '
        'btnLineas
        '
        Me.btnLineas.Enabled = False
        Me.btnLineas.Location = New System.Drawing.Point(131, 19)
        Me.btnLineas.Name = "btnLineas"
        Me.btnLineas.Size = New System.Drawing.Size(72, 28)
        Me.btnLineas.TabIndex = 0
        Me.btnLineas.Text = "Editar (F1)"
        Me.btnLineas.UseVisualStyleBackColor = True
        '
        'grTotal
        '
        Me.grTotal.Controls.Add(Me.txtSubtotal)
        Me.grTotal.Controls.Add(Me.Label1)
        Me.grTotal.Controls.Add(Me.txtDescuento)
        Me.grTotal.Controls.Add(Me.Label9)
        Me.grTotal.Controls.Add(Me.btnImprimir)
        Me.grTotal.Controls.Add(Me.lblTotal)
        Me.grTotal.Controls.Add(Me.Label7)
        Me.grTotal.Location = New System.Drawing.Point(521, 148)
        Me.grTotal.Name = "grTotal"
        Me.grTotal.Size = New System.Drawing.Size(222, 168)
        Me.grTotal.TabIndex = 3
        Me.grTotal.TabStop = False
        Me.grTotal.Text = "Total"
        '
        'txtSubtotal
        '
        Me.txtSubtotal.decimales = 2
        Me.txtSubtotal.Formato = "g"
        Me.txtSubtotal.Location = New System.Drawing.Point(114, 32)
        Me.txtSubtotal.MaxLength = 50
        Me.txtSubtotal.Minimo = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtSubtotal.Name = "txtSubtotal"
        Me.txtSubtotal.ReadOnly = True
        Me.txtSubtotal.Size = New System.Drawing.Size(89, 20)
        Me.txtSubtotal.TabIndex = 0
        Me.txtSubtotal.Text = "Q0.00"
        Me.txtSubtotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(26, 58)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(61, 17)
        Me.Label1.TabIndex = 143
        Me.Label1.Text = "&Descuento:"
        Me.Label1.UseCompatibleTextRendering = True
        '
        'txtDescuento
        '
        Me.txtDescuento.Location = New System.Drawing.Point(114, 55)
        Me.txtDescuento.MaxLength = 50
        Me.txtDescuento.Name = "txtDescuento"
        Me.txtDescuento.Size = New System.Drawing.Size(89, 20)
        Me.txtDescuento.TabIndex = 1
        Me.txtDescuento.Text = "Q0.00"
        Me.txtDescuento.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(26, 35)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(49, 17)
        Me.Label9.TabIndex = 140
        Me.Label9.Text = "&Subtotal:"
        Me.Label9.UseCompatibleTextRendering = True
        '
        'btnImprimir
        '
        Me.btnImprimir.Enabled = False
        Me.btnImprimir.Location = New System.Drawing.Point(32, 116)
        Me.btnImprimir.Name = "btnImprimir"
        Me.btnImprimir.Size = New System.Drawing.Size(171, 33)
        Me.btnImprimir.TabIndex = 2
        Me.btnImprimir.Text = "Imprimir Recibo (Ctrl + P)"
        Me.btnImprimir.UseVisualStyleBackColor = True
        '
        'lblTotal
        '
        Me.lblTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotal.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblTotal.Location = New System.Drawing.Point(95, 80)
        Me.lblTotal.Name = "lblTotal"
        Me.lblTotal.Size = New System.Drawing.Size(108, 24)
        Me.lblTotal.TabIndex = 6
        Me.lblTotal.Text = "Q0.00"
        Me.lblTotal.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblTotal.UseCompatibleTextRendering = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(26, 80)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(55, 27)
        Me.Label7.TabIndex = 5
        Me.Label7.Text = "Total:"
        Me.Label7.UseCompatibleTextRendering = True
        '
        'ReportManager1
        '
        Me.ReportManager1.DataSources = New PerpetuumSoft.Reporting.Components.ObjectPointerCollection(New String(-1) {}, New Object(-1) {})
        Me.ReportManager1.OwnerForm = Me
        '
        'lblAvisoEdicion
        '
        Me.lblAvisoEdicion.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAvisoEdicion.ForeColor = System.Drawing.Color.Red
        Me.lblAvisoEdicion.Location = New System.Drawing.Point(528, 30)
        Me.lblAvisoEdicion.Name = "lblAvisoEdicion"
        Me.lblAvisoEdicion.Size = New System.Drawing.Size(180, 49)
        Me.lblAvisoEdicion.TabIndex = 9
        Me.lblAvisoEdicion.Text = "No se puede editar porque ya fue impreso"
        Me.lblAvisoEdicion.Visible = False
        '
        'grPago
        '
        Me.grPago.Controls.Add(Me.Label4)
        Me.grPago.Controls.Add(Me.txtTasa)
        Me.grPago.Controls.Add(Me.btnDolares)
        Me.grPago.Controls.Add(Me.lblPagoDolares)
        Me.grPago.Controls.Add(Me.txtVueltoDolares)
        Me.grPago.Controls.Add(Me.txtDolares)
        Me.grPago.Controls.Add(Me.Label2)
        Me.grPago.Controls.Add(Me.txtDetalleTarjeta)
        Me.grPago.Controls.Add(Me.btnCheque)
        Me.grPago.Controls.Add(Me.btnTarjeta)
        Me.grPago.Controls.Add(Me.btnEfectivo)
        Me.grPago.Controls.Add(Me.lblPago)
        Me.grPago.Controls.Add(Me.txtPagoVuelto)
        Me.grPago.Controls.Add(Me.lblVuelto)
        Me.grPago.Controls.Add(Me.txtCheque)
        Me.grPago.Controls.Add(Me.txtTarjeta)
        Me.grPago.Controls.Add(Me.txtEfectivo)
        Me.grPago.Controls.Add(Me.txtNumCheque)
        Me.grPago.Controls.Add(Me.cbbTarjeta)
        Me.grPago.Controls.Add(Me.lblVueltoEtiqueta)
        Me.grPago.Controls.Add(Me.lblVueltoDolares)
        Me.grPago.Location = New System.Drawing.Point(3, 344)
        Me.grPago.Name = "grPago"
        Me.grPago.Size = New System.Drawing.Size(466, 146)
        Me.grPago.TabIndex = 2
        Me.grPago.TabStop = False
        Me.grPago.Text = "Pago"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label4.Location = New System.Drawing.Point(358, 112)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(33, 17)
        Me.Label4.TabIndex = 187
        Me.Label4.Text = "Tasa:"
        Me.Label4.UseCompatibleTextRendering = True
        '
        'txtTasa
        '
        Me.txtTasa.decimales = 2
        Me.txtTasa.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtTasa.Formato = "g"
        Me.txtTasa.Location = New System.Drawing.Point(392, 109)
        Me.txtTasa.MaxLength = 50
        Me.txtTasa.Minimo = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txtTasa.Name = "txtTasa"
        Me.txtTasa.Size = New System.Drawing.Size(57, 20)
        Me.txtTasa.TabIndex = 186
        Me.txtTasa.Text = "Q0.00"
        '
        'btnDolares
        '
        Me.btnDolares.Location = New System.Drawing.Point(19, 105)
        Me.btnDolares.Name = "btnDolares"
        Me.btnDolares.Size = New System.Drawing.Size(64, 26)
        Me.btnDolares.TabIndex = 181
        Me.btnDolares.Text = "&Dólares"
        Me.btnDolares.UseVisualStyleBackColor = True
        '
        'lblPagoDolares
        '
        Me.lblPagoDolares.AutoSize = True
        Me.lblPagoDolares.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblPagoDolares.Location = New System.Drawing.Point(173, 112)
        Me.lblPagoDolares.Name = "lblPagoDolares"
        Me.lblPagoDolares.Size = New System.Drawing.Size(34, 17)
        Me.lblPagoDolares.TabIndex = 184
        Me.lblPagoDolares.Text = "&Pago:"
        Me.lblPagoDolares.UseCompatibleTextRendering = True
        '
        'txtVueltoDolares
        '
        Me.txtVueltoDolares.decimales = 2
        Me.txtVueltoDolares.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtVueltoDolares.Formato = "g"
        Me.txtVueltoDolares.Location = New System.Drawing.Point(213, 109)
        Me.txtVueltoDolares.MaxLength = 50
        Me.txtVueltoDolares.Minimo = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtVueltoDolares.Name = "txtVueltoDolares"
        Me.txtVueltoDolares.Size = New System.Drawing.Size(57, 20)
        Me.txtVueltoDolares.TabIndex = 183
        Me.txtVueltoDolares.Text = "Q0.00"
        '
        'txtDolares
        '
        Me.txtDolares.decimales = 2
        Me.txtDolares.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtDolares.Formato = "g"
        Me.txtDolares.Location = New System.Drawing.Point(89, 109)
        Me.txtDolares.MaxLength = 50
        Me.txtDolares.Minimo = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDolares.Name = "txtDolares"
        Me.txtDolares.Size = New System.Drawing.Size(71, 20)
        Me.txtDolares.TabIndex = 182
        Me.txtDolares.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label2.Location = New System.Drawing.Point(276, 112)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(40, 17)
        Me.Label2.TabIndex = 185
        Me.Label2.Text = "Vuelto:"
        Me.Label2.UseCompatibleTextRendering = True
        '
        'txtDetalleTarjeta
        '
        Me.txtDetalleTarjeta.Location = New System.Drawing.Point(320, 55)
        Me.txtDetalleTarjeta.MaxLength = 200
        Me.txtDetalleTarjeta.Name = "txtDetalleTarjeta"
        Me.txtDetalleTarjeta.Size = New System.Drawing.Size(129, 20)
        Me.txtDetalleTarjeta.TabIndex = 6
        '
        'btnCheque
        '
        Me.btnCheque.Location = New System.Drawing.Point(19, 79)
        Me.btnCheque.Name = "btnCheque"
        Me.btnCheque.Size = New System.Drawing.Size(64, 23)
        Me.btnCheque.TabIndex = 7
        Me.btnCheque.Text = "C&heque"
        Me.btnCheque.UseVisualStyleBackColor = True
        '
        'btnTarjeta
        '
        Me.btnTarjeta.Location = New System.Drawing.Point(19, 53)
        Me.btnTarjeta.Name = "btnTarjeta"
        Me.btnTarjeta.Size = New System.Drawing.Size(64, 23)
        Me.btnTarjeta.TabIndex = 3
        Me.btnTarjeta.Text = "&Tarjeta"
        Me.btnTarjeta.UseVisualStyleBackColor = True
        '
        'btnEfectivo
        '
        Me.btnEfectivo.Location = New System.Drawing.Point(19, 27)
        Me.btnEfectivo.Name = "btnEfectivo"
        Me.btnEfectivo.Size = New System.Drawing.Size(64, 23)
        Me.btnEfectivo.TabIndex = 0
        Me.btnEfectivo.Text = "E&fectivo"
        Me.btnEfectivo.UseVisualStyleBackColor = True
        '
        'lblPago
        '
        Me.lblPago.AutoSize = True
        Me.lblPago.Location = New System.Drawing.Point(174, 32)
        Me.lblPago.Name = "lblPago"
        Me.lblPago.Size = New System.Drawing.Size(34, 17)
        Me.lblPago.TabIndex = 10
        Me.lblPago.Text = "&Pago:"
        Me.lblPago.UseCompatibleTextRendering = True
        '
        'txtPagoVuelto
        '
        Me.txtPagoVuelto.decimales = 2
        Me.txtPagoVuelto.Formato = "g"
        Me.txtPagoVuelto.Location = New System.Drawing.Point(214, 29)
        Me.txtPagoVuelto.MaxLength = 50
        Me.txtPagoVuelto.Minimo = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtPagoVuelto.Name = "txtPagoVuelto"
        Me.txtPagoVuelto.Size = New System.Drawing.Size(56, 20)
        Me.txtPagoVuelto.TabIndex = 2
        Me.txtPagoVuelto.Text = "Q0.00"
        '
        'lblVuelto
        '
        Me.lblVuelto.Location = New System.Drawing.Point(315, 32)
        Me.lblVuelto.Name = "lblVuelto"
        Me.lblVuelto.Size = New System.Drawing.Size(76, 17)
        Me.lblVuelto.TabIndex = 12
        Me.lblVuelto.Text = "Q0.00"
        Me.lblVuelto.UseCompatibleTextRendering = True
        '
        'txtCheque
        '
        Me.txtCheque.decimales = 2
        Me.txtCheque.Formato = "g"
        Me.txtCheque.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.txtCheque.Location = New System.Drawing.Point(89, 81)
        Me.txtCheque.MaxLength = 50
        Me.txtCheque.Minimo = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtCheque.Name = "txtCheque"
        Me.txtCheque.Size = New System.Drawing.Size(71, 20)
        Me.txtCheque.TabIndex = 8
        Me.txtCheque.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTarjeta
        '
        Me.txtTarjeta.decimales = 2
        Me.txtTarjeta.Formato = "g"
        Me.txtTarjeta.Location = New System.Drawing.Point(89, 55)
        Me.txtTarjeta.MaxLength = 50
        Me.txtTarjeta.Minimo = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtTarjeta.Name = "txtTarjeta"
        Me.txtTarjeta.Size = New System.Drawing.Size(71, 20)
        Me.txtTarjeta.TabIndex = 4
        Me.txtTarjeta.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtEfectivo
        '
        Me.txtEfectivo.decimales = 2
        Me.txtEfectivo.Formato = "g"
        Me.txtEfectivo.Location = New System.Drawing.Point(89, 29)
        Me.txtEfectivo.MaxLength = 50
        Me.txtEfectivo.Minimo = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtEfectivo.Name = "txtEfectivo"
        Me.txtEfectivo.Size = New System.Drawing.Size(71, 20)
        Me.txtEfectivo.TabIndex = 1
        Me.txtEfectivo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtNumCheque
        '
        Me.txtNumCheque.BackColor = System.Drawing.SystemColors.Window
        Me.txtNumCheque.Location = New System.Drawing.Point(174, 81)
        Me.txtNumCheque.MaxLength = 200
        Me.txtNumCheque.Name = "txtNumCheque"
        Me.txtNumCheque.Size = New System.Drawing.Size(275, 20)
        Me.txtNumCheque.TabIndex = 9
        '
        'cbbTarjeta
        '
        Me.cbbTarjeta.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbTarjeta.FormattingEnabled = True
        Me.cbbTarjeta.Location = New System.Drawing.Point(174, 55)
        Me.cbbTarjeta.Name = "cbbTarjeta"
        Me.cbbTarjeta.restrict_values = False
        Me.cbbTarjeta.Size = New System.Drawing.Size(140, 21)
        Me.cbbTarjeta.TabIndex = 5
        '
        'lblVueltoEtiqueta
        '
        Me.lblVueltoEtiqueta.AutoSize = True
        Me.lblVueltoEtiqueta.Location = New System.Drawing.Point(277, 32)
        Me.lblVueltoEtiqueta.Name = "lblVueltoEtiqueta"
        Me.lblVueltoEtiqueta.Size = New System.Drawing.Size(40, 17)
        Me.lblVueltoEtiqueta.TabIndex = 11
        Me.lblVueltoEtiqueta.Text = "Vuelto:"
        Me.lblVueltoEtiqueta.UseCompatibleTextRendering = True
        '
        'lblVueltoDolares
        '
        Me.lblVueltoDolares.AutoSize = True
        Me.lblVueltoDolares.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblVueltoDolares.Location = New System.Drawing.Point(315, 112)
        Me.lblVueltoDolares.Name = "lblVueltoDolares"
        Me.lblVueltoDolares.Size = New System.Drawing.Size(35, 17)
        Me.lblVueltoDolares.TabIndex = 180
        Me.lblVueltoDolares.Text = "Q0.00"
        Me.lblVueltoDolares.UseCompatibleTextRendering = True
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.FlowLayoutPanel1.Controls.Add(Me.grRecibo)
        Me.FlowLayoutPanel1.Controls.Add(Me.grAnticipo)
        Me.FlowLayoutPanel1.Controls.Add(Me.grPago)
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(40, 61)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(474, 499)
        Me.FlowLayoutPanel1.TabIndex = 0
        '
        'grAnticipo
        '
        Me.grAnticipo.Controls.Add(Me.lblDescripcion)
        Me.grAnticipo.Controls.Add(Me.btnEditarAnticipo)
        Me.grAnticipo.Controls.Add(Me.lblTipo)
        Me.grAnticipo.Location = New System.Drawing.Point(3, 253)
        Me.grAnticipo.Name = "grAnticipo"
        Me.grAnticipo.Size = New System.Drawing.Size(466, 85)
        Me.grAnticipo.TabIndex = 1
        Me.grAnticipo.TabStop = False
        Me.grAnticipo.Text = "Detalle Anticipo"
        '
        'lblDescripcion
        '
        Me.lblDescripcion.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDescripcion.Location = New System.Drawing.Point(89, 24)
        Me.lblDescripcion.Name = "lblDescripcion"
        Me.lblDescripcion.Size = New System.Drawing.Size(360, 20)
        Me.lblDescripcion.TabIndex = 20
        Me.lblDescripcion.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnEditarAnticipo
        '
        Me.btnEditarAnticipo.Location = New System.Drawing.Point(375, 47)
        Me.btnEditarAnticipo.Name = "btnEditarAnticipo"
        Me.btnEditarAnticipo.Size = New System.Drawing.Size(64, 23)
        Me.btnEditarAnticipo.TabIndex = 1
        Me.btnEditarAnticipo.Text = "E&ditar"
        Me.btnEditarAnticipo.UseVisualStyleBackColor = True
        '
        'lblTipo
        '
        Me.lblTipo.AutoSize = True
        Me.lblTipo.Location = New System.Drawing.Point(18, 28)
        Me.lblTipo.Name = "lblTipo"
        Me.lblTipo.Size = New System.Drawing.Size(37, 17)
        Me.lblTipo.TabIndex = 19
        Me.lblTipo.Text = "Venta:"
        Me.lblTipo.UseCompatibleTextRendering = True
        '
        'lblUsuario
        '
        Me.lblUsuario.AutoSize = True
        Me.lblUsuario.Location = New System.Drawing.Point(57, 35)
        Me.lblUsuario.Name = "lblUsuario"
        Me.lblUsuario.Size = New System.Drawing.Size(69, 13)
        Me.lblUsuario.TabIndex = 172
        Me.lblUsuario.Text = "Operado por:"
        '
        'cbbUsuario
        '
        Me.cbbUsuario.FormattingEnabled = True
        Me.cbbUsuario.Location = New System.Drawing.Point(132, 32)
        Me.cbbUsuario.Name = "cbbUsuario"
        Me.cbbUsuario.restrict_values = False
        Me.cbbUsuario.Size = New System.Drawing.Size(258, 21)
        Me.cbbUsuario.TabIndex = 171
        Me.cbbUsuario.TabStop = False
        '
        'EditarReciboCaja
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CerrarButton = Me.btnCerrar
        Me.ClientSize = New System.Drawing.Size(784, 628)
        Me.Controls.Add(Me.lblUsuario)
        Me.Controls.Add(Me.cbbUsuario)
        Me.Controls.Add(Me.FlowLayoutPanel1)
        Me.Controls.Add(Me.lblAvisoEdicion)
        Me.Controls.Add(Me.grTotal)
        Me.Controls.Add(Me.grDetalle)
        Me.Controls.Add(Me.btnGuardar)
        Me.Controls.Add(Me.btnCerrar)
        Me.GuardarButton = Me.btnGuardar
        Me.KeyPreview = True
        Me.Name = "EditarReciboCaja"
        Me.Text = "EditarRecibosCaja"
        Me.grRecibo.ResumeLayout(False)
        Me.grRecibo.PerformLayout()
        Me.grDetalle.ResumeLayout(False)
        Me.grDetalle.PerformLayout()
        Me.grTotal.ResumeLayout(False)
        Me.grTotal.PerformLayout()
        Me.grPago.ResumeLayout(False)
        Me.grPago.PerformLayout()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.grAnticipo.ResumeLayout(False)
        Me.grAnticipo.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents grRecibo As System.Windows.Forms.GroupBox
    Friend WithEvents txtEmision As DORSANIA.General.Controles.Edicion.TextBoxFecha
    Friend WithEvents lblEmision As System.Windows.Forms.Label
    Friend WithEvents txtNumero As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents lblNumero As System.Windows.Forms.Label
    Friend WithEvents btnGuardar As System.Windows.Forms.Button
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents grDetalle As System.Windows.Forms.GroupBox
    Friend WithEvents lblTotalLineas As DORSANIA.General.Controles.LabelFormato
    Friend WithEvents lblLineas As System.Windows.Forms.Label
    Friend WithEvents btnLineas As System.Windows.Forms.Button
    Friend WithEvents btnEditar As System.Windows.Forms.Button
    Friend WithEvents lblDoc As System.Windows.Forms.Label
    Friend WithEvents grTotal As System.Windows.Forms.GroupBox
    Friend WithEvents lblTotal As DORSANIA.General.Controles.LabelFormato
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents btnImprimir As System.Windows.Forms.Button
    Friend WithEvents ReportManager1 As PerpetuumSoft.Reporting.Components.ReportManager
    Friend WithEvents lblAvisoEdicion As System.Windows.Forms.Label
    Friend WithEvents btnBuscarCliente As System.Windows.Forms.Button
    Friend WithEvents chbImpreso As DORSANIA.General.Controles.Edicion.CheckBox
    Friend WithEvents lblCliente As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtDescuento As DORSANIA.General.Controles.Edicion.TextBoxDescuento
    Friend WithEvents chbAnticipo As DORSANIA.General.Controles.Edicion.CheckBox
    Friend WithEvents txtSubtotal As DORSANIA.General.Controles.Edicion.TextBoxDecimal
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents grAnticipo As System.Windows.Forms.GroupBox
    Friend WithEvents lblDescripcion As System.Windows.Forms.Label
    Friend WithEvents btnEditarAnticipo As System.Windows.Forms.Button
    Friend WithEvents lblTipo As System.Windows.Forms.Label
    Friend WithEvents grPago As System.Windows.Forms.GroupBox
    Friend WithEvents txtDetalleTarjeta As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents btnCheque As System.Windows.Forms.Button
    Friend WithEvents btnTarjeta As System.Windows.Forms.Button
    Friend WithEvents btnEfectivo As System.Windows.Forms.Button
    Friend WithEvents lblPago As System.Windows.Forms.Label
    Friend WithEvents txtPagoVuelto As DORSANIA.General.Controles.TextBoxDecimal
    Friend WithEvents lblVuelto As System.Windows.Forms.Label
    Friend WithEvents txtCheque As DORSANIA.General.Controles.Edicion.TextBoxDecimal
    Friend WithEvents txtTarjeta As DORSANIA.General.Controles.Edicion.TextBoxDecimal
    Friend WithEvents txtEfectivo As DORSANIA.General.Controles.Edicion.TextBoxDecimal
    Friend WithEvents txtNumCheque As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents cbbTarjeta As DORSANIA.General.Controles.Edicion.ComboBox
    Friend WithEvents lblVueltoEtiqueta As System.Windows.Forms.Label
    Friend WithEvents txtObservaciones As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnQuitarProyecto As System.Windows.Forms.Button
    Friend WithEvents lblProyecto As System.Windows.Forms.Label
    Friend WithEvents btnBuscarProyecto As System.Windows.Forms.Button
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents btnDolares As System.Windows.Forms.Button
    Friend WithEvents lblPagoDolares As System.Windows.Forms.Label
    Friend WithEvents txtVueltoDolares As DORSANIA.General.Controles.TextBoxDecimal
    Friend WithEvents txtDolares As DORSANIA.General.Controles.Edicion.TextBoxDecimal
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblVueltoDolares As DORSANIA.General.Controles.LabelFormato
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtTasa As DORSANIA.General.Controles.TextBoxDecimal
    Friend WithEvents lblUsuario As System.Windows.Forms.Label
    Friend WithEvents cbbUsuario As DORSANIA.General.Controles.Edicion.ComboBox
End Class
End Namespace
