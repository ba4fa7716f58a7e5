Namespace Gui
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EditarLineasCotizacionImportacion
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
        Me.btnGuardar = New System.Windows.Forms.Button()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.pnlTop = New System.Windows.Forms.Panel()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtNotas = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtGrupo = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtFob = New DORSANIA.General.Controles.TextBoxDecimal()
        Me.chkAbierto = New System.Windows.Forms.CheckBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtCantidad = New DORSANIA.General.Controles.TextBoxDecimal()
        Me.lblTotal = New DORSANIA.General.Controles.LabelFormato()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lblEditando = New System.Windows.Forms.Label()
        Me.lblNombre = New System.Windows.Forms.Label()
        Me.lblCodigo = New System.Windows.Forms.Label()
        Me.cbbNombre = New System.Windows.Forms.ComboBox()
        Me.cbbCodigo = New System.Windows.Forms.ComboBox()
        Me.txtDescripcion = New System.Windows.Forms.TextBox()
        Me.dgvLineas = New System.Windows.Forms.DataGridView()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.txtDescuento = New DORSANIA.General.Controles.TextBoxPorcentaje()
        Me.txtMargen = New DORSANIA.General.Controles.TextBoxPorcentaje()
        Me.txtCop = New DORSANIA.General.Controles.TextBoxPorcentaje()
        Me.txtAduanales = New DORSANIA.General.Controles.TextBoxPorcentaje()
        Me.txtIva = New DORSANIA.General.Controles.TextBoxPorcentaje()
        Me.txtArancel = New DORSANIA.General.Controles.TextBoxPorcentaje()
        Me.txtEnvio = New DORSANIA.General.Controles.TextBoxPorcentaje()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.pnlMensaje = New System.Windows.Forms.Panel()
        Me.btnBajar = New System.Windows.Forms.Button()
        Me.btnSubir = New System.Windows.Forms.Button()
        Me.btnPreciosSinCentavos = New System.Windows.Forms.Button()
        Me.btnPreciosSugeridos = New System.Windows.Forms.Button()
        Me.btnRefrescar = New System.Windows.Forms.Button()
        Me.btnImprimir = New System.Windows.Forms.Button()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ReportManager1 = New PerpetuumSoft.Reporting.Components.ReportManager(Me.components)
        Me.TableLayoutPanel1.SuspendLayout()
        Me.pnlTop.SuspendLayout()
        CType(Me.dgvLineas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.pnlMensaje.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnGuardar
        '
        Me.btnGuardar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnGuardar.Location = New System.Drawing.Point(784, 64)
        Me.btnGuardar.Name = "btnGuardar"
        Me.btnGuardar.Size = New System.Drawing.Size(82, 23)
        Me.btnGuardar.TabIndex = 7
        Me.btnGuardar.Text = "Agregar"
        Me.btnGuardar.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 108.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.pnlTop, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.dgvLineas, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.pnlMensaje, 1, 2)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 3
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 153.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 71.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(989, 510)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'pnlTop
        '
        Me.pnlTop.Controls.Add(Me.Label5)
        Me.pnlTop.Controls.Add(Me.txtNotas)
        Me.pnlTop.Controls.Add(Me.Label14)
        Me.pnlTop.Controls.Add(Me.txtGrupo)
        Me.pnlTop.Controls.Add(Me.Label13)
        Me.pnlTop.Controls.Add(Me.Label1)
        Me.pnlTop.Controls.Add(Me.txtFob)
        Me.pnlTop.Controls.Add(Me.chkAbierto)
        Me.pnlTop.Controls.Add(Me.Label3)
        Me.pnlTop.Controls.Add(Me.txtCantidad)
        Me.pnlTop.Controls.Add(Me.lblTotal)
        Me.pnlTop.Controls.Add(Me.Label7)
        Me.pnlTop.Controls.Add(Me.lblEditando)
        Me.pnlTop.Controls.Add(Me.lblNombre)
        Me.pnlTop.Controls.Add(Me.lblCodigo)
        Me.pnlTop.Controls.Add(Me.btnGuardar)
        Me.pnlTop.Controls.Add(Me.cbbNombre)
        Me.pnlTop.Controls.Add(Me.cbbCodigo)
        Me.pnlTop.Controls.Add(Me.txtDescripcion)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTop.Location = New System.Drawing.Point(111, 3)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(875, 147)
        Me.pnlTop.TabIndex = 1
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(18, 123)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(38, 13)
        Me.Label5.TabIndex = 163
        Me.Label5.Text = "Notas:"
        '
        'txtNotas
        '
        Me.txtNotas.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNotas.Location = New System.Drawing.Point(62, 120)
        Me.txtNotas.MaxLength = 250
        Me.txtNotas.Name = "txtNotas"
        Me.txtNotas.Size = New System.Drawing.Size(804, 20)
        Me.txtNotas.TabIndex = 6
        '
        'Label14
        '
        Me.Label14.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(528, 50)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(36, 13)
        Me.Label14.TabIndex = 161
        Me.Label14.Text = "Grupo"
        '
        'txtGrupo
        '
        Me.txtGrupo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtGrupo.Location = New System.Drawing.Point(531, 66)
        Me.txtGrupo.Name = "txtGrupo"
        Me.txtGrupo.Size = New System.Drawing.Size(170, 20)
        Me.txtGrupo.TabIndex = 4
        '
        'Label13
        '
        Me.Label13.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(704, 50)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(28, 13)
        Me.Label13.TabIndex = 159
        Me.Label13.Text = "FOB"
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(293, 517)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(28, 13)
        Me.Label1.TabIndex = 143
        Me.Label1.Text = "FOB"
        '
        'txtFob
        '
        Me.txtFob.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFob.decimales = 2
        Me.txtFob.Formato = "FMoneda"
        Me.txtFob.HideSelection = False
        Me.txtFob.Location = New System.Drawing.Point(707, 66)
        Me.txtFob.Minimo = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtFob.Name = "txtFob"
        Me.txtFob.ReadOnly = True
        Me.txtFob.Size = New System.Drawing.Size(71, 20)
        Me.txtFob.TabIndex = 5
        Me.txtFob.Text = "$0.00"
        Me.txtFob.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'chkAbierto
        '
        Me.chkAbierto.AutoSize = True
        Me.chkAbierto.Location = New System.Drawing.Point(10, 15)
        Me.chkAbierto.Name = "chkAbierto"
        Me.chkAbierto.Size = New System.Drawing.Size(59, 17)
        Me.chkAbierto.TabIndex = 9
        Me.chkAbierto.TabStop = False
        Me.chkAbierto.Text = "&Abierto"
        Me.chkAbierto.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(7, 50)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(49, 13)
        Me.Label3.TabIndex = 141
        Me.Label3.Text = "Cantidad"
        '
        'txtCantidad
        '
        Me.txtCantidad.decimales = 2
        Me.txtCantidad.Formato = "g"
        Me.txtCantidad.Location = New System.Drawing.Point(10, 68)
        Me.txtCantidad.MaxLength = 50
        Me.txtCantidad.Minimo = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.txtCantidad.Name = "txtCantidad"
        Me.txtCantidad.Size = New System.Drawing.Size(46, 20)
        Me.txtCantidad.TabIndex = 0
        Me.txtCantidad.Text = "1"
        Me.txtCantidad.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblTotal
        '
        Me.lblTotal.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotal.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblTotal.Location = New System.Drawing.Point(643, 8)
        Me.lblTotal.Name = "lblTotal"
        Me.lblTotal.Size = New System.Drawing.Size(223, 24)
        Me.lblTotal.TabIndex = 139
        Me.lblTotal.Text = "$0.00"
        Me.lblTotal.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblTotal.UseCompatibleTextRendering = True
        '
        'Label7
        '
        Me.Label7.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(454, 8)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(110, 27)
        Me.Label7.TabIndex = 138
        Me.Label7.Text = "Costo Total:"
        Me.Label7.UseCompatibleTextRendering = True
        '
        'lblEditando
        '
        Me.lblEditando.AutoSize = True
        Me.lblEditando.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEditando.ForeColor = System.Drawing.Color.OrangeRed
        Me.lblEditando.Location = New System.Drawing.Point(75, 14)
        Me.lblEditando.Name = "lblEditando"
        Me.lblEditando.Size = New System.Drawing.Size(321, 16)
        Me.lblEditando.TabIndex = 11
        Me.lblEditando.Text = "Editando Línea (presione ESC para cancelar)"
        Me.lblEditando.Visible = False
        '
        'lblNombre
        '
        Me.lblNombre.AutoSize = True
        Me.lblNombre.Location = New System.Drawing.Point(171, 50)
        Me.lblNombre.Name = "lblNombre"
        Me.lblNombre.Size = New System.Drawing.Size(44, 13)
        Me.lblNombre.TabIndex = 7
        Me.lblNombre.Text = "Nombre"
        '
        'lblCodigo
        '
        Me.lblCodigo.AutoSize = True
        Me.lblCodigo.Location = New System.Drawing.Point(62, 50)
        Me.lblCodigo.Name = "lblCodigo"
        Me.lblCodigo.Size = New System.Drawing.Size(40, 13)
        Me.lblCodigo.TabIndex = 6
        Me.lblCodigo.Text = "Código"
        '
        'cbbNombre
        '
        Me.cbbNombre.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbbNombre.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbbNombre.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbbNombre.Location = New System.Drawing.Point(174, 67)
        Me.cbbNombre.Name = "cbbNombre"
        Me.cbbNombre.Size = New System.Drawing.Size(351, 21)
        Me.cbbNombre.TabIndex = 2
        '
        'cbbCodigo
        '
        Me.cbbCodigo.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbbCodigo.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbbCodigo.DropDownHeight = 130
        Me.cbbCodigo.DropDownWidth = 200
        Me.cbbCodigo.IntegralHeight = False
        Me.cbbCodigo.Location = New System.Drawing.Point(62, 67)
        Me.cbbCodigo.MaxDropDownItems = 10
        Me.cbbCodigo.Name = "cbbCodigo"
        Me.cbbCodigo.Size = New System.Drawing.Size(106, 21)
        Me.cbbCodigo.TabIndex = 1
        '
        'txtDescripcion
        '
        Me.txtDescripcion.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDescripcion.Location = New System.Drawing.Point(62, 66)
        Me.txtDescripcion.MaxLength = 250
        Me.txtDescripcion.Multiline = True
        Me.txtDescripcion.Name = "txtDescripcion"
        Me.txtDescripcion.Size = New System.Drawing.Size(463, 49)
        Me.txtDescripcion.TabIndex = 3
        Me.txtDescripcion.Visible = False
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
        Me.dgvLineas.Location = New System.Drawing.Point(111, 156)
        Me.dgvLineas.Name = "dgvLineas"
        Me.dgvLineas.ReadOnly = True
        Me.dgvLineas.RowHeadersVisible = False
        Me.dgvLineas.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvLineas.Size = New System.Drawing.Size(875, 280)
        Me.dgvLineas.StandardTab = True
        Me.dgvLineas.TabIndex = 1
        Me.dgvLineas.TabStop = False
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.txtDescuento)
        Me.Panel1.Controls.Add(Me.txtMargen)
        Me.Panel1.Controls.Add(Me.txtCop)
        Me.Panel1.Controls.Add(Me.txtAduanales)
        Me.Panel1.Controls.Add(Me.txtIva)
        Me.Panel1.Controls.Add(Me.txtArancel)
        Me.Panel1.Controls.Add(Me.txtEnvio)
        Me.Panel1.Controls.Add(Me.Label12)
        Me.Panel1.Controls.Add(Me.Label11)
        Me.Panel1.Controls.Add(Me.Label9)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label10)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(3, 3)
        Me.Panel1.Name = "Panel1"
        Me.TableLayoutPanel1.SetRowSpan(Me.Panel1, 3)
        Me.Panel1.Size = New System.Drawing.Size(102, 504)
        Me.Panel1.TabIndex = 0
        '
        'txtDescuento
        '
        Me.txtDescuento.Location = New System.Drawing.Point(8, 379)
        Me.txtDescuento.Maximo = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txtDescuento.Name = "txtDescuento"
        Me.txtDescuento.Size = New System.Drawing.Size(79, 20)
        Me.txtDescuento.TabIndex = 8
        Me.txtDescuento.Text = "0.000%"
        Me.txtDescuento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtDescuento.Valor = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'txtMargen
        '
        Me.txtMargen.Location = New System.Drawing.Point(8, 327)
        Me.txtMargen.Maximo = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txtMargen.Name = "txtMargen"
        Me.txtMargen.Size = New System.Drawing.Size(79, 20)
        Me.txtMargen.TabIndex = 7
        Me.txtMargen.Text = "0.000%"
        Me.txtMargen.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtMargen.Valor = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'txtCop
        '
        Me.txtCop.Location = New System.Drawing.Point(8, 275)
        Me.txtCop.Maximo = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txtCop.Name = "txtCop"
        Me.txtCop.ReadOnly = True
        Me.txtCop.Size = New System.Drawing.Size(79, 20)
        Me.txtCop.TabIndex = 6
        Me.txtCop.Text = "0.000%"
        Me.txtCop.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtCop.Valor = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'txtAduanales
        '
        Me.txtAduanales.Location = New System.Drawing.Point(8, 223)
        Me.txtAduanales.Maximo = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txtAduanales.Name = "txtAduanales"
        Me.txtAduanales.Size = New System.Drawing.Size(79, 20)
        Me.txtAduanales.TabIndex = 5
        Me.txtAduanales.Text = "0.000%"
        Me.txtAduanales.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtAduanales.Valor = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'txtIva
        '
        Me.txtIva.Location = New System.Drawing.Point(8, 171)
        Me.txtIva.Maximo = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txtIva.Name = "txtIva"
        Me.txtIva.Size = New System.Drawing.Size(79, 20)
        Me.txtIva.TabIndex = 4
        Me.txtIva.Text = "0.000%"
        Me.txtIva.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtIva.Valor = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'txtArancel
        '
        Me.txtArancel.Location = New System.Drawing.Point(8, 119)
        Me.txtArancel.Maximo = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txtArancel.Name = "txtArancel"
        Me.txtArancel.Size = New System.Drawing.Size(79, 20)
        Me.txtArancel.TabIndex = 3
        Me.txtArancel.Text = "0.000%"
        Me.txtArancel.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtArancel.Valor = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'txtEnvio
        '
        Me.txtEnvio.Location = New System.Drawing.Point(8, 67)
        Me.txtEnvio.Maximo = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txtEnvio.Name = "txtEnvio"
        Me.txtEnvio.Size = New System.Drawing.Size(79, 20)
        Me.txtEnvio.TabIndex = 2
        Me.txtEnvio.Text = "0.000%"
        Me.txtEnvio.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtEnvio.Valor = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(8, 363)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(59, 13)
        Me.Label12.TabIndex = 157
        Me.Label12.Text = "Descuento"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(8, 311)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(43, 13)
        Me.Label11.TabIndex = 155
        Me.Label11.Text = "Margen"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(6, 263)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(29, 13)
        Me.Label9.TabIndex = 153
        Me.Label9.Text = "COP"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(8, 51)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(36, 13)
        Me.Label2.TabIndex = 145
        Me.Label2.Text = "Envío"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(8, 207)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(57, 13)
        Me.Label10.TabIndex = 151
        Me.Label10.Text = "Aduanales"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(8, 103)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(43, 13)
        Me.Label8.TabIndex = 147
        Me.Label8.Text = "Arancel"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 159)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(24, 13)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "IVA"
        '
        'pnlMensaje
        '
        Me.pnlMensaje.Controls.Add(Me.btnBajar)
        Me.pnlMensaje.Controls.Add(Me.btnSubir)
        Me.pnlMensaje.Controls.Add(Me.btnPreciosSinCentavos)
        Me.pnlMensaje.Controls.Add(Me.btnPreciosSugeridos)
        Me.pnlMensaje.Controls.Add(Me.btnRefrescar)
        Me.pnlMensaje.Controls.Add(Me.btnImprimir)
        Me.pnlMensaje.Controls.Add(Me.btnCerrar)
        Me.pnlMensaje.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMensaje.Location = New System.Drawing.Point(111, 442)
        Me.pnlMensaje.Name = "pnlMensaje"
        Me.pnlMensaje.Size = New System.Drawing.Size(875, 65)
        Me.pnlMensaje.TabIndex = 2
        '
        'btnBajar
        '
        Me.btnBajar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBajar.Location = New System.Drawing.Point(165, 34)
        Me.btnBajar.Name = "btnBajar"
        Me.btnBajar.Size = New System.Drawing.Size(101, 29)
        Me.btnBajar.TabIndex = 9
        Me.btnBajar.Text = "Bajar"
        Me.btnBajar.UseVisualStyleBackColor = True
        '
        'btnSubir
        '
        Me.btnSubir.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSubir.Location = New System.Drawing.Point(165, 3)
        Me.btnSubir.Name = "btnSubir"
        Me.btnSubir.Size = New System.Drawing.Size(101, 29)
        Me.btnSubir.TabIndex = 8
        Me.btnSubir.Text = "Subir"
        Me.btnSubir.UseVisualStyleBackColor = True
        '
        'btnPreciosSinCentavos
        '
        Me.btnPreciosSinCentavos.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPreciosSinCentavos.Location = New System.Drawing.Point(524, 17)
        Me.btnPreciosSinCentavos.Name = "btnPreciosSinCentavos"
        Me.btnPreciosSinCentavos.Size = New System.Drawing.Size(120, 35)
        Me.btnPreciosSinCentavos.TabIndex = 3
        Me.btnPreciosSinCentavos.Text = "Precios Sin Centavos"
        Me.btnPreciosSinCentavos.UseVisualStyleBackColor = True
        '
        'btnPreciosSugeridos
        '
        Me.btnPreciosSugeridos.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPreciosSugeridos.Location = New System.Drawing.Point(398, 17)
        Me.btnPreciosSugeridos.Name = "btnPreciosSugeridos"
        Me.btnPreciosSugeridos.Size = New System.Drawing.Size(120, 35)
        Me.btnPreciosSugeridos.TabIndex = 3
        Me.btnPreciosSugeridos.Text = "Precios Sugeridos"
        Me.btnPreciosSugeridos.UseVisualStyleBackColor = True
        '
        'btnRefrescar
        '
        Me.btnRefrescar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRefrescar.Location = New System.Drawing.Point(272, 17)
        Me.btnRefrescar.Name = "btnRefrescar"
        Me.btnRefrescar.Size = New System.Drawing.Size(120, 35)
        Me.btnRefrescar.TabIndex = 2
        Me.btnRefrescar.Text = "Refrescar Lista"
        Me.btnRefrescar.UseVisualStyleBackColor = True
        '
        'btnImprimir
        '
        Me.btnImprimir.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnImprimir.Location = New System.Drawing.Point(650, 17)
        Me.btnImprimir.Name = "btnImprimir"
        Me.btnImprimir.Size = New System.Drawing.Size(120, 35)
        Me.btnImprimir.TabIndex = 0
        Me.btnImprimir.Text = "Imprimir"
        Me.btnImprimir.UseVisualStyleBackColor = True
        '
        'btnCerrar
        '
        Me.btnCerrar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCerrar.Location = New System.Drawing.Point(776, 17)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(90, 35)
        Me.btnCerrar.TabIndex = 1
        Me.btnCerrar.Text = "Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 510)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(989, 22)
        Me.StatusStrip1.TabIndex = 1
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ReportManager1
        '
        Me.ReportManager1.DataSources = New PerpetuumSoft.Reporting.Components.ObjectPointerCollection(New String(-1) {}, New Object(-1) {})
        Me.ReportManager1.OwnerForm = Me
        '
        'EditarLineasCotizacionPresupuesto
        '
        Me.AcceptButton = Me.btnGuardar
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(989, 532)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.KeyPreview = True
        Me.Name = "EditarLineasCotizacionPresupuesto"
        Me.Text = "EditarLineasCotizacionPresupuesto"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.pnlTop.ResumeLayout(False)
        Me.pnlTop.PerformLayout()
        CType(Me.dgvLineas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.pnlMensaje.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents cbbNombre As System.Windows.Forms.ComboBox
    Friend WithEvents cbbCodigo As System.Windows.Forms.ComboBox
    Friend WithEvents btnGuardar As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblNombre As System.Windows.Forms.Label
    Friend WithEvents lblCodigo As System.Windows.Forms.Label
    Friend WithEvents lblEditando As System.Windows.Forms.Label
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents lblTotal As General.Controles.LabelFormato
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtCantidad As General.Controles.TextBoxDecimal
    Friend WithEvents txtDescripcion As System.Windows.Forms.TextBox
    Friend WithEvents chkAbierto As System.Windows.Forms.CheckBox
    Friend WithEvents ReportManager1 As PerpetuumSoft.Reporting.Components.ReportManager
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtFob As General.Controles.TextBoxDecimal
    Friend WithEvents dgvLineas As System.Windows.Forms.DataGridView
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtDescuento As General.Controles.TextBoxPorcentaje
    Friend WithEvents txtMargen As General.Controles.TextBoxPorcentaje
    Friend WithEvents txtCop As General.Controles.TextBoxPorcentaje
    Friend WithEvents txtAduanales As General.Controles.TextBoxPorcentaje
    Friend WithEvents txtIva As General.Controles.TextBoxPorcentaje
    Friend WithEvents txtArancel As General.Controles.TextBoxPorcentaje
    Friend WithEvents txtEnvio As General.Controles.TextBoxPorcentaje
    Friend WithEvents pnlMensaje As System.Windows.Forms.Panel
    Friend WithEvents btnImprimir As System.Windows.Forms.Button
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtGrupo As System.Windows.Forms.TextBox
    Friend WithEvents btnRefrescar As System.Windows.Forms.Button
    Friend WithEvents btnPreciosSinCentavos As System.Windows.Forms.Button
    Friend WithEvents btnPreciosSugeridos As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtNotas As System.Windows.Forms.TextBox
    Friend WithEvents btnBajar As System.Windows.Forms.Button
    Friend WithEvents btnSubir As System.Windows.Forms.Button
End Class
End Namespace
