Namespace Gui
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ImportarExcelLineasConteo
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
        Me.Label3 = New System.Windows.Forms.Label()
        Me.chkTitulos = New System.Windows.Forms.CheckBox()
        Me.lblDetectado = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cbbOpcionCantidad = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cbbOpcionCodigo = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cbbOpcionNotas = New System.Windows.Forms.ComboBox()
        Me.btnReleer = New System.Windows.Forms.Button()
        Me.btnRepetir = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'txtArchivo
        '
        Me.txtArchivo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtArchivo.Location = New System.Drawing.Point(12, 25)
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
        Me.btnArchivo.Location = New System.Drawing.Point(379, 23)
        Me.btnArchivo.Name = "btnArchivo"
        Me.btnArchivo.Size = New System.Drawing.Size(36, 23)
        Me.btnArchivo.TabIndex = 0
        Me.btnArchivo.Text = "..."
        Me.btnArchivo.UseVisualStyleBackColor = True
        '
        'btnImportar
        '
        Me.btnImportar.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnImportar.Location = New System.Drawing.Point(154, 202)
        Me.btnImportar.Name = "btnImportar"
        Me.btnImportar.Size = New System.Drawing.Size(103, 43)
        Me.btnImportar.TabIndex = 26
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
        Me.chkTitulos.Size = New System.Drawing.Size(138, 17)
        Me.chkTitulos.TabIndex = 1
        Me.chkTitulos.Text = "Primera fila es de títulos"
        Me.chkTitulos.UseVisualStyleBackColor = True
        '
        'lblDetectado
        '
        Me.lblDetectado.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDetectado.AutoSize = True
        Me.lblDetectado.Location = New System.Drawing.Point(321, 52)
        Me.lblDetectado.Name = "lblDetectado"
        Me.lblDetectado.Size = New System.Drawing.Size(94, 13)
        Me.lblDetectado.TabIndex = 58
        Me.lblDetectado.Text = "0 filas, 0 columnas"
        Me.lblDetectado.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(11, 109)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(52, 13)
        Me.Label7.TabIndex = 65
        Me.Label7.Text = "Cantidad:"
        '
        'cbbOpcionCantidad
        '
        Me.cbbOpcionCantidad.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbOpcionCantidad.FormattingEnabled = True
        Me.cbbOpcionCantidad.Location = New System.Drawing.Point(78, 106)
        Me.cbbOpcionCantidad.Name = "cbbOpcionCantidad"
        Me.cbbOpcionCantidad.Size = New System.Drawing.Size(127, 21)
        Me.cbbOpcionCantidad.TabIndex = 59
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(11, 136)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(43, 13)
        Me.Label4.TabIndex = 76
        Me.Label4.Text = "Código:"
        '
        'cbbOpcionCodigo
        '
        Me.cbbOpcionCodigo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbOpcionCodigo.FormattingEnabled = True
        Me.cbbOpcionCodigo.Location = New System.Drawing.Point(78, 133)
        Me.cbbOpcionCodigo.Name = "cbbOpcionCodigo"
        Me.cbbOpcionCodigo.Size = New System.Drawing.Size(127, 21)
        Me.cbbOpcionCodigo.TabIndex = 74
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(11, 163)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(38, 13)
        Me.Label6.TabIndex = 82
        Me.Label6.Text = "Notas:"
        '
        'cbbOpcionNotas
        '
        Me.cbbOpcionNotas.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbOpcionNotas.FormattingEnabled = True
        Me.cbbOpcionNotas.Location = New System.Drawing.Point(78, 160)
        Me.cbbOpcionNotas.Name = "cbbOpcionNotas"
        Me.cbbOpcionNotas.Size = New System.Drawing.Size(127, 21)
        Me.cbbOpcionNotas.TabIndex = 81
        '
        'btnReleer
        '
        Me.btnReleer.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnReleer.Location = New System.Drawing.Point(312, 72)
        Me.btnReleer.Name = "btnReleer"
        Me.btnReleer.Size = New System.Drawing.Size(103, 31)
        Me.btnReleer.TabIndex = 84
        Me.btnReleer.Text = "Releer &archivo"
        Me.btnReleer.UseVisualStyleBackColor = True
        '
        'btnRepetir
        '
        Me.btnRepetir.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRepetir.Location = New System.Drawing.Point(312, 109)
        Me.btnRepetir.Name = "btnRepetir"
        Me.btnRepetir.Size = New System.Drawing.Size(103, 31)
        Me.btnRepetir.TabIndex = 83
        Me.btnRepetir.Text = "&Repetir asignación"
        Me.btnRepetir.UseVisualStyleBackColor = True
        '
        'ImportarExcelLineasConteo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(427, 257)
        Me.Controls.Add(Me.btnImportar)
        Me.Controls.Add(Me.btnReleer)
        Me.Controls.Add(Me.btnRepetir)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.cbbOpcionNotas)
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
        Me.Name = "ImportarExcelLineasConteo"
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
    Friend WithEvents cbbOpcionNotas As System.Windows.Forms.ComboBox
    Friend WithEvents btnReleer As System.Windows.Forms.Button
    Friend WithEvents btnRepetir As System.Windows.Forms.Button
End Class
End Namespace
