Namespace Gui
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GenerarISREmpleados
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
        Me.btnGenerar = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cbbMes = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtAño = New DORSANIA.General.Controles.TextBoxInteger()
        Me.SuspendLayout()
        '
        'btnGenerar
        '
        Me.btnGenerar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnGenerar.Location = New System.Drawing.Point(33, 109)
        Me.btnGenerar.Name = "btnGenerar"
        Me.btnGenerar.Size = New System.Drawing.Size(150, 30)
        Me.btnGenerar.TabIndex = 2
        Me.btnGenerar.Text = "Generar Archivo"
        Me.btnGenerar.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(9, 49)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(27, 13)
        Me.Label3.TabIndex = 60
        Me.Label3.Text = "Mes"
        '
        'cbbMes
        '
        Me.cbbMes.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbbMes.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbbMes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbMes.FormattingEnabled = True
        Me.cbbMes.Location = New System.Drawing.Point(12, 65)
        Me.cbbMes.MaxDropDownItems = 12
        Me.cbbMes.Name = "cbbMes"
        Me.cbbMes.Size = New System.Drawing.Size(206, 21)
        Me.cbbMes.TabIndex = 1
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(9, 9)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(26, 13)
        Me.Label6.TabIndex = 66
        Me.Label6.Text = "Año"
        '
        'txtAño
        '
        Me.txtAño.Formato = "g"
        Me.txtAño.Location = New System.Drawing.Point(12, 25)
        Me.txtAño.Maximo = 2147483647
        Me.txtAño.Minimo = -2147483648
        Me.txtAño.Name = "txtAño"
        Me.txtAño.Numero = 0
        Me.txtAño.Size = New System.Drawing.Size(72, 20)
        Me.txtAño.TabIndex = 0
        Me.txtAño.Text = "0"
        '
        'GenerarISREmpleados
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(229, 162)
        Me.Controls.Add(Me.txtAño)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cbbMes)
        Me.Controls.Add(Me.btnGenerar)
        Me.Name = "GenerarISREmpleados"
        Me.Text = "GenerarBoletasSueldos"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnGenerar As Button
    Friend WithEvents Label3 As Label
    Friend WithEvents cbbMes As ComboBox
    Friend WithEvents Label6 As Label
    Friend WithEvents txtAño As General.Controles.TextBoxInteger
End Class
End Namespace
