Namespace Gui
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EditarCompra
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
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.flpDerecha = New System.Windows.Forms.FlowLayoutPanel()
        Me.grTotales = New System.Windows.Forms.GroupBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.lblTotalLineas = New DORSANIA.General.Controles.LabelFormato()
        Me.txtExento = New DORSANIA.General.Controles.Edicion.TextBoxDecimal()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.lblBienes = New DORSANIA.General.Controles.LabelFormato()
        Me.btnImprimir = New System.Windows.Forms.Button()
        Me.txtServicios = New DORSANIA.General.Controles.Edicion.TextBoxDecimal()
        Me.lblLineas = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.lblSubtotal = New DORSANIA.General.Controles.LabelFormato()
        Me.btnLineas = New System.Windows.Forms.Button()
        Me.lblIva = New DORSANIA.General.Controles.LabelFormato()
        Me.lblTotal = New DORSANIA.General.Controles.LabelFormato()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lblCombustible = New DORSANIA.General.Controles.LabelFormato()
        Me.lblImportaciones = New DORSANIA.General.Controles.LabelFormato()
        Me.grTotalesPartida = New System.Windows.Forms.GroupBox()
        Me.lblLineasPartida = New DORSANIA.General.Controles.LabelFormato()
        Me.lblDebe = New DORSANIA.General.Controles.LabelFormato()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblHaber = New DORSANIA.General.Controles.LabelFormato()
        Me.btnLineasPartida = New System.Windows.Forms.Button()
        Me.lblSaldo = New DORSANIA.General.Controles.LabelFormato()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.labelGastosAsociados = New DORSANIA.General.Controles.LabelFormato()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.btnVerGastos = New System.Windows.Forms.Button()
        Me.labelTotalGastosAsociados = New DORSANIA.General.Controles.LabelFormato()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.cbbCategoria = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.lblCategoria = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtFechaEstimadaPago = New DORSANIA.General.Controles.Edicion.TextBoxFecha()
        Me.txtSerie = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.cbbBodega = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.labelBodega = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.cbbLibroIva = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cbbPeriodoIva = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.cbbDoc = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.lblNumero = New System.Windows.Forms.Label()
        Me.txtNumero = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.lblEmision = New System.Windows.Forms.Label()
        Me.txtEmision = New DORSANIA.General.Controles.Edicion.TextBoxFecha()
        Me.cbbVence = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.lblVence = New System.Windows.Forms.Label()
        Me.lblDescripcion = New System.Windows.Forms.Label()
        Me.lblDoc = New System.Windows.Forms.Label()
        Me.txtDescripcion = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.lblProveedor = New System.Windows.Forms.Label()
        Me.btnBuscar = New System.Windows.Forms.Button()
        Me.btnEditar = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtDireccion = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.lblNit = New System.Windows.Forms.Label()
        Me.lblNombre = New System.Windows.Forms.Label()
        Me.txtNit = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.txtNombre = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.lblDireccion = New System.Windows.Forms.Label()
        Me.lblTelefono = New System.Windows.Forms.Label()
        Me.txtTelefono = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.btnGuardar = New System.Windows.Forms.Button()
        Me.ReportManager1 = New PerpetuumSoft.Reporting.Components.ReportManager(Me.components)
        Me.btnGuardarNuevo = New System.Windows.Forms.Button()
        Me.flpDerecha.SuspendLayout()
        Me.grTotales.SuspendLayout()
        Me.grTotalesPartida.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnCerrar
        '
        Me.btnCerrar.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnCerrar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCerrar.Location = New System.Drawing.Point(453, 599)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(146, 37)
        Me.btnCerrar.TabIndex = 4
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseCompatibleTextRendering = True
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'flpDerecha
        '
        Me.flpDerecha.Controls.Add(Me.grTotales)
        Me.flpDerecha.Controls.Add(Me.grTotalesPartida)
        Me.flpDerecha.Controls.Add(Me.GroupBox4)
        Me.flpDerecha.Location = New System.Drawing.Point(448, 30)
        Me.flpDerecha.Name = "flpDerecha"
        Me.flpDerecha.Size = New System.Drawing.Size(239, 548)
        Me.flpDerecha.TabIndex = 2
        '
        'grTotales
        '
        Me.grTotales.Controls.Add(Me.Label18)
        Me.grTotales.Controls.Add(Me.Label17)
        Me.grTotales.Controls.Add(Me.Label11)
        Me.grTotales.Controls.Add(Me.lblTotalLineas)
        Me.grTotales.Controls.Add(Me.txtExento)
        Me.grTotales.Controls.Add(Me.Label10)
        Me.grTotales.Controls.Add(Me.lblBienes)
        Me.grTotales.Controls.Add(Me.btnImprimir)
        Me.grTotales.Controls.Add(Me.txtServicios)
        Me.grTotales.Controls.Add(Me.lblLineas)
        Me.grTotales.Controls.Add(Me.Label12)
        Me.grTotales.Controls.Add(Me.lblSubtotal)
        Me.grTotales.Controls.Add(Me.btnLineas)
        Me.grTotales.Controls.Add(Me.lblIva)
        Me.grTotales.Controls.Add(Me.lblTotal)
        Me.grTotales.Controls.Add(Me.Label9)
        Me.grTotales.Controls.Add(Me.Label8)
        Me.grTotales.Controls.Add(Me.Label7)
        Me.grTotales.Controls.Add(Me.lblCombustible)
        Me.grTotales.Controls.Add(Me.lblImportaciones)
        Me.grTotales.Location = New System.Drawing.Point(3, 3)
        Me.grTotales.Name = "grTotales"
        Me.grTotales.Size = New System.Drawing.Size(226, 297)
        Me.grTotales.TabIndex = 0
        Me.grTotales.TabStop = False
        Me.grTotales.Text = "Totales"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(25, 78)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(79, 17)
        Me.Label18.TabIndex = 143
        Me.Label18.Text = "Importaciones:"
        Me.Label18.UseCompatibleTextRendering = True
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(25, 98)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(70, 17)
        Me.Label17.TabIndex = 141
        Me.Label17.Text = "Combustible:"
        Me.Label17.UseCompatibleTextRendering = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(26, 177)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(43, 17)
        Me.Label11.TabIndex = 138
        Me.Label11.Text = "Exento:"
        Me.Label11.UseCompatibleTextRendering = True
        '
        'lblTotalLineas
        '
        Me.lblTotalLineas.Location = New System.Drawing.Point(74, 27)
        Me.lblTotalLineas.Name = "lblTotalLineas"
        Me.lblTotalLineas.Size = New System.Drawing.Size(51, 17)
        Me.lblTotalLineas.TabIndex = 139
        Me.lblTotalLineas.Text = "0"
        Me.lblTotalLineas.UseCompatibleTextRendering = True
        '
        'txtExento
        '
        Me.txtExento.decimales = 2
        Me.txtExento.Formato = "g"
        Me.txtExento.Location = New System.Drawing.Point(90, 174)
        Me.txtExento.Minimo = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtExento.Name = "txtExento"
        Me.txtExento.Size = New System.Drawing.Size(112, 20)
        Me.txtExento.TabIndex = 1
        Me.txtExento.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(25, 121)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(53, 17)
        Me.Label10.TabIndex = 137
        Me.Label10.Text = "Servicios:"
        Me.Label10.UseCompatibleTextRendering = True
        '
        'lblBienes
        '
        Me.lblBienes.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblBienes.Location = New System.Drawing.Point(91, 58)
        Me.lblBienes.Name = "lblBienes"
        Me.lblBienes.Size = New System.Drawing.Size(111, 17)
        Me.lblBienes.TabIndex = 139
        Me.lblBienes.Text = "Q 0.00"
        Me.lblBienes.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblBienes.UseCompatibleTextRendering = True
        '
        'btnImprimir
        '
        Me.btnImprimir.Enabled = False
        Me.btnImprimir.Location = New System.Drawing.Point(25, 245)
        Me.btnImprimir.Name = "btnImprimir"
        Me.btnImprimir.Size = New System.Drawing.Size(179, 33)
        Me.btnImprimir.TabIndex = 140
        Me.btnImprimir.Text = "Imprimir (Ctrl + P)"
        Me.btnImprimir.UseVisualStyleBackColor = True
        '
        'txtServicios
        '
        Me.txtServicios.decimales = 2
        Me.txtServicios.Formato = "g"
        Me.txtServicios.Location = New System.Drawing.Point(92, 118)
        Me.txtServicios.Minimo = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtServicios.Name = "txtServicios"
        Me.txtServicios.Size = New System.Drawing.Size(111, 20)
        Me.txtServicios.TabIndex = 0
        Me.txtServicios.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblLineas
        '
        Me.lblLineas.AutoSize = True
        Me.lblLineas.Location = New System.Drawing.Point(25, 27)
        Me.lblLineas.Name = "lblLineas"
        Me.lblLineas.Size = New System.Drawing.Size(41, 17)
        Me.lblLineas.TabIndex = 136
        Me.lblLineas.Text = "Líneas:"
        Me.lblLineas.UseCompatibleTextRendering = True
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(25, 58)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(42, 17)
        Me.Label12.TabIndex = 136
        Me.Label12.Text = "Bienes:"
        Me.Label12.UseCompatibleTextRendering = True
        '
        'lblSubtotal
        '
        Me.lblSubtotal.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblSubtotal.Location = New System.Drawing.Point(91, 216)
        Me.lblSubtotal.Name = "lblSubtotal"
        Me.lblSubtotal.Size = New System.Drawing.Size(111, 17)
        Me.lblSubtotal.TabIndex = 139
        Me.lblSubtotal.Text = "Q 0.00"
        Me.lblSubtotal.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblSubtotal.UseCompatibleTextRendering = True
        '
        'btnLineas
        '
        Me.btnLineas.Enabled = False
        Me.btnLineas.Location = New System.Drawing.Point(127, 19)
        Me.btnLineas.Name = "btnLineas"
        Me.btnLineas.Size = New System.Drawing.Size(77, 28)
        Me.btnLineas.TabIndex = 10
        Me.btnLineas.Text = "Agregar (F1)"
        Me.btnLineas.UseVisualStyleBackColor = True
        '
        'lblIva
        '
        Me.lblIva.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblIva.Location = New System.Drawing.Point(91, 197)
        Me.lblIva.Name = "lblIva"
        Me.lblIva.Size = New System.Drawing.Size(111, 17)
        Me.lblIva.TabIndex = 138
        Me.lblIva.Text = "Q 0.00"
        Me.lblIva.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblIva.UseCompatibleTextRendering = True
        '
        'lblTotal
        '
        Me.lblTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotal.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblTotal.Location = New System.Drawing.Point(92, 148)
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
        Me.Label9.Location = New System.Drawing.Point(26, 216)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(31, 17)
        Me.Label9.TabIndex = 136
        Me.Label9.Text = "Neto:"
        Me.Label9.UseCompatibleTextRendering = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(27, 197)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(26, 17)
        Me.Label8.TabIndex = 135
        Me.Label8.Text = "IVA:"
        Me.Label8.UseCompatibleTextRendering = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(23, 148)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(47, 24)
        Me.Label7.TabIndex = 134
        Me.Label7.Text = "Total:"
        Me.Label7.UseCompatibleTextRendering = True
        '
        'lblCombustible
        '
        Me.lblCombustible.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblCombustible.Location = New System.Drawing.Point(91, 98)
        Me.lblCombustible.Name = "lblCombustible"
        Me.lblCombustible.Size = New System.Drawing.Size(111, 17)
        Me.lblCombustible.TabIndex = 142
        Me.lblCombustible.Text = "Q 0.00"
        Me.lblCombustible.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblCombustible.UseCompatibleTextRendering = True
        '
        'lblImportaciones
        '
        Me.lblImportaciones.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblImportaciones.Location = New System.Drawing.Point(91, 78)
        Me.lblImportaciones.Name = "lblImportaciones"
        Me.lblImportaciones.Size = New System.Drawing.Size(111, 17)
        Me.lblImportaciones.TabIndex = 144
        Me.lblImportaciones.Text = "Q 0.00"
        Me.lblImportaciones.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblImportaciones.UseCompatibleTextRendering = True
        '
        'grTotalesPartida
        '
        Me.grTotalesPartida.Controls.Add(Me.lblLineasPartida)
        Me.grTotalesPartida.Controls.Add(Me.lblDebe)
        Me.grTotalesPartida.Controls.Add(Me.Label1)
        Me.grTotalesPartida.Controls.Add(Me.lblHaber)
        Me.grTotalesPartida.Controls.Add(Me.btnLineasPartida)
        Me.grTotalesPartida.Controls.Add(Me.lblSaldo)
        Me.grTotalesPartida.Controls.Add(Me.Label2)
        Me.grTotalesPartida.Controls.Add(Me.Label3)
        Me.grTotalesPartida.Controls.Add(Me.Label4)
        Me.grTotalesPartida.Location = New System.Drawing.Point(3, 306)
        Me.grTotalesPartida.Name = "grTotalesPartida"
        Me.grTotalesPartida.Size = New System.Drawing.Size(226, 119)
        Me.grTotalesPartida.TabIndex = 2
        Me.grTotalesPartida.TabStop = False
        Me.grTotalesPartida.Text = "Detalle Partida"
        '
        'lblLineasPartida
        '
        Me.lblLineasPartida.Location = New System.Drawing.Point(69, 26)
        Me.lblLineasPartida.Name = "lblLineasPartida"
        Me.lblLineasPartida.Size = New System.Drawing.Size(51, 17)
        Me.lblLineasPartida.TabIndex = 139
        Me.lblLineasPartida.Text = "0"
        Me.lblLineasPartida.UseCompatibleTextRendering = True
        '
        'lblDebe
        '
        Me.lblDebe.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblDebe.Location = New System.Drawing.Point(90, 55)
        Me.lblDebe.Name = "lblDebe"
        Me.lblDebe.Size = New System.Drawing.Size(111, 17)
        Me.lblDebe.TabIndex = 139
        Me.lblDebe.Text = "Q 0.00"
        Me.lblDebe.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblDebe.UseCompatibleTextRendering = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(22, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(41, 17)
        Me.Label1.TabIndex = 136
        Me.Label1.Text = "Líneas:"
        Me.Label1.UseCompatibleTextRendering = True
        '
        'lblHaber
        '
        Me.lblHaber.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblHaber.Location = New System.Drawing.Point(90, 73)
        Me.lblHaber.Name = "lblHaber"
        Me.lblHaber.Size = New System.Drawing.Size(111, 17)
        Me.lblHaber.TabIndex = 138
        Me.lblHaber.Text = "Q 0.00"
        Me.lblHaber.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblHaber.UseCompatibleTextRendering = True
        '
        'btnLineasPartida
        '
        Me.btnLineasPartida.Enabled = False
        Me.btnLineasPartida.Location = New System.Drawing.Point(127, 18)
        Me.btnLineasPartida.Name = "btnLineasPartida"
        Me.btnLineasPartida.Size = New System.Drawing.Size(77, 28)
        Me.btnLineasPartida.TabIndex = 0
        Me.btnLineasPartida.Text = "Agregar (F2)"
        Me.btnLineasPartida.UseVisualStyleBackColor = True
        '
        'lblSaldo
        '
        Me.lblSaldo.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSaldo.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblSaldo.Location = New System.Drawing.Point(91, 90)
        Me.lblSaldo.Name = "lblSaldo"
        Me.lblSaldo.Size = New System.Drawing.Size(112, 24)
        Me.lblSaldo.TabIndex = 137
        Me.lblSaldo.Text = "Q 0.00"
        Me.lblSaldo.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblSaldo.UseCompatibleTextRendering = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(22, 55)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(34, 17)
        Me.Label2.TabIndex = 136
        Me.Label2.Text = "Debe:"
        Me.Label2.UseCompatibleTextRendering = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(22, 73)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(38, 17)
        Me.Label3.TabIndex = 135
        Me.Label3.Text = "Haber:"
        Me.Label3.UseCompatibleTextRendering = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(21, 90)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(53, 24)
        Me.Label4.TabIndex = 134
        Me.Label4.Text = "Saldo:"
        Me.Label4.UseCompatibleTextRendering = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Label14)
        Me.GroupBox4.Controls.Add(Me.labelGastosAsociados)
        Me.GroupBox4.Controls.Add(Me.Label16)
        Me.GroupBox4.Controls.Add(Me.btnVerGastos)
        Me.GroupBox4.Controls.Add(Me.labelTotalGastosAsociados)
        Me.GroupBox4.Location = New System.Drawing.Point(3, 431)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(226, 84)
        Me.GroupBox4.TabIndex = 3
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Gastos Asociados"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(23, 56)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(82, 17)
        Me.Label14.TabIndex = 142
        Me.Label14.Text = "Total Asociado:"
        Me.Label14.UseCompatibleTextRendering = True
        '
        'labelGastosAsociados
        '
        Me.labelGastosAsociados.Location = New System.Drawing.Point(70, 27)
        Me.labelGastosAsociados.Name = "labelGastosAsociados"
        Me.labelGastosAsociados.Size = New System.Drawing.Size(51, 17)
        Me.labelGastosAsociados.TabIndex = 139
        Me.labelGastosAsociados.Text = "0"
        Me.labelGastosAsociados.UseCompatibleTextRendering = True
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(23, 27)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(41, 17)
        Me.Label16.TabIndex = 136
        Me.Label16.Text = "Líneas:"
        Me.Label16.UseCompatibleTextRendering = True
        '
        'btnVerGastos
        '
        Me.btnVerGastos.Enabled = False
        Me.btnVerGastos.Location = New System.Drawing.Point(127, 19)
        Me.btnVerGastos.Name = "btnVerGastos"
        Me.btnVerGastos.Size = New System.Drawing.Size(77, 28)
        Me.btnVerGastos.TabIndex = 10
        Me.btnVerGastos.Text = "Agregar (F4)"
        Me.btnVerGastos.UseVisualStyleBackColor = True
        '
        'labelTotalGastosAsociados
        '
        Me.labelTotalGastosAsociados.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.labelTotalGastosAsociados.Location = New System.Drawing.Point(90, 56)
        Me.labelTotalGastosAsociados.Name = "labelTotalGastosAsociados"
        Me.labelTotalGastosAsociados.Size = New System.Drawing.Size(111, 17)
        Me.labelTotalGastosAsociados.TabIndex = 143
        Me.labelTotalGastosAsociados.Text = "Q 0.00"
        Me.labelTotalGastosAsociados.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.labelTotalGastosAsociados.UseCompatibleTextRendering = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.cbbCategoria)
        Me.GroupBox3.Controls.Add(Me.lblCategoria)
        Me.GroupBox3.Controls.Add(Me.Label15)
        Me.GroupBox3.Controls.Add(Me.txtFechaEstimadaPago)
        Me.GroupBox3.Controls.Add(Me.txtSerie)
        Me.GroupBox3.Controls.Add(Me.cbbBodega)
        Me.GroupBox3.Controls.Add(Me.labelBodega)
        Me.GroupBox3.Controls.Add(Me.Label13)
        Me.GroupBox3.Controls.Add(Me.cbbLibroIva)
        Me.GroupBox3.Controls.Add(Me.Label6)
        Me.GroupBox3.Controls.Add(Me.cbbPeriodoIva)
        Me.GroupBox3.Controls.Add(Me.cbbDoc)
        Me.GroupBox3.Controls.Add(Me.lblNumero)
        Me.GroupBox3.Controls.Add(Me.txtNumero)
        Me.GroupBox3.Controls.Add(Me.lblEmision)
        Me.GroupBox3.Controls.Add(Me.txtEmision)
        Me.GroupBox3.Controls.Add(Me.cbbVence)
        Me.GroupBox3.Controls.Add(Me.lblVence)
        Me.GroupBox3.Controls.Add(Me.lblDescripcion)
        Me.GroupBox3.Controls.Add(Me.lblDoc)
        Me.GroupBox3.Controls.Add(Me.txtDescripcion)
        Me.GroupBox3.Location = New System.Drawing.Point(41, 272)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(401, 306)
        Me.GroupBox3.TabIndex = 1
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "&Documento"
        '
        'cbbCategoria
        '
        Me.cbbCategoria.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbbCategoria.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbbCategoria.FormattingEnabled = True
        Me.cbbCategoria.Location = New System.Drawing.Point(85, 133)
        Me.cbbCategoria.Name = "cbbCategoria"
        Me.cbbCategoria.restrict_values = False
        Me.cbbCategoria.Size = New System.Drawing.Size(300, 21)
        Me.cbbCategoria.TabIndex = 6
        '
        'lblCategoria
        '
        Me.lblCategoria.AutoSize = True
        Me.lblCategoria.Location = New System.Drawing.Point(23, 136)
        Me.lblCategoria.Name = "lblCategoria"
        Me.lblCategoria.Size = New System.Drawing.Size(56, 17)
        Me.lblCategoria.TabIndex = 193
        Me.lblCategoria.Text = "Categoría:"
        Me.lblCategoria.UseCompatibleTextRendering = True
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(213, 109)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(83, 17)
        Me.Label15.TabIndex = 191
        Me.Label15.Text = "Pago estimado:"
        Me.Label15.UseCompatibleTextRendering = True
        '
        'txtFechaEstimadaPago
        '
        Me.txtFechaEstimadaPago.Location = New System.Drawing.Point(302, 106)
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
        Me.txtSerie.Location = New System.Drawing.Point(85, 54)
        Me.txtSerie.MaxLength = 30
        Me.txtSerie.Name = "txtSerie"
        Me.txtSerie.Size = New System.Drawing.Size(161, 20)
        Me.txtSerie.TabIndex = 1
        '
        'cbbBodega
        '
        Me.cbbBodega.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbbBodega.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbbBodega.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbBodega.FormattingEnabled = True
        Me.cbbBodega.Location = New System.Drawing.Point(85, 266)
        Me.cbbBodega.Name = "cbbBodega"
        Me.cbbBodega.restrict_values = False
        Me.cbbBodega.Size = New System.Drawing.Size(300, 21)
        Me.cbbBodega.TabIndex = 10
        '
        'labelBodega
        '
        Me.labelBodega.AutoSize = True
        Me.labelBodega.Location = New System.Drawing.Point(33, 269)
        Me.labelBodega.Name = "labelBodega"
        Me.labelBodega.Size = New System.Drawing.Size(46, 17)
        Me.labelBodega.TabIndex = 185
        Me.labelBodega.Text = "Bodega:"
        Me.labelBodega.UseCompatibleTextRendering = True
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(25, 190)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(54, 17)
        Me.Label13.TabIndex = 178
        Me.Label13.Text = "Libro IVA:"
        Me.Label13.UseCompatibleTextRendering = True
        '
        'cbbLibroIva
        '
        Me.cbbLibroIva.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbLibroIva.FormattingEnabled = True
        Me.cbbLibroIva.Location = New System.Drawing.Point(85, 187)
        Me.cbbLibroIva.Name = "cbbLibroIva"
        Me.cbbLibroIva.restrict_values = False
        Me.cbbLibroIva.Size = New System.Drawing.Size(300, 21)
        Me.cbbLibroIva.TabIndex = 8
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(11, 163)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(68, 17)
        Me.Label6.TabIndex = 177
        Me.Label6.Text = "Período IVA:"
        Me.Label6.UseCompatibleTextRendering = True
        '
        'cbbPeriodoIva
        '
        Me.cbbPeriodoIva.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbPeriodoIva.FormattingEnabled = True
        Me.cbbPeriodoIva.Location = New System.Drawing.Point(85, 160)
        Me.cbbPeriodoIva.Name = "cbbPeriodoIva"
        Me.cbbPeriodoIva.restrict_values = False
        Me.cbbPeriodoIva.Size = New System.Drawing.Size(300, 21)
        Me.cbbPeriodoIva.TabIndex = 7
        '
        'cbbDoc
        '
        Me.cbbDoc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbDoc.FormattingEnabled = True
        Me.cbbDoc.Location = New System.Drawing.Point(85, 27)
        Me.cbbDoc.Name = "cbbDoc"
        Me.cbbDoc.restrict_values = False
        Me.cbbDoc.Size = New System.Drawing.Size(161, 21)
        Me.cbbDoc.TabIndex = 0
        '
        'lblNumero
        '
        Me.lblNumero.AutoSize = True
        Me.lblNumero.Location = New System.Drawing.Point(31, 57)
        Me.lblNumero.Name = "lblNumero"
        Me.lblNumero.Size = New System.Drawing.Size(48, 17)
        Me.lblNumero.TabIndex = 141
        Me.lblNumero.Text = "Número:"
        Me.lblNumero.UseCompatibleTextRendering = True
        '
        'txtNumero
        '
        Me.txtNumero.BackColor = System.Drawing.SystemColors.Window
        Me.txtNumero.Location = New System.Drawing.Point(252, 54)
        Me.txtNumero.MaxLength = 200
        Me.txtNumero.Name = "txtNumero"
        Me.txtNumero.Size = New System.Drawing.Size(133, 20)
        Me.txtNumero.TabIndex = 2
        '
        'lblEmision
        '
        Me.lblEmision.AutoSize = True
        Me.lblEmision.Location = New System.Drawing.Point(31, 83)
        Me.lblEmision.Name = "lblEmision"
        Me.lblEmision.Size = New System.Drawing.Size(48, 17)
        Me.lblEmision.TabIndex = 143
        Me.lblEmision.Text = "Emisión:"
        Me.lblEmision.UseCompatibleTextRendering = True
        '
        'txtEmision
        '
        Me.txtEmision.Location = New System.Drawing.Point(85, 80)
        Me.txtEmision.MaxLength = 20
        Me.txtEmision.Name = "txtEmision"
        Me.txtEmision.Size = New System.Drawing.Size(122, 20)
        Me.txtEmision.TabIndex = 3
        Me.txtEmision.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cbbVence
        '
        Me.cbbVence.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbVence.FormattingEnabled = True
        Me.cbbVence.Location = New System.Drawing.Point(85, 106)
        Me.cbbVence.Name = "cbbVence"
        Me.cbbVence.restrict_values = False
        Me.cbbVence.Size = New System.Drawing.Size(122, 21)
        Me.cbbVence.TabIndex = 4
        '
        'lblVence
        '
        Me.lblVence.AutoSize = True
        Me.lblVence.Location = New System.Drawing.Point(40, 109)
        Me.lblVence.Name = "lblVence"
        Me.lblVence.Size = New System.Drawing.Size(39, 17)
        Me.lblVence.TabIndex = 144
        Me.lblVence.Text = "Vence:"
        Me.lblVence.UseCompatibleTextRendering = True
        '
        'lblDescripcion
        '
        Me.lblDescripcion.AutoSize = True
        Me.lblDescripcion.Location = New System.Drawing.Point(12, 217)
        Me.lblDescripcion.Name = "lblDescripcion"
        Me.lblDescripcion.Size = New System.Drawing.Size(67, 17)
        Me.lblDescripcion.TabIndex = 147
        Me.lblDescripcion.Text = "Descripción:"
        Me.lblDescripcion.UseCompatibleTextRendering = True
        '
        'lblDoc
        '
        Me.lblDoc.AutoSize = True
        Me.lblDoc.Location = New System.Drawing.Point(26, 30)
        Me.lblDoc.Name = "lblDoc"
        Me.lblDoc.Size = New System.Drawing.Size(53, 17)
        Me.lblDoc.TabIndex = 145
        Me.lblDoc.Text = "Tipo Doc:"
        Me.lblDoc.UseCompatibleTextRendering = True
        '
        'txtDescripcion
        '
        Me.txtDescripcion.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtDescripcion.Location = New System.Drawing.Point(85, 214)
        Me.txtDescripcion.MaxLength = 200
        Me.txtDescripcion.Multiline = True
        Me.txtDescripcion.Name = "txtDescripcion"
        Me.txtDescripcion.Size = New System.Drawing.Size(300, 46)
        Me.txtDescripcion.TabIndex = 9
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.lblProveedor)
        Me.GroupBox2.Controls.Add(Me.btnBuscar)
        Me.GroupBox2.Controls.Add(Me.btnEditar)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.txtDireccion)
        Me.GroupBox2.Controls.Add(Me.lblNit)
        Me.GroupBox2.Controls.Add(Me.lblNombre)
        Me.GroupBox2.Controls.Add(Me.txtNit)
        Me.GroupBox2.Controls.Add(Me.txtNombre)
        Me.GroupBox2.Controls.Add(Me.lblDireccion)
        Me.GroupBox2.Controls.Add(Me.lblTelefono)
        Me.GroupBox2.Controls.Add(Me.txtTelefono)
        Me.GroupBox2.Location = New System.Drawing.Point(41, 31)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(401, 235)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "&Proveedor"
        '
        'lblProveedor
        '
        Me.lblProveedor.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblProveedor.Location = New System.Drawing.Point(85, 166)
        Me.lblProveedor.Name = "lblProveedor"
        Me.lblProveedor.Size = New System.Drawing.Size(281, 20)
        Me.lblProveedor.TabIndex = 170
        Me.lblProveedor.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnBuscar
        '
        Me.btnBuscar.Location = New System.Drawing.Point(289, 193)
        Me.btnBuscar.Name = "btnBuscar"
        Me.btnBuscar.Size = New System.Drawing.Size(64, 23)
        Me.btnBuscar.TabIndex = 5
        Me.btnBuscar.Text = "&Buscar"
        Me.btnBuscar.UseVisualStyleBackColor = True
        '
        'btnEditar
        '
        Me.btnEditar.Location = New System.Drawing.Point(219, 193)
        Me.btnEditar.Name = "btnEditar"
        Me.btnEditar.Size = New System.Drawing.Size(64, 23)
        Me.btnEditar.TabIndex = 4
        Me.btnEditar.Text = "E&ditar"
        Me.btnEditar.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(14, 170)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(60, 17)
        Me.Label5.TabIndex = 172
        Me.Label5.Text = "Proveedor:"
        Me.Label5.UseCompatibleTextRendering = True
        '
        'txtDireccion
        '
        Me.txtDireccion.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtDireccion.Location = New System.Drawing.Point(85, 85)
        Me.txtDireccion.MaxLength = 200
        Me.txtDireccion.Multiline = True
        Me.txtDireccion.Name = "txtDireccion"
        Me.txtDireccion.Size = New System.Drawing.Size(281, 36)
        Me.txtDireccion.TabIndex = 2
        '
        'lblNit
        '
        Me.lblNit.AutoSize = True
        Me.lblNit.Location = New System.Drawing.Point(14, 36)
        Me.lblNit.Name = "lblNit"
        Me.lblNit.Size = New System.Drawing.Size(26, 17)
        Me.lblNit.TabIndex = 130
        Me.lblNit.Text = "NIT:"
        Me.lblNit.UseCompatibleTextRendering = True
        '
        'lblNombre
        '
        Me.lblNombre.AutoSize = True
        Me.lblNombre.Location = New System.Drawing.Point(14, 62)
        Me.lblNombre.Name = "lblNombre"
        Me.lblNombre.Size = New System.Drawing.Size(48, 17)
        Me.lblNombre.TabIndex = 131
        Me.lblNombre.Text = "Nombre:"
        Me.lblNombre.UseCompatibleTextRendering = True
        '
        'txtNit
        '
        Me.txtNit.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtNit.Location = New System.Drawing.Point(85, 33)
        Me.txtNit.MaxLength = 200
        Me.txtNit.Name = "txtNit"
        Me.txtNit.Size = New System.Drawing.Size(122, 20)
        Me.txtNit.TabIndex = 0
        '
        'txtNombre
        '
        Me.txtNombre.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtNombre.Location = New System.Drawing.Point(85, 59)
        Me.txtNombre.MaxLength = 200
        Me.txtNombre.Name = "txtNombre"
        Me.txtNombre.Size = New System.Drawing.Size(281, 20)
        Me.txtNombre.TabIndex = 1
        '
        'lblDireccion
        '
        Me.lblDireccion.AutoSize = True
        Me.lblDireccion.Location = New System.Drawing.Point(14, 88)
        Me.lblDireccion.Name = "lblDireccion"
        Me.lblDireccion.Size = New System.Drawing.Size(55, 17)
        Me.lblDireccion.TabIndex = 132
        Me.lblDireccion.Text = "Dirección:"
        Me.lblDireccion.UseCompatibleTextRendering = True
        '
        'lblTelefono
        '
        Me.lblTelefono.AutoSize = True
        Me.lblTelefono.Location = New System.Drawing.Point(14, 130)
        Me.lblTelefono.Name = "lblTelefono"
        Me.lblTelefono.Size = New System.Drawing.Size(51, 17)
        Me.lblTelefono.TabIndex = 133
        Me.lblTelefono.Text = "Teléfono:"
        Me.lblTelefono.UseCompatibleTextRendering = True
        '
        'txtTelefono
        '
        Me.txtTelefono.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtTelefono.Location = New System.Drawing.Point(85, 127)
        Me.txtTelefono.MaxLength = 200
        Me.txtTelefono.Name = "txtTelefono"
        Me.txtTelefono.Size = New System.Drawing.Size(161, 20)
        Me.txtTelefono.TabIndex = 3
        '
        'btnGuardar
        '
        Me.btnGuardar.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnGuardar.Enabled = False
        Me.btnGuardar.Location = New System.Drawing.Point(145, 599)
        Me.btnGuardar.Name = "btnGuardar"
        Me.btnGuardar.Size = New System.Drawing.Size(148, 37)
        Me.btnGuardar.TabIndex = 2
        Me.btnGuardar.Text = "&Guardar"
        Me.btnGuardar.UseCompatibleTextRendering = True
        Me.btnGuardar.UseVisualStyleBackColor = True
        '
        'ReportManager1
        '
        Me.ReportManager1.DataSources = New PerpetuumSoft.Reporting.Components.ObjectPointerCollection(New String(-1) {}, New Object(-1) {})
        Me.ReportManager1.OwnerForm = Me
        '
        'btnGuardarNuevo
        '
        Me.btnGuardarNuevo.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnGuardarNuevo.Location = New System.Drawing.Point(299, 599)
        Me.btnGuardarNuevo.Name = "btnGuardarNuevo"
        Me.btnGuardarNuevo.Size = New System.Drawing.Size(148, 37)
        Me.btnGuardarNuevo.TabIndex = 3
        Me.btnGuardarNuevo.Text = "Guardar y &Nuevo"
        Me.btnGuardarNuevo.UseCompatibleTextRendering = True
        Me.btnGuardarNuevo.UseVisualStyleBackColor = True
        '
        'EditarCompra
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CerrarButton = Me.btnCerrar
        Me.ClientSize = New System.Drawing.Size(729, 651)
        Me.Controls.Add(Me.btnGuardarNuevo)
        Me.Controls.Add(Me.flpDerecha)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.btnGuardar)
        Me.Controls.Add(Me.btnCerrar)
        Me.GuardarButton = Me.btnGuardar
        Me.GuardarNuevoButton = Me.btnGuardarNuevo
        Me.KeyPreview = True
        Me.Name = "EditarCompra"
        Me.Text = "Editar Compra"
        Me.flpDerecha.ResumeLayout(False)
        Me.grTotales.ResumeLayout(False)
        Me.grTotales.PerformLayout()
        Me.grTotalesPartida.ResumeLayout(False)
        Me.grTotalesPartida.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents grTotales As Windows.Forms.GroupBox
    Friend WithEvents lblSubtotal As General.Controles.LabelFormato
    Friend WithEvents lblIva As General.Controles.LabelFormato
    Friend WithEvents lblTotal As General.Controles.LabelFormato
    Friend WithEvents Label9 As Windows.Forms.Label
    Friend WithEvents Label8 As Windows.Forms.Label
    Friend WithEvents Label7 As Windows.Forms.Label
    Friend WithEvents btnLineas As Windows.Forms.Button
    Friend WithEvents txtTelefono As General.Controles.Edicion.TextBox
    Friend WithEvents lblTelefono As Windows.Forms.Label
    Friend WithEvents lblDireccion As Windows.Forms.Label
    Friend WithEvents txtDireccion As General.Controles.Edicion.TextBox
    Friend WithEvents txtNombre As General.Controles.Edicion.TextBox
    Friend WithEvents txtNit As General.Controles.Edicion.TextBox
    Friend WithEvents lblNombre As Windows.Forms.Label
    Friend WithEvents lblNit As Windows.Forms.Label
    Friend WithEvents lblDescripcion As Windows.Forms.Label
    Friend WithEvents txtDescripcion As General.Controles.Edicion.TextBox
    Friend WithEvents lblDoc As Windows.Forms.Label
    Friend WithEvents cbbDoc As General.Controles.Edicion.ComboBox
    Friend WithEvents lblVence As Windows.Forms.Label
    Friend WithEvents cbbVence As General.Controles.Edicion.ComboBox
    Friend WithEvents txtEmision As General.Controles.Edicion.TextBoxFecha
    Friend WithEvents lblEmision As Windows.Forms.Label
    Friend WithEvents txtNumero As General.Controles.Edicion.TextBox
    Friend WithEvents lblNumero As Windows.Forms.Label
    Friend WithEvents btnGuardar As Windows.Forms.Button
    Friend WithEvents btnCerrar As Windows.Forms.Button
    Friend WithEvents lblTotalLineas As General.Controles.LabelFormato
    Friend WithEvents lblLineas As Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents lblLineasPartida As General.Controles.LabelFormato
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnLineasPartida As Windows.Forms.Button
    Friend WithEvents grTotalesPartida As Windows.Forms.GroupBox
    Friend WithEvents lblDebe As General.Controles.LabelFormato
    Friend WithEvents lblHaber As General.Controles.LabelFormato
    Friend WithEvents lblSaldo As General.Controles.LabelFormato
    Friend WithEvents Label2 As Windows.Forms.Label
    Friend WithEvents Label3 As Windows.Forms.Label
    Friend WithEvents Label4 As Windows.Forms.Label
    Friend WithEvents lblProveedor As Windows.Forms.Label
    Friend WithEvents btnBuscar As Windows.Forms.Button
    Friend WithEvents btnEditar As Windows.Forms.Button
    Friend WithEvents Label5 As Windows.Forms.Label
    Friend WithEvents Label13 As Windows.Forms.Label
    Friend WithEvents cbbLibroIva As General.Controles.Edicion.ComboBox
    Friend WithEvents Label6 As Windows.Forms.Label
    Friend WithEvents cbbPeriodoIva As General.Controles.Edicion.ComboBox
    Friend WithEvents flpDerecha As Windows.Forms.FlowLayoutPanel
    Friend WithEvents cbbBodega As General.Controles.Edicion.ComboBox
    Friend WithEvents labelBodega As Windows.Forms.Label
    Friend WithEvents txtSerie As General.Controles.Edicion.TextBox
    Friend WithEvents btnImprimir As Windows.Forms.Button
    Friend WithEvents ReportManager1 As PerpetuumSoft.Reporting.Components.ReportManager
    Friend WithEvents Label15 As Windows.Forms.Label
    Friend WithEvents txtFechaEstimadaPago As General.Controles.Edicion.TextBoxFecha
    Friend WithEvents Label11 As Windows.Forms.Label
    Friend WithEvents lblBienes As General.Controles.LabelFormato
    Friend WithEvents Label10 As Windows.Forms.Label
    Friend WithEvents txtExento As General.Controles.Edicion.TextBoxDecimal
    Friend WithEvents Label12 As Windows.Forms.Label
    Friend WithEvents txtServicios As General.Controles.Edicion.TextBoxDecimal
    Friend WithEvents GroupBox4 As Windows.Forms.GroupBox
    Friend WithEvents Label14 As Windows.Forms.Label
    Friend WithEvents labelGastosAsociados As General.Controles.LabelFormato
    Friend WithEvents Label16 As Windows.Forms.Label
    Friend WithEvents btnVerGastos As Windows.Forms.Button
    Friend WithEvents labelTotalGastosAsociados As General.Controles.LabelFormato
    Friend WithEvents btnGuardarNuevo As Windows.Forms.Button
    Friend WithEvents cbbCategoria As General.Controles.Edicion.ComboBox
    Friend WithEvents lblCategoria As Windows.Forms.Label
    Friend WithEvents Label17 As Windows.Forms.Label
    Friend WithEvents Label18 As Windows.Forms.Label
    Friend WithEvents lblCombustible As General.Controles.LabelFormato
    Friend WithEvents lblImportaciones As General.Controles.LabelFormato
End Class
End Namespace
