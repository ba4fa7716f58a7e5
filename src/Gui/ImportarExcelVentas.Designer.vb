Namespace Gui
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ImportarExcelVentas
    Inherits System.Windows.Forms.Form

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
        Me.txtArchivo = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnArchivo = New System.Windows.Forms.Button()
        Me.btnImportar = New System.Windows.Forms.Button()
        Me.cbbOpcionSerie = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cbbSerie = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cbbOpcionNumero = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.cbbOpcionEmision = New System.Windows.Forms.ComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.cbbOpcionNombre = New System.Windows.Forms.ComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.cbbOpcionNit = New System.Windows.Forms.ComboBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.cbbOpcionDireccion = New System.Windows.Forms.ComboBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.cbbOpcionTipo = New System.Windows.Forms.ComboBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.cbbOpcionMonto = New System.Windows.Forms.ComboBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.cbbOpcionLibroBienes = New System.Windows.Forms.ComboBox()
        Me.txtNombre = New System.Windows.Forms.TextBox()
        Me.txtNit = New System.Windows.Forms.TextBox()
        Me.txtDireccion = New System.Windows.Forms.TextBox()
        Me.cbbTipo = New System.Windows.Forms.ComboBox()
        Me.cbbOpcionLibro = New System.Windows.Forms.ComboBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.cbbOpcionDetalle = New System.Windows.Forms.ComboBox()
        Me.txtDetalle = New System.Windows.Forms.TextBox()
        Me.cbbVence = New System.Windows.Forms.ComboBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.cbbOpcionVence = New System.Windows.Forms.ComboBox()
        Me.txtNumero = New System.Windows.Forms.TextBox()
        Me.chkTitulos = New System.Windows.Forms.CheckBox()
        Me.lblDetectado = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cbbOpcionLibroServicios = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cbbOpcionLibroExento = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.btnRepetir = New System.Windows.Forms.Button()
        Me.btnReleer = New System.Windows.Forms.Button()
        Me.cbbVendedor = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cbbOpcionVendedor = New System.Windows.Forms.ComboBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.cbbOpcionProyecto = New System.Windows.Forms.ComboBox()
        Me.txtNotas = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.cbbOpcionNotas = New System.Windows.Forms.ComboBox()
        Me.cbbMoneda = New System.Windows.Forms.ComboBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.cbbOpcionMoneda = New System.Windows.Forms.ComboBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.cbbOpcionTasa = New System.Windows.Forms.ComboBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.txtTasa = New DORSANIA.General.Controles.TextBoxDecimal()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.txtFecha = New DORSANIA.General.Controles.TextBoxFecha()
        Me.txtMonto = New DORSANIA.General.Controles.TextBoxDecimal()
        Me.cbbBodega = New System.Windows.Forms.ComboBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtArchivo
        '
        Me.txtArchivo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtArchivo.Location = New System.Drawing.Point(12, 25)
        Me.txtArchivo.Name = "txtArchivo"
        Me.txtArchivo.ReadOnly = True
        Me.txtArchivo.Size = New System.Drawing.Size(601, 20)
        Me.txtArchivo.TabIndex = 0
        Me.txtArchivo.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(170, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "1. Seleccione el archivo a importar"
        '
        'btnArchivo
        '
        Me.btnArchivo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnArchivo.Location = New System.Drawing.Point(619, 23)
        Me.btnArchivo.Name = "btnArchivo"
        Me.btnArchivo.Size = New System.Drawing.Size(36, 23)
        Me.btnArchivo.TabIndex = 1
        Me.btnArchivo.Text = "..."
        Me.btnArchivo.UseVisualStyleBackColor = True
        '
        'btnImportar
        '
        Me.btnImportar.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnImportar.Location = New System.Drawing.Point(358, 473)
        Me.btnImportar.Name = "btnImportar"
        Me.btnImportar.Size = New System.Drawing.Size(103, 43)
        Me.btnImportar.TabIndex = 7
        Me.btnImportar.Text = "Importar"
        Me.btnImportar.UseVisualStyleBackColor = True
        '
        'cbbOpcionSerie
        '
        Me.cbbOpcionSerie.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbOpcionSerie.FormattingEnabled = True
        Me.cbbOpcionSerie.Location = New System.Drawing.Point(74, 16)
        Me.cbbOpcionSerie.Name = "cbbOpcionSerie"
        Me.cbbOpcionSerie.Size = New System.Drawing.Size(127, 21)
        Me.cbbOpcionSerie.TabIndex = 0
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(9, 81)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(114, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "2. Columnas a importar"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(7, 19)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(34, 13)
        Me.Label7.TabIndex = 16
        Me.Label7.Text = "Serie:"
        '
        'cbbSerie
        '
        Me.cbbSerie.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbSerie.FormattingEnabled = True
        Me.cbbSerie.Location = New System.Drawing.Point(206, 16)
        Me.cbbSerie.Name = "cbbSerie"
        Me.cbbSerie.Size = New System.Drawing.Size(100, 21)
        Me.cbbSerie.TabIndex = 1
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(7, 46)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(47, 13)
        Me.Label8.TabIndex = 22
        Me.Label8.Text = "Número:"
        '
        'cbbOpcionNumero
        '
        Me.cbbOpcionNumero.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbOpcionNumero.FormattingEnabled = True
        Me.cbbOpcionNumero.Location = New System.Drawing.Point(74, 43)
        Me.cbbOpcionNumero.Name = "cbbOpcionNumero"
        Me.cbbOpcionNumero.Size = New System.Drawing.Size(127, 21)
        Me.cbbOpcionNumero.TabIndex = 3
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(7, 73)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(46, 13)
        Me.Label9.TabIndex = 24
        Me.Label9.Text = "Emisión:"
        '
        'cbbOpcionEmision
        '
        Me.cbbOpcionEmision.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbOpcionEmision.FormattingEnabled = True
        Me.cbbOpcionEmision.Location = New System.Drawing.Point(74, 70)
        Me.cbbOpcionEmision.Name = "cbbOpcionEmision"
        Me.cbbOpcionEmision.Size = New System.Drawing.Size(127, 21)
        Me.cbbOpcionEmision.TabIndex = 5
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(7, 128)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(47, 13)
        Me.Label10.TabIndex = 26
        Me.Label10.Text = "Nombre:"
        '
        'cbbOpcionNombre
        '
        Me.cbbOpcionNombre.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbOpcionNombre.FormattingEnabled = True
        Me.cbbOpcionNombre.Location = New System.Drawing.Point(74, 125)
        Me.cbbOpcionNombre.Name = "cbbOpcionNombre"
        Me.cbbOpcionNombre.Size = New System.Drawing.Size(127, 21)
        Me.cbbOpcionNombre.TabIndex = 9
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(7, 99)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(28, 13)
        Me.Label11.TabIndex = 28
        Me.Label11.Text = "NIT:"
        '
        'cbbOpcionNit
        '
        Me.cbbOpcionNit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbOpcionNit.FormattingEnabled = True
        Me.cbbOpcionNit.Location = New System.Drawing.Point(74, 96)
        Me.cbbOpcionNit.Name = "cbbOpcionNit"
        Me.cbbOpcionNit.Size = New System.Drawing.Size(127, 21)
        Me.cbbOpcionNit.TabIndex = 7
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(7, 154)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(55, 13)
        Me.Label12.TabIndex = 30
        Me.Label12.Text = "Dirección:"
        '
        'cbbOpcionDireccion
        '
        Me.cbbOpcionDireccion.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbOpcionDireccion.FormattingEnabled = True
        Me.cbbOpcionDireccion.Location = New System.Drawing.Point(74, 151)
        Me.cbbOpcionDireccion.Name = "cbbOpcionDireccion"
        Me.cbbOpcionDireccion.Size = New System.Drawing.Size(127, 21)
        Me.cbbOpcionDireccion.TabIndex = 11
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(12, 100)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(31, 13)
        Me.Label13.TabIndex = 32
        Me.Label13.Text = "Tipo:"
        '
        'cbbOpcionTipo
        '
        Me.cbbOpcionTipo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbOpcionTipo.FormattingEnabled = True
        Me.cbbOpcionTipo.Location = New System.Drawing.Point(79, 97)
        Me.cbbOpcionTipo.Name = "cbbOpcionTipo"
        Me.cbbOpcionTipo.Size = New System.Drawing.Size(127, 21)
        Me.cbbOpcionTipo.TabIndex = 5
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(7, 181)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(40, 13)
        Me.Label14.TabIndex = 34
        Me.Label14.Text = "Monto:"
        '
        'cbbOpcionMonto
        '
        Me.cbbOpcionMonto.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbOpcionMonto.FormattingEnabled = True
        Me.cbbOpcionMonto.Location = New System.Drawing.Point(74, 178)
        Me.cbbOpcionMonto.Name = "cbbOpcionMonto"
        Me.cbbOpcionMonto.Size = New System.Drawing.Size(127, 21)
        Me.cbbOpcionMonto.TabIndex = 13
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(12, 127)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(42, 13)
        Me.Label15.TabIndex = 36
        Me.Label15.Text = "Bienes:"
        '
        'cbbOpcionLibroBienes
        '
        Me.cbbOpcionLibroBienes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbOpcionLibroBienes.FormattingEnabled = True
        Me.cbbOpcionLibroBienes.Location = New System.Drawing.Point(79, 124)
        Me.cbbOpcionLibroBienes.Name = "cbbOpcionLibroBienes"
        Me.cbbOpcionLibroBienes.Size = New System.Drawing.Size(127, 21)
        Me.cbbOpcionLibroBienes.TabIndex = 7
        '
        'txtNombre
        '
        Me.txtNombre.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtNombre.Location = New System.Drawing.Point(206, 125)
        Me.txtNombre.Name = "txtNombre"
        Me.txtNombre.Size = New System.Drawing.Size(222, 20)
        Me.txtNombre.TabIndex = 10
        '
        'txtNit
        '
        Me.txtNit.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtNit.Location = New System.Drawing.Point(206, 96)
        Me.txtNit.Name = "txtNit"
        Me.txtNit.Size = New System.Drawing.Size(222, 20)
        Me.txtNit.TabIndex = 8
        '
        'txtDireccion
        '
        Me.txtDireccion.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtDireccion.Location = New System.Drawing.Point(206, 151)
        Me.txtDireccion.Name = "txtDireccion"
        Me.txtDireccion.Size = New System.Drawing.Size(222, 20)
        Me.txtDireccion.TabIndex = 12
        '
        'cbbTipo
        '
        Me.cbbTipo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbTipo.FormattingEnabled = True
        Me.cbbTipo.Location = New System.Drawing.Point(211, 97)
        Me.cbbTipo.Name = "cbbTipo"
        Me.cbbTipo.Size = New System.Drawing.Size(99, 21)
        Me.cbbTipo.TabIndex = 6
        '
        'cbbOpcionLibro
        '
        Me.cbbOpcionLibro.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbOpcionLibro.FormattingEnabled = True
        Me.cbbOpcionLibro.Location = New System.Drawing.Point(79, 205)
        Me.cbbOpcionLibro.Name = "cbbOpcionLibro"
        Me.cbbOpcionLibro.Size = New System.Drawing.Size(127, 21)
        Me.cbbOpcionLibro.TabIndex = 10
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(7, 316)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(43, 13)
        Me.Label16.TabIndex = 49
        Me.Label16.Text = "Detalle:"
        '
        'cbbOpcionDetalle
        '
        Me.cbbOpcionDetalle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbOpcionDetalle.FormattingEnabled = True
        Me.cbbOpcionDetalle.Location = New System.Drawing.Point(74, 313)
        Me.cbbOpcionDetalle.Name = "cbbOpcionDetalle"
        Me.cbbOpcionDetalle.Size = New System.Drawing.Size(127, 21)
        Me.cbbOpcionDetalle.TabIndex = 22
        '
        'txtDetalle
        '
        Me.txtDetalle.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtDetalle.Location = New System.Drawing.Point(206, 313)
        Me.txtDetalle.Name = "txtDetalle"
        Me.txtDetalle.Size = New System.Drawing.Size(222, 20)
        Me.txtDetalle.TabIndex = 23
        '
        'cbbVence
        '
        Me.cbbVence.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbVence.FormattingEnabled = True
        Me.cbbVence.Location = New System.Drawing.Point(206, 205)
        Me.cbbVence.Name = "cbbVence"
        Me.cbbVence.Size = New System.Drawing.Size(99, 21)
        Me.cbbVence.TabIndex = 16
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(7, 208)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(41, 13)
        Me.Label17.TabIndex = 54
        Me.Label17.Text = "Vence:"
        '
        'cbbOpcionVence
        '
        Me.cbbOpcionVence.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbOpcionVence.FormattingEnabled = True
        Me.cbbOpcionVence.Location = New System.Drawing.Point(74, 205)
        Me.cbbOpcionVence.Name = "cbbOpcionVence"
        Me.cbbOpcionVence.Size = New System.Drawing.Size(127, 21)
        Me.cbbOpcionVence.TabIndex = 15
        '
        'txtNumero
        '
        Me.txtNumero.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtNumero.Location = New System.Drawing.Point(206, 43)
        Me.txtNumero.Name = "txtNumero"
        Me.txtNumero.Size = New System.Drawing.Size(223, 20)
        Me.txtNumero.TabIndex = 4
        '
        'chkTitulos
        '
        Me.chkTitulos.AutoSize = True
        Me.chkTitulos.Location = New System.Drawing.Point(12, 51)
        Me.chkTitulos.Name = "chkTitulos"
        Me.chkTitulos.Size = New System.Drawing.Size(112, 17)
        Me.chkTitulos.TabIndex = 2
        Me.chkTitulos.Text = "Ignorar primera fila"
        Me.chkTitulos.UseVisualStyleBackColor = True
        '
        'lblDetectado
        '
        Me.lblDetectado.AutoSize = True
        Me.lblDetectado.Location = New System.Drawing.Point(561, 52)
        Me.lblDetectado.Name = "lblDetectado"
        Me.lblDetectado.Size = New System.Drawing.Size(94, 13)
        Me.lblDetectado.TabIndex = 4
        Me.lblDetectado.Text = "0 filas, 0 columnas"
        Me.lblDetectado.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 154)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(53, 13)
        Me.Label2.TabIndex = 61
        Me.Label2.Text = "Servicios:"
        '
        'cbbOpcionLibroServicios
        '
        Me.cbbOpcionLibroServicios.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbOpcionLibroServicios.FormattingEnabled = True
        Me.cbbOpcionLibroServicios.Location = New System.Drawing.Point(79, 151)
        Me.cbbOpcionLibroServicios.Name = "cbbOpcionLibroServicios"
        Me.cbbOpcionLibroServicios.Size = New System.Drawing.Size(127, 21)
        Me.cbbOpcionLibroServicios.TabIndex = 8
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 181)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(43, 13)
        Me.Label4.TabIndex = 64
        Me.Label4.Text = "Exento:"
        '
        'cbbOpcionLibroExento
        '
        Me.cbbOpcionLibroExento.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbOpcionLibroExento.FormattingEnabled = True
        Me.cbbOpcionLibroExento.Location = New System.Drawing.Point(79, 178)
        Me.cbbOpcionLibroExento.Name = "cbbOpcionLibroExento"
        Me.cbbOpcionLibroExento.Size = New System.Drawing.Size(127, 21)
        Me.cbbOpcionLibroExento.TabIndex = 9
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(12, 208)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(65, 13)
        Me.Label5.TabIndex = 65
        Me.Label5.Text = "Por defecto:"
        '
        'btnRepetir
        '
        Me.btnRepetir.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btnRepetir.Location = New System.Drawing.Point(682, 56)
        Me.btnRepetir.Name = "btnRepetir"
        Me.btnRepetir.Size = New System.Drawing.Size(103, 31)
        Me.btnRepetir.TabIndex = 6
        Me.btnRepetir.Text = "&Repetir asignación"
        Me.btnRepetir.UseVisualStyleBackColor = True
        '
        'btnReleer
        '
        Me.btnReleer.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btnReleer.Location = New System.Drawing.Point(682, 19)
        Me.btnReleer.Name = "btnReleer"
        Me.btnReleer.Size = New System.Drawing.Size(103, 31)
        Me.btnReleer.TabIndex = 5
        Me.btnReleer.Text = "Releer &archivo"
        Me.btnReleer.UseVisualStyleBackColor = True
        '
        'cbbVendedor
        '
        Me.cbbVendedor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbVendedor.FormattingEnabled = True
        Me.cbbVendedor.Location = New System.Drawing.Point(206, 232)
        Me.cbbVendedor.Name = "cbbVendedor"
        Me.cbbVendedor.Size = New System.Drawing.Size(222, 21)
        Me.cbbVendedor.TabIndex = 18
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(7, 235)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(56, 13)
        Me.Label6.TabIndex = 69
        Me.Label6.Text = "Vendedor:"
        '
        'cbbOpcionVendedor
        '
        Me.cbbOpcionVendedor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbOpcionVendedor.FormattingEnabled = True
        Me.cbbOpcionVendedor.Location = New System.Drawing.Point(74, 232)
        Me.cbbOpcionVendedor.Name = "cbbOpcionVendedor"
        Me.cbbOpcionVendedor.Size = New System.Drawing.Size(127, 21)
        Me.cbbOpcionVendedor.TabIndex = 17
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(7, 262)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(52, 13)
        Me.Label18.TabIndex = 72
        Me.Label18.Text = "Proyecto:"
        '
        'cbbOpcionProyecto
        '
        Me.cbbOpcionProyecto.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbOpcionProyecto.FormattingEnabled = True
        Me.cbbOpcionProyecto.Location = New System.Drawing.Point(74, 259)
        Me.cbbOpcionProyecto.Name = "cbbOpcionProyecto"
        Me.cbbOpcionProyecto.Size = New System.Drawing.Size(127, 21)
        Me.cbbOpcionProyecto.TabIndex = 19
        '
        'txtNotas
        '
        Me.txtNotas.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtNotas.Location = New System.Drawing.Point(206, 286)
        Me.txtNotas.Name = "txtNotas"
        Me.txtNotas.Size = New System.Drawing.Size(222, 20)
        Me.txtNotas.TabIndex = 21
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(7, 289)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(38, 13)
        Me.Label19.TabIndex = 75
        Me.Label19.Text = "Notas:"
        '
        'cbbOpcionNotas
        '
        Me.cbbOpcionNotas.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbOpcionNotas.FormattingEnabled = True
        Me.cbbOpcionNotas.Location = New System.Drawing.Point(74, 286)
        Me.cbbOpcionNotas.Name = "cbbOpcionNotas"
        Me.cbbOpcionNotas.Size = New System.Drawing.Size(127, 21)
        Me.cbbOpcionNotas.TabIndex = 20
        '
        'cbbMoneda
        '
        Me.cbbMoneda.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbMoneda.FormattingEnabled = True
        Me.cbbMoneda.Location = New System.Drawing.Point(211, 43)
        Me.cbbMoneda.Name = "cbbMoneda"
        Me.cbbMoneda.Size = New System.Drawing.Size(99, 21)
        Me.cbbMoneda.TabIndex = 2
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(12, 46)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(49, 13)
        Me.Label20.TabIndex = 78
        Me.Label20.Text = "Moneda:"
        '
        'cbbOpcionMoneda
        '
        Me.cbbOpcionMoneda.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbOpcionMoneda.FormattingEnabled = True
        Me.cbbOpcionMoneda.Location = New System.Drawing.Point(79, 43)
        Me.cbbOpcionMoneda.Name = "cbbOpcionMoneda"
        Me.cbbOpcionMoneda.Size = New System.Drawing.Size(127, 21)
        Me.cbbOpcionMoneda.TabIndex = 1
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.cbbBodega)
        Me.Panel1.Controls.Add(Me.Label22)
        Me.Panel1.Controls.Add(Me.cbbOpcionTasa)
        Me.Panel1.Controls.Add(Me.Label21)
        Me.Panel1.Controls.Add(Me.txtTasa)
        Me.Panel1.Controls.Add(Me.cbbOpcionLibroBienes)
        Me.Panel1.Controls.Add(Me.cbbMoneda)
        Me.Panel1.Controls.Add(Me.cbbOpcionTipo)
        Me.Panel1.Controls.Add(Me.Label20)
        Me.Panel1.Controls.Add(Me.Label13)
        Me.Panel1.Controls.Add(Me.cbbOpcionMoneda)
        Me.Panel1.Controls.Add(Me.Label15)
        Me.Panel1.Controls.Add(Me.cbbTipo)
        Me.Panel1.Controls.Add(Me.cbbOpcionLibro)
        Me.Panel1.Controls.Add(Me.cbbOpcionLibroServicios)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.cbbOpcionLibroExento)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Location = New System.Drawing.Point(462, 104)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(323, 281)
        Me.Panel1.TabIndex = 4
        '
        'cbbOpcionTasa
        '
        Me.cbbOpcionTasa.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbOpcionTasa.FormattingEnabled = True
        Me.cbbOpcionTasa.Location = New System.Drawing.Point(79, 70)
        Me.cbbOpcionTasa.Name = "cbbOpcionTasa"
        Me.cbbOpcionTasa.Size = New System.Drawing.Size(127, 21)
        Me.cbbOpcionTasa.TabIndex = 3
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(12, 73)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(34, 13)
        Me.Label21.TabIndex = 81
        Me.Label21.Text = "Tasa:"
        '
        'txtTasa
        '
        Me.txtTasa.decimales = 2
        Me.txtTasa.Formato = "g"
        Me.txtTasa.Location = New System.Drawing.Point(211, 70)
        Me.txtTasa.Minimo = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtTasa.Name = "txtTasa"
        Me.txtTasa.Size = New System.Drawing.Size(100, 20)
        Me.txtTasa.TabIndex = 4
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.Label7)
        Me.Panel2.Controls.Add(Me.txtNotas)
        Me.Panel2.Controls.Add(Me.cbbOpcionSerie)
        Me.Panel2.Controls.Add(Me.Label19)
        Me.Panel2.Controls.Add(Me.cbbSerie)
        Me.Panel2.Controls.Add(Me.cbbOpcionNotas)
        Me.Panel2.Controls.Add(Me.cbbOpcionNumero)
        Me.Panel2.Controls.Add(Me.Label18)
        Me.Panel2.Controls.Add(Me.Label8)
        Me.Panel2.Controls.Add(Me.cbbOpcionProyecto)
        Me.Panel2.Controls.Add(Me.cbbOpcionEmision)
        Me.Panel2.Controls.Add(Me.cbbVendedor)
        Me.Panel2.Controls.Add(Me.Label9)
        Me.Panel2.Controls.Add(Me.Label6)
        Me.Panel2.Controls.Add(Me.cbbOpcionNombre)
        Me.Panel2.Controls.Add(Me.cbbOpcionVendedor)
        Me.Panel2.Controls.Add(Me.Label10)
        Me.Panel2.Controls.Add(Me.cbbOpcionNit)
        Me.Panel2.Controls.Add(Me.Label11)
        Me.Panel2.Controls.Add(Me.cbbOpcionDireccion)
        Me.Panel2.Controls.Add(Me.txtNumero)
        Me.Panel2.Controls.Add(Me.Label12)
        Me.Panel2.Controls.Add(Me.cbbVence)
        Me.Panel2.Controls.Add(Me.cbbOpcionMonto)
        Me.Panel2.Controls.Add(Me.Label17)
        Me.Panel2.Controls.Add(Me.Label14)
        Me.Panel2.Controls.Add(Me.cbbOpcionVence)
        Me.Panel2.Controls.Add(Me.txtFecha)
        Me.Panel2.Controls.Add(Me.txtDetalle)
        Me.Panel2.Controls.Add(Me.txtNombre)
        Me.Panel2.Controls.Add(Me.Label16)
        Me.Panel2.Controls.Add(Me.txtNit)
        Me.Panel2.Controls.Add(Me.cbbOpcionDetalle)
        Me.Panel2.Controls.Add(Me.txtDireccion)
        Me.Panel2.Controls.Add(Me.txtMonto)
        Me.Panel2.Location = New System.Drawing.Point(10, 104)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(446, 350)
        Me.Panel2.TabIndex = 3
        '
        'txtFecha
        '
        Me.txtFecha.Location = New System.Drawing.Point(206, 70)
        Me.txtFecha.Name = "txtFecha"
        Me.txtFecha.Size = New System.Drawing.Size(100, 20)
        Me.txtFecha.TabIndex = 6
        '
        'txtMonto
        '
        Me.txtMonto.decimales = 2
        Me.txtMonto.Formato = "g"
        Me.txtMonto.Location = New System.Drawing.Point(206, 178)
        Me.txtMonto.Minimo = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtMonto.Name = "txtMonto"
        Me.txtMonto.Size = New System.Drawing.Size(100, 20)
        Me.txtMonto.TabIndex = 14
        '
        'cbbBodega
        '
        Me.cbbBodega.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbBodega.FormattingEnabled = True
        Me.cbbBodega.Location = New System.Drawing.Point(79, 16)
        Me.cbbBodega.Name = "cbbBodega"
        Me.cbbBodega.Size = New System.Drawing.Size(231, 21)
        Me.cbbBodega.TabIndex = 0
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(12, 19)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(47, 13)
        Me.Label22.TabIndex = 86
        Me.Label22.Text = "Bodega:"
        '
        'ImportarExcelVentas
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(801, 539)
        Me.Controls.Add(Me.btnImportar)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.btnReleer)
        Me.Controls.Add(Me.lblDetectado)
        Me.Controls.Add(Me.chkTitulos)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.btnRepetir)
        Me.Controls.Add(Me.btnArchivo)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtArchivo)
        Me.Name = "ImportarExcelVentas"
        Me.Text = "Importar"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents txtArchivo As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents btnArchivo As Button
    Friend WithEvents btnImportar As Button
    Friend WithEvents cbbOpcionSerie As ComboBox
    Friend WithEvents Label3 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents cbbSerie As ComboBox
    Friend WithEvents Label8 As Label
    Friend WithEvents cbbOpcionNumero As ComboBox
    Friend WithEvents Label9 As Label
    Friend WithEvents cbbOpcionEmision As ComboBox
    Friend WithEvents Label10 As Label
    Friend WithEvents cbbOpcionNombre As ComboBox
    Friend WithEvents Label11 As Label
    Friend WithEvents cbbOpcionNit As ComboBox
    Friend WithEvents Label12 As Label
    Friend WithEvents cbbOpcionDireccion As ComboBox
    Friend WithEvents Label13 As Label
    Friend WithEvents cbbOpcionTipo As ComboBox
    Friend WithEvents Label14 As Label
    Friend WithEvents cbbOpcionMonto As ComboBox
    Friend WithEvents Label15 As Label
    Friend WithEvents cbbOpcionLibroBienes As ComboBox
    Friend WithEvents txtFecha As General.Controles.TextBoxFecha
    Friend WithEvents txtNombre As TextBox
    Friend WithEvents txtNit As TextBox
    Friend WithEvents txtDireccion As TextBox
    Friend WithEvents cbbTipo As ComboBox
    Friend WithEvents txtMonto As General.Controles.TextBoxDecimal
    Friend WithEvents cbbOpcionLibro As ComboBox
    Friend WithEvents Label16 As Label
    Friend WithEvents cbbOpcionDetalle As ComboBox
    Friend WithEvents txtDetalle As TextBox
    Friend WithEvents cbbVence As ComboBox
    Friend WithEvents Label17 As Label
    Friend WithEvents cbbOpcionVence As ComboBox
    Friend WithEvents txtNumero As TextBox
    Friend WithEvents chkTitulos As CheckBox
    Friend WithEvents lblDetectado As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents cbbOpcionLibroServicios As ComboBox
    Friend WithEvents Label4 As Label
    Friend WithEvents cbbOpcionLibroExento As ComboBox
    Friend WithEvents Label5 As Label
    Friend WithEvents btnRepetir As Button
    Friend WithEvents btnReleer As Button
    Friend WithEvents cbbVendedor As ComboBox
    Friend WithEvents Label6 As Label
    Friend WithEvents cbbOpcionVendedor As ComboBox
    Friend WithEvents Label18 As Label
    Friend WithEvents cbbOpcionProyecto As ComboBox
    Friend WithEvents txtNotas As TextBox
    Friend WithEvents Label19 As Label
    Friend WithEvents cbbOpcionNotas As ComboBox
    Friend WithEvents cbbMoneda As ComboBox
    Friend WithEvents Label20 As Label
    Friend WithEvents cbbOpcionMoneda As ComboBox
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Panel2 As Panel
    Friend WithEvents cbbOpcionTasa As ComboBox
    Friend WithEvents Label21 As Label
    Friend WithEvents txtTasa As General.Controles.TextBoxDecimal
    Friend WithEvents cbbBodega As ComboBox
    Friend WithEvents Label22 As Label
End Class
End Namespace
