Namespace Gui
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AgregarTextoImagen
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.grpTexto = New System.Windows.Forms.GroupBox()
        Me.chkCodigo = New System.Windows.Forms.CheckBox()
        Me.chkNombre = New System.Windows.Forms.CheckBox()
        Me.chkPrecio = New System.Windows.Forms.CheckBox()
        Me.grpPosicion = New System.Windows.Forms.GroupBox()
        Me.rbArriba = New System.Windows.Forms.RadioButton()
        Me.rbAbajo = New System.Windows.Forms.RadioButton()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.btnCancelar = New System.Windows.Forms.Button()
        Me.grpTexto.SuspendLayout()
        Me.grpPosicion.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpTexto
        '
        Me.grpTexto.Controls.Add(Me.chkCodigo)
        Me.grpTexto.Controls.Add(Me.chkNombre)
        Me.grpTexto.Controls.Add(Me.chkPrecio)
        Me.grpTexto.Location = New System.Drawing.Point(12, 12)
        Me.grpTexto.Name = "grpTexto"
        Me.grpTexto.Size = New System.Drawing.Size(150, 100)
        Me.grpTexto.TabIndex = 0
        Me.grpTexto.TabStop = False
        Me.grpTexto.Text = "Texto"
        '
        'chkCodigo
        '
        Me.chkCodigo.AutoSize = True
        Me.chkCodigo.Checked = True
        Me.chkCodigo.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkCodigo.Location = New System.Drawing.Point(15, 22)
        Me.chkCodigo.Name = "chkCodigo"
        Me.chkCodigo.TabIndex = 0
        Me.chkCodigo.Text = "Código"
        '
        'chkNombre
        '
        Me.chkNombre.AutoSize = True
        Me.chkNombre.Checked = True
        Me.chkNombre.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkNombre.Location = New System.Drawing.Point(15, 46)
        Me.chkNombre.Name = "chkNombre"
        Me.chkNombre.TabIndex = 1
        Me.chkNombre.Text = "Nombre"
        '
        'chkPrecio
        '
        Me.chkPrecio.AutoSize = True
        Me.chkPrecio.Checked = True
        Me.chkPrecio.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkPrecio.Location = New System.Drawing.Point(15, 70)
        Me.chkPrecio.Name = "chkPrecio"
        Me.chkPrecio.TabIndex = 2
        Me.chkPrecio.Text = "Precio"
        '
        'grpPosicion
        '
        Me.grpPosicion.Controls.Add(Me.rbArriba)
        Me.grpPosicion.Controls.Add(Me.rbAbajo)
        Me.grpPosicion.Location = New System.Drawing.Point(172, 12)
        Me.grpPosicion.Name = "grpPosicion"
        Me.grpPosicion.Size = New System.Drawing.Size(150, 100)
        Me.grpPosicion.TabIndex = 1
        Me.grpPosicion.TabStop = False
        Me.grpPosicion.Text = "Posición"
        '
        'rbArriba
        '
        Me.rbArriba.AutoSize = True
        Me.rbArriba.Location = New System.Drawing.Point(15, 22)
        Me.rbArriba.Name = "rbArriba"
        Me.rbArriba.TabIndex = 0
        Me.rbArriba.Text = "Arriba"
        '
        'rbAbajo
        '
        Me.rbAbajo.AutoSize = True
        Me.rbAbajo.Checked = True
        Me.rbAbajo.Location = New System.Drawing.Point(15, 46)
        Me.rbAbajo.Name = "rbAbajo"
        Me.rbAbajo.TabIndex = 1
        Me.rbAbajo.TabStop = True
        Me.rbAbajo.Text = "Abajo"
        '
        'btnAceptar
        '
        Me.btnAceptar.Location = New System.Drawing.Point(166, 124)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(75, 25)
        Me.btnAceptar.TabIndex = 2
        Me.btnAceptar.Text = "Aceptar"
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'btnCancelar
        '
        Me.btnCancelar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancelar.Location = New System.Drawing.Point(247, 124)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(75, 25)
        Me.btnCancelar.TabIndex = 3
        Me.btnCancelar.Text = "Cancelar"
        Me.btnCancelar.UseVisualStyleBackColor = True
        '
        'AgregarTextoImagen
        '
        Me.AcceptButton = Me.btnAceptar
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancelar
        Me.ClientSize = New System.Drawing.Size(334, 161)
        Me.Controls.Add(Me.grpTexto)
        Me.Controls.Add(Me.grpPosicion)
        Me.Controls.Add(Me.btnAceptar)
        Me.Controls.Add(Me.btnCancelar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AgregarTextoImagen"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "AgregarTextoImagen"
        Me.grpTexto.ResumeLayout(False)
        Me.grpTexto.PerformLayout()
        Me.grpPosicion.ResumeLayout(False)
        Me.grpPosicion.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpTexto As System.Windows.Forms.GroupBox
    Friend WithEvents chkCodigo As System.Windows.Forms.CheckBox
    Friend WithEvents chkNombre As System.Windows.Forms.CheckBox
    Friend WithEvents chkPrecio As System.Windows.Forms.CheckBox
    Friend WithEvents grpPosicion As System.Windows.Forms.GroupBox
    Friend WithEvents rbArriba As System.Windows.Forms.RadioButton
    Friend WithEvents rbAbajo As System.Windows.Forms.RadioButton
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnCancelar As System.Windows.Forms.Button
End Class
End Namespace
