Namespace Gui
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EditarHojaTrabajo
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
        Me.tlpBase = New System.Windows.Forms.TableLayoutPanel()
        Me.grCodigosReferencia = New System.Windows.Forms.GroupBox()
        Me.lstvCodigos = New System.Windows.Forms.ListView()
        Me.splitDescripcionNotas = New System.Windows.Forms.SplitContainer()
        Me.grDescripcion = New System.Windows.Forms.GroupBox()
        Me.txtDescripcion = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.grNotas = New System.Windows.Forms.GroupBox()
        Me.txtNotas = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.grImagenes = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.lstImagenes = New System.Windows.Forms.ListView()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.btnVerImagen = New System.Windows.Forms.Button()
        Me.btnAgregarImagen = New System.Windows.Forms.Button()
        Me.btnEliminarImagen = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnQuitarCotizacion = New System.Windows.Forms.Button()
        Me.lblCotizacion = New System.Windows.Forms.Label()
        Me.btnBuscarCotizacion = New System.Windows.Forms.Button()
        Me.btnEditarCotizacion = New System.Windows.Forms.Button()
        Me.chkCotizar = New DORSANIA.General.Controles.Edicion.CheckBox()
        Me.grbDocumento = New System.Windows.Forms.GroupBox()
        Me.chkCerrada = New DORSANIA.General.Controles.Edicion.CheckBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cbbRubro = New System.Windows.Forms.ComboBox()
        Me.labelDias = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtFechaFin = New DORSANIA.General.Controles.Edicion.TextBoxFecha()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtPrecio = New DORSANIA.General.Controles.Edicion.TextBoxDecimal()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.lblCostoServicio = New System.Windows.Forms.Label()
        Me.txtCosto = New DORSANIA.General.Controles.Edicion.TextBoxDecimal()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cbbTipo = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtHoras = New DORSANIA.General.Controles.Edicion.TextBoxDecimal()
        Me.cbbEncargado = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblAsociacion = New System.Windows.Forms.Label()
        Me.btnBuscar = New System.Windows.Forms.Button()
        Me.btnEditar = New System.Windows.Forms.Button()
        Me.labelAsociacion = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblFecha = New System.Windows.Forms.Label()
        Me.txtFecha = New DORSANIA.General.Controles.Edicion.TextBoxFecha()
        Me.lblNumero = New System.Windows.Forms.Label()
        Me.cbbTipoServicio = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.txtNumero = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.lblTipo = New System.Windows.Forms.Label()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnImprimir = New System.Windows.Forms.Button()
        Me.btnGuardar = New System.Windows.Forms.Button()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.ReportManager1 = New PerpetuumSoft.Reporting.Components.ReportManager(Me.components)
        Me.tlpBase.SuspendLayout()
        Me.grCodigosReferencia.SuspendLayout()
        CType(Me.splitDescripcionNotas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.splitDescripcionNotas.Panel1.SuspendLayout()
        Me.splitDescripcionNotas.Panel2.SuspendLayout()
        Me.splitDescripcionNotas.SuspendLayout()
        Me.grDescripcion.SuspendLayout()
        Me.grNotas.SuspendLayout()
        Me.grImagenes.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.grbDocumento.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'tlpBase
        '
        Me.tlpBase.ColumnCount = 2
        Me.tlpBase.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 512.0!))
        Me.tlpBase.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpBase.Controls.Add(Me.grCodigosReferencia, 1, 2)
        Me.tlpBase.Controls.Add(Me.splitDescripcionNotas, 0, 2)
        Me.tlpBase.Controls.Add(Me.grImagenes, 1, 1)
        Me.tlpBase.Controls.Add(Me.GroupBox1, 1, 0)
        Me.tlpBase.Controls.Add(Me.grbDocumento, 0, 0)
        Me.tlpBase.Controls.Add(Me.TableLayoutPanel2, 0, 3)
        Me.tlpBase.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpBase.Location = New System.Drawing.Point(0, 0)
        Me.tlpBase.Name = "tlpBase"
        Me.tlpBase.RowCount = 4
        Me.tlpBase.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 105.0!))
        Me.tlpBase.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 244.0!))
        Me.tlpBase.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpBase.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 65.0!))
        Me.tlpBase.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpBase.Size = New System.Drawing.Size(979, 586)
        Me.tlpBase.TabIndex = 0
        '
        'grCodigosReferencia
        '
        Me.grCodigosReferencia.Controls.Add(Me.lstvCodigos)
        Me.grCodigosReferencia.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grCodigosReferencia.Location = New System.Drawing.Point(515, 352)
        Me.grCodigosReferencia.Name = "grCodigosReferencia"
        Me.grCodigosReferencia.Size = New System.Drawing.Size(461, 166)
        Me.grCodigosReferencia.TabIndex = 12
        Me.grCodigosReferencia.TabStop = False
        Me.grCodigosReferencia.Text = "Códigos de Referencia"
        '
        'lstvCodigos
        '
        Me.lstvCodigos.Alignment = System.Windows.Forms.ListViewAlignment.SnapToGrid
        Me.lstvCodigos.CheckBoxes = True
        Me.lstvCodigos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstvCodigos.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lstvCodigos.Location = New System.Drawing.Point(3, 16)
        Me.lstvCodigos.MultiSelect = False
        Me.lstvCodigos.Name = "lstvCodigos"
        Me.lstvCodigos.Size = New System.Drawing.Size(455, 147)
        Me.lstvCodigos.TabIndex = 0
        Me.lstvCodigos.UseCompatibleStateImageBehavior = False
        Me.lstvCodigos.View = System.Windows.Forms.View.List
        '
        'splitDescripcionNotas
        '
        Me.splitDescripcionNotas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.splitDescripcionNotas.Location = New System.Drawing.Point(3, 352)
        Me.splitDescripcionNotas.Name = "splitDescripcionNotas"
        '
        'splitDescripcionNotas.Panel1
        '
        Me.splitDescripcionNotas.Panel1.Controls.Add(Me.grDescripcion)
        '
        'splitDescripcionNotas.Panel2
        '
        Me.splitDescripcionNotas.Panel2.Controls.Add(Me.grNotas)
        Me.splitDescripcionNotas.Size = New System.Drawing.Size(506, 166)
        Me.splitDescripcionNotas.SplitterDistance = 245
        Me.splitDescripcionNotas.TabIndex = 10
        '
        'grDescripcion
        '
        Me.grDescripcion.Controls.Add(Me.txtDescripcion)
        Me.grDescripcion.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grDescripcion.Location = New System.Drawing.Point(0, 0)
        Me.grDescripcion.Name = "grDescripcion"
        Me.grDescripcion.Size = New System.Drawing.Size(245, 166)
        Me.grDescripcion.TabIndex = 5
        Me.grDescripcion.TabStop = False
        Me.grDescripcion.Text = "De&scripción"
        '
        'txtDescripcion
        '
        Me.txtDescripcion.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtDescripcion.Location = New System.Drawing.Point(3, 16)
        Me.txtDescripcion.MaxLength = 3200
        Me.txtDescripcion.Multiline = True
        Me.txtDescripcion.Name = "txtDescripcion"
        Me.txtDescripcion.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtDescripcion.Size = New System.Drawing.Size(239, 147)
        Me.txtDescripcion.TabIndex = 0
        '
        'grNotas
        '
        Me.grNotas.Controls.Add(Me.txtNotas)
        Me.grNotas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grNotas.Location = New System.Drawing.Point(0, 0)
        Me.grNotas.Name = "grNotas"
        Me.grNotas.Size = New System.Drawing.Size(257, 166)
        Me.grNotas.TabIndex = 5
        Me.grNotas.TabStop = False
        Me.grNotas.Text = "Notas"
        '
        'txtNotas
        '
        Me.txtNotas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtNotas.Location = New System.Drawing.Point(3, 16)
        Me.txtNotas.MaxLength = 3200
        Me.txtNotas.Multiline = True
        Me.txtNotas.Name = "txtNotas"
        Me.txtNotas.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtNotas.Size = New System.Drawing.Size(251, 147)
        Me.txtNotas.TabIndex = 0
        '
        'grImagenes
        '
        Me.grImagenes.Controls.Add(Me.TableLayoutPanel3)
        Me.grImagenes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grImagenes.Location = New System.Drawing.Point(515, 108)
        Me.grImagenes.Name = "grImagenes"
        Me.grImagenes.Size = New System.Drawing.Size(461, 238)
        Me.grImagenes.TabIndex = 3
        Me.grImagenes.TabStop = False
        Me.grImagenes.Text = "Imágenes"
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.ColumnCount = 1
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.Controls.Add(Me.lstImagenes, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.Panel8, 0, 1)
        Me.TableLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(3, 16)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 2
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 38.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(455, 219)
        Me.TableLayoutPanel3.TabIndex = 0
        '
        'lstImagenes
        '
        Me.lstImagenes.Activation = System.Windows.Forms.ItemActivation.OneClick
        Me.lstImagenes.CheckBoxes = True
        Me.lstImagenes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstImagenes.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lstImagenes.LargeImageList = Me.ImageList1
        Me.lstImagenes.Location = New System.Drawing.Point(3, 3)
        Me.lstImagenes.MultiSelect = False
        Me.lstImagenes.Name = "lstImagenes"
        Me.lstImagenes.Size = New System.Drawing.Size(449, 175)
        Me.lstImagenes.TabIndex = 9
        Me.lstImagenes.UseCompatibleStateImageBehavior = False
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth24Bit
        Me.ImageList1.ImageSize = New System.Drawing.Size(128, 128)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'Panel8
        '
        Me.Panel8.Controls.Add(Me.btnVerImagen)
        Me.Panel8.Controls.Add(Me.btnAgregarImagen)
        Me.Panel8.Controls.Add(Me.btnEliminarImagen)
        Me.Panel8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel8.Location = New System.Drawing.Point(3, 184)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(449, 32)
        Me.Panel8.TabIndex = 8
        '
        'btnVerImagen
        '
        Me.btnVerImagen.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnVerImagen.Location = New System.Drawing.Point(0, 4)
        Me.btnVerImagen.Name = "btnVerImagen"
        Me.btnVerImagen.Size = New System.Drawing.Size(75, 23)
        Me.btnVerImagen.TabIndex = 0
        Me.btnVerImagen.Text = "Ver"
        Me.btnVerImagen.UseVisualStyleBackColor = True
        '
        'btnAgregarImagen
        '
        Me.btnAgregarImagen.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAgregarImagen.Enabled = False
        Me.btnAgregarImagen.Location = New System.Drawing.Point(287, 4)
        Me.btnAgregarImagen.Name = "btnAgregarImagen"
        Me.btnAgregarImagen.Size = New System.Drawing.Size(75, 23)
        Me.btnAgregarImagen.TabIndex = 1
        Me.btnAgregarImagen.Text = "Agregar"
        Me.btnAgregarImagen.UseVisualStyleBackColor = True
        '
        'btnEliminarImagen
        '
        Me.btnEliminarImagen.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEliminarImagen.Enabled = False
        Me.btnEliminarImagen.Location = New System.Drawing.Point(368, 4)
        Me.btnEliminarImagen.Name = "btnEliminarImagen"
        Me.btnEliminarImagen.Size = New System.Drawing.Size(75, 23)
        Me.btnEliminarImagen.TabIndex = 2
        Me.btnEliminarImagen.Text = "Eliminar"
        Me.btnEliminarImagen.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnQuitarCotizacion)
        Me.GroupBox1.Controls.Add(Me.lblCotizacion)
        Me.GroupBox1.Controls.Add(Me.btnBuscarCotizacion)
        Me.GroupBox1.Controls.Add(Me.btnEditarCotizacion)
        Me.GroupBox1.Controls.Add(Me.chkCotizar)
        Me.GroupBox1.Location = New System.Drawing.Point(515, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(460, 96)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Cotización"
        '
        'btnQuitarCotizacion
        '
        Me.btnQuitarCotizacion.Enabled = False
        Me.btnQuitarCotizacion.Location = New System.Drawing.Point(245, 65)
        Me.btnQuitarCotizacion.Name = "btnQuitarCotizacion"
        Me.btnQuitarCotizacion.Size = New System.Drawing.Size(64, 23)
        Me.btnQuitarCotizacion.TabIndex = 0
        Me.btnQuitarCotizacion.Text = "Quitar"
        Me.btnQuitarCotizacion.UseVisualStyleBackColor = True
        '
        'lblCotizacion
        '
        Me.lblCotizacion.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCotizacion.Location = New System.Drawing.Point(13, 42)
        Me.lblCotizacion.Name = "lblCotizacion"
        Me.lblCotizacion.Size = New System.Drawing.Size(441, 20)
        Me.lblCotizacion.TabIndex = 207
        Me.lblCotizacion.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnBuscarCotizacion
        '
        Me.btnBuscarCotizacion.Location = New System.Drawing.Point(315, 65)
        Me.btnBuscarCotizacion.Name = "btnBuscarCotizacion"
        Me.btnBuscarCotizacion.Size = New System.Drawing.Size(64, 23)
        Me.btnBuscarCotizacion.TabIndex = 1
        Me.btnBuscarCotizacion.Text = "&Buscar"
        Me.btnBuscarCotizacion.UseVisualStyleBackColor = True
        '
        'btnEditarCotizacion
        '
        Me.btnEditarCotizacion.Enabled = False
        Me.btnEditarCotizacion.Location = New System.Drawing.Point(385, 65)
        Me.btnEditarCotizacion.Name = "btnEditarCotizacion"
        Me.btnEditarCotizacion.Size = New System.Drawing.Size(64, 23)
        Me.btnEditarCotizacion.TabIndex = 2
        Me.btnEditarCotizacion.Text = "E&ditar"
        Me.btnEditarCotizacion.UseVisualStyleBackColor = True
        '
        'chkCotizar
        '
        Me.chkCotizar.AutoSize = True
        Me.chkCotizar.Location = New System.Drawing.Point(13, 22)
        Me.chkCotizar.Name = "chkCotizar"
        Me.chkCotizar.Size = New System.Drawing.Size(58, 17)
        Me.chkCotizar.TabIndex = 203
        Me.chkCotizar.Text = "Cotizar"
        Me.chkCotizar.UseVisualStyleBackColor = True
        '
        'grbDocumento
        '
        Me.grbDocumento.Controls.Add(Me.chkCerrada)
        Me.grbDocumento.Controls.Add(Me.Label7)
        Me.grbDocumento.Controls.Add(Me.cbbRubro)
        Me.grbDocumento.Controls.Add(Me.labelDias)
        Me.grbDocumento.Controls.Add(Me.Label3)
        Me.grbDocumento.Controls.Add(Me.txtFechaFin)
        Me.grbDocumento.Controls.Add(Me.Label11)
        Me.grbDocumento.Controls.Add(Me.Label10)
        Me.grbDocumento.Controls.Add(Me.txtPrecio)
        Me.grbDocumento.Controls.Add(Me.Label9)
        Me.grbDocumento.Controls.Add(Me.lblCostoServicio)
        Me.grbDocumento.Controls.Add(Me.txtCosto)
        Me.grbDocumento.Controls.Add(Me.Label8)
        Me.grbDocumento.Controls.Add(Me.cbbTipo)
        Me.grbDocumento.Controls.Add(Me.Label6)
        Me.grbDocumento.Controls.Add(Me.txtHoras)
        Me.grbDocumento.Controls.Add(Me.cbbEncargado)
        Me.grbDocumento.Controls.Add(Me.Label1)
        Me.grbDocumento.Controls.Add(Me.lblAsociacion)
        Me.grbDocumento.Controls.Add(Me.btnBuscar)
        Me.grbDocumento.Controls.Add(Me.btnEditar)
        Me.grbDocumento.Controls.Add(Me.labelAsociacion)
        Me.grbDocumento.Controls.Add(Me.Label2)
        Me.grbDocumento.Controls.Add(Me.lblFecha)
        Me.grbDocumento.Controls.Add(Me.txtFecha)
        Me.grbDocumento.Controls.Add(Me.lblNumero)
        Me.grbDocumento.Controls.Add(Me.cbbTipoServicio)
        Me.grbDocumento.Controls.Add(Me.txtNumero)
        Me.grbDocumento.Controls.Add(Me.lblTipo)
        Me.grbDocumento.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grbDocumento.Location = New System.Drawing.Point(3, 3)
        Me.grbDocumento.Name = "grbDocumento"
        Me.tlpBase.SetRowSpan(Me.grbDocumento, 2)
        Me.grbDocumento.Size = New System.Drawing.Size(506, 343)
        Me.grbDocumento.TabIndex = 0
        Me.grbDocumento.TabStop = False
        Me.grbDocumento.Text = "D&ocumento"
        '
        'chkCerrada
        '
        Me.chkCerrada.AutoSize = True
        Me.chkCerrada.Location = New System.Drawing.Point(399, 37)
        Me.chkCerrada.Name = "chkCerrada"
        Me.chkCerrada.Size = New System.Drawing.Size(63, 17)
        Me.chkCerrada.TabIndex = 1
        Me.chkCerrada.Text = "Cerrada"
        Me.chkCerrada.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(33, 312)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(39, 13)
        Me.Label7.TabIndex = 202
        Me.Label7.Text = "Rubro:"
        '
        'cbbRubro
        '
        Me.cbbRubro.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbbRubro.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbbRubro.DropDownHeight = 130
        Me.cbbRubro.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbRubro.DropDownWidth = 200
        Me.cbbRubro.IntegralHeight = False
        Me.cbbRubro.Location = New System.Drawing.Point(78, 309)
        Me.cbbRubro.MaxDropDownItems = 10
        Me.cbbRubro.Name = "cbbRubro"
        Me.cbbRubro.Size = New System.Drawing.Size(384, 21)
        Me.cbbRubro.TabIndex = 12
        Me.cbbRubro.TabStop = False
        '
        'labelDias
        '
        Me.labelDias.AutoSize = True
        Me.labelDias.Location = New System.Drawing.Point(353, 64)
        Me.labelDias.Name = "labelDias"
        Me.labelDias.Size = New System.Drawing.Size(10, 17)
        Me.labelDias.TabIndex = 3
        Me.labelDias.Text = "0"
        Me.labelDias.UseCompatibleTextRendering = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(317, 64)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(30, 17)
        Me.Label3.TabIndex = 199
        Me.Label3.Text = "Días:"
        Me.Label3.UseCompatibleTextRendering = True
        '
        'txtFechaFin
        '
        Me.txtFechaFin.Location = New System.Drawing.Point(212, 61)
        Me.txtFechaFin.MaxLength = 20
        Me.txtFechaFin.Name = "txtFechaFin"
        Me.txtFechaFin.Size = New System.Drawing.Size(99, 20)
        Me.txtFechaFin.TabIndex = 3
        Me.txtFechaFin.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(183, 196)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(107, 13)
        Me.Label11.TabIndex = 197
        Me.Label11.Text = "(total incluyendo IVA)"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(32, 196)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(40, 13)
        Me.Label10.TabIndex = 195
        Me.Label10.Text = "Precio:"
        '
        'txtPrecio
        '
        Me.txtPrecio.decimales = 2
        Me.txtPrecio.Formato = "g"
        Me.txtPrecio.Location = New System.Drawing.Point(78, 193)
        Me.txtPrecio.Minimo = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtPrecio.Name = "txtPrecio"
        Me.txtPrecio.Size = New System.Drawing.Size(99, 20)
        Me.txtPrecio.TabIndex = 8
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(183, 170)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(121, 13)
        Me.Label9.TabIndex = 194
        Me.Label9.Text = "(unitario incluyendo IVA)"
        '
        'lblCostoServicio
        '
        Me.lblCostoServicio.AutoSize = True
        Me.lblCostoServicio.Location = New System.Drawing.Point(35, 170)
        Me.lblCostoServicio.Name = "lblCostoServicio"
        Me.lblCostoServicio.Size = New System.Drawing.Size(37, 13)
        Me.lblCostoServicio.TabIndex = 192
        Me.lblCostoServicio.Text = "Costo:"
        '
        'txtCosto
        '
        Me.txtCosto.decimales = 2
        Me.txtCosto.Formato = "g"
        Me.txtCosto.Location = New System.Drawing.Point(78, 167)
        Me.txtCosto.Minimo = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtCosto.Name = "txtCosto"
        Me.txtCosto.Size = New System.Drawing.Size(99, 20)
        Me.txtCosto.TabIndex = 7
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(43, 222)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(29, 17)
        Me.Label8.TabIndex = 191
        Me.Label8.Text = "Tipo:"
        Me.Label8.UseCompatibleTextRendering = True
        '
        'cbbTipo
        '
        Me.cbbTipo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbTipo.FormattingEnabled = True
        Me.cbbTipo.Location = New System.Drawing.Point(78, 219)
        Me.cbbTipo.Name = "cbbTipo"
        Me.cbbTipo.restrict_values = False
        Me.cbbTipo.Size = New System.Drawing.Size(384, 21)
        Me.cbbTipo.TabIndex = 9
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(19, 90)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(53, 17)
        Me.Label6.TabIndex = 188
        Me.Label6.Text = "Cantidad:"
        Me.Label6.UseCompatibleTextRendering = True
        '
        'txtHoras
        '
        Me.txtHoras.decimales = 2
        Me.txtHoras.Formato = "g"
        Me.txtHoras.Location = New System.Drawing.Point(78, 87)
        Me.txtHoras.Minimo = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtHoras.Name = "txtHoras"
        Me.txtHoras.Size = New System.Drawing.Size(99, 20)
        Me.txtHoras.TabIndex = 4
        Me.txtHoras.Text = "0"
        '
        'cbbEncargado
        '
        Me.cbbEncargado.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbbEncargado.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbEncargado.FormattingEnabled = True
        Me.cbbEncargado.Location = New System.Drawing.Point(78, 113)
        Me.cbbEncargado.Name = "cbbEncargado"
        Me.cbbEncargado.restrict_values = False
        Me.cbbEncargado.Size = New System.Drawing.Size(384, 21)
        Me.cbbEncargado.TabIndex = 5
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(10, 116)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(62, 17)
        Me.Label1.TabIndex = 177
        Me.Label1.Text = "Encargado:"
        Me.Label1.UseCompatibleTextRendering = True
        '
        'lblAsociacion
        '
        Me.lblAsociacion.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblAsociacion.Location = New System.Drawing.Point(78, 250)
        Me.lblAsociacion.Name = "lblAsociacion"
        Me.lblAsociacion.Size = New System.Drawing.Size(384, 20)
        Me.lblAsociacion.TabIndex = 175
        Me.lblAsociacion.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnBuscar
        '
        Me.btnBuscar.Location = New System.Drawing.Point(316, 277)
        Me.btnBuscar.Name = "btnBuscar"
        Me.btnBuscar.Size = New System.Drawing.Size(64, 23)
        Me.btnBuscar.TabIndex = 10
        Me.btnBuscar.Text = "&Buscar"
        Me.btnBuscar.UseVisualStyleBackColor = True
        '
        'btnEditar
        '
        Me.btnEditar.Location = New System.Drawing.Point(386, 277)
        Me.btnEditar.Name = "btnEditar"
        Me.btnEditar.Size = New System.Drawing.Size(64, 23)
        Me.btnEditar.TabIndex = 11
        Me.btnEditar.Text = "E&ditar"
        Me.btnEditar.UseVisualStyleBackColor = True
        '
        'labelAsociacion
        '
        Me.labelAsociacion.AutoSize = True
        Me.labelAsociacion.Location = New System.Drawing.Point(29, 253)
        Me.labelAsociacion.Name = "labelAsociacion"
        Me.labelAsociacion.Size = New System.Drawing.Size(43, 17)
        Me.labelAsociacion.TabIndex = 173
        Me.labelAsociacion.Text = "Cliente:"
        Me.labelAsociacion.UseCompatibleTextRendering = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(183, 64)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(23, 17)
        Me.Label2.TabIndex = 151
        Me.Label2.Text = "Fin:"
        Me.Label2.UseCompatibleTextRendering = True
        '
        'lblFecha
        '
        Me.lblFecha.AutoSize = True
        Me.lblFecha.Location = New System.Drawing.Point(38, 64)
        Me.lblFecha.Name = "lblFecha"
        Me.lblFecha.Size = New System.Drawing.Size(34, 17)
        Me.lblFecha.TabIndex = 143
        Me.lblFecha.Text = "Inicio:"
        Me.lblFecha.UseCompatibleTextRendering = True
        '
        'txtFecha
        '
        Me.txtFecha.Location = New System.Drawing.Point(78, 61)
        Me.txtFecha.MaxLength = 20
        Me.txtFecha.Name = "txtFecha"
        Me.txtFecha.Size = New System.Drawing.Size(99, 20)
        Me.txtFecha.TabIndex = 2
        Me.txtFecha.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblNumero
        '
        Me.lblNumero.AutoSize = True
        Me.lblNumero.Location = New System.Drawing.Point(24, 38)
        Me.lblNumero.Name = "lblNumero"
        Me.lblNumero.Size = New System.Drawing.Size(48, 17)
        Me.lblNumero.TabIndex = 149
        Me.lblNumero.Text = "Número:"
        Me.lblNumero.UseCompatibleTextRendering = True
        '
        'cbbTipoServicio
        '
        Me.cbbTipoServicio.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbbTipoServicio.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbbTipoServicio.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbTipoServicio.FormattingEnabled = True
        Me.cbbTipoServicio.Location = New System.Drawing.Point(78, 140)
        Me.cbbTipoServicio.Name = "cbbTipoServicio"
        Me.cbbTipoServicio.restrict_values = False
        Me.cbbTipoServicio.Size = New System.Drawing.Size(384, 21)
        Me.cbbTipoServicio.TabIndex = 6
        '
        'txtNumero
        '
        Me.txtNumero.BackColor = System.Drawing.SystemColors.Window
        Me.txtNumero.Location = New System.Drawing.Point(78, 35)
        Me.txtNumero.MaxLength = 50
        Me.txtNumero.Name = "txtNumero"
        Me.txtNumero.Size = New System.Drawing.Size(315, 20)
        Me.txtNumero.TabIndex = 0
        '
        'lblTipo
        '
        Me.lblTipo.AutoSize = True
        Me.lblTipo.Location = New System.Drawing.Point(24, 143)
        Me.lblTipo.Name = "lblTipo"
        Me.lblTipo.Size = New System.Drawing.Size(48, 17)
        Me.lblTipo.TabIndex = 144
        Me.lblTipo.Text = "Servicio:"
        Me.lblTipo.UseCompatibleTextRendering = True
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 3
        Me.tlpBase.SetColumnSpan(Me.TableLayoutPanel2, 2)
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 516.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.Panel1, 1, 0)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(3, 524)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(973, 59)
        Me.TableLayoutPanel2.TabIndex = 9
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnImprimir)
        Me.Panel1.Controls.Add(Me.btnGuardar)
        Me.Panel1.Controls.Add(Me.btnCerrar)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(231, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(510, 53)
        Me.Panel1.TabIndex = 0
        '
        'btnImprimir
        '
        Me.btnImprimir.Enabled = False
        Me.btnImprimir.Location = New System.Drawing.Point(8, 8)
        Me.btnImprimir.Name = "btnImprimir"
        Me.btnImprimir.Size = New System.Drawing.Size(161, 37)
        Me.btnImprimir.TabIndex = 2
        Me.btnImprimir.Text = "Imprimir (Ctrl+P)"
        Me.btnImprimir.UseCompatibleTextRendering = True
        Me.btnImprimir.UseVisualStyleBackColor = True
        '
        'btnGuardar
        '
        Me.btnGuardar.Enabled = False
        Me.btnGuardar.Location = New System.Drawing.Point(175, 8)
        Me.btnGuardar.Name = "btnGuardar"
        Me.btnGuardar.Size = New System.Drawing.Size(161, 37)
        Me.btnGuardar.TabIndex = 0
        Me.btnGuardar.Text = "&Guardar"
        Me.btnGuardar.UseCompatibleTextRendering = True
        Me.btnGuardar.UseVisualStyleBackColor = True
        '
        'btnCerrar
        '
        Me.btnCerrar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCerrar.Location = New System.Drawing.Point(342, 8)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(161, 37)
        Me.btnCerrar.TabIndex = 1
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseCompatibleTextRendering = True
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'ReportManager1
        '
        Me.ReportManager1.DataSources = New PerpetuumSoft.Reporting.Components.ObjectPointerCollection(New String(-1) {}, New Object(-1) {})
        Me.ReportManager1.OwnerForm = Me
        '
        'EditarHojaTrabajo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CerrarButton = Me.btnCerrar
        Me.ClientSize = New System.Drawing.Size(979, 586)
        Me.Controls.Add(Me.tlpBase)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
        Me.GuardarButton = Me.btnGuardar
        Me.KeyPreview = True
        Me.MaximizeBox = True
        Me.MinimumSize = New System.Drawing.Size(995, 625)
        Me.Name = "EditarHojaTrabajo"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.tlpBase.ResumeLayout(False)
        Me.grCodigosReferencia.ResumeLayout(False)
        Me.splitDescripcionNotas.Panel1.ResumeLayout(False)
        Me.splitDescripcionNotas.Panel2.ResumeLayout(False)
        CType(Me.splitDescripcionNotas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.splitDescripcionNotas.ResumeLayout(False)
        Me.grDescripcion.ResumeLayout(False)
        Me.grDescripcion.PerformLayout()
        Me.grNotas.ResumeLayout(False)
        Me.grNotas.PerformLayout()
        Me.grImagenes.ResumeLayout(False)
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.Panel8.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.grbDocumento.ResumeLayout(False)
        Me.grbDocumento.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblTipo As System.Windows.Forms.Label
    Friend WithEvents cbbTipoServicio As DORSANIA.General.Controles.Edicion.ComboBox
    Friend WithEvents txtFecha As DORSANIA.General.Controles.Edicion.TextBoxFecha
    Friend WithEvents lblFecha As System.Windows.Forms.Label
    Friend WithEvents txtNumero As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents lblNumero As System.Windows.Forms.Label
    Friend WithEvents grbDocumento As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cbbEncargado As DORSANIA.General.Controles.Edicion.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblAsociacion As System.Windows.Forms.Label
    Friend WithEvents btnBuscar As System.Windows.Forms.Button
    Friend WithEvents btnEditar As System.Windows.Forms.Button
    Friend WithEvents labelAsociacion As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtHoras As DORSANIA.General.Controles.Edicion.TextBoxDecimal
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cbbTipo As DORSANIA.General.Controles.Edicion.ComboBox
    Friend WithEvents lblCostoServicio As System.Windows.Forms.Label
    Friend WithEvents txtCosto As DORSANIA.General.Controles.Edicion.TextBoxDecimal
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtPrecio As DORSANIA.General.Controles.Edicion.TextBoxDecimal
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents labelDias As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtFechaFin As DORSANIA.General.Controles.Edicion.TextBoxFecha
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cbbRubro As System.Windows.Forms.ComboBox
    Friend WithEvents grImagenes As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents chkCotizar As DORSANIA.General.Controles.Edicion.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnQuitarCotizacion As System.Windows.Forms.Button
    Friend WithEvents lblCotizacion As System.Windows.Forms.Label
    Friend WithEvents btnBuscarCotizacion As System.Windows.Forms.Button
    Friend WithEvents btnEditarCotizacion As System.Windows.Forms.Button
    Friend WithEvents tlpBase As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnGuardar As System.Windows.Forms.Button
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents splitDescripcionNotas As System.Windows.Forms.SplitContainer
    Friend WithEvents grDescripcion As System.Windows.Forms.GroupBox
    Friend WithEvents txtDescripcion As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents grNotas As System.Windows.Forms.GroupBox
    Friend WithEvents txtNotas As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents chkCerrada As DORSANIA.General.Controles.Edicion.CheckBox
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents lstImagenes As System.Windows.Forms.ListView
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents btnVerImagen As System.Windows.Forms.Button
    Friend WithEvents btnAgregarImagen As System.Windows.Forms.Button
    Friend WithEvents btnEliminarImagen As System.Windows.Forms.Button
    Friend WithEvents btnImprimir As System.Windows.Forms.Button
    Friend WithEvents ReportManager1 As PerpetuumSoft.Reporting.Components.ReportManager
    Friend WithEvents grCodigosReferencia As System.Windows.Forms.GroupBox
    Friend WithEvents lstvCodigos As System.Windows.Forms.ListView
End Class
End Namespace
