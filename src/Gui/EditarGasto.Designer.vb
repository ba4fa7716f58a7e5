Namespace Gui
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class EditarGasto
    Inherits DORSANIA.Gui.FormEdicion

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.flpDerecha = New System.Windows.Forms.FlowLayoutPanel()
        Me.grProyecto = New System.Windows.Forms.GroupBox()
        Me.lblTotalLineas = New DORSANIA.General.Controles.LabelFormato()
        Me.lblLineas = New System.Windows.Forms.Label()
        Me.btnLineas = New System.Windows.Forms.Button()
        Me.grPartida = New System.Windows.Forms.GroupBox()
        Me.lblTotalLineasPartida = New DORSANIA.General.Controles.LabelFormato()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnLineasPartida = New System.Windows.Forms.Button()
        Me.grTotalesPartida = New System.Windows.Forms.GroupBox()
        Me.lblDebe = New DORSANIA.General.Controles.LabelFormato()
        Me.lblHaber = New DORSANIA.General.Controles.LabelFormato()
        Me.lblTotal = New DORSANIA.General.Controles.LabelFormato()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.btnImprimir = New System.Windows.Forms.Button()
        Me.txtCombustible = New DORSANIA.General.Controles.Edicion.TextBoxDecimal()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblMonto = New DORSANIA.General.Controles.LabelFormato()
        Me.txtExento = New DORSANIA.General.Controles.Edicion.TextBoxDecimal()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtServicios = New DORSANIA.General.Controles.Edicion.TextBoxDecimal()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtBienes = New DORSANIA.General.Controles.Edicion.TextBoxDecimal()
        Me.lblIVA = New DORSANIA.General.Controles.LabelFormato()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtFechaEstimadaPago = New DORSANIA.General.Controles.Edicion.TextBoxFecha()
        Me.txtSerie = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.cbbLibroIva = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cbbPeriodoIva = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.txtDescripcion = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.lblNumero = New System.Windows.Forms.Label()
        Me.txtNumero = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.cbbCategoria = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.lblDescripcion = New System.Windows.Forms.Label()
        Me.lblCategoria = New System.Windows.Forms.Label()
        Me.lblEmision = New System.Windows.Forms.Label()
        Me.txtMonto = New DORSANIA.General.Controles.Edicion.TextBoxDecimal()
        Me.txtEmision = New DORSANIA.General.Controles.Edicion.TextBoxFecha()
        Me.label123 = New System.Windows.Forms.Label()
        Me.cbbVence = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.lblDoc = New System.Windows.Forms.Label()
        Me.lblVence = New System.Windows.Forms.Label()
        Me.cbbDoc = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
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
        Me.btnVer = New System.Windows.Forms.Button()
        Me.btnGuardar = New System.Windows.Forms.Button()
        Me.btnImagen = New System.Windows.Forms.Button()
        Me.ReportManager1 = New PerpetuumSoft.Reporting.Components.ReportManager(Me.components)
        Me.btnGuardarNuevo = New System.Windows.Forms.Button()
        Me.flpDerecha.SuspendLayout()
        Me.grProyecto.SuspendLayout()
        Me.grPartida.SuspendLayout()
        Me.grTotalesPartida.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnCerrar
        '
        Me.btnCerrar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCerrar.Location = New System.Drawing.Point(543, 598)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(142, 37)
        Me.btnCerrar.TabIndex = 4
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseCompatibleTextRendering = True
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'flpDerecha
        '
        Me.flpDerecha.Controls.Add(Me.grProyecto)
        Me.flpDerecha.Controls.Add(Me.grPartida)
        Me.flpDerecha.Controls.Add(Me.grTotalesPartida)
        Me.flpDerecha.Controls.Add(Me.GroupBox3)
        Me.flpDerecha.Location = New System.Drawing.Point(476, 45)
        Me.flpDerecha.Name = "flpDerecha"
        Me.flpDerecha.Size = New System.Drawing.Size(236, 488)
        Me.flpDerecha.TabIndex = 2
        '
        'grProyecto
        '
        Me.grProyecto.Controls.Add(Me.lblTotalLineas)
        Me.grProyecto.Controls.Add(Me.lblLineas)
        Me.grProyecto.Controls.Add(Me.btnLineas)
        Me.grProyecto.Location = New System.Drawing.Point(3, 3)
        Me.grProyecto.Name = "grProyecto"
        Me.grProyecto.Size = New System.Drawing.Size(226, 70)
        Me.grProyecto.TabIndex = 0
        Me.grProyecto.TabStop = False
        Me.grProyecto.Text = "Distribución Proyectos"
        '
        'lblTotalLineas
        '
        Me.lblTotalLineas.AutoSize = True
        Me.lblTotalLineas.Location = New System.Drawing.Point(69, 37)
        Me.lblTotalLineas.Name = "lblTotalLineas"
        Me.lblTotalLineas.Size = New System.Drawing.Size(10, 17)
        Me.lblTotalLineas.TabIndex = 139
        Me.lblTotalLineas.Text = "0"
        Me.lblTotalLineas.UseCompatibleTextRendering = True
        '
        'lblLineas
        '
        Me.lblLineas.AutoSize = True
        Me.lblLineas.Location = New System.Drawing.Point(22, 37)
        Me.lblLineas.Name = "lblLineas"
        Me.lblLineas.Size = New System.Drawing.Size(41, 17)
        Me.lblLineas.TabIndex = 136
        Me.lblLineas.Text = "Líneas:"
        Me.lblLineas.UseCompatibleTextRendering = True
        '
        'btnLineas
        '
        Me.btnLineas.Enabled = False
        Me.btnLineas.Location = New System.Drawing.Point(102, 29)
        Me.btnLineas.Name = "btnLineas"
        Me.btnLineas.Size = New System.Drawing.Size(91, 28)
        Me.btnLineas.TabIndex = 0
        Me.btnLineas.Text = "Agregar (F1)"
        Me.btnLineas.UseVisualStyleBackColor = True
        '
        'grPartida
        '
        Me.grPartida.Controls.Add(Me.lblTotalLineasPartida)
        Me.grPartida.Controls.Add(Me.Label1)
        Me.grPartida.Controls.Add(Me.btnLineasPartida)
        Me.grPartida.Location = New System.Drawing.Point(3, 79)
        Me.grPartida.Name = "grPartida"
        Me.grPartida.Size = New System.Drawing.Size(226, 70)
        Me.grPartida.TabIndex = 1
        Me.grPartida.TabStop = False
        Me.grPartida.Text = "Detalle Partida"
        '
        'lblTotalLineasPartida
        '
        Me.lblTotalLineasPartida.AutoSize = True
        Me.lblTotalLineasPartida.Location = New System.Drawing.Point(69, 31)
        Me.lblTotalLineasPartida.Name = "lblTotalLineasPartida"
        Me.lblTotalLineasPartida.Size = New System.Drawing.Size(10, 17)
        Me.lblTotalLineasPartida.TabIndex = 139
        Me.lblTotalLineasPartida.Text = "0"
        Me.lblTotalLineasPartida.UseCompatibleTextRendering = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(22, 31)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(41, 17)
        Me.Label1.TabIndex = 136
        Me.Label1.Text = "Líneas:"
        Me.Label1.UseCompatibleTextRendering = True
        '
        'btnLineasPartida
        '
        Me.btnLineasPartida.Enabled = False
        Me.btnLineasPartida.Location = New System.Drawing.Point(102, 23)
        Me.btnLineasPartida.Name = "btnLineasPartida"
        Me.btnLineasPartida.Size = New System.Drawing.Size(91, 28)
        Me.btnLineasPartida.TabIndex = 0
        Me.btnLineasPartida.Text = "Agregar (F2)"
        Me.btnLineasPartida.UseVisualStyleBackColor = True
        '
        'grTotalesPartida
        '
        Me.grTotalesPartida.Controls.Add(Me.lblDebe)
        Me.grTotalesPartida.Controls.Add(Me.lblHaber)
        Me.grTotalesPartida.Controls.Add(Me.lblTotal)
        Me.grTotalesPartida.Controls.Add(Me.Label9)
        Me.grTotalesPartida.Controls.Add(Me.Label8)
        Me.grTotalesPartida.Controls.Add(Me.Label7)
        Me.grTotalesPartida.Location = New System.Drawing.Point(3, 155)
        Me.grTotalesPartida.Name = "grTotalesPartida"
        Me.grTotalesPartida.Size = New System.Drawing.Size(226, 85)
        Me.grTotalesPartida.TabIndex = 2
        Me.grTotalesPartida.TabStop = False
        Me.grTotalesPartida.Text = "Totales"
        '
        'lblDebe
        '
        Me.lblDebe.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblDebe.Location = New System.Drawing.Point(91, 22)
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
        Me.lblHaber.Location = New System.Drawing.Point(91, 39)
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
        Me.lblTotal.Location = New System.Drawing.Point(91, 56)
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
        Me.Label9.Location = New System.Drawing.Point(23, 22)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(34, 17)
        Me.Label9.TabIndex = 136
        Me.Label9.Text = "Debe:"
        Me.Label9.UseCompatibleTextRendering = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(23, 39)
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
        Me.Label7.Location = New System.Drawing.Point(22, 56)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(53, 24)
        Me.Label7.TabIndex = 134
        Me.Label7.Text = "Saldo:"
        Me.Label7.UseCompatibleTextRendering = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.btnImprimir)
        Me.GroupBox3.Controls.Add(Me.txtCombustible)
        Me.GroupBox3.Controls.Add(Me.Label3)
        Me.GroupBox3.Controls.Add(Me.lblMonto)
        Me.GroupBox3.Controls.Add(Me.txtExento)
        Me.GroupBox3.Controls.Add(Me.Label11)
        Me.GroupBox3.Controls.Add(Me.Label4)
        Me.GroupBox3.Controls.Add(Me.Label10)
        Me.GroupBox3.Controls.Add(Me.txtServicios)
        Me.GroupBox3.Controls.Add(Me.Label12)
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Controls.Add(Me.txtBienes)
        Me.GroupBox3.Controls.Add(Me.lblIVA)
        Me.GroupBox3.Location = New System.Drawing.Point(3, 246)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(226, 227)
        Me.GroupBox3.TabIndex = 5
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "IVA"
        '
        'btnImprimir
        '
        Me.btnImprimir.Enabled = False
        Me.btnImprimir.Location = New System.Drawing.Point(23, 186)
        Me.btnImprimir.Name = "btnImprimir"
        Me.btnImprimir.Size = New System.Drawing.Size(177, 33)
        Me.btnImprimir.TabIndex = 141
        Me.btnImprimir.Text = "Imprimir (Ctrl + P)"
        Me.btnImprimir.UseVisualStyleBackColor = True
        '
        'txtCombustible
        '
        Me.txtCombustible.decimales = 2
        Me.txtCombustible.Formato = "g"
        Me.txtCombustible.Location = New System.Drawing.Point(103, 69)
        Me.txtCombustible.Minimo = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtCombustible.Name = "txtCombustible"
        Me.txtCombustible.Size = New System.Drawing.Size(100, 20)
        Me.txtCombustible.TabIndex = 2
        Me.txtCombustible.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(22, 153)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(43, 17)
        Me.Label3.TabIndex = 140
        Me.Label3.Text = "Exento:"
        Me.Label3.UseCompatibleTextRendering = True
        '
        'lblMonto
        '
        Me.lblMonto.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMonto.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblMonto.Location = New System.Drawing.Point(75, 102)
        Me.lblMonto.Name = "lblMonto"
        Me.lblMonto.Size = New System.Drawing.Size(128, 24)
        Me.lblMonto.TabIndex = 137
        Me.lblMonto.Text = "Q 0.00"
        Me.lblMonto.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblMonto.UseCompatibleTextRendering = True
        '
        'txtExento
        '
        Me.txtExento.decimales = 2
        Me.txtExento.Formato = "g"
        Me.txtExento.Location = New System.Drawing.Point(103, 150)
        Me.txtExento.Minimo = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtExento.Name = "txtExento"
        Me.txtExento.Size = New System.Drawing.Size(100, 20)
        Me.txtExento.TabIndex = 3
        Me.txtExento.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(22, 72)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(70, 17)
        Me.Label11.TabIndex = 138
        Me.Label11.Text = "Combustible:"
        Me.Label11.UseCompatibleTextRendering = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(18, 102)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(47, 24)
        Me.Label4.TabIndex = 134
        Me.Label4.Text = "Total:"
        Me.Label4.UseCompatibleTextRendering = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(22, 46)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(53, 17)
        Me.Label10.TabIndex = 137
        Me.Label10.Text = "Servicios:"
        Me.Label10.UseCompatibleTextRendering = True
        '
        'txtServicios
        '
        Me.txtServicios.decimales = 2
        Me.txtServicios.Formato = "g"
        Me.txtServicios.Location = New System.Drawing.Point(103, 43)
        Me.txtServicios.Minimo = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtServicios.Name = "txtServicios"
        Me.txtServicios.Size = New System.Drawing.Size(100, 20)
        Me.txtServicios.TabIndex = 1
        Me.txtServicios.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(22, 21)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(42, 17)
        Me.Label12.TabIndex = 136
        Me.Label12.Text = "Bienes:"
        Me.Label12.UseCompatibleTextRendering = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(22, 126)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(26, 17)
        Me.Label2.TabIndex = 121
        Me.Label2.Text = "IVA:"
        Me.Label2.UseCompatibleTextRendering = True
        '
        'txtBienes
        '
        Me.txtBienes.decimales = 2
        Me.txtBienes.Formato = "g"
        Me.txtBienes.Location = New System.Drawing.Point(103, 18)
        Me.txtBienes.Minimo = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtBienes.Name = "txtBienes"
        Me.txtBienes.Size = New System.Drawing.Size(100, 20)
        Me.txtBienes.TabIndex = 0
        Me.txtBienes.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblIVA
        '
        Me.lblIVA.Location = New System.Drawing.Point(103, 126)
        Me.lblIVA.Name = "lblIVA"
        Me.lblIVA.Size = New System.Drawing.Size(100, 13)
        Me.lblIVA.TabIndex = 118
        Me.lblIVA.Text = "Q0.00"
        Me.lblIVA.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label15)
        Me.GroupBox2.Controls.Add(Me.txtFechaEstimadaPago)
        Me.GroupBox2.Controls.Add(Me.txtSerie)
        Me.GroupBox2.Controls.Add(Me.Label13)
        Me.GroupBox2.Controls.Add(Me.cbbLibroIva)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.cbbPeriodoIva)
        Me.GroupBox2.Controls.Add(Me.txtDescripcion)
        Me.GroupBox2.Controls.Add(Me.lblNumero)
        Me.GroupBox2.Controls.Add(Me.txtNumero)
        Me.GroupBox2.Controls.Add(Me.cbbCategoria)
        Me.GroupBox2.Controls.Add(Me.lblDescripcion)
        Me.GroupBox2.Controls.Add(Me.lblCategoria)
        Me.GroupBox2.Controls.Add(Me.lblEmision)
        Me.GroupBox2.Controls.Add(Me.txtMonto)
        Me.GroupBox2.Controls.Add(Me.txtEmision)
        Me.GroupBox2.Controls.Add(Me.label123)
        Me.GroupBox2.Controls.Add(Me.cbbVence)
        Me.GroupBox2.Controls.Add(Me.lblDoc)
        Me.GroupBox2.Controls.Add(Me.lblVence)
        Me.GroupBox2.Controls.Add(Me.cbbDoc)
        Me.GroupBox2.Location = New System.Drawing.Point(44, 246)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(426, 335)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "&Documento"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(244, 114)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(83, 17)
        Me.Label15.TabIndex = 189
        Me.Label15.Text = "Pago estimado:"
        Me.Label15.UseCompatibleTextRendering = True
        '
        'txtFechaEstimadaPago
        '
        Me.txtFechaEstimadaPago.Location = New System.Drawing.Point(333, 111)
        Me.txtFechaEstimadaPago.MaxLength = 20
        Me.txtFechaEstimadaPago.Name = "txtFechaEstimadaPago"
        Me.txtFechaEstimadaPago.Size = New System.Drawing.Size(83, 20)
        Me.txtFechaEstimadaPago.TabIndex = 5
        Me.txtFechaEstimadaPago.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtSerie
        '
        Me.txtSerie.BackColor = System.Drawing.SystemColors.Window
        Me.txtSerie.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtSerie.Location = New System.Drawing.Point(91, 59)
        Me.txtSerie.MaxLength = 30
        Me.txtSerie.Name = "txtSerie"
        Me.txtSerie.Size = New System.Drawing.Size(149, 20)
        Me.txtSerie.TabIndex = 1
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(18, 195)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(54, 17)
        Me.Label13.TabIndex = 182
        Me.Label13.Text = "Libro IVA:"
        Me.Label13.UseCompatibleTextRendering = True
        '
        'cbbLibroIva
        '
        Me.cbbLibroIva.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbLibroIva.FormattingEnabled = True
        Me.cbbLibroIva.Location = New System.Drawing.Point(91, 192)
        Me.cbbLibroIva.Name = "cbbLibroIva"
        Me.cbbLibroIva.restrict_values = False
        Me.cbbLibroIva.Size = New System.Drawing.Size(325, 21)
        Me.cbbLibroIva.TabIndex = 8
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(18, 168)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(68, 17)
        Me.Label6.TabIndex = 181
        Me.Label6.Text = "Período IVA:"
        Me.Label6.UseCompatibleTextRendering = True
        '
        'cbbPeriodoIva
        '
        Me.cbbPeriodoIva.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbPeriodoIva.FormattingEnabled = True
        Me.cbbPeriodoIva.Location = New System.Drawing.Point(91, 165)
        Me.cbbPeriodoIva.Name = "cbbPeriodoIva"
        Me.cbbPeriodoIva.restrict_values = False
        Me.cbbPeriodoIva.Size = New System.Drawing.Size(325, 21)
        Me.cbbPeriodoIva.TabIndex = 7
        '
        'txtDescripcion
        '
        Me.txtDescripcion.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtDescripcion.Location = New System.Drawing.Point(91, 245)
        Me.txtDescripcion.Multiline = True
        Me.txtDescripcion.Name = "txtDescripcion"
        Me.txtDescripcion.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtDescripcion.Size = New System.Drawing.Size(325, 56)
        Me.txtDescripcion.TabIndex = 12
        '
        'lblNumero
        '
        Me.lblNumero.AutoSize = True
        Me.lblNumero.Location = New System.Drawing.Point(18, 62)
        Me.lblNumero.Name = "lblNumero"
        Me.lblNumero.Size = New System.Drawing.Size(48, 17)
        Me.lblNumero.TabIndex = 50
        Me.lblNumero.Text = "Número:"
        Me.lblNumero.UseCompatibleTextRendering = True
        '
        'txtNumero
        '
        Me.txtNumero.BackColor = System.Drawing.SystemColors.Window
        Me.txtNumero.Location = New System.Drawing.Point(246, 59)
        Me.txtNumero.MaxLength = 200
        Me.txtNumero.Name = "txtNumero"
        Me.txtNumero.Size = New System.Drawing.Size(170, 20)
        Me.txtNumero.TabIndex = 2
        '
        'cbbCategoria
        '
        Me.cbbCategoria.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbbCategoria.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbbCategoria.FormattingEnabled = True
        Me.cbbCategoria.Location = New System.Drawing.Point(91, 138)
        Me.cbbCategoria.Name = "cbbCategoria"
        Me.cbbCategoria.restrict_values = False
        Me.cbbCategoria.Size = New System.Drawing.Size(325, 21)
        Me.cbbCategoria.TabIndex = 6
        '
        'lblDescripcion
        '
        Me.lblDescripcion.AutoSize = True
        Me.lblDescripcion.Location = New System.Drawing.Point(18, 248)
        Me.lblDescripcion.Name = "lblDescripcion"
        Me.lblDescripcion.Size = New System.Drawing.Size(67, 17)
        Me.lblDescripcion.TabIndex = 117
        Me.lblDescripcion.Text = "Descripción:"
        Me.lblDescripcion.UseCompatibleTextRendering = True
        '
        'lblCategoria
        '
        Me.lblCategoria.AutoSize = True
        Me.lblCategoria.Location = New System.Drawing.Point(18, 141)
        Me.lblCategoria.Name = "lblCategoria"
        Me.lblCategoria.Size = New System.Drawing.Size(56, 17)
        Me.lblCategoria.TabIndex = 53
        Me.lblCategoria.Text = "Categoría:"
        Me.lblCategoria.UseCompatibleTextRendering = True
        '
        'lblEmision
        '
        Me.lblEmision.AutoSize = True
        Me.lblEmision.Location = New System.Drawing.Point(18, 88)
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
        Me.txtMonto.Location = New System.Drawing.Point(91, 219)
        Me.txtMonto.MaxLength = 200
        Me.txtMonto.Minimo = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtMonto.Name = "txtMonto"
        Me.txtMonto.Size = New System.Drawing.Size(101, 20)
        Me.txtMonto.TabIndex = 11
        '
        'txtEmision
        '
        Me.txtEmision.Location = New System.Drawing.Point(91, 85)
        Me.txtEmision.MaxLength = 20
        Me.txtEmision.Name = "txtEmision"
        Me.txtEmision.Size = New System.Drawing.Size(149, 20)
        Me.txtEmision.TabIndex = 3
        Me.txtEmision.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'label123
        '
        Me.label123.AutoSize = True
        Me.label123.Location = New System.Drawing.Point(18, 222)
        Me.label123.Name = "label123"
        Me.label123.Size = New System.Drawing.Size(33, 17)
        Me.label123.TabIndex = 69
        Me.label123.Text = "Total:"
        Me.label123.UseCompatibleTextRendering = True
        '
        'cbbVence
        '
        Me.cbbVence.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbVence.FormattingEnabled = True
        Me.cbbVence.Location = New System.Drawing.Point(91, 111)
        Me.cbbVence.Name = "cbbVence"
        Me.cbbVence.restrict_values = False
        Me.cbbVence.Size = New System.Drawing.Size(149, 21)
        Me.cbbVence.TabIndex = 4
        '
        'lblDoc
        '
        Me.lblDoc.AutoSize = True
        Me.lblDoc.Location = New System.Drawing.Point(18, 35)
        Me.lblDoc.Name = "lblDoc"
        Me.lblDoc.Size = New System.Drawing.Size(53, 17)
        Me.lblDoc.TabIndex = 67
        Me.lblDoc.Text = "Tipo Doc:"
        Me.lblDoc.UseCompatibleTextRendering = True
        '
        'lblVence
        '
        Me.lblVence.AutoSize = True
        Me.lblVence.Location = New System.Drawing.Point(18, 114)
        Me.lblVence.Name = "lblVence"
        Me.lblVence.Size = New System.Drawing.Size(39, 17)
        Me.lblVence.TabIndex = 59
        Me.lblVence.Text = "Vence:"
        Me.lblVence.UseCompatibleTextRendering = True
        '
        'cbbDoc
        '
        Me.cbbDoc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbDoc.FormattingEnabled = True
        Me.cbbDoc.Location = New System.Drawing.Point(91, 32)
        Me.cbbDoc.Name = "cbbDoc"
        Me.cbbDoc.restrict_values = False
        Me.cbbDoc.Size = New System.Drawing.Size(149, 21)
        Me.cbbDoc.TabIndex = 0
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblProveedor)
        Me.GroupBox1.Controls.Add(Me.btnQuitar)
        Me.GroupBox1.Controls.Add(Me.btnBuscar)
        Me.GroupBox1.Controls.Add(Me.btnEditar)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.txtDireccion)
        Me.GroupBox1.Controls.Add(Me.lblNit)
        Me.GroupBox1.Controls.Add(Me.lblNombre)
        Me.GroupBox1.Controls.Add(Me.txtNit)
        Me.GroupBox1.Controls.Add(Me.txtNombre)
        Me.GroupBox1.Controls.Add(Me.txtTelefono)
        Me.GroupBox1.Controls.Add(Me.lblDireccion)
        Me.GroupBox1.Controls.Add(Me.lblTelefono)
        Me.GroupBox1.Location = New System.Drawing.Point(44, 26)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(426, 214)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "&Proveedor"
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
        'btnVer
        '
        Me.btnVer.Location = New System.Drawing.Point(144, 599)
        Me.btnVer.Name = "btnVer"
        Me.btnVer.Size = New System.Drawing.Size(77, 36)
        Me.btnVer.TabIndex = 177
        Me.btnVer.Text = "Ver Imagen"
        Me.btnVer.UseVisualStyleBackColor = True
        '
        'btnGuardar
        '
        Me.btnGuardar.Enabled = False
        Me.btnGuardar.Location = New System.Drawing.Point(248, 598)
        Me.btnGuardar.Name = "btnGuardar"
        Me.btnGuardar.Size = New System.Drawing.Size(142, 37)
        Me.btnGuardar.TabIndex = 3
        Me.btnGuardar.Text = "&Guardar"
        Me.btnGuardar.UseCompatibleTextRendering = True
        Me.btnGuardar.UseVisualStyleBackColor = True
        '
        'btnImagen
        '
        Me.btnImagen.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnImagen.Enabled = False
        Me.btnImagen.Location = New System.Drawing.Point(44, 598)
        Me.btnImagen.Name = "btnImagen"
        Me.btnImagen.Size = New System.Drawing.Size(94, 37)
        Me.btnImagen.TabIndex = 5
        Me.btnImagen.Text = "Asignar Imagen"
        Me.btnImagen.UseVisualStyleBackColor = True
        '
        'ReportManager1
        '
        Me.ReportManager1.DataSources = New PerpetuumSoft.Reporting.Components.ObjectPointerCollection(New String(-1) {}, New Object(-1) {})
        Me.ReportManager1.OwnerForm = Me
        '
        'btnGuardarNuevo
        '
        Me.btnGuardarNuevo.Location = New System.Drawing.Point(396, 598)
        Me.btnGuardarNuevo.Name = "btnGuardarNuevo"
        Me.btnGuardarNuevo.Size = New System.Drawing.Size(142, 37)
        Me.btnGuardarNuevo.TabIndex = 6
        Me.btnGuardarNuevo.Text = "Guardar y &Nuevo"
        Me.btnGuardarNuevo.UseCompatibleTextRendering = True
        Me.btnGuardarNuevo.UseVisualStyleBackColor = True
        '
        'EditarGasto
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CerrarButton = Me.btnCerrar
        Me.ClientSize = New System.Drawing.Size(754, 646)
        Me.Controls.Add(Me.btnVer)
        Me.Controls.Add(Me.btnGuardarNuevo)
        Me.Controls.Add(Me.btnImagen)
        Me.Controls.Add(Me.flpDerecha)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnGuardar)
        Me.Controls.Add(Me.btnCerrar)
        Me.GuardarButton = Me.btnGuardar
        Me.GuardarNuevoButton = Me.btnGuardarNuevo
        Me.KeyPreview = True
        Me.Name = "EditarGasto"
        Me.Text = "Egreso"
        Me.flpDerecha.ResumeLayout(False)
        Me.grProyecto.ResumeLayout(False)
        Me.grProyecto.PerformLayout()
        Me.grPartida.ResumeLayout(False)
        Me.grPartida.PerformLayout()
        Me.grTotalesPartida.ResumeLayout(False)
        Me.grTotalesPartida.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents txtEmision As General.Controles.Edicion.TextBoxFecha
    Friend WithEvents lblEmision As Label
    Friend WithEvents lblCategoria As Label
    Friend WithEvents cbbCategoria As General.Controles.Edicion.ComboBox
    Friend WithEvents txtNumero As General.Controles.Edicion.TextBox
    Friend WithEvents lblNumero As Label
    Friend WithEvents btnGuardar As Button
    Friend WithEvents btnCerrar As Button
    Friend WithEvents lblVence As Label
    Friend WithEvents cbbVence As General.Controles.Edicion.ComboBox
    Friend WithEvents lblDoc As Label
    Friend WithEvents cbbDoc As General.Controles.Edicion.ComboBox
    Friend WithEvents txtMonto As General.Controles.Edicion.TextBoxDecimal
    Friend WithEvents label123 As Label
    Friend WithEvents txtNombre As General.Controles.Edicion.TextBox
    Friend WithEvents txtNit As General.Controles.Edicion.TextBox
    Friend WithEvents lblNombre As Label
    Friend WithEvents lblNit As Label
    Friend WithEvents txtTelefono As General.Controles.Edicion.TextBox
    Friend WithEvents lblTelefono As Label
    Friend WithEvents lblDireccion As Label
    Friend WithEvents txtDireccion As General.Controles.Edicion.TextBox
    Friend WithEvents lblDescripcion As Label
    Friend WithEvents txtDescripcion As General.Controles.Edicion.TextBox
    Friend WithEvents lblIVA As General.Controles.LabelFormato
    Friend WithEvents Label2 As Label
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents grProyecto As GroupBox
    Friend WithEvents lblTotalLineas As General.Controles.LabelFormato
    Friend WithEvents lblLineas As Label
    Friend WithEvents btnLineas As Button
    Friend WithEvents grTotalesPartida As GroupBox
    Friend WithEvents lblDebe As General.Controles.LabelFormato
    Friend WithEvents lblHaber As General.Controles.LabelFormato
    Friend WithEvents lblTotal As General.Controles.LabelFormato
    Friend WithEvents Label9 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents grPartida As GroupBox
    Friend WithEvents lblTotalLineasPartida As General.Controles.LabelFormato
    Friend WithEvents Label1 As Label
    Friend WithEvents btnLineasPartida As Button
    Friend WithEvents lblProveedor As Label
    Friend WithEvents btnBuscar As Button
    Friend WithEvents btnEditar As Button
    Friend WithEvents Label5 As Label
    Friend WithEvents Label13 As Label
    Friend WithEvents cbbLibroIva As General.Controles.Edicion.ComboBox
    Friend WithEvents Label6 As Label
    Friend WithEvents cbbPeriodoIva As General.Controles.Edicion.ComboBox
    Friend WithEvents flpDerecha As FlowLayoutPanel
    Friend WithEvents txtSerie As General.Controles.Edicion.TextBox
    Friend WithEvents btnQuitar As Button
    Friend WithEvents btnImagen As Button
    Friend WithEvents btnVer As Button
    Friend WithEvents Label15 As Label
    Friend WithEvents txtFechaEstimadaPago As General.Controles.Edicion.TextBoxFecha
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents Label11 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents txtServicios As General.Controles.Edicion.TextBoxDecimal
    Friend WithEvents Label12 As Label
    Friend WithEvents txtBienes As General.Controles.Edicion.TextBoxDecimal
    Friend WithEvents txtCombustible As General.Controles.Edicion.TextBoxDecimal
    Friend WithEvents Label3 As Label
    Friend WithEvents txtExento As General.Controles.Edicion.TextBoxDecimal
    Friend WithEvents lblMonto As General.Controles.LabelFormato
    Friend WithEvents Label4 As Label
    Friend WithEvents btnImprimir As Button
    Friend WithEvents ReportManager1 As PerpetuumSoft.Reporting.Components.ReportManager
    Friend WithEvents btnGuardarNuevo As Button
End Class
End Namespace
