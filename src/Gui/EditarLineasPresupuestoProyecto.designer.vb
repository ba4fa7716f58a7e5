Namespace Gui
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EditarLineasPresupuestoProyecto
    Inherits Form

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(EditarLineasPresupuestoProyecto))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.dgvLineas = New System.Windows.Forms.DataGridView()
        Me.pnlMensaje = New System.Windows.Forms.Panel()
        Me.txtFinal = New DORSANIA.General.Controles.TextBoxDecimal()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.labelBase = New System.Windows.Forms.Label()
        Me.labelMargenNeto = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.textUtilidad = New DORSANIA.General.Controles.TextBoxPorcentaje()
        Me.btnImprimir = New System.Windows.Forms.Button()
        Me.labelComision = New System.Windows.Forms.Label()
        Me.labelFijos = New System.Windows.Forms.Label()
        Me.labelISR = New System.Windows.Forms.Label()
        Me.labelIVA = New System.Windows.Forms.Label()
        Me.labelUtilidad = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.textISR = New DORSANIA.General.Controles.TextBoxPorcentaje()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.textIVA = New DORSANIA.General.Controles.TextBoxPorcentaje()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.labelCostos = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.labelIndirecto = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.textComision = New DORSANIA.General.Controles.TextBoxPorcentaje()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.textFijos = New DORSANIA.General.Controles.TextBoxPorcentaje()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.labelDirecto = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.labelGastos = New System.Windows.Forms.Label()
        Me.labelMateriales = New System.Windows.Forms.Label()
        Me.labelMano = New System.Windows.Forms.Label()
        Me.labelPrecio = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.pnlTop = New System.Windows.Forms.Panel()
        Me.txtSubtotalCosto = New DORSANIA.General.Controles.TextBoxDecimal()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtCosto = New DORSANIA.General.Controles.TextBoxDecimal()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtFecha = New DORSANIA.General.Controles.TextBoxFecha()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cbbRubro = New System.Windows.Forms.ComboBox()
        Me.chkAbierto = New System.Windows.Forms.CheckBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtCantidad = New DORSANIA.General.Controles.TextBoxDecimal()
        Me.lblEditando = New System.Windows.Forms.Label()
        Me.lblNombre = New System.Windows.Forms.Label()
        Me.lblCodigo = New System.Windows.Forms.Label()
        Me.btnGuardar = New System.Windows.Forms.Button()
        Me.cbbNombre = New System.Windows.Forms.ComboBox()
        Me.cbbCodigo = New System.Windows.Forms.ComboBox()
        Me.txtDescripcion = New System.Windows.Forms.TextBox()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ReportManager1 = New PerpetuumSoft.Reporting.Components.ReportManager(Me.components)
        Me.Presupuesto = New PerpetuumSoft.Reporting.Components.InlineReportSlot(Me.components)
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.dgvLineas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlMensaje.SuspendLayout()
        Me.pnlTop.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.dgvLineas, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.pnlMensaje, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.pnlTop, 0, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 3
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 106.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 150.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(992, 553)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'dgvLineas
        '
        Me.dgvLineas.AllowUserToAddRows = False
        Me.dgvLineas.AllowUserToDeleteRows = False
        Me.dgvLineas.AllowUserToResizeRows = False
        Me.dgvLineas.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgvLineas.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dgvLineas.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgvLineas.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvLineas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvLineas.Location = New System.Drawing.Point(3, 109)
        Me.dgvLineas.Name = "dgvLineas"
        Me.dgvLineas.ReadOnly = True
        Me.dgvLineas.RowHeadersVisible = False
        Me.dgvLineas.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvLineas.Size = New System.Drawing.Size(986, 291)
        Me.dgvLineas.StandardTab = True
        Me.dgvLineas.TabIndex = 1
        Me.dgvLineas.TabStop = False
        '
        'pnlMensaje
        '
        Me.pnlMensaje.Controls.Add(Me.txtFinal)
        Me.pnlMensaje.Controls.Add(Me.Label14)
        Me.pnlMensaje.Controls.Add(Me.labelBase)
        Me.pnlMensaje.Controls.Add(Me.labelMargenNeto)
        Me.pnlMensaje.Controls.Add(Me.Label13)
        Me.pnlMensaje.Controls.Add(Me.textUtilidad)
        Me.pnlMensaje.Controls.Add(Me.btnImprimir)
        Me.pnlMensaje.Controls.Add(Me.labelComision)
        Me.pnlMensaje.Controls.Add(Me.labelFijos)
        Me.pnlMensaje.Controls.Add(Me.labelISR)
        Me.pnlMensaje.Controls.Add(Me.labelIVA)
        Me.pnlMensaje.Controls.Add(Me.labelUtilidad)
        Me.pnlMensaje.Controls.Add(Me.Label30)
        Me.pnlMensaje.Controls.Add(Me.textISR)
        Me.pnlMensaje.Controls.Add(Me.Label27)
        Me.pnlMensaje.Controls.Add(Me.textIVA)
        Me.pnlMensaje.Controls.Add(Me.Label28)
        Me.pnlMensaje.Controls.Add(Me.labelCostos)
        Me.pnlMensaje.Controls.Add(Me.Label26)
        Me.pnlMensaje.Controls.Add(Me.labelIndirecto)
        Me.pnlMensaje.Controls.Add(Me.Label22)
        Me.pnlMensaje.Controls.Add(Me.textComision)
        Me.pnlMensaje.Controls.Add(Me.Label20)
        Me.pnlMensaje.Controls.Add(Me.textFijos)
        Me.pnlMensaje.Controls.Add(Me.Label19)
        Me.pnlMensaje.Controls.Add(Me.labelDirecto)
        Me.pnlMensaje.Controls.Add(Me.Label18)
        Me.pnlMensaje.Controls.Add(Me.labelGastos)
        Me.pnlMensaje.Controls.Add(Me.labelMateriales)
        Me.pnlMensaje.Controls.Add(Me.labelMano)
        Me.pnlMensaje.Controls.Add(Me.labelPrecio)
        Me.pnlMensaje.Controls.Add(Me.Label12)
        Me.pnlMensaje.Controls.Add(Me.Label11)
        Me.pnlMensaje.Controls.Add(Me.Label10)
        Me.pnlMensaje.Controls.Add(Me.Label9)
        Me.pnlMensaje.Controls.Add(Me.btnCerrar)
        Me.pnlMensaje.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMensaje.Location = New System.Drawing.Point(3, 406)
        Me.pnlMensaje.Name = "pnlMensaje"
        Me.pnlMensaje.Size = New System.Drawing.Size(986, 144)
        Me.pnlMensaje.TabIndex = 1
        '
        'txtFinal
        '
        Me.txtFinal.decimales = 2
        Me.txtFinal.Formato = "g"
        Me.txtFinal.Location = New System.Drawing.Point(173, 7)
        Me.txtFinal.Minimo = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtFinal.Name = "txtFinal"
        Me.txtFinal.Size = New System.Drawing.Size(106, 20)
        Me.txtFinal.TabIndex = 0
        Me.txtFinal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(280, 59)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(31, 13)
        Me.Label14.TabIndex = 46
        Me.Label14.Text = "Base"
        '
        'labelBase
        '
        Me.labelBase.Location = New System.Drawing.Point(173, 59)
        Me.labelBase.Name = "labelBase"
        Me.labelBase.Size = New System.Drawing.Size(103, 13)
        Me.labelBase.TabIndex = 45
        Me.labelBase.Text = "Q. 0.00"
        Me.labelBase.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'labelMargenNeto
        '
        Me.labelMargenNeto.AutoSize = True
        Me.labelMargenNeto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelMargenNeto.Location = New System.Drawing.Point(282, 106)
        Me.labelMargenNeto.Name = "labelMargenNeto"
        Me.labelMargenNeto.Size = New System.Drawing.Size(34, 13)
        Me.labelMargenNeto.TabIndex = 42
        Me.labelMargenNeto.Text = "0.0%"
        Me.labelMargenNeto.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(9, 59)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(74, 13)
        Me.Label13.TabIndex = 41
        Me.Label13.Text = "Margen Bruto:"
        '
        'textUtilidad
        '
        Me.textUtilidad.Location = New System.Drawing.Point(106, 56)
        Me.textUtilidad.Maximo = New Decimal(New Integer() {1, 0, 0, 0})
        Me.textUtilidad.Name = "textUtilidad"
        Me.textUtilidad.Size = New System.Drawing.Size(61, 20)
        Me.textUtilidad.TabIndex = 2
        Me.textUtilidad.Text = "0.000%"
        Me.textUtilidad.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.textUtilidad.Valor = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'btnImprimir
        '
        Me.btnImprimir.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnImprimir.Location = New System.Drawing.Point(905, 43)
        Me.btnImprimir.Name = "btnImprimir"
        Me.btnImprimir.Size = New System.Drawing.Size(72, 35)
        Me.btnImprimir.TabIndex = 6
        Me.btnImprimir.Text = "&Imprimir"
        Me.btnImprimir.UseVisualStyleBackColor = True
        '
        'labelComision
        '
        Me.labelComision.Location = New System.Drawing.Point(732, 59)
        Me.labelComision.Name = "labelComision"
        Me.labelComision.Size = New System.Drawing.Size(82, 13)
        Me.labelComision.TabIndex = 37
        Me.labelComision.Text = "Q. 0.00"
        Me.labelComision.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'labelFijos
        '
        Me.labelFijos.Location = New System.Drawing.Point(732, 33)
        Me.labelFijos.Name = "labelFijos"
        Me.labelFijos.Size = New System.Drawing.Size(82, 13)
        Me.labelFijos.TabIndex = 36
        Me.labelFijos.Text = "Q. 0.00"
        Me.labelFijos.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'labelISR
        '
        Me.labelISR.Location = New System.Drawing.Point(732, 85)
        Me.labelISR.Name = "labelISR"
        Me.labelISR.Size = New System.Drawing.Size(82, 13)
        Me.labelISR.TabIndex = 35
        Me.labelISR.Text = "Q. 0.00"
        Me.labelISR.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'labelIVA
        '
        Me.labelIVA.Location = New System.Drawing.Point(173, 36)
        Me.labelIVA.Name = "labelIVA"
        Me.labelIVA.Size = New System.Drawing.Size(103, 13)
        Me.labelIVA.TabIndex = 34
        Me.labelIVA.Text = "Q. 0.00"
        Me.labelIVA.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'labelUtilidad
        '
        Me.labelUtilidad.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelUtilidad.Location = New System.Drawing.Point(173, 106)
        Me.labelUtilidad.Name = "labelUtilidad"
        Me.labelUtilidad.Size = New System.Drawing.Size(103, 13)
        Me.labelUtilidad.TabIndex = 33
        Me.labelUtilidad.Text = "Q. 0.00"
        Me.labelUtilidad.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.Location = New System.Drawing.Point(9, 106)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(85, 13)
        Me.Label30.TabIndex = 32
        Me.Label30.Text = "Utilidad Neta:"
        '
        'textISR
        '
        Me.textISR.Location = New System.Drawing.Point(664, 82)
        Me.textISR.Maximo = New Decimal(New Integer() {1, 0, 0, 0})
        Me.textISR.Name = "textISR"
        Me.textISR.Size = New System.Drawing.Size(61, 20)
        Me.textISR.TabIndex = 5
        Me.textISR.Text = "0.000%"
        Me.textISR.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.textISR.Valor = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(568, 85)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(28, 13)
        Me.Label27.TabIndex = 30
        Me.Label27.Text = "ISR:"
        '
        'textIVA
        '
        Me.textIVA.Location = New System.Drawing.Point(106, 33)
        Me.textIVA.Maximo = New Decimal(New Integer() {1, 0, 0, 0})
        Me.textIVA.Name = "textIVA"
        Me.textIVA.Size = New System.Drawing.Size(61, 20)
        Me.textIVA.TabIndex = 1
        Me.textIVA.Text = "0.000%"
        Me.textIVA.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.textIVA.Valor = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(9, 36)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(27, 13)
        Me.Label28.TabIndex = 27
        Me.Label28.Text = "IVA:"
        '
        'labelCostos
        '
        Me.labelCostos.Location = New System.Drawing.Point(173, 82)
        Me.labelCostos.Name = "labelCostos"
        Me.labelCostos.Size = New System.Drawing.Size(103, 13)
        Me.labelCostos.TabIndex = 25
        Me.labelCostos.Text = "Q. 0.00"
        Me.labelCostos.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(9, 82)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(97, 13)
        Me.Label26.TabIndex = 24
        Me.Label26.Text = "Directo + Indirecto:"
        '
        'labelIndirecto
        '
        Me.labelIndirecto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelIndirecto.Location = New System.Drawing.Point(716, 10)
        Me.labelIndirecto.Name = "labelIndirecto"
        Me.labelIndirecto.Size = New System.Drawing.Size(97, 13)
        Me.labelIndirecto.TabIndex = 21
        Me.labelIndirecto.Text = "Q. 0.00"
        Me.labelIndirecto.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(568, 10)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(96, 13)
        Me.Label22.TabIndex = 20
        Me.Label22.Text = "Costo indirecto:"
        '
        'textComision
        '
        Me.textComision.Location = New System.Drawing.Point(664, 56)
        Me.textComision.Maximo = New Decimal(New Integer() {1, 0, 0, 0})
        Me.textComision.Name = "textComision"
        Me.textComision.Size = New System.Drawing.Size(61, 20)
        Me.textComision.TabIndex = 4
        Me.textComision.Text = "0.000%"
        Me.textComision.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.textComision.Valor = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(568, 59)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(82, 13)
        Me.Label20.TabIndex = 18
        Me.Label20.Text = "Comisión venta:"
        '
        'textFijos
        '
        Me.textFijos.Location = New System.Drawing.Point(664, 30)
        Me.textFijos.Maximo = New Decimal(New Integer() {1, 0, 0, 0})
        Me.textFijos.Name = "textFijos"
        Me.textFijos.Size = New System.Drawing.Size(61, 20)
        Me.textFijos.TabIndex = 3
        Me.textFijos.Text = "0.000%"
        Me.textFijos.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.textFijos.Valor = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(568, 33)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(90, 13)
        Me.Label19.TabIndex = 15
        Me.Label19.Text = "Contribución fijos:"
        '
        'labelDirecto
        '
        Me.labelDirecto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelDirecto.Location = New System.Drawing.Point(438, 10)
        Me.labelDirecto.Name = "labelDirecto"
        Me.labelDirecto.Size = New System.Drawing.Size(97, 13)
        Me.labelDirecto.TabIndex = 13
        Me.labelDirecto.Text = "Q. 0.00"
        Me.labelDirecto.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(356, 10)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(86, 13)
        Me.Label18.TabIndex = 12
        Me.Label18.Text = "Costo directo:"
        '
        'labelGastos
        '
        Me.labelGastos.Location = New System.Drawing.Point(453, 85)
        Me.labelGastos.Name = "labelGastos"
        Me.labelGastos.Size = New System.Drawing.Size(82, 13)
        Me.labelGastos.TabIndex = 11
        Me.labelGastos.Text = "Q. 0.00"
        Me.labelGastos.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'labelMateriales
        '
        Me.labelMateriales.Location = New System.Drawing.Point(438, 59)
        Me.labelMateriales.Name = "labelMateriales"
        Me.labelMateriales.Size = New System.Drawing.Size(97, 13)
        Me.labelMateriales.TabIndex = 10
        Me.labelMateriales.Text = "Q. 0.00"
        Me.labelMateriales.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'labelMano
        '
        Me.labelMano.Location = New System.Drawing.Point(438, 33)
        Me.labelMano.Name = "labelMano"
        Me.labelMano.Size = New System.Drawing.Size(97, 13)
        Me.labelMano.TabIndex = 9
        Me.labelMano.Text = "Q. 0.00"
        Me.labelMano.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'labelPrecio
        '
        Me.labelPrecio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelPrecio.Location = New System.Drawing.Point(70, 10)
        Me.labelPrecio.Name = "labelPrecio"
        Me.labelPrecio.Size = New System.Drawing.Size(97, 13)
        Me.labelPrecio.TabIndex = 8
        Me.labelPrecio.Text = "Q. 0.00"
        Me.labelPrecio.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(356, 85)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(43, 13)
        Me.Label12.TabIndex = 7
        Me.Label12.Text = "Gastos:"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(356, 59)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(58, 13)
        Me.Label11.TabIndex = 6
        Me.Label11.Text = "Materiales:"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(356, 33)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(76, 13)
        Me.Label10.TabIndex = 5
        Me.Label10.Text = "Mano de obra:"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(9, 10)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(47, 13)
        Me.Label9.TabIndex = 4
        Me.Label9.Text = "Precio:"
        '
        'btnCerrar
        '
        Me.btnCerrar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCerrar.Location = New System.Drawing.Point(905, 82)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(72, 35)
        Me.btnCerrar.TabIndex = 7
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'pnlTop
        '
        Me.pnlTop.Controls.Add(Me.txtSubtotalCosto)
        Me.pnlTop.Controls.Add(Me.Label6)
        Me.pnlTop.Controls.Add(Me.Label7)
        Me.pnlTop.Controls.Add(Me.txtCosto)
        Me.pnlTop.Controls.Add(Me.Label2)
        Me.pnlTop.Controls.Add(Me.txtFecha)
        Me.pnlTop.Controls.Add(Me.Label1)
        Me.pnlTop.Controls.Add(Me.cbbRubro)
        Me.pnlTop.Controls.Add(Me.chkAbierto)
        Me.pnlTop.Controls.Add(Me.Label3)
        Me.pnlTop.Controls.Add(Me.txtCantidad)
        Me.pnlTop.Controls.Add(Me.lblEditando)
        Me.pnlTop.Controls.Add(Me.lblNombre)
        Me.pnlTop.Controls.Add(Me.lblCodigo)
        Me.pnlTop.Controls.Add(Me.btnGuardar)
        Me.pnlTop.Controls.Add(Me.cbbNombre)
        Me.pnlTop.Controls.Add(Me.cbbCodigo)
        Me.pnlTop.Controls.Add(Me.txtDescripcion)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTop.Location = New System.Drawing.Point(3, 3)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(986, 100)
        Me.pnlTop.TabIndex = 0
        '
        'txtSubtotalCosto
        '
        Me.txtSubtotalCosto.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSubtotalCosto.decimales = 2
        Me.txtSubtotalCosto.Formato = "g"
        Me.txtSubtotalCosto.Location = New System.Drawing.Point(838, 70)
        Me.txtSubtotalCosto.Minimo = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtSubtotalCosto.Name = "txtSubtotalCosto"
        Me.txtSubtotalCosto.Size = New System.Drawing.Size(71, 20)
        Me.txtSubtotalCosto.TabIndex = 7
        Me.txtSubtotalCosto.Text = "Q0.00"
        Me.txtSubtotalCosto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label6
        '
        Me.Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(863, 51)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(46, 13)
        Me.Label6.TabIndex = 149
        Me.Label6.Text = "Subtotal"
        '
        'Label7
        '
        Me.Label7.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(759, 52)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(73, 13)
        Me.Label7.TabIndex = 148
        Me.Label7.Text = "Costo Unitario"
        '
        'txtCosto
        '
        Me.txtCosto.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCosto.decimales = 2
        Me.txtCosto.Formato = "g"
        Me.txtCosto.Location = New System.Drawing.Point(761, 70)
        Me.txtCosto.Minimo = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtCosto.Name = "txtCosto"
        Me.txtCosto.Size = New System.Drawing.Size(71, 20)
        Me.txtCosto.TabIndex = 6
        Me.txtCosto.Text = "Q0.00"
        Me.txtCosto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(9, 51)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(37, 13)
        Me.Label2.TabIndex = 145
        Me.Label2.Text = "Fecha"
        '
        'txtFecha
        '
        Me.txtFecha.Location = New System.Drawing.Point(9, 69)
        Me.txtFecha.Name = "txtFecha"
        Me.txtFecha.Size = New System.Drawing.Size(68, 20)
        Me.txtFecha.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(79, 51)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(36, 13)
        Me.Label1.TabIndex = 143
        Me.Label1.Text = "Rubro"
        '
        'cbbRubro
        '
        Me.cbbRubro.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbbRubro.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbbRubro.DropDownHeight = 130
        Me.cbbRubro.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbRubro.DropDownWidth = 120
        Me.cbbRubro.IntegralHeight = False
        Me.cbbRubro.Location = New System.Drawing.Point(83, 69)
        Me.cbbRubro.MaxDropDownItems = 10
        Me.cbbRubro.Name = "cbbRubro"
        Me.cbbRubro.Size = New System.Drawing.Size(145, 21)
        Me.cbbRubro.TabIndex = 1
        '
        'chkAbierto
        '
        Me.chkAbierto.AutoSize = True
        Me.chkAbierto.Location = New System.Drawing.Point(12, 19)
        Me.chkAbierto.Name = "chkAbierto"
        Me.chkAbierto.Size = New System.Drawing.Size(59, 17)
        Me.chkAbierto.TabIndex = 0
        Me.chkAbierto.TabStop = False
        Me.chkAbierto.Text = "&Abierto"
        Me.chkAbierto.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(230, 51)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(49, 13)
        Me.Label3.TabIndex = 141
        Me.Label3.Text = "Cantidad"
        '
        'txtCantidad
        '
        Me.txtCantidad.decimales = 2
        Me.txtCantidad.Formato = "g"
        Me.txtCantidad.Location = New System.Drawing.Point(233, 69)
        Me.txtCantidad.MaxLength = 5
        Me.txtCantidad.Minimo = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.txtCantidad.Name = "txtCantidad"
        Me.txtCantidad.Size = New System.Drawing.Size(46, 20)
        Me.txtCantidad.TabIndex = 2
        Me.txtCantidad.Text = "1"
        Me.txtCantidad.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblEditando
        '
        Me.lblEditando.AutoSize = True
        Me.lblEditando.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEditando.ForeColor = System.Drawing.Color.OrangeRed
        Me.lblEditando.Location = New System.Drawing.Point(656, 18)
        Me.lblEditando.Name = "lblEditando"
        Me.lblEditando.Size = New System.Drawing.Size(321, 16)
        Me.lblEditando.TabIndex = 11
        Me.lblEditando.Text = "Editando Línea (presione ESC para cancelar)"
        Me.lblEditando.Visible = False
        '
        'lblNombre
        '
        Me.lblNombre.AutoSize = True
        Me.lblNombre.Location = New System.Drawing.Point(433, 52)
        Me.lblNombre.Name = "lblNombre"
        Me.lblNombre.Size = New System.Drawing.Size(44, 13)
        Me.lblNombre.TabIndex = 7
        Me.lblNombre.Text = "Nombre"
        '
        'lblCodigo
        '
        Me.lblCodigo.AutoSize = True
        Me.lblCodigo.Location = New System.Drawing.Point(282, 51)
        Me.lblCodigo.Name = "lblCodigo"
        Me.lblCodigo.Size = New System.Drawing.Size(40, 13)
        Me.lblCodigo.TabIndex = 6
        Me.lblCodigo.Text = "Código"
        '
        'btnGuardar
        '
        Me.btnGuardar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnGuardar.Location = New System.Drawing.Point(915, 68)
        Me.btnGuardar.Name = "btnGuardar"
        Me.btnGuardar.Size = New System.Drawing.Size(62, 23)
        Me.btnGuardar.TabIndex = 11
        Me.btnGuardar.Text = "Agregar"
        Me.btnGuardar.UseVisualStyleBackColor = True
        '
        'cbbNombre
        '
        Me.cbbNombre.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbbNombre.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbbNombre.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbbNombre.Location = New System.Drawing.Point(438, 69)
        Me.cbbNombre.Name = "cbbNombre"
        Me.cbbNombre.Size = New System.Drawing.Size(317, 21)
        Me.cbbNombre.TabIndex = 4
        '
        'cbbCodigo
        '
        Me.cbbCodigo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbbCodigo.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbbCodigo.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbbCodigo.DropDownHeight = 130
        Me.cbbCodigo.DropDownWidth = 200
        Me.cbbCodigo.IntegralHeight = False
        Me.cbbCodigo.Location = New System.Drawing.Point(285, 69)
        Me.cbbCodigo.MaxDropDownItems = 10
        Me.cbbCodigo.Name = "cbbCodigo"
        Me.cbbCodigo.Size = New System.Drawing.Size(147, 21)
        Me.cbbCodigo.TabIndex = 3
        '
        'txtDescripcion
        '
        Me.txtDescripcion.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDescripcion.Location = New System.Drawing.Point(285, 68)
        Me.txtDescripcion.MaxLength = 250
        Me.txtDescripcion.Multiline = True
        Me.txtDescripcion.Name = "txtDescripcion"
        Me.txtDescripcion.Size = New System.Drawing.Size(470, 23)
        Me.txtDescripcion.TabIndex = 5
        Me.txtDescripcion.Visible = False
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 531)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(992, 22)
        Me.StatusStrip1.TabIndex = 1
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ReportManager1
        '
        Me.ReportManager1.DataSources = New PerpetuumSoft.Reporting.Components.ObjectPointerCollection(New String(-1) {}, New Object(-1) {})
        Me.ReportManager1.OwnerForm = Me
        Me.ReportManager1.Reports.AddRange(New PerpetuumSoft.Reporting.Components.ReportSlot() {Me.Presupuesto})
        '
        'Presupuesto
        '
        Me.Presupuesto.DocumentStream = resources.GetString("Presupuesto.DocumentStream")
        Me.Presupuesto.ReportName = "Presupuesto"
        '
        'EditarLineasPresupuestoProyecto
        '
        Me.AcceptButton = Me.btnGuardar
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(992, 553)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.KeyPreview = True
        Me.Name = "EditarLineasPresupuestoProyecto"
        Me.Text = "EditarLineasVenta"
        Me.TableLayoutPanel1.ResumeLayout(False)
        CType(Me.dgvLineas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlMensaje.ResumeLayout(False)
        Me.pnlMensaje.PerformLayout()
        Me.pnlTop.ResumeLayout(False)
        Me.pnlTop.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents dgvLineas As System.Windows.Forms.DataGridView
    Friend WithEvents pnlMensaje As System.Windows.Forms.Panel
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents labelGastos As System.Windows.Forms.Label
    Friend WithEvents labelMateriales As System.Windows.Forms.Label
    Friend WithEvents labelMano As System.Windows.Forms.Label
    Friend WithEvents labelPrecio As System.Windows.Forms.Label
    Friend WithEvents labelDirecto As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents textFijos As General.Controles.TextBoxPorcentaje
    Friend WithEvents textComision As General.Controles.TextBoxPorcentaje
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents labelIndirecto As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents labelUtilidad As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents textISR As General.Controles.TextBoxPorcentaje
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents textIVA As General.Controles.TextBoxPorcentaje
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents labelCostos As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents labelIVA As System.Windows.Forms.Label
    Friend WithEvents labelFijos As System.Windows.Forms.Label
    Friend WithEvents labelISR As System.Windows.Forms.Label
    Friend WithEvents labelComision As System.Windows.Forms.Label
    Friend WithEvents btnImprimir As System.Windows.Forms.Button
    Friend WithEvents textUtilidad As General.Controles.TextBoxPorcentaje
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents labelBase As System.Windows.Forms.Label
    Friend WithEvents labelMargenNeto As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtFinal As General.Controles.TextBoxDecimal
    Friend WithEvents ReportManager1 As PerpetuumSoft.Reporting.Components.ReportManager
    Friend WithEvents Presupuesto As PerpetuumSoft.Reporting.Components.InlineReportSlot
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents txtSubtotalCosto As General.Controles.TextBoxDecimal
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtCosto As General.Controles.TextBoxDecimal
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtFecha As General.Controles.TextBoxFecha
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cbbRubro As System.Windows.Forms.ComboBox
    Friend WithEvents chkAbierto As System.Windows.Forms.CheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtCantidad As General.Controles.TextBoxDecimal
    Friend WithEvents lblEditando As System.Windows.Forms.Label
    Friend WithEvents lblNombre As System.Windows.Forms.Label
    Friend WithEvents lblCodigo As System.Windows.Forms.Label
    Friend WithEvents btnGuardar As System.Windows.Forms.Button
    Friend WithEvents cbbNombre As System.Windows.Forms.ComboBox
    Friend WithEvents cbbCodigo As System.Windows.Forms.ComboBox
    Friend WithEvents txtDescripcion As System.Windows.Forms.TextBox
End Class
End Namespace
