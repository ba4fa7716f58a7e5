Imports PerpetuumSoft.Reporting
Namespace Gui
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EditarReciboCuentaAjena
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
        Me.btnGuardar = New System.Windows.Forms.Button()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.ReportManager1 = New PerpetuumSoft.Reporting.Components.ReportManager(Me.components)
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.cbbMoneda = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtTasa = New DORSANIA.General.Controles.Edicion.TextBoxDecimal()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.lblLineas = New System.Windows.Forms.Label()
        Me.btnLineas = New System.Windows.Forms.Button()
        Me.lblTotalLineas = New DORSANIA.General.Controles.LabelFormato()
        Me.btnVer = New System.Windows.Forms.Button()
        Me.btnImagen = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lblCliente = New System.Windows.Forms.Label()
        Me.btnQuitar = New System.Windows.Forms.Button()
        Me.btnBuscar = New System.Windows.Forms.Button()
        Me.btnEditar = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblNit = New System.Windows.Forms.Label()
        Me.lblNombre = New System.Windows.Forms.Label()
        Me.txtNit = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.txtNombre = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.txtSerie = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.txtDescripcion = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.lblNumero = New System.Windows.Forms.Label()
        Me.txtNumero = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.lblDescripcion = New System.Windows.Forms.Label()
        Me.lblEmision = New System.Windows.Forms.Label()
        Me.txtMonto = New DORSANIA.General.Controles.Edicion.TextBoxDecimal()
        Me.txtEmision = New DORSANIA.General.Controles.Edicion.TextBoxFecha()
        Me.label123 = New System.Windows.Forms.Label()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnGuardar
        '
        Me.btnGuardar.Location = New System.Drawing.Point(240, 407)
        Me.btnGuardar.Name = "btnGuardar"
        Me.btnGuardar.Size = New System.Drawing.Size(161, 37)
        Me.btnGuardar.TabIndex = 2
        Me.btnGuardar.Text = "&Guardar"
        Me.btnGuardar.UseCompatibleTextRendering = True
        Me.btnGuardar.UseVisualStyleBackColor = True
        '
        'btnCerrar
        '
        Me.btnCerrar.Location = New System.Drawing.Point(407, 407)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(161, 37)
        Me.btnCerrar.TabIndex = 3
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseCompatibleTextRendering = True
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'ReportManager1
        '
        Me.ReportManager1.DataSources = New PerpetuumSoft.Reporting.Components.ObjectPointerCollection(New String(-1) {}, New Object(-1) {})
        Me.ReportManager1.OwnerForm = Me
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.cbbMoneda)
        Me.GroupBox3.Controls.Add(Me.Label3)
        Me.GroupBox3.Controls.Add(Me.txtTasa)
        Me.GroupBox3.Controls.Add(Me.Label15)
        Me.GroupBox3.Location = New System.Drawing.Point(456, 54)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(209, 88)
        Me.GroupBox3.TabIndex = 4
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Tasa Dólares"
        '
        'cbbMoneda
        '
        Me.cbbMoneda.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbMoneda.FormattingEnabled = True
        Me.cbbMoneda.Location = New System.Drawing.Point(67, 52)
        Me.cbbMoneda.Name = "cbbMoneda"
        Me.cbbMoneda.restrict_values = False
        Me.cbbMoneda.Size = New System.Drawing.Size(125, 21)
        Me.cbbMoneda.TabIndex = 1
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
        Me.txtTasa.Size = New System.Drawing.Size(124, 20)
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
        Me.GroupBox4.Controls.Add(Me.lblLineas)
        Me.GroupBox4.Controls.Add(Me.btnLineas)
        Me.GroupBox4.Controls.Add(Me.lblTotalLineas)
        Me.GroupBox4.Location = New System.Drawing.Point(457, 148)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(208, 66)
        Me.GroupBox4.TabIndex = 5
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Distribución Proyectos"
        '
        'lblLineas
        '
        Me.lblLineas.AutoSize = True
        Me.lblLineas.Location = New System.Drawing.Point(19, 30)
        Me.lblLineas.Name = "lblLineas"
        Me.lblLineas.Size = New System.Drawing.Size(41, 17)
        Me.lblLineas.TabIndex = 140
        Me.lblLineas.Text = "Líneas:"
        Me.lblLineas.UseCompatibleTextRendering = True
        '
        'btnLineas
        '
        Me.btnLineas.Enabled = False
        Me.btnLineas.Location = New System.Drawing.Point(101, 24)
        Me.btnLineas.Name = "btnLineas"
        Me.btnLineas.Size = New System.Drawing.Size(90, 27)
        Me.btnLineas.TabIndex = 1
        Me.btnLineas.Text = "Agregar (F1)"
        Me.btnLineas.UseVisualStyleBackColor = True
        '
        'lblTotalLineas
        '
        Me.lblTotalLineas.AutoSize = True
        Me.lblTotalLineas.Location = New System.Drawing.Point(66, 30)
        Me.lblTotalLineas.Name = "lblTotalLineas"
        Me.lblTotalLineas.Size = New System.Drawing.Size(10, 17)
        Me.lblTotalLineas.TabIndex = 141
        Me.lblTotalLineas.Text = "0"
        Me.lblTotalLineas.UseCompatibleTextRendering = True
        '
        'btnVer
        '
        Me.btnVer.Enabled = False
        Me.btnVer.Location = New System.Drawing.Point(141, 408)
        Me.btnVer.Name = "btnVer"
        Me.btnVer.Size = New System.Drawing.Size(77, 36)
        Me.btnVer.TabIndex = 179
        Me.btnVer.TabStop = False
        Me.btnVer.Text = "Ver Imagen"
        Me.btnVer.UseVisualStyleBackColor = True
        '
        'btnImagen
        '
        Me.btnImagen.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnImagen.Enabled = False
        Me.btnImagen.Location = New System.Drawing.Point(41, 407)
        Me.btnImagen.Name = "btnImagen"
        Me.btnImagen.Size = New System.Drawing.Size(94, 37)
        Me.btnImagen.TabIndex = 178
        Me.btnImagen.TabStop = False
        Me.btnImagen.Text = "Asignar Imagen"
        Me.btnImagen.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblCliente)
        Me.GroupBox1.Controls.Add(Me.btnQuitar)
        Me.GroupBox1.Controls.Add(Me.btnBuscar)
        Me.GroupBox1.Controls.Add(Me.btnEditar)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.lblNit)
        Me.GroupBox1.Controls.Add(Me.lblNombre)
        Me.GroupBox1.Controls.Add(Me.txtNit)
        Me.GroupBox1.Controls.Add(Me.txtNombre)
        Me.GroupBox1.Location = New System.Drawing.Point(24, 24)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(426, 155)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Cliente"
        '
        'lblCliente
        '
        Me.lblCliente.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCliente.Location = New System.Drawing.Point(91, 85)
        Me.lblCliente.Name = "lblCliente"
        Me.lblCliente.Size = New System.Drawing.Size(325, 20)
        Me.lblCliente.TabIndex = 174
        Me.lblCliente.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnQuitar
        '
        Me.btnQuitar.Location = New System.Drawing.Point(340, 115)
        Me.btnQuitar.Name = "btnQuitar"
        Me.btnQuitar.Size = New System.Drawing.Size(64, 23)
        Me.btnQuitar.TabIndex = 6
        Me.btnQuitar.Text = "&Quitar"
        Me.btnQuitar.UseVisualStyleBackColor = True
        '
        'btnBuscar
        '
        Me.btnBuscar.Location = New System.Drawing.Point(270, 115)
        Me.btnBuscar.Name = "btnBuscar"
        Me.btnBuscar.Size = New System.Drawing.Size(64, 23)
        Me.btnBuscar.TabIndex = 5
        Me.btnBuscar.Text = "&Buscar"
        Me.btnBuscar.UseVisualStyleBackColor = True
        '
        'btnEditar
        '
        Me.btnEditar.Location = New System.Drawing.Point(200, 115)
        Me.btnEditar.Name = "btnEditar"
        Me.btnEditar.Size = New System.Drawing.Size(64, 23)
        Me.btnEditar.TabIndex = 4
        Me.btnEditar.Text = "E&ditar"
        Me.btnEditar.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(18, 89)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(43, 17)
        Me.Label5.TabIndex = 176
        Me.Label5.Text = "Cliente:"
        Me.Label5.UseCompatibleTextRendering = True
        '
        'lblNit
        '
        Me.lblNit.AutoSize = True
        Me.lblNit.Location = New System.Drawing.Point(20, 33)
        Me.lblNit.Name = "lblNit"
        Me.lblNit.Size = New System.Drawing.Size(26, 17)
        Me.lblNit.TabIndex = 108
        Me.lblNit.Text = "NIT:"
        Me.lblNit.UseCompatibleTextRendering = True
        '
        'lblNombre
        '
        Me.lblNombre.AutoSize = True
        Me.lblNombre.Location = New System.Drawing.Point(20, 59)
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
        Me.txtNombre.Size = New System.Drawing.Size(325, 20)
        Me.txtNombre.TabIndex = 1
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txtSerie)
        Me.GroupBox2.Controls.Add(Me.txtDescripcion)
        Me.GroupBox2.Controls.Add(Me.lblNumero)
        Me.GroupBox2.Controls.Add(Me.txtNumero)
        Me.GroupBox2.Controls.Add(Me.lblDescripcion)
        Me.GroupBox2.Controls.Add(Me.lblEmision)
        Me.GroupBox2.Controls.Add(Me.txtMonto)
        Me.GroupBox2.Controls.Add(Me.txtEmision)
        Me.GroupBox2.Controls.Add(Me.label123)
        Me.GroupBox2.Location = New System.Drawing.Point(24, 185)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(426, 200)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "&Documento"
        '
        'txtSerie
        '
        Me.txtSerie.BackColor = System.Drawing.SystemColors.Window
        Me.txtSerie.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtSerie.Location = New System.Drawing.Point(91, 34)
        Me.txtSerie.MaxLength = 30
        Me.txtSerie.Name = "txtSerie"
        Me.txtSerie.Size = New System.Drawing.Size(149, 20)
        Me.txtSerie.TabIndex = 0
        '
        'txtDescripcion
        '
        Me.txtDescripcion.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtDescripcion.Location = New System.Drawing.Point(91, 112)
        Me.txtDescripcion.Multiline = True
        Me.txtDescripcion.Name = "txtDescripcion"
        Me.txtDescripcion.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtDescripcion.Size = New System.Drawing.Size(325, 56)
        Me.txtDescripcion.TabIndex = 7
        '
        'lblNumero
        '
        Me.lblNumero.AutoSize = True
        Me.lblNumero.Location = New System.Drawing.Point(18, 37)
        Me.lblNumero.Name = "lblNumero"
        Me.lblNumero.Size = New System.Drawing.Size(48, 17)
        Me.lblNumero.TabIndex = 50
        Me.lblNumero.Text = "Número:"
        Me.lblNumero.UseCompatibleTextRendering = True
        '
        'txtNumero
        '
        Me.txtNumero.BackColor = System.Drawing.SystemColors.Window
        Me.txtNumero.Location = New System.Drawing.Point(246, 34)
        Me.txtNumero.MaxLength = 200
        Me.txtNumero.Name = "txtNumero"
        Me.txtNumero.Size = New System.Drawing.Size(170, 20)
        Me.txtNumero.TabIndex = 1
        '
        'lblDescripcion
        '
        Me.lblDescripcion.AutoSize = True
        Me.lblDescripcion.Location = New System.Drawing.Point(18, 115)
        Me.lblDescripcion.Name = "lblDescripcion"
        Me.lblDescripcion.Size = New System.Drawing.Size(67, 17)
        Me.lblDescripcion.TabIndex = 117
        Me.lblDescripcion.Text = "Descripción:"
        Me.lblDescripcion.UseCompatibleTextRendering = True
        '
        'lblEmision
        '
        Me.lblEmision.AutoSize = True
        Me.lblEmision.Location = New System.Drawing.Point(18, 63)
        Me.lblEmision.Name = "lblEmision"
        Me.lblEmision.Size = New System.Drawing.Size(48, 17)
        Me.lblEmision.TabIndex = 55
        Me.lblEmision.Text = "Emisión:"
        Me.lblEmision.UseCompatibleTextRendering = True
        '
        'txtMonto
        '
        Me.txtMonto.decimales = 2
        Me.txtMonto.Formato = "g"
        Me.txtMonto.Location = New System.Drawing.Point(91, 86)
        Me.txtMonto.MaxLength = 200
        Me.txtMonto.Minimo = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtMonto.Name = "txtMonto"
        Me.txtMonto.Size = New System.Drawing.Size(101, 20)
        Me.txtMonto.TabIndex = 6
        '
        'txtEmision
        '
        Me.txtEmision.Location = New System.Drawing.Point(91, 60)
        Me.txtEmision.MaxLength = 20
        Me.txtEmision.Name = "txtEmision"
        Me.txtEmision.Size = New System.Drawing.Size(149, 20)
        Me.txtEmision.TabIndex = 2
        Me.txtEmision.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'label123
        '
        Me.label123.AutoSize = True
        Me.label123.Location = New System.Drawing.Point(18, 89)
        Me.label123.Name = "label123"
        Me.label123.Size = New System.Drawing.Size(33, 17)
        Me.label123.TabIndex = 69
        Me.label123.Text = "Total:"
        Me.label123.UseCompatibleTextRendering = True
        '
        'EditarReciboCuentaAjena
        '
        Me.CerrarButton = Me.btnCerrar
        Me.ClientSize = New System.Drawing.Size(689, 471)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnVer)
        Me.Controls.Add(Me.btnImagen)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.btnGuardar)
        Me.Controls.Add(Me.btnCerrar)
        Me.GuardarButton = Me.btnGuardar
        Me.KeyPreview = True
        Me.Name = "EditarReciboCuentaAjena"
        Me.Text = " "
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnLineas As System.Windows.Forms.Button
    Friend WithEvents btnGuardar As System.Windows.Forms.Button
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents grItems As System.Windows.Forms.GroupBox
    Friend WithEvents ReportManager1 As PerpetuumSoft.Reporting.Components.ReportManager
    Friend WithEvents btnPresupuesto As System.Windows.Forms.Button
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents cbbMoneda As DORSANIA.General.Controles.Edicion.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtTasa As DORSANIA.General.Controles.Edicion.TextBoxDecimal
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents btnHojas As System.Windows.Forms.Button
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents labelDescuento As DORSANIA.General.Controles.LabelFormato
    Friend WithEvents labelSubtotal As DORSANIA.General.Controles.LabelFormato
    Friend WithEvents labelTotal As DORSANIA.General.Controles.LabelFormato
    Friend WithEvents btnImport As System.Windows.Forms.Button
    Friend WithEvents btnVer As System.Windows.Forms.Button
    Friend WithEvents btnImagen As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblCliente As System.Windows.Forms.Label
    Friend WithEvents btnQuitar As System.Windows.Forms.Button
    Friend WithEvents btnBuscar As System.Windows.Forms.Button
    Friend WithEvents btnEditar As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblNit As System.Windows.Forms.Label
    Friend WithEvents lblNombre As System.Windows.Forms.Label
    Friend WithEvents txtNit As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents txtNombre As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents txtSerie As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents txtDescripcion As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents lblNumero As System.Windows.Forms.Label
    Friend WithEvents txtNumero As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents lblDescripcion As System.Windows.Forms.Label
    Friend WithEvents lblEmision As System.Windows.Forms.Label
    Friend WithEvents txtMonto As DORSANIA.General.Controles.Edicion.TextBoxDecimal
    Friend WithEvents txtEmision As DORSANIA.General.Controles.Edicion.TextBoxFecha
    Friend WithEvents label123 As System.Windows.Forms.Label
    Friend WithEvents lblLineas As System.Windows.Forms.Label
    Friend WithEvents lblTotalLineas As DORSANIA.General.Controles.LabelFormato
End Class
End Namespace
