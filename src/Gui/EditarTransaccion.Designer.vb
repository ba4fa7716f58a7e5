Namespace Gui
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EditarTransaccion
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(EditarTransaccion))
        Me.lblDoc = New System.Windows.Forms.Label()
        Me.cbbTipo = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.btnGuardar = New System.Windows.Forms.Button()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.btnVer = New System.Windows.Forms.Button()
        Me.cbbCuenta = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.chbConciliada = New DORSANIA.General.Controles.Edicion.CheckBox()
        Me.chbImpresa = New DORSANIA.General.Controles.Edicion.CheckBox()
        Me.grDetalle = New System.Windows.Forms.GroupBox()
        Me.btnAsociados = New System.Windows.Forms.Button()
        Me.lblLineas = New DORSANIA.General.Controles.LabelFormato()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnLineas = New System.Windows.Forms.Button()
        Me.btnImprimir = New System.Windows.Forms.Button()
        Me.grDatos = New System.Windows.Forms.GroupBox()
        Me.cbbCategoria = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.chbanulado = New DORSANIA.General.Controles.Edicion.CheckBox()
        Me.lblNumero = New System.Windows.Forms.Label()
        Me.txtNumero = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.lblEmision = New System.Windows.Forms.Label()
        Me.txtEmision = New DORSANIA.General.Controles.Edicion.TextBoxFecha()
        Me.lblMoneda = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtMonto = New DORSANIA.General.Controles.Edicion.TextBoxDecimal()
        Me.lblNombre = New System.Windows.Forms.Label()
        Me.txtNombre = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.lblDescripcion = New System.Windows.Forms.Label()
        Me.txtConcepto = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.lblAviso = New System.Windows.Forms.Label()
        Me.grTotalesPartida = New System.Windows.Forms.GroupBox()
        Me.lblLineasPartida = New DORSANIA.General.Controles.LabelFormato()
        Me.lblDebe = New DORSANIA.General.Controles.LabelFormato()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblHaber = New DORSANIA.General.Controles.LabelFormato()
        Me.btnLineasPartida = New System.Windows.Forms.Button()
        Me.lblSaldo = New DORSANIA.General.Controles.LabelFormato()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.flpDerecha = New System.Windows.Forms.FlowLayoutPanel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtTasa = New DORSANIA.General.Controles.Edicion.TextBoxDecimal()
        Me.grProyecto = New System.Windows.Forms.GroupBox()
        Me.lblProyectos = New DORSANIA.General.Controles.LabelFormato()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.btnLineasProyectos = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.lblFondos = New DORSANIA.General.Controles.LabelFormato()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.btnLineasFondos = New System.Windows.Forms.Button()
        Me.ReportManager1 = New PerpetuumSoft.Reporting.Components.ReportManager(Me.components)
        Me.Asociados = New PerpetuumSoft.Reporting.Components.InlineReportSlot(Me.components)
        Me.btnImagen = New System.Windows.Forms.Button()
        Me.btnGuardarNuevo = New System.Windows.Forms.Button()
        Me.GroupBox3.SuspendLayout()
        Me.grDetalle.SuspendLayout()
        Me.grDatos.SuspendLayout()
        Me.grTotalesPartida.SuspendLayout()
        Me.flpDerecha.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.grProyecto.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblDoc
        '
        Me.lblDoc.AutoSize = True
        Me.lblDoc.Location = New System.Drawing.Point(16, 46)
        Me.lblDoc.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblDoc.Name = "lblDoc"
        Me.lblDoc.Size = New System.Drawing.Size(35, 20)
        Me.lblDoc.TabIndex = 145
        Me.lblDoc.Text = "Tipo:"
        Me.lblDoc.UseCompatibleTextRendering = True
        '
        'cbbTipo
        '
        Me.cbbTipo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbTipo.FormattingEnabled = True
        Me.cbbTipo.Items.AddRange(New Object() {"Factura", "Recibo"})
        Me.cbbTipo.Location = New System.Drawing.Point(83, 42)
        Me.cbbTipo.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cbbTipo.Name = "cbbTipo"
        Me.cbbTipo.restrict_values = False
        Me.cbbTipo.Size = New System.Drawing.Size(424, 24)
        Me.cbbTipo.TabIndex = 0
        '
        'btnGuardar
        '
        Me.btnGuardar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnGuardar.Enabled = False
        Me.btnGuardar.Location = New System.Drawing.Point(207, 538)
        Me.btnGuardar.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnGuardar.Name = "btnGuardar"
        Me.btnGuardar.Size = New System.Drawing.Size(213, 46)
        Me.btnGuardar.TabIndex = 5
        Me.btnGuardar.Text = "&Guardar"
        Me.btnGuardar.UseCompatibleTextRendering = True
        Me.btnGuardar.UseVisualStyleBackColor = True
        '
        'btnCerrar
        '
        Me.btnCerrar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnCerrar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCerrar.Location = New System.Drawing.Point(649, 538)
        Me.btnCerrar.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(213, 46)
        Me.btnCerrar.TabIndex = 7
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseCompatibleTextRendering = True
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.btnVer)
        Me.GroupBox3.Controls.Add(Me.cbbCuenta)
        Me.GroupBox3.Controls.Add(Me.Label1)
        Me.GroupBox3.Controls.Add(Me.cbbTipo)
        Me.GroupBox3.Controls.Add(Me.lblDoc)
        Me.GroupBox3.Location = New System.Drawing.Point(44, 36)
        Me.GroupBox3.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.GroupBox3.Size = New System.Drawing.Size(580, 130)
        Me.GroupBox3.TabIndex = 0
        Me.GroupBox3.TabStop = False
        '
        'btnVer
        '
        Me.btnVer.Location = New System.Drawing.Point(516, 39)
        Me.btnVer.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnVer.Name = "btnVer"
        Me.btnVer.Size = New System.Drawing.Size(49, 28)
        Me.btnVer.TabIndex = 178
        Me.btnVer.TabStop = False
        Me.btnVer.Text = "Ver"
        Me.btnVer.UseVisualStyleBackColor = True
        '
        'cbbCuenta
        '
        Me.cbbCuenta.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbCuenta.FormattingEnabled = True
        Me.cbbCuenta.Items.AddRange(New Object() {"Factura", "Recibo"})
        Me.cbbCuenta.Location = New System.Drawing.Point(83, 75)
        Me.cbbCuenta.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cbbCuenta.Name = "cbbCuenta"
        Me.cbbCuenta.restrict_values = False
        Me.cbbCuenta.Size = New System.Drawing.Size(481, 24)
        Me.cbbCuenta.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(16, 79)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(52, 20)
        Me.Label1.TabIndex = 149
        Me.Label1.Text = "Cuenta:"
        Me.Label1.UseCompatibleTextRendering = True
        '
        'chbConciliada
        '
        Me.chbConciliada.AutoSize = True
        Me.chbConciliada.Location = New System.Drawing.Point(465, 39)
        Me.chbConciliada.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chbConciliada.Name = "chbConciliada"
        Me.chbConciliada.Size = New System.Drawing.Size(95, 21)
        Me.chbConciliada.TabIndex = 2
        Me.chbConciliada.TabStop = False
        Me.chbConciliada.Text = "C&onciliado"
        Me.chbConciliada.UseVisualStyleBackColor = True
        '
        'chbImpresa
        '
        Me.chbImpresa.AutoSize = True
        Me.chbImpresa.Location = New System.Drawing.Point(373, 39)
        Me.chbImpresa.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chbImpresa.Name = "chbImpresa"
        Me.chbImpresa.Size = New System.Drawing.Size(80, 21)
        Me.chbImpresa.TabIndex = 6
        Me.chbImpresa.TabStop = False
        Me.chbImpresa.Text = "&Impreso"
        Me.chbImpresa.UseVisualStyleBackColor = True
        Me.chbImpresa.Visible = False
        '
        'grDetalle
        '
        Me.grDetalle.Controls.Add(Me.btnAsociados)
        Me.grDetalle.Controls.Add(Me.lblLineas)
        Me.grDetalle.Controls.Add(Me.Label3)
        Me.grDetalle.Controls.Add(Me.btnLineas)
        Me.grDetalle.Location = New System.Drawing.Point(4, 117)
        Me.grDetalle.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grDetalle.Name = "grDetalle"
        Me.grDetalle.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grDetalle.Size = New System.Drawing.Size(305, 110)
        Me.grDetalle.TabIndex = 1
        Me.grDetalle.TabStop = False
        Me.grDetalle.Text = "Documentos Asociados"
        '
        'btnAsociados
        '
        Me.btnAsociados.Location = New System.Drawing.Point(27, 64)
        Me.btnAsociados.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnAsociados.Name = "btnAsociados"
        Me.btnAsociados.Size = New System.Drawing.Size(240, 36)
        Me.btnAsociados.TabIndex = 170
        Me.btnAsociados.Text = "Imprimir Asociados"
        Me.btnAsociados.UseVisualStyleBackColor = True
        '
        'lblLineas
        '
        Me.lblLineas.Location = New System.Drawing.Point(92, 31)
        Me.lblLineas.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblLineas.Name = "lblLineas"
        Me.lblLineas.Size = New System.Drawing.Size(68, 21)
        Me.lblLineas.TabIndex = 139
        Me.lblLineas.Text = "0"
        Me.lblLineas.UseCompatibleTextRendering = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(29, 31)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(48, 20)
        Me.Label3.TabIndex = 136
        Me.Label3.Text = "Líneas:"
        Me.Label3.UseCompatibleTextRendering = True
        '
        'btnLineas
        '
        Me.btnLineas.Enabled = False
        Me.btnLineas.Location = New System.Drawing.Point(167, 21)
        Me.btnLineas.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnLineas.Name = "btnLineas"
        Me.btnLineas.Size = New System.Drawing.Size(103, 36)
        Me.btnLineas.TabIndex = 0
        Me.btnLineas.Text = "Agregar (F1)"
        Me.btnLineas.UseVisualStyleBackColor = True
        '
        'btnImprimir
        '
        Me.btnImprimir.Location = New System.Drawing.Point(27, 54)
        Me.btnImprimir.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnImprimir.Name = "btnImprimir"
        Me.btnImprimir.Size = New System.Drawing.Size(240, 36)
        Me.btnImprimir.TabIndex = 170
        Me.btnImprimir.Text = "Imprimir Transacción (Ctrl + P)"
        Me.btnImprimir.UseVisualStyleBackColor = True
        '
        'grDatos
        '
        Me.grDatos.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.grDatos.Controls.Add(Me.cbbCategoria)
        Me.grDatos.Controls.Add(Me.chbConciliada)
        Me.grDatos.Controls.Add(Me.Label10)
        Me.grDatos.Controls.Add(Me.chbanulado)
        Me.grDatos.Controls.Add(Me.chbImpresa)
        Me.grDatos.Controls.Add(Me.lblNumero)
        Me.grDatos.Controls.Add(Me.txtNumero)
        Me.grDatos.Controls.Add(Me.lblEmision)
        Me.grDatos.Controls.Add(Me.txtEmision)
        Me.grDatos.Controls.Add(Me.lblMoneda)
        Me.grDatos.Controls.Add(Me.Label2)
        Me.grDatos.Controls.Add(Me.txtMonto)
        Me.grDatos.Controls.Add(Me.lblNombre)
        Me.grDatos.Controls.Add(Me.txtNombre)
        Me.grDatos.Controls.Add(Me.lblDescripcion)
        Me.grDatos.Controls.Add(Me.txtConcepto)
        Me.grDatos.Location = New System.Drawing.Point(44, 172)
        Me.grDatos.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grDatos.Name = "grDatos"
        Me.grDatos.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grDatos.Size = New System.Drawing.Size(580, 313)
        Me.grDatos.TabIndex = 1
        Me.grDatos.TabStop = False
        '
        'cbbCategoria
        '
        Me.cbbCategoria.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbbCategoria.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbbCategoria.FormattingEnabled = True
        Me.cbbCategoria.Location = New System.Drawing.Point(111, 100)
        Me.cbbCategoria.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cbbCategoria.Name = "cbbCategoria"
        Me.cbbCategoria.restrict_values = False
        Me.cbbCategoria.Size = New System.Drawing.Size(453, 24)
        Me.cbbCategoria.TabIndex = 4
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(28, 103)
        Me.Label10.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(67, 20)
        Me.Label10.TabIndex = 167
        Me.Label10.Text = "Categoría:"
        Me.Label10.UseCompatibleTextRendering = True
        '
        'chbanulado
        '
        Me.chbanulado.AutoSize = True
        Me.chbanulado.Location = New System.Drawing.Point(465, 68)
        Me.chbanulado.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chbanulado.Name = "chbanulado"
        Me.chbanulado.Size = New System.Drawing.Size(82, 21)
        Me.chbanulado.TabIndex = 3
        Me.chbanulado.TabStop = False
        Me.chbanulado.Text = "&Anulado"
        Me.chbanulado.UseVisualStyleBackColor = True
        '
        'lblNumero
        '
        Me.lblNumero.AutoSize = True
        Me.lblNumero.Location = New System.Drawing.Point(39, 39)
        Me.lblNumero.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblNumero.Name = "lblNumero"
        Me.lblNumero.Size = New System.Drawing.Size(56, 20)
        Me.lblNumero.TabIndex = 163
        Me.lblNumero.Text = "Número:"
        Me.lblNumero.UseCompatibleTextRendering = True
        '
        'txtNumero
        '
        Me.txtNumero.BackColor = System.Drawing.SystemColors.Window
        Me.txtNumero.Location = New System.Drawing.Point(111, 37)
        Me.txtNumero.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtNumero.MaxLength = 200
        Me.txtNumero.Name = "txtNumero"
        Me.txtNumero.Size = New System.Drawing.Size(253, 22)
        Me.txtNumero.TabIndex = 0
        '
        'lblEmision
        '
        Me.lblEmision.AutoSize = True
        Me.lblEmision.Location = New System.Drawing.Point(39, 73)
        Me.lblEmision.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblEmision.Name = "lblEmision"
        Me.lblEmision.Size = New System.Drawing.Size(56, 20)
        Me.lblEmision.TabIndex = 164
        Me.lblEmision.Text = "Emisión:"
        Me.lblEmision.UseCompatibleTextRendering = True
        '
        'txtEmision
        '
        Me.txtEmision.Location = New System.Drawing.Point(111, 69)
        Me.txtEmision.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtEmision.MaxLength = 20
        Me.txtEmision.Name = "txtEmision"
        Me.txtEmision.Size = New System.Drawing.Size(253, 22)
        Me.txtEmision.TabIndex = 1
        Me.txtEmision.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblMoneda
        '
        Me.lblMoneda.AutoSize = True
        Me.lblMoneda.Location = New System.Drawing.Point(373, 167)
        Me.lblMoneda.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblMoneda.Name = "lblMoneda"
        Me.lblMoneda.Size = New System.Drawing.Size(0, 20)
        Me.lblMoneda.TabIndex = 7
        Me.lblMoneda.UseCompatibleTextRendering = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(51, 167)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(46, 20)
        Me.Label2.TabIndex = 159
        Me.Label2.Text = "Monto:"
        Me.Label2.UseCompatibleTextRendering = True
        '
        'txtMonto
        '
        Me.txtMonto.decimales = 2
        Me.txtMonto.Formato = "g"
        Me.txtMonto.Location = New System.Drawing.Point(111, 164)
        Me.txtMonto.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtMonto.Minimo = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtMonto.Name = "txtMonto"
        Me.txtMonto.Size = New System.Drawing.Size(253, 22)
        Me.txtMonto.TabIndex = 6
        '
        'lblNombre
        '
        Me.lblNombre.AutoSize = True
        Me.lblNombre.Location = New System.Drawing.Point(39, 137)
        Me.lblNombre.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblNombre.Name = "lblNombre"
        Me.lblNombre.Size = New System.Drawing.Size(56, 20)
        Me.lblNombre.TabIndex = 157
        Me.lblNombre.Text = "Nombre:"
        Me.lblNombre.UseCompatibleTextRendering = True
        '
        'txtNombre
        '
        Me.txtNombre.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtNombre.Location = New System.Drawing.Point(111, 133)
        Me.txtNombre.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtNombre.MaxLength = 200
        Me.txtNombre.Name = "txtNombre"
        Me.txtNombre.Size = New System.Drawing.Size(453, 22)
        Me.txtNombre.TabIndex = 5
        '
        'lblDescripcion
        '
        Me.lblDescripcion.AutoSize = True
        Me.lblDescripcion.Location = New System.Drawing.Point(28, 199)
        Me.lblDescripcion.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblDescripcion.Name = "lblDescripcion"
        Me.lblDescripcion.Size = New System.Drawing.Size(66, 20)
        Me.lblDescripcion.TabIndex = 158
        Me.lblDescripcion.Text = "Concepto:"
        Me.lblDescripcion.UseCompatibleTextRendering = True
        '
        'txtConcepto
        '
        Me.txtConcepto.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtConcepto.Location = New System.Drawing.Point(111, 196)
        Me.txtConcepto.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtConcepto.Multiline = True
        Me.txtConcepto.Name = "txtConcepto"
        Me.txtConcepto.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtConcepto.Size = New System.Drawing.Size(453, 77)
        Me.txtConcepto.TabIndex = 7
        '
        'lblAviso
        '
        Me.lblAviso.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblAviso.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAviso.ForeColor = System.Drawing.Color.Red
        Me.lblAviso.Location = New System.Drawing.Point(44, 5)
        Me.lblAviso.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblAviso.Name = "lblAviso"
        Me.lblAviso.Size = New System.Drawing.Size(580, 36)
        Me.lblAviso.TabIndex = 0
        Me.lblAviso.Text = "El monto es distinto al total asociado, presione aquí o CTRL+ENTER para arreglarl" &
    "o."
        Me.lblAviso.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblAviso.Visible = False
        '
        'grTotalesPartida
        '
        Me.grTotalesPartida.Controls.Add(Me.lblLineasPartida)
        Me.grTotalesPartida.Controls.Add(Me.lblDebe)
        Me.grTotalesPartida.Controls.Add(Me.Label4)
        Me.grTotalesPartida.Controls.Add(Me.lblHaber)
        Me.grTotalesPartida.Controls.Add(Me.btnLineasPartida)
        Me.grTotalesPartida.Controls.Add(Me.lblSaldo)
        Me.grTotalesPartida.Controls.Add(Me.Label5)
        Me.grTotalesPartida.Controls.Add(Me.Label6)
        Me.grTotalesPartida.Controls.Add(Me.Label7)
        Me.grTotalesPartida.Location = New System.Drawing.Point(4, 235)
        Me.grTotalesPartida.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grTotalesPartida.Name = "grTotalesPartida"
        Me.grTotalesPartida.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grTotalesPartida.Size = New System.Drawing.Size(301, 139)
        Me.grTotalesPartida.TabIndex = 2
        Me.grTotalesPartida.TabStop = False
        Me.grTotalesPartida.Text = "Totales Partida"
        '
        'lblLineasPartida
        '
        Me.lblLineasPartida.Location = New System.Drawing.Point(89, 32)
        Me.lblLineasPartida.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblLineasPartida.Name = "lblLineasPartida"
        Me.lblLineasPartida.Size = New System.Drawing.Size(68, 21)
        Me.lblLineasPartida.TabIndex = 139
        Me.lblLineasPartida.Text = "0"
        Me.lblLineasPartida.UseCompatibleTextRendering = True
        '
        'lblDebe
        '
        Me.lblDebe.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblDebe.Location = New System.Drawing.Point(121, 66)
        Me.lblDebe.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblDebe.Name = "lblDebe"
        Me.lblDebe.Size = New System.Drawing.Size(148, 21)
        Me.lblDebe.TabIndex = 139
        Me.lblDebe.Text = "Q 0.00"
        Me.lblDebe.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblDebe.UseCompatibleTextRendering = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(27, 32)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(48, 20)
        Me.Label4.TabIndex = 136
        Me.Label4.Text = "Líneas:"
        Me.Label4.UseCompatibleTextRendering = True
        '
        'lblHaber
        '
        Me.lblHaber.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblHaber.Location = New System.Drawing.Point(121, 87)
        Me.lblHaber.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblHaber.Name = "lblHaber"
        Me.lblHaber.Size = New System.Drawing.Size(148, 21)
        Me.lblHaber.TabIndex = 138
        Me.lblHaber.Text = "Q 0.00"
        Me.lblHaber.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblHaber.UseCompatibleTextRendering = True
        '
        'btnLineasPartida
        '
        Me.btnLineasPartida.Enabled = False
        Me.btnLineasPartida.Location = New System.Drawing.Point(167, 22)
        Me.btnLineasPartida.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnLineasPartida.Name = "btnLineasPartida"
        Me.btnLineasPartida.Size = New System.Drawing.Size(103, 34)
        Me.btnLineasPartida.TabIndex = 0
        Me.btnLineasPartida.Text = "Agregar (F2)"
        Me.btnLineasPartida.UseVisualStyleBackColor = True
        '
        'lblSaldo
        '
        Me.lblSaldo.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSaldo.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblSaldo.Location = New System.Drawing.Point(123, 103)
        Me.lblSaldo.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblSaldo.Name = "lblSaldo"
        Me.lblSaldo.Size = New System.Drawing.Size(149, 30)
        Me.lblSaldo.TabIndex = 137
        Me.lblSaldo.Text = "Q 0.00"
        Me.lblSaldo.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblSaldo.UseCompatibleTextRendering = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(31, 66)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(41, 20)
        Me.Label5.TabIndex = 136
        Me.Label5.Text = "Debe:"
        Me.Label5.UseCompatibleTextRendering = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(31, 87)
        Me.Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(45, 20)
        Me.Label6.TabIndex = 135
        Me.Label6.Text = "Haber:"
        Me.Label6.UseCompatibleTextRendering = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(29, 103)
        Me.Label7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(66, 29)
        Me.Label7.TabIndex = 134
        Me.Label7.Text = "Saldo:"
        Me.Label7.UseCompatibleTextRendering = True
        '
        'flpDerecha
        '
        Me.flpDerecha.Controls.Add(Me.GroupBox1)
        Me.flpDerecha.Controls.Add(Me.grDetalle)
        Me.flpDerecha.Controls.Add(Me.grTotalesPartida)
        Me.flpDerecha.Controls.Add(Me.grProyecto)
        Me.flpDerecha.Controls.Add(Me.GroupBox2)
        Me.flpDerecha.Location = New System.Drawing.Point(632, 5)
        Me.flpDerecha.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.flpDerecha.Name = "flpDerecha"
        Me.flpDerecha.Size = New System.Drawing.Size(324, 532)
        Me.flpDerecha.TabIndex = 3
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.txtTasa)
        Me.GroupBox1.Controls.Add(Me.btnImprimir)
        Me.GroupBox1.Location = New System.Drawing.Point(4, 4)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.GroupBox1.Size = New System.Drawing.Size(301, 105)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(27, 25)
        Me.Label9.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(88, 20)
        Me.Label9.TabIndex = 172
        Me.Label9.Text = "Tasa Dólares:"
        Me.Label9.UseCompatibleTextRendering = True
        '
        'txtTasa
        '
        Me.txtTasa.decimales = 2
        Me.txtTasa.Formato = "g"
        Me.txtTasa.Location = New System.Drawing.Point(135, 21)
        Me.txtTasa.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtTasa.Minimo = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtTasa.Name = "txtTasa"
        Me.txtTasa.Size = New System.Drawing.Size(131, 22)
        Me.txtTasa.TabIndex = 171
        '
        'grProyecto
        '
        Me.grProyecto.Controls.Add(Me.lblProyectos)
        Me.grProyecto.Controls.Add(Me.Label8)
        Me.grProyecto.Controls.Add(Me.btnLineasProyectos)
        Me.grProyecto.Location = New System.Drawing.Point(4, 382)
        Me.grProyecto.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grProyecto.Name = "grProyecto"
        Me.grProyecto.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grProyecto.Size = New System.Drawing.Size(301, 63)
        Me.grProyecto.TabIndex = 3
        Me.grProyecto.TabStop = False
        Me.grProyecto.Text = "Distribución Proyectos"
        '
        'lblProyectos
        '
        Me.lblProyectos.AutoSize = True
        Me.lblProyectos.Location = New System.Drawing.Point(92, 28)
        Me.lblProyectos.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblProyectos.Name = "lblProyectos"
        Me.lblProyectos.Size = New System.Drawing.Size(12, 20)
        Me.lblProyectos.TabIndex = 139
        Me.lblProyectos.Text = "0"
        Me.lblProyectos.UseCompatibleTextRendering = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(29, 28)
        Me.Label8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(48, 20)
        Me.Label8.TabIndex = 136
        Me.Label8.Text = "Líneas:"
        Me.Label8.UseCompatibleTextRendering = True
        '
        'btnLineasProyectos
        '
        Me.btnLineasProyectos.Enabled = False
        Me.btnLineasProyectos.Location = New System.Drawing.Point(168, 18)
        Me.btnLineasProyectos.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnLineasProyectos.Name = "btnLineasProyectos"
        Me.btnLineasProyectos.Size = New System.Drawing.Size(101, 34)
        Me.btnLineasProyectos.TabIndex = 0
        Me.btnLineasProyectos.Text = "Agregar (F4)"
        Me.btnLineasProyectos.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.lblFondos)
        Me.GroupBox2.Controls.Add(Me.Label11)
        Me.GroupBox2.Controls.Add(Me.btnLineasFondos)
        Me.GroupBox2.Location = New System.Drawing.Point(4, 453)
        Me.GroupBox2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.GroupBox2.Size = New System.Drawing.Size(305, 68)
        Me.GroupBox2.TabIndex = 4
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Distribución Fondos"
        '
        'lblFondos
        '
        Me.lblFondos.Location = New System.Drawing.Point(92, 31)
        Me.lblFondos.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblFondos.Name = "lblFondos"
        Me.lblFondos.Size = New System.Drawing.Size(68, 21)
        Me.lblFondos.TabIndex = 139
        Me.lblFondos.Text = "0"
        Me.lblFondos.UseCompatibleTextRendering = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(29, 31)
        Me.Label11.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(48, 20)
        Me.Label11.TabIndex = 136
        Me.Label11.Text = "Líneas:"
        Me.Label11.UseCompatibleTextRendering = True
        '
        'btnLineasFondos
        '
        Me.btnLineasFondos.Enabled = False
        Me.btnLineasFondos.Location = New System.Drawing.Point(167, 21)
        Me.btnLineasFondos.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnLineasFondos.Name = "btnLineasFondos"
        Me.btnLineasFondos.Size = New System.Drawing.Size(103, 36)
        Me.btnLineasFondos.TabIndex = 0
        Me.btnLineasFondos.Text = "Agregar (F6)"
        Me.btnLineasFondos.UseVisualStyleBackColor = True
        '
        'ReportManager1
        '
        Me.ReportManager1.DataSources = New PerpetuumSoft.Reporting.Components.ObjectPointerCollection(New String(-1) {}, New Object(-1) {})
        Me.ReportManager1.OwnerForm = Me
        Me.ReportManager1.Reports.AddRange(New PerpetuumSoft.Reporting.Components.ReportSlot() {Me.Asociados})
        '
        'Asociados
        '
        Me.Asociados.DocumentStream = resources.GetString("Asociados.DocumentStream")
        Me.Asociados.ReportName = "Asociados"
        Me.Asociados.ReportScriptType = GetType(PerpetuumSoft.Reporting.Rendering.ReportScriptBase)
        '
        'btnImagen
        '
        Me.btnImagen.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnImagen.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnImagen.Enabled = False
        Me.btnImagen.Location = New System.Drawing.Point(99, 538)
        Me.btnImagen.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnImagen.Name = "btnImagen"
        Me.btnImagen.Size = New System.Drawing.Size(100, 46)
        Me.btnImagen.TabIndex = 4
        Me.btnImagen.Text = "Imagen"
        Me.btnImagen.UseVisualStyleBackColor = True
        '
        'btnGuardarNuevo
        '
        Me.btnGuardarNuevo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnGuardarNuevo.Enabled = False
        Me.btnGuardarNuevo.Location = New System.Drawing.Point(428, 538)
        Me.btnGuardarNuevo.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnGuardarNuevo.Name = "btnGuardarNuevo"
        Me.btnGuardarNuevo.Size = New System.Drawing.Size(213, 46)
        Me.btnGuardarNuevo.TabIndex = 6
        Me.btnGuardarNuevo.Text = "Guardar y &Nuevo"
        Me.btnGuardarNuevo.UseCompatibleTextRendering = True
        Me.btnGuardarNuevo.UseVisualStyleBackColor = True
        '
        'EditarTransaccion
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CerrarButton = Me.btnCerrar
        Me.ClientSize = New System.Drawing.Size(985, 598)
        Me.Controls.Add(Me.lblAviso)
        Me.Controls.Add(Me.btnImagen)
        Me.Controls.Add(Me.flpDerecha)
        Me.Controls.Add(Me.grDatos)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.btnGuardarNuevo)
        Me.Controls.Add(Me.btnGuardar)
        Me.Controls.Add(Me.btnCerrar)
        Me.GuardarButton = Me.btnGuardar
        Me.GuardarNuevoButton = Me.btnGuardarNuevo
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Name = "EditarTransaccion"
        Me.Text = "EditarTransaccion"
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.grDetalle.ResumeLayout(False)
        Me.grDetalle.PerformLayout()
        Me.grDatos.ResumeLayout(False)
        Me.grDatos.PerformLayout()
        Me.grTotalesPartida.ResumeLayout(False)
        Me.grTotalesPartida.PerformLayout()
        Me.flpDerecha.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.grProyecto.ResumeLayout(False)
        Me.grProyecto.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents lblDoc As Label
    Friend WithEvents cbbTipo As General.Controles.Edicion.ComboBox
    Friend WithEvents btnGuardar As Button
    Friend WithEvents btnCerrar As Button
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents cbbCuenta As General.Controles.Edicion.ComboBox
    Friend WithEvents Label1 As Label
    Friend WithEvents grDetalle As GroupBox
    Friend WithEvents lblLineas As General.Controles.LabelFormato
    Friend WithEvents Label3 As Label
    Friend WithEvents btnLineas As Button
    Friend WithEvents grDatos As GroupBox
    Friend WithEvents Label2 As Label
    Friend WithEvents txtMonto As General.Controles.Edicion.TextBoxDecimal
    Friend WithEvents lblNombre As Label
    Friend WithEvents txtNombre As General.Controles.Edicion.TextBox
    Friend WithEvents lblDescripcion As Label
    Friend WithEvents txtConcepto As General.Controles.Edicion.TextBox
    Friend WithEvents lblMoneda As Label
    Friend WithEvents chbConciliada As General.Controles.Edicion.CheckBox
    Friend WithEvents lblNumero As Label
    Friend WithEvents txtNumero As General.Controles.Edicion.TextBox
    Friend WithEvents lblEmision As Label
    Friend WithEvents txtEmision As General.Controles.Edicion.TextBoxFecha
    Friend WithEvents chbImpresa As General.Controles.Edicion.CheckBox
    Friend WithEvents chbanulado As General.Controles.Edicion.CheckBox
    Friend WithEvents lblAviso As Label
    Friend WithEvents grTotalesPartida As GroupBox
    Friend WithEvents lblDebe As General.Controles.LabelFormato
    Friend WithEvents lblHaber As General.Controles.LabelFormato
    Friend WithEvents lblSaldo As General.Controles.LabelFormato
    Friend WithEvents Label5 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents flpDerecha As FlowLayoutPanel
    Friend WithEvents btnImprimir As Button
    Friend WithEvents ReportManager1 As PerpetuumSoft.Reporting.Components.ReportManager
    Friend WithEvents lblLineasPartida As General.Controles.LabelFormato
    Friend WithEvents Label4 As Label
    Friend WithEvents btnLineasPartida As Button
    Friend WithEvents Label10 As Label
    Friend WithEvents btnAsociados As Button
    Friend WithEvents Asociados As PerpetuumSoft.Reporting.Components.InlineReportSlot
    Friend WithEvents btnVer As Button
    Friend WithEvents btnImagen As Button
    Friend WithEvents btnGuardarNuevo As Button
    Friend WithEvents grProyecto As GroupBox
    Friend WithEvents lblProyectos As General.Controles.LabelFormato
    Friend WithEvents Label8 As Label
    Friend WithEvents btnLineasProyectos As Button
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents Label9 As Label
    Friend WithEvents txtTasa As General.Controles.Edicion.TextBoxDecimal
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents lblFondos As General.Controles.LabelFormato
    Friend WithEvents Label11 As Label
    Friend WithEvents btnLineasFondos As Button
    Friend WithEvents cbbCategoria As General.Controles.Edicion.ComboBox
End Class
End Namespace
