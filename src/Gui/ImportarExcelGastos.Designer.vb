Namespace Gui
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ImportarExcelGastos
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
        Me.lblDetectado = New System.Windows.Forms.Label()
        Me.btnReleer = New System.Windows.Forms.Button()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.cbbMes = New System.Windows.Forms.ComboBox()
        Me.chkSegunEmision = New System.Windows.Forms.CheckBox()
        Me.cbbVence = New System.Windows.Forms.ComboBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtTasa = New DORSANIA.General.Controles.TextBoxDecimal()
        Me.txtAño = New DORSANIA.General.Controles.TextBoxInteger()
        Me.SuspendLayout()
        '
        'txtArchivo
        '
        Me.txtArchivo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtArchivo.Location = New System.Drawing.Point(12, 25)
        Me.txtArchivo.Name = "txtArchivo"
        Me.txtArchivo.ReadOnly = True
        Me.txtArchivo.Size = New System.Drawing.Size(385, 20)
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
        Me.btnArchivo.Location = New System.Drawing.Point(403, 23)
        Me.btnArchivo.Name = "btnArchivo"
        Me.btnArchivo.Size = New System.Drawing.Size(36, 23)
        Me.btnArchivo.TabIndex = 0
        Me.btnArchivo.Text = "..."
        Me.btnArchivo.UseVisualStyleBackColor = True
        '
        'btnImportar
        '
        Me.btnImportar.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnImportar.Location = New System.Drawing.Point(247, 249)
        Me.btnImportar.Name = "btnImportar"
        Me.btnImportar.Size = New System.Drawing.Size(166, 43)
        Me.btnImportar.TabIndex = 9
        Me.btnImportar.Text = "Importar"
        Me.btnImportar.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(11, 140)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(166, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "3. Aplicar a todos los documentos"
        '
        'lblDetectado
        '
        Me.lblDetectado.AutoSize = True
        Me.lblDetectado.Location = New System.Drawing.Point(303, 52)
        Me.lblDetectado.Name = "lblDetectado"
        Me.lblDetectado.Size = New System.Drawing.Size(94, 13)
        Me.lblDetectado.TabIndex = 4
        Me.lblDetectado.Text = "0 filas, 0 columnas"
        Me.lblDetectado.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnReleer
        '
        Me.btnReleer.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btnReleer.Location = New System.Drawing.Point(470, 19)
        Me.btnReleer.Name = "btnReleer"
        Me.btnReleer.Size = New System.Drawing.Size(103, 31)
        Me.btnReleer.TabIndex = 2
        Me.btnReleer.Text = "Releer &archivo"
        Me.btnReleer.UseVisualStyleBackColor = True
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(9, 85)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(283, 13)
        Me.Label18.TabIndex = 71
        Me.Label18.Text = "2. Elija el período de IVA al que corresponderán los gastos"
        '
        'cbbMes
        '
        Me.cbbMes.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbbMes.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbbMes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbMes.Enabled = False
        Me.cbbMes.FormattingEnabled = True
        Me.cbbMes.Location = New System.Drawing.Point(90, 105)
        Me.cbbMes.MaxDropDownItems = 12
        Me.cbbMes.Name = "cbbMes"
        Me.cbbMes.Size = New System.Drawing.Size(126, 21)
        Me.cbbMes.TabIndex = 5
        '
        'chkSegunEmision
        '
        Me.chkSegunEmision.AutoSize = True
        Me.chkSegunEmision.Checked = True
        Me.chkSegunEmision.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSegunEmision.Location = New System.Drawing.Point(222, 107)
        Me.chkSegunEmision.Name = "chkSegunEmision"
        Me.chkSegunEmision.Size = New System.Drawing.Size(193, 17)
        Me.chkSegunEmision.TabIndex = 6
        Me.chkSegunEmision.Text = "Según emisión de cada documento"
        Me.chkSegunEmision.UseVisualStyleBackColor = True
        '
        'cbbVence
        '
        Me.cbbVence.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbVence.FormattingEnabled = True
        Me.cbbVence.Location = New System.Drawing.Point(58, 195)
        Me.cbbVence.Name = "cbbVence"
        Me.cbbVence.Size = New System.Drawing.Size(100, 21)
        Me.cbbVence.TabIndex = 93
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(11, 198)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(41, 13)
        Me.Label17.TabIndex = 96
        Me.Label17.Text = "Vence:"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(9, 169)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(34, 13)
        Me.Label21.TabIndex = 92
        Me.Label21.Text = "Tasa:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(164, 169)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(161, 13)
        Me.Label2.TabIndex = 97
        Me.Label2.Text = "para convertir montos en dólares"
        '
        'txtTasa
        '
        Me.txtTasa.decimales = 2
        Me.txtTasa.Formato = "g"
        Me.txtTasa.Location = New System.Drawing.Point(58, 166)
        Me.txtTasa.Minimo = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtTasa.Name = "txtTasa"
        Me.txtTasa.Size = New System.Drawing.Size(100, 20)
        Me.txtTasa.TabIndex = 91
        '
        'txtAño
        '
        Me.txtAño.Enabled = False
        Me.txtAño.Formato = "g"
        Me.txtAño.Location = New System.Drawing.Point(12, 105)
        Me.txtAño.Maximo = 2147483647
        Me.txtAño.Minimo = -2147483648
        Me.txtAño.Name = "txtAño"
        Me.txtAño.Numero = 0
        Me.txtAño.Size = New System.Drawing.Size(72, 20)
        Me.txtAño.TabIndex = 4
        Me.txtAño.Text = "0"
        '
        'ImportarExcelGastos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(585, 308)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cbbVence)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.txtTasa)
        Me.Controls.Add(Me.chkSegunEmision)
        Me.Controls.Add(Me.txtAño)
        Me.Controls.Add(Me.cbbMes)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.btnImportar)
        Me.Controls.Add(Me.btnReleer)
        Me.Controls.Add(Me.lblDetectado)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.btnArchivo)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtArchivo)
        Me.Name = "ImportarExcelGastos"
        Me.Text = "Importar"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents txtArchivo As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents btnArchivo As Button
    Friend WithEvents btnImportar As Button
    Friend WithEvents Label3 As Label
    Friend WithEvents lblDetectado As Label
    Friend WithEvents btnReleer As Button
    Friend WithEvents Label18 As Label
    Friend WithEvents txtAño As DORSANIA.General.Controles.TextBoxInteger
    Friend WithEvents cbbMes As ComboBox
    Friend WithEvents chkSegunEmision As CheckBox
    Friend WithEvents cbbVence As ComboBox
    Friend WithEvents Label17 As Label
    Friend WithEvents Label21 As Label
    Friend WithEvents txtTasa As DORSANIA.General.Controles.TextBoxDecimal
    Friend WithEvents Label2 As Label
End Class
End Namespace
