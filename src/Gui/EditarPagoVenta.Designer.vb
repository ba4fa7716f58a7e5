Namespace Gui
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EditarPagoVenta
    Inherits FormEdicion

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.grPago = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtTasa = New DORSANIA.General.Controles.Edicion.TextBoxDecimal()
        Me.btnDolares = New System.Windows.Forms.Button()
        Me.lblPagoDolares = New System.Windows.Forms.Label()
        Me.txtVueltoDolares = New DORSANIA.General.Controles.Edicion.TextBoxDecimal()
        Me.txtDolares = New DORSANIA.General.Controles.Edicion.TextBoxDecimal()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtDetalleTarjeta = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.btnCheque = New System.Windows.Forms.Button()
        Me.btnTarjeta = New System.Windows.Forms.Button()
        Me.btnEfectivo = New System.Windows.Forms.Button()
        Me.lblPago = New System.Windows.Forms.Label()
        Me.txtPagoVuelto = New DORSANIA.General.Controles.Edicion.TextBoxDecimal()
        Me.lblVuelto = New DORSANIA.General.Controles.LabelFormato()
        Me.txtCheque = New DORSANIA.General.Controles.Edicion.TextBoxDecimal()
        Me.txtTarjeta = New DORSANIA.General.Controles.Edicion.TextBoxDecimal()
        Me.txtEfectivo = New DORSANIA.General.Controles.Edicion.TextBoxDecimal()
        Me.txtNumCheque = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.cbbTarjeta = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.lblVueltoEtiqueta = New System.Windows.Forms.Label()
        Me.lblVueltoDolares = New DORSANIA.General.Controles.LabelFormato()
        Me.grPago.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnCerrar
        '
        Me.btnCerrar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCerrar.Location = New System.Drawing.Point(281, 223)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(124, 38)
        Me.btnCerrar.TabIndex = 6
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'btnAceptar
        '
        Me.btnAceptar.Enabled = False
        Me.btnAceptar.Location = New System.Drawing.Point(151, 223)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(124, 38)
        Me.btnAceptar.TabIndex = 5
        Me.btnAceptar.Text = "&Guardar"
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'grPago
        '
        Me.grPago.Controls.Add(Me.Label1)
        Me.grPago.Controls.Add(Me.txtTasa)
        Me.grPago.Controls.Add(Me.btnDolares)
        Me.grPago.Controls.Add(Me.lblPagoDolares)
        Me.grPago.Controls.Add(Me.txtVueltoDolares)
        Me.grPago.Controls.Add(Me.txtDolares)
        Me.grPago.Controls.Add(Me.Label2)
        Me.grPago.Controls.Add(Me.txtDetalleTarjeta)
        Me.grPago.Controls.Add(Me.btnCheque)
        Me.grPago.Controls.Add(Me.btnTarjeta)
        Me.grPago.Controls.Add(Me.btnEfectivo)
        Me.grPago.Controls.Add(Me.lblPago)
        Me.grPago.Controls.Add(Me.txtPagoVuelto)
        Me.grPago.Controls.Add(Me.lblVuelto)
        Me.grPago.Controls.Add(Me.txtCheque)
        Me.grPago.Controls.Add(Me.txtTarjeta)
        Me.grPago.Controls.Add(Me.txtEfectivo)
        Me.grPago.Controls.Add(Me.txtNumCheque)
        Me.grPago.Controls.Add(Me.cbbTarjeta)
        Me.grPago.Controls.Add(Me.lblVueltoEtiqueta)
        Me.grPago.Controls.Add(Me.lblVueltoDolares)
        Me.grPago.Location = New System.Drawing.Point(12, 29)
        Me.grPago.Name = "grPago"
        Me.grPago.Size = New System.Drawing.Size(542, 175)
        Me.grPago.TabIndex = 7
        Me.grPago.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label1.Location = New System.Drawing.Point(399, 127)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(33, 17)
        Me.Label1.TabIndex = 176
        Me.Label1.Text = "Tasa:"
        Me.Label1.UseCompatibleTextRendering = True
        '
        'txtTasa
        '
        Me.txtTasa.decimales = 2
        Me.txtTasa.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtTasa.Formato = "g"
        Me.txtTasa.Location = New System.Drawing.Point(436, 124)
        Me.txtTasa.MaxLength = 50
        Me.txtTasa.Minimo = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txtTasa.Name = "txtTasa"
        Me.txtTasa.Size = New System.Drawing.Size(78, 20)
        Me.txtTasa.TabIndex = 175
        Me.txtTasa.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'btnDolares
        '
        Me.btnDolares.Location = New System.Drawing.Point(33, 120)
        Me.btnDolares.Name = "btnDolares"
        Me.btnDolares.Size = New System.Drawing.Size(64, 26)
        Me.btnDolares.TabIndex = 169
        Me.btnDolares.Text = "&Dólares"
        Me.btnDolares.UseVisualStyleBackColor = True
        '
        'lblPagoDolares
        '
        Me.lblPagoDolares.AutoSize = True
        Me.lblPagoDolares.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblPagoDolares.Location = New System.Drawing.Point(187, 127)
        Me.lblPagoDolares.Name = "lblPagoDolares"
        Me.lblPagoDolares.Size = New System.Drawing.Size(34, 17)
        Me.lblPagoDolares.TabIndex = 172
        Me.lblPagoDolares.Text = "&Pago:"
        Me.lblPagoDolares.UseCompatibleTextRendering = True
        '
        'txtVueltoDolares
        '
        Me.txtVueltoDolares.decimales = 2
        Me.txtVueltoDolares.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtVueltoDolares.Formato = "g"
        Me.txtVueltoDolares.Location = New System.Drawing.Point(227, 124)
        Me.txtVueltoDolares.MaxLength = 50
        Me.txtVueltoDolares.Minimo = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtVueltoDolares.Name = "txtVueltoDolares"
        Me.txtVueltoDolares.Size = New System.Drawing.Size(79, 20)
        Me.txtVueltoDolares.TabIndex = 171
        Me.txtVueltoDolares.Text = "0.00"
        '
        'txtDolares
        '
        Me.txtDolares.decimales = 2
        Me.txtDolares.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtDolares.Formato = "g"
        Me.txtDolares.Location = New System.Drawing.Point(103, 124)
        Me.txtDolares.MaxLength = 50
        Me.txtDolares.Minimo = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDolares.Name = "txtDolares"
        Me.txtDolares.Size = New System.Drawing.Size(78, 20)
        Me.txtDolares.TabIndex = 170
        Me.txtDolares.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label2.Location = New System.Drawing.Point(312, 127)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(40, 17)
        Me.Label2.TabIndex = 173
        Me.Label2.Text = "Vuelto:"
        Me.Label2.UseCompatibleTextRendering = True
        '
        'txtDetalleTarjeta
        '
        Me.txtDetalleTarjeta.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtDetalleTarjeta.Location = New System.Drawing.Point(345, 63)
        Me.txtDetalleTarjeta.MaxLength = 200
        Me.txtDetalleTarjeta.Name = "txtDetalleTarjeta"
        Me.txtDetalleTarjeta.Size = New System.Drawing.Size(169, 20)
        Me.txtDetalleTarjeta.TabIndex = 6
        '
        'btnCheque
        '
        Me.btnCheque.Location = New System.Drawing.Point(33, 89)
        Me.btnCheque.Name = "btnCheque"
        Me.btnCheque.Size = New System.Drawing.Size(64, 26)
        Me.btnCheque.TabIndex = 7
        Me.btnCheque.Text = "C&heque"
        Me.btnCheque.UseVisualStyleBackColor = True
        '
        'btnTarjeta
        '
        Me.btnTarjeta.Location = New System.Drawing.Point(33, 59)
        Me.btnTarjeta.Name = "btnTarjeta"
        Me.btnTarjeta.Size = New System.Drawing.Size(64, 26)
        Me.btnTarjeta.TabIndex = 3
        Me.btnTarjeta.Text = "&Tarjeta"
        Me.btnTarjeta.UseVisualStyleBackColor = True
        '
        'btnEfectivo
        '
        Me.btnEfectivo.Location = New System.Drawing.Point(33, 29)
        Me.btnEfectivo.Name = "btnEfectivo"
        Me.btnEfectivo.Size = New System.Drawing.Size(64, 26)
        Me.btnEfectivo.TabIndex = 0
        Me.btnEfectivo.Text = "&Efectivo"
        Me.btnEfectivo.UseVisualStyleBackColor = True
        '
        'lblPago
        '
        Me.lblPago.AutoSize = True
        Me.lblPago.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblPago.Location = New System.Drawing.Point(187, 36)
        Me.lblPago.Name = "lblPago"
        Me.lblPago.Size = New System.Drawing.Size(34, 17)
        Me.lblPago.TabIndex = 2
        Me.lblPago.Text = "&Pago:"
        Me.lblPago.UseCompatibleTextRendering = True
        '
        'txtPagoVuelto
        '
        Me.txtPagoVuelto.decimales = 2
        Me.txtPagoVuelto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtPagoVuelto.Formato = "g"
        Me.txtPagoVuelto.Location = New System.Drawing.Point(227, 33)
        Me.txtPagoVuelto.MaxLength = 50
        Me.txtPagoVuelto.Minimo = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtPagoVuelto.Name = "txtPagoVuelto"
        Me.txtPagoVuelto.Size = New System.Drawing.Size(79, 20)
        Me.txtPagoVuelto.TabIndex = 2
        Me.txtPagoVuelto.Text = "Q0.00"
        '
        'lblVuelto
        '
        Me.lblVuelto.AutoSize = True
        Me.lblVuelto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblVuelto.Location = New System.Drawing.Point(358, 36)
        Me.lblVuelto.Name = "lblVuelto"
        Me.lblVuelto.Size = New System.Drawing.Size(35, 17)
        Me.lblVuelto.TabIndex = 168
        Me.lblVuelto.Text = "Q0.00"
        Me.lblVuelto.UseCompatibleTextRendering = True
        '
        'txtCheque
        '
        Me.txtCheque.decimales = 2
        Me.txtCheque.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtCheque.Formato = "g"
        Me.txtCheque.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.txtCheque.Location = New System.Drawing.Point(103, 93)
        Me.txtCheque.MaxLength = 50
        Me.txtCheque.Minimo = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtCheque.Name = "txtCheque"
        Me.txtCheque.Size = New System.Drawing.Size(78, 20)
        Me.txtCheque.TabIndex = 8
        Me.txtCheque.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTarjeta
        '
        Me.txtTarjeta.decimales = 2
        Me.txtTarjeta.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtTarjeta.Formato = "g"
        Me.txtTarjeta.Location = New System.Drawing.Point(103, 63)
        Me.txtTarjeta.MaxLength = 50
        Me.txtTarjeta.Minimo = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtTarjeta.Name = "txtTarjeta"
        Me.txtTarjeta.Size = New System.Drawing.Size(78, 20)
        Me.txtTarjeta.TabIndex = 4
        Me.txtTarjeta.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtEfectivo
        '
        Me.txtEfectivo.decimales = 2
        Me.txtEfectivo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtEfectivo.Formato = "g"
        Me.txtEfectivo.Location = New System.Drawing.Point(103, 33)
        Me.txtEfectivo.MaxLength = 50
        Me.txtEfectivo.Minimo = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtEfectivo.Name = "txtEfectivo"
        Me.txtEfectivo.Size = New System.Drawing.Size(78, 20)
        Me.txtEfectivo.TabIndex = 1
        Me.txtEfectivo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtNumCheque
        '
        Me.txtNumCheque.BackColor = System.Drawing.SystemColors.Window
        Me.txtNumCheque.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtNumCheque.Location = New System.Drawing.Point(187, 93)
        Me.txtNumCheque.MaxLength = 200
        Me.txtNumCheque.Name = "txtNumCheque"
        Me.txtNumCheque.Size = New System.Drawing.Size(327, 20)
        Me.txtNumCheque.TabIndex = 9
        '
        'cbbTarjeta
        '
        Me.cbbTarjeta.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbTarjeta.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.cbbTarjeta.FormattingEnabled = True
        Me.cbbTarjeta.Location = New System.Drawing.Point(187, 63)
        Me.cbbTarjeta.Name = "cbbTarjeta"
        Me.cbbTarjeta.restrict_values = False
        Me.cbbTarjeta.Size = New System.Drawing.Size(152, 21)
        Me.cbbTarjeta.TabIndex = 5
        '
        'lblVueltoEtiqueta
        '
        Me.lblVueltoEtiqueta.AutoSize = True
        Me.lblVueltoEtiqueta.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblVueltoEtiqueta.Location = New System.Drawing.Point(312, 36)
        Me.lblVueltoEtiqueta.Name = "lblVueltoEtiqueta"
        Me.lblVueltoEtiqueta.Size = New System.Drawing.Size(40, 17)
        Me.lblVueltoEtiqueta.TabIndex = 167
        Me.lblVueltoEtiqueta.Text = "Vuelto:"
        Me.lblVueltoEtiqueta.UseCompatibleTextRendering = True
        '
        'lblVueltoDolares
        '
        Me.lblVueltoDolares.AutoSize = True
        Me.lblVueltoDolares.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblVueltoDolares.Location = New System.Drawing.Point(358, 127)
        Me.lblVueltoDolares.Name = "lblVueltoDolares"
        Me.lblVueltoDolares.Size = New System.Drawing.Size(35, 17)
        Me.lblVueltoDolares.TabIndex = 174
        Me.lblVueltoDolares.Text = "Q0.00"
        Me.lblVueltoDolares.UseCompatibleTextRendering = True
        '
        'EditarPagoVenta
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CerrarButton = Me.btnCerrar
        Me.ClientSize = New System.Drawing.Size(589, 293)
        Me.Controls.Add(Me.grPago)
        Me.Controls.Add(Me.btnCerrar)
        Me.Controls.Add(Me.btnAceptar)
        Me.GuardarButton = Me.btnAceptar
        Me.Name = "EditarPagoVenta"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.grPago.ResumeLayout(False)
        Me.grPago.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnCerrar As Button
    Friend WithEvents btnAceptar As Button
    Friend WithEvents grPago As GroupBox
    Friend WithEvents txtDetalleTarjeta As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents btnCheque As Button
    Friend WithEvents btnTarjeta As Button
    Friend WithEvents btnEfectivo As Button
    Friend WithEvents lblPago As Label
    Friend WithEvents txtPagoVuelto As DORSANIA.General.Controles.Edicion.TextBoxDecimal
    Friend WithEvents lblVuelto As DORSANIA.General.Controles.LabelFormato
    Friend WithEvents txtCheque As DORSANIA.General.Controles.Edicion.TextBoxDecimal
    Friend WithEvents txtTarjeta As DORSANIA.General.Controles.Edicion.TextBoxDecimal
    Friend WithEvents txtEfectivo As DORSANIA.General.Controles.Edicion.TextBoxDecimal
    Friend WithEvents txtNumCheque As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents cbbTarjeta As DORSANIA.General.Controles.Edicion.ComboBox
    Friend WithEvents lblVueltoEtiqueta As Label
    Friend WithEvents btnDolares As Button
    Friend WithEvents lblPagoDolares As Label
    Friend WithEvents txtVueltoDolares As DORSANIA.General.Controles.Edicion.TextBoxDecimal
    Friend WithEvents txtDolares As DORSANIA.General.Controles.Edicion.TextBoxDecimal
    Friend WithEvents Label2 As Label
    Friend WithEvents lblVueltoDolares As DORSANIA.General.Controles.LabelFormato
    Friend WithEvents Label1 As Label
    Friend WithEvents txtTasa As DORSANIA.General.Controles.Edicion.TextBoxDecimal
End Class
End Namespace
