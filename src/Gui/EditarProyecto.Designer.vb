Namespace Gui
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EditarProyecto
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
        Me.btnLineas = New System.Windows.Forms.Button()
        Me.lblDescripcion = New System.Windows.Forms.Label()
        Me.txtDescripcion = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.txtFechaInicio = New DORSANIA.General.Controles.Edicion.TextBoxFecha()
        Me.lblFecha = New System.Windows.Forms.Label()
        Me.btnGuardar = New System.Windows.Forms.Button()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.grPresupuesto = New System.Windows.Forms.GroupBox()
        Me.btnImprimir = New System.Windows.Forms.Button()
        Me.lblTotalContratos = New DORSANIA.General.Controles.LabelFormato()
        Me.lblTotalLineas = New DORSANIA.General.Controles.LabelFormato()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblLineas = New System.Windows.Forms.Label()
        Me.btnAgregarContrato = New System.Windows.Forms.Button()
        Me.txtCodigo = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.lblNumero = New System.Windows.Forms.Label()
        Me.grDocumento = New System.Windows.Forms.GroupBox()
        Me.txtNotas = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.lblCliente = New System.Windows.Forms.Label()
        Me.btnBuscar = New System.Windows.Forms.Button()
        Me.btnEditar = New System.Windows.Forms.Button()
        Me.labelAsociacion = New System.Windows.Forms.Label()
        Me.txtComisionVendedor = New DORSANIA.General.Controles.Edicion.TextBoxPorcentaje()
        Me.txtComisionSupervisor = New DORSANIA.General.Controles.Edicion.TextBoxPorcentaje()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cbbVendedor = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cbbSupervisor = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.txtFechaTrabajo = New DORSANIA.General.Controles.Edicion.TextBoxFecha()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtFechaFin = New DORSANIA.General.Controles.Edicion.TextBoxFecha()
        Me.flowDerecha = New System.Windows.Forms.FlowLayoutPanel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnQuitarSiguiente = New System.Windows.Forms.Button()
        Me.btnBuscarSiguiente = New System.Windows.Forms.Button()
        Me.lblSiguienteProyecto = New System.Windows.Forms.Label()
        Me.btnEditarSiguiente = New System.Windows.Forms.Button()
        Me.grVehículo = New System.Windows.Forms.GroupBox()
        Me.labelRecorrido = New System.Windows.Forms.Label()
        Me.txtRecorrido = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.btnBuscarVehiculo = New System.Windows.Forms.Button()
        Me.lblVehiculo = New System.Windows.Forms.Label()
        Me.btnEditarVehiculo = New System.Windows.Forms.Button()
        Me.grAseguradora = New System.Windows.Forms.GroupBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtNombreContacto = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtDatosContacto = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.grComisiones = New System.Windows.Forms.GroupBox()
        Me.grFechas = New System.Windows.Forms.GroupBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtFechaVence = New DORSANIA.General.Controles.Edicion.TextBoxFecha()
        Me.ReportManager1 = New PerpetuumSoft.Reporting.Components.ReportManager(Me.components)
        Me.grPresupuesto.SuspendLayout()
        Me.grDocumento.SuspendLayout()
        Me.flowDerecha.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.grVehículo.SuspendLayout()
        Me.grAseguradora.SuspendLayout()
        Me.grComisiones.SuspendLayout()
        Me.grFechas.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnLineas
        '
        Me.btnLineas.Enabled = False
        Me.btnLineas.Location = New System.Drawing.Point(128, 23)
        Me.btnLineas.Name = "btnLineas"
        Me.btnLineas.Size = New System.Drawing.Size(91, 28)
        Me.btnLineas.TabIndex = 0
        Me.btnLineas.Text = "Agregar (F1)"
        Me.btnLineas.UseVisualStyleBackColor = True
        '
        'lblDescripcion
        '
        Me.lblDescripcion.AutoSize = True
        Me.lblDescripcion.Location = New System.Drawing.Point(24, 54)
        Me.lblDescripcion.Name = "lblDescripcion"
        Me.lblDescripcion.Size = New System.Drawing.Size(67, 17)
        Me.lblDescripcion.TabIndex = 147
        Me.lblDescripcion.Text = "Descripción:"
        Me.lblDescripcion.UseCompatibleTextRendering = True
        '
        'txtDescripcion
        '
        Me.txtDescripcion.Location = New System.Drawing.Point(97, 53)
        Me.txtDescripcion.MaxLength = 200
        Me.txtDescripcion.Name = "txtDescripcion"
        Me.txtDescripcion.Size = New System.Drawing.Size(304, 20)
        Me.txtDescripcion.TabIndex = 1
        '
        'txtFechaInicio
        '
        Me.txtFechaInicio.Location = New System.Drawing.Point(115, 22)
        Me.txtFechaInicio.MaxLength = 20
        Me.txtFechaInicio.Name = "txtFechaInicio"
        Me.txtFechaInicio.Size = New System.Drawing.Size(100, 20)
        Me.txtFechaInicio.TabIndex = 0
        Me.txtFechaInicio.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblFecha
        '
        Me.lblFecha.AutoSize = True
        Me.lblFecha.Location = New System.Drawing.Point(75, 24)
        Me.lblFecha.Name = "lblFecha"
        Me.lblFecha.Size = New System.Drawing.Size(34, 17)
        Me.lblFecha.TabIndex = 143
        Me.lblFecha.Text = "Inicio:"
        Me.lblFecha.UseCompatibleTextRendering = True
        '
        'btnGuardar
        '
        Me.btnGuardar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnGuardar.Location = New System.Drawing.Point(209, 487)
        Me.btnGuardar.Name = "btnGuardar"
        Me.btnGuardar.Size = New System.Drawing.Size(161, 37)
        Me.btnGuardar.TabIndex = 3
        Me.btnGuardar.Text = "&Guardar"
        Me.btnGuardar.UseCompatibleTextRendering = True
        Me.btnGuardar.UseVisualStyleBackColor = True
        '
        'btnCerrar
        '
        Me.btnCerrar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnCerrar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCerrar.Location = New System.Drawing.Point(376, 487)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(161, 37)
        Me.btnCerrar.TabIndex = 4
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseCompatibleTextRendering = True
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'grPresupuesto
        '
        Me.grPresupuesto.Controls.Add(Me.btnImprimir)
        Me.grPresupuesto.Controls.Add(Me.lblTotalContratos)
        Me.grPresupuesto.Controls.Add(Me.lblTotalLineas)
        Me.grPresupuesto.Controls.Add(Me.Label1)
        Me.grPresupuesto.Controls.Add(Me.lblLineas)
        Me.grPresupuesto.Controls.Add(Me.btnAgregarContrato)
        Me.grPresupuesto.Controls.Add(Me.btnLineas)
        Me.grPresupuesto.Location = New System.Drawing.Point(3, 3)
        Me.grPresupuesto.Name = "grPresupuesto"
        Me.grPresupuesto.Size = New System.Drawing.Size(234, 141)
        Me.grPresupuesto.TabIndex = 1
        Me.grPresupuesto.TabStop = False
        Me.grPresupuesto.Text = "Detalle"
        '
        'btnImprimir
        '
        Me.btnImprimir.Enabled = False
        Me.btnImprimir.Location = New System.Drawing.Point(22, 96)
        Me.btnImprimir.Name = "btnImprimir"
        Me.btnImprimir.Size = New System.Drawing.Size(197, 33)
        Me.btnImprimir.TabIndex = 142
        Me.btnImprimir.Text = "Imprimir (Ctrl + P)"
        Me.btnImprimir.UseVisualStyleBackColor = True
        '
        'lblTotalContratos
        '
        Me.lblTotalContratos.AutoSize = True
        Me.lblTotalContratos.Location = New System.Drawing.Point(102, 64)
        Me.lblTotalContratos.Name = "lblTotalContratos"
        Me.lblTotalContratos.Size = New System.Drawing.Size(10, 17)
        Me.lblTotalContratos.TabIndex = 139
        Me.lblTotalContratos.Text = "0"
        Me.lblTotalContratos.UseCompatibleTextRendering = True
        '
        'lblTotalLineas
        '
        Me.lblTotalLineas.AutoSize = True
        Me.lblTotalLineas.Location = New System.Drawing.Point(102, 31)
        Me.lblTotalLineas.Name = "lblTotalLineas"
        Me.lblTotalLineas.Size = New System.Drawing.Size(10, 17)
        Me.lblTotalLineas.TabIndex = 139
        Me.lblTotalLineas.Text = "0"
        Me.lblTotalLineas.UseCompatibleTextRendering = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(22, 64)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(56, 17)
        Me.Label1.TabIndex = 136
        Me.Label1.Text = "Contratos:"
        Me.Label1.UseCompatibleTextRendering = True
        '
        'lblLineas
        '
        Me.lblLineas.AutoSize = True
        Me.lblLineas.Location = New System.Drawing.Point(22, 31)
        Me.lblLineas.Name = "lblLineas"
        Me.lblLineas.Size = New System.Drawing.Size(71, 17)
        Me.lblLineas.TabIndex = 136
        Me.lblLineas.Text = "Presupuesto:"
        Me.lblLineas.UseCompatibleTextRendering = True
        '
        'btnAgregarContrato
        '
        Me.btnAgregarContrato.Enabled = False
        Me.btnAgregarContrato.Location = New System.Drawing.Point(128, 56)
        Me.btnAgregarContrato.Name = "btnAgregarContrato"
        Me.btnAgregarContrato.Size = New System.Drawing.Size(91, 28)
        Me.btnAgregarContrato.TabIndex = 0
        Me.btnAgregarContrato.Text = "Agregar (F2)"
        Me.btnAgregarContrato.UseVisualStyleBackColor = True
        '
        'txtCodigo
        '
        Me.txtCodigo.BackColor = System.Drawing.SystemColors.Window
        Me.txtCodigo.Location = New System.Drawing.Point(97, 27)
        Me.txtCodigo.MaxLength = 50
        Me.txtCodigo.Name = "txtCodigo"
        Me.txtCodigo.Size = New System.Drawing.Size(304, 20)
        Me.txtCodigo.TabIndex = 0
        '
        'lblNumero
        '
        Me.lblNumero.AutoSize = True
        Me.lblNumero.Location = New System.Drawing.Point(48, 30)
        Me.lblNumero.Name = "lblNumero"
        Me.lblNumero.Size = New System.Drawing.Size(43, 17)
        Me.lblNumero.TabIndex = 149
        Me.lblNumero.Text = "Código:"
        Me.lblNumero.UseCompatibleTextRendering = True
        '
        'grDocumento
        '
        Me.grDocumento.Controls.Add(Me.txtNotas)
        Me.grDocumento.Controls.Add(Me.Label12)
        Me.grDocumento.Controls.Add(Me.lblCliente)
        Me.grDocumento.Controls.Add(Me.btnBuscar)
        Me.grDocumento.Controls.Add(Me.btnEditar)
        Me.grDocumento.Controls.Add(Me.labelAsociacion)
        Me.grDocumento.Controls.Add(Me.txtDescripcion)
        Me.grDocumento.Controls.Add(Me.lblNumero)
        Me.grDocumento.Controls.Add(Me.lblDescripcion)
        Me.grDocumento.Controls.Add(Me.txtCodigo)
        Me.grDocumento.Location = New System.Drawing.Point(27, 18)
        Me.grDocumento.Name = "grDocumento"
        Me.grDocumento.Size = New System.Drawing.Size(432, 270)
        Me.grDocumento.TabIndex = 0
        Me.grDocumento.TabStop = False
        Me.grDocumento.Text = "&Datos Generales"
        '
        'txtNotas
        '
        Me.txtNotas.Location = New System.Drawing.Point(97, 144)
        Me.txtNotas.MaxLength = 32500
        Me.txtNotas.Multiline = True
        Me.txtNotas.Name = "txtNotas"
        Me.txtNotas.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtNotas.Size = New System.Drawing.Size(304, 110)
        Me.txtNotas.TabIndex = 4
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(54, 147)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(37, 17)
        Me.Label12.TabIndex = 185
        Me.Label12.Text = "Notas:"
        Me.Label12.UseCompatibleTextRendering = True
        '
        'lblCliente
        '
        Me.lblCliente.AutoEllipsis = True
        Me.lblCliente.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCliente.Location = New System.Drawing.Point(97, 85)
        Me.lblCliente.Name = "lblCliente"
        Me.lblCliente.Size = New System.Drawing.Size(304, 20)
        Me.lblCliente.TabIndex = 179
        Me.lblCliente.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnBuscar
        '
        Me.btnBuscar.Location = New System.Drawing.Point(250, 110)
        Me.btnBuscar.Name = "btnBuscar"
        Me.btnBuscar.Size = New System.Drawing.Size(64, 23)
        Me.btnBuscar.TabIndex = 2
        Me.btnBuscar.Text = "&Buscar"
        Me.btnBuscar.UseVisualStyleBackColor = True
        '
        'btnEditar
        '
        Me.btnEditar.Location = New System.Drawing.Point(320, 110)
        Me.btnEditar.Name = "btnEditar"
        Me.btnEditar.Size = New System.Drawing.Size(64, 23)
        Me.btnEditar.TabIndex = 3
        Me.btnEditar.Text = "E&ditar"
        Me.btnEditar.UseVisualStyleBackColor = True
        '
        'labelAsociacion
        '
        Me.labelAsociacion.AutoSize = True
        Me.labelAsociacion.Location = New System.Drawing.Point(48, 88)
        Me.labelAsociacion.Name = "labelAsociacion"
        Me.labelAsociacion.Size = New System.Drawing.Size(43, 17)
        Me.labelAsociacion.TabIndex = 178
        Me.labelAsociacion.Text = "Cliente:"
        Me.labelAsociacion.UseCompatibleTextRendering = True
        '
        'txtComisionVendedor
        '
        Me.txtComisionVendedor.Location = New System.Drawing.Point(320, 54)
        Me.txtComisionVendedor.Name = "txtComisionVendedor"
        Me.txtComisionVendedor.Size = New System.Drawing.Size(81, 20)
        Me.txtComisionVendedor.TabIndex = 3
        Me.txtComisionVendedor.Text = "0.000%"
        Me.txtComisionVendedor.Valor = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'txtComisionSupervisor
        '
        Me.txtComisionSupervisor.Location = New System.Drawing.Point(320, 27)
        Me.txtComisionSupervisor.Name = "txtComisionSupervisor"
        Me.txtComisionSupervisor.Size = New System.Drawing.Size(81, 20)
        Me.txtComisionSupervisor.TabIndex = 1
        Me.txtComisionSupervisor.Text = "0.000%"
        Me.txtComisionSupervisor.Valor = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(35, 57)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(56, 17)
        Me.Label5.TabIndex = 202
        Me.Label5.Text = "Vendedor:"
        Me.Label5.UseCompatibleTextRendering = True
        '
        'cbbVendedor
        '
        Me.cbbVendedor.FormattingEnabled = True
        Me.cbbVendedor.Location = New System.Drawing.Point(97, 54)
        Me.cbbVendedor.Name = "cbbVendedor"
        Me.cbbVendedor.restrict_values = False
        Me.cbbVendedor.Size = New System.Drawing.Size(217, 21)
        Me.cbbVendedor.TabIndex = 2
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(29, 30)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(62, 17)
        Me.Label4.TabIndex = 200
        Me.Label4.Text = "Supervisor:"
        Me.Label4.UseCompatibleTextRendering = True
        '
        'cbbSupervisor
        '
        Me.cbbSupervisor.FormattingEnabled = True
        Me.cbbSupervisor.Location = New System.Drawing.Point(97, 26)
        Me.cbbSupervisor.Name = "cbbSupervisor"
        Me.cbbSupervisor.restrict_values = False
        Me.cbbSupervisor.Size = New System.Drawing.Size(217, 21)
        Me.cbbSupervisor.TabIndex = 0
        '
        'txtFechaTrabajo
        '
        Me.txtFechaTrabajo.Location = New System.Drawing.Point(115, 48)
        Me.txtFechaTrabajo.MaxLength = 20
        Me.txtFechaTrabajo.Name = "txtFechaTrabajo"
        Me.txtFechaTrabajo.Size = New System.Drawing.Size(100, 20)
        Me.txtFechaTrabajo.TabIndex = 2
        Me.txtFechaTrabajo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(23, 51)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(86, 17)
        Me.Label8.TabIndex = 197
        Me.Label8.Text = "Fin de Trabajos:"
        Me.Label8.UseCompatibleTextRendering = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(230, 24)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(65, 17)
        Me.Label2.TabIndex = 183
        Me.Label2.Text = "Fin (Cierre):"
        Me.Label2.UseCompatibleTextRendering = True
        '
        'txtFechaFin
        '
        Me.txtFechaFin.Location = New System.Drawing.Point(301, 21)
        Me.txtFechaFin.MaxLength = 20
        Me.txtFechaFin.Name = "txtFechaFin"
        Me.txtFechaFin.Size = New System.Drawing.Size(100, 20)
        Me.txtFechaFin.TabIndex = 1
        Me.txtFechaFin.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'flowDerecha
        '
        Me.flowDerecha.Controls.Add(Me.grPresupuesto)
        Me.flowDerecha.Controls.Add(Me.GroupBox1)
        Me.flowDerecha.Controls.Add(Me.grVehículo)
        Me.flowDerecha.Controls.Add(Me.grAseguradora)
        Me.flowDerecha.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.flowDerecha.Location = New System.Drawing.Point(465, 45)
        Me.flowDerecha.Name = "flowDerecha"
        Me.flowDerecha.Size = New System.Drawing.Size(248, 391)
        Me.flowDerecha.TabIndex = 5
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnQuitarSiguiente)
        Me.GroupBox1.Controls.Add(Me.btnBuscarSiguiente)
        Me.GroupBox1.Controls.Add(Me.lblSiguienteProyecto)
        Me.GroupBox1.Controls.Add(Me.btnEditarSiguiente)
        Me.GroupBox1.Location = New System.Drawing.Point(3, 150)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(234, 93)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Siguiente Proyecto"
        '
        'btnQuitarSiguiente
        '
        Me.btnQuitarSiguiente.Enabled = False
        Me.btnQuitarSiguiente.Location = New System.Drawing.Point(15, 54)
        Me.btnQuitarSiguiente.Name = "btnQuitarSiguiente"
        Me.btnQuitarSiguiente.Size = New System.Drawing.Size(64, 23)
        Me.btnQuitarSiguiente.TabIndex = 0
        Me.btnQuitarSiguiente.Text = "Quitar"
        Me.btnQuitarSiguiente.UseVisualStyleBackColor = True
        '
        'btnBuscarSiguiente
        '
        Me.btnBuscarSiguiente.Enabled = False
        Me.btnBuscarSiguiente.Location = New System.Drawing.Point(85, 54)
        Me.btnBuscarSiguiente.Name = "btnBuscarSiguiente"
        Me.btnBuscarSiguiente.Size = New System.Drawing.Size(64, 23)
        Me.btnBuscarSiguiente.TabIndex = 1
        Me.btnBuscarSiguiente.Text = "Buscar"
        Me.btnBuscarSiguiente.UseVisualStyleBackColor = True
        '
        'lblSiguienteProyecto
        '
        Me.lblSiguienteProyecto.AutoEllipsis = True
        Me.lblSiguienteProyecto.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSiguienteProyecto.Location = New System.Drawing.Point(14, 24)
        Me.lblSiguienteProyecto.Name = "lblSiguienteProyecto"
        Me.lblSiguienteProyecto.Size = New System.Drawing.Size(206, 20)
        Me.lblSiguienteProyecto.TabIndex = 215
        Me.lblSiguienteProyecto.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnEditarSiguiente
        '
        Me.btnEditarSiguiente.Enabled = False
        Me.btnEditarSiguiente.Location = New System.Drawing.Point(155, 54)
        Me.btnEditarSiguiente.Name = "btnEditarSiguiente"
        Me.btnEditarSiguiente.Size = New System.Drawing.Size(64, 23)
        Me.btnEditarSiguiente.TabIndex = 2
        Me.btnEditarSiguiente.Text = "Editar"
        Me.btnEditarSiguiente.UseVisualStyleBackColor = True
        '
        'grVehículo
        '
        Me.grVehículo.Controls.Add(Me.labelRecorrido)
        Me.grVehículo.Controls.Add(Me.txtRecorrido)
        Me.grVehículo.Controls.Add(Me.btnBuscarVehiculo)
        Me.grVehículo.Controls.Add(Me.lblVehiculo)
        Me.grVehículo.Controls.Add(Me.btnEditarVehiculo)
        Me.grVehículo.Location = New System.Drawing.Point(3, 249)
        Me.grVehículo.Name = "grVehículo"
        Me.grVehículo.Size = New System.Drawing.Size(234, 115)
        Me.grVehículo.TabIndex = 3
        Me.grVehículo.TabStop = False
        Me.grVehículo.Text = "Vehículo"
        '
        'labelRecorrido
        '
        Me.labelRecorrido.AutoSize = True
        Me.labelRecorrido.Location = New System.Drawing.Point(13, 86)
        Me.labelRecorrido.Name = "labelRecorrido"
        Me.labelRecorrido.Size = New System.Drawing.Size(56, 17)
        Me.labelRecorrido.TabIndex = 213
        Me.labelRecorrido.Text = "Recorrido:"
        Me.labelRecorrido.UseCompatibleTextRendering = True
        '
        'txtRecorrido
        '
        Me.txtRecorrido.BackColor = System.Drawing.SystemColors.Window
        Me.txtRecorrido.Location = New System.Drawing.Point(75, 83)
        Me.txtRecorrido.MaxLength = 50
        Me.txtRecorrido.Name = "txtRecorrido"
        Me.txtRecorrido.Size = New System.Drawing.Size(144, 20)
        Me.txtRecorrido.TabIndex = 210
        '
        'btnBuscarVehiculo
        '
        Me.btnBuscarVehiculo.Location = New System.Drawing.Point(85, 49)
        Me.btnBuscarVehiculo.Name = "btnBuscarVehiculo"
        Me.btnBuscarVehiculo.Size = New System.Drawing.Size(64, 23)
        Me.btnBuscarVehiculo.TabIndex = 208
        Me.btnBuscarVehiculo.Text = "&Buscar"
        Me.btnBuscarVehiculo.UseVisualStyleBackColor = True
        '
        'lblVehiculo
        '
        Me.lblVehiculo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblVehiculo.Location = New System.Drawing.Point(13, 26)
        Me.lblVehiculo.Name = "lblVehiculo"
        Me.lblVehiculo.Size = New System.Drawing.Size(206, 20)
        Me.lblVehiculo.TabIndex = 212
        Me.lblVehiculo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnEditarVehiculo
        '
        Me.btnEditarVehiculo.Location = New System.Drawing.Point(155, 49)
        Me.btnEditarVehiculo.Name = "btnEditarVehiculo"
        Me.btnEditarVehiculo.Size = New System.Drawing.Size(64, 23)
        Me.btnEditarVehiculo.TabIndex = 209
        Me.btnEditarVehiculo.Text = "E&ditar"
        Me.btnEditarVehiculo.UseVisualStyleBackColor = True
        '
        'grAseguradora
        '
        Me.grAseguradora.Controls.Add(Me.Label10)
        Me.grAseguradora.Controls.Add(Me.txtNombreContacto)
        Me.grAseguradora.Controls.Add(Me.Label3)
        Me.grAseguradora.Controls.Add(Me.txtDatosContacto)
        Me.grAseguradora.Location = New System.Drawing.Point(243, 3)
        Me.grAseguradora.Name = "grAseguradora"
        Me.grAseguradora.Size = New System.Drawing.Size(234, 141)
        Me.grAseguradora.TabIndex = 0
        Me.grAseguradora.TabStop = False
        Me.grAseguradora.Text = "Aseguradora"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(14, 24)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(93, 17)
        Me.Label10.TabIndex = 213
        Me.Label10.Text = "Nombre contacto:"
        Me.Label10.UseCompatibleTextRendering = True
        '
        'txtNombreContacto
        '
        Me.txtNombreContacto.BackColor = System.Drawing.SystemColors.Window
        Me.txtNombreContacto.Location = New System.Drawing.Point(13, 42)
        Me.txtNombreContacto.MaxLength = 50
        Me.txtNombreContacto.Name = "txtNombreContacto"
        Me.txtNombreContacto.Size = New System.Drawing.Size(206, 20)
        Me.txtNombreContacto.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(14, 70)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(83, 17)
        Me.Label3.TabIndex = 210
        Me.Label3.Text = "Datos contacto:"
        Me.Label3.UseCompatibleTextRendering = True
        '
        'txtDatosContacto
        '
        Me.txtDatosContacto.Location = New System.Drawing.Point(13, 88)
        Me.txtDatosContacto.MaxLength = 32500
        Me.txtDatosContacto.Multiline = True
        Me.txtDatosContacto.Name = "txtDatosContacto"
        Me.txtDatosContacto.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtDatosContacto.Size = New System.Drawing.Size(206, 41)
        Me.txtDatosContacto.TabIndex = 2
        '
        'grComisiones
        '
        Me.grComisiones.Controls.Add(Me.txtComisionVendedor)
        Me.grComisiones.Controls.Add(Me.cbbSupervisor)
        Me.grComisiones.Controls.Add(Me.txtComisionSupervisor)
        Me.grComisiones.Controls.Add(Me.Label4)
        Me.grComisiones.Controls.Add(Me.Label5)
        Me.grComisiones.Controls.Add(Me.cbbVendedor)
        Me.grComisiones.Location = New System.Drawing.Point(27, 383)
        Me.grComisiones.Name = "grComisiones"
        Me.grComisiones.Size = New System.Drawing.Size(432, 93)
        Me.grComisiones.TabIndex = 2
        Me.grComisiones.TabStop = False
        Me.grComisiones.Text = "Comisiones de venta"
        '
        'grFechas
        '
        Me.grFechas.Controls.Add(Me.Label6)
        Me.grFechas.Controls.Add(Me.txtFechaVence)
        Me.grFechas.Controls.Add(Me.txtFechaTrabajo)
        Me.grFechas.Controls.Add(Me.txtFechaInicio)
        Me.grFechas.Controls.Add(Me.Label8)
        Me.grFechas.Controls.Add(Me.lblFecha)
        Me.grFechas.Controls.Add(Me.txtFechaFin)
        Me.grFechas.Controls.Add(Me.Label2)
        Me.grFechas.Location = New System.Drawing.Point(27, 294)
        Me.grFechas.Name = "grFechas"
        Me.grFechas.Size = New System.Drawing.Size(432, 83)
        Me.grFechas.TabIndex = 1
        Me.grFechas.TabStop = False
        Me.grFechas.Text = "Fechas del Proyecto"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(225, 51)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(70, 17)
        Me.Label6.TabIndex = 199
        Me.Label6.Text = "Vencimiento:"
        Me.Label6.UseCompatibleTextRendering = True
        '
        'txtFechaVence
        '
        Me.txtFechaVence.Location = New System.Drawing.Point(301, 48)
        Me.txtFechaVence.MaxLength = 20
        Me.txtFechaVence.Name = "txtFechaVence"
        Me.txtFechaVence.Size = New System.Drawing.Size(100, 20)
        Me.txtFechaVence.TabIndex = 3
        Me.txtFechaVence.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ReportManager1
        '
        Me.ReportManager1.DataSources = New PerpetuumSoft.Reporting.Components.ObjectPointerCollection(New String(-1) {}, New Object(-1) {})
        Me.ReportManager1.OwnerForm = Me
        '
        'EditarProyecto
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CerrarButton = Me.btnCerrar
        Me.ClientSize = New System.Drawing.Size(714, 541)
        Me.Controls.Add(Me.grFechas)
        Me.Controls.Add(Me.grComisiones)
        Me.Controls.Add(Me.flowDerecha)
        Me.Controls.Add(Me.grDocumento)
        Me.Controls.Add(Me.btnGuardar)
        Me.Controls.Add(Me.btnCerrar)
        Me.GuardarButton = Me.btnGuardar
        Me.KeyPreview = True
        Me.Name = "EditarProyecto"
        Me.Text = "Editar Proyecto"
        Me.grPresupuesto.ResumeLayout(False)
        Me.grPresupuesto.PerformLayout()
        Me.grDocumento.ResumeLayout(False)
        Me.grDocumento.PerformLayout()
        Me.flowDerecha.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.grVehículo.ResumeLayout(False)
        Me.grVehículo.PerformLayout()
        Me.grAseguradora.ResumeLayout(False)
        Me.grAseguradora.PerformLayout()
        Me.grComisiones.ResumeLayout(False)
        Me.grComisiones.PerformLayout()
        Me.grFechas.ResumeLayout(False)
        Me.grFechas.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnLineas As Button
    Friend WithEvents lblDescripcion As Label
    Friend WithEvents txtDescripcion As General.Controles.Edicion.TextBox
    Friend WithEvents txtFechaInicio As General.Controles.Edicion.TextBoxFecha
    Friend WithEvents lblFecha As Label
    Friend WithEvents btnGuardar As Button
    Friend WithEvents btnCerrar As Button
    Friend WithEvents grPresupuesto As GroupBox
    Friend WithEvents lblTotalLineas As General.Controles.LabelFormato
    Friend WithEvents lblLineas As Label
    Friend WithEvents txtCodigo As General.Controles.Edicion.TextBox
    Friend WithEvents lblNumero As Label
    Friend WithEvents grDocumento As GroupBox
    Friend WithEvents lblCliente As Label
    Friend WithEvents btnBuscar As Button
    Friend WithEvents btnEditar As Button
    Friend WithEvents labelAsociacion As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents txtFechaFin As General.Controles.Edicion.TextBoxFecha
    Friend WithEvents txtNotas As General.Controles.Edicion.TextBox
    Friend WithEvents Label12 As Label
    Friend WithEvents lblTotalContratos As General.Controles.LabelFormato
    Friend WithEvents Label1 As Label
    Friend WithEvents btnAgregarContrato As Button
    Friend WithEvents txtFechaTrabajo As General.Controles.Edicion.TextBoxFecha
    Friend WithEvents Label8 As Label
    Friend WithEvents flowDerecha As FlowLayoutPanel
    Friend WithEvents Label5 As Label
    Friend WithEvents cbbVendedor As General.Controles.Edicion.ComboBox
    Friend WithEvents Label4 As Label
    Friend WithEvents cbbSupervisor As General.Controles.Edicion.ComboBox
    Friend WithEvents txtComisionVendedor As General.Controles.Edicion.TextBoxPorcentaje
    Friend WithEvents txtComisionSupervisor As General.Controles.Edicion.TextBoxPorcentaje
    Friend WithEvents grVehículo As GroupBox
    Friend WithEvents labelRecorrido As Label
    Friend WithEvents txtRecorrido As General.Controles.Edicion.TextBox
    Friend WithEvents btnBuscarVehiculo As Button
    Friend WithEvents lblVehiculo As Label
    Friend WithEvents btnEditarVehiculo As Button
    Friend WithEvents grAseguradora As GroupBox
    Friend WithEvents Label10 As Label
    Friend WithEvents txtNombreContacto As General.Controles.Edicion.TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents txtDatosContacto As General.Controles.Edicion.TextBox
    Friend WithEvents grComisiones As GroupBox
    Friend WithEvents grFechas As GroupBox
    Friend WithEvents Label6 As Label
    Friend WithEvents txtFechaVence As General.Controles.Edicion.TextBoxFecha
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents btnQuitarSiguiente As Button
    Friend WithEvents btnBuscarSiguiente As Button
    Friend WithEvents lblSiguienteProyecto As Label
    Friend WithEvents btnEditarSiguiente As Button
    Friend WithEvents btnImprimir As Button
    Friend WithEvents ReportManager1 As PerpetuumSoft.Reporting.Components.ReportManager
End Class
End Namespace
