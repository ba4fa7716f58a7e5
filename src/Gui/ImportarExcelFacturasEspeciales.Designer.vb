Namespace Gui
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ImportarExcelFacturasEspeciales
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
        Me.Label14 = New System.Windows.Forms.Label()
        Me.cbbOpcionMonto = New System.Windows.Forms.ComboBox()
        Me.txtNombre = New System.Windows.Forms.TextBox()
        Me.txtNit = New System.Windows.Forms.TextBox()
        Me.txtDireccion = New System.Windows.Forms.TextBox()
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
        Me.Label5 = New System.Windows.Forms.Label()
        Me.btnRepetir = New System.Windows.Forms.Button()
        Me.btnReleer = New System.Windows.Forms.Button()
        Me.cbbOpcionLibroBienes = New System.Windows.Forms.ComboBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.cbbOpcionLibroServicios = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cbbOpcionCategoria = New System.Windows.Forms.ComboBox()
        Me.cbbCategoria = New System.Windows.Forms.ComboBox()
        Me.txtMonto = New DORSANIA.General.Controles.TextBoxDecimal()
        Me.txtFecha = New DORSANIA.General.Controles.TextBoxFecha()
        Me.SuspendLayout()
        '
        'txtArchivo
        '
        Me.txtArchivo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtArchivo.Location = New System.Drawing.Point(12, 25)
        Me.txtArchivo.Name = "txtArchivo"
        Me.txtArchivo.ReadOnly = True
        Me.txtArchivo.Size = New System.Drawing.Size(350, 20)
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
        Me.btnArchivo.Location = New System.Drawing.Point(368, 23)
        Me.btnArchivo.Name = "btnArchivo"
        Me.btnArchivo.Size = New System.Drawing.Size(36, 23)
        Me.btnArchivo.TabIndex = 0
        Me.btnArchivo.Text = "..."
        Me.btnArchivo.UseVisualStyleBackColor = True
        '
        'btnImportar
        '
        Me.btnImportar.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnImportar.Location = New System.Drawing.Point(207, 457)
        Me.btnImportar.Name = "btnImportar"
        Me.btnImportar.Size = New System.Drawing.Size(103, 43)
        Me.btnImportar.TabIndex = 25
        Me.btnImportar.Text = "Importar"
        Me.btnImportar.UseVisualStyleBackColor = True
        '
        'cbbOpcionSerie
        '
        Me.cbbOpcionSerie.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbOpcionSerie.FormattingEnabled = True
        Me.cbbOpcionSerie.Location = New System.Drawing.Point(79, 104)
        Me.cbbOpcionSerie.Name = "cbbOpcionSerie"
        Me.cbbOpcionSerie.Size = New System.Drawing.Size(127, 21)
        Me.cbbOpcionSerie.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(9, 81)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(114, 13)
        Me.Label3.TabIndex = 15
        Me.Label3.Text = "2. Columnas a importar"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(12, 107)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(34, 13)
        Me.Label7.TabIndex = 16
        Me.Label7.Text = "Serie:"
        '
        'cbbSerie
        '
        Me.cbbSerie.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbSerie.FormattingEnabled = True
        Me.cbbSerie.Location = New System.Drawing.Point(211, 104)
        Me.cbbSerie.Name = "cbbSerie"
        Me.cbbSerie.Size = New System.Drawing.Size(100, 21)
        Me.cbbSerie.TabIndex = 3
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(12, 134)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(47, 13)
        Me.Label8.TabIndex = 22
        Me.Label8.Text = "Número:"
        '
        'cbbOpcionNumero
        '
        Me.cbbOpcionNumero.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbOpcionNumero.FormattingEnabled = True
        Me.cbbOpcionNumero.Location = New System.Drawing.Point(79, 131)
        Me.cbbOpcionNumero.Name = "cbbOpcionNumero"
        Me.cbbOpcionNumero.Size = New System.Drawing.Size(127, 21)
        Me.cbbOpcionNumero.TabIndex = 4
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(12, 161)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(46, 13)
        Me.Label9.TabIndex = 24
        Me.Label9.Text = "Emisión:"
        '
        'cbbOpcionEmision
        '
        Me.cbbOpcionEmision.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbOpcionEmision.FormattingEnabled = True
        Me.cbbOpcionEmision.Location = New System.Drawing.Point(79, 158)
        Me.cbbOpcionEmision.Name = "cbbOpcionEmision"
        Me.cbbOpcionEmision.Size = New System.Drawing.Size(127, 21)
        Me.cbbOpcionEmision.TabIndex = 6
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(12, 216)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(47, 13)
        Me.Label10.TabIndex = 26
        Me.Label10.Text = "Nombre:"
        '
        'cbbOpcionNombre
        '
        Me.cbbOpcionNombre.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbOpcionNombre.FormattingEnabled = True
        Me.cbbOpcionNombre.Location = New System.Drawing.Point(79, 213)
        Me.cbbOpcionNombre.Name = "cbbOpcionNombre"
        Me.cbbOpcionNombre.Size = New System.Drawing.Size(127, 21)
        Me.cbbOpcionNombre.TabIndex = 10
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(12, 187)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(28, 13)
        Me.Label11.TabIndex = 28
        Me.Label11.Text = "NIT:"
        '
        'cbbOpcionNit
        '
        Me.cbbOpcionNit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbOpcionNit.FormattingEnabled = True
        Me.cbbOpcionNit.Location = New System.Drawing.Point(79, 184)
        Me.cbbOpcionNit.Name = "cbbOpcionNit"
        Me.cbbOpcionNit.Size = New System.Drawing.Size(127, 21)
        Me.cbbOpcionNit.TabIndex = 8
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(12, 242)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(55, 13)
        Me.Label12.TabIndex = 30
        Me.Label12.Text = "Dirección:"
        '
        'cbbOpcionDireccion
        '
        Me.cbbOpcionDireccion.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbOpcionDireccion.FormattingEnabled = True
        Me.cbbOpcionDireccion.Location = New System.Drawing.Point(79, 239)
        Me.cbbOpcionDireccion.Name = "cbbOpcionDireccion"
        Me.cbbOpcionDireccion.Size = New System.Drawing.Size(127, 21)
        Me.cbbOpcionDireccion.TabIndex = 12
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(12, 269)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(40, 13)
        Me.Label14.TabIndex = 34
        Me.Label14.Text = "Monto:"
        '
        'cbbOpcionMonto
        '
        Me.cbbOpcionMonto.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbOpcionMonto.FormattingEnabled = True
        Me.cbbOpcionMonto.Location = New System.Drawing.Point(79, 266)
        Me.cbbOpcionMonto.Name = "cbbOpcionMonto"
        Me.cbbOpcionMonto.Size = New System.Drawing.Size(127, 21)
        Me.cbbOpcionMonto.TabIndex = 14
        '
        'txtNombre
        '
        Me.txtNombre.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtNombre.Location = New System.Drawing.Point(211, 213)
        Me.txtNombre.Name = "txtNombre"
        Me.txtNombre.Size = New System.Drawing.Size(302, 20)
        Me.txtNombre.TabIndex = 11
        '
        'txtNit
        '
        Me.txtNit.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtNit.Location = New System.Drawing.Point(211, 184)
        Me.txtNit.Name = "txtNit"
        Me.txtNit.Size = New System.Drawing.Size(302, 20)
        Me.txtNit.TabIndex = 9
        '
        'txtDireccion
        '
        Me.txtDireccion.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtDireccion.Location = New System.Drawing.Point(211, 239)
        Me.txtDireccion.Name = "txtDireccion"
        Me.txtDireccion.Size = New System.Drawing.Size(302, 20)
        Me.txtDireccion.TabIndex = 13
        '
        'cbbOpcionLibro
        '
        Me.cbbOpcionLibro.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbOpcionLibro.FormattingEnabled = True
        Me.cbbOpcionLibro.Location = New System.Drawing.Point(79, 430)
        Me.cbbOpcionLibro.Name = "cbbOpcionLibro"
        Me.cbbOpcionLibro.Size = New System.Drawing.Size(127, 21)
        Me.cbbOpcionLibro.TabIndex = 24
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(12, 323)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(66, 13)
        Me.Label16.TabIndex = 49
        Me.Label16.Text = "Descripción:"
        '
        'cbbOpcionDetalle
        '
        Me.cbbOpcionDetalle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbOpcionDetalle.FormattingEnabled = True
        Me.cbbOpcionDetalle.Location = New System.Drawing.Point(79, 320)
        Me.cbbOpcionDetalle.Name = "cbbOpcionDetalle"
        Me.cbbOpcionDetalle.Size = New System.Drawing.Size(127, 21)
        Me.cbbOpcionDetalle.TabIndex = 18
        '
        'txtDetalle
        '
        Me.txtDetalle.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtDetalle.Location = New System.Drawing.Point(211, 320)
        Me.txtDetalle.Name = "txtDetalle"
        Me.txtDetalle.Size = New System.Drawing.Size(302, 20)
        Me.txtDetalle.TabIndex = 19
        '
        'cbbVence
        '
        Me.cbbVence.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbVence.FormattingEnabled = True
        Me.cbbVence.Location = New System.Drawing.Point(211, 293)
        Me.cbbVence.Name = "cbbVence"
        Me.cbbVence.Size = New System.Drawing.Size(99, 21)
        Me.cbbVence.TabIndex = 17
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(12, 296)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(41, 13)
        Me.Label17.TabIndex = 54
        Me.Label17.Text = "Vence:"
        '
        'cbbOpcionVence
        '
        Me.cbbOpcionVence.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbOpcionVence.FormattingEnabled = True
        Me.cbbOpcionVence.Location = New System.Drawing.Point(79, 293)
        Me.cbbOpcionVence.Name = "cbbOpcionVence"
        Me.cbbOpcionVence.Size = New System.Drawing.Size(127, 21)
        Me.cbbOpcionVence.TabIndex = 16
        '
        'txtNumero
        '
        Me.txtNumero.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtNumero.Location = New System.Drawing.Point(211, 131)
        Me.txtNumero.Name = "txtNumero"
        Me.txtNumero.Size = New System.Drawing.Size(303, 20)
        Me.txtNumero.TabIndex = 5
        '
        'chkTitulos
        '
        Me.chkTitulos.AutoSize = True
        Me.chkTitulos.Location = New System.Drawing.Point(12, 51)
        Me.chkTitulos.Name = "chkTitulos"
        Me.chkTitulos.Size = New System.Drawing.Size(107, 17)
        Me.chkTitulos.TabIndex = 1
        Me.chkTitulos.Text = "Incluir primera fila"
        Me.chkTitulos.UseVisualStyleBackColor = True
        '
        'lblDetectado
        '
        Me.lblDetectado.AutoSize = True
        Me.lblDetectado.Location = New System.Drawing.Point(268, 52)
        Me.lblDetectado.Name = "lblDetectado"
        Me.lblDetectado.Size = New System.Drawing.Size(94, 13)
        Me.lblDetectado.TabIndex = 58
        Me.lblDetectado.Text = "0 filas, 0 columnas"
        Me.lblDetectado.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(12, 433)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(65, 13)
        Me.Label5.TabIndex = 65
        Me.Label5.Text = "Por defecto:"
        '
        'btnRepetir
        '
        Me.btnRepetir.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnRepetir.Location = New System.Drawing.Point(410, 59)
        Me.btnRepetir.Name = "btnRepetir"
        Me.btnRepetir.Size = New System.Drawing.Size(103, 31)
        Me.btnRepetir.TabIndex = 27
        Me.btnRepetir.Text = "&Repetir asignación"
        Me.btnRepetir.UseVisualStyleBackColor = True
        '
        'btnReleer
        '
        Me.btnReleer.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnReleer.Location = New System.Drawing.Point(410, 22)
        Me.btnReleer.Name = "btnReleer"
        Me.btnReleer.Size = New System.Drawing.Size(103, 31)
        Me.btnReleer.TabIndex = 26
        Me.btnReleer.Text = "Releer &archivo"
        Me.btnReleer.UseVisualStyleBackColor = True
        '
        'cbbOpcionLibroBienes
        '
        Me.cbbOpcionLibroBienes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbOpcionLibroBienes.FormattingEnabled = True
        Me.cbbOpcionLibroBienes.Location = New System.Drawing.Point(79, 376)
        Me.cbbOpcionLibroBienes.Name = "cbbOpcionLibroBienes"
        Me.cbbOpcionLibroBienes.Size = New System.Drawing.Size(127, 21)
        Me.cbbOpcionLibroBienes.TabIndex = 22
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(12, 379)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(42, 13)
        Me.Label15.TabIndex = 36
        Me.Label15.Text = "Bienes:"
        '
        'cbbOpcionLibroServicios
        '
        Me.cbbOpcionLibroServicios.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbOpcionLibroServicios.FormattingEnabled = True
        Me.cbbOpcionLibroServicios.Location = New System.Drawing.Point(79, 403)
        Me.cbbOpcionLibroServicios.Name = "cbbOpcionLibroServicios"
        Me.cbbOpcionLibroServicios.Size = New System.Drawing.Size(127, 21)
        Me.cbbOpcionLibroServicios.TabIndex = 23
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 406)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(53, 13)
        Me.Label2.TabIndex = 61
        Me.Label2.Text = "Servicios:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 350)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(57, 13)
        Me.Label4.TabIndex = 68
        Me.Label4.Text = "Categoría:"
        '
        'cbbOpcionCategoria
        '
        Me.cbbOpcionCategoria.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbOpcionCategoria.FormattingEnabled = True
        Me.cbbOpcionCategoria.Location = New System.Drawing.Point(79, 347)
        Me.cbbOpcionCategoria.Name = "cbbOpcionCategoria"
        Me.cbbOpcionCategoria.Size = New System.Drawing.Size(127, 21)
        Me.cbbOpcionCategoria.TabIndex = 20
        '
        'cbbCategoria
        '
        Me.cbbCategoria.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbCategoria.FormattingEnabled = True
        Me.cbbCategoria.Location = New System.Drawing.Point(211, 347)
        Me.cbbCategoria.Name = "cbbCategoria"
        Me.cbbCategoria.Size = New System.Drawing.Size(302, 21)
        Me.cbbCategoria.TabIndex = 21
        '
        'txtMonto
        '
        Me.txtMonto.decimales = CType(2, Byte)
        Me.txtMonto.Formato = "g"
        Me.txtMonto.Location = New System.Drawing.Point(211, 266)
        Me.txtMonto.Minimo = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtMonto.Name = "txtMonto"
        Me.txtMonto.Size = New System.Drawing.Size(100, 20)
        Me.txtMonto.TabIndex = 15
        '
        'txtFecha
        '
        Me.txtFecha.Location = New System.Drawing.Point(211, 158)
        Me.txtFecha.Name = "txtFecha"
        Me.txtFecha.Size = New System.Drawing.Size(100, 20)
        Me.txtFecha.TabIndex = 7
        '
        'ImportarExcelFacturasEspeciales
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(525, 512)
        Me.Controls.Add(Me.cbbCategoria)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.cbbOpcionCategoria)
        Me.Controls.Add(Me.btnReleer)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cbbOpcionLibroServicios)
        Me.Controls.Add(Me.lblDetectado)
        Me.Controls.Add(Me.chkTitulos)
        Me.Controls.Add(Me.txtNumero)
        Me.Controls.Add(Me.cbbVence)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.cbbOpcionVence)
        Me.Controls.Add(Me.txtDetalle)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.cbbOpcionDetalle)
        Me.Controls.Add(Me.cbbOpcionLibro)
        Me.Controls.Add(Me.txtMonto)
        Me.Controls.Add(Me.txtDireccion)
        Me.Controls.Add(Me.txtNit)
        Me.Controls.Add(Me.txtNombre)
        Me.Controls.Add(Me.txtFecha)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.cbbOpcionLibroBienes)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.cbbOpcionMonto)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.cbbOpcionDireccion)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.cbbOpcionNit)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.cbbOpcionNombre)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.cbbOpcionEmision)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.cbbOpcionNumero)
        Me.Controls.Add(Me.cbbSerie)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cbbOpcionSerie)
        Me.Controls.Add(Me.btnRepetir)
        Me.Controls.Add(Me.btnImportar)
        Me.Controls.Add(Me.btnArchivo)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtArchivo)
        Me.Name = "ImportarExcelFacturasEspeciales"
        Me.Text = "Importar"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents txtArchivo As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnArchivo As System.Windows.Forms.Button
    Friend WithEvents btnImportar As System.Windows.Forms.Button
    Friend WithEvents cbbOpcionSerie As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cbbSerie As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cbbOpcionNumero As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents cbbOpcionEmision As System.Windows.Forms.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents cbbOpcionNombre As System.Windows.Forms.ComboBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents cbbOpcionNit As System.Windows.Forms.ComboBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents cbbOpcionDireccion As System.Windows.Forms.ComboBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents cbbOpcionMonto As System.Windows.Forms.ComboBox
    Friend WithEvents txtFecha As DORSANIA.General.Controles.TextBoxFecha
    Friend WithEvents txtNombre As System.Windows.Forms.TextBox
    Friend WithEvents txtNit As System.Windows.Forms.TextBox
    Friend WithEvents txtDireccion As System.Windows.Forms.TextBox
    Friend WithEvents txtMonto As DORSANIA.General.Controles.TextBoxDecimal
    Friend WithEvents cbbOpcionLibro As System.Windows.Forms.ComboBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents cbbOpcionDetalle As System.Windows.Forms.ComboBox
    Friend WithEvents txtDetalle As System.Windows.Forms.TextBox
    Friend WithEvents cbbVence As System.Windows.Forms.ComboBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents cbbOpcionVence As System.Windows.Forms.ComboBox
    Friend WithEvents txtNumero As System.Windows.Forms.TextBox
    Friend WithEvents chkTitulos As System.Windows.Forms.CheckBox
    Friend WithEvents lblDetectado As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents btnRepetir As System.Windows.Forms.Button
    Friend WithEvents btnReleer As System.Windows.Forms.Button
    Friend WithEvents cbbOpcionLibroBienes As System.Windows.Forms.ComboBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents cbbOpcionLibroServicios As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cbbOpcionCategoria As System.Windows.Forms.ComboBox
    Friend WithEvents cbbCategoria As System.Windows.Forms.ComboBox
End Class
End Namespace
