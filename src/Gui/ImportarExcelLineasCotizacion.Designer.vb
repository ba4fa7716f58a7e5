Namespace Gui
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ImportarExcelLineasCotizacion
    Inherits System.Windows.Forms.Form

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
        Me.txtArchivo = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnArchivo = New System.Windows.Forms.Button()
        Me.btnImportar = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.chkTitulos = New System.Windows.Forms.CheckBox()
        Me.lblDetectado = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cbbOpcionCantidad = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cbbOpcionCodigo = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cbbOpcionPrecio = New System.Windows.Forms.ComboBox()
        Me.btnReleer = New System.Windows.Forms.Button()
        Me.btnRepetir = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cbbOpcionDescuento = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cbbOpcionGrupo = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cbbOpcionObservaciones = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.cbbOpcionAbierto = New System.Windows.Forms.ComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'txtArchivo
        '
        Me.txtArchivo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtArchivo.Location = New System.Drawing.Point(9, 25)
        Me.txtArchivo.Name = "txtArchivo"
        Me.txtArchivo.ReadOnly = True
        Me.txtArchivo.Size = New System.Drawing.Size(361, 20)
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
        Me.btnArchivo.Location = New System.Drawing.Point(376, 23)
        Me.btnArchivo.Name = "btnArchivo"
        Me.btnArchivo.Size = New System.Drawing.Size(36, 23)
        Me.btnArchivo.TabIndex = 1
        Me.btnArchivo.Text = "..."
        Me.btnArchivo.UseVisualStyleBackColor = True
        '
        'btnImportar
        '
        Me.btnImportar.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnImportar.Location = New System.Drawing.Point(153, 311)
        Me.btnImportar.Name = "btnImportar"
        Me.btnImportar.Size = New System.Drawing.Size(103, 43)
        Me.btnImportar.TabIndex = 11
        Me.btnImportar.Text = "Importar"
        Me.btnImportar.UseVisualStyleBackColor = True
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
        'chkTitulos
        '
        Me.chkTitulos.AutoSize = True
        Me.chkTitulos.Location = New System.Drawing.Point(12, 51)
        Me.chkTitulos.Name = "chkTitulos"
        Me.chkTitulos.Size = New System.Drawing.Size(135, 17)
        Me.chkTitulos.TabIndex = 1
        Me.chkTitulos.Text = "Primera fila es de datos"
        Me.chkTitulos.UseVisualStyleBackColor = True
        '
        'lblDetectado
        '
        Me.lblDetectado.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDetectado.AutoSize = True
        Me.lblDetectado.Location = New System.Drawing.Point(318, 52)
        Me.lblDetectado.Name = "lblDetectado"
        Me.lblDetectado.Size = New System.Drawing.Size(94, 13)
        Me.lblDetectado.TabIndex = 58
        Me.lblDetectado.Text = "0 filas, 0 columnas"
        Me.lblDetectado.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(33, 136)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(52, 13)
        Me.Label7.TabIndex = 65
        Me.Label7.Text = "Cantidad:"
        '
        'cbbOpcionCantidad
        '
        Me.cbbOpcionCantidad.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbOpcionCantidad.FormattingEnabled = True
        Me.cbbOpcionCantidad.Location = New System.Drawing.Point(91, 133)
        Me.cbbOpcionCantidad.Name = "cbbOpcionCantidad"
        Me.cbbOpcionCantidad.Size = New System.Drawing.Size(127, 21)
        Me.cbbOpcionCantidad.TabIndex = 5
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(42, 190)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(43, 13)
        Me.Label4.TabIndex = 76
        Me.Label4.Text = "Código:"
        '
        'cbbOpcionCodigo
        '
        Me.cbbOpcionCodigo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbOpcionCodigo.FormattingEnabled = True
        Me.cbbOpcionCodigo.Location = New System.Drawing.Point(91, 187)
        Me.cbbOpcionCodigo.Name = "cbbOpcionCodigo"
        Me.cbbOpcionCodigo.Size = New System.Drawing.Size(127, 21)
        Me.cbbOpcionCodigo.TabIndex = 7
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(4, 217)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(79, 13)
        Me.Label6.TabIndex = 82
        Me.Label6.Text = "Precio Unitario:"
        '
        'cbbOpcionPrecio
        '
        Me.cbbOpcionPrecio.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbOpcionPrecio.FormattingEnabled = True
        Me.cbbOpcionPrecio.Location = New System.Drawing.Point(91, 214)
        Me.cbbOpcionPrecio.Name = "cbbOpcionPrecio"
        Me.cbbOpcionPrecio.Size = New System.Drawing.Size(127, 21)
        Me.cbbOpcionPrecio.TabIndex = 8
        '
        'btnReleer
        '
        Me.btnReleer.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnReleer.Location = New System.Drawing.Point(309, 72)
        Me.btnReleer.Name = "btnReleer"
        Me.btnReleer.Size = New System.Drawing.Size(103, 31)
        Me.btnReleer.TabIndex = 2
        Me.btnReleer.Text = "Releer &archivo"
        Me.btnReleer.UseVisualStyleBackColor = True
        '
        'btnRepetir
        '
        Me.btnRepetir.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRepetir.Location = New System.Drawing.Point(309, 109)
        Me.btnRepetir.Name = "btnRepetir"
        Me.btnRepetir.Size = New System.Drawing.Size(103, 31)
        Me.btnRepetir.TabIndex = 3
        Me.btnRepetir.Text = "&Repetir asignación"
        Me.btnRepetir.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(23, 244)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(62, 13)
        Me.Label2.TabIndex = 86
        Me.Label2.Text = "Descuento:"
        '
        'cbbOpcionDescuento
        '
        Me.cbbOpcionDescuento.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbOpcionDescuento.FormattingEnabled = True
        Me.cbbOpcionDescuento.Location = New System.Drawing.Point(91, 241)
        Me.cbbOpcionDescuento.Name = "cbbOpcionDescuento"
        Me.cbbOpcionDescuento.Size = New System.Drawing.Size(127, 21)
        Me.cbbOpcionDescuento.TabIndex = 9
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(46, 109)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(39, 13)
        Me.Label5.TabIndex = 88
        Me.Label5.Text = "Grupo:"
        '
        'cbbOpcionGrupo
        '
        Me.cbbOpcionGrupo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbOpcionGrupo.FormattingEnabled = True
        Me.cbbOpcionGrupo.Location = New System.Drawing.Point(91, 106)
        Me.cbbOpcionGrupo.Name = "cbbOpcionGrupo"
        Me.cbbOpcionGrupo.Size = New System.Drawing.Size(127, 21)
        Me.cbbOpcionGrupo.TabIndex = 4
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(4, 271)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(81, 13)
        Me.Label8.TabIndex = 90
        Me.Label8.Text = "Observaciones:"
        '
        'cbbOpcionObservaciones
        '
        Me.cbbOpcionObservaciones.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbOpcionObservaciones.FormattingEnabled = True
        Me.cbbOpcionObservaciones.Location = New System.Drawing.Point(91, 268)
        Me.cbbOpcionObservaciones.Name = "cbbOpcionObservaciones"
        Me.cbbOpcionObservaciones.Size = New System.Drawing.Size(127, 21)
        Me.cbbOpcionObservaciones.TabIndex = 10
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(6, 163)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(79, 13)
        Me.Label9.TabIndex = 92
        Me.Label9.Text = "Detalle Abierto:"
        '
        'cbbOpcionAbierto
        '
        Me.cbbOpcionAbierto.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbOpcionAbierto.FormattingEnabled = True
        Me.cbbOpcionAbierto.Location = New System.Drawing.Point(91, 160)
        Me.cbbOpcionAbierto.Name = "cbbOpcionAbierto"
        Me.cbbOpcionAbierto.Size = New System.Drawing.Size(127, 21)
        Me.cbbOpcionAbierto.TabIndex = 6
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(224, 163)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(152, 13)
        Me.Label10.TabIndex = 93
        Me.Label10.Text = "Para importar líneas sin código"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(224, 244)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(63, 13)
        Me.Label11.TabIndex = 94
        Me.Label11.Text = "Del subtotal"
        '
        'ImportarExcelLineasCotizacion
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(424, 366)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.cbbOpcionAbierto)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.cbbOpcionObservaciones)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.cbbOpcionGrupo)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cbbOpcionDescuento)
        Me.Controls.Add(Me.btnImportar)
        Me.Controls.Add(Me.btnReleer)
        Me.Controls.Add(Me.btnRepetir)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.cbbOpcionPrecio)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.cbbOpcionCodigo)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.cbbOpcionCantidad)
        Me.Controls.Add(Me.lblDetectado)
        Me.Controls.Add(Me.chkTitulos)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.btnArchivo)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtArchivo)
        Me.Name = "ImportarExcelLineasCotizacion"
        Me.Text = "Importar"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtArchivo As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnArchivo As System.Windows.Forms.Button
    Friend WithEvents btnImportar As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents chkTitulos As System.Windows.Forms.CheckBox
    Friend WithEvents lblDetectado As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cbbOpcionCantidad As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cbbOpcionCodigo As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cbbOpcionPrecio As System.Windows.Forms.ComboBox
    Friend WithEvents btnReleer As System.Windows.Forms.Button
    Friend WithEvents btnRepetir As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cbbOpcionDescuento As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cbbOpcionGrupo As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cbbOpcionObservaciones As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents cbbOpcionAbierto As System.Windows.Forms.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
End Class
End Namespace
