Namespace Gui
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EditarFacturaEspecial
    Inherits DORSANIA.Gui.FormEdicion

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
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.flpDerecha = New System.Windows.Forms.FlowLayoutPanel()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.btnImprimir = New System.Windows.Forms.Button()
        Me.labelNeto = New DORSANIA.General.Controles.LabelFormato()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblIVA = New DORSANIA.General.Controles.LabelFormato()
        Me.labelISR = New DORSANIA.General.Controles.LabelFormato()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.labelAPagar = New DORSANIA.General.Controles.LabelFormato()
        Me.labelMonto = New DORSANIA.General.Controles.LabelFormato()
        Me.grPartida = New System.Windows.Forms.GroupBox()
        Me.lblTotalLineasPartida = New DORSANIA.General.Controles.LabelFormato()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnLineasPartida = New System.Windows.Forms.Button()
        Me.grProyecto = New System.Windows.Forms.GroupBox()
        Me.lblTotalLineas = New DORSANIA.General.Controles.LabelFormato()
        Me.lblLineas = New System.Windows.Forms.Label()
        Me.btnLineas = New System.Windows.Forms.Button()
        Me.grTotalesPartida = New System.Windows.Forms.GroupBox()
        Me.lblDebe = New DORSANIA.General.Controles.LabelFormato()
        Me.lblHaber = New DORSANIA.General.Controles.LabelFormato()
        Me.lblTotal = New DORSANIA.General.Controles.LabelFormato()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.grEmpresa = New System.Windows.Forms.GroupBox()
        Me.cbbEmpresa = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.groupDocumento = New System.Windows.Forms.GroupBox()
        Me.chkAnulada = New DORSANIA.General.Controles.Edicion.CheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.chkImpresa = New DORSANIA.General.Controles.Edicion.CheckBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.cbbLibroIva = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.txtDescripcion = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.lblNumero = New System.Windows.Forms.Label()
        Me.txtNumero = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.cbbCategoria = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.lblDescripcion = New System.Windows.Forms.Label()
        Me.lblCategoria = New System.Windows.Forms.Label()
        Me.lblEmision = New System.Windows.Forms.Label()
        Me.txtMonto = New DORSANIA.General.Controles.Edicion.TextBoxDecimal()
        Me.txtEmision = New DORSANIA.General.Controles.Edicion.TextBoxFecha()
        Me.lblMonto = New System.Windows.Forms.Label()
        Me.cbbVence = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.lblDoc = New System.Windows.Forms.Label()
        Me.lblVence = New System.Windows.Forms.Label()
        Me.groupProveedor = New System.Windows.Forms.GroupBox()
        Me.lblProveedor = New System.Windows.Forms.Label()
        Me.btnQuitar = New System.Windows.Forms.Button()
        Me.btnBuscar = New System.Windows.Forms.Button()
        Me.btnEditar = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtDireccion = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.lblNit = New System.Windows.Forms.Label()
        Me.lblNombre = New System.Windows.Forms.Label()
        Me.txtNit = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.txtNombre = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.txtTelefono = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.lblDireccion = New System.Windows.Forms.Label()
        Me.lblTelefono = New System.Windows.Forms.Label()
        Me.btnGuardar = New System.Windows.Forms.Button()
        Me.ReportManager1 = New PerpetuumSoft.Reporting.Components.ReportManager(Me.components)
        Me.btnVer = New System.Windows.Forms.Button()
        Me.btnImagen = New System.Windows.Forms.Button()
        Me.txtSerie = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.flpDerecha.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.grPartida.SuspendLayout()
        Me.grProyecto.SuspendLayout()
        Me.grTotalesPartida.SuspendLayout()
        Me.grEmpresa.SuspendLayout()
        Me.groupDocumento.SuspendLayout()
        Me.groupProveedor.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnCerrar
        '
        Me.btnCerrar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCerrar.Location = New System.Drawing.Point(409, 553)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(142, 37)
        Me.btnCerrar.TabIndex = 4
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseCompatibleTextRendering = True
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'flpDerecha
        '
        Me.flpDerecha.Controls.Add(Me.GroupBox3)
        Me.flpDerecha.Controls.Add(Me.grPartida)
        Me.flpDerecha.Controls.Add(Me.grProyecto)
        Me.flpDerecha.Controls.Add(Me.grTotalesPartida)
        Me.flpDerecha.Controls.Add(Me.grEmpresa)
        Me.flpDerecha.Location = New System.Drawing.Point(444, 12)
        Me.flpDerecha.Name = "flpDerecha"
        Me.flpDerecha.Size = New System.Drawing.Size(236, 526)
        Me.flpDerecha.TabIndex = 2
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label11)
        Me.GroupBox3.Controls.Add(Me.Label10)
        Me.GroupBox3.Controls.Add(Me.Label6)
        Me.GroupBox3.Controls.Add(Me.btnImprimir)
        Me.GroupBox3.Controls.Add(Me.labelNeto)
        Me.GroupBox3.Controls.Add(Me.Label3)
        Me.GroupBox3.Controls.Add(Me.lblIVA)
        Me.GroupBox3.Controls.Add(Me.labelISR)
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Controls.Add(Me.labelAPagar)
        Me.GroupBox3.Controls.Add(Me.labelMonto)
        Me.GroupBox3.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(226, 186)
        Me.GroupBox3.TabIndex = 5
        Me.GroupBox3.TabStop = False
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(23, 19)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(40, 17)
        Me.Label11.TabIndex = 194
        Me.Label11.Text = "Monto:"
        Me.Label11.UseCompatibleTextRendering = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(25, 105)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(47, 17)
        Me.Label10.TabIndex = 192
        Me.Label10.Text = "A pagar:"
        Me.Label10.UseCompatibleTextRendering = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(25, 67)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(31, 17)
        Me.Label6.TabIndex = 191
        Me.Label6.Text = "Neto:"
        Me.Label6.UseCompatibleTextRendering = True
        '
        'btnImprimir
        '
        Me.btnImprimir.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnImprimir.Location = New System.Drawing.Point(13, 134)
        Me.btnImprimir.Name = "btnImprimir"
        Me.btnImprimir.Size = New System.Drawing.Size(190, 37)
        Me.btnImprimir.TabIndex = 6
        Me.btnImprimir.Text = "Imprimir Ctrl+P"
        Me.btnImprimir.UseCompatibleTextRendering = True
        Me.btnImprimir.UseVisualStyleBackColor = True
        '
        'labelNeto
        '
        Me.labelNeto.Location = New System.Drawing.Point(76, 67)
        Me.labelNeto.Name = "labelNeto"
        Me.labelNeto.Size = New System.Drawing.Size(113, 13)
        Me.labelNeto.TabIndex = 118
        Me.labelNeto.Text = "Q0.00"
        Me.labelNeto.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(25, 86)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(26, 17)
        Me.Label3.TabIndex = 186
        Me.Label3.Text = "ISR:"
        Me.Label3.UseCompatibleTextRendering = True
        '
        'lblIVA
        '
        Me.lblIVA.Location = New System.Drawing.Point(76, 48)
        Me.lblIVA.Name = "lblIVA"
        Me.lblIVA.Size = New System.Drawing.Size(113, 13)
        Me.lblIVA.TabIndex = 118
        Me.lblIVA.Text = "Q0.00"
        Me.lblIVA.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'labelISR
        '
        Me.labelISR.Location = New System.Drawing.Point(76, 86)
        Me.labelISR.Name = "labelISR"
        Me.labelISR.Size = New System.Drawing.Size(113, 13)
        Me.labelISR.TabIndex = 185
        Me.labelISR.Text = "Q0.00"
        Me.labelISR.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(25, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(26, 17)
        Me.Label2.TabIndex = 121
        Me.Label2.Text = "IVA:"
        Me.Label2.UseCompatibleTextRendering = True
        '
        'labelAPagar
        '
        Me.labelAPagar.Location = New System.Drawing.Point(76, 105)
        Me.labelAPagar.Name = "labelAPagar"
        Me.labelAPagar.Size = New System.Drawing.Size(113, 13)
        Me.labelAPagar.TabIndex = 193
        Me.labelAPagar.Text = "Q0.00"
        Me.labelAPagar.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'labelMonto
        '
        Me.labelMonto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelMonto.Location = New System.Drawing.Point(76, 19)
        Me.labelMonto.Name = "labelMonto"
        Me.labelMonto.Size = New System.Drawing.Size(113, 13)
        Me.labelMonto.TabIndex = 195
        Me.labelMonto.Text = "Q0.00"
        Me.labelMonto.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'grPartida
        '
        Me.grPartida.Controls.Add(Me.lblTotalLineasPartida)
        Me.grPartida.Controls.Add(Me.Label1)
        Me.grPartida.Controls.Add(Me.btnLineasPartida)
        Me.grPartida.Location = New System.Drawing.Point(3, 195)
        Me.grPartida.Name = "grPartida"
        Me.grPartida.Size = New System.Drawing.Size(226, 56)
        Me.grPartida.TabIndex = 1
        Me.grPartida.TabStop = False
        Me.grPartida.Text = "Detalle Partida"
        '
        'lblTotalLineasPartida
        '
        Me.lblTotalLineasPartida.AutoSize = True
        Me.lblTotalLineasPartida.Location = New System.Drawing.Point(69, 27)
        Me.lblTotalLineasPartida.Name = "lblTotalLineasPartida"
        Me.lblTotalLineasPartida.Size = New System.Drawing.Size(10, 17)
        Me.lblTotalLineasPartida.TabIndex = 139
        Me.lblTotalLineasPartida.Text = "0"
        Me.lblTotalLineasPartida.UseCompatibleTextRendering = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(22, 27)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(41, 17)
        Me.Label1.TabIndex = 136
        Me.Label1.Text = "Líneas:"
        Me.Label1.UseCompatibleTextRendering = True
        '
        'btnLineasPartida
        '
        Me.btnLineasPartida.Enabled = False
        Me.btnLineasPartida.Location = New System.Drawing.Point(102, 19)
        Me.btnLineasPartida.Name = "btnLineasPartida"
        Me.btnLineasPartida.Size = New System.Drawing.Size(91, 28)
        Me.btnLineasPartida.TabIndex = 0
        Me.btnLineasPartida.Text = "Agregar (F2)"
        Me.btnLineasPartida.UseVisualStyleBackColor = True
        '
        'grProyecto
        '
        Me.grProyecto.Controls.Add(Me.lblTotalLineas)
        Me.grProyecto.Controls.Add(Me.lblLineas)
        Me.grProyecto.Controls.Add(Me.btnLineas)
        Me.grProyecto.Location = New System.Drawing.Point(3, 257)
        Me.grProyecto.Name = "grProyecto"
        Me.grProyecto.Size = New System.Drawing.Size(226, 58)
        Me.grProyecto.TabIndex = 0
        Me.grProyecto.TabStop = False
        Me.grProyecto.Text = "Distribución Proyectos"
        '
        'lblTotalLineas
        '
        Me.lblTotalLineas.AutoSize = True
        Me.lblTotalLineas.Location = New System.Drawing.Point(69, 30)
        Me.lblTotalLineas.Name = "lblTotalLineas"
        Me.lblTotalLineas.Size = New System.Drawing.Size(10, 17)
        Me.lblTotalLineas.TabIndex = 139
        Me.lblTotalLineas.Text = "0"
        Me.lblTotalLineas.UseCompatibleTextRendering = True
        '
        'lblLineas
        '
        Me.lblLineas.AutoSize = True
        Me.lblLineas.Location = New System.Drawing.Point(22, 30)
        Me.lblLineas.Name = "lblLineas"
        Me.lblLineas.Size = New System.Drawing.Size(41, 17)
        Me.lblLineas.TabIndex = 136
        Me.lblLineas.Text = "Líneas:"
        Me.lblLineas.UseCompatibleTextRendering = True
        '
        'btnLineas
        '
        Me.btnLineas.Enabled = False
        Me.btnLineas.Location = New System.Drawing.Point(102, 22)
        Me.btnLineas.Name = "btnLineas"
        Me.btnLineas.Size = New System.Drawing.Size(91, 28)
        Me.btnLineas.TabIndex = 0
        Me.btnLineas.Text = "Agregar (F1)"
        Me.btnLineas.UseVisualStyleBackColor = True
        '
        'grTotalesPartida
        '
        Me.grTotalesPartida.Controls.Add(Me.lblDebe)
        Me.grTotalesPartida.Controls.Add(Me.lblHaber)
        Me.grTotalesPartida.Controls.Add(Me.lblTotal)
        Me.grTotalesPartida.Controls.Add(Me.Label9)
        Me.grTotalesPartida.Controls.Add(Me.Label8)
        Me.grTotalesPartida.Controls.Add(Me.Label7)
        Me.grTotalesPartida.Location = New System.Drawing.Point(3, 321)
        Me.grTotalesPartida.Name = "grTotalesPartida"
        Me.grTotalesPartida.Size = New System.Drawing.Size(226, 123)
        Me.grTotalesPartida.TabIndex = 2
        Me.grTotalesPartida.TabStop = False
        Me.grTotalesPartida.Text = "Totales"
        '
        'lblDebe
        '
        Me.lblDebe.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblDebe.Location = New System.Drawing.Point(91, 34)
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
        Me.lblHaber.Location = New System.Drawing.Point(91, 57)
        Me.lblHaber.Name = "lblHaber"
        Me.lblHaber.Size = New System.Drawing.Size(111, 17)
        Me.lblHaber.TabIndex = 138
        Me.lblHaber.Text = "Q 0.00"
        Me.lblHaber.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblHaber.UseCompatibleTextRendering = True
        '
        'lblTotal
        '
        Me.lblTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotal.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblTotal.Location = New System.Drawing.Point(91, 80)
        Me.lblTotal.Name = "lblTotal"
        Me.lblTotal.Size = New System.Drawing.Size(112, 24)
        Me.lblTotal.TabIndex = 137
        Me.lblTotal.Text = "Q 0.00"
        Me.lblTotal.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblTotal.UseCompatibleTextRendering = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(23, 34)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(34, 17)
        Me.Label9.TabIndex = 136
        Me.Label9.Text = "Debe:"
        Me.Label9.UseCompatibleTextRendering = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(23, 57)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(38, 17)
        Me.Label8.TabIndex = 135
        Me.Label8.Text = "Haber:"
        Me.Label8.UseCompatibleTextRendering = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(22, 80)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(53, 24)
        Me.Label7.TabIndex = 134
        Me.Label7.Text = "Saldo:"
        Me.Label7.UseCompatibleTextRendering = True
        '
        'grEmpresa
        '
        Me.grEmpresa.Controls.Add(Me.cbbEmpresa)
        Me.grEmpresa.Location = New System.Drawing.Point(3, 450)
        Me.grEmpresa.Name = "grEmpresa"
        Me.grEmpresa.Size = New System.Drawing.Size(226, 62)
        Me.grEmpresa.TabIndex = 3
        Me.grEmpresa.TabStop = False
        Me.grEmpresa.Text = "Empresa"
        '
        'cbbEmpresa
        '
        Me.cbbEmpresa.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbEmpresa.FormattingEnabled = True
        Me.cbbEmpresa.Location = New System.Drawing.Point(17, 25)
        Me.cbbEmpresa.Name = "cbbEmpresa"
        Me.cbbEmpresa.restrict_values = False
        Me.cbbEmpresa.Size = New System.Drawing.Size(190, 21)
        Me.cbbEmpresa.TabIndex = 0
        Me.cbbEmpresa.TabStop = False
        '
        'groupDocumento
        '
        Me.groupDocumento.Controls.Add(Me.txtSerie)
        Me.groupDocumento.Controls.Add(Me.chkAnulada)
        Me.groupDocumento.Controls.Add(Me.Label4)
        Me.groupDocumento.Controls.Add(Me.chkImpresa)
        Me.groupDocumento.Controls.Add(Me.Label13)
        Me.groupDocumento.Controls.Add(Me.cbbLibroIva)
        Me.groupDocumento.Controls.Add(Me.txtDescripcion)
        Me.groupDocumento.Controls.Add(Me.lblNumero)
        Me.groupDocumento.Controls.Add(Me.txtNumero)
        Me.groupDocumento.Controls.Add(Me.cbbCategoria)
        Me.groupDocumento.Controls.Add(Me.lblDescripcion)
        Me.groupDocumento.Controls.Add(Me.lblCategoria)
        Me.groupDocumento.Controls.Add(Me.lblEmision)
        Me.groupDocumento.Controls.Add(Me.txtMonto)
        Me.groupDocumento.Controls.Add(Me.txtEmision)
        Me.groupDocumento.Controls.Add(Me.lblMonto)
        Me.groupDocumento.Controls.Add(Me.cbbVence)
        Me.groupDocumento.Controls.Add(Me.lblDoc)
        Me.groupDocumento.Controls.Add(Me.lblVence)
        Me.groupDocumento.Location = New System.Drawing.Point(12, 232)
        Me.groupDocumento.Name = "groupDocumento"
        Me.groupDocumento.Size = New System.Drawing.Size(426, 292)
        Me.groupDocumento.TabIndex = 1
        Me.groupDocumento.TabStop = False
        Me.groupDocumento.Text = "&Documento"
        '
        'chkAnulada
        '
        Me.chkAnulada.AutoSize = True
        Me.chkAnulada.Location = New System.Drawing.Point(282, 34)
        Me.chkAnulada.Name = "chkAnulada"
        Me.chkAnulada.Size = New System.Drawing.Size(65, 17)
        Me.chkAnulada.TabIndex = 8
        Me.chkAnulada.Text = "&Anulada"
        Me.chkAnulada.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(20, 199)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(39, 17)
        Me.Label4.TabIndex = 188
        Me.Label4.Text = "Monto:"
        Me.Label4.UseCompatibleTextRendering = True
        '
        'chkImpresa
        '
        Me.chkImpresa.AutoSize = True
        Me.chkImpresa.Location = New System.Drawing.Point(352, 34)
        Me.chkImpresa.Name = "chkImpresa"
        Me.chkImpresa.Size = New System.Drawing.Size(63, 17)
        Me.chkImpresa.TabIndex = 9
        Me.chkImpresa.Text = "&Impresa"
        Me.chkImpresa.UseVisualStyleBackColor = True
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(20, 168)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(58, 17)
        Me.Label13.TabIndex = 182
        Me.Label13.Text = "Clase IVA:"
        Me.Label13.UseCompatibleTextRendering = True
        '
        'cbbLibroIva
        '
        Me.cbbLibroIva.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbLibroIva.FormattingEnabled = True
        Me.cbbLibroIva.Location = New System.Drawing.Point(90, 165)
        Me.cbbLibroIva.Name = "cbbLibroIva"
        Me.cbbLibroIva.restrict_values = False
        Me.cbbLibroIva.Size = New System.Drawing.Size(150, 21)
        Me.cbbLibroIva.TabIndex = 5
        '
        'txtDescripcion
        '
        Me.txtDescripcion.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtDescripcion.Location = New System.Drawing.Point(91, 222)
        Me.txtDescripcion.MaxLength = 200
        Me.txtDescripcion.Multiline = True
        Me.txtDescripcion.Name = "txtDescripcion"
        Me.txtDescripcion.Size = New System.Drawing.Size(325, 56)
        Me.txtDescripcion.TabIndex = 7
        '
        'lblNumero
        '
        Me.lblNumero.AutoSize = True
        Me.lblNumero.Location = New System.Drawing.Point(20, 62)
        Me.lblNumero.Name = "lblNumero"
        Me.lblNumero.Size = New System.Drawing.Size(48, 17)
        Me.lblNumero.TabIndex = 50
        Me.lblNumero.Text = "Número:"
        Me.lblNumero.UseCompatibleTextRendering = True
        '
        'txtNumero
        '
        Me.txtNumero.BackColor = System.Drawing.SystemColors.Window
        Me.txtNumero.Location = New System.Drawing.Point(90, 59)
        Me.txtNumero.MaxLength = 200
        Me.txtNumero.Name = "txtNumero"
        Me.txtNumero.Size = New System.Drawing.Size(150, 20)
        Me.txtNumero.TabIndex = 1
        '
        'cbbCategoria
        '
        Me.cbbCategoria.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbbCategoria.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbbCategoria.FormattingEnabled = True
        Me.cbbCategoria.Location = New System.Drawing.Point(90, 138)
        Me.cbbCategoria.Name = "cbbCategoria"
        Me.cbbCategoria.restrict_values = False
        Me.cbbCategoria.Size = New System.Drawing.Size(325, 21)
        Me.cbbCategoria.TabIndex = 4
        '
        'lblDescripcion
        '
        Me.lblDescripcion.AutoSize = True
        Me.lblDescripcion.Location = New System.Drawing.Point(20, 225)
        Me.lblDescripcion.Name = "lblDescripcion"
        Me.lblDescripcion.Size = New System.Drawing.Size(67, 17)
        Me.lblDescripcion.TabIndex = 117
        Me.lblDescripcion.Text = "Descripción:"
        Me.lblDescripcion.UseCompatibleTextRendering = True
        '
        'lblCategoria
        '
        Me.lblCategoria.AutoSize = True
        Me.lblCategoria.Location = New System.Drawing.Point(20, 141)
        Me.lblCategoria.Name = "lblCategoria"
        Me.lblCategoria.Size = New System.Drawing.Size(56, 17)
        Me.lblCategoria.TabIndex = 53
        Me.lblCategoria.Text = "Categoría:"
        Me.lblCategoria.UseCompatibleTextRendering = True
        '
        'lblEmision
        '
        Me.lblEmision.AutoSize = True
        Me.lblEmision.Location = New System.Drawing.Point(20, 88)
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
        Me.txtMonto.Location = New System.Drawing.Point(91, 196)
        Me.txtMonto.MaxLength = 200
        Me.txtMonto.Minimo = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtMonto.Name = "txtMonto"
        Me.txtMonto.Size = New System.Drawing.Size(101, 20)
        Me.txtMonto.TabIndex = 6
        '
        'txtEmision
        '
        Me.txtEmision.Location = New System.Drawing.Point(91, 85)
        Me.txtEmision.MaxLength = 20
        Me.txtEmision.Name = "txtEmision"
        Me.txtEmision.Size = New System.Drawing.Size(87, 20)
        Me.txtEmision.TabIndex = 2
        Me.txtEmision.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblMonto
        '
        Me.lblMonto.AutoSize = True
        Me.lblMonto.Location = New System.Drawing.Point(20, 226)
        Me.lblMonto.Name = "lblMonto"
        Me.lblMonto.Size = New System.Drawing.Size(33, 17)
        Me.lblMonto.TabIndex = 69
        Me.lblMonto.Text = "Total:"
        Me.lblMonto.UseCompatibleTextRendering = True
        '
        'cbbVence
        '
        Me.cbbVence.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbVence.FormattingEnabled = True
        Me.cbbVence.Location = New System.Drawing.Point(91, 111)
        Me.cbbVence.Name = "cbbVence"
        Me.cbbVence.restrict_values = False
        Me.cbbVence.Size = New System.Drawing.Size(149, 21)
        Me.cbbVence.TabIndex = 3
        '
        'lblDoc
        '
        Me.lblDoc.AutoSize = True
        Me.lblDoc.Location = New System.Drawing.Point(20, 35)
        Me.lblDoc.Name = "lblDoc"
        Me.lblDoc.Size = New System.Drawing.Size(34, 17)
        Me.lblDoc.TabIndex = 67
        Me.lblDoc.Text = "Serie:"
        Me.lblDoc.UseCompatibleTextRendering = True
        '
        'lblVence
        '
        Me.lblVence.AutoSize = True
        Me.lblVence.Location = New System.Drawing.Point(20, 114)
        Me.lblVence.Name = "lblVence"
        Me.lblVence.Size = New System.Drawing.Size(39, 17)
        Me.lblVence.TabIndex = 59
        Me.lblVence.Text = "Vence:"
        Me.lblVence.UseCompatibleTextRendering = True
        '
        'groupProveedor
        '
        Me.groupProveedor.Controls.Add(Me.lblProveedor)
        Me.groupProveedor.Controls.Add(Me.btnQuitar)
        Me.groupProveedor.Controls.Add(Me.btnBuscar)
        Me.groupProveedor.Controls.Add(Me.btnEditar)
        Me.groupProveedor.Controls.Add(Me.Label5)
        Me.groupProveedor.Controls.Add(Me.txtDireccion)
        Me.groupProveedor.Controls.Add(Me.lblNit)
        Me.groupProveedor.Controls.Add(Me.lblNombre)
        Me.groupProveedor.Controls.Add(Me.txtNit)
        Me.groupProveedor.Controls.Add(Me.txtNombre)
        Me.groupProveedor.Controls.Add(Me.txtTelefono)
        Me.groupProveedor.Controls.Add(Me.lblDireccion)
        Me.groupProveedor.Controls.Add(Me.lblTelefono)
        Me.groupProveedor.Location = New System.Drawing.Point(12, 12)
        Me.groupProveedor.Name = "groupProveedor"
        Me.groupProveedor.Size = New System.Drawing.Size(426, 214)
        Me.groupProveedor.TabIndex = 0
        Me.groupProveedor.TabStop = False
        Me.groupProveedor.Text = "&Proveedor"
        '
        'lblProveedor
        '
        Me.lblProveedor.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblProveedor.Location = New System.Drawing.Point(91, 154)
        Me.lblProveedor.Name = "lblProveedor"
        Me.lblProveedor.Size = New System.Drawing.Size(325, 20)
        Me.lblProveedor.TabIndex = 174
        Me.lblProveedor.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnQuitar
        '
        Me.btnQuitar.Location = New System.Drawing.Point(352, 178)
        Me.btnQuitar.Name = "btnQuitar"
        Me.btnQuitar.Size = New System.Drawing.Size(64, 23)
        Me.btnQuitar.TabIndex = 5
        Me.btnQuitar.Text = "&Quitar"
        Me.btnQuitar.UseVisualStyleBackColor = True
        '
        'btnBuscar
        '
        Me.btnBuscar.Location = New System.Drawing.Point(282, 178)
        Me.btnBuscar.Name = "btnBuscar"
        Me.btnBuscar.Size = New System.Drawing.Size(64, 23)
        Me.btnBuscar.TabIndex = 5
        Me.btnBuscar.Text = "&Buscar"
        Me.btnBuscar.UseVisualStyleBackColor = True
        '
        'btnEditar
        '
        Me.btnEditar.Location = New System.Drawing.Point(212, 178)
        Me.btnEditar.Name = "btnEditar"
        Me.btnEditar.Size = New System.Drawing.Size(64, 23)
        Me.btnEditar.TabIndex = 4
        Me.btnEditar.Text = "E&ditar"
        Me.btnEditar.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(23, 158)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(60, 17)
        Me.Label5.TabIndex = 176
        Me.Label5.Text = "Proveedor:"
        Me.Label5.UseCompatibleTextRendering = True
        '
        'txtDireccion
        '
        Me.txtDireccion.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtDireccion.Location = New System.Drawing.Point(91, 82)
        Me.txtDireccion.MaxLength = 200
        Me.txtDireccion.Multiline = True
        Me.txtDireccion.Name = "txtDireccion"
        Me.txtDireccion.Size = New System.Drawing.Size(325, 36)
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
        'txtTelefono
        '
        Me.txtTelefono.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtTelefono.Location = New System.Drawing.Point(91, 124)
        Me.txtTelefono.MaxLength = 200
        Me.txtTelefono.Name = "txtTelefono"
        Me.txtTelefono.Size = New System.Drawing.Size(130, 20)
        Me.txtTelefono.TabIndex = 3
        '
        'lblDireccion
        '
        Me.lblDireccion.AutoSize = True
        Me.lblDireccion.Location = New System.Drawing.Point(20, 85)
        Me.lblDireccion.Name = "lblDireccion"
        Me.lblDireccion.Size = New System.Drawing.Size(55, 17)
        Me.lblDireccion.TabIndex = 113
        Me.lblDireccion.Text = "Dirección:"
        Me.lblDireccion.UseCompatibleTextRendering = True
        '
        'lblTelefono
        '
        Me.lblTelefono.AutoSize = True
        Me.lblTelefono.Location = New System.Drawing.Point(20, 127)
        Me.lblTelefono.Name = "lblTelefono"
        Me.lblTelefono.Size = New System.Drawing.Size(51, 17)
        Me.lblTelefono.TabIndex = 115
        Me.lblTelefono.Text = "Teléfono:"
        Me.lblTelefono.UseCompatibleTextRendering = True
        '
        'btnGuardar
        '
        Me.btnGuardar.Enabled = False
        Me.btnGuardar.Location = New System.Drawing.Point(261, 553)
        Me.btnGuardar.Name = "btnGuardar"
        Me.btnGuardar.Size = New System.Drawing.Size(142, 37)
        Me.btnGuardar.TabIndex = 3
        Me.btnGuardar.Text = "&Guardar"
        Me.btnGuardar.UseCompatibleTextRendering = True
        Me.btnGuardar.UseVisualStyleBackColor = True
        '
        'ReportManager1
        '
        Me.ReportManager1.DataSources = New PerpetuumSoft.Reporting.Components.ObjectPointerCollection(New String(-1) {}, New Object(-1) {})
        Me.ReportManager1.OwnerForm = Me
        '
        'btnVer
        '
        Me.btnVer.Location = New System.Drawing.Point(135, 554)
        Me.btnVer.Name = "btnVer"
        Me.btnVer.Size = New System.Drawing.Size(77, 36)
        Me.btnVer.TabIndex = 179
        Me.btnVer.Text = "Ver Imagen"
        Me.btnVer.UseVisualStyleBackColor = True
        '
        'btnImagen
        '
        Me.btnImagen.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnImagen.Enabled = False
        Me.btnImagen.Location = New System.Drawing.Point(35, 553)
        Me.btnImagen.Name = "btnImagen"
        Me.btnImagen.Size = New System.Drawing.Size(94, 37)
        Me.btnImagen.TabIndex = 178
        Me.btnImagen.Text = "Asignar Imagen"
        Me.btnImagen.UseVisualStyleBackColor = True
        '
        'txtSerie
        '
        Me.txtSerie.BackColor = System.Drawing.SystemColors.Window
        Me.txtSerie.Location = New System.Drawing.Point(90, 32)
        Me.txtSerie.MaxLength = 200
        Me.txtSerie.Name = "txtSerie"
        Me.txtSerie.Size = New System.Drawing.Size(150, 20)
        Me.txtSerie.TabIndex = 0
        '
        'EditarFacturaEspecial
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CerrarButton = Me.btnCerrar
        Me.ClientSize = New System.Drawing.Size(704, 607)
        Me.Controls.Add(Me.btnVer)
        Me.Controls.Add(Me.btnImagen)
        Me.Controls.Add(Me.flpDerecha)
        Me.Controls.Add(Me.groupDocumento)
        Me.Controls.Add(Me.groupProveedor)
        Me.Controls.Add(Me.btnGuardar)
        Me.Controls.Add(Me.btnCerrar)
        Me.GuardarButton = Me.btnGuardar
        Me.KeyPreview = True
        Me.Name = "EditarFacturaEspecial"
        Me.Text = "Egreso"
        Me.flpDerecha.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.grPartida.ResumeLayout(False)
        Me.grPartida.PerformLayout()
        Me.grProyecto.ResumeLayout(False)
        Me.grProyecto.PerformLayout()
        Me.grTotalesPartida.ResumeLayout(False)
        Me.grTotalesPartida.PerformLayout()
        Me.grEmpresa.ResumeLayout(False)
        Me.groupDocumento.ResumeLayout(False)
        Me.groupDocumento.PerformLayout()
        Me.groupProveedor.ResumeLayout(False)
        Me.groupProveedor.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents txtEmision As General.Controles.Edicion.TextBoxFecha
    Friend WithEvents lblEmision As System.Windows.Forms.Label
    Friend WithEvents lblCategoria As System.Windows.Forms.Label
    Friend WithEvents cbbCategoria As General.Controles.Edicion.ComboBox
    Friend WithEvents txtNumero As General.Controles.Edicion.TextBox
    Friend WithEvents lblNumero As System.Windows.Forms.Label
    Friend WithEvents btnGuardar As System.Windows.Forms.Button
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents lblVence As System.Windows.Forms.Label
    Friend WithEvents cbbVence As General.Controles.Edicion.ComboBox
    Friend WithEvents lblDoc As System.Windows.Forms.Label
    Friend WithEvents txtMonto As General.Controles.Edicion.TextBoxDecimal
    Friend WithEvents lblMonto As System.Windows.Forms.Label
    Friend WithEvents txtNombre As General.Controles.Edicion.TextBox
    Friend WithEvents txtNit As General.Controles.Edicion.TextBox
    Friend WithEvents lblNombre As System.Windows.Forms.Label
    Friend WithEvents lblNit As System.Windows.Forms.Label
    Friend WithEvents txtTelefono As General.Controles.Edicion.TextBox
    Friend WithEvents lblTelefono As System.Windows.Forms.Label
    Friend WithEvents lblDireccion As System.Windows.Forms.Label
    Friend WithEvents txtDireccion As General.Controles.Edicion.TextBox
    Friend WithEvents lblDescripcion As System.Windows.Forms.Label
    Friend WithEvents txtDescripcion As General.Controles.Edicion.TextBox
    Friend WithEvents lblIVA As General.Controles.LabelFormato
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents groupProveedor As System.Windows.Forms.GroupBox
    Friend WithEvents groupDocumento As System.Windows.Forms.GroupBox
    Friend WithEvents grProyecto As System.Windows.Forms.GroupBox
    Friend WithEvents lblTotalLineas As General.Controles.LabelFormato
    Friend WithEvents lblLineas As System.Windows.Forms.Label
    Friend WithEvents btnLineas As System.Windows.Forms.Button
    Friend WithEvents grTotalesPartida As System.Windows.Forms.GroupBox
    Friend WithEvents lblDebe As General.Controles.LabelFormato
    Friend WithEvents lblHaber As General.Controles.LabelFormato
    Friend WithEvents lblTotal As General.Controles.LabelFormato
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents grPartida As System.Windows.Forms.GroupBox
    Friend WithEvents lblTotalLineasPartida As General.Controles.LabelFormato
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnLineasPartida As System.Windows.Forms.Button
    Friend WithEvents lblProveedor As System.Windows.Forms.Label
    Friend WithEvents btnBuscar As System.Windows.Forms.Button
    Friend WithEvents btnEditar As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents cbbLibroIva As General.Controles.Edicion.ComboBox
    Friend WithEvents grEmpresa As System.Windows.Forms.GroupBox
    Friend WithEvents cbbEmpresa As General.Controles.Edicion.ComboBox
    Friend WithEvents flpDerecha As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents labelISR As General.Controles.LabelFormato
    Friend WithEvents btnQuitar As System.Windows.Forms.Button
    Friend WithEvents btnImprimir As System.Windows.Forms.Button
    Friend WithEvents chkImpresa As General.Controles.Edicion.CheckBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents chkAnulada As General.Controles.Edicion.CheckBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents labelNeto As General.Controles.LabelFormato
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents labelAPagar As General.Controles.LabelFormato
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents labelMonto As General.Controles.LabelFormato
    Friend WithEvents ReportManager1 As PerpetuumSoft.Reporting.Components.ReportManager
    Friend WithEvents btnVer As System.Windows.Forms.Button
    Friend WithEvents btnImagen As System.Windows.Forms.Button
    Friend WithEvents txtSerie As General.Controles.Edicion.TextBox
End Class
End Namespace
