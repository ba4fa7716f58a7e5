Namespace Gui
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EditarEncargadoServicio
    Inherits DORSANIA.Gui.FormEdicion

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
        Me.btnGuardar = New System.Windows.Forms.Button()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.lblCliente = New System.Windows.Forms.Label()
        Me.btnBuscar = New System.Windows.Forms.Button()
        Me.btnEditar = New System.Windows.Forms.Button()
        Me.lblDoc = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtOrden = New DORSANIA.General.Controles.Edicion.TextBoxNumero()
        Me.chbDesactivado = New DORSANIA.General.Controles.Edicion.CheckBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cbbDoble = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.cbbExtra = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.cbbOrdinaria = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnGuardar
        '
        Me.btnGuardar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnGuardar.Enabled = False
        Me.btnGuardar.Location = New System.Drawing.Point(80, 300)
        Me.btnGuardar.Name = "btnGuardar"
        Me.btnGuardar.Size = New System.Drawing.Size(145, 37)
        Me.btnGuardar.TabIndex = 4
        Me.btnGuardar.Text = "&Guardar"
        Me.btnGuardar.UseVisualStyleBackColor = True
        '
        'btnCerrar
        '
        Me.btnCerrar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCerrar.Location = New System.Drawing.Point(231, 300)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(145, 37)
        Me.btnCerrar.TabIndex = 5
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'lblCliente
        '
        Me.lblCliente.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCliente.Location = New System.Drawing.Point(86, 71)
        Me.lblCliente.Name = "lblCliente"
        Me.lblCliente.Size = New System.Drawing.Size(332, 20)
        Me.lblCliente.TabIndex = 175
        Me.lblCliente.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnBuscar
        '
        Me.btnBuscar.Location = New System.Drawing.Point(339, 96)
        Me.btnBuscar.Name = "btnBuscar"
        Me.btnBuscar.Size = New System.Drawing.Size(64, 23)
        Me.btnBuscar.TabIndex = 3
        Me.btnBuscar.Text = "&Buscar"
        Me.btnBuscar.UseVisualStyleBackColor = True
        '
        'btnEditar
        '
        Me.btnEditar.Location = New System.Drawing.Point(271, 96)
        Me.btnEditar.Name = "btnEditar"
        Me.btnEditar.Size = New System.Drawing.Size(64, 23)
        Me.btnEditar.TabIndex = 2
        Me.btnEditar.Text = "E&ditar"
        Me.btnEditar.UseVisualStyleBackColor = True
        '
        'lblDoc
        '
        Me.lblDoc.AutoSize = True
        Me.lblDoc.Location = New System.Drawing.Point(27, 74)
        Me.lblDoc.Name = "lblDoc"
        Me.lblDoc.Size = New System.Drawing.Size(53, 17)
        Me.lblDoc.TabIndex = 173
        Me.lblDoc.Text = "Contacto:"
        Me.lblDoc.UseCompatibleTextRendering = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(27, 37)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(39, 13)
        Me.Label1.TabIndex = 177
        Me.Label1.Text = "Orden:"
        '
        'txtOrden
        '
        Me.txtOrden.Location = New System.Drawing.Point(86, 35)
        Me.txtOrden.Minimo = 0
        Me.txtOrden.Name = "txtOrden"
        Me.txtOrden.Numero = 0
        Me.txtOrden.Size = New System.Drawing.Size(50, 20)
        Me.txtOrden.TabIndex = 0
        Me.txtOrden.Text = "0"
        '
        'chbDesactivado
        '
        Me.chbDesactivado.AutoSize = True
        Me.chbDesactivado.Location = New System.Drawing.Point(332, 34)
        Me.chbDesactivado.Name = "chbDesactivado"
        Me.chbDesactivado.Size = New System.Drawing.Size(86, 17)
        Me.chbDesactivado.TabIndex = 1
        Me.chbDesactivado.Text = "Desactivado"
        Me.chbDesactivado.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.cbbDoble)
        Me.GroupBox1.Controls.Add(Me.cbbExtra)
        Me.GroupBox1.Controls.Add(Me.cbbOrdinaria)
        Me.GroupBox1.Location = New System.Drawing.Point(27, 139)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(416, 141)
        Me.GroupBox1.TabIndex = 178
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Costos de Horas"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(23, 95)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(37, 17)
        Me.Label4.TabIndex = 189
        Me.Label4.Text = "Doble:"
        Me.Label4.UseCompatibleTextRendering = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(23, 67)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(34, 17)
        Me.Label3.TabIndex = 188
        Me.Label3.Text = "Extra:"
        Me.Label3.UseCompatibleTextRendering = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(23, 40)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(54, 17)
        Me.Label2.TabIndex = 187
        Me.Label2.Text = "Ordinaria:"
        Me.Label2.UseCompatibleTextRendering = True
        '
        'cbbDoble
        '
        Me.cbbDoble.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbDoble.FormattingEnabled = True
        Me.cbbDoble.Location = New System.Drawing.Point(82, 92)
        Me.cbbDoble.Name = "cbbDoble"
        Me.cbbDoble.restrict_values = False
        Me.cbbDoble.Size = New System.Drawing.Size(309, 21)
        Me.cbbDoble.TabIndex = 186
        '
        'cbbExtra
        '
        Me.cbbExtra.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbExtra.FormattingEnabled = True
        Me.cbbExtra.Location = New System.Drawing.Point(82, 65)
        Me.cbbExtra.Name = "cbbExtra"
        Me.cbbExtra.restrict_values = False
        Me.cbbExtra.Size = New System.Drawing.Size(309, 21)
        Me.cbbExtra.TabIndex = 185
        '
        'cbbOrdinaria
        '
        Me.cbbOrdinaria.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbOrdinaria.FormattingEnabled = True
        Me.cbbOrdinaria.Location = New System.Drawing.Point(83, 38)
        Me.cbbOrdinaria.Name = "cbbOrdinaria"
        Me.cbbOrdinaria.restrict_values = False
        Me.cbbOrdinaria.Size = New System.Drawing.Size(309, 21)
        Me.cbbOrdinaria.TabIndex = 184
        '
        'EditarEncargadoServicio
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CerrarButton = Me.btnCerrar
        Me.ClientSize = New System.Drawing.Size(474, 362)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.chbDesactivado)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtOrden)
        Me.Controls.Add(Me.lblCliente)
        Me.Controls.Add(Me.btnBuscar)
        Me.Controls.Add(Me.btnEditar)
        Me.Controls.Add(Me.lblDoc)
        Me.Controls.Add(Me.btnCerrar)
        Me.Controls.Add(Me.btnGuardar)
        Me.GuardarButton = Me.btnGuardar
        Me.KeyPreview = True
        Me.Name = "EditarEncargadoServicio"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnGuardar As System.Windows.Forms.Button
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents lblCliente As System.Windows.Forms.Label
    Friend WithEvents btnBuscar As System.Windows.Forms.Button
    Friend WithEvents btnEditar As System.Windows.Forms.Button
    Friend WithEvents lblDoc As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtOrden As General.Controles.Edicion.TextBoxNumero
    Friend WithEvents chbDesactivado As General.Controles.Edicion.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cbbDoble As General.Controles.Edicion.ComboBox
    Friend WithEvents cbbExtra As General.Controles.Edicion.ComboBox
    Friend WithEvents cbbOrdinaria As General.Controles.Edicion.ComboBox
End Class
End Namespace
