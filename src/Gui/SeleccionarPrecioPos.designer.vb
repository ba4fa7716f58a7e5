Namespace Gui
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SeleccionarPrecioPos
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
        Me.lblDesc = New System.Windows.Forms.Label()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.btnCancelar = New System.Windows.Forms.Button()
        Me.labelDescuento = New System.Windows.Forms.Label()
        Me.labelCantidad = New System.Windows.Forms.Label()
        Me.txtDescuento = New DORSANIA.General.Controles.TextBoxDescuento()
        Me.txtCantidad = New DORSANIA.General.Controles.TextBoxDecimal()
        Me.txtPrecio = New DORSANIA.General.Controles.TextBoxDecimal()
        Me.SuspendLayout()
        '
        'lblDesc
        '
        Me.lblDesc.AutoSize = True
        Me.lblDesc.Location = New System.Drawing.Point(35, 22)
        Me.lblDesc.Name = "lblDesc"
        Me.lblDesc.Size = New System.Drawing.Size(118, 13)
        Me.lblDesc.TabIndex = 4
        Me.lblDesc.Text = "Ingrese el nuevo precio"
        '
        'btnAceptar
        '
        Me.btnAceptar.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnAceptar.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnAceptar.Location = New System.Drawing.Point(60, 110)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(105, 36)
        Me.btnAceptar.TabIndex = 3
        Me.btnAceptar.Text = "Aceptar"
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'btnCancelar
        '
        Me.btnCancelar.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnCancelar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancelar.Location = New System.Drawing.Point(171, 110)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(105, 36)
        Me.btnCancelar.TabIndex = 4
        Me.btnCancelar.Text = "Cancelar"
        Me.btnCancelar.UseVisualStyleBackColor = True
        '
        'labelDescuento
        '
        Me.labelDescuento.AutoSize = True
        Me.labelDescuento.Location = New System.Drawing.Point(91, 74)
        Me.labelDescuento.Name = "labelDescuento"
        Me.labelDescuento.Size = New System.Drawing.Size(62, 13)
        Me.labelDescuento.TabIndex = 6
        Me.labelDescuento.Text = "Descuento:"
        '
        'labelCantidad
        '
        Me.labelCantidad.AutoSize = True
        Me.labelCantidad.Location = New System.Drawing.Point(101, 48)
        Me.labelCantidad.Name = "labelCantidad"
        Me.labelCantidad.Size = New System.Drawing.Size(52, 13)
        Me.labelCantidad.TabIndex = 8
        Me.labelCantidad.Text = "Cantidad:"
        '
        'txtDescuento
        '
        Me.txtDescuento.Formato = "#,##0.00;(#,##0.00)"
        Me.txtDescuento.Location = New System.Drawing.Point(159, 71)
        Me.txtDescuento.Name = "txtDescuento"
        Me.txtDescuento.Size = New System.Drawing.Size(100, 20)
        Me.txtDescuento.TabIndex = 2
        Me.txtDescuento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtCantidad
        '
        Me.txtCantidad.decimales = 2
        Me.txtCantidad.Formato = "g"
        Me.txtCantidad.Location = New System.Drawing.Point(159, 45)
        Me.txtCantidad.Minimo = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtCantidad.Name = "txtCantidad"
        Me.txtCantidad.Size = New System.Drawing.Size(100, 20)
        Me.txtCantidad.TabIndex = 1
        Me.txtCantidad.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtPrecio
        '
        Me.txtPrecio.decimales = 2
        Me.txtPrecio.Formato = "g"
        Me.txtPrecio.Location = New System.Drawing.Point(159, 19)
        Me.txtPrecio.Minimo = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtPrecio.Name = "txtPrecio"
        Me.txtPrecio.Size = New System.Drawing.Size(100, 20)
        Me.txtPrecio.TabIndex = 0
        Me.txtPrecio.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'SeleccionarPrecioPos
        '
        Me.AcceptButton = Me.btnAceptar
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancelar
        Me.ClientSize = New System.Drawing.Size(344, 166)
        Me.Controls.Add(Me.txtDescuento)
        Me.Controls.Add(Me.txtCantidad)
        Me.Controls.Add(Me.labelCantidad)
        Me.Controls.Add(Me.labelDescuento)
        Me.Controls.Add(Me.txtPrecio)
        Me.Controls.Add(Me.btnCancelar)
        Me.Controls.Add(Me.btnAceptar)
        Me.Controls.Add(Me.lblDesc)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SeleccionarPrecioPos"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblDesc As System.Windows.Forms.Label
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnCancelar As System.Windows.Forms.Button
    Friend WithEvents txtPrecio As General.Controles.TextBoxDecimal
    Friend WithEvents labelDescuento As System.Windows.Forms.Label
    Friend WithEvents txtCantidad As General.Controles.TextBoxDecimal
    Friend WithEvents labelCantidad As System.Windows.Forms.Label
    Friend WithEvents txtDescuento As General.Controles.TextBoxDescuento
End Class
End Namespace
