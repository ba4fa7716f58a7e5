Namespace Gui
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ImportarExcelProductos
    Inherits System.Windows.Forms.Form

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
        Me.txtArchivo = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnArchivo = New System.Windows.Forms.Button()
        Me.btnImportar = New System.Windows.Forms.Button()
        Me.cbbOpcionCategoria = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cbbCategoria = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cbbOpcionCodigo = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.cbbOpcionNombre = New System.Windows.Forms.ComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.cbbOpcionPrecio = New System.Windows.Forms.ComboBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.cbbOpcionMensaje = New System.Windows.Forms.ComboBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.cbbOpcionCosto = New System.Windows.Forms.ComboBox()
        Me.txtNombre = New System.Windows.Forms.TextBox()
        Me.txtMensaje = New System.Windows.Forms.TextBox()
        Me.txtCodigo = New System.Windows.Forms.TextBox()
        Me.chkTitulos = New System.Windows.Forms.CheckBox()
        Me.lblDetectado = New System.Windows.Forms.Label()
        Me.btnRepetir = New System.Windows.Forms.Button()
        Me.btnReleer = New System.Windows.Forms.Button()
        Me.chkLlevaInventario = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cbbOpcionMinimo = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cbbOpcionMaximo = New System.Windows.Forms.ComboBox()
        Me.txtMaximo = New DORSANIA.General.Controles.TextBoxDecimal()
        Me.txtMinimo = New DORSANIA.General.Controles.TextBoxDecimal()
        Me.txtCosto = New DORSANIA.General.Controles.TextBoxDecimal()
        Me.txtPrecio = New DORSANIA.General.Controles.TextBoxDecimal()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtObservaciones = New System.Windows.Forms.TextBox()
        Me.cbbOpcionObservaciones = New System.Windows.Forms.ComboBox()
        Me.chkConsignacion = New System.Windows.Forms.CheckBox()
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
        Me.btnArchivo.TabIndex = 1
        Me.btnArchivo.Text = "..."
        Me.btnArchivo.UseVisualStyleBackColor = True
        '
        'btnImportar
        '
        Me.btnImportar.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnImportar.Location = New System.Drawing.Point(217, 399)
        Me.btnImportar.Name = "btnImportar"
        Me.btnImportar.Size = New System.Drawing.Size(103, 43)
        Me.btnImportar.TabIndex = 25
        Me.btnImportar.Text = "Importar"
        Me.btnImportar.UseVisualStyleBackColor = True
        '
        'cbbOpcionCategoria
        '
        Me.cbbOpcionCategoria.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbOpcionCategoria.FormattingEnabled = True
        Me.cbbOpcionCategoria.Location = New System.Drawing.Point(94, 104)
        Me.cbbOpcionCategoria.Name = "cbbOpcionCategoria"
        Me.cbbOpcionCategoria.Size = New System.Drawing.Size(127, 21)
        Me.cbbOpcionCategoria.TabIndex = 5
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
        Me.Label7.Size = New System.Drawing.Size(57, 13)
        Me.Label7.TabIndex = 16
        Me.Label7.Text = "Categoría:"
        '
        'cbbCategoria
        '
        Me.cbbCategoria.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbCategoria.FormattingEnabled = True
        Me.cbbCategoria.Location = New System.Drawing.Point(227, 104)
        Me.cbbCategoria.Name = "cbbCategoria"
        Me.cbbCategoria.Size = New System.Drawing.Size(287, 21)
        Me.cbbCategoria.TabIndex = 6
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(12, 134)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(43, 13)
        Me.Label8.TabIndex = 22
        Me.Label8.Text = "Código:"
        '
        'cbbOpcionCodigo
        '
        Me.cbbOpcionCodigo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbOpcionCodigo.FormattingEnabled = True
        Me.cbbOpcionCodigo.Location = New System.Drawing.Point(94, 131)
        Me.cbbOpcionCodigo.Name = "cbbOpcionCodigo"
        Me.cbbOpcionCodigo.Size = New System.Drawing.Size(127, 21)
        Me.cbbOpcionCodigo.TabIndex = 7
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(12, 161)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(47, 13)
        Me.Label9.TabIndex = 24
        Me.Label9.Text = "Nombre:"
        '
        'cbbOpcionNombre
        '
        Me.cbbOpcionNombre.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbOpcionNombre.FormattingEnabled = True
        Me.cbbOpcionNombre.Location = New System.Drawing.Point(94, 158)
        Me.cbbOpcionNombre.Name = "cbbOpcionNombre"
        Me.cbbOpcionNombre.Size = New System.Drawing.Size(127, 21)
        Me.cbbOpcionNombre.TabIndex = 9
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(12, 187)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(40, 13)
        Me.Label11.TabIndex = 28
        Me.Label11.Text = "Precio:"
        '
        'cbbOpcionPrecio
        '
        Me.cbbOpcionPrecio.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbOpcionPrecio.FormattingEnabled = True
        Me.cbbOpcionPrecio.Location = New System.Drawing.Point(94, 184)
        Me.cbbOpcionPrecio.Name = "cbbOpcionPrecio"
        Me.cbbOpcionPrecio.Size = New System.Drawing.Size(127, 21)
        Me.cbbOpcionPrecio.TabIndex = 11
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(12, 214)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(50, 13)
        Me.Label12.TabIndex = 30
        Me.Label12.Text = "Mensaje:"
        '
        'cbbOpcionMensaje
        '
        Me.cbbOpcionMensaje.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbOpcionMensaje.FormattingEnabled = True
        Me.cbbOpcionMensaje.Location = New System.Drawing.Point(94, 211)
        Me.cbbOpcionMensaje.Name = "cbbOpcionMensaje"
        Me.cbbOpcionMensaje.Size = New System.Drawing.Size(127, 21)
        Me.cbbOpcionMensaje.TabIndex = 13
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(12, 302)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(37, 13)
        Me.Label14.TabIndex = 34
        Me.Label14.Text = "Costo:"
        '
        'cbbOpcionCosto
        '
        Me.cbbOpcionCosto.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbOpcionCosto.FormattingEnabled = True
        Me.cbbOpcionCosto.Location = New System.Drawing.Point(94, 299)
        Me.cbbOpcionCosto.Name = "cbbOpcionCosto"
        Me.cbbOpcionCosto.Size = New System.Drawing.Size(127, 21)
        Me.cbbOpcionCosto.TabIndex = 19
        '
        'txtNombre
        '
        Me.txtNombre.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtNombre.Location = New System.Drawing.Point(227, 158)
        Me.txtNombre.Name = "txtNombre"
        Me.txtNombre.Size = New System.Drawing.Size(287, 20)
        Me.txtNombre.TabIndex = 10
        '
        'txtMensaje
        '
        Me.txtMensaje.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtMensaje.Location = New System.Drawing.Point(227, 211)
        Me.txtMensaje.Name = "txtMensaje"
        Me.txtMensaje.Size = New System.Drawing.Size(287, 20)
        Me.txtMensaje.TabIndex = 14
        '
        'txtCodigo
        '
        Me.txtCodigo.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtCodigo.Location = New System.Drawing.Point(227, 131)
        Me.txtCodigo.Name = "txtCodigo"
        Me.txtCodigo.Size = New System.Drawing.Size(287, 20)
        Me.txtCodigo.TabIndex = 8
        '
        'chkTitulos
        '
        Me.chkTitulos.AutoSize = True
        Me.chkTitulos.Location = New System.Drawing.Point(12, 51)
        Me.chkTitulos.Name = "chkTitulos"
        Me.chkTitulos.Size = New System.Drawing.Size(112, 17)
        Me.chkTitulos.TabIndex = 4
        Me.chkTitulos.Text = "Ignorar primera fila"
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
        'btnRepetir
        '
        Me.btnRepetir.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btnRepetir.Location = New System.Drawing.Point(411, 56)
        Me.btnRepetir.Name = "btnRepetir"
        Me.btnRepetir.Size = New System.Drawing.Size(103, 31)
        Me.btnRepetir.TabIndex = 3
        Me.btnRepetir.Text = "&Repetir asignación"
        Me.btnRepetir.UseVisualStyleBackColor = True
        '
        'btnReleer
        '
        Me.btnReleer.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btnReleer.Location = New System.Drawing.Point(411, 19)
        Me.btnReleer.Name = "btnReleer"
        Me.btnReleer.Size = New System.Drawing.Size(103, 31)
        Me.btnReleer.TabIndex = 2
        Me.btnReleer.Text = "Releer &archivo"
        Me.btnReleer.UseVisualStyleBackColor = True
        '
        'chkLlevaInventario
        '
        Me.chkLlevaInventario.AutoSize = True
        Me.chkLlevaInventario.Location = New System.Drawing.Point(12, 276)
        Me.chkLlevaInventario.Name = "chkLlevaInventario"
        Me.chkLlevaInventario.Size = New System.Drawing.Size(101, 17)
        Me.chkLlevaInventario.TabIndex = 17
        Me.chkLlevaInventario.Text = "Lleva inventario"
        Me.chkLlevaInventario.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 329)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(45, 13)
        Me.Label2.TabIndex = 70
        Me.Label2.Text = "Mínimo:"
        '
        'cbbOpcionMinimo
        '
        Me.cbbOpcionMinimo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbOpcionMinimo.FormattingEnabled = True
        Me.cbbOpcionMinimo.Location = New System.Drawing.Point(94, 326)
        Me.cbbOpcionMinimo.Name = "cbbOpcionMinimo"
        Me.cbbOpcionMinimo.Size = New System.Drawing.Size(127, 21)
        Me.cbbOpcionMinimo.TabIndex = 21
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 356)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(46, 13)
        Me.Label4.TabIndex = 73
        Me.Label4.Text = "Máximo:"
        '
        'cbbOpcionMaximo
        '
        Me.cbbOpcionMaximo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbOpcionMaximo.FormattingEnabled = True
        Me.cbbOpcionMaximo.Location = New System.Drawing.Point(94, 353)
        Me.cbbOpcionMaximo.Name = "cbbOpcionMaximo"
        Me.cbbOpcionMaximo.Size = New System.Drawing.Size(127, 21)
        Me.cbbOpcionMaximo.TabIndex = 23
        '
        'txtMaximo
        '
        Me.txtMaximo.decimales = 2
        Me.txtMaximo.Formato = "g"
        Me.txtMaximo.Location = New System.Drawing.Point(227, 353)
        Me.txtMaximo.Minimo = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtMaximo.Name = "txtMaximo"
        Me.txtMaximo.Size = New System.Drawing.Size(100, 20)
        Me.txtMaximo.TabIndex = 24
        '
        'txtMinimo
        '
        Me.txtMinimo.decimales = 2
        Me.txtMinimo.Formato = "g"
        Me.txtMinimo.Location = New System.Drawing.Point(227, 326)
        Me.txtMinimo.Minimo = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtMinimo.Name = "txtMinimo"
        Me.txtMinimo.Size = New System.Drawing.Size(100, 20)
        Me.txtMinimo.TabIndex = 22
        '
        'txtCosto
        '
        Me.txtCosto.decimales = 2
        Me.txtCosto.Formato = "g"
        Me.txtCosto.Location = New System.Drawing.Point(227, 299)
        Me.txtCosto.Minimo = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtCosto.Name = "txtCosto"
        Me.txtCosto.Size = New System.Drawing.Size(100, 20)
        Me.txtCosto.TabIndex = 20
        '
        'txtPrecio
        '
        Me.txtPrecio.decimales = 2
        Me.txtPrecio.Formato = "g"
        Me.txtPrecio.Location = New System.Drawing.Point(227, 184)
        Me.txtPrecio.Minimo = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtPrecio.Name = "txtPrecio"
        Me.txtPrecio.Size = New System.Drawing.Size(84, 20)
        Me.txtPrecio.TabIndex = 12
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(12, 240)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(81, 13)
        Me.Label5.TabIndex = 74
        Me.Label5.Text = "Observaciones:"
        '
        'txtObservaciones
        '
        Me.txtObservaciones.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtObservaciones.Location = New System.Drawing.Point(226, 237)
        Me.txtObservaciones.Name = "txtObservaciones"
        Me.txtObservaciones.Size = New System.Drawing.Size(287, 20)
        Me.txtObservaciones.TabIndex = 16
        '
        'cbbOpcionObservaciones
        '
        Me.cbbOpcionObservaciones.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbOpcionObservaciones.FormattingEnabled = True
        Me.cbbOpcionObservaciones.Location = New System.Drawing.Point(93, 237)
        Me.cbbOpcionObservaciones.Name = "cbbOpcionObservaciones"
        Me.cbbOpcionObservaciones.Size = New System.Drawing.Size(127, 21)
        Me.cbbOpcionObservaciones.TabIndex = 15
        '
        'chkConsignacion
        '
        Me.chkConsignacion.AutoSize = True
        Me.chkConsignacion.Enabled = False
        Me.chkConsignacion.Location = New System.Drawing.Point(119, 276)
        Me.chkConsignacion.Name = "chkConsignacion"
        Me.chkConsignacion.Size = New System.Drawing.Size(114, 17)
        Me.chkConsignacion.TabIndex = 18
        Me.chkConsignacion.Text = "Tipo Consignación"
        Me.chkConsignacion.UseVisualStyleBackColor = True
        '
        'ImportarExcelProductos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(525, 454)
        Me.Controls.Add(Me.chkConsignacion)
        Me.Controls.Add(Me.txtObservaciones)
        Me.Controls.Add(Me.cbbOpcionObservaciones)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtMaximo)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.cbbOpcionMaximo)
        Me.Controls.Add(Me.txtMinimo)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cbbOpcionMinimo)
        Me.Controls.Add(Me.txtCosto)
        Me.Controls.Add(Me.chkLlevaInventario)
        Me.Controls.Add(Me.btnReleer)
        Me.Controls.Add(Me.lblDetectado)
        Me.Controls.Add(Me.chkTitulos)
        Me.Controls.Add(Me.txtCodigo)
        Me.Controls.Add(Me.txtPrecio)
        Me.Controls.Add(Me.txtMensaje)
        Me.Controls.Add(Me.txtNombre)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.cbbOpcionCosto)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.cbbOpcionMensaje)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.cbbOpcionPrecio)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.cbbOpcionNombre)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.cbbOpcionCodigo)
        Me.Controls.Add(Me.cbbCategoria)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cbbOpcionCategoria)
        Me.Controls.Add(Me.btnRepetir)
        Me.Controls.Add(Me.btnImportar)
        Me.Controls.Add(Me.btnArchivo)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtArchivo)
        Me.Name = "ImportarExcelProductos"
        Me.Text = "Importar"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtArchivo As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnArchivo As System.Windows.Forms.Button
    Friend WithEvents btnImportar As System.Windows.Forms.Button
    Friend WithEvents cbbOpcionCategoria As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cbbCategoria As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cbbOpcionCodigo As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents cbbOpcionNombre As System.Windows.Forms.ComboBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents cbbOpcionPrecio As System.Windows.Forms.ComboBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents cbbOpcionMensaje As System.Windows.Forms.ComboBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents cbbOpcionCosto As System.Windows.Forms.ComboBox
    Friend WithEvents txtNombre As System.Windows.Forms.TextBox
    Friend WithEvents txtMensaje As System.Windows.Forms.TextBox
    Friend WithEvents txtPrecio As General.Controles.TextBoxDecimal
    Friend WithEvents txtCodigo As System.Windows.Forms.TextBox
    Friend WithEvents chkTitulos As System.Windows.Forms.CheckBox
    Friend WithEvents lblDetectado As System.Windows.Forms.Label
    Friend WithEvents btnRepetir As System.Windows.Forms.Button
    Friend WithEvents btnReleer As System.Windows.Forms.Button
    Friend WithEvents chkLlevaInventario As System.Windows.Forms.CheckBox
    Friend WithEvents txtCosto As General.Controles.TextBoxDecimal
    Friend WithEvents txtMinimo As General.Controles.TextBoxDecimal
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cbbOpcionMinimo As System.Windows.Forms.ComboBox
    Friend WithEvents txtMaximo As General.Controles.TextBoxDecimal
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cbbOpcionMaximo As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtObservaciones As System.Windows.Forms.TextBox
    Friend WithEvents cbbOpcionObservaciones As System.Windows.Forms.ComboBox
    Friend WithEvents chkConsignacion As System.Windows.Forms.CheckBox
End Class
End Namespace
