Namespace Gui
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EditarEntrega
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
        Me.txtObservaciones = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.lblVence = New System.Windows.Forms.Label()
        Me.cbbTipo = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.txtFecha = New DORSANIA.General.Controles.Edicion.TextBoxFecha()
        Me.lblFecha = New System.Windows.Forms.Label()
        Me.btnGuardar = New System.Windows.Forms.Button()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.grItems = New System.Windows.Forms.GroupBox()
        Me.lblTotalLineas = New System.Windows.Forms.Label()
        Me.btnImprimir = New System.Windows.Forms.Button()
        Me.lblLineas = New System.Windows.Forms.Label()
        Me.txtNumero = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.lblNumero = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtDireccion = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.grDocumento = New System.Windows.Forms.GroupBox()
        Me.cbbTipoRepartidor = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cbbRepartidor = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.btnConsulta = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtHora = New DORSANIA.General.Controles.Edicion.TextBoxHora()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.dtpEmpacado = New System.Windows.Forms.DateTimePicker()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtGuia = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.cbbEmpacador = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.lblCliente = New System.Windows.Forms.Label()
        Me.btnBuscar = New System.Windows.Forms.Button()
        Me.btnEditar = New System.Windows.Forms.Button()
        Me.lblDoc = New System.Windows.Forms.Label()
        Me.ReportManager1 = New PerpetuumSoft.Reporting.Components.ReportManager(Me.components)
        Me.grTarjeta = New System.Windows.Forms.GroupBox()
        Me.btnImprimirTarjeta = New System.Windows.Forms.Button()
        Me.txtFirma = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtPara = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtSaludo = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.chkFallido = New DORSANIA.General.Controles.Edicion.CheckBox()
        Me.chkEntregado = New DORSANIA.General.Controles.Edicion.CheckBox()
        Me.grItems.SuspendLayout()
        Me.grDocumento.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.grTarjeta.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnLineas
        '
        Me.btnLineas.Enabled = False
        Me.btnLineas.Location = New System.Drawing.Point(102, 24)
        Me.btnLineas.Name = "btnLineas"
        Me.btnLineas.Size = New System.Drawing.Size(91, 28)
        Me.btnLineas.TabIndex = 0
        Me.btnLineas.Text = "Agregar (F1)"
        Me.btnLineas.UseVisualStyleBackColor = True
        '
        'lblDescripcion
        '
        Me.lblDescripcion.AutoSize = True
        Me.lblDescripcion.Location = New System.Drawing.Point(19, 182)
        Me.lblDescripcion.Name = "lblDescripcion"
        Me.lblDescripcion.Size = New System.Drawing.Size(83, 17)
        Me.lblDescripcion.TabIndex = 147
        Me.lblDescripcion.Text = "Observaciones:"
        Me.lblDescripcion.UseCompatibleTextRendering = True
        '
        'txtObservaciones
        '
        Me.txtObservaciones.Location = New System.Drawing.Point(108, 182)
        Me.txtObservaciones.MaxLength = 300
        Me.txtObservaciones.Multiline = True
        Me.txtObservaciones.Name = "txtObservaciones"
        Me.txtObservaciones.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtObservaciones.Size = New System.Drawing.Size(371, 36)
        Me.txtObservaciones.TabIndex = 6
        '
        'lblVence
        '
        Me.lblVence.AutoSize = True
        Me.lblVence.Location = New System.Drawing.Point(19, 49)
        Me.lblVence.Name = "lblVence"
        Me.lblVence.Size = New System.Drawing.Size(72, 17)
        Me.lblVence.TabIndex = 144
        Me.lblVence.Text = "Tipo Entrega:"
        Me.lblVence.UseCompatibleTextRendering = True
        '
        'cbbTipo
        '
        Me.cbbTipo.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbbTipo.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbbTipo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbTipo.FormattingEnabled = True
        Me.cbbTipo.Location = New System.Drawing.Point(108, 46)
        Me.cbbTipo.Name = "cbbTipo"
        Me.cbbTipo.restrict_values = False
        Me.cbbTipo.Size = New System.Drawing.Size(154, 21)
        Me.cbbTipo.TabIndex = 1
        '
        'txtFecha
        '
        Me.txtFecha.Location = New System.Drawing.Point(108, 127)
        Me.txtFecha.MaxLength = 20
        Me.txtFecha.Name = "txtFecha"
        Me.txtFecha.Size = New System.Drawing.Size(86, 20)
        Me.txtFecha.TabIndex = 4
        Me.txtFecha.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblFecha
        '
        Me.lblFecha.AutoSize = True
        Me.lblFecha.Location = New System.Drawing.Point(19, 130)
        Me.lblFecha.Name = "lblFecha"
        Me.lblFecha.Size = New System.Drawing.Size(81, 17)
        Me.lblFecha.TabIndex = 143
        Me.lblFecha.Text = "Fecha Entrega:"
        Me.lblFecha.UseCompatibleTextRendering = True
        '
        'btnGuardar
        '
        Me.btnGuardar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnGuardar.Location = New System.Drawing.Point(133, 600)
        Me.btnGuardar.Name = "btnGuardar"
        Me.btnGuardar.Size = New System.Drawing.Size(161, 37)
        Me.btnGuardar.TabIndex = 5
        Me.btnGuardar.Text = "&Guardar"
        Me.btnGuardar.UseCompatibleTextRendering = True
        Me.btnGuardar.UseVisualStyleBackColor = True
        '
        'btnCerrar
        '
        Me.btnCerrar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnCerrar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCerrar.Location = New System.Drawing.Point(300, 600)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(161, 37)
        Me.btnCerrar.TabIndex = 6
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseCompatibleTextRendering = True
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'grItems
        '
        Me.grItems.Controls.Add(Me.lblTotalLineas)
        Me.grItems.Controls.Add(Me.btnImprimir)
        Me.grItems.Controls.Add(Me.lblLineas)
        Me.grItems.Controls.Add(Me.btnLineas)
        Me.grItems.Location = New System.Drawing.Point(318, 97)
        Me.grItems.Name = "grItems"
        Me.grItems.Size = New System.Drawing.Size(209, 116)
        Me.grItems.TabIndex = 3
        Me.grItems.TabStop = False
        Me.grItems.Text = "Detalle"
        '
        'lblTotalLineas
        '
        Me.lblTotalLineas.AutoSize = True
        Me.lblTotalLineas.Location = New System.Drawing.Point(69, 32)
        Me.lblTotalLineas.Name = "lblTotalLineas"
        Me.lblTotalLineas.Size = New System.Drawing.Size(10, 17)
        Me.lblTotalLineas.TabIndex = 139
        Me.lblTotalLineas.Text = "0"
        Me.lblTotalLineas.UseCompatibleTextRendering = True
        '
        'btnImprimir
        '
        Me.btnImprimir.Enabled = False
        Me.btnImprimir.Location = New System.Drawing.Point(22, 67)
        Me.btnImprimir.Name = "btnImprimir"
        Me.btnImprimir.Size = New System.Drawing.Size(171, 33)
        Me.btnImprimir.TabIndex = 1
        Me.btnImprimir.Text = "Imprimir Entrega (Ctrl + P)"
        Me.btnImprimir.UseVisualStyleBackColor = True
        '
        'lblLineas
        '
        Me.lblLineas.AutoSize = True
        Me.lblLineas.Location = New System.Drawing.Point(22, 32)
        Me.lblLineas.Name = "lblLineas"
        Me.lblLineas.Size = New System.Drawing.Size(41, 17)
        Me.lblLineas.TabIndex = 136
        Me.lblLineas.Text = "Líneas:"
        Me.lblLineas.UseCompatibleTextRendering = True
        '
        'txtNumero
        '
        Me.txtNumero.BackColor = System.Drawing.SystemColors.Window
        Me.txtNumero.Location = New System.Drawing.Point(108, 20)
        Me.txtNumero.MaxLength = 50
        Me.txtNumero.Name = "txtNumero"
        Me.txtNumero.Size = New System.Drawing.Size(154, 20)
        Me.txtNumero.TabIndex = 0
        '
        'lblNumero
        '
        Me.lblNumero.AutoSize = True
        Me.lblNumero.Location = New System.Drawing.Point(19, 23)
        Me.lblNumero.Name = "lblNumero"
        Me.lblNumero.Size = New System.Drawing.Size(48, 17)
        Me.lblNumero.TabIndex = 149
        Me.lblNumero.Text = "Número:"
        Me.lblNumero.UseCompatibleTextRendering = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(19, 144)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(55, 17)
        Me.Label1.TabIndex = 151
        Me.Label1.Text = "Dirección:"
        Me.Label1.UseCompatibleTextRendering = True
        '
        'txtDireccion
        '
        Me.txtDireccion.Location = New System.Drawing.Point(108, 141)
        Me.txtDireccion.MaxLength = 250
        Me.txtDireccion.Multiline = True
        Me.txtDireccion.Name = "txtDireccion"
        Me.txtDireccion.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtDireccion.Size = New System.Drawing.Size(371, 35)
        Me.txtDireccion.TabIndex = 5
        '
        'grDocumento
        '
        Me.grDocumento.Controls.Add(Me.cbbTipoRepartidor)
        Me.grDocumento.Controls.Add(Me.Label7)
        Me.grDocumento.Controls.Add(Me.cbbRepartidor)
        Me.grDocumento.Controls.Add(Me.Label6)
        Me.grDocumento.Controls.Add(Me.btnConsulta)
        Me.grDocumento.Controls.Add(Me.Label2)
        Me.grDocumento.Controls.Add(Me.txtHora)
        Me.grDocumento.Controls.Add(Me.lblFecha)
        Me.grDocumento.Controls.Add(Me.txtFecha)
        Me.grDocumento.Controls.Add(Me.lblNumero)
        Me.grDocumento.Controls.Add(Me.cbbTipo)
        Me.grDocumento.Controls.Add(Me.txtNumero)
        Me.grDocumento.Controls.Add(Me.lblVence)
        Me.grDocumento.Location = New System.Drawing.Point(32, 24)
        Me.grDocumento.Name = "grDocumento"
        Me.grDocumento.Size = New System.Drawing.Size(280, 189)
        Me.grDocumento.TabIndex = 0
        Me.grDocumento.TabStop = False
        Me.grDocumento.Text = "D&ocumento"
        '
        'cbbTipoRepartidor
        '
        Me.cbbTipoRepartidor.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbbTipoRepartidor.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbbTipoRepartidor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbTipoRepartidor.FormattingEnabled = True
        Me.cbbTipoRepartidor.Location = New System.Drawing.Point(108, 73)
        Me.cbbTipoRepartidor.Name = "cbbTipoRepartidor"
        Me.cbbTipoRepartidor.restrict_values = False
        Me.cbbTipoRepartidor.Size = New System.Drawing.Size(154, 21)
        Me.cbbTipoRepartidor.TabIndex = 2
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(19, 76)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(85, 17)
        Me.Label7.TabIndex = 155
        Me.Label7.Text = "Tipo Repartidor:"
        Me.Label7.UseCompatibleTextRendering = True
        '
        'cbbRepartidor
        '
        Me.cbbRepartidor.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbbRepartidor.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbbRepartidor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbRepartidor.FormattingEnabled = True
        Me.cbbRepartidor.Location = New System.Drawing.Point(108, 100)
        Me.cbbRepartidor.Name = "cbbRepartidor"
        Me.cbbRepartidor.restrict_values = False
        Me.cbbRepartidor.Size = New System.Drawing.Size(154, 21)
        Me.cbbRepartidor.TabIndex = 3
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(19, 103)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(60, 17)
        Me.Label6.TabIndex = 153
        Me.Label6.Text = "Repartidor:"
        Me.Label6.UseCompatibleTextRendering = True
        '
        'btnConsulta
        '
        Me.btnConsulta.Location = New System.Drawing.Point(200, 137)
        Me.btnConsulta.Name = "btnConsulta"
        Me.btnConsulta.Size = New System.Drawing.Size(62, 28)
        Me.btnConsulta.TabIndex = 6
        Me.btnConsulta.Text = "Consultar"
        Me.btnConsulta.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(19, 156)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(75, 17)
        Me.Label2.TabIndex = 151
        Me.Label2.Text = "Hora Entrega:"
        Me.Label2.UseCompatibleTextRendering = True
        '
        'txtHora
        '
        Me.txtHora.Formato = "hh\:mm"
        Me.txtHora.Hora = New System.TimeSpan(0L)
        Me.txtHora.Location = New System.Drawing.Point(108, 153)
        Me.txtHora.MaxLength = 20
        Me.txtHora.Name = "txtHora"
        Me.txtHora.Size = New System.Drawing.Size(86, 20)
        Me.txtHora.TabIndex = 5
        Me.txtHora.Text = "00:00"
        Me.txtHora.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.dtpEmpacado)
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.txtGuia)
        Me.GroupBox2.Controls.Add(Me.cbbEmpacador)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.lblCliente)
        Me.GroupBox2.Controls.Add(Me.btnBuscar)
        Me.GroupBox2.Controls.Add(Me.btnEditar)
        Me.GroupBox2.Controls.Add(Me.lblDoc)
        Me.GroupBox2.Controls.Add(Me.txtDireccion)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.lblDescripcion)
        Me.GroupBox2.Controls.Add(Me.txtObservaciones)
        Me.GroupBox2.Location = New System.Drawing.Point(32, 219)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(495, 229)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "&Entrega"
        '
        'dtpEmpacado
        '
        Me.dtpEmpacado.CustomFormat = "dd/MM/yyyy HH:mm"
        Me.dtpEmpacado.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpEmpacado.Location = New System.Drawing.Point(332, 28)
        Me.dtpEmpacado.Name = "dtpEmpacado"
        Me.dtpEmpacado.Size = New System.Drawing.Size(147, 20)
        Me.dtpEmpacado.TabIndex = 1
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(268, 30)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(61, 17)
        Me.Label10.TabIndex = 180
        Me.Label10.Text = "Empacado:"
        Me.Label10.UseCompatibleTextRendering = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(19, 118)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(31, 17)
        Me.Label9.TabIndex = 179
        Me.Label9.Text = "Guía:"
        Me.Label9.UseCompatibleTextRendering = True
        '
        'txtGuia
        '
        Me.txtGuia.BackColor = System.Drawing.SystemColors.Window
        Me.txtGuia.Location = New System.Drawing.Point(108, 115)
        Me.txtGuia.MaxLength = 50
        Me.txtGuia.Name = "txtGuia"
        Me.txtGuia.Size = New System.Drawing.Size(371, 20)
        Me.txtGuia.TabIndex = 4
        '
        'cbbEmpacador
        '
        Me.cbbEmpacador.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbbEmpacador.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbbEmpacador.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbEmpacador.FormattingEnabled = True
        Me.cbbEmpacador.Location = New System.Drawing.Point(108, 27)
        Me.cbbEmpacador.Name = "cbbEmpacador"
        Me.cbbEmpacador.restrict_values = False
        Me.cbbEmpacador.Size = New System.Drawing.Size(154, 21)
        Me.cbbEmpacador.TabIndex = 0
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(19, 30)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(81, 17)
        Me.Label8.TabIndex = 177
        Me.Label8.Text = "Empacada por:"
        Me.Label8.UseCompatibleTextRendering = True
        '
        'lblCliente
        '
        Me.lblCliente.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCliente.Location = New System.Drawing.Point(108, 60)
        Me.lblCliente.Name = "lblCliente"
        Me.lblCliente.Size = New System.Drawing.Size(371, 20)
        Me.lblCliente.TabIndex = 175
        Me.lblCliente.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnBuscar
        '
        Me.btnBuscar.Location = New System.Drawing.Point(402, 85)
        Me.btnBuscar.Name = "btnBuscar"
        Me.btnBuscar.Size = New System.Drawing.Size(64, 23)
        Me.btnBuscar.TabIndex = 3
        Me.btnBuscar.Text = "&Buscar"
        Me.btnBuscar.UseVisualStyleBackColor = True
        '
        'btnEditar
        '
        Me.btnEditar.Location = New System.Drawing.Point(332, 85)
        Me.btnEditar.Name = "btnEditar"
        Me.btnEditar.Size = New System.Drawing.Size(64, 23)
        Me.btnEditar.TabIndex = 2
        Me.btnEditar.Text = "E&ditar"
        Me.btnEditar.UseVisualStyleBackColor = True
        '
        'lblDoc
        '
        Me.lblDoc.AutoSize = True
        Me.lblDoc.Location = New System.Drawing.Point(19, 64)
        Me.lblDoc.Name = "lblDoc"
        Me.lblDoc.Size = New System.Drawing.Size(53, 17)
        Me.lblDoc.TabIndex = 173
        Me.lblDoc.Text = "Receptor:"
        Me.lblDoc.UseCompatibleTextRendering = True
        '
        'ReportManager1
        '
        Me.ReportManager1.DataSources = New PerpetuumSoft.Reporting.Components.ObjectPointerCollection(New String(-1) {}, New Object(-1) {})
        Me.ReportManager1.OwnerForm = Me
        '
        'grTarjeta
        '
        Me.grTarjeta.Controls.Add(Me.btnImprimirTarjeta)
        Me.grTarjeta.Controls.Add(Me.txtFirma)
        Me.grTarjeta.Controls.Add(Me.Label5)
        Me.grTarjeta.Controls.Add(Me.txtPara)
        Me.grTarjeta.Controls.Add(Me.Label3)
        Me.grTarjeta.Controls.Add(Me.Label4)
        Me.grTarjeta.Controls.Add(Me.txtSaludo)
        Me.grTarjeta.Location = New System.Drawing.Point(32, 454)
        Me.grTarjeta.Name = "grTarjeta"
        Me.grTarjeta.Size = New System.Drawing.Size(495, 140)
        Me.grTarjeta.TabIndex = 4
        Me.grTarjeta.TabStop = False
        Me.grTarjeta.Text = "Tarjeta de Regalo:"
        '
        'btnImprimirTarjeta
        '
        Me.btnImprimirTarjeta.Location = New System.Drawing.Point(332, 30)
        Me.btnImprimirTarjeta.Name = "btnImprimirTarjeta"
        Me.btnImprimirTarjeta.Size = New System.Drawing.Size(147, 33)
        Me.btnImprimirTarjeta.TabIndex = 3
        Me.btnImprimirTarjeta.Text = "Imprimir Tarjeta"
        Me.btnImprimirTarjeta.UseVisualStyleBackColor = True
        '
        'txtFirma
        '
        Me.txtFirma.Location = New System.Drawing.Point(108, 105)
        Me.txtFirma.MaxLength = 200
        Me.txtFirma.Multiline = True
        Me.txtFirma.Name = "txtFirma"
        Me.txtFirma.Size = New System.Drawing.Size(213, 20)
        Me.txtFirma.TabIndex = 2
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(26, 108)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(36, 17)
        Me.Label5.TabIndex = 157
        Me.Label5.Text = "Firma:"
        Me.Label5.UseCompatibleTextRendering = True
        '
        'txtPara
        '
        Me.txtPara.Location = New System.Drawing.Point(108, 30)
        Me.txtPara.MaxLength = 200
        Me.txtPara.Multiline = True
        Me.txtPara.Name = "txtPara"
        Me.txtPara.Size = New System.Drawing.Size(213, 20)
        Me.txtPara.TabIndex = 0
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(26, 33)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(31, 17)
        Me.Label3.TabIndex = 155
        Me.Label3.Text = "Para:"
        Me.Label3.UseCompatibleTextRendering = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(26, 59)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(43, 17)
        Me.Label4.TabIndex = 154
        Me.Label4.Text = "Saludo:"
        Me.Label4.UseCompatibleTextRendering = True
        '
        'txtSaludo
        '
        Me.txtSaludo.Location = New System.Drawing.Point(108, 56)
        Me.txtSaludo.MaxLength = 300
        Me.txtSaludo.Multiline = True
        Me.txtSaludo.Name = "txtSaludo"
        Me.txtSaludo.Size = New System.Drawing.Size(213, 43)
        Me.txtSaludo.TabIndex = 1
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chkFallido)
        Me.GroupBox1.Controls.Add(Me.chkEntregado)
        Me.GroupBox1.Location = New System.Drawing.Point(318, 24)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(209, 66)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Desenlace"
        '
        'chkFallido
        '
        Me.chkFallido.AutoSize = True
        Me.chkFallido.Location = New System.Drawing.Point(120, 30)
        Me.chkFallido.Name = "chkFallido"
        Me.chkFallido.Size = New System.Drawing.Size(56, 17)
        Me.chkFallido.TabIndex = 1
        Me.chkFallido.Text = "Fallido"
        Me.chkFallido.UseVisualStyleBackColor = True
        '
        'chkEntregado
        '
        Me.chkEntregado.AutoSize = True
        Me.chkEntregado.Location = New System.Drawing.Point(26, 30)
        Me.chkEntregado.Name = "chkEntregado"
        Me.chkEntregado.Size = New System.Drawing.Size(75, 17)
        Me.chkEntregado.TabIndex = 0
        Me.chkEntregado.Text = "Entregado"
        Me.chkEntregado.UseVisualStyleBackColor = True
        '
        'EditarEntrega
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CerrarButton = Me.btnCerrar
        Me.ClientSize = New System.Drawing.Size(584, 649)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.grTarjeta)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.grDocumento)
        Me.Controls.Add(Me.grItems)
        Me.Controls.Add(Me.btnGuardar)
        Me.Controls.Add(Me.btnCerrar)
        Me.GuardarButton = Me.btnGuardar
        Me.KeyPreview = True
        Me.Name = "EditarEntrega"
        Me.Text = "Editar Entrega"
        Me.grItems.ResumeLayout(False)
        Me.grItems.PerformLayout()
        Me.grDocumento.ResumeLayout(False)
        Me.grDocumento.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.grTarjeta.ResumeLayout(False)
        Me.grTarjeta.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnLineas As System.Windows.Forms.Button
    Friend WithEvents lblDescripcion As System.Windows.Forms.Label
    Friend WithEvents txtObservaciones As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents lblVence As System.Windows.Forms.Label
    Friend WithEvents cbbTipo As DORSANIA.General.Controles.Edicion.ComboBox
    Friend WithEvents txtFecha As DORSANIA.General.Controles.Edicion.TextBoxFecha
    Friend WithEvents lblFecha As System.Windows.Forms.Label
    Friend WithEvents btnGuardar As System.Windows.Forms.Button
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents grItems As System.Windows.Forms.GroupBox
    Friend WithEvents lblTotalLineas As System.Windows.Forms.Label
    Friend WithEvents lblLineas As System.Windows.Forms.Label
    Friend WithEvents txtNumero As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents lblNumero As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtDireccion As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents grDocumento As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtHora As DORSANIA.General.Controles.Edicion.TextBoxHora
    Friend WithEvents btnConsulta As System.Windows.Forms.Button
    Friend WithEvents ReportManager1 As PerpetuumSoft.Reporting.Components.ReportManager
    Friend WithEvents btnImprimir As System.Windows.Forms.Button
    Friend WithEvents lblCliente As System.Windows.Forms.Label
    Friend WithEvents btnBuscar As System.Windows.Forms.Button
    Friend WithEvents btnEditar As System.Windows.Forms.Button
    Friend WithEvents lblDoc As System.Windows.Forms.Label
    Friend WithEvents grTarjeta As System.Windows.Forms.GroupBox
    Friend WithEvents txtPara As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtSaludo As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents txtFirma As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents btnImprimirTarjeta As System.Windows.Forms.Button
    Friend WithEvents cbbTipoRepartidor As DORSANIA.General.Controles.Edicion.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cbbRepartidor As DORSANIA.General.Controles.Edicion.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents chkFallido As DORSANIA.General.Controles.Edicion.CheckBox
    Friend WithEvents chkEntregado As DORSANIA.General.Controles.Edicion.CheckBox
    Friend WithEvents cbbEmpacador As DORSANIA.General.Controles.Edicion.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtGuia As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents dtpEmpacado As System.Windows.Forms.DateTimePicker
End Class
End Namespace
