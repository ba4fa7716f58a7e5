Namespace Gui
Partial Class AsociacionesGenerales
    Inherits FormEdicion

    'NOTA: el Diseñador de Windows Forms requiere el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnGuardar = New System.Windows.Forms.Button()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.lblIvaCobrar = New System.Windows.Forms.Label()
        Me.btnBuscarIvaCobrar = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblIvaPagar = New System.Windows.Forms.Label()
        Me.btnBuscarIvaPagar = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btnQuitarExento = New System.Windows.Forms.Button()
        Me.lblExento = New System.Windows.Forms.Label()
        Me.btnBuscarExento = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.btnQuitarIvaPagar = New System.Windows.Forms.Button()
        Me.btnQuitarIvaCobrar = New System.Windows.Forms.Button()
        Me.btnQuitarInventario = New System.Windows.Forms.Button()
        Me.lblInventario = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.btnInventario = New System.Windows.Forms.Button()
        Me.btnQuitarCuentasPagar = New System.Windows.Forms.Button()
        Me.btnQuitarCompra = New System.Windows.Forms.Button()
        Me.btnQuitarCuentasCobrar = New System.Windows.Forms.Button()
        Me.btnQuitarCaja = New System.Windows.Forms.Button()
        Me.btnQuitarVentas = New System.Windows.Forms.Button()
        Me.lblCaja = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.btnCaja = New System.Windows.Forms.Button()
        Me.lblCuentasPagar = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.btnCuentasPagar = New System.Windows.Forms.Button()
        Me.lblCompra = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.btnCompra = New System.Windows.Forms.Button()
        Me.lblCuentasCobrar = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.btnCuentasCobrar = New System.Windows.Forms.Button()
        Me.lblVentas = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnVentas = New System.Windows.Forms.Button()
        Me.btnQuitarResultados = New System.Windows.Forms.Button()
        Me.lblResultados = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.btnBuscarResultados = New System.Windows.Forms.Button()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.tabImpuestos = New System.Windows.Forms.TabPage()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.btnQuitarProvisionesAguinaldo = New System.Windows.Forms.Button()
        Me.lblProvisionesAguinaldo = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.btnProvisionesAguinaldo = New System.Windows.Forms.Button()
        Me.btnQuitarProvisionPasivoLaboral = New System.Windows.Forms.Button()
        Me.lblProvisionPasivoLaboral = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.btnProvisionPasivoLaboral = New System.Windows.Forms.Button()
        Me.btnQuitarProvisionesBono14 = New System.Windows.Forms.Button()
        Me.lblProvisionesBono14 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.btnProvisionesBono14 = New System.Windows.Forms.Button()
        Me.btnQuitarCuotasPatronalesPorPagar = New System.Windows.Forms.Button()
        Me.lblCuotasPatronalesPorPagar = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.btnCuotasPatronalesPorPagar = New System.Windows.Forms.Button()
        Me.btnQuitarSueldosPorPagar = New System.Windows.Forms.Button()
        Me.lblSueldosPorPagar = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.btnSueldosPorPagar = New System.Windows.Forms.Button()
        Me.tabVentasCompras = New System.Windows.Forms.TabPage()
        Me.tabNomina = New System.Windows.Forms.TabPage()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.lblOtrosDescuentos = New System.Windows.Forms.Label()
        Me.btnOtrosDescuentos = New System.Windows.Forms.Button()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.btnQuitarOtrosDescuentos = New System.Windows.Forms.Button()
        Me.lblDescuentos = New System.Windows.Forms.Label()
        Me.btnDescuentos = New System.Windows.Forms.Button()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.btnQuitarDescuentos = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lblOtrosIngresos = New System.Windows.Forms.Label()
        Me.btnOtrosIngresos = New System.Windows.Forms.Button()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.btnQuitarOtrosIngresos = New System.Windows.Forms.Button()
        Me.lblBono14 = New System.Windows.Forms.Label()
        Me.btnBono14 = New System.Windows.Forms.Button()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.btnQuitarBono14 = New System.Windows.Forms.Button()
        Me.lblAguinaldo = New System.Windows.Forms.Label()
        Me.btnAguinaldo = New System.Windows.Forms.Button()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.btnQuitarAguinaldo = New System.Windows.Forms.Button()
        Me.lblHorasDobles = New System.Windows.Forms.Label()
        Me.btnHorasDobles = New System.Windows.Forms.Button()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.btnQuitarHorasDobles = New System.Windows.Forms.Button()
        Me.lblHorasExtra = New System.Windows.Forms.Label()
        Me.btnHorasExtra = New System.Windows.Forms.Button()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.btnQuitarHorasExtra = New System.Windows.Forms.Button()
        Me.lblComisiones = New System.Windows.Forms.Label()
        Me.btnComisiones = New System.Windows.Forms.Button()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.btnQuitarComisiones = New System.Windows.Forms.Button()
        Me.lblBonificaciones = New System.Windows.Forms.Label()
        Me.btnBonificaciones = New System.Windows.Forms.Button()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.btnQuitarBonificaciones = New System.Windows.Forms.Button()
        Me.lblSueldos = New System.Windows.Forms.Label()
        Me.btnSueldos = New System.Windows.Forms.Button()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.btnQuitarSueldos = New System.Windows.Forms.Button()
        Me.tabGastosNomina = New System.Windows.Forms.TabPage()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.lblProvisionBono14 = New System.Windows.Forms.Label()
        Me.btnProvisionBono14 = New System.Windows.Forms.Button()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.btnQuitarProvisionBono14 = New System.Windows.Forms.Button()
        Me.lblOtrosGastos = New System.Windows.Forms.Label()
        Me.btnOtrosGastos = New System.Windows.Forms.Button()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.btnQuitarOtrosGastos = New System.Windows.Forms.Button()
        Me.lblProvisionAguinaldo = New System.Windows.Forms.Label()
        Me.btnProvisionAguinaldo = New System.Windows.Forms.Button()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.btnQuitarProvisionAguinaldo = New System.Windows.Forms.Button()
        Me.lblPasivoLaboral = New System.Windows.Forms.Label()
        Me.btnPasivoLaboral = New System.Windows.Forms.Button()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.btnQuitarPasivoLaboral = New System.Windows.Forms.Button()
        Me.lblIntecap = New System.Windows.Forms.Label()
        Me.btnIntecap = New System.Windows.Forms.Button()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.btnQuitarIntecap = New System.Windows.Forms.Button()
        Me.lblIrtra = New System.Windows.Forms.Label()
        Me.btnIrtra = New System.Windows.Forms.Button()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.btnQuitarIrtra = New System.Windows.Forms.Button()
        Me.lblIgssPatronal = New System.Windows.Forms.Label()
        Me.btnIgssPatronal = New System.Windows.Forms.Button()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.btnQuitarIgssPatronal = New System.Windows.Forms.Button()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.lblOtrasRetenciones = New System.Windows.Forms.Label()
        Me.btnOtrasRetenciones = New System.Windows.Forms.Button()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.btnQuitarOtrasRetenciones = New System.Windows.Forms.Button()
        Me.lblIsr = New System.Windows.Forms.Label()
        Me.btnIsr = New System.Windows.Forms.Button()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.btnQuitarIsr = New System.Windows.Forms.Button()
        Me.lblIgss = New System.Windows.Forms.Label()
        Me.btnIgss = New System.Windows.Forms.Button()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.btnQuitarIgss = New System.Windows.Forms.Button()
        Me.TabControl1.SuspendLayout()
        Me.tabImpuestos.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.tabVentasCompras.SuspendLayout()
        Me.tabNomina.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.tabGastosNomina.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnGuardar
        '
        Me.btnGuardar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnGuardar.Enabled = False
        Me.btnGuardar.Location = New System.Drawing.Point(169, 538)
        Me.btnGuardar.Name = "btnGuardar"
        Me.btnGuardar.Size = New System.Drawing.Size(145, 37)
        Me.btnGuardar.TabIndex = 1
        Me.btnGuardar.Text = "&Guardar"
        Me.btnGuardar.UseVisualStyleBackColor = True
        '
        'btnCerrar
        '
        Me.btnCerrar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCerrar.Location = New System.Drawing.Point(320, 538)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(145, 37)
        Me.btnCerrar.TabIndex = 2
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'lblIvaCobrar
        '
        Me.lblIvaCobrar.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblIvaCobrar.Location = New System.Drawing.Point(23, 35)
        Me.lblIvaCobrar.Name = "lblIvaCobrar"
        Me.lblIvaCobrar.Size = New System.Drawing.Size(387, 20)
        Me.lblIvaCobrar.TabIndex = 6
        Me.lblIvaCobrar.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnBuscarIvaCobrar
        '
        Me.btnBuscarIvaCobrar.Location = New System.Drawing.Point(416, 34)
        Me.btnBuscarIvaCobrar.Name = "btnBuscarIvaCobrar"
        Me.btnBuscarIvaCobrar.Size = New System.Drawing.Size(64, 23)
        Me.btnBuscarIvaCobrar.TabIndex = 0
        Me.btnBuscarIvaCobrar.Text = "Buscar"
        Me.btnBuscarIvaCobrar.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(23, 20)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 17)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "IVA por cobrar:"
        Me.Label2.UseCompatibleTextRendering = True
        '
        'lblIvaPagar
        '
        Me.lblIvaPagar.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblIvaPagar.Location = New System.Drawing.Point(23, 75)
        Me.lblIvaPagar.Name = "lblIvaPagar"
        Me.lblIvaPagar.Size = New System.Drawing.Size(387, 20)
        Me.lblIvaPagar.TabIndex = 7
        Me.lblIvaPagar.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnBuscarIvaPagar
        '
        Me.btnBuscarIvaPagar.Location = New System.Drawing.Point(416, 74)
        Me.btnBuscarIvaPagar.Name = "btnBuscarIvaPagar"
        Me.btnBuscarIvaPagar.Size = New System.Drawing.Size(64, 23)
        Me.btnBuscarIvaPagar.TabIndex = 2
        Me.btnBuscarIvaPagar.Text = "Buscar"
        Me.btnBuscarIvaPagar.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(23, 60)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(77, 17)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "IVA por pagar:"
        Me.Label4.UseCompatibleTextRendering = True
        '
        'btnQuitarExento
        '
        Me.btnQuitarExento.Location = New System.Drawing.Point(486, 115)
        Me.btnQuitarExento.Name = "btnQuitarExento"
        Me.btnQuitarExento.Size = New System.Drawing.Size(64, 23)
        Me.btnQuitarExento.TabIndex = 5
        Me.btnQuitarExento.Text = "Quitar"
        Me.btnQuitarExento.UseVisualStyleBackColor = True
        '
        'lblExento
        '
        Me.lblExento.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblExento.Location = New System.Drawing.Point(23, 116)
        Me.lblExento.Name = "lblExento"
        Me.lblExento.Size = New System.Drawing.Size(387, 20)
        Me.lblExento.TabIndex = 13
        Me.lblExento.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnBuscarExento
        '
        Me.btnBuscarExento.Location = New System.Drawing.Point(416, 115)
        Me.btnBuscarExento.Name = "btnBuscarExento"
        Me.btnBuscarExento.Size = New System.Drawing.Size(64, 23)
        Me.btnBuscarExento.TabIndex = 4
        Me.btnBuscarExento.Text = "Buscar"
        Me.btnBuscarExento.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(23, 101)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(43, 17)
        Me.Label7.TabIndex = 14
        Me.Label7.Text = "Exento:"
        Me.Label7.UseCompatibleTextRendering = True
        '
        'btnQuitarIvaPagar
        '
        Me.btnQuitarIvaPagar.Location = New System.Drawing.Point(486, 74)
        Me.btnQuitarIvaPagar.Name = "btnQuitarIvaPagar"
        Me.btnQuitarIvaPagar.Size = New System.Drawing.Size(64, 23)
        Me.btnQuitarIvaPagar.TabIndex = 3
        Me.btnQuitarIvaPagar.Text = "Quitar"
        Me.btnQuitarIvaPagar.UseVisualStyleBackColor = True
        '
        'btnQuitarIvaCobrar
        '
        Me.btnQuitarIvaCobrar.Location = New System.Drawing.Point(486, 34)
        Me.btnQuitarIvaCobrar.Name = "btnQuitarIvaCobrar"
        Me.btnQuitarIvaCobrar.Size = New System.Drawing.Size(64, 23)
        Me.btnQuitarIvaCobrar.TabIndex = 1
        Me.btnQuitarIvaCobrar.Text = "Quitar"
        Me.btnQuitarIvaCobrar.UseVisualStyleBackColor = True
        '
        'btnQuitarInventario
        '
        Me.btnQuitarInventario.Location = New System.Drawing.Point(498, 243)
        Me.btnQuitarInventario.Name = "btnQuitarInventario"
        Me.btnQuitarInventario.Size = New System.Drawing.Size(64, 23)
        Me.btnQuitarInventario.TabIndex = 13
        Me.btnQuitarInventario.Text = "Quitar"
        Me.btnQuitarInventario.UseVisualStyleBackColor = True
        '
        'lblInventario
        '
        Me.lblInventario.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblInventario.Location = New System.Drawing.Point(35, 244)
        Me.lblInventario.Name = "lblInventario"
        Me.lblInventario.Size = New System.Drawing.Size(387, 20)
        Me.lblInventario.TabIndex = 23
        Me.lblInventario.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(35, 228)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(57, 17)
        Me.Label9.TabIndex = 24
        Me.Label9.Text = "Inventario:"
        Me.Label9.UseCompatibleTextRendering = True
        '
        'btnInventario
        '
        Me.btnInventario.Location = New System.Drawing.Point(428, 243)
        Me.btnInventario.Name = "btnInventario"
        Me.btnInventario.Size = New System.Drawing.Size(64, 23)
        Me.btnInventario.TabIndex = 12
        Me.btnInventario.Text = "Buscar"
        Me.btnInventario.UseVisualStyleBackColor = True
        '
        'btnQuitarCuentasPagar
        '
        Me.btnQuitarCuentasPagar.Location = New System.Drawing.Point(498, 202)
        Me.btnQuitarCuentasPagar.Name = "btnQuitarCuentasPagar"
        Me.btnQuitarCuentasPagar.Size = New System.Drawing.Size(64, 23)
        Me.btnQuitarCuentasPagar.TabIndex = 11
        Me.btnQuitarCuentasPagar.Text = "Quitar"
        Me.btnQuitarCuentasPagar.UseVisualStyleBackColor = True
        '
        'btnQuitarCompra
        '
        Me.btnQuitarCompra.Location = New System.Drawing.Point(498, 161)
        Me.btnQuitarCompra.Name = "btnQuitarCompra"
        Me.btnQuitarCompra.Size = New System.Drawing.Size(64, 23)
        Me.btnQuitarCompra.TabIndex = 9
        Me.btnQuitarCompra.Text = "Quitar"
        Me.btnQuitarCompra.UseVisualStyleBackColor = True
        '
        'btnQuitarCuentasCobrar
        '
        Me.btnQuitarCuentasCobrar.Location = New System.Drawing.Point(498, 121)
        Me.btnQuitarCuentasCobrar.Name = "btnQuitarCuentasCobrar"
        Me.btnQuitarCuentasCobrar.Size = New System.Drawing.Size(64, 23)
        Me.btnQuitarCuentasCobrar.TabIndex = 7
        Me.btnQuitarCuentasCobrar.Text = "Quitar"
        Me.btnQuitarCuentasCobrar.UseVisualStyleBackColor = True
        '
        'btnQuitarCaja
        '
        Me.btnQuitarCaja.Location = New System.Drawing.Point(498, 82)
        Me.btnQuitarCaja.Name = "btnQuitarCaja"
        Me.btnQuitarCaja.Size = New System.Drawing.Size(64, 23)
        Me.btnQuitarCaja.TabIndex = 5
        Me.btnQuitarCaja.Text = "Quitar"
        Me.btnQuitarCaja.UseVisualStyleBackColor = True
        '
        'btnQuitarVentas
        '
        Me.btnQuitarVentas.Location = New System.Drawing.Point(498, 42)
        Me.btnQuitarVentas.Name = "btnQuitarVentas"
        Me.btnQuitarVentas.Size = New System.Drawing.Size(64, 23)
        Me.btnQuitarVentas.TabIndex = 1
        Me.btnQuitarVentas.Text = "Quitar"
        Me.btnQuitarVentas.UseVisualStyleBackColor = True
        '
        'lblCaja
        '
        Me.lblCaja.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCaja.Location = New System.Drawing.Point(35, 83)
        Me.lblCaja.Name = "lblCaja"
        Me.lblCaja.Size = New System.Drawing.Size(387, 20)
        Me.lblCaja.TabIndex = 19
        Me.lblCaja.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(35, 68)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(31, 17)
        Me.Label5.TabIndex = 20
        Me.Label5.Text = "Caja:"
        Me.Label5.UseCompatibleTextRendering = True
        '
        'btnCaja
        '
        Me.btnCaja.Location = New System.Drawing.Point(428, 82)
        Me.btnCaja.Name = "btnCaja"
        Me.btnCaja.Size = New System.Drawing.Size(64, 23)
        Me.btnCaja.TabIndex = 4
        Me.btnCaja.Text = "Buscar"
        Me.btnCaja.UseVisualStyleBackColor = True
        '
        'lblCuentasPagar
        '
        Me.lblCuentasPagar.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCuentasPagar.Location = New System.Drawing.Point(35, 203)
        Me.lblCuentasPagar.Name = "lblCuentasPagar"
        Me.lblCuentasPagar.Size = New System.Drawing.Size(387, 20)
        Me.lblCuentasPagar.TabIndex = 16
        Me.lblCuentasPagar.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(35, 188)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(102, 17)
        Me.Label10.TabIndex = 17
        Me.Label10.Text = "Cuentas por Pagar:"
        Me.Label10.UseCompatibleTextRendering = True
        '
        'btnCuentasPagar
        '
        Me.btnCuentasPagar.Location = New System.Drawing.Point(428, 202)
        Me.btnCuentasPagar.Name = "btnCuentasPagar"
        Me.btnCuentasPagar.Size = New System.Drawing.Size(64, 23)
        Me.btnCuentasPagar.TabIndex = 10
        Me.btnCuentasPagar.Text = "Buscar"
        Me.btnCuentasPagar.UseVisualStyleBackColor = True
        '
        'lblCompra
        '
        Me.lblCompra.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCompra.Location = New System.Drawing.Point(35, 162)
        Me.lblCompra.Name = "lblCompra"
        Me.lblCompra.Size = New System.Drawing.Size(387, 20)
        Me.lblCompra.TabIndex = 13
        Me.lblCompra.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(35, 147)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(123, 17)
        Me.Label8.TabIndex = 14
        Me.Label8.Text = "Compra de Mercadería:"
        Me.Label8.UseCompatibleTextRendering = True
        '
        'btnCompra
        '
        Me.btnCompra.Location = New System.Drawing.Point(428, 161)
        Me.btnCompra.Name = "btnCompra"
        Me.btnCompra.Size = New System.Drawing.Size(64, 23)
        Me.btnCompra.TabIndex = 8
        Me.btnCompra.Text = "Buscar"
        Me.btnCompra.UseVisualStyleBackColor = True
        '
        'lblCuentasCobrar
        '
        Me.lblCuentasCobrar.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCuentasCobrar.Location = New System.Drawing.Point(35, 122)
        Me.lblCuentasCobrar.Name = "lblCuentasCobrar"
        Me.lblCuentasCobrar.Size = New System.Drawing.Size(387, 20)
        Me.lblCuentasCobrar.TabIndex = 10
        Me.lblCuentasCobrar.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(35, 108)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(107, 17)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "Cuentas por Cobrar:"
        Me.Label6.UseCompatibleTextRendering = True
        '
        'btnCuentasCobrar
        '
        Me.btnCuentasCobrar.Location = New System.Drawing.Point(428, 121)
        Me.btnCuentasCobrar.Name = "btnCuentasCobrar"
        Me.btnCuentasCobrar.Size = New System.Drawing.Size(64, 23)
        Me.btnCuentasCobrar.TabIndex = 6
        Me.btnCuentasCobrar.Text = "Buscar"
        Me.btnCuentasCobrar.UseVisualStyleBackColor = True
        '
        'lblVentas
        '
        Me.lblVentas.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblVentas.Location = New System.Drawing.Point(35, 43)
        Me.lblVentas.Name = "lblVentas"
        Me.lblVentas.Size = New System.Drawing.Size(387, 20)
        Me.lblVentas.TabIndex = 5
        Me.lblVentas.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(35, 29)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(98, 17)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Ventas Generales:"
        Me.Label3.UseCompatibleTextRendering = True
        '
        'btnVentas
        '
        Me.btnVentas.Location = New System.Drawing.Point(428, 42)
        Me.btnVentas.Name = "btnVentas"
        Me.btnVentas.Size = New System.Drawing.Size(64, 23)
        Me.btnVentas.TabIndex = 0
        Me.btnVentas.Text = "Buscar"
        Me.btnVentas.UseVisualStyleBackColor = True
        '
        'btnQuitarResultados
        '
        Me.btnQuitarResultados.Location = New System.Drawing.Point(486, 160)
        Me.btnQuitarResultados.Name = "btnQuitarResultados"
        Me.btnQuitarResultados.Size = New System.Drawing.Size(64, 23)
        Me.btnQuitarResultados.TabIndex = 1
        Me.btnQuitarResultados.Text = "Quitar"
        Me.btnQuitarResultados.UseVisualStyleBackColor = True
        '
        'lblResultados
        '
        Me.lblResultados.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblResultados.Location = New System.Drawing.Point(23, 161)
        Me.lblResultados.Name = "lblResultados"
        Me.lblResultados.Size = New System.Drawing.Size(387, 20)
        Me.lblResultados.TabIndex = 6
        Me.lblResultados.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(23, 146)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(218, 17)
        Me.Label14.TabIndex = 9
        Me.Label14.Text = "Cuenta de resultados en Balance General:"
        Me.Label14.UseCompatibleTextRendering = True
        '
        'btnBuscarResultados
        '
        Me.btnBuscarResultados.Location = New System.Drawing.Point(416, 160)
        Me.btnBuscarResultados.Name = "btnBuscarResultados"
        Me.btnBuscarResultados.Size = New System.Drawing.Size(64, 23)
        Me.btnBuscarResultados.TabIndex = 0
        Me.btnBuscarResultados.Text = "Buscar"
        Me.btnBuscarResultados.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.tabImpuestos)
        Me.TabControl1.Controls.Add(Me.tabVentasCompras)
        Me.TabControl1.Controls.Add(Me.tabNomina)
        Me.TabControl1.Controls.Add(Me.tabGastosNomina)
        Me.TabControl1.Location = New System.Drawing.Point(12, 12)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(614, 520)
        Me.TabControl1.TabIndex = 0
        '
        'tabImpuestos
        '
        Me.tabImpuestos.Controls.Add(Me.GroupBox6)
        Me.tabImpuestos.Controls.Add(Me.GroupBox5)
        Me.tabImpuestos.Location = New System.Drawing.Point(4, 22)
        Me.tabImpuestos.Name = "tabImpuestos"
        Me.tabImpuestos.Padding = New System.Windows.Forms.Padding(3)
        Me.tabImpuestos.Size = New System.Drawing.Size(606, 494)
        Me.tabImpuestos.TabIndex = 0
        Me.tabImpuestos.Text = "Impuestos y Provisiones"
        Me.tabImpuestos.UseVisualStyleBackColor = True
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.lblIvaCobrar)
        Me.GroupBox6.Controls.Add(Me.lblIvaPagar)
        Me.GroupBox6.Controls.Add(Me.btnQuitarResultados)
        Me.GroupBox6.Controls.Add(Me.btnQuitarIvaCobrar)
        Me.GroupBox6.Controls.Add(Me.btnQuitarExento)
        Me.GroupBox6.Controls.Add(Me.Label2)
        Me.GroupBox6.Controls.Add(Me.lblResultados)
        Me.GroupBox6.Controls.Add(Me.btnQuitarIvaPagar)
        Me.GroupBox6.Controls.Add(Me.Label14)
        Me.GroupBox6.Controls.Add(Me.btnBuscarIvaPagar)
        Me.GroupBox6.Controls.Add(Me.btnBuscarResultados)
        Me.GroupBox6.Controls.Add(Me.btnBuscarIvaCobrar)
        Me.GroupBox6.Controls.Add(Me.lblExento)
        Me.GroupBox6.Controls.Add(Me.btnBuscarExento)
        Me.GroupBox6.Controls.Add(Me.Label4)
        Me.GroupBox6.Controls.Add(Me.Label7)
        Me.GroupBox6.Location = New System.Drawing.Point(14, 21)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(567, 197)
        Me.GroupBox6.TabIndex = 0
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Impuestos"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.btnQuitarProvisionesAguinaldo)
        Me.GroupBox5.Controls.Add(Me.lblProvisionesAguinaldo)
        Me.GroupBox5.Controls.Add(Me.Label23)
        Me.GroupBox5.Controls.Add(Me.btnProvisionesAguinaldo)
        Me.GroupBox5.Controls.Add(Me.btnQuitarProvisionPasivoLaboral)
        Me.GroupBox5.Controls.Add(Me.lblProvisionPasivoLaboral)
        Me.GroupBox5.Controls.Add(Me.Label31)
        Me.GroupBox5.Controls.Add(Me.btnProvisionPasivoLaboral)
        Me.GroupBox5.Controls.Add(Me.btnQuitarProvisionesBono14)
        Me.GroupBox5.Controls.Add(Me.lblProvisionesBono14)
        Me.GroupBox5.Controls.Add(Me.Label27)
        Me.GroupBox5.Controls.Add(Me.btnProvisionesBono14)
        Me.GroupBox5.Controls.Add(Me.btnQuitarCuotasPatronalesPorPagar)
        Me.GroupBox5.Controls.Add(Me.lblCuotasPatronalesPorPagar)
        Me.GroupBox5.Controls.Add(Me.Label19)
        Me.GroupBox5.Controls.Add(Me.btnCuotasPatronalesPorPagar)
        Me.GroupBox5.Controls.Add(Me.btnQuitarSueldosPorPagar)
        Me.GroupBox5.Controls.Add(Me.lblSueldosPorPagar)
        Me.GroupBox5.Controls.Add(Me.Label15)
        Me.GroupBox5.Controls.Add(Me.btnSueldosPorPagar)
        Me.GroupBox5.Location = New System.Drawing.Point(14, 230)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(567, 242)
        Me.GroupBox5.TabIndex = 1
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Provisiones y nómina por pagar"
        '
        'btnQuitarProvisionesAguinaldo
        '
        Me.btnQuitarProvisionesAguinaldo.Location = New System.Drawing.Point(480, 159)
        Me.btnQuitarProvisionesAguinaldo.Name = "btnQuitarProvisionesAguinaldo"
        Me.btnQuitarProvisionesAguinaldo.Size = New System.Drawing.Size(64, 23)
        Me.btnQuitarProvisionesAguinaldo.TabIndex = 49
        Me.btnQuitarProvisionesAguinaldo.Text = "Quitar"
        Me.btnQuitarProvisionesAguinaldo.UseVisualStyleBackColor = True
        '
        'lblProvisionesAguinaldo
        '
        Me.lblProvisionesAguinaldo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblProvisionesAguinaldo.Location = New System.Drawing.Point(17, 160)
        Me.lblProvisionesAguinaldo.Name = "lblProvisionesAguinaldo"
        Me.lblProvisionesAguinaldo.Size = New System.Drawing.Size(387, 20)
        Me.lblProvisionesAguinaldo.TabIndex = 47
        Me.lblProvisionesAguinaldo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(17, 145)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(125, 17)
        Me.Label23.TabIndex = 50
        Me.Label23.Text = "Aguinaldo provisionado:"
        Me.Label23.UseCompatibleTextRendering = True
        '
        'btnProvisionesAguinaldo
        '
        Me.btnProvisionesAguinaldo.Location = New System.Drawing.Point(410, 159)
        Me.btnProvisionesAguinaldo.Name = "btnProvisionesAguinaldo"
        Me.btnProvisionesAguinaldo.Size = New System.Drawing.Size(64, 23)
        Me.btnProvisionesAguinaldo.TabIndex = 48
        Me.btnProvisionesAguinaldo.Text = "Buscar"
        Me.btnProvisionesAguinaldo.UseVisualStyleBackColor = True
        '
        'btnQuitarProvisionPasivoLaboral
        '
        Me.btnQuitarProvisionPasivoLaboral.Location = New System.Drawing.Point(480, 199)
        Me.btnQuitarProvisionPasivoLaboral.Name = "btnQuitarProvisionPasivoLaboral"
        Me.btnQuitarProvisionPasivoLaboral.Size = New System.Drawing.Size(64, 23)
        Me.btnQuitarProvisionPasivoLaboral.TabIndex = 11
        Me.btnQuitarProvisionPasivoLaboral.Text = "Quitar"
        Me.btnQuitarProvisionPasivoLaboral.UseVisualStyleBackColor = True
        '
        'lblProvisionPasivoLaboral
        '
        Me.lblProvisionPasivoLaboral.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblProvisionPasivoLaboral.Location = New System.Drawing.Point(17, 200)
        Me.lblProvisionPasivoLaboral.Name = "lblProvisionPasivoLaboral"
        Me.lblProvisionPasivoLaboral.Size = New System.Drawing.Size(387, 20)
        Me.lblProvisionPasivoLaboral.TabIndex = 9
        Me.lblProvisionPasivoLaboral.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(17, 185)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(146, 17)
        Me.Label31.TabIndex = 46
        Me.Label31.Text = "Pasivo laboral provisionado:"
        Me.Label31.UseCompatibleTextRendering = True
        '
        'btnProvisionPasivoLaboral
        '
        Me.btnProvisionPasivoLaboral.Location = New System.Drawing.Point(410, 199)
        Me.btnProvisionPasivoLaboral.Name = "btnProvisionPasivoLaboral"
        Me.btnProvisionPasivoLaboral.Size = New System.Drawing.Size(64, 23)
        Me.btnProvisionPasivoLaboral.TabIndex = 10
        Me.btnProvisionPasivoLaboral.Text = "Buscar"
        Me.btnProvisionPasivoLaboral.UseVisualStyleBackColor = True
        '
        'btnQuitarProvisionesBono14
        '
        Me.btnQuitarProvisionesBono14.Location = New System.Drawing.Point(480, 118)
        Me.btnQuitarProvisionesBono14.Name = "btnQuitarProvisionesBono14"
        Me.btnQuitarProvisionesBono14.Size = New System.Drawing.Size(64, 23)
        Me.btnQuitarProvisionesBono14.TabIndex = 8
        Me.btnQuitarProvisionesBono14.Text = "Quitar"
        Me.btnQuitarProvisionesBono14.UseVisualStyleBackColor = True
        '
        'lblProvisionesBono14
        '
        Me.lblProvisionesBono14.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblProvisionesBono14.Location = New System.Drawing.Point(17, 119)
        Me.lblProvisionesBono14.Name = "lblProvisionesBono14"
        Me.lblProvisionesBono14.Size = New System.Drawing.Size(387, 20)
        Me.lblProvisionesBono14.TabIndex = 6
        Me.lblProvisionesBono14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(17, 104)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(117, 17)
        Me.Label27.TabIndex = 42
        Me.Label27.Text = "Bono 14 provisionado:"
        Me.Label27.UseCompatibleTextRendering = True
        '
        'btnProvisionesBono14
        '
        Me.btnProvisionesBono14.Location = New System.Drawing.Point(410, 118)
        Me.btnProvisionesBono14.Name = "btnProvisionesBono14"
        Me.btnProvisionesBono14.Size = New System.Drawing.Size(64, 23)
        Me.btnProvisionesBono14.TabIndex = 7
        Me.btnProvisionesBono14.Text = "Buscar"
        Me.btnProvisionesBono14.UseVisualStyleBackColor = True
        '
        'btnQuitarCuotasPatronalesPorPagar
        '
        Me.btnQuitarCuotasPatronalesPorPagar.Location = New System.Drawing.Point(480, 81)
        Me.btnQuitarCuotasPatronalesPorPagar.Name = "btnQuitarCuotasPatronalesPorPagar"
        Me.btnQuitarCuotasPatronalesPorPagar.Size = New System.Drawing.Size(64, 23)
        Me.btnQuitarCuotasPatronalesPorPagar.TabIndex = 5
        Me.btnQuitarCuotasPatronalesPorPagar.Text = "Quitar"
        Me.btnQuitarCuotasPatronalesPorPagar.UseVisualStyleBackColor = True
        '
        'lblCuotasPatronalesPorPagar
        '
        Me.lblCuotasPatronalesPorPagar.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCuotasPatronalesPorPagar.Location = New System.Drawing.Point(17, 82)
        Me.lblCuotasPatronalesPorPagar.Name = "lblCuotasPatronalesPorPagar"
        Me.lblCuotasPatronalesPorPagar.Size = New System.Drawing.Size(387, 20)
        Me.lblCuotasPatronalesPorPagar.TabIndex = 3
        Me.lblCuotasPatronalesPorPagar.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(17, 67)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(151, 17)
        Me.Label19.TabIndex = 38
        Me.Label19.Text = "Cuotas patronales por pagar:"
        Me.Label19.UseCompatibleTextRendering = True
        '
        'btnCuotasPatronalesPorPagar
        '
        Me.btnCuotasPatronalesPorPagar.Location = New System.Drawing.Point(410, 81)
        Me.btnCuotasPatronalesPorPagar.Name = "btnCuotasPatronalesPorPagar"
        Me.btnCuotasPatronalesPorPagar.Size = New System.Drawing.Size(64, 23)
        Me.btnCuotasPatronalesPorPagar.TabIndex = 4
        Me.btnCuotasPatronalesPorPagar.Text = "Buscar"
        Me.btnCuotasPatronalesPorPagar.UseVisualStyleBackColor = True
        '
        'btnQuitarSueldosPorPagar
        '
        Me.btnQuitarSueldosPorPagar.Location = New System.Drawing.Point(480, 43)
        Me.btnQuitarSueldosPorPagar.Name = "btnQuitarSueldosPorPagar"
        Me.btnQuitarSueldosPorPagar.Size = New System.Drawing.Size(64, 23)
        Me.btnQuitarSueldosPorPagar.TabIndex = 2
        Me.btnQuitarSueldosPorPagar.Text = "Quitar"
        Me.btnQuitarSueldosPorPagar.UseVisualStyleBackColor = True
        '
        'lblSueldosPorPagar
        '
        Me.lblSueldosPorPagar.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSueldosPorPagar.Location = New System.Drawing.Point(17, 44)
        Me.lblSueldosPorPagar.Name = "lblSueldosPorPagar"
        Me.lblSueldosPorPagar.Size = New System.Drawing.Size(387, 20)
        Me.lblSueldosPorPagar.TabIndex = 0
        Me.lblSueldosPorPagar.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(17, 29)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(101, 17)
        Me.Label15.TabIndex = 34
        Me.Label15.Text = "Sueldos por Pagar:"
        Me.Label15.UseCompatibleTextRendering = True
        '
        'btnSueldosPorPagar
        '
        Me.btnSueldosPorPagar.Location = New System.Drawing.Point(410, 43)
        Me.btnSueldosPorPagar.Name = "btnSueldosPorPagar"
        Me.btnSueldosPorPagar.Size = New System.Drawing.Size(64, 23)
        Me.btnSueldosPorPagar.TabIndex = 1
        Me.btnSueldosPorPagar.Text = "Buscar"
        Me.btnSueldosPorPagar.UseVisualStyleBackColor = True
        '
        'tabVentasCompras
        '
        Me.tabVentasCompras.Controls.Add(Me.btnQuitarInventario)
        Me.tabVentasCompras.Controls.Add(Me.lblVentas)
        Me.tabVentasCompras.Controls.Add(Me.lblInventario)
        Me.tabVentasCompras.Controls.Add(Me.btnVentas)
        Me.tabVentasCompras.Controls.Add(Me.Label9)
        Me.tabVentasCompras.Controls.Add(Me.Label3)
        Me.tabVentasCompras.Controls.Add(Me.btnInventario)
        Me.tabVentasCompras.Controls.Add(Me.btnCuentasCobrar)
        Me.tabVentasCompras.Controls.Add(Me.btnQuitarCuentasPagar)
        Me.tabVentasCompras.Controls.Add(Me.btnQuitarCompra)
        Me.tabVentasCompras.Controls.Add(Me.lblCuentasCobrar)
        Me.tabVentasCompras.Controls.Add(Me.btnQuitarCuentasCobrar)
        Me.tabVentasCompras.Controls.Add(Me.btnCompra)
        Me.tabVentasCompras.Controls.Add(Me.btnQuitarCaja)
        Me.tabVentasCompras.Controls.Add(Me.btnQuitarVentas)
        Me.tabVentasCompras.Controls.Add(Me.lblCompra)
        Me.tabVentasCompras.Controls.Add(Me.lblCaja)
        Me.tabVentasCompras.Controls.Add(Me.btnCuentasPagar)
        Me.tabVentasCompras.Controls.Add(Me.Label5)
        Me.tabVentasCompras.Controls.Add(Me.btnCaja)
        Me.tabVentasCompras.Controls.Add(Me.lblCuentasPagar)
        Me.tabVentasCompras.Controls.Add(Me.Label10)
        Me.tabVentasCompras.Controls.Add(Me.Label6)
        Me.tabVentasCompras.Controls.Add(Me.Label8)
        Me.tabVentasCompras.Location = New System.Drawing.Point(4, 22)
        Me.tabVentasCompras.Name = "tabVentasCompras"
        Me.tabVentasCompras.Padding = New System.Windows.Forms.Padding(3)
        Me.tabVentasCompras.Size = New System.Drawing.Size(606, 494)
        Me.tabVentasCompras.TabIndex = 1
        Me.tabVentasCompras.Text = "Ventas y Compras"
        Me.tabVentasCompras.UseVisualStyleBackColor = True
        '
        'tabNomina
        '
        Me.tabNomina.Controls.Add(Me.GroupBox2)
        Me.tabNomina.Controls.Add(Me.GroupBox1)
        Me.tabNomina.Location = New System.Drawing.Point(4, 22)
        Me.tabNomina.Name = "tabNomina"
        Me.tabNomina.Size = New System.Drawing.Size(606, 494)
        Me.tabNomina.TabIndex = 2
        Me.tabNomina.Text = "Percepciones y Deducciones Nómina"
        Me.tabNomina.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.lblOtrosDescuentos)
        Me.GroupBox2.Controls.Add(Me.btnOtrosDescuentos)
        Me.GroupBox2.Controls.Add(Me.Label28)
        Me.GroupBox2.Controls.Add(Me.btnQuitarOtrosDescuentos)
        Me.GroupBox2.Controls.Add(Me.lblDescuentos)
        Me.GroupBox2.Controls.Add(Me.btnDescuentos)
        Me.GroupBox2.Controls.Add(Me.Label30)
        Me.GroupBox2.Controls.Add(Me.btnQuitarDescuentos)
        Me.GroupBox2.Location = New System.Drawing.Point(15, 356)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(567, 122)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Deducciones"
        '
        'lblOtrosDescuentos
        '
        Me.lblOtrosDescuentos.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblOtrosDescuentos.Location = New System.Drawing.Point(21, 83)
        Me.lblOtrosDescuentos.Name = "lblOtrosDescuentos"
        Me.lblOtrosDescuentos.Size = New System.Drawing.Size(387, 20)
        Me.lblOtrosDescuentos.TabIndex = 3
        Me.lblOtrosDescuentos.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnOtrosDescuentos
        '
        Me.btnOtrosDescuentos.Location = New System.Drawing.Point(414, 82)
        Me.btnOtrosDescuentos.Name = "btnOtrosDescuentos"
        Me.btnOtrosDescuentos.Size = New System.Drawing.Size(64, 23)
        Me.btnOtrosDescuentos.TabIndex = 4
        Me.btnOtrosDescuentos.Text = "Buscar"
        Me.btnOtrosDescuentos.UseVisualStyleBackColor = True
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(21, 68)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(96, 17)
        Me.Label28.TabIndex = 56
        Me.Label28.Text = "Otros descuentos:"
        Me.Label28.UseCompatibleTextRendering = True
        '
        'btnQuitarOtrosDescuentos
        '
        Me.btnQuitarOtrosDescuentos.Location = New System.Drawing.Point(484, 82)
        Me.btnQuitarOtrosDescuentos.Name = "btnQuitarOtrosDescuentos"
        Me.btnQuitarOtrosDescuentos.Size = New System.Drawing.Size(64, 23)
        Me.btnQuitarOtrosDescuentos.TabIndex = 5
        Me.btnQuitarOtrosDescuentos.Text = "Quitar"
        Me.btnQuitarOtrosDescuentos.UseVisualStyleBackColor = True
        '
        'lblDescuentos
        '
        Me.lblDescuentos.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDescuentos.Location = New System.Drawing.Point(21, 41)
        Me.lblDescuentos.Name = "lblDescuentos"
        Me.lblDescuentos.Size = New System.Drawing.Size(387, 20)
        Me.lblDescuentos.TabIndex = 0
        Me.lblDescuentos.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnDescuentos
        '
        Me.btnDescuentos.Location = New System.Drawing.Point(414, 40)
        Me.btnDescuentos.Name = "btnDescuentos"
        Me.btnDescuentos.Size = New System.Drawing.Size(64, 23)
        Me.btnDescuentos.TabIndex = 1
        Me.btnDescuentos.Text = "Buscar"
        Me.btnDescuentos.UseVisualStyleBackColor = True
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(21, 26)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(67, 17)
        Me.Label30.TabIndex = 52
        Me.Label30.Text = "Descuentos:"
        Me.Label30.UseCompatibleTextRendering = True
        '
        'btnQuitarDescuentos
        '
        Me.btnQuitarDescuentos.Location = New System.Drawing.Point(484, 40)
        Me.btnQuitarDescuentos.Name = "btnQuitarDescuentos"
        Me.btnQuitarDescuentos.Size = New System.Drawing.Size(64, 23)
        Me.btnQuitarDescuentos.TabIndex = 2
        Me.btnQuitarDescuentos.Text = "Quitar"
        Me.btnQuitarDescuentos.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblOtrosIngresos)
        Me.GroupBox1.Controls.Add(Me.btnOtrosIngresos)
        Me.GroupBox1.Controls.Add(Me.Label26)
        Me.GroupBox1.Controls.Add(Me.btnQuitarOtrosIngresos)
        Me.GroupBox1.Controls.Add(Me.lblBono14)
        Me.GroupBox1.Controls.Add(Me.btnBono14)
        Me.GroupBox1.Controls.Add(Me.Label24)
        Me.GroupBox1.Controls.Add(Me.btnQuitarBono14)
        Me.GroupBox1.Controls.Add(Me.lblAguinaldo)
        Me.GroupBox1.Controls.Add(Me.btnAguinaldo)
        Me.GroupBox1.Controls.Add(Me.Label22)
        Me.GroupBox1.Controls.Add(Me.btnQuitarAguinaldo)
        Me.GroupBox1.Controls.Add(Me.lblHorasDobles)
        Me.GroupBox1.Controls.Add(Me.btnHorasDobles)
        Me.GroupBox1.Controls.Add(Me.Label20)
        Me.GroupBox1.Controls.Add(Me.btnQuitarHorasDobles)
        Me.GroupBox1.Controls.Add(Me.lblHorasExtra)
        Me.GroupBox1.Controls.Add(Me.btnHorasExtra)
        Me.GroupBox1.Controls.Add(Me.Label18)
        Me.GroupBox1.Controls.Add(Me.btnQuitarHorasExtra)
        Me.GroupBox1.Controls.Add(Me.lblComisiones)
        Me.GroupBox1.Controls.Add(Me.btnComisiones)
        Me.GroupBox1.Controls.Add(Me.Label16)
        Me.GroupBox1.Controls.Add(Me.btnQuitarComisiones)
        Me.GroupBox1.Controls.Add(Me.lblBonificaciones)
        Me.GroupBox1.Controls.Add(Me.btnBonificaciones)
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Controls.Add(Me.btnQuitarBonificaciones)
        Me.GroupBox1.Controls.Add(Me.lblSueldos)
        Me.GroupBox1.Controls.Add(Me.btnSueldos)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Controls.Add(Me.btnQuitarSueldos)
        Me.GroupBox1.Location = New System.Drawing.Point(15, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(569, 338)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Percepciones"
        '
        'lblOtrosIngresos
        '
        Me.lblOtrosIngresos.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblOtrosIngresos.Location = New System.Drawing.Point(21, 227)
        Me.lblOtrosIngresos.Name = "lblOtrosIngresos"
        Me.lblOtrosIngresos.Size = New System.Drawing.Size(387, 20)
        Me.lblOtrosIngresos.TabIndex = 15
        Me.lblOtrosIngresos.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnOtrosIngresos
        '
        Me.btnOtrosIngresos.Location = New System.Drawing.Point(414, 226)
        Me.btnOtrosIngresos.Name = "btnOtrosIngresos"
        Me.btnOtrosIngresos.Size = New System.Drawing.Size(64, 23)
        Me.btnOtrosIngresos.TabIndex = 16
        Me.btnOtrosIngresos.Text = "Buscar"
        Me.btnOtrosIngresos.UseVisualStyleBackColor = True
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(21, 210)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(81, 17)
        Me.Label26.TabIndex = 72
        Me.Label26.Text = "Otros ingresos:"
        Me.Label26.UseCompatibleTextRendering = True
        '
        'btnQuitarOtrosIngresos
        '
        Me.btnQuitarOtrosIngresos.Location = New System.Drawing.Point(484, 226)
        Me.btnQuitarOtrosIngresos.Name = "btnQuitarOtrosIngresos"
        Me.btnQuitarOtrosIngresos.Size = New System.Drawing.Size(64, 23)
        Me.btnQuitarOtrosIngresos.TabIndex = 17
        Me.btnQuitarOtrosIngresos.Text = "Quitar"
        Me.btnQuitarOtrosIngresos.UseVisualStyleBackColor = True
        '
        'lblBono14
        '
        Me.lblBono14.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblBono14.Location = New System.Drawing.Point(21, 301)
        Me.lblBono14.Name = "lblBono14"
        Me.lblBono14.Size = New System.Drawing.Size(387, 20)
        Me.lblBono14.TabIndex = 21
        Me.lblBono14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnBono14
        '
        Me.btnBono14.Location = New System.Drawing.Point(414, 300)
        Me.btnBono14.Name = "btnBono14"
        Me.btnBono14.Size = New System.Drawing.Size(64, 23)
        Me.btnBono14.TabIndex = 22
        Me.btnBono14.Text = "Buscar"
        Me.btnBono14.UseVisualStyleBackColor = True
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(21, 286)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(49, 17)
        Me.Label24.TabIndex = 68
        Me.Label24.Text = "Bono 14:"
        Me.Label24.UseCompatibleTextRendering = True
        '
        'btnQuitarBono14
        '
        Me.btnQuitarBono14.Location = New System.Drawing.Point(484, 300)
        Me.btnQuitarBono14.Name = "btnQuitarBono14"
        Me.btnQuitarBono14.Size = New System.Drawing.Size(64, 23)
        Me.btnQuitarBono14.TabIndex = 23
        Me.btnQuitarBono14.Text = "Quitar"
        Me.btnQuitarBono14.UseVisualStyleBackColor = True
        '
        'lblAguinaldo
        '
        Me.lblAguinaldo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblAguinaldo.Location = New System.Drawing.Point(21, 264)
        Me.lblAguinaldo.Name = "lblAguinaldo"
        Me.lblAguinaldo.Size = New System.Drawing.Size(387, 20)
        Me.lblAguinaldo.TabIndex = 18
        Me.lblAguinaldo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnAguinaldo
        '
        Me.btnAguinaldo.Location = New System.Drawing.Point(414, 263)
        Me.btnAguinaldo.Name = "btnAguinaldo"
        Me.btnAguinaldo.Size = New System.Drawing.Size(64, 23)
        Me.btnAguinaldo.TabIndex = 19
        Me.btnAguinaldo.Text = "Buscar"
        Me.btnAguinaldo.UseVisualStyleBackColor = True
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(21, 247)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(58, 17)
        Me.Label22.TabIndex = 64
        Me.Label22.Text = "Aguinaldo:"
        Me.Label22.UseCompatibleTextRendering = True
        '
        'btnQuitarAguinaldo
        '
        Me.btnQuitarAguinaldo.Location = New System.Drawing.Point(484, 263)
        Me.btnQuitarAguinaldo.Name = "btnQuitarAguinaldo"
        Me.btnQuitarAguinaldo.Size = New System.Drawing.Size(64, 23)
        Me.btnQuitarAguinaldo.TabIndex = 20
        Me.btnQuitarAguinaldo.Text = "Quitar"
        Me.btnQuitarAguinaldo.UseVisualStyleBackColor = True
        '
        'lblHorasDobles
        '
        Me.lblHorasDobles.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHorasDobles.Location = New System.Drawing.Point(21, 190)
        Me.lblHorasDobles.Name = "lblHorasDobles"
        Me.lblHorasDobles.Size = New System.Drawing.Size(387, 20)
        Me.lblHorasDobles.TabIndex = 12
        Me.lblHorasDobles.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnHorasDobles
        '
        Me.btnHorasDobles.Location = New System.Drawing.Point(414, 189)
        Me.btnHorasDobles.Name = "btnHorasDobles"
        Me.btnHorasDobles.Size = New System.Drawing.Size(64, 23)
        Me.btnHorasDobles.TabIndex = 13
        Me.btnHorasDobles.Text = "Buscar"
        Me.btnHorasDobles.UseVisualStyleBackColor = True
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(21, 173)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(76, 17)
        Me.Label20.TabIndex = 60
        Me.Label20.Text = "Horas Dobles:"
        Me.Label20.UseCompatibleTextRendering = True
        '
        'btnQuitarHorasDobles
        '
        Me.btnQuitarHorasDobles.Location = New System.Drawing.Point(484, 189)
        Me.btnQuitarHorasDobles.Name = "btnQuitarHorasDobles"
        Me.btnQuitarHorasDobles.Size = New System.Drawing.Size(64, 23)
        Me.btnQuitarHorasDobles.TabIndex = 14
        Me.btnQuitarHorasDobles.Text = "Quitar"
        Me.btnQuitarHorasDobles.UseVisualStyleBackColor = True
        '
        'lblHorasExtra
        '
        Me.lblHorasExtra.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHorasExtra.Location = New System.Drawing.Point(21, 153)
        Me.lblHorasExtra.Name = "lblHorasExtra"
        Me.lblHorasExtra.Size = New System.Drawing.Size(387, 20)
        Me.lblHorasExtra.TabIndex = 9
        Me.lblHorasExtra.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnHorasExtra
        '
        Me.btnHorasExtra.Location = New System.Drawing.Point(414, 152)
        Me.btnHorasExtra.Name = "btnHorasExtra"
        Me.btnHorasExtra.Size = New System.Drawing.Size(64, 23)
        Me.btnHorasExtra.TabIndex = 10
        Me.btnHorasExtra.Text = "Buscar"
        Me.btnHorasExtra.UseVisualStyleBackColor = True
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(21, 136)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(67, 17)
        Me.Label18.TabIndex = 56
        Me.Label18.Text = "Horas Extra:"
        Me.Label18.UseCompatibleTextRendering = True
        '
        'btnQuitarHorasExtra
        '
        Me.btnQuitarHorasExtra.Location = New System.Drawing.Point(484, 152)
        Me.btnQuitarHorasExtra.Name = "btnQuitarHorasExtra"
        Me.btnQuitarHorasExtra.Size = New System.Drawing.Size(64, 23)
        Me.btnQuitarHorasExtra.TabIndex = 11
        Me.btnQuitarHorasExtra.Text = "Quitar"
        Me.btnQuitarHorasExtra.UseVisualStyleBackColor = True
        '
        'lblComisiones
        '
        Me.lblComisiones.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblComisiones.Location = New System.Drawing.Point(21, 116)
        Me.lblComisiones.Name = "lblComisiones"
        Me.lblComisiones.Size = New System.Drawing.Size(387, 20)
        Me.lblComisiones.TabIndex = 6
        Me.lblComisiones.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnComisiones
        '
        Me.btnComisiones.Location = New System.Drawing.Point(414, 115)
        Me.btnComisiones.Name = "btnComisiones"
        Me.btnComisiones.Size = New System.Drawing.Size(64, 23)
        Me.btnComisiones.TabIndex = 7
        Me.btnComisiones.Text = "Buscar"
        Me.btnComisiones.UseVisualStyleBackColor = True
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(21, 99)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(67, 17)
        Me.Label16.TabIndex = 52
        Me.Label16.Text = "Comisiones:"
        Me.Label16.UseCompatibleTextRendering = True
        '
        'btnQuitarComisiones
        '
        Me.btnQuitarComisiones.Location = New System.Drawing.Point(484, 115)
        Me.btnQuitarComisiones.Name = "btnQuitarComisiones"
        Me.btnQuitarComisiones.Size = New System.Drawing.Size(64, 23)
        Me.btnQuitarComisiones.TabIndex = 8
        Me.btnQuitarComisiones.Text = "Quitar"
        Me.btnQuitarComisiones.UseVisualStyleBackColor = True
        '
        'lblBonificaciones
        '
        Me.lblBonificaciones.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblBonificaciones.Location = New System.Drawing.Point(21, 79)
        Me.lblBonificaciones.Name = "lblBonificaciones"
        Me.lblBonificaciones.Size = New System.Drawing.Size(387, 20)
        Me.lblBonificaciones.TabIndex = 3
        Me.lblBonificaciones.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnBonificaciones
        '
        Me.btnBonificaciones.Location = New System.Drawing.Point(414, 78)
        Me.btnBonificaciones.Name = "btnBonificaciones"
        Me.btnBonificaciones.Size = New System.Drawing.Size(64, 23)
        Me.btnBonificaciones.TabIndex = 4
        Me.btnBonificaciones.Text = "Buscar"
        Me.btnBonificaciones.UseVisualStyleBackColor = True
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(21, 62)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(69, 17)
        Me.Label13.TabIndex = 48
        Me.Label13.Text = "Bonificación:"
        Me.Label13.UseCompatibleTextRendering = True
        '
        'btnQuitarBonificaciones
        '
        Me.btnQuitarBonificaciones.Location = New System.Drawing.Point(484, 78)
        Me.btnQuitarBonificaciones.Name = "btnQuitarBonificaciones"
        Me.btnQuitarBonificaciones.Size = New System.Drawing.Size(64, 23)
        Me.btnQuitarBonificaciones.TabIndex = 5
        Me.btnQuitarBonificaciones.Text = "Quitar"
        Me.btnQuitarBonificaciones.UseVisualStyleBackColor = True
        '
        'lblSueldos
        '
        Me.lblSueldos.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSueldos.Location = New System.Drawing.Point(21, 42)
        Me.lblSueldos.Name = "lblSueldos"
        Me.lblSueldos.Size = New System.Drawing.Size(387, 20)
        Me.lblSueldos.TabIndex = 0
        Me.lblSueldos.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnSueldos
        '
        Me.btnSueldos.Location = New System.Drawing.Point(414, 41)
        Me.btnSueldos.Name = "btnSueldos"
        Me.btnSueldos.Size = New System.Drawing.Size(64, 23)
        Me.btnSueldos.TabIndex = 1
        Me.btnSueldos.Text = "Buscar"
        Me.btnSueldos.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(21, 25)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(43, 17)
        Me.Label12.TabIndex = 44
        Me.Label12.Text = "Sueldo:"
        Me.Label12.UseCompatibleTextRendering = True
        '
        'btnQuitarSueldos
        '
        Me.btnQuitarSueldos.Location = New System.Drawing.Point(484, 41)
        Me.btnQuitarSueldos.Name = "btnQuitarSueldos"
        Me.btnQuitarSueldos.Size = New System.Drawing.Size(64, 23)
        Me.btnQuitarSueldos.TabIndex = 2
        Me.btnQuitarSueldos.Text = "Quitar"
        Me.btnQuitarSueldos.UseVisualStyleBackColor = True
        '
        'tabGastosNomina
        '
        Me.tabGastosNomina.Controls.Add(Me.GroupBox4)
        Me.tabGastosNomina.Controls.Add(Me.GroupBox3)
        Me.tabGastosNomina.Location = New System.Drawing.Point(4, 22)
        Me.tabGastosNomina.Name = "tabGastosNomina"
        Me.tabGastosNomina.Size = New System.Drawing.Size(606, 494)
        Me.tabGastosNomina.TabIndex = 3
        Me.tabGastosNomina.Text = "Retenciones y Gastos Nómina"
        Me.tabGastosNomina.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.lblProvisionBono14)
        Me.GroupBox4.Controls.Add(Me.btnProvisionBono14)
        Me.GroupBox4.Controls.Add(Me.Label25)
        Me.GroupBox4.Controls.Add(Me.btnQuitarProvisionBono14)
        Me.GroupBox4.Controls.Add(Me.lblOtrosGastos)
        Me.GroupBox4.Controls.Add(Me.btnOtrosGastos)
        Me.GroupBox4.Controls.Add(Me.Label32)
        Me.GroupBox4.Controls.Add(Me.btnQuitarOtrosGastos)
        Me.GroupBox4.Controls.Add(Me.lblProvisionAguinaldo)
        Me.GroupBox4.Controls.Add(Me.btnProvisionAguinaldo)
        Me.GroupBox4.Controls.Add(Me.Label34)
        Me.GroupBox4.Controls.Add(Me.btnQuitarProvisionAguinaldo)
        Me.GroupBox4.Controls.Add(Me.lblPasivoLaboral)
        Me.GroupBox4.Controls.Add(Me.btnPasivoLaboral)
        Me.GroupBox4.Controls.Add(Me.Label36)
        Me.GroupBox4.Controls.Add(Me.btnQuitarPasivoLaboral)
        Me.GroupBox4.Controls.Add(Me.lblIntecap)
        Me.GroupBox4.Controls.Add(Me.btnIntecap)
        Me.GroupBox4.Controls.Add(Me.Label38)
        Me.GroupBox4.Controls.Add(Me.btnQuitarIntecap)
        Me.GroupBox4.Controls.Add(Me.lblIrtra)
        Me.GroupBox4.Controls.Add(Me.btnIrtra)
        Me.GroupBox4.Controls.Add(Me.Label40)
        Me.GroupBox4.Controls.Add(Me.btnQuitarIrtra)
        Me.GroupBox4.Controls.Add(Me.lblIgssPatronal)
        Me.GroupBox4.Controls.Add(Me.btnIgssPatronal)
        Me.GroupBox4.Controls.Add(Me.Label42)
        Me.GroupBox4.Controls.Add(Me.btnQuitarIgssPatronal)
        Me.GroupBox4.Location = New System.Drawing.Point(11, 177)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(569, 305)
        Me.GroupBox4.TabIndex = 1
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Gastos"
        '
        'lblProvisionBono14
        '
        Me.lblProvisionBono14.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblProvisionBono14.Location = New System.Drawing.Point(21, 227)
        Me.lblProvisionBono14.Name = "lblProvisionBono14"
        Me.lblProvisionBono14.Size = New System.Drawing.Size(387, 20)
        Me.lblProvisionBono14.TabIndex = 15
        Me.lblProvisionBono14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnProvisionBono14
        '
        Me.btnProvisionBono14.Location = New System.Drawing.Point(414, 226)
        Me.btnProvisionBono14.Name = "btnProvisionBono14"
        Me.btnProvisionBono14.Size = New System.Drawing.Size(64, 23)
        Me.btnProvisionBono14.TabIndex = 16
        Me.btnProvisionBono14.Text = "Buscar"
        Me.btnProvisionBono14.UseVisualStyleBackColor = True
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(21, 210)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(99, 17)
        Me.Label25.TabIndex = 72
        Me.Label25.Text = "Provisión Bono 14:"
        Me.Label25.UseCompatibleTextRendering = True
        '
        'btnQuitarProvisionBono14
        '
        Me.btnQuitarProvisionBono14.Location = New System.Drawing.Point(484, 226)
        Me.btnQuitarProvisionBono14.Name = "btnQuitarProvisionBono14"
        Me.btnQuitarProvisionBono14.Size = New System.Drawing.Size(64, 23)
        Me.btnQuitarProvisionBono14.TabIndex = 17
        Me.btnQuitarProvisionBono14.Text = "Quitar"
        Me.btnQuitarProvisionBono14.UseVisualStyleBackColor = True
        '
        'lblOtrosGastos
        '
        Me.lblOtrosGastos.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblOtrosGastos.Location = New System.Drawing.Point(21, 264)
        Me.lblOtrosGastos.Name = "lblOtrosGastos"
        Me.lblOtrosGastos.Size = New System.Drawing.Size(387, 20)
        Me.lblOtrosGastos.TabIndex = 18
        Me.lblOtrosGastos.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnOtrosGastos
        '
        Me.btnOtrosGastos.Location = New System.Drawing.Point(414, 263)
        Me.btnOtrosGastos.Name = "btnOtrosGastos"
        Me.btnOtrosGastos.Size = New System.Drawing.Size(64, 23)
        Me.btnOtrosGastos.TabIndex = 19
        Me.btnOtrosGastos.Text = "Buscar"
        Me.btnOtrosGastos.UseVisualStyleBackColor = True
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(21, 247)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(71, 17)
        Me.Label32.TabIndex = 64
        Me.Label32.Text = "Otros gastos:"
        Me.Label32.UseCompatibleTextRendering = True
        '
        'btnQuitarOtrosGastos
        '
        Me.btnQuitarOtrosGastos.Location = New System.Drawing.Point(484, 263)
        Me.btnQuitarOtrosGastos.Name = "btnQuitarOtrosGastos"
        Me.btnQuitarOtrosGastos.Size = New System.Drawing.Size(64, 23)
        Me.btnQuitarOtrosGastos.TabIndex = 20
        Me.btnQuitarOtrosGastos.Text = "Quitar"
        Me.btnQuitarOtrosGastos.UseVisualStyleBackColor = True
        '
        'lblProvisionAguinaldo
        '
        Me.lblProvisionAguinaldo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblProvisionAguinaldo.Location = New System.Drawing.Point(21, 190)
        Me.lblProvisionAguinaldo.Name = "lblProvisionAguinaldo"
        Me.lblProvisionAguinaldo.Size = New System.Drawing.Size(387, 20)
        Me.lblProvisionAguinaldo.TabIndex = 12
        Me.lblProvisionAguinaldo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnProvisionAguinaldo
        '
        Me.btnProvisionAguinaldo.Location = New System.Drawing.Point(414, 189)
        Me.btnProvisionAguinaldo.Name = "btnProvisionAguinaldo"
        Me.btnProvisionAguinaldo.Size = New System.Drawing.Size(64, 23)
        Me.btnProvisionAguinaldo.TabIndex = 13
        Me.btnProvisionAguinaldo.Text = "Buscar"
        Me.btnProvisionAguinaldo.UseVisualStyleBackColor = True
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(21, 173)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(108, 17)
        Me.Label34.TabIndex = 60
        Me.Label34.Text = "Provisión Aguinaldo:"
        Me.Label34.UseCompatibleTextRendering = True
        '
        'btnQuitarProvisionAguinaldo
        '
        Me.btnQuitarProvisionAguinaldo.Location = New System.Drawing.Point(484, 189)
        Me.btnQuitarProvisionAguinaldo.Name = "btnQuitarProvisionAguinaldo"
        Me.btnQuitarProvisionAguinaldo.Size = New System.Drawing.Size(64, 23)
        Me.btnQuitarProvisionAguinaldo.TabIndex = 14
        Me.btnQuitarProvisionAguinaldo.Text = "Quitar"
        Me.btnQuitarProvisionAguinaldo.UseVisualStyleBackColor = True
        '
        'lblPasivoLaboral
        '
        Me.lblPasivoLaboral.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblPasivoLaboral.Location = New System.Drawing.Point(21, 153)
        Me.lblPasivoLaboral.Name = "lblPasivoLaboral"
        Me.lblPasivoLaboral.Size = New System.Drawing.Size(387, 20)
        Me.lblPasivoLaboral.TabIndex = 9
        Me.lblPasivoLaboral.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnPasivoLaboral
        '
        Me.btnPasivoLaboral.Location = New System.Drawing.Point(414, 152)
        Me.btnPasivoLaboral.Name = "btnPasivoLaboral"
        Me.btnPasivoLaboral.Size = New System.Drawing.Size(64, 23)
        Me.btnPasivoLaboral.TabIndex = 10
        Me.btnPasivoLaboral.Text = "Buscar"
        Me.btnPasivoLaboral.UseVisualStyleBackColor = True
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(21, 136)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(82, 17)
        Me.Label36.TabIndex = 56
        Me.Label36.Text = "Pasivo Laboral:"
        Me.Label36.UseCompatibleTextRendering = True
        '
        'btnQuitarPasivoLaboral
        '
        Me.btnQuitarPasivoLaboral.Location = New System.Drawing.Point(484, 152)
        Me.btnQuitarPasivoLaboral.Name = "btnQuitarPasivoLaboral"
        Me.btnQuitarPasivoLaboral.Size = New System.Drawing.Size(64, 23)
        Me.btnQuitarPasivoLaboral.TabIndex = 11
        Me.btnQuitarPasivoLaboral.Text = "Quitar"
        Me.btnQuitarPasivoLaboral.UseVisualStyleBackColor = True
        '
        'lblIntecap
        '
        Me.lblIntecap.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblIntecap.Location = New System.Drawing.Point(21, 116)
        Me.lblIntecap.Name = "lblIntecap"
        Me.lblIntecap.Size = New System.Drawing.Size(387, 20)
        Me.lblIntecap.TabIndex = 6
        Me.lblIntecap.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnIntecap
        '
        Me.btnIntecap.Location = New System.Drawing.Point(414, 115)
        Me.btnIntecap.Name = "btnIntecap"
        Me.btnIntecap.Size = New System.Drawing.Size(64, 23)
        Me.btnIntecap.TabIndex = 7
        Me.btnIntecap.Text = "Buscar"
        Me.btnIntecap.UseVisualStyleBackColor = True
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(21, 99)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(56, 17)
        Me.Label38.TabIndex = 52
        Me.Label38.Text = "INTECAP:"
        Me.Label38.UseCompatibleTextRendering = True
        '
        'btnQuitarIntecap
        '
        Me.btnQuitarIntecap.Location = New System.Drawing.Point(484, 115)
        Me.btnQuitarIntecap.Name = "btnQuitarIntecap"
        Me.btnQuitarIntecap.Size = New System.Drawing.Size(64, 23)
        Me.btnQuitarIntecap.TabIndex = 8
        Me.btnQuitarIntecap.Text = "Quitar"
        Me.btnQuitarIntecap.UseVisualStyleBackColor = True
        '
        'lblIrtra
        '
        Me.lblIrtra.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblIrtra.Location = New System.Drawing.Point(21, 79)
        Me.lblIrtra.Name = "lblIrtra"
        Me.lblIrtra.Size = New System.Drawing.Size(387, 20)
        Me.lblIrtra.TabIndex = 3
        Me.lblIrtra.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnIrtra
        '
        Me.btnIrtra.Location = New System.Drawing.Point(414, 78)
        Me.btnIrtra.Name = "btnIrtra"
        Me.btnIrtra.Size = New System.Drawing.Size(64, 23)
        Me.btnIrtra.TabIndex = 4
        Me.btnIrtra.Text = "Buscar"
        Me.btnIrtra.UseVisualStyleBackColor = True
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(21, 62)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(41, 17)
        Me.Label40.TabIndex = 48
        Me.Label40.Text = "IRTRA:"
        Me.Label40.UseCompatibleTextRendering = True
        '
        'btnQuitarIrtra
        '
        Me.btnQuitarIrtra.Location = New System.Drawing.Point(484, 78)
        Me.btnQuitarIrtra.Name = "btnQuitarIrtra"
        Me.btnQuitarIrtra.Size = New System.Drawing.Size(64, 23)
        Me.btnQuitarIrtra.TabIndex = 5
        Me.btnQuitarIrtra.Text = "Quitar"
        Me.btnQuitarIrtra.UseVisualStyleBackColor = True
        '
        'lblIgssPatronal
        '
        Me.lblIgssPatronal.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblIgssPatronal.Location = New System.Drawing.Point(21, 42)
        Me.lblIgssPatronal.Name = "lblIgssPatronal"
        Me.lblIgssPatronal.Size = New System.Drawing.Size(387, 20)
        Me.lblIgssPatronal.TabIndex = 0
        Me.lblIgssPatronal.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnIgssPatronal
        '
        Me.btnIgssPatronal.Location = New System.Drawing.Point(414, 41)
        Me.btnIgssPatronal.Name = "btnIgssPatronal"
        Me.btnIgssPatronal.Size = New System.Drawing.Size(64, 23)
        Me.btnIgssPatronal.TabIndex = 1
        Me.btnIgssPatronal.Text = "Buscar"
        Me.btnIgssPatronal.UseVisualStyleBackColor = True
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Location = New System.Drawing.Point(21, 25)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(80, 17)
        Me.Label42.TabIndex = 44
        Me.Label42.Text = "IGSS Patronal:"
        Me.Label42.UseCompatibleTextRendering = True
        '
        'btnQuitarIgssPatronal
        '
        Me.btnQuitarIgssPatronal.Location = New System.Drawing.Point(484, 41)
        Me.btnQuitarIgssPatronal.Name = "btnQuitarIgssPatronal"
        Me.btnQuitarIgssPatronal.Size = New System.Drawing.Size(64, 23)
        Me.btnQuitarIgssPatronal.TabIndex = 2
        Me.btnQuitarIgssPatronal.Text = "Quitar"
        Me.btnQuitarIgssPatronal.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.lblOtrasRetenciones)
        Me.GroupBox3.Controls.Add(Me.btnOtrasRetenciones)
        Me.GroupBox3.Controls.Add(Me.Label21)
        Me.GroupBox3.Controls.Add(Me.btnQuitarOtrasRetenciones)
        Me.GroupBox3.Controls.Add(Me.lblIsr)
        Me.GroupBox3.Controls.Add(Me.btnIsr)
        Me.GroupBox3.Controls.Add(Me.Label11)
        Me.GroupBox3.Controls.Add(Me.btnQuitarIsr)
        Me.GroupBox3.Controls.Add(Me.lblIgss)
        Me.GroupBox3.Controls.Add(Me.btnIgss)
        Me.GroupBox3.Controls.Add(Me.Label17)
        Me.GroupBox3.Controls.Add(Me.btnQuitarIgss)
        Me.GroupBox3.Location = New System.Drawing.Point(13, 18)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(567, 153)
        Me.GroupBox3.TabIndex = 0
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Retenciones"
        '
        'lblOtrasRetenciones
        '
        Me.lblOtrasRetenciones.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblOtrasRetenciones.Location = New System.Drawing.Point(21, 117)
        Me.lblOtrasRetenciones.Name = "lblOtrasRetenciones"
        Me.lblOtrasRetenciones.Size = New System.Drawing.Size(387, 20)
        Me.lblOtrasRetenciones.TabIndex = 6
        Me.lblOtrasRetenciones.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnOtrasRetenciones
        '
        Me.btnOtrasRetenciones.Location = New System.Drawing.Point(414, 116)
        Me.btnOtrasRetenciones.Name = "btnOtrasRetenciones"
        Me.btnOtrasRetenciones.Size = New System.Drawing.Size(64, 23)
        Me.btnOtrasRetenciones.TabIndex = 7
        Me.btnOtrasRetenciones.Text = "Buscar"
        Me.btnOtrasRetenciones.UseVisualStyleBackColor = True
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(21, 102)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(97, 17)
        Me.Label21.TabIndex = 60
        Me.Label21.Text = "Otras retenciones:"
        Me.Label21.UseCompatibleTextRendering = True
        '
        'btnQuitarOtrasRetenciones
        '
        Me.btnQuitarOtrasRetenciones.Location = New System.Drawing.Point(484, 116)
        Me.btnQuitarOtrasRetenciones.Name = "btnQuitarOtrasRetenciones"
        Me.btnQuitarOtrasRetenciones.Size = New System.Drawing.Size(64, 23)
        Me.btnQuitarOtrasRetenciones.TabIndex = 8
        Me.btnQuitarOtrasRetenciones.Text = "Quitar"
        Me.btnQuitarOtrasRetenciones.UseVisualStyleBackColor = True
        '
        'lblIsr
        '
        Me.lblIsr.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblIsr.Location = New System.Drawing.Point(21, 77)
        Me.lblIsr.Name = "lblIsr"
        Me.lblIsr.Size = New System.Drawing.Size(387, 20)
        Me.lblIsr.TabIndex = 3
        Me.lblIsr.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnIsr
        '
        Me.btnIsr.Location = New System.Drawing.Point(414, 76)
        Me.btnIsr.Name = "btnIsr"
        Me.btnIsr.Size = New System.Drawing.Size(64, 23)
        Me.btnIsr.TabIndex = 4
        Me.btnIsr.Text = "Buscar"
        Me.btnIsr.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(21, 62)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(26, 17)
        Me.Label11.TabIndex = 56
        Me.Label11.Text = "ISR:"
        Me.Label11.UseCompatibleTextRendering = True
        '
        'btnQuitarIsr
        '
        Me.btnQuitarIsr.Location = New System.Drawing.Point(484, 76)
        Me.btnQuitarIsr.Name = "btnQuitarIsr"
        Me.btnQuitarIsr.Size = New System.Drawing.Size(64, 23)
        Me.btnQuitarIsr.TabIndex = 5
        Me.btnQuitarIsr.Text = "Quitar"
        Me.btnQuitarIsr.UseVisualStyleBackColor = True
        '
        'lblIgss
        '
        Me.lblIgss.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblIgss.Location = New System.Drawing.Point(21, 41)
        Me.lblIgss.Name = "lblIgss"
        Me.lblIgss.Size = New System.Drawing.Size(387, 20)
        Me.lblIgss.TabIndex = 0
        Me.lblIgss.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnIgss
        '
        Me.btnIgss.Location = New System.Drawing.Point(414, 40)
        Me.btnIgss.Name = "btnIgss"
        Me.btnIgss.Size = New System.Drawing.Size(64, 23)
        Me.btnIgss.TabIndex = 1
        Me.btnIgss.Text = "Buscar"
        Me.btnIgss.UseVisualStyleBackColor = True
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(21, 26)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(34, 17)
        Me.Label17.TabIndex = 52
        Me.Label17.Text = "IGSS:"
        Me.Label17.UseCompatibleTextRendering = True
        '
        'btnQuitarIgss
        '
        Me.btnQuitarIgss.Location = New System.Drawing.Point(484, 40)
        Me.btnQuitarIgss.Name = "btnQuitarIgss"
        Me.btnQuitarIgss.Size = New System.Drawing.Size(64, 23)
        Me.btnQuitarIgss.TabIndex = 2
        Me.btnQuitarIgss.Text = "Quitar"
        Me.btnQuitarIgss.UseVisualStyleBackColor = True
        '
        'AsociacionesGenerales
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CerrarButton = Me.btnCerrar
        Me.ClientSize = New System.Drawing.Size(649, 587)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.btnCerrar)
        Me.Controls.Add(Me.btnGuardar)
        Me.GuardarButton = Me.btnGuardar
        Me.KeyPreview = True
        Me.Name = "AsociacionesGenerales"
        Me.Text = "Asociaciones Generales"
        Me.TabControl1.ResumeLayout(False)
        Me.tabImpuestos.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.tabVentasCompras.ResumeLayout(False)
        Me.tabVentasCompras.PerformLayout()
        Me.tabNomina.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.tabGastosNomina.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
