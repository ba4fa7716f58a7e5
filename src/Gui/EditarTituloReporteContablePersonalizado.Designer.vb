Namespace Gui
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EditarTituloReporteContablePersonalizado
    Inherits DORSANIA.Gui.FormEdicion

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblNombre = New System.Windows.Forms.Label
        Me.txtNombre = New DORSANIA.General.Controles.Edicion.TextBox
        Me.btnGuardar = New System.Windows.Forms.Button
        Me.btnCerrar = New System.Windows.Forms.Button
        Me.txtCalculo = New DORSANIA.General.Controles.Edicion.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtOrden = New DORSANIA.General.Controles.Edicion.TextBoxNumero
        Me.Label2 = New System.Windows.Forms.Label
        Me.comboTipoMonto = New DORSANIA.General.Controles.Edicion.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.comboAñadirAlNombre = New DORSANIA.General.Controles.Edicion.ComboBox
        Me.grCuentas = New System.Windows.Forms.GroupBox
        Me.rbConMovimiento = New System.Windows.Forms.RadioButton
        Me.rbOcultarCuentas = New System.Windows.Forms.RadioButton
        Me.rbTodasLasCuentas = New System.Windows.Forms.RadioButton
        Me.GroupBox1.SuspendLayout()
        Me.grCuentas.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblNombre
        '
        Me.lblNombre.AutoSize = True
        Me.lblNombre.Location = New System.Drawing.Point(13, 55)
        Me.lblNombre.Name = "lblNombre"
        Me.lblNombre.Size = New System.Drawing.Size(47, 13)
        Me.lblNombre.TabIndex = 0
        Me.lblNombre.Text = "Nombre:"
        '
        'txtNombre
        '
        Me.txtNombre.Location = New System.Drawing.Point(66, 52)
        Me.txtNombre.MaxLength = 200
        Me.txtNombre.Multiline = True
        Me.txtNombre.Name = "txtNombre"
        Me.txtNombre.Size = New System.Drawing.Size(230, 48)
        Me.txtNombre.TabIndex = 1
        '
        'btnGuardar
        '
        Me.btnGuardar.Enabled = False
        Me.btnGuardar.Location = New System.Drawing.Point(139, 313)
        Me.btnGuardar.Name = "btnGuardar"
        Me.btnGuardar.Size = New System.Drawing.Size(106, 37)
        Me.btnGuardar.TabIndex = 3
        Me.btnGuardar.Text = "&Guardar"
        Me.btnGuardar.UseVisualStyleBackColor = True
        '
        'btnCerrar
        '
        Me.btnCerrar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCerrar.Location = New System.Drawing.Point(251, 313)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(106, 37)
        Me.btnCerrar.TabIndex = 4
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'txtCalculo
        '
        Me.txtCalculo.Location = New System.Drawing.Point(66, 106)
        Me.txtCalculo.MaxLength = 200
        Me.txtCalculo.Name = "txtCalculo"
        Me.txtCalculo.Size = New System.Drawing.Size(230, 20)
        Me.txtCalculo.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(13, 109)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Cálculo:"
        '
        'txtOrden
        '
        Me.txtOrden.Location = New System.Drawing.Point(66, 26)
        Me.txtOrden.Minimo = 1
        Me.txtOrden.Name = "txtOrden"
        Me.txtOrden.Numero = 1
        Me.txtOrden.Size = New System.Drawing.Size(60, 20)
        Me.txtOrden.TabIndex = 0
        Me.txtOrden.Text = "1"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(13, 29)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(39, 13)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Orden:"
        '
        'comboTipoMonto
        '
        Me.comboTipoMonto.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboTipoMonto.FormattingEnabled = True
        Me.comboTipoMonto.Location = New System.Drawing.Point(68, 32)
        Me.comboTipoMonto.Name = "comboTipoMonto"
        Me.comboTipoMonto.restrict_values = False
        Me.comboTipoMonto.Size = New System.Drawing.Size(230, 21)
        Me.comboTipoMonto.TabIndex = 10
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(17, 35)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(45, 13)
        Me.Label3.TabIndex = 11
        Me.Label3.Text = "Mostrar:"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.comboAñadirAlNombre)
        Me.GroupBox1.Controls.Add(Me.txtCalculo)
        Me.GroupBox1.Controls.Add(Me.lblNombre)
        Me.GroupBox1.Controls.Add(Me.txtNombre)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.txtOrden)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(476, 147)
        Me.GroupBox1.TabIndex = 12
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Configuración del título"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(299, 36)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(89, 13)
        Me.Label4.TabIndex = 12
        Me.Label4.Text = "Añadir al nombre:"
        '
        'comboAñadirAlNombre
        '
        Me.comboAñadirAlNombre.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboAñadirAlNombre.FormattingEnabled = True
        Me.comboAñadirAlNombre.Location = New System.Drawing.Point(302, 52)
        Me.comboAñadirAlNombre.Name = "comboAñadirAlNombre"
        Me.comboAñadirAlNombre.restrict_values = False
        Me.comboAñadirAlNombre.Size = New System.Drawing.Size(159, 21)
        Me.comboAñadirAlNombre.TabIndex = 11
        '
        'grCuentas
        '
        Me.grCuentas.Controls.Add(Me.rbConMovimiento)
        Me.grCuentas.Controls.Add(Me.rbOcultarCuentas)
        Me.grCuentas.Controls.Add(Me.rbTodasLasCuentas)
        Me.grCuentas.Controls.Add(Me.Label3)
        Me.grCuentas.Controls.Add(Me.comboTipoMonto)
        Me.grCuentas.Location = New System.Drawing.Point(10, 165)
        Me.grCuentas.Name = "grCuentas"
        Me.grCuentas.Size = New System.Drawing.Size(478, 142)
        Me.grCuentas.TabIndex = 13
        Me.grCuentas.TabStop = False
        Me.grCuentas.Text = "Opciones para las cuentas de este título"
        '
        'rbConMovimiento
        '
        Me.rbConMovimiento.AutoSize = True
        Me.rbConMovimiento.Checked = True
        Me.rbConMovimiento.Location = New System.Drawing.Point(68, 62)
        Me.rbConMovimiento.Name = "rbConMovimiento"
        Me.rbConMovimiento.Size = New System.Drawing.Size(216, 17)
        Me.rbConMovimiento.TabIndex = 14
        Me.rbConMovimiento.TabStop = True
        Me.rbConMovimiento.Text = "Mostrar solo las cuentas con movimiento"
        Me.rbConMovimiento.UseVisualStyleBackColor = True
        '
        'rbOcultarCuentas
        '
        Me.rbOcultarCuentas.AutoSize = True
        Me.rbOcultarCuentas.Location = New System.Drawing.Point(68, 108)
        Me.rbOcultarCuentas.Name = "rbOcultarCuentas"
        Me.rbOcultarCuentas.Size = New System.Drawing.Size(277, 17)
        Me.rbOcultarCuentas.TabIndex = 13
        Me.rbOcultarCuentas.Text = "Ocultar las cuentas de este título, solo mostrar el total"
        Me.rbOcultarCuentas.UseVisualStyleBackColor = True
        '
        'rbTodasLasCuentas
        '
        Me.rbTodasLasCuentas.AutoSize = True
        Me.rbTodasLasCuentas.Location = New System.Drawing.Point(68, 85)
        Me.rbTodasLasCuentas.Name = "rbTodasLasCuentas"
        Me.rbTodasLasCuentas.Size = New System.Drawing.Size(250, 17)
        Me.rbTodasLasCuentas.TabIndex = 12
        Me.rbTodasLasCuentas.Text = "Mostrar todas las cuentas, con y sin movimiento"
        Me.rbTodasLasCuentas.UseVisualStyleBackColor = True
        '
        'EditarTituloReporteContablePersonalizado
        '
        Me.AcceptButton = Me.btnGuardar
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCerrar
        Me.CerrarButton = Me.btnCerrar
        Me.ClientSize = New System.Drawing.Size(499, 366)
        Me.Controls.Add(Me.grCuentas)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnCerrar)
        Me.Controls.Add(Me.btnGuardar)
        Me.GuardarButton = Me.btnGuardar
        Me.KeyPreview = True
        Me.Name = "EditarTituloReporteContablePersonalizado"
        Me.Text = "EditarCategoria"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.grCuentas.ResumeLayout(False)
        Me.grCuentas.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblNombre As System.Windows.Forms.Label
    Friend WithEvents txtNombre As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents btnGuardar As System.Windows.Forms.Button
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents txtCalculo As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtOrden As DORSANIA.General.Controles.Edicion.TextBoxNumero
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents comboTipoMonto As DORSANIA.General.Controles.Edicion.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents comboAñadirAlNombre As DORSANIA.General.Controles.Edicion.ComboBox
    Friend WithEvents grCuentas As System.Windows.Forms.GroupBox
    Friend WithEvents rbConMovimiento As System.Windows.Forms.RadioButton
    Friend WithEvents rbOcultarCuentas As System.Windows.Forms.RadioButton
    Friend WithEvents rbTodasLasCuentas As System.Windows.Forms.RadioButton
End Class
End Namespace
