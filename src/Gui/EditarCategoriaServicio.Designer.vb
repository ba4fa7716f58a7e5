Namespace Gui
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class EditarCategoriaServicio
    Inherits FormEdicion

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.btnGuardar = New System.Windows.Forms.Button()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.lblProducto = New System.Windows.Forms.Label()
        Me.btnBuscar = New System.Windows.Forms.Button()
        Me.btnEditar = New System.Windows.Forms.Button()
        Me.lblDoc = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtOrden = New DORSANIA.General.Controles.Edicion.TextBoxNumero()
        Me.chbDesactivado = New DORSANIA.General.Controles.Edicion.CheckBox()
        Me.SuspendLayout()
        '
        'btnGuardar
        '
        Me.btnGuardar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnGuardar.Enabled = False
        Me.btnGuardar.Location = New System.Drawing.Point(86, 143)
        Me.btnGuardar.Name = "btnGuardar"
        Me.btnGuardar.Size = New System.Drawing.Size(145, 37)
        Me.btnGuardar.TabIndex = 4
        Me.btnGuardar.Text = "&Guardar"
        Me.btnGuardar.UseVisualStyleBackColor = True
        '
        'btnCerrar
        '
        Me.btnCerrar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCerrar.Location = New System.Drawing.Point(237, 143)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(145, 37)
        Me.btnCerrar.TabIndex = 5
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'lblProducto
        '
        Me.lblProducto.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblProducto.Location = New System.Drawing.Point(86, 71)
        Me.lblProducto.Name = "lblCliente"
        Me.lblProducto.Size = New System.Drawing.Size(332, 20)
        Me.lblProducto.TabIndex = 175
        Me.lblProducto.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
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
        Me.lblDoc.Location = New System.Drawing.Point(24, 75)
        Me.lblDoc.Name = "lblDoc"
        Me.lblDoc.Size = New System.Drawing.Size(53, 17)
        Me.lblDoc.TabIndex = 173
        Me.lblDoc.Text = "Producto:"
        Me.lblDoc.UseCompatibleTextRendering = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(24, 38)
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
        'EditarCategoriaServicio
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CerrarButton = Me.btnCerrar
        Me.ClientSize = New System.Drawing.Size(474, 208)
        Me.Controls.Add(Me.chbDesactivado)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtOrden)
        Me.Controls.Add(Me.lblProducto)
        Me.Controls.Add(Me.btnBuscar)
        Me.Controls.Add(Me.btnEditar)
        Me.Controls.Add(Me.lblDoc)
        Me.Controls.Add(Me.btnCerrar)
        Me.Controls.Add(Me.btnGuardar)
        Me.GuardarButton = Me.btnGuardar
        Me.KeyPreview = True
        Me.Name = "EditarCategoriaServicio"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnGuardar As Button
    Friend WithEvents btnCerrar As Button
    Friend WithEvents lblProducto As Label
    Friend WithEvents btnBuscar As Button
    Friend WithEvents btnEditar As Button
    Friend WithEvents lblDoc As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents txtOrden As DORSANIA.General.Controles.Edicion.TextBoxNumero
    Friend WithEvents chbDesactivado As DORSANIA.General.Controles.Edicion.CheckBox
End Class
End Namespace
