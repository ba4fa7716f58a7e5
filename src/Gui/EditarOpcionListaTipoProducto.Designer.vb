Namespace Gui
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class EditarOpcionListaTipoProducto
    Inherits DORSANIA.Gui.FormEdicion

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.btnGuardar = New System.Windows.Forms.Button()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.txtNombre = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.labelNombre = New System.Windows.Forms.Label()
        Me.txtFragmentoCodigo = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtFragmentoNombre = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'btnGuardar
        '
        Me.btnGuardar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnGuardar.Enabled = False
        Me.btnGuardar.Location = New System.Drawing.Point(93, 90)
        Me.btnGuardar.Name = "btnGuardar"
        Me.btnGuardar.Size = New System.Drawing.Size(116, 37)
        Me.btnGuardar.TabIndex = 3
        Me.btnGuardar.Text = "&Guardar"
        Me.btnGuardar.UseVisualStyleBackColor = True
        '
        'btnCerrar
        '
        Me.btnCerrar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnCerrar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCerrar.Location = New System.Drawing.Point(215, 90)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(116, 37)
        Me.btnCerrar.TabIndex = 4
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'txtNombre
        '
        Me.txtNombre.Location = New System.Drawing.Point(89, 19)
        Me.txtNombre.MaxLength = 200
        Me.txtNombre.Name = "txtNombre"
        Me.txtNombre.Size = New System.Drawing.Size(305, 20)
        Me.txtNombre.TabIndex = 0
        '
        'labelNombre
        '
        Me.labelNombre.AutoSize = True
        Me.labelNombre.Location = New System.Drawing.Point(17, 22)
        Me.labelNombre.Name = "labelNombre"
        Me.labelNombre.Size = New System.Drawing.Size(66, 13)
        Me.labelNombre.TabIndex = 9
        Me.labelNombre.Text = "Descripción:"
        '
        'txtFragmentoCodigo
        '
        Me.txtFragmentoCodigo.Location = New System.Drawing.Point(89, 45)
        Me.txtFragmentoCodigo.MaxLength = 200
        Me.txtFragmentoCodigo.Name = "txtFragmentoCodigo"
        Me.txtFragmentoCodigo.Size = New System.Drawing.Size(109, 20)
        Me.txtFragmentoCodigo.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(40, 48)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(43, 13)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = "Código:"
        '
        'txtFragmentoNombre
        '
        Me.txtFragmentoNombre.Location = New System.Drawing.Point(257, 45)
        Me.txtFragmentoNombre.MaxLength = 200
        Me.txtFragmentoNombre.Name = "txtFragmentoNombre"
        Me.txtFragmentoNombre.Size = New System.Drawing.Size(137, 20)
        Me.txtFragmentoNombre.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(204, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(47, 13)
        Me.Label2.TabIndex = 13
        Me.Label2.Text = "Nombre:"
        '
        'EditarOpcionListaTipoProducto
        '
        Me.AcceptButton = Me.btnGuardar
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCerrar
        Me.CerrarButton = Me.btnCerrar
        Me.ClientSize = New System.Drawing.Size(409, 139)
        Me.Controls.Add(Me.txtFragmentoNombre)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtFragmentoCodigo)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtNombre)
        Me.Controls.Add(Me.labelNombre)
        Me.Controls.Add(Me.btnCerrar)
        Me.Controls.Add(Me.btnGuardar)
        Me.GuardarButton = Me.btnGuardar
        Me.KeyPreview = True
        Me.Name = "EditarOpcionListaTipoProducto"
        Me.Text = "EditarCategoria"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btnGuardar As System.Windows.Forms.Button
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents txtNombre As General.Controles.Edicion.TextBox
    Friend WithEvents labelNombre As Label
    Friend WithEvents txtFragmentoCodigo As General.Controles.Edicion.TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents txtFragmentoNombre As General.Controles.Edicion.TextBox
    Friend WithEvents Label2 As Label
End Class
End Namespace
