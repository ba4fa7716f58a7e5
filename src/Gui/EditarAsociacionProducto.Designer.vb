Namespace Gui
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EditarAsociacionProducto
    Inherits FormEdicion

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnGuardar = New System.Windows.Forms.Button()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.cbbCodigo = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.cbbCuenta = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cbbNombre = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.SuspendLayout()
        '
        'btnGuardar
        '
        Me.btnGuardar.Enabled = False
        Me.btnGuardar.Location = New System.Drawing.Point(131, 92)
        Me.btnGuardar.Name = "btnGuardar"
        Me.btnGuardar.Size = New System.Drawing.Size(136, 37)
        Me.btnGuardar.TabIndex = 3
        Me.btnGuardar.Text = "&Guardar"
        Me.btnGuardar.UseVisualStyleBackColor = True
        '
        'btnCerrar
        '
        Me.btnCerrar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCerrar.Location = New System.Drawing.Point(273, 92)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(136, 37)
        Me.btnCerrar.TabIndex = 4
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'cbbCodigo
        '
        Me.cbbCodigo.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbbCodigo.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbbCodigo.FormattingEnabled = True
        Me.cbbCodigo.Location = New System.Drawing.Point(96, 23)
        Me.cbbCodigo.Name = "cbbCodigo"
        Me.cbbCodigo.restrict_values = False
        Me.cbbCodigo.Size = New System.Drawing.Size(120, 21)
        Me.cbbCodigo.TabIndex = 0
        '
        'cbbCuenta
        '
        Me.cbbCuenta.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbbCuenta.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbbCuenta.FormattingEnabled = True
        Me.cbbCuenta.Location = New System.Drawing.Point(96, 50)
        Me.cbbCuenta.Name = "cbbCuenta"
        Me.cbbCuenta.restrict_values = False
        Me.cbbCuenta.Size = New System.Drawing.Size(403, 21)
        Me.cbbCuenta.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(25, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 13)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Asociar:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(25, 53)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(66, 13)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Con Cuenta:"
        '
        'cbbNombre
        '
        Me.cbbNombre.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbbNombre.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbbNombre.FormattingEnabled = True
        Me.cbbNombre.Location = New System.Drawing.Point(222, 23)
        Me.cbbNombre.Name = "cbbNombre"
        Me.cbbNombre.restrict_values = False
        Me.cbbNombre.Size = New System.Drawing.Size(277, 21)
        Me.cbbNombre.TabIndex = 1
        '
        'EditarAsociacionProducto
        '
        Me.AcceptButton = Me.btnGuardar
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCerrar
        Me.CerrarButton = Me.btnCerrar
        Me.ClientSize = New System.Drawing.Size(522, 153)
        Me.Controls.Add(Me.cbbNombre)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cbbCuenta)
        Me.Controls.Add(Me.cbbCodigo)
        Me.Controls.Add(Me.btnCerrar)
        Me.Controls.Add(Me.btnGuardar)
        Me.GuardarButton = Me.btnGuardar
        Me.KeyPreview = True
        Me.Name = "EditarAsociacionProducto"
        Me.Text = "EditarBanco"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnGuardar As System.Windows.Forms.Button
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents cbbCodigo As DORSANIA.General.Controles.Edicion.ComboBox
    Friend WithEvents cbbCuenta As DORSANIA.General.Controles.Edicion.ComboBox
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents cbbNombre As General.Controles.Edicion.ComboBox
End Class
End Namespace
