Namespace Gui
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EditarOrdenCompra
    Inherits DORSANIA.Gui.FormEdicion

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
        Me.lblDescripcion = New System.Windows.Forms.Label()
        Me.txtObservaciones = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.txtEmision = New DORSANIA.General.Controles.Edicion.TextBoxFecha()
        Me.lblFecha = New System.Windows.Forms.Label()
        Me.btnGuardar = New System.Windows.Forms.Button()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.grItems = New System.Windows.Forms.GroupBox()
        Me.lblLineas = New System.Windows.Forms.Label()
        Me.btnImprimir = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.labelTotal = New DORSANIA.General.Controles.LabelFormato()
        Me.lblTotalLineas = New DORSANIA.General.Controles.LabelFormato()
        Me.txtNumero = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.lblNumero = New System.Windows.Forms.Label()
        Me.grDocumento = New System.Windows.Forms.GroupBox()
        Me.txtTerminos = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtRefProyecto = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtDireccionEntrega = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cbbVence = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtTasa = New DORSANIA.General.Controles.Edicion.TextBoxDecimal()
        Me.cbbMoneda = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.chkAnulada = New DORSANIA.General.Controles.Edicion.CheckBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtNombreContacto = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.lblProveedor = New System.Windows.Forms.Label()
        Me.btnBuscar = New System.Windows.Forms.Button()
        Me.btnEditar = New System.Windows.Forms.Button()
        Me.labelAsociacion = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtFechaCotizacionProveedor = New DORSANIA.General.Controles.Edicion.TextBoxFecha()
        Me.lblCompra = New System.Windows.Forms.Label()
        Me.btnEditarCompra = New System.Windows.Forms.Button()
        Me.ReportManager1 = New PerpetuumSoft.Reporting.Components.ReportManager(Me.components)
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txtTelefonos = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtNumeroCotizacion = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.btnQuitar = New System.Windows.Forms.Button()
        Me.btnCrear = New System.Windows.Forms.Button()
        Me.btnBuscarCompra = New System.Windows.Forms.Button()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.txtAnulada = New DORSANIA.General.Controles.Edicion.TextBoxFecha()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txtFinalizada = New DORSANIA.General.Controles.Edicion.TextBoxFecha()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtRecepcion = New DORSANIA.General.Controles.Edicion.TextBoxFecha()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtEnvio = New DORSANIA.General.Controles.Edicion.TextBoxFecha()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtAprobacion = New DORSANIA.General.Controles.Edicion.TextBoxFecha()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnDuplicar = New System.Windows.Forms.Button()
        Me.grItems.SuspendLayout()
        Me.grDocumento.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnLineas
        '
        Me.btnLineas.Enabled = False
        Me.btnLineas.Location = New System.Drawing.Point(134, 17)
        Me.btnLineas.Name = "btnLineas"
        Me.btnLineas.Size = New System.Drawing.Size(80, 28)
        Me.btnLineas.TabIndex = 0
        Me.btnLineas.Text = "Agregar (F1)"
        Me.btnLineas.UseVisualStyleBackColor = True
        '
        'lblDescripcion
        '
        Me.lblDescripcion.AutoSize = True
        Me.lblDescripcion.Location = New System.Drawing.Point(33, 238)
        Me.lblDescripcion.Name = "lblDescripcion"
        Me.lblDescripcion.Size = New System.Drawing.Size(83, 17)
        Me.lblDescripcion.TabIndex = 147
        Me.lblDescripcion.Text = "Observaciones:"
        Me.lblDescripcion.UseCompatibleTextRendering = True
        '
        'txtObservaciones
        '
        Me.txtObservaciones.Location = New System.Drawing.Point(122, 232)
        Me.txtObservaciones.Multiline = True
        Me.txtObservaciones.Name = "txtObservaciones"
        Me.txtObservaciones.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtObservaciones.Size = New System.Drawing.Size(288, 60)
        Me.txtObservaciones.TabIndex = 9
        '
        'txtEmision
        '
        Me.txtEmision.Location = New System.Drawing.Point(87, 33)
        Me.txtEmision.MaxLength = 20
        Me.txtEmision.Name = "txtEmision"
        Me.txtEmision.Size = New System.Drawing.Size(128, 20)
        Me.txtEmision.TabIndex = 0
        Me.txtEmision.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblFecha
        '
        Me.lblFecha.AutoSize = True
        Me.lblFecha.Location = New System.Drawing.Point(33, 36)
        Me.lblFecha.Name = "lblFecha"
        Me.lblFecha.Size = New System.Drawing.Size(48, 17)
        Me.lblFecha.TabIndex = 143
        Me.lblFecha.Text = "Emisión:"
        Me.lblFecha.UseCompatibleTextRendering = True
        '
        'btnGuardar
        '
        Me.btnGuardar.Location = New System.Drawing.Point(274, 532)
        Me.btnGuardar.Name = "btnGuardar"
        Me.btnGuardar.Size = New System.Drawing.Size(161, 37)
        Me.btnGuardar.TabIndex = 5
        Me.btnGuardar.Text = "&Guardar"
        Me.btnGuardar.UseCompatibleTextRendering = True
        Me.btnGuardar.UseVisualStyleBackColor = True
        '
        'btnCerrar
        '
        Me.btnCerrar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCerrar.Location = New System.Drawing.Point(441, 532)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(161, 37)
        Me.btnCerrar.TabIndex = 6
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseCompatibleTextRendering = True
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'grItems
        '
        Me.grItems.Controls.Add(Me.lblLineas)
        Me.grItems.Controls.Add(Me.btnImprimir)
        Me.grItems.Controls.Add(Me.Label7)
        Me.grItems.Controls.Add(Me.btnLineas)
        Me.grItems.Controls.Add(Me.labelTotal)
        Me.grItems.Controls.Add(Me.lblTotalLineas)
        Me.grItems.Location = New System.Drawing.Point(465, 19)
        Me.grItems.Name = "grItems"
        Me.grItems.Size = New System.Drawing.Size(226, 149)
        Me.grItems.TabIndex = 2
        Me.grItems.TabStop = False
        Me.grItems.Text = "Detalle"
        '
        'lblLineas
        '
        Me.lblLineas.AutoSize = True
        Me.lblLineas.Location = New System.Drawing.Point(30, 25)
        Me.lblLineas.Name = "lblLineas"
        Me.lblLineas.Size = New System.Drawing.Size(41, 17)
        Me.lblLineas.TabIndex = 167
        Me.lblLineas.Text = "Líneas:"
        Me.lblLineas.UseCompatibleTextRendering = True
        '
        'btnImprimir
        '
        Me.btnImprimir.Enabled = False
        Me.btnImprimir.Location = New System.Drawing.Point(38, 102)
        Me.btnImprimir.Name = "btnImprimir"
        Me.btnImprimir.Size = New System.Drawing.Size(176, 37)
        Me.btnImprimir.TabIndex = 1
        Me.btnImprimir.Text = "Imprimir (Ctrl + P)"
        Me.btnImprimir.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(30, 63)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(55, 27)
        Me.Label7.TabIndex = 161
        Me.Label7.Text = "Total:"
        Me.Label7.UseCompatibleTextRendering = True
        '
        'labelTotal
        '
        Me.labelTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.labelTotal.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.labelTotal.Location = New System.Drawing.Point(98, 64)
        Me.labelTotal.Name = "labelTotal"
        Me.labelTotal.Size = New System.Drawing.Size(116, 24)
        Me.labelTotal.TabIndex = 166
        Me.labelTotal.Text = "Q0.00"
        Me.labelTotal.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.labelTotal.UseCompatibleTextRendering = True
        '
        'lblTotalLineas
        '
        Me.lblTotalLineas.Location = New System.Drawing.Point(77, 25)
        Me.lblTotalLineas.Name = "lblTotalLineas"
        Me.lblTotalLineas.Size = New System.Drawing.Size(51, 17)
        Me.lblTotalLineas.TabIndex = 168
        Me.lblTotalLineas.Text = "0"
        Me.lblTotalLineas.UseCompatibleTextRendering = True
        '
        'txtNumero
        '
        Me.txtNumero.BackColor = System.Drawing.SystemColors.Window
        Me.txtNumero.Location = New System.Drawing.Point(122, 50)
        Me.txtNumero.MaxLength = 50
        Me.txtNumero.Name = "txtNumero"
        Me.txtNumero.Size = New System.Drawing.Size(288, 20)
        Me.txtNumero.TabIndex = 2
        '
        'lblNumero
        '
        Me.lblNumero.AutoSize = True
        Me.lblNumero.Location = New System.Drawing.Point(66, 53)
        Me.lblNumero.Name = "lblNumero"
        Me.lblNumero.Size = New System.Drawing.Size(48, 17)
        Me.lblNumero.TabIndex = 149
        Me.lblNumero.Text = "Número:"
        Me.lblNumero.UseCompatibleTextRendering = True
        '
        'grDocumento
        '
        Me.grDocumento.Controls.Add(Me.txtTerminos)
        Me.grDocumento.Controls.Add(Me.Label10)
        Me.grDocumento.Controls.Add(Me.txtRefProyecto)
        Me.grDocumento.Controls.Add(Me.Label8)
        Me.grDocumento.Controls.Add(Me.txtObservaciones)
        Me.grDocumento.Controls.Add(Me.txtDireccionEntrega)
        Me.grDocumento.Controls.Add(Me.lblDescripcion)
        Me.grDocumento.Controls.Add(Me.Label5)
        Me.grDocumento.Controls.Add(Me.cbbVence)
        Me.grDocumento.Controls.Add(Me.Label4)
        Me.grDocumento.Controls.Add(Me.txtTasa)
        Me.grDocumento.Controls.Add(Me.cbbMoneda)
        Me.grDocumento.Controls.Add(Me.Label3)
        Me.grDocumento.Controls.Add(Me.Label15)
        Me.grDocumento.Controls.Add(Me.chkAnulada)
        Me.grDocumento.Controls.Add(Me.lblNumero)
        Me.grDocumento.Controls.Add(Me.txtNumero)
        Me.grDocumento.Location = New System.Drawing.Point(27, 19)
        Me.grDocumento.Name = "grDocumento"
        Me.grDocumento.Size = New System.Drawing.Size(432, 301)
        Me.grDocumento.TabIndex = 0
        Me.grDocumento.TabStop = False
        Me.grDocumento.Text = "&Documento"
        '
        'txtTerminos
        '
        Me.txtTerminos.BackColor = System.Drawing.SystemColors.Window
        Me.txtTerminos.Location = New System.Drawing.Point(120, 129)
        Me.txtTerminos.MaxLength = 50
        Me.txtTerminos.Name = "txtTerminos"
        Me.txtTerminos.Size = New System.Drawing.Size(290, 20)
        Me.txtTerminos.TabIndex = 6
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(11, 132)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(103, 13)
        Me.Label10.TabIndex = 207
        Me.Label10.Text = "Términos despacho:"
        '
        'txtRefProyecto
        '
        Me.txtRefProyecto.BackColor = System.Drawing.SystemColors.Window
        Me.txtRefProyecto.Location = New System.Drawing.Point(121, 156)
        Me.txtRefProyecto.MaxLength = 300
        Me.txtRefProyecto.Name = "txtRefProyecto"
        Me.txtRefProyecto.Size = New System.Drawing.Size(288, 20)
        Me.txtRefProyecto.TabIndex = 7
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(39, 159)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(76, 17)
        Me.Label8.TabIndex = 204
        Me.Label8.Text = "Ref. Proyecto:"
        Me.Label8.UseCompatibleTextRendering = True
        '
        'txtDireccionEntrega
        '
        Me.txtDireccionEntrega.Location = New System.Drawing.Point(121, 182)
        Me.txtDireccionEntrega.Multiline = True
        Me.txtDireccionEntrega.Name = "txtDireccionEntrega"
        Me.txtDireccionEntrega.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtDireccionEntrega.Size = New System.Drawing.Size(288, 44)
        Me.txtDireccionEntrega.TabIndex = 8
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(19, 185)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(96, 17)
        Me.Label5.TabIndex = 203
        Me.Label5.Text = "Dirección entrega:"
        Me.Label5.UseCompatibleTextRendering = True
        '
        'cbbVence
        '
        Me.cbbVence.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbVence.FormattingEnabled = True
        Me.cbbVence.Location = New System.Drawing.Point(120, 102)
        Me.cbbVence.Name = "cbbVence"
        Me.cbbVence.restrict_values = False
        Me.cbbVence.Size = New System.Drawing.Size(101, 21)
        Me.cbbVence.TabIndex = 5
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(33, 105)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(81, 13)
        Me.Label4.TabIndex = 201
        Me.Label4.Text = "Forma de pago:"
        '
        'txtTasa
        '
        Me.txtTasa.decimales = 2
        Me.txtTasa.Formato = "g"
        Me.txtTasa.Location = New System.Drawing.Point(121, 76)
        Me.txtTasa.Minimo = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtTasa.Name = "txtTasa"
        Me.txtTasa.Size = New System.Drawing.Size(100, 20)
        Me.txtTasa.TabIndex = 3
        Me.txtTasa.Text = "Q.0.00000"
        '
        'cbbMoneda
        '
        Me.cbbMoneda.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbMoneda.FormattingEnabled = True
        Me.cbbMoneda.Location = New System.Drawing.Point(327, 76)
        Me.cbbMoneda.Name = "cbbMoneda"
        Me.cbbMoneda.restrict_values = False
        Me.cbbMoneda.Size = New System.Drawing.Size(81, 21)
        Me.cbbMoneda.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(272, 79)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(49, 13)
        Me.Label3.TabIndex = 198
        Me.Label3.Text = "Moneda:"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(44, 79)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(71, 13)
        Me.Label15.TabIndex = 197
        Me.Label15.Text = "Tasa dólares:"
        '
        'chkAnulada
        '
        Me.chkAnulada.AutoSize = True
        Me.chkAnulada.Location = New System.Drawing.Point(343, 26)
        Me.chkAnulada.Name = "chkAnulada"
        Me.chkAnulada.Size = New System.Drawing.Size(65, 17)
        Me.chkAnulada.TabIndex = 10
        Me.chkAnulada.Text = "Anulada"
        Me.chkAnulada.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(11, 93)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(96, 17)
        Me.Label6.TabIndex = 194
        Me.Label6.Text = "Nombre Contacto:"
        Me.Label6.UseCompatibleTextRendering = True
        '
        'txtNombreContacto
        '
        Me.txtNombreContacto.BackColor = System.Drawing.SystemColors.Window
        Me.txtNombreContacto.Location = New System.Drawing.Point(114, 90)
        Me.txtNombreContacto.MaxLength = 50
        Me.txtNombreContacto.Name = "txtNombreContacto"
        Me.txtNombreContacto.Size = New System.Drawing.Size(288, 20)
        Me.txtNombreContacto.TabIndex = 2
        '
        'lblProveedor
        '
        Me.lblProveedor.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblProveedor.Location = New System.Drawing.Point(114, 31)
        Me.lblProveedor.Name = "lblProveedor"
        Me.lblProveedor.Size = New System.Drawing.Size(288, 20)
        Me.lblProveedor.TabIndex = 4
        Me.lblProveedor.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnBuscar
        '
        Me.btnBuscar.Location = New System.Drawing.Point(251, 56)
        Me.btnBuscar.Name = "btnBuscar"
        Me.btnBuscar.Size = New System.Drawing.Size(64, 23)
        Me.btnBuscar.TabIndex = 0
        Me.btnBuscar.Text = "&Buscar"
        Me.btnBuscar.UseVisualStyleBackColor = True
        '
        'btnEditar
        '
        Me.btnEditar.Enabled = False
        Me.btnEditar.Location = New System.Drawing.Point(321, 56)
        Me.btnEditar.Name = "btnEditar"
        Me.btnEditar.Size = New System.Drawing.Size(64, 23)
        Me.btnEditar.TabIndex = 1
        Me.btnEditar.Text = "E&ditar"
        Me.btnEditar.UseVisualStyleBackColor = True
        '
        'labelAsociacion
        '
        Me.labelAsociacion.AutoSize = True
        Me.labelAsociacion.Location = New System.Drawing.Point(47, 34)
        Me.labelAsociacion.Name = "labelAsociacion"
        Me.labelAsociacion.Size = New System.Drawing.Size(60, 17)
        Me.labelAsociacion.TabIndex = 178
        Me.labelAsociacion.Text = "Proveedor:"
        Me.labelAsociacion.UseCompatibleTextRendering = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(16, 146)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(92, 17)
        Me.Label1.TabIndex = 188
        Me.Label1.Text = "Fecha cotización:"
        Me.Label1.UseCompatibleTextRendering = True
        '
        'txtFechaCotizacionProveedor
        '
        Me.txtFechaCotizacionProveedor.Location = New System.Drawing.Point(114, 143)
        Me.txtFechaCotizacionProveedor.MaxLength = 20
        Me.txtFechaCotizacionProveedor.Name = "txtFechaCotizacionProveedor"
        Me.txtFechaCotizacionProveedor.Size = New System.Drawing.Size(107, 20)
        Me.txtFechaCotizacionProveedor.TabIndex = 4
        Me.txtFechaCotizacionProveedor.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblCompra
        '
        Me.lblCompra.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCompra.Location = New System.Drawing.Point(11, 25)
        Me.lblCompra.Name = "lblCompra"
        Me.lblCompra.Size = New System.Drawing.Size(203, 20)
        Me.lblCompra.TabIndex = 183
        Me.lblCompra.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnEditarCompra
        '
        Me.btnEditarCompra.Enabled = False
        Me.btnEditarCompra.Location = New System.Drawing.Point(150, 79)
        Me.btnEditarCompra.Name = "btnEditarCompra"
        Me.btnEditarCompra.Size = New System.Drawing.Size(64, 23)
        Me.btnEditarCompra.TabIndex = 1
        Me.btnEditarCompra.Text = "Editar"
        Me.btnEditarCompra.UseVisualStyleBackColor = True
        '
        'ReportManager1
        '
        Me.ReportManager1.DataSources = New PerpetuumSoft.Reporting.Components.ObjectPointerCollection(New String() {}, New Object() {})
        Me.ReportManager1.OwnerForm = Me
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtTelefonos)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Controls.Add(Me.txtNumeroCotizacion)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.txtFechaCotizacionProveedor)
        Me.GroupBox1.Controls.Add(Me.txtNombreContacto)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.lblProveedor)
        Me.GroupBox1.Controls.Add(Me.btnBuscar)
        Me.GroupBox1.Controls.Add(Me.labelAsociacion)
        Me.GroupBox1.Controls.Add(Me.btnEditar)
        Me.GroupBox1.Location = New System.Drawing.Point(27, 326)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(432, 189)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Datos del Proveedor"
        '
        'txtTelefonos
        '
        Me.txtTelefonos.BackColor = System.Drawing.SystemColors.Window
        Me.txtTelefonos.Location = New System.Drawing.Point(114, 116)
        Me.txtTelefonos.MaxLength = 50
        Me.txtTelefonos.Name = "txtTelefonos"
        Me.txtTelefonos.Size = New System.Drawing.Size(288, 20)
        Me.txtTelefonos.TabIndex = 3
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(51, 119)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(57, 17)
        Me.Label12.TabIndex = 202
        Me.Label12.Text = "Teléfonos:"
        Me.Label12.UseCompatibleTextRendering = True
        '
        'txtNumeroCotizacion
        '
        Me.txtNumeroCotizacion.BackColor = System.Drawing.SystemColors.Window
        Me.txtNumeroCotizacion.Location = New System.Drawing.Point(275, 143)
        Me.txtNumeroCotizacion.MaxLength = 50
        Me.txtNumeroCotizacion.Name = "txtNumeroCotizacion"
        Me.txtNumeroCotizacion.Size = New System.Drawing.Size(127, 20)
        Me.txtNumeroCotizacion.TabIndex = 5
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(227, 146)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(48, 17)
        Me.Label11.TabIndex = 200
        Me.Label11.Text = "Número:"
        Me.Label11.UseCompatibleTextRendering = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.btnQuitar)
        Me.GroupBox2.Controls.Add(Me.lblCompra)
        Me.GroupBox2.Controls.Add(Me.btnEditarCompra)
        Me.GroupBox2.Controls.Add(Me.btnCrear)
        Me.GroupBox2.Controls.Add(Me.btnBuscarCompra)
        Me.GroupBox2.Location = New System.Drawing.Point(464, 399)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(226, 116)
        Me.GroupBox2.TabIndex = 4
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Compra Asociada"
        '
        'btnQuitar
        '
        Me.btnQuitar.Enabled = False
        Me.btnQuitar.Location = New System.Drawing.Point(10, 50)
        Me.btnQuitar.Name = "btnQuitar"
        Me.btnQuitar.Size = New System.Drawing.Size(64, 23)
        Me.btnQuitar.TabIndex = 184
        Me.btnQuitar.Text = "Quitar"
        Me.btnQuitar.UseVisualStyleBackColor = True
        '
        'btnCrear
        '
        Me.btnCrear.Enabled = False
        Me.btnCrear.Location = New System.Drawing.Point(150, 50)
        Me.btnCrear.Name = "btnCrear"
        Me.btnCrear.Size = New System.Drawing.Size(64, 23)
        Me.btnCrear.TabIndex = 0
        Me.btnCrear.Text = "Crear"
        Me.btnCrear.UseVisualStyleBackColor = True
        '
        'btnBuscarCompra
        '
        Me.btnBuscarCompra.Location = New System.Drawing.Point(80, 50)
        Me.btnBuscarCompra.Name = "btnBuscarCompra"
        Me.btnBuscarCompra.Size = New System.Drawing.Size(64, 23)
        Me.btnBuscarCompra.TabIndex = 0
        Me.btnBuscarCompra.Text = "&Buscar"
        Me.btnBuscarCompra.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.txtAnulada)
        Me.GroupBox3.Controls.Add(Me.Label16)
        Me.GroupBox3.Controls.Add(Me.txtFinalizada)
        Me.GroupBox3.Controls.Add(Me.Label14)
        Me.GroupBox3.Controls.Add(Me.txtRecepcion)
        Me.GroupBox3.Controls.Add(Me.Label13)
        Me.GroupBox3.Controls.Add(Me.txtEnvio)
        Me.GroupBox3.Controls.Add(Me.Label9)
        Me.GroupBox3.Controls.Add(Me.txtAprobacion)
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Controls.Add(Me.txtEmision)
        Me.GroupBox3.Controls.Add(Me.lblFecha)
        Me.GroupBox3.Location = New System.Drawing.Point(464, 174)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(227, 219)
        Me.GroupBox3.TabIndex = 3
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Fechas"
        '
        'txtAnulada
        '
        Me.txtAnulada.Enabled = False
        Me.txtAnulada.Location = New System.Drawing.Point(87, 178)
        Me.txtAnulada.MaxLength = 20
        Me.txtAnulada.Name = "txtAnulada"
        Me.txtAnulada.Size = New System.Drawing.Size(128, 20)
        Me.txtAnulada.TabIndex = 5
        Me.txtAnulada.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(32, 181)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(49, 17)
        Me.Label16.TabIndex = 153
        Me.Label16.Text = "Anulada:"
        Me.Label16.UseCompatibleTextRendering = True
        '
        'txtFinalizada
        '
        Me.txtFinalizada.Location = New System.Drawing.Point(87, 137)
        Me.txtFinalizada.MaxLength = 20
        Me.txtFinalizada.Name = "txtFinalizada"
        Me.txtFinalizada.Size = New System.Drawing.Size(128, 20)
        Me.txtFinalizada.TabIndex = 4
        Me.txtFinalizada.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(22, 140)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(59, 17)
        Me.Label14.TabIndex = 151
        Me.Label14.Text = "Finalizada:"
        Me.Label14.UseCompatibleTextRendering = True
        '
        'txtRecepcion
        '
        Me.txtRecepcion.Location = New System.Drawing.Point(87, 111)
        Me.txtRecepcion.MaxLength = 20
        Me.txtRecepcion.Name = "txtRecepcion"
        Me.txtRecepcion.Size = New System.Drawing.Size(128, 20)
        Me.txtRecepcion.TabIndex = 3
        Me.txtRecepcion.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(20, 114)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(61, 17)
        Me.Label13.TabIndex = 149
        Me.Label13.Text = "Recepción:"
        Me.Label13.UseCompatibleTextRendering = True
        '
        'txtEnvio
        '
        Me.txtEnvio.Location = New System.Drawing.Point(87, 85)
        Me.txtEnvio.MaxLength = 20
        Me.txtEnvio.Name = "txtEnvio"
        Me.txtEnvio.Size = New System.Drawing.Size(128, 20)
        Me.txtEnvio.TabIndex = 2
        Me.txtEnvio.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(45, 88)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(36, 17)
        Me.Label9.TabIndex = 147
        Me.Label9.Text = "Envío:"
        Me.Label9.UseCompatibleTextRendering = True
        '
        'txtAprobacion
        '
        Me.txtAprobacion.Location = New System.Drawing.Point(87, 59)
        Me.txtAprobacion.MaxLength = 20
        Me.txtAprobacion.Name = "txtAprobacion"
        Me.txtAprobacion.Size = New System.Drawing.Size(128, 20)
        Me.txtAprobacion.TabIndex = 1
        Me.txtAprobacion.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(16, 62)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(65, 17)
        Me.Label2.TabIndex = 145
        Me.Label2.Text = "Aprobación:"
        Me.Label2.UseCompatibleTextRendering = True
        '
        'btnDuplicar
        '
        Me.btnDuplicar.Location = New System.Drawing.Point(107, 532)
        Me.btnDuplicar.Name = "btnDuplicar"
        Me.btnDuplicar.Size = New System.Drawing.Size(161, 37)
        Me.btnDuplicar.TabIndex = 7
        Me.btnDuplicar.Text = "&Duplicar"
        Me.btnDuplicar.UseCompatibleTextRendering = True
        Me.btnDuplicar.UseVisualStyleBackColor = True
        '
        'EditarOrdenCompra
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CerrarButton = Me.btnCerrar
        Me.ClientSize = New System.Drawing.Size(714, 587)
        Me.Controls.Add(Me.btnDuplicar)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.grDocumento)
        Me.Controls.Add(Me.grItems)
        Me.Controls.Add(Me.btnGuardar)
        Me.Controls.Add(Me.btnCerrar)
        Me.GuardarButton = Me.btnGuardar
        Me.KeyPreview = True
        Me.Name = "EditarOrdenCompra"
        Me.Text = " "
        Me.grItems.ResumeLayout(False)
        Me.grItems.PerformLayout()
        Me.grDocumento.ResumeLayout(False)
        Me.grDocumento.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnLineas As System.Windows.Forms.Button
    Friend WithEvents lblDescripcion As System.Windows.Forms.Label
    Friend WithEvents txtObservaciones As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents txtEmision As DORSANIA.General.Controles.Edicion.TextBoxFecha
    Friend WithEvents lblFecha As System.Windows.Forms.Label
    Friend WithEvents btnGuardar As System.Windows.Forms.Button
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents grItems As System.Windows.Forms.GroupBox
    Friend WithEvents txtNumero As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents lblNumero As System.Windows.Forms.Label
    Friend WithEvents grDocumento As System.Windows.Forms.GroupBox
    Friend WithEvents lblProveedor As System.Windows.Forms.Label
    Friend WithEvents btnBuscar As System.Windows.Forms.Button
    Friend WithEvents btnEditar As System.Windows.Forms.Button
    Friend WithEvents labelAsociacion As System.Windows.Forms.Label
    Friend WithEvents ReportManager1 As PerpetuumSoft.Reporting.Components.ReportManager
    Friend WithEvents btnImprimir As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents labelTotal As DORSANIA.General.Controles.LabelFormato
    Friend WithEvents lblCompra As System.Windows.Forms.Label
    Friend WithEvents btnEditarCompra As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtFechaCotizacionProveedor As DORSANIA.General.Controles.Edicion.TextBoxFecha
    Friend WithEvents chkAnulada As DORSANIA.General.Controles.Edicion.CheckBox
    Friend WithEvents Label6 As Label
    Friend WithEvents txtNombreContacto As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents Label3 As Label
    Friend WithEvents Label15 As Label
    Friend WithEvents cbbMoneda As DORSANIA.General.Controles.Edicion.ComboBox
    Friend WithEvents txtTasa As DORSANIA.General.Controles.Edicion.TextBoxDecimal
    Friend WithEvents cbbVence As DORSANIA.General.Controles.Edicion.ComboBox
    Friend WithEvents Label4 As Label
    Friend WithEvents txtDireccionEntrega As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents txtRefProyecto As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents Label8 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents txtTelefonos As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents Label12 As Label
    Friend WithEvents txtNumeroCotizacion As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents Label11 As Label
    Friend WithEvents txtTerminos As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents lblLineas As Label
    Friend WithEvents lblTotalLineas As DORSANIA.General.Controles.LabelFormato
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents txtAnulada As DORSANIA.General.Controles.Edicion.TextBoxFecha
    Friend WithEvents Label16 As Label
    Friend WithEvents txtFinalizada As DORSANIA.General.Controles.Edicion.TextBoxFecha
    Friend WithEvents Label14 As Label
    Friend WithEvents txtRecepcion As DORSANIA.General.Controles.Edicion.TextBoxFecha
    Friend WithEvents Label13 As Label
    Friend WithEvents txtEnvio As DORSANIA.General.Controles.Edicion.TextBoxFecha
    Friend WithEvents Label9 As Label
    Friend WithEvents txtAprobacion As DORSANIA.General.Controles.Edicion.TextBoxFecha
    Friend WithEvents Label2 As Label
    Friend WithEvents btnCrear As Button
    Friend WithEvents btnBuscarCompra As Button
    Friend WithEvents btnQuitar As Button
    Friend WithEvents btnDuplicar As Button
End Class
End Namespace
