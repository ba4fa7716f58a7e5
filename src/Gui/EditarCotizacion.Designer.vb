Imports DORSANIA.General

Namespace Gui
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EditarCotizacion
    Inherits FormEdicion

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.btnLineas = New System.Windows.Forms.Button()
        Me.txtFecha = New DORSANIA.General.Controles.Edicion.TextBoxFecha()
        Me.btnGuardar = New System.Windows.Forms.Button()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.grItems = New System.Windows.Forms.GroupBox()
        Me.btnHojas = New System.Windows.Forms.Button()
        Me.btnPresupuesto = New System.Windows.Forms.Button()
        Me.txtNumero = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.lblNumero = New System.Windows.Forms.Label()
        Me.grDocumento = New System.Windows.Forms.GroupBox()
        Me.btnQuitarProyecto = New System.Windows.Forms.Button()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.lblProyecto = New System.Windows.Forms.Label()
        Me.btnBuscarCliente = New System.Windows.Forms.Button()
        Me.btnEditarProyecto = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.labelReferencia = New System.Windows.Forms.Label()
        Me.txtReferencia = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.labelValidez = New System.Windows.Forms.Label()
        Me.txtValidez = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.txtDescripcion = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.lblDescripcion = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtDirigida = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cbbVendedor = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.cbbSerie = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.lblCliente = New System.Windows.Forms.Label()
        Me.btnBuscar = New System.Windows.Forms.Button()
        Me.btnEditar = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtFechaEntrega = New DORSANIA.General.Controles.Edicion.TextBoxFecha()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cbbEntrega = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.lblVenta = New System.Windows.Forms.Label()
        Me.btnEditarVenta = New System.Windows.Forms.Button()
        Me.ReportManager1 = New PerpetuumSoft.Reporting.Components.ReportManager(Me.components)
        Me.lblDescuento = New DORSANIA.General.Controles.LabelFormato()
        Me.lblSubtotal = New DORSANIA.General.Controles.LabelFormato()
        Me.lblTotal = New DORSANIA.General.Controles.LabelFormato()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.labelObservacionesEntrega = New System.Windows.Forms.Label()
        Me.txtObservacionesEntrega = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.btnDuplicar = New System.Windows.Forms.Button()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.CrearToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MovimientoDeBodegaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VentaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.chkImprimirTasa = New DORSANIA.General.Controles.Edicion.CheckBox()
        Me.cbbMoneda = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtTasa = New DORSANIA.General.Controles.Edicion.TextBoxDecimal()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnImprimir = New System.Windows.Forms.Button()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.labelDescuento = New DORSANIA.General.Controles.LabelFormato()
        Me.labelSubtotal = New DORSANIA.General.Controles.LabelFormato()
        Me.labelTotal = New DORSANIA.General.Controles.LabelFormato()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.txtFechaAnulada = New DORSANIA.General.Controles.Edicion.TextBoxFecha()
        Me.labelAnulada = New System.Windows.Forms.Label()
        Me.txtFechaRechazada = New DORSANIA.General.Controles.Edicion.TextBoxFecha()
        Me.labelFecha4 = New System.Windows.Forms.Label()
        Me.txtFechaAprobada = New DORSANIA.General.Controles.Edicion.TextBoxFecha()
        Me.labelFecha3 = New System.Windows.Forms.Label()
        Me.txtFechaEnviada = New DORSANIA.General.Controles.Edicion.TextBoxFecha()
        Me.labelFecha2 = New System.Windows.Forms.Label()
        Me.txtFechaCosteada = New DORSANIA.General.Controles.Edicion.TextBoxFecha()
        Me.labelFecha1 = New System.Windows.Forms.Label()
        Me.lblEmitida = New System.Windows.Forms.Label()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.txtNotas = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.grItems.SuspendLayout()
        Me.grDocumento.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnLineas
        '
        Me.btnLineas.Enabled = False
        Me.btnLineas.Location = New System.Drawing.Point(21, 21)
        Me.btnLineas.Name = "btnLineas"
        Me.btnLineas.Size = New System.Drawing.Size(171, 28)
        Me.btnLineas.TabIndex = 0
        Me.btnLineas.Text = "Detalle (F1)"
        Me.btnLineas.UseVisualStyleBackColor = True
        '
        'txtFecha
        '
        Me.txtFecha.Location = New System.Drawing.Point(77, 27)
        Me.txtFecha.MaxLength = 20
        Me.txtFecha.Name = "txtFecha"
        Me.txtFecha.Size = New System.Drawing.Size(115, 20)
        Me.txtFecha.TabIndex = 0
        Me.txtFecha.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnGuardar
        '
        Me.btnGuardar.Location = New System.Drawing.Point(401, 565)
        Me.btnGuardar.Name = "btnGuardar"
        Me.btnGuardar.Size = New System.Drawing.Size(161, 37)
        Me.btnGuardar.TabIndex = 6
        Me.btnGuardar.Text = "&Guardar"
        Me.btnGuardar.UseCompatibleTextRendering = True
        Me.btnGuardar.UseVisualStyleBackColor = True
        '
        'btnCerrar
        '
        Me.btnCerrar.Location = New System.Drawing.Point(568, 565)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(161, 37)
        Me.btnCerrar.TabIndex = 7
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseCompatibleTextRendering = True
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'grItems
        '
        Me.grItems.Controls.Add(Me.btnHojas)
        Me.grItems.Controls.Add(Me.btnPresupuesto)
        Me.grItems.Controls.Add(Me.btnLineas)
        Me.grItems.Location = New System.Drawing.Point(686, 40)
        Me.grItems.Name = "grItems"
        Me.grItems.Size = New System.Drawing.Size(209, 130)
        Me.grItems.TabIndex = 5
        Me.grItems.TabStop = False
        Me.grItems.Text = "Detalle"
        '
        'btnHojas
        '
        Me.btnHojas.Enabled = False
        Me.btnHojas.Location = New System.Drawing.Point(21, 89)
        Me.btnHojas.Name = "btnHojas"
        Me.btnHojas.Size = New System.Drawing.Size(171, 28)
        Me.btnHojas.TabIndex = 2
        Me.btnHojas.Text = "Hojas de Trabajo (F4)"
        Me.btnHojas.UseVisualStyleBackColor = True
        '
        'btnPresupuesto
        '
        Me.btnPresupuesto.Enabled = False
        Me.btnPresupuesto.Location = New System.Drawing.Point(21, 55)
        Me.btnPresupuesto.Name = "btnPresupuesto"
        Me.btnPresupuesto.Size = New System.Drawing.Size(171, 28)
        Me.btnPresupuesto.TabIndex = 1
        Me.btnPresupuesto.Text = "Presupuesto (F2)"
        Me.btnPresupuesto.UseVisualStyleBackColor = True
        '
        'txtNumero
        '
        Me.txtNumero.BackColor = System.Drawing.SystemColors.Window
        Me.txtNumero.Location = New System.Drawing.Point(248, 27)
        Me.txtNumero.MaxLength = 50
        Me.txtNumero.Name = "txtNumero"
        Me.txtNumero.Size = New System.Drawing.Size(153, 20)
        Me.txtNumero.TabIndex = 1
        '
        'lblNumero
        '
        Me.lblNumero.AutoSize = True
        Me.lblNumero.Location = New System.Drawing.Point(43, 30)
        Me.lblNumero.Name = "lblNumero"
        Me.lblNumero.Size = New System.Drawing.Size(48, 17)
        Me.lblNumero.TabIndex = 149
        Me.lblNumero.Text = "Número:"
        Me.lblNumero.UseCompatibleTextRendering = True
        '
        'grDocumento
        '
        Me.grDocumento.Controls.Add(Me.btnQuitarProyecto)
        Me.grDocumento.Controls.Add(Me.Label10)
        Me.grDocumento.Controls.Add(Me.lblProyecto)
        Me.grDocumento.Controls.Add(Me.btnBuscarCliente)
        Me.grDocumento.Controls.Add(Me.btnEditarProyecto)
        Me.grDocumento.Controls.Add(Me.Label8)
        Me.grDocumento.Controls.Add(Me.labelReferencia)
        Me.grDocumento.Controls.Add(Me.txtReferencia)
        Me.grDocumento.Controls.Add(Me.labelValidez)
        Me.grDocumento.Controls.Add(Me.txtValidez)
        Me.grDocumento.Controls.Add(Me.txtDescripcion)
        Me.grDocumento.Controls.Add(Me.lblDescripcion)
        Me.grDocumento.Controls.Add(Me.Label6)
        Me.grDocumento.Controls.Add(Me.txtDirigida)
        Me.grDocumento.Controls.Add(Me.Label5)
        Me.grDocumento.Controls.Add(Me.cbbVendedor)
        Me.grDocumento.Controls.Add(Me.cbbSerie)
        Me.grDocumento.Controls.Add(Me.lblCliente)
        Me.grDocumento.Controls.Add(Me.btnBuscar)
        Me.grDocumento.Controls.Add(Me.btnEditar)
        Me.grDocumento.Controls.Add(Me.lblNumero)
        Me.grDocumento.Controls.Add(Me.txtNumero)
        Me.grDocumento.Location = New System.Drawing.Point(28, 40)
        Me.grDocumento.Name = "grDocumento"
        Me.grDocumento.Size = New System.Drawing.Size(437, 359)
        Me.grDocumento.TabIndex = 0
        Me.grDocumento.TabStop = False
        Me.grDocumento.Text = "&Documento"
        '
        'btnQuitarProyecto
        '
        Me.btnQuitarProyecto.Enabled = False
        Me.btnQuitarProyecto.Location = New System.Drawing.Point(180, 176)
        Me.btnQuitarProyecto.Name = "btnQuitarProyecto"
        Me.btnQuitarProyecto.Size = New System.Drawing.Size(64, 23)
        Me.btnQuitarProyecto.TabIndex = 5
        Me.btnQuitarProyecto.Text = "&Quitar"
        Me.btnQuitarProyecto.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(39, 152)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(52, 17)
        Me.Label10.TabIndex = 213
        Me.Label10.Text = "Proyecto:"
        Me.Label10.UseCompatibleTextRendering = True
        '
        'lblProyecto
        '
        Me.lblProyecto.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblProyecto.Location = New System.Drawing.Point(97, 149)
        Me.lblProyecto.Name = "lblProyecto"
        Me.lblProyecto.Size = New System.Drawing.Size(304, 20)
        Me.lblProyecto.TabIndex = 210
        Me.lblProyecto.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnBuscarCliente
        '
        Me.btnBuscarCliente.Location = New System.Drawing.Point(250, 176)
        Me.btnBuscarCliente.Name = "btnBuscarCliente"
        Me.btnBuscarCliente.Size = New System.Drawing.Size(64, 23)
        Me.btnBuscarCliente.TabIndex = 6
        Me.btnBuscarCliente.Text = "&Buscar"
        Me.btnBuscarCliente.UseVisualStyleBackColor = True
        '
        'btnEditarProyecto
        '
        Me.btnEditarProyecto.Enabled = False
        Me.btnEditarProyecto.Location = New System.Drawing.Point(320, 176)
        Me.btnEditarProyecto.Name = "btnEditarProyecto"
        Me.btnEditarProyecto.Size = New System.Drawing.Size(64, 23)
        Me.btnEditarProyecto.TabIndex = 7
        Me.btnEditarProyecto.Text = "&Editar"
        Me.btnEditarProyecto.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(48, 91)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(43, 17)
        Me.Label8.TabIndex = 209
        Me.Label8.Text = "Cliente:"
        Me.Label8.UseCompatibleTextRendering = True
        '
        'labelReferencia
        '
        Me.labelReferencia.Location = New System.Drawing.Point(3, 239)
        Me.labelReferencia.Name = "labelReferencia"
        Me.labelReferencia.Size = New System.Drawing.Size(88, 17)
        Me.labelReferencia.TabIndex = 208
        Me.labelReferencia.Text = "Referencia:"
        Me.labelReferencia.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.labelReferencia.UseCompatibleTextRendering = True
        '
        'txtReferencia
        '
        Me.txtReferencia.BackColor = System.Drawing.SystemColors.Window
        Me.txtReferencia.Location = New System.Drawing.Point(96, 236)
        Me.txtReferencia.MaxLength = 50
        Me.txtReferencia.Name = "txtReferencia"
        Me.txtReferencia.Size = New System.Drawing.Size(304, 20)
        Me.txtReferencia.TabIndex = 9
        '
        'labelValidez
        '
        Me.labelValidez.Location = New System.Drawing.Point(3, 265)
        Me.labelValidez.Name = "labelValidez"
        Me.labelValidez.Size = New System.Drawing.Size(88, 17)
        Me.labelValidez.TabIndex = 202
        Me.labelValidez.Text = "Validez Oferta:"
        Me.labelValidez.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.labelValidez.UseCompatibleTextRendering = True
        '
        'txtValidez
        '
        Me.txtValidez.BackColor = System.Drawing.SystemColors.Window
        Me.txtValidez.Location = New System.Drawing.Point(96, 262)
        Me.txtValidez.MaxLength = 50
        Me.txtValidez.Name = "txtValidez"
        Me.txtValidez.Size = New System.Drawing.Size(304, 20)
        Me.txtValidez.TabIndex = 10
        '
        'txtDescripcion
        '
        Me.txtDescripcion.AcceptsReturn = True
        Me.txtDescripcion.Location = New System.Drawing.Point(96, 288)
        Me.txtDescripcion.MaxLength = 1500
        Me.txtDescripcion.Multiline = True
        Me.txtDescripcion.Name = "txtDescripcion"
        Me.txtDescripcion.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtDescripcion.Size = New System.Drawing.Size(305, 55)
        Me.txtDescripcion.TabIndex = 11
        '
        'lblDescripcion
        '
        Me.lblDescripcion.Location = New System.Drawing.Point(2, 291)
        Me.lblDescripcion.Name = "lblDescripcion"
        Me.lblDescripcion.Size = New System.Drawing.Size(88, 17)
        Me.lblDescripcion.TabIndex = 200
        Me.lblDescripcion.Text = "Observaciones:"
        Me.lblDescripcion.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblDescripcion.UseCompatibleTextRendering = True
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(3, 213)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(88, 17)
        Me.Label6.TabIndex = 194
        Me.Label6.Text = "Dirigida a:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.Label6.UseCompatibleTextRendering = True
        '
        'txtDirigida
        '
        Me.txtDirigida.BackColor = System.Drawing.SystemColors.Window
        Me.txtDirigida.Location = New System.Drawing.Point(96, 210)
        Me.txtDirigida.MaxLength = 50
        Me.txtDirigida.Name = "txtDirigida"
        Me.txtDirigida.Size = New System.Drawing.Size(304, 20)
        Me.txtDirigida.TabIndex = 8
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(36, 57)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(56, 17)
        Me.Label5.TabIndex = 192
        Me.Label5.Text = "Vendedor:"
        Me.Label5.UseCompatibleTextRendering = True
        '
        'cbbVendedor
        '
        Me.cbbVendedor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbVendedor.FormattingEnabled = True
        Me.cbbVendedor.Location = New System.Drawing.Point(97, 54)
        Me.cbbVendedor.Name = "cbbVendedor"
        Me.cbbVendedor.restrict_values = False
        Me.cbbVendedor.Size = New System.Drawing.Size(304, 21)
        Me.cbbVendedor.TabIndex = 2
        '
        'cbbSerie
        '
        Me.cbbSerie.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbSerie.FormattingEnabled = True
        Me.cbbSerie.Location = New System.Drawing.Point(97, 27)
        Me.cbbSerie.Name = "cbbSerie"
        Me.cbbSerie.restrict_values = True
        Me.cbbSerie.Size = New System.Drawing.Size(145, 21)
        Me.cbbSerie.TabIndex = 0
        '
        'lblCliente
        '
        Me.lblCliente.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCliente.Location = New System.Drawing.Point(97, 88)
        Me.lblCliente.Name = "lblCliente"
        Me.lblCliente.Size = New System.Drawing.Size(304, 20)
        Me.lblCliente.TabIndex = 4
        Me.lblCliente.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnBuscar
        '
        Me.btnBuscar.Location = New System.Drawing.Point(250, 112)
        Me.btnBuscar.Name = "btnBuscar"
        Me.btnBuscar.Size = New System.Drawing.Size(64, 23)
        Me.btnBuscar.TabIndex = 3
        Me.btnBuscar.Text = "&Buscar"
        Me.btnBuscar.UseVisualStyleBackColor = True
        '
        'btnEditar
        '
        Me.btnEditar.Enabled = False
        Me.btnEditar.Location = New System.Drawing.Point(320, 112)
        Me.btnEditar.Name = "btnEditar"
        Me.btnEditar.Size = New System.Drawing.Size(64, 23)
        Me.btnEditar.TabIndex = 4
        Me.btnEditar.Text = "&Editar"
        Me.btnEditar.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(232, 32)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(39, 17)
        Me.Label1.TabIndex = 188
        Me.Label1.Text = "Fecha:"
        Me.Label1.UseCompatibleTextRendering = True
        '
        'txtFechaEntrega
        '
        Me.txtFechaEntrega.Location = New System.Drawing.Point(280, 29)
        Me.txtFechaEntrega.MaxLength = 20
        Me.txtFechaEntrega.Name = "txtFechaEntrega"
        Me.txtFechaEntrega.Size = New System.Drawing.Size(121, 20)
        Me.txtFechaEntrega.TabIndex = 1
        Me.txtFechaEntrega.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(62, 32)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(29, 17)
        Me.Label4.TabIndex = 185
        Me.Label4.Text = "Tipo:"
        Me.Label4.UseCompatibleTextRendering = True
        '
        'cbbEntrega
        '
        Me.cbbEntrega.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbEntrega.FormattingEnabled = True
        Me.cbbEntrega.Location = New System.Drawing.Point(97, 29)
        Me.cbbEntrega.Name = "cbbEntrega"
        Me.cbbEntrega.restrict_values = True
        Me.cbbEntrega.Size = New System.Drawing.Size(121, 21)
        Me.cbbEntrega.TabIndex = 0
        '
        'lblVenta
        '
        Me.lblVenta.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblVenta.Location = New System.Drawing.Point(21, 23)
        Me.lblVenta.Name = "lblVenta"
        Me.lblVenta.Size = New System.Drawing.Size(172, 20)
        Me.lblVenta.TabIndex = 183
        Me.lblVenta.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnEditarVenta
        '
        Me.btnEditarVenta.Enabled = False
        Me.btnEditarVenta.Location = New System.Drawing.Point(128, 53)
        Me.btnEditarVenta.Name = "btnEditarVenta"
        Me.btnEditarVenta.Size = New System.Drawing.Size(64, 23)
        Me.btnEditarVenta.TabIndex = 0
        Me.btnEditarVenta.Text = "Editar"
        Me.btnEditarVenta.UseVisualStyleBackColor = True
        '
        'ReportManager1
        '
        Me.ReportManager1.DataSources = New PerpetuumSoft.Reporting.Components.ObjectPointerCollection(New String(-1) {}, New Object(-1) {})
        Me.ReportManager1.OwnerForm = Me
        '
        'lblDescuento
        '
        Me.lblDescuento.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblDescuento.Location = New System.Drawing.Point(351, 180)
        Me.lblDescuento.Name = "lblDescuento"
        Me.lblDescuento.Size = New System.Drawing.Size(103, 17)
        Me.lblDescuento.TabIndex = 0
        Me.lblDescuento.Text = "Q0.00"
        Me.lblDescuento.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblDescuento.UseCompatibleTextRendering = True
        '
        'lblSubtotal
        '
        Me.lblSubtotal.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblSubtotal.Location = New System.Drawing.Point(352, 140)
        Me.lblSubtotal.Name = "lblSubtotal"
        Me.lblSubtotal.Size = New System.Drawing.Size(102, 17)
        Me.lblSubtotal.TabIndex = 164
        Me.lblSubtotal.Text = "Q0.00"
        Me.lblSubtotal.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblSubtotal.UseCompatibleTextRendering = True
        '
        'lblTotal
        '
        Me.lblTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotal.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblTotal.Location = New System.Drawing.Point(338, 200)
        Me.lblTotal.Name = "lblTotal"
        Me.lblTotal.Size = New System.Drawing.Size(121, 24)
        Me.lblTotal.TabIndex = 163
        Me.lblTotal.Text = "Q0.00"
        Me.lblTotal.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblTotal.UseCompatibleTextRendering = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.labelObservacionesEntrega)
        Me.GroupBox1.Controls.Add(Me.txtObservacionesEntrega)
        Me.GroupBox1.Controls.Add(Me.cbbEntrega)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.txtFechaEntrega)
        Me.GroupBox1.Location = New System.Drawing.Point(28, 405)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(437, 138)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Entrega"
        '
        'labelObservacionesEntrega
        '
        Me.labelObservacionesEntrega.Location = New System.Drawing.Point(4, 59)
        Me.labelObservacionesEntrega.Name = "labelObservacionesEntrega"
        Me.labelObservacionesEntrega.Size = New System.Drawing.Size(88, 17)
        Me.labelObservacionesEntrega.TabIndex = 204
        Me.labelObservacionesEntrega.Text = "Observaciones:"
        Me.labelObservacionesEntrega.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.labelObservacionesEntrega.UseCompatibleTextRendering = True
        '
        'txtObservacionesEntrega
        '
        Me.txtObservacionesEntrega.AcceptsReturn = True
        Me.txtObservacionesEntrega.BackColor = System.Drawing.SystemColors.Window
        Me.txtObservacionesEntrega.Location = New System.Drawing.Point(97, 56)
        Me.txtObservacionesEntrega.Multiline = True
        Me.txtObservacionesEntrega.Name = "txtObservacionesEntrega"
        Me.txtObservacionesEntrega.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtObservacionesEntrega.Size = New System.Drawing.Size(304, 72)
        Me.txtObservacionesEntrega.TabIndex = 2
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.lblVenta)
        Me.GroupBox2.Controls.Add(Me.btnEditarVenta)
        Me.GroupBox2.Location = New System.Drawing.Point(686, 323)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(209, 83)
        Me.GroupBox2.TabIndex = 7
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Venta Asociada"
        '
        'btnDuplicar
        '
        Me.btnDuplicar.Location = New System.Drawing.Point(234, 565)
        Me.btnDuplicar.Name = "btnDuplicar"
        Me.btnDuplicar.Size = New System.Drawing.Size(161, 37)
        Me.btnDuplicar.TabIndex = 8
        Me.btnDuplicar.Text = "&Duplicar"
        Me.btnDuplicar.UseCompatibleTextRendering = True
        Me.btnDuplicar.UseVisualStyleBackColor = True
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CrearToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(919, 24)
        Me.MenuStrip1.TabIndex = 168
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'CrearToolStripMenuItem
        '
        Me.CrearToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MovimientoDeBodegaToolStripMenuItem, Me.VentaToolStripMenuItem})
        Me.CrearToolStripMenuItem.Name = "CrearToolStripMenuItem"
        Me.CrearToolStripMenuItem.Size = New System.Drawing.Size(47, 20)
        Me.CrearToolStripMenuItem.Text = "Crear"
        '
        'MovimientoDeBodegaToolStripMenuItem
        '
        Me.MovimientoDeBodegaToolStripMenuItem.Enabled = False
        Me.MovimientoDeBodegaToolStripMenuItem.Name = "MovimientoDeBodegaToolStripMenuItem"
        Me.MovimientoDeBodegaToolStripMenuItem.Size = New System.Drawing.Size(198, 22)
        Me.MovimientoDeBodegaToolStripMenuItem.Text = "Movimiento de Bodega"
        '
        'VentaToolStripMenuItem
        '
        Me.VentaToolStripMenuItem.Enabled = False
        Me.VentaToolStripMenuItem.Name = "VentaToolStripMenuItem"
        Me.VentaToolStripMenuItem.Size = New System.Drawing.Size(198, 22)
        Me.VentaToolStripMenuItem.Text = "Venta"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.chkImprimirTasa)
        Me.GroupBox3.Controls.Add(Me.cbbMoneda)
        Me.GroupBox3.Controls.Add(Me.Label3)
        Me.GroupBox3.Controls.Add(Me.txtTasa)
        Me.GroupBox3.Controls.Add(Me.Label15)
        Me.GroupBox3.Location = New System.Drawing.Point(471, 40)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(209, 88)
        Me.GroupBox3.TabIndex = 2
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Tasa Dólares"
        '
        'chkImprimirTasa
        '
        Me.chkImprimirTasa.AutoSize = True
        Me.chkImprimirTasa.Location = New System.Drawing.Point(134, 28)
        Me.chkImprimirTasa.Name = "chkImprimirTasa"
        Me.chkImprimirTasa.Size = New System.Drawing.Size(61, 17)
        Me.chkImprimirTasa.TabIndex = 1
        Me.chkImprimirTasa.Text = "Imprimir"
        Me.chkImprimirTasa.UseVisualStyleBackColor = True
        '
        'cbbMoneda
        '
        Me.cbbMoneda.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbMoneda.FormattingEnabled = True
        Me.cbbMoneda.Location = New System.Drawing.Point(67, 52)
        Me.cbbMoneda.Name = "cbbMoneda"
        Me.cbbMoneda.restrict_values = False
        Me.cbbMoneda.Size = New System.Drawing.Size(125, 21)
        Me.cbbMoneda.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 55)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(49, 13)
        Me.Label3.TabIndex = 203
        Me.Label3.Text = "Moneda:"
        '
        'txtTasa
        '
        Me.txtTasa.decimales = 2
        Me.txtTasa.Formato = "g"
        Me.txtTasa.Location = New System.Drawing.Point(67, 26)
        Me.txtTasa.Minimo = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtTasa.Name = "txtTasa"
        Me.txtTasa.Size = New System.Drawing.Size(61, 20)
        Me.txtTasa.TabIndex = 0
        Me.txtTasa.Text = "Q.0.00000"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(12, 29)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(34, 13)
        Me.Label15.TabIndex = 202
        Me.Label15.Text = "Tasa:"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Label2)
        Me.GroupBox4.Controls.Add(Me.btnImprimir)
        Me.GroupBox4.Controls.Add(Me.Label9)
        Me.GroupBox4.Controls.Add(Me.Label7)
        Me.GroupBox4.Controls.Add(Me.labelDescuento)
        Me.GroupBox4.Controls.Add(Me.labelSubtotal)
        Me.GroupBox4.Controls.Add(Me.labelTotal)
        Me.GroupBox4.Location = New System.Drawing.Point(687, 176)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(208, 141)
        Me.GroupBox4.TabIndex = 6
        Me.GroupBox4.TabStop = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(19, 35)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(76, 17)
        Me.Label2.TabIndex = 172
        Me.Label2.Text = "(-) Descuento:"
        Me.Label2.UseCompatibleTextRendering = True
        '
        'btnImprimir
        '
        Me.btnImprimir.Enabled = False
        Me.btnImprimir.Location = New System.Drawing.Point(19, 87)
        Me.btnImprimir.Name = "btnImprimir"
        Me.btnImprimir.Size = New System.Drawing.Size(171, 33)
        Me.btnImprimir.TabIndex = 0
        Me.btnImprimir.Text = "Imprimir (Ctrl + P)"
        Me.btnImprimir.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(19, 19)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(49, 17)
        Me.Label9.TabIndex = 171
        Me.Label9.Text = "Subtotal:"
        Me.Label9.UseCompatibleTextRendering = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(19, 55)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(55, 27)
        Me.Label7.TabIndex = 170
        Me.Label7.Text = "Total:"
        Me.Label7.UseCompatibleTextRendering = True
        '
        'labelDescuento
        '
        Me.labelDescuento.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.labelDescuento.Location = New System.Drawing.Point(114, 35)
        Me.labelDescuento.Name = "labelDescuento"
        Me.labelDescuento.Size = New System.Drawing.Size(76, 17)
        Me.labelDescuento.TabIndex = 175
        Me.labelDescuento.Text = "Q0.00"
        Me.labelDescuento.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.labelDescuento.UseCompatibleTextRendering = True
        '
        'labelSubtotal
        '
        Me.labelSubtotal.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.labelSubtotal.Location = New System.Drawing.Point(101, 19)
        Me.labelSubtotal.Name = "labelSubtotal"
        Me.labelSubtotal.Size = New System.Drawing.Size(89, 17)
        Me.labelSubtotal.TabIndex = 174
        Me.labelSubtotal.Text = "Q0.00"
        Me.labelSubtotal.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.labelSubtotal.UseCompatibleTextRendering = True
        '
        'labelTotal
        '
        Me.labelTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.labelTotal.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.labelTotal.Location = New System.Drawing.Point(83, 56)
        Me.labelTotal.Name = "labelTotal"
        Me.labelTotal.Size = New System.Drawing.Size(108, 24)
        Me.labelTotal.TabIndex = 173
        Me.labelTotal.Text = "Q0.00"
        Me.labelTotal.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.labelTotal.UseCompatibleTextRendering = True
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.txtFechaAnulada)
        Me.GroupBox5.Controls.Add(Me.labelAnulada)
        Me.GroupBox5.Controls.Add(Me.txtFechaRechazada)
        Me.GroupBox5.Controls.Add(Me.labelFecha4)
        Me.GroupBox5.Controls.Add(Me.txtFechaAprobada)
        Me.GroupBox5.Controls.Add(Me.labelFecha3)
        Me.GroupBox5.Controls.Add(Me.txtFechaEnviada)
        Me.GroupBox5.Controls.Add(Me.labelFecha2)
        Me.GroupBox5.Controls.Add(Me.txtFechaCosteada)
        Me.GroupBox5.Controls.Add(Me.labelFecha1)
        Me.GroupBox5.Controls.Add(Me.lblEmitida)
        Me.GroupBox5.Controls.Add(Me.txtFecha)
        Me.GroupBox5.Location = New System.Drawing.Point(471, 134)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(209, 217)
        Me.GroupBox5.TabIndex = 3
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Fechas de Control"
        '
        'txtFechaAnulada
        '
        Me.txtFechaAnulada.Location = New System.Drawing.Point(77, 174)
        Me.txtFechaAnulada.MaxLength = 20
        Me.txtFechaAnulada.Name = "txtFechaAnulada"
        Me.txtFechaAnulada.Size = New System.Drawing.Size(115, 20)
        Me.txtFechaAnulada.TabIndex = 5
        Me.txtFechaAnulada.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'labelAnulada
        '
        Me.labelAnulada.AutoSize = True
        Me.labelAnulada.Location = New System.Drawing.Point(22, 176)
        Me.labelAnulada.Name = "labelAnulada"
        Me.labelAnulada.Size = New System.Drawing.Size(49, 17)
        Me.labelAnulada.TabIndex = 155
        Me.labelAnulada.Text = "Anulada:"
        Me.labelAnulada.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.labelAnulada.UseCompatibleTextRendering = True
        '
        'txtFechaRechazada
        '
        Me.txtFechaRechazada.Location = New System.Drawing.Point(77, 131)
        Me.txtFechaRechazada.MaxLength = 20
        Me.txtFechaRechazada.Name = "txtFechaRechazada"
        Me.txtFechaRechazada.Size = New System.Drawing.Size(115, 20)
        Me.txtFechaRechazada.TabIndex = 4
        Me.txtFechaRechazada.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'labelFecha4
        '
        Me.labelFecha4.AutoSize = True
        Me.labelFecha4.Location = New System.Drawing.Point(6, 134)
        Me.labelFecha4.Name = "labelFecha4"
        Me.labelFecha4.Size = New System.Drawing.Size(65, 17)
        Me.labelFecha4.TabIndex = 153
        Me.labelFecha4.Text = "Rechazada:"
        Me.labelFecha4.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.labelFecha4.UseCompatibleTextRendering = True
        '
        'txtFechaAprobada
        '
        Me.txtFechaAprobada.Location = New System.Drawing.Point(77, 105)
        Me.txtFechaAprobada.MaxLength = 20
        Me.txtFechaAprobada.Name = "txtFechaAprobada"
        Me.txtFechaAprobada.Size = New System.Drawing.Size(115, 20)
        Me.txtFechaAprobada.TabIndex = 3
        Me.txtFechaAprobada.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'labelFecha3
        '
        Me.labelFecha3.AutoSize = True
        Me.labelFecha3.Location = New System.Drawing.Point(15, 107)
        Me.labelFecha3.Name = "labelFecha3"
        Me.labelFecha3.Size = New System.Drawing.Size(56, 17)
        Me.labelFecha3.TabIndex = 149
        Me.labelFecha3.Text = "Aprobada:"
        Me.labelFecha3.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.labelFecha3.UseCompatibleTextRendering = True
        '
        'txtFechaEnviada
        '
        Me.txtFechaEnviada.Location = New System.Drawing.Point(77, 79)
        Me.txtFechaEnviada.MaxLength = 20
        Me.txtFechaEnviada.Name = "txtFechaEnviada"
        Me.txtFechaEnviada.Size = New System.Drawing.Size(115, 20)
        Me.txtFechaEnviada.TabIndex = 2
        Me.txtFechaEnviada.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'labelFecha2
        '
        Me.labelFecha2.AutoSize = True
        Me.labelFecha2.Location = New System.Drawing.Point(22, 81)
        Me.labelFecha2.Name = "labelFecha2"
        Me.labelFecha2.Size = New System.Drawing.Size(48, 17)
        Me.labelFecha2.TabIndex = 147
        Me.labelFecha2.Text = "Enviada:"
        Me.labelFecha2.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.labelFecha2.UseCompatibleTextRendering = True
        '
        'txtFechaCosteada
        '
        Me.txtFechaCosteada.Location = New System.Drawing.Point(77, 53)
        Me.txtFechaCosteada.MaxLength = 20
        Me.txtFechaCosteada.Name = "txtFechaCosteada"
        Me.txtFechaCosteada.Size = New System.Drawing.Size(115, 20)
        Me.txtFechaCosteada.TabIndex = 1
        Me.txtFechaCosteada.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'labelFecha1
        '
        Me.labelFecha1.AutoSize = True
        Me.labelFecha1.Location = New System.Drawing.Point(15, 55)
        Me.labelFecha1.Name = "labelFecha1"
        Me.labelFecha1.Size = New System.Drawing.Size(56, 17)
        Me.labelFecha1.TabIndex = 145
        Me.labelFecha1.Text = "Costeada:"
        Me.labelFecha1.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.labelFecha1.UseCompatibleTextRendering = True
        '
        'lblEmitida
        '
        Me.lblEmitida.AutoSize = True
        Me.lblEmitida.Location = New System.Drawing.Point(26, 29)
        Me.lblEmitida.Name = "lblEmitida"
        Me.lblEmitida.Size = New System.Drawing.Size(45, 17)
        Me.lblEmitida.TabIndex = 143
        Me.lblEmitida.Text = "Emitida:"
        Me.lblEmitida.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblEmitida.UseCompatibleTextRendering = True
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.txtNotas)
        Me.GroupBox6.Location = New System.Drawing.Point(471, 357)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(208, 186)
        Me.GroupBox6.TabIndex = 4
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Notas internas"
        '
        'txtNotas
        '
        Me.txtNotas.AcceptsReturn = True
        Me.txtNotas.Location = New System.Drawing.Point(6, 19)
        Me.txtNotas.MaxLength = 1500
        Me.txtNotas.Multiline = True
        Me.txtNotas.Name = "txtNotas"
        Me.txtNotas.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtNotas.Size = New System.Drawing.Size(186, 157)
        Me.txtNotas.TabIndex = 0
        '
        'EditarCotizacion
        '
        Me.CerrarButton = Me.btnCerrar
        Me.ClientSize = New System.Drawing.Size(919, 616)
        Me.Controls.Add(Me.GroupBox6)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.btnDuplicar)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.grDocumento)
        Me.Controls.Add(Me.grItems)
        Me.Controls.Add(Me.btnGuardar)
        Me.Controls.Add(Me.btnCerrar)
        Me.Controls.Add(Me.lblDescuento)
        Me.Controls.Add(Me.lblSubtotal)
        Me.Controls.Add(Me.lblTotal)
        Me.GuardarButton = Me.btnGuardar
        Me.KeyPreview = True
        Me.Name = "EditarCotizacion"
        Me.Text = " "
        Me.grItems.ResumeLayout(False)
        Me.grDocumento.ResumeLayout(False)
        Me.grDocumento.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btnLineas As Button
    Friend WithEvents txtFecha As Controles.Edicion.TextBoxFecha
    Friend WithEvents btnGuardar As Button
    Friend WithEvents btnCerrar As Button
    Friend WithEvents grItems As GroupBox
    Friend WithEvents txtNumero As Controles.Edicion.TextBox
    Friend WithEvents lblNumero As Label
    Friend WithEvents grDocumento As GroupBox
    Friend WithEvents lblCliente As Label
    Friend WithEvents btnBuscar As Button
    Friend WithEvents btnEditar As Button
    Friend WithEvents ReportManager1 As PerpetuumSoft.Reporting.Components.ReportManager
    Friend WithEvents lblDescuento As Controles.LabelFormato
    Friend WithEvents lblSubtotal As Controles.LabelFormato
    Friend WithEvents lblTotal As Controles.LabelFormato
    Friend WithEvents lblVenta As Label
    Friend WithEvents btnEditarVenta As Button
    Friend WithEvents Label4 As Label
    Friend WithEvents cbbEntrega As Controles.Edicion.ComboBox
    Friend WithEvents Label1 As Label
    Friend WithEvents txtFechaEntrega As Controles.Edicion.TextBoxFecha
    Friend WithEvents cbbSerie As Controles.Edicion.ComboBox
    Friend WithEvents Label5 As Label
    Friend WithEvents cbbVendedor As Controles.Edicion.ComboBox
    Friend WithEvents Label6 As Label
    Friend WithEvents txtDirigida As Controles.Edicion.TextBox
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents labelValidez As Label
    Friend WithEvents txtValidez As Controles.Edicion.TextBox
    Friend WithEvents txtDescripcion As Controles.Edicion.TextBox
    Friend WithEvents lblDescripcion As Label
    Friend WithEvents labelObservacionesEntrega As Label
    Friend WithEvents txtObservacionesEntrega As Controles.Edicion.TextBox
    Friend WithEvents labelReferencia As Label
    Friend WithEvents txtReferencia As Controles.Edicion.TextBox
    Friend WithEvents btnDuplicar As Button
    Friend WithEvents MenuStrip1 As MenuStrip
    Friend WithEvents CrearToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents MovimientoDeBodegaToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents VentaToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents btnPresupuesto As Button
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents chkImprimirTasa As Controles.Edicion.CheckBox
    Friend WithEvents cbbMoneda As Controles.Edicion.ComboBox
    Friend WithEvents Label3 As Label
    Friend WithEvents txtTasa As Controles.Edicion.TextBoxDecimal
    Friend WithEvents Label15 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents btnQuitarProyecto As Button
    Friend WithEvents Label10 As Label
    Friend WithEvents lblProyecto As Label
    Friend WithEvents btnBuscarCliente As Button
    Friend WithEvents btnEditarProyecto As Button
    Friend WithEvents btnHojas As Button
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents Label2 As Label
    Friend WithEvents btnImprimir As Button
    Friend WithEvents Label9 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents labelDescuento As Controles.LabelFormato
    Friend WithEvents labelSubtotal As Controles.LabelFormato
    Friend WithEvents labelTotal As Controles.LabelFormato
    Friend WithEvents GroupBox5 As GroupBox
    Friend WithEvents txtFechaAnulada As Controles.Edicion.TextBoxFecha
    Friend WithEvents labelAnulada As Label
    Friend WithEvents txtFechaRechazada As Controles.Edicion.TextBoxFecha
    Friend WithEvents labelFecha4 As Label
    Friend WithEvents txtFechaAprobada As Controles.Edicion.TextBoxFecha
    Friend WithEvents labelFecha3 As Label
    Friend WithEvents txtFechaEnviada As Controles.Edicion.TextBoxFecha
    Friend WithEvents labelFecha2 As Label
    Friend WithEvents txtFechaCosteada As Controles.Edicion.TextBoxFecha
    Friend WithEvents labelFecha1 As Label
    Friend WithEvents lblEmitida As Label
    Friend WithEvents GroupBox6 As GroupBox
    Friend WithEvents txtNotas As Controles.Edicion.TextBox
End Class
End Namespace
