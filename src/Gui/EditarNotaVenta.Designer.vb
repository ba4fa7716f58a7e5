Namespace Gui
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EditarNotaVenta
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
        Me.lblDescripcion = New System.Windows.Forms.Label()
        Me.txtDescripcion = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.txtEmision = New DORSANIA.General.Controles.Edicion.TextBoxFecha()
        Me.lblEmision = New System.Windows.Forms.Label()
        Me.txtNumero = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.lblNumero = New System.Windows.Forms.Label()
        Me.btnGuardar = New System.Windows.Forms.Button()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblLineasPartida = New DORSANIA.General.Controles.LabelFormato()
        Me.btnLineasPartida = New System.Windows.Forms.Button()
        Me.grNota = New System.Windows.Forms.GroupBox()
        Me.cbbSerie = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.cbbLibroIva = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.grTotalesPartida = New System.Windows.Forms.GroupBox()
        Me.lblDebe = New DORSANIA.General.Controles.LabelFormato()
        Me.lblHaber = New DORSANIA.General.Controles.LabelFormato()
        Me.lblSaldo = New DORSANIA.General.Controles.LabelFormato()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.flpDerecha = New System.Windows.Forms.FlowLayoutPanel()
        Me.grItems = New System.Windows.Forms.GroupBox()
        Me.btnImprimir = New System.Windows.Forms.Button()
        Me.labelTotal = New DORSANIA.General.Controles.LabelFormato()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.grProyecto = New System.Windows.Forms.GroupBox()
        Me.lblProyectos = New DORSANIA.General.Controles.LabelFormato()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.btnLineasProyectos = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnQuitarContacto = New System.Windows.Forms.Button()
        Me.lblCliente = New System.Windows.Forms.Label()
        Me.btnBuscar = New System.Windows.Forms.Button()
        Me.btnEditar = New System.Windows.Forms.Button()
        Me.lblDoc = New System.Windows.Forms.Label()
        Me.txtDireccion = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.lblNit = New System.Windows.Forms.Label()
        Me.lblNombre = New System.Windows.Forms.Label()
        Me.txtNit = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.txtNombre = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.lblDireccion = New System.Windows.Forms.Label()
        Me.ReportManager1 = New PerpetuumSoft.Reporting.Components.ReportManager(Me.components)
        Me.btnLineas = New System.Windows.Forms.Button()
        Me.lblLineas = New System.Windows.Forms.Label()
        Me.lblTotalLineas = New DORSANIA.General.Controles.LabelFormato()
        Me.grNota.SuspendLayout()
        Me.grTotalesPartida.SuspendLayout()
        Me.flpDerecha.SuspendLayout()
        Me.grItems.SuspendLayout()
        Me.grProyecto.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblDescripcion
        '
        Me.lblDescripcion.AutoSize = True
        Me.lblDescripcion.Location = New System.Drawing.Point(29, 108)
        Me.lblDescripcion.Name = "lblDescripcion"
        Me.lblDescripcion.Size = New System.Drawing.Size(56, 17)
        Me.lblDescripcion.TabIndex = 5
        Me.lblDescripcion.Text = "Concepto:"
        Me.lblDescripcion.UseCompatibleTextRendering = True
        '
        'txtDescripcion
        '
        Me.txtDescripcion.Location = New System.Drawing.Point(91, 105)
        Me.txtDescripcion.MaxLength = 250
        Me.txtDescripcion.Multiline = True
        Me.txtDescripcion.Name = "txtDescripcion"
        Me.txtDescripcion.Size = New System.Drawing.Size(274, 55)
        Me.txtDescripcion.TabIndex = 4
        '
        'txtEmision
        '
        Me.txtEmision.Location = New System.Drawing.Point(93, 52)
        Me.txtEmision.MaxLength = 20
        Me.txtEmision.Name = "txtEmision"
        Me.txtEmision.Size = New System.Drawing.Size(120, 20)
        Me.txtEmision.TabIndex = 2
        Me.txtEmision.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblEmision
        '
        Me.lblEmision.AutoSize = True
        Me.lblEmision.Location = New System.Drawing.Point(39, 55)
        Me.lblEmision.Name = "lblEmision"
        Me.lblEmision.Size = New System.Drawing.Size(48, 17)
        Me.lblEmision.TabIndex = 4
        Me.lblEmision.Text = "Emisión:"
        Me.lblEmision.UseCompatibleTextRendering = True
        '
        'txtNumero
        '
        Me.txtNumero.BackColor = System.Drawing.SystemColors.Window
        Me.txtNumero.Location = New System.Drawing.Point(217, 26)
        Me.txtNumero.MaxLength = 200
        Me.txtNumero.Name = "txtNumero"
        Me.txtNumero.Size = New System.Drawing.Size(148, 20)
        Me.txtNumero.TabIndex = 1
        '
        'lblNumero
        '
        Me.lblNumero.AutoSize = True
        Me.lblNumero.Location = New System.Drawing.Point(37, 29)
        Me.lblNumero.Name = "lblNumero"
        Me.lblNumero.Size = New System.Drawing.Size(48, 17)
        Me.lblNumero.TabIndex = 3
        Me.lblNumero.Text = "Número:"
        Me.lblNumero.UseCompatibleTextRendering = True
        '
        'btnGuardar
        '
        Me.btnGuardar.Enabled = False
        Me.btnGuardar.Location = New System.Drawing.Point(163, 433)
        Me.btnGuardar.Name = "btnGuardar"
        Me.btnGuardar.Size = New System.Drawing.Size(180, 37)
        Me.btnGuardar.TabIndex = 2
        Me.btnGuardar.Text = "&Guardar"
        Me.btnGuardar.UseCompatibleTextRendering = True
        Me.btnGuardar.UseVisualStyleBackColor = True
        '
        'btnCerrar
        '
        Me.btnCerrar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCerrar.Location = New System.Drawing.Point(349, 433)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(180, 37)
        Me.btnCerrar.TabIndex = 3
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseCompatibleTextRendering = True
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(20, 28)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(43, 13)
        Me.Label2.TabIndex = 140
        Me.Label2.Text = "Líneas:"
        '
        'lblLineasPartida
        '
        Me.lblLineasPartida.Location = New System.Drawing.Point(69, 28)
        Me.lblLineasPartida.Name = "lblLineasPartida"
        Me.lblLineasPartida.Size = New System.Drawing.Size(31, 17)
        Me.lblLineasPartida.TabIndex = 139
        Me.lblLineasPartida.Text = "0"
        Me.lblLineasPartida.UseCompatibleTextRendering = True
        '
        'btnLineasPartida
        '
        Me.btnLineasPartida.Enabled = False
        Me.btnLineasPartida.Location = New System.Drawing.Point(118, 20)
        Me.btnLineasPartida.Name = "btnLineasPartida"
        Me.btnLineasPartida.Size = New System.Drawing.Size(89, 28)
        Me.btnLineasPartida.TabIndex = 1
        Me.btnLineasPartida.Text = "Agregar (F2)"
        Me.btnLineasPartida.UseVisualStyleBackColor = True
        '
        'grNota
        '
        Me.grNota.Controls.Add(Me.cbbSerie)
        Me.grNota.Controls.Add(Me.Label13)
        Me.grNota.Controls.Add(Me.cbbLibroIva)
        Me.grNota.Controls.Add(Me.lblNumero)
        Me.grNota.Controls.Add(Me.txtNumero)
        Me.grNota.Controls.Add(Me.lblEmision)
        Me.grNota.Controls.Add(Me.txtEmision)
        Me.grNota.Controls.Add(Me.lblDescripcion)
        Me.grNota.Controls.Add(Me.txtDescripcion)
        Me.grNota.Location = New System.Drawing.Point(23, 213)
        Me.grNota.Name = "grNota"
        Me.grNota.Size = New System.Drawing.Size(384, 203)
        Me.grNota.TabIndex = 1
        Me.grNota.TabStop = False
        Me.grNota.Text = "Documento"
        '
        'cbbSerie
        '
        Me.cbbSerie.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbSerie.FormattingEnabled = True
        Me.cbbSerie.Location = New System.Drawing.Point(91, 26)
        Me.cbbSerie.Name = "cbbSerie"
        Me.cbbSerie.restrict_values = False
        Me.cbbSerie.Size = New System.Drawing.Size(122, 21)
        Me.cbbSerie.TabIndex = 0
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(33, 81)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(54, 17)
        Me.Label13.TabIndex = 176
        Me.Label13.Text = "Libro IVA:"
        Me.Label13.UseCompatibleTextRendering = True
        '
        'cbbLibroIva
        '
        Me.cbbLibroIva.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbLibroIva.FormattingEnabled = True
        Me.cbbLibroIva.Location = New System.Drawing.Point(93, 78)
        Me.cbbLibroIva.Name = "cbbLibroIva"
        Me.cbbLibroIva.restrict_values = False
        Me.cbbLibroIva.Size = New System.Drawing.Size(122, 21)
        Me.cbbLibroIva.TabIndex = 3
        '
        'grTotalesPartida
        '
        Me.grTotalesPartida.Controls.Add(Me.Label2)
        Me.grTotalesPartida.Controls.Add(Me.lblDebe)
        Me.grTotalesPartida.Controls.Add(Me.lblLineasPartida)
        Me.grTotalesPartida.Controls.Add(Me.lblHaber)
        Me.grTotalesPartida.Controls.Add(Me.btnLineasPartida)
        Me.grTotalesPartida.Controls.Add(Me.lblSaldo)
        Me.grTotalesPartida.Controls.Add(Me.Label5)
        Me.grTotalesPartida.Controls.Add(Me.Label6)
        Me.grTotalesPartida.Controls.Add(Me.Label1)
        Me.grTotalesPartida.Location = New System.Drawing.Point(3, 156)
        Me.grTotalesPartida.Name = "grTotalesPartida"
        Me.grTotalesPartida.Size = New System.Drawing.Size(226, 119)
        Me.grTotalesPartida.TabIndex = 1
        Me.grTotalesPartida.TabStop = False
        Me.grTotalesPartida.Text = "Totales Partida"
        '
        'lblDebe
        '
        Me.lblDebe.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblDebe.Location = New System.Drawing.Point(91, 56)
        Me.lblDebe.Name = "lblDebe"
        Me.lblDebe.Size = New System.Drawing.Size(111, 17)
        Me.lblDebe.TabIndex = 139
        Me.lblDebe.Text = "Q 0.00"
        Me.lblDebe.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblDebe.UseCompatibleTextRendering = True
        '
        'lblHaber
        '
        Me.lblHaber.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblHaber.Location = New System.Drawing.Point(91, 72)
        Me.lblHaber.Name = "lblHaber"
        Me.lblHaber.Size = New System.Drawing.Size(111, 17)
        Me.lblHaber.TabIndex = 138
        Me.lblHaber.Text = "Q 0.00"
        Me.lblHaber.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblHaber.UseCompatibleTextRendering = True
        '
        'lblSaldo
        '
        Me.lblSaldo.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSaldo.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblSaldo.Location = New System.Drawing.Point(91, 86)
        Me.lblSaldo.Name = "lblSaldo"
        Me.lblSaldo.Size = New System.Drawing.Size(112, 24)
        Me.lblSaldo.TabIndex = 137
        Me.lblSaldo.Text = "Q 0.00"
        Me.lblSaldo.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblSaldo.UseCompatibleTextRendering = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(23, 56)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(34, 17)
        Me.Label5.TabIndex = 136
        Me.Label5.Text = "Debe:"
        Me.Label5.UseCompatibleTextRendering = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(23, 72)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(38, 17)
        Me.Label6.TabIndex = 135
        Me.Label6.Text = "Haber:"
        Me.Label6.UseCompatibleTextRendering = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(22, 86)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(53, 24)
        Me.Label1.TabIndex = 134
        Me.Label1.Text = "Saldo:"
        Me.Label1.UseCompatibleTextRendering = True
        '
        'flpDerecha
        '
        Me.flpDerecha.Controls.Add(Me.grItems)
        Me.flpDerecha.Controls.Add(Me.grTotalesPartida)
        Me.flpDerecha.Controls.Add(Me.grProyecto)
        Me.flpDerecha.Location = New System.Drawing.Point(413, 11)
        Me.flpDerecha.Name = "flpDerecha"
        Me.flpDerecha.Size = New System.Drawing.Size(237, 405)
        Me.flpDerecha.TabIndex = 2
        '
        'grItems
        '
        Me.grItems.Controls.Add(Me.btnImprimir)
        Me.grItems.Controls.Add(Me.lblTotalLineas)
        Me.grItems.Controls.Add(Me.lblLineas)
        Me.grItems.Controls.Add(Me.labelTotal)
        Me.grItems.Controls.Add(Me.btnLineas)
        Me.grItems.Controls.Add(Me.Label3)
        Me.grItems.Location = New System.Drawing.Point(3, 3)
        Me.grItems.Name = "grItems"
        Me.grItems.Size = New System.Drawing.Size(226, 147)
        Me.grItems.TabIndex = 5
        Me.grItems.TabStop = False
        Me.grItems.Text = "Detalle"
        '
        'btnImprimir
        '
        Me.btnImprimir.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnImprimir.Enabled = False
        Me.btnImprimir.Location = New System.Drawing.Point(40, 95)
        Me.btnImprimir.Name = "btnImprimir"
        Me.btnImprimir.Size = New System.Drawing.Size(162, 33)
        Me.btnImprimir.TabIndex = 140
        Me.btnImprimir.Text = "Imprimir Documento (Ctrl + P)"
        Me.btnImprimir.UseVisualStyleBackColor = True
        '
        'labelTotal
        '
        Me.labelTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelTotal.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.labelTotal.Location = New System.Drawing.Point(90, 59)
        Me.labelTotal.Name = "labelTotal"
        Me.labelTotal.Size = New System.Drawing.Size(112, 24)
        Me.labelTotal.TabIndex = 137
        Me.labelTotal.Text = "Q 0.00"
        Me.labelTotal.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.labelTotal.UseCompatibleTextRendering = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(22, 59)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(47, 24)
        Me.Label3.TabIndex = 134
        Me.Label3.Text = "Total:"
        Me.Label3.UseCompatibleTextRendering = True
        '
        'grProyecto
        '
        Me.grProyecto.Controls.Add(Me.lblProyectos)
        Me.grProyecto.Controls.Add(Me.Label7)
        Me.grProyecto.Controls.Add(Me.btnLineasProyectos)
        Me.grProyecto.Location = New System.Drawing.Point(3, 281)
        Me.grProyecto.Name = "grProyecto"
        Me.grProyecto.Size = New System.Drawing.Size(226, 70)
        Me.grProyecto.TabIndex = 6
        Me.grProyecto.TabStop = False
        Me.grProyecto.Text = "Distribución Proyectos"
        '
        'lblProyectos
        '
        Me.lblProyectos.AutoSize = True
        Me.lblProyectos.Location = New System.Drawing.Point(69, 37)
        Me.lblProyectos.Name = "lblProyectos"
        Me.lblProyectos.Size = New System.Drawing.Size(10, 17)
        Me.lblProyectos.TabIndex = 139
        Me.lblProyectos.Text = "0"
        Me.lblProyectos.UseCompatibleTextRendering = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(22, 37)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(41, 17)
        Me.Label7.TabIndex = 136
        Me.Label7.Text = "Líneas:"
        Me.Label7.UseCompatibleTextRendering = True
        '
        'btnLineasProyectos
        '
        Me.btnLineasProyectos.Enabled = False
        Me.btnLineasProyectos.Location = New System.Drawing.Point(116, 29)
        Me.btnLineasProyectos.Name = "btnLineasProyectos"
        Me.btnLineasProyectos.Size = New System.Drawing.Size(91, 28)
        Me.btnLineasProyectos.TabIndex = 0
        Me.btnLineasProyectos.Text = "Agregar (F4)"
        Me.btnLineasProyectos.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnQuitarContacto)
        Me.GroupBox1.Controls.Add(Me.lblCliente)
        Me.GroupBox1.Controls.Add(Me.btnBuscar)
        Me.GroupBox1.Controls.Add(Me.btnEditar)
        Me.GroupBox1.Controls.Add(Me.lblDoc)
        Me.GroupBox1.Controls.Add(Me.txtDireccion)
        Me.GroupBox1.Controls.Add(Me.lblNit)
        Me.GroupBox1.Controls.Add(Me.lblNombre)
        Me.GroupBox1.Controls.Add(Me.txtNit)
        Me.GroupBox1.Controls.Add(Me.txtNombre)
        Me.GroupBox1.Controls.Add(Me.lblDireccion)
        Me.GroupBox1.Location = New System.Drawing.Point(23, 14)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(384, 193)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "&Cliente"
        '
        'btnQuitarContacto
        '
        Me.btnQuitarContacto.Location = New System.Drawing.Point(303, 160)
        Me.btnQuitarContacto.Name = "btnQuitarContacto"
        Me.btnQuitarContacto.Size = New System.Drawing.Size(64, 23)
        Me.btnQuitarContacto.TabIndex = 5
        Me.btnQuitarContacto.Text = "&Quitar"
        Me.btnQuitarContacto.UseVisualStyleBackColor = True
        '
        'lblCliente
        '
        Me.lblCliente.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCliente.Location = New System.Drawing.Point(91, 133)
        Me.lblCliente.Name = "lblCliente"
        Me.lblCliente.Size = New System.Drawing.Size(276, 20)
        Me.lblCliente.TabIndex = 170
        Me.lblCliente.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnBuscar
        '
        Me.btnBuscar.Location = New System.Drawing.Point(233, 160)
        Me.btnBuscar.Name = "btnBuscar"
        Me.btnBuscar.Size = New System.Drawing.Size(64, 23)
        Me.btnBuscar.TabIndex = 4
        Me.btnBuscar.Text = "&Buscar"
        Me.btnBuscar.UseVisualStyleBackColor = True
        '
        'btnEditar
        '
        Me.btnEditar.Location = New System.Drawing.Point(163, 160)
        Me.btnEditar.Name = "btnEditar"
        Me.btnEditar.Size = New System.Drawing.Size(64, 23)
        Me.btnEditar.TabIndex = 3
        Me.btnEditar.Text = "E&ditar"
        Me.btnEditar.UseVisualStyleBackColor = True
        '
        'lblDoc
        '
        Me.lblDoc.AutoSize = True
        Me.lblDoc.Location = New System.Drawing.Point(23, 137)
        Me.lblDoc.Name = "lblDoc"
        Me.lblDoc.Size = New System.Drawing.Size(43, 17)
        Me.lblDoc.TabIndex = 173
        Me.lblDoc.Text = "Cliente:"
        Me.lblDoc.UseCompatibleTextRendering = True
        '
        'txtDireccion
        '
        Me.txtDireccion.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtDireccion.Location = New System.Drawing.Point(91, 82)
        Me.txtDireccion.MaxLength = 200
        Me.txtDireccion.Multiline = True
        Me.txtDireccion.Name = "txtDireccion"
        Me.txtDireccion.Size = New System.Drawing.Size(276, 36)
        Me.txtDireccion.TabIndex = 2
        '
        'lblNit
        '
        Me.lblNit.AutoSize = True
        Me.lblNit.Location = New System.Drawing.Point(23, 33)
        Me.lblNit.Name = "lblNit"
        Me.lblNit.Size = New System.Drawing.Size(26, 17)
        Me.lblNit.TabIndex = 108
        Me.lblNit.Text = "NIT:"
        Me.lblNit.UseCompatibleTextRendering = True
        '
        'lblNombre
        '
        Me.lblNombre.AutoSize = True
        Me.lblNombre.Location = New System.Drawing.Point(23, 59)
        Me.lblNombre.Name = "lblNombre"
        Me.lblNombre.Size = New System.Drawing.Size(48, 17)
        Me.lblNombre.TabIndex = 109
        Me.lblNombre.Text = "Nombre:"
        Me.lblNombre.UseCompatibleTextRendering = True
        '
        'txtNit
        '
        Me.txtNit.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtNit.Location = New System.Drawing.Point(91, 30)
        Me.txtNit.MaxLength = 200
        Me.txtNit.Name = "txtNit"
        Me.txtNit.Size = New System.Drawing.Size(131, 20)
        Me.txtNit.TabIndex = 0
        '
        'txtNombre
        '
        Me.txtNombre.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtNombre.Location = New System.Drawing.Point(91, 56)
        Me.txtNombre.MaxLength = 200
        Me.txtNombre.Name = "txtNombre"
        Me.txtNombre.Size = New System.Drawing.Size(276, 20)
        Me.txtNombre.TabIndex = 1
        '
        'lblDireccion
        '
        Me.lblDireccion.AutoSize = True
        Me.lblDireccion.Location = New System.Drawing.Point(23, 85)
        Me.lblDireccion.Name = "lblDireccion"
        Me.lblDireccion.Size = New System.Drawing.Size(55, 17)
        Me.lblDireccion.TabIndex = 113
        Me.lblDireccion.Text = "Dirección:"
        Me.lblDireccion.UseCompatibleTextRendering = True
        '
        'ReportManager1
        '
        Me.ReportManager1.DataSources = New PerpetuumSoft.Reporting.Components.ObjectPointerCollection(New String() {}, New Object() {})
        Me.ReportManager1.OwnerForm = Me
        '
        'btnLineas
        '
        Me.btnLineas.Enabled = False
        Me.btnLineas.Location = New System.Drawing.Point(118, 25)
        Me.btnLineas.Name = "btnLineas"
        Me.btnLineas.Size = New System.Drawing.Size(89, 28)
        Me.btnLineas.TabIndex = 0
        Me.btnLineas.Text = "Agregar (F1)"
        Me.btnLineas.UseVisualStyleBackColor = True
        '
        'lblLineas
        '
        Me.lblLineas.AutoSize = True
        Me.lblLineas.Location = New System.Drawing.Point(22, 31)
        Me.lblLineas.Name = "lblLineas"
        Me.lblLineas.Size = New System.Drawing.Size(41, 17)
        Me.lblLineas.TabIndex = 136
        Me.lblLineas.Text = "Líneas:"
        Me.lblLineas.UseCompatibleTextRendering = True
        '
        'lblTotalLineas
        '
        Me.lblTotalLineas.AutoSize = True
        Me.lblTotalLineas.Location = New System.Drawing.Point(69, 31)
        Me.lblTotalLineas.Name = "lblTotalLineas"
        Me.lblTotalLineas.Size = New System.Drawing.Size(10, 17)
        Me.lblTotalLineas.TabIndex = 139
        Me.lblTotalLineas.Text = "0"
        Me.lblTotalLineas.UseCompatibleTextRendering = True
        '
        'EditarNotaVenta
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CerrarButton = Me.btnCerrar
        Me.ClientSize = New System.Drawing.Size(664, 486)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.flpDerecha)
        Me.Controls.Add(Me.grNota)
        Me.Controls.Add(Me.btnGuardar)
        Me.Controls.Add(Me.btnCerrar)
        Me.GuardarButton = Me.btnGuardar
        Me.KeyPreview = True
        Me.Name = "EditarNotaVenta"
        Me.Text = "EditarNotaVenta"
        Me.grNota.ResumeLayout(False)
        Me.grNota.PerformLayout()
        Me.grTotalesPartida.ResumeLayout(False)
        Me.grTotalesPartida.PerformLayout()
        Me.flpDerecha.ResumeLayout(False)
        Me.grItems.ResumeLayout(False)
        Me.grItems.PerformLayout()
        Me.grProyecto.ResumeLayout(False)
        Me.grProyecto.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblDescripcion As Label
    Friend WithEvents txtDescripcion As General.Controles.Edicion.TextBox
    Friend WithEvents txtEmision As General.Controles.Edicion.TextBoxFecha
    Friend WithEvents lblEmision As Label
    Friend WithEvents txtNumero As General.Controles.Edicion.TextBox
    Friend WithEvents lblNumero As Label
    Friend WithEvents btnGuardar As Button
    Friend WithEvents btnCerrar As Button
    Friend WithEvents grNota As GroupBox
    Friend WithEvents lblLineasPartida As General.Controles.LabelFormato
    Friend WithEvents btnLineasPartida As Button
    Friend WithEvents grTotalesPartida As GroupBox
    Friend WithEvents lblDebe As General.Controles.LabelFormato
    Friend WithEvents lblHaber As General.Controles.LabelFormato
    Friend WithEvents lblSaldo As General.Controles.LabelFormato
    Friend WithEvents Label5 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents flpDerecha As FlowLayoutPanel
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents txtDireccion As General.Controles.Edicion.TextBox
    Friend WithEvents lblNit As Label
    Friend WithEvents lblNombre As Label
    Friend WithEvents txtNit As General.Controles.Edicion.TextBox
    Friend WithEvents txtNombre As General.Controles.Edicion.TextBox
    Friend WithEvents lblDireccion As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents btnQuitarContacto As Button
    Friend WithEvents lblCliente As Label
    Friend WithEvents btnBuscar As Button
    Friend WithEvents btnEditar As Button
    Friend WithEvents lblDoc As Label
    Friend WithEvents Label13 As Label
    Friend WithEvents cbbLibroIva As General.Controles.Edicion.ComboBox
    Friend WithEvents grItems As GroupBox
    Friend WithEvents labelTotal As General.Controles.LabelFormato
    Friend WithEvents Label3 As Label
    Friend WithEvents cbbSerie As General.Controles.Edicion.ComboBox
    Friend WithEvents btnImprimir As Button
    Friend WithEvents ReportManager1 As PerpetuumSoft.Reporting.Components.ReportManager
    Friend WithEvents grProyecto As GroupBox
    Friend WithEvents lblProyectos As General.Controles.LabelFormato
    Friend WithEvents Label7 As Label
    Friend WithEvents btnLineasProyectos As Button
    Friend WithEvents lblTotalLineas As General.Controles.LabelFormato
    Friend WithEvents lblLineas As Label
    Friend WithEvents btnLineas As Button
End Class
End Namespace
