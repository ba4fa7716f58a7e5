Namespace Gui
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class EditarVehiculo
    Inherits FormEdicion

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
        Me.btnGuardar = New System.Windows.Forms.Button()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.comboTipo = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.comboMarca = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblNumero = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtColor = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.lblFecha = New System.Windows.Forms.Label()
        Me.textPlacas = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.textModelo = New DORSANIA.General.Controles.Edicion.TextBoxNumero()
        Me.textPuertas = New DORSANIA.General.Controles.Edicion.TextBoxNumero()
        Me.SuspendLayout()
        '
        'btnGuardar
        '
        Me.btnGuardar.Location = New System.Drawing.Point(73, 215)
        Me.btnGuardar.Name = "btnGuardar"
        Me.btnGuardar.Size = New System.Drawing.Size(161, 37)
        Me.btnGuardar.TabIndex = 6
        Me.btnGuardar.Text = "&Guardar"
        Me.btnGuardar.UseCompatibleTextRendering = True
        Me.btnGuardar.UseVisualStyleBackColor = True
        '
        'btnCerrar
        '
        Me.btnCerrar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCerrar.Location = New System.Drawing.Point(240, 215)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(161, 37)
        Me.btnCerrar.TabIndex = 7
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseCompatibleTextRendering = True
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(54, 163)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(46, 17)
        Me.Label2.TabIndex = 165
        Me.Label2.Text = "Puertas:"
        Me.Label2.UseCompatibleTextRendering = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(54, 137)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(27, 17)
        Me.Label1.TabIndex = 163
        Me.Label1.Text = "Año:"
        Me.Label1.UseCompatibleTextRendering = True
        '
        'comboTipo
        '
        Me.comboTipo.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.comboTipo.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.comboTipo.FormattingEnabled = True
        Me.comboTipo.Location = New System.Drawing.Point(106, 52)
        Me.comboTipo.Name = "comboTipo"
        Me.comboTipo.restrict_values = False
        Me.comboTipo.Size = New System.Drawing.Size(280, 21)
        Me.comboTipo.TabIndex = 1
        '
        'comboMarca
        '
        Me.comboMarca.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.comboMarca.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.comboMarca.FormattingEnabled = True
        Me.comboMarca.Location = New System.Drawing.Point(106, 81)
        Me.comboMarca.Name = "comboMarca"
        Me.comboMarca.restrict_values = False
        Me.comboMarca.Size = New System.Drawing.Size(280, 21)
        Me.comboMarca.TabIndex = 2
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(54, 111)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(34, 17)
        Me.Label4.TabIndex = 159
        Me.Label4.Text = "Color:"
        Me.Label4.UseCompatibleTextRendering = True
        '
        'lblNumero
        '
        Me.lblNumero.AutoSize = True
        Me.lblNumero.Location = New System.Drawing.Point(54, 29)
        Me.lblNumero.Name = "lblNumero"
        Me.lblNumero.Size = New System.Drawing.Size(41, 17)
        Me.lblNumero.TabIndex = 160
        Me.lblNumero.Text = "Placas:"
        Me.lblNumero.UseCompatibleTextRendering = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(54, 55)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(29, 17)
        Me.Label3.TabIndex = 157
        Me.Label3.Text = "Tipo:"
        Me.Label3.UseCompatibleTextRendering = True
        '
        'txtColor
        '
        Me.txtColor.BackColor = System.Drawing.SystemColors.Window
        Me.txtColor.Location = New System.Drawing.Point(106, 108)
        Me.txtColor.MaxLength = 50
        Me.txtColor.Name = "txtColor"
        Me.txtColor.Size = New System.Drawing.Size(280, 20)
        Me.txtColor.TabIndex = 3
        '
        'lblFecha
        '
        Me.lblFecha.AutoSize = True
        Me.lblFecha.Location = New System.Drawing.Point(54, 84)
        Me.lblFecha.Name = "lblFecha"
        Me.lblFecha.Size = New System.Drawing.Size(39, 17)
        Me.lblFecha.TabIndex = 158
        Me.lblFecha.Text = "Marca:"
        Me.lblFecha.UseCompatibleTextRendering = True
        '
        'textPlacas
        '
        Me.textPlacas.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.textPlacas.Location = New System.Drawing.Point(106, 26)
        Me.textPlacas.Name = "textPlacas"
        Me.textPlacas.Size = New System.Drawing.Size(123, 20)
        Me.textPlacas.TabIndex = 0
        '
        'textModelo
        '
        Me.textModelo.Location = New System.Drawing.Point(106, 134)
        Me.textModelo.Minimo = 0
        Me.textModelo.Name = "textModelo"
        Me.textModelo.Numero = 0
        Me.textModelo.Size = New System.Drawing.Size(100, 20)
        Me.textModelo.TabIndex = 4
        Me.textModelo.Text = "0"
        '
        'textPuertas
        '
        Me.textPuertas.Location = New System.Drawing.Point(106, 160)
        Me.textPuertas.Minimo = 0
        Me.textPuertas.Name = "textPuertas"
        Me.textPuertas.Numero = 0
        Me.textPuertas.Size = New System.Drawing.Size(100, 20)
        Me.textPuertas.TabIndex = 5
        Me.textPuertas.Text = "0"
        '
        'EditarVehiculo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CerrarButton = Me.btnCerrar
        Me.ClientSize = New System.Drawing.Size(434, 278)
        Me.Controls.Add(Me.textPuertas)
        Me.Controls.Add(Me.textModelo)
        Me.Controls.Add(Me.textPlacas)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.comboTipo)
        Me.Controls.Add(Me.comboMarca)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.lblNumero)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtColor)
        Me.Controls.Add(Me.lblFecha)
        Me.Controls.Add(Me.btnGuardar)
        Me.Controls.Add(Me.btnCerrar)
        Me.GuardarButton = Me.btnGuardar
        Me.KeyPreview = True
        Me.Name = "EditarVehiculo"
        Me.Text = "Editar Vehículo"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btnGuardar As Button
    Friend WithEvents btnCerrar As Button
    Friend WithEvents Label2 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents comboTipo As General.Controles.Edicion.ComboBox
    Friend WithEvents comboMarca As General.Controles.Edicion.ComboBox
    Friend WithEvents Label4 As Label
    Friend WithEvents lblNumero As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents txtColor As General.Controles.Edicion.TextBox
    Friend WithEvents lblFecha As Label
    Friend WithEvents textPlacas As General.Controles.Edicion.TextBox
    Friend WithEvents textModelo As General.Controles.Edicion.TextBoxNumero
    Friend WithEvents textPuertas As General.Controles.Edicion.TextBoxNumero
End Class
End Namespace
