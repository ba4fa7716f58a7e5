Namespace Gui
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EditarVendedor
    Inherits FormEdicion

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
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.cbbSupervisor = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.ckbDesactivar = New DORSANIA.General.Controles.Edicion.CheckBox()
        Me.txtApelido = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtNombre = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtSupervision = New DORSANIA.General.Controles.Edicion.TextBoxPorcentaje()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtComision = New DORSANIA.General.Controles.Edicion.TextBoxPorcentaje()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnGuardar = New System.Windows.Forms.Button()
        Me.grComisiones = New System.Windows.Forms.GroupBox()
        Me.GroupBox1.SuspendLayout()
        Me.grComisiones.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnCerrar
        '
        Me.btnCerrar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCerrar.Location = New System.Drawing.Point(206, 218)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(161, 37)
        Me.btnCerrar.TabIndex = 3
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseCompatibleTextRendering = True
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cbbSupervisor)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.ckbDesactivar)
        Me.GroupBox1.Controls.Add(Me.txtApelido)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.txtNombre)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Location = New System.Drawing.Point(27, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(360, 117)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Datos Generales"
        '
        'cbbSupervisor
        '
        Me.cbbSupervisor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbSupervisor.FormattingEnabled = True
        Me.cbbSupervisor.Location = New System.Drawing.Point(90, 83)
        Me.cbbSupervisor.Name = "cbbSupervisor"
        Me.cbbSupervisor.restrict_values = False
        Me.cbbSupervisor.Size = New System.Drawing.Size(228, 21)
        Me.cbbSupervisor.TabIndex = 2
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(24, 86)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(60, 13)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "Supervisor:"
        '
        'ckbDesactivar
        '
        Me.ckbDesactivar.AutoSize = True
        Me.ckbDesactivar.Location = New System.Drawing.Point(232, 13)
        Me.ckbDesactivar.Name = "ckbDesactivar"
        Me.ckbDesactivar.Size = New System.Drawing.Size(86, 17)
        Me.ckbDesactivar.TabIndex = 3
        Me.ckbDesactivar.Text = "Desactivado"
        Me.ckbDesactivar.UseVisualStyleBackColor = True
        '
        'txtApelido
        '
        Me.txtApelido.Location = New System.Drawing.Point(90, 59)
        Me.txtApelido.Name = "txtApelido"
        Me.txtApelido.Size = New System.Drawing.Size(228, 20)
        Me.txtApelido.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(24, 62)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(52, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Apellidos:"
        '
        'txtNombre
        '
        Me.txtNombre.Location = New System.Drawing.Point(90, 33)
        Me.txtNombre.Name = "txtNombre"
        Me.txtNombre.Size = New System.Drawing.Size(228, 20)
        Me.txtNombre.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(24, 36)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(52, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Nombres:"
        '
        'txtSupervision
        '
        Me.txtSupervision.Location = New System.Drawing.Point(247, 29)
        Me.txtSupervision.Name = "txtSupervision"
        Me.txtSupervision.Size = New System.Drawing.Size(71, 20)
        Me.txtSupervision.TabIndex = 1
        Me.txtSupervision.Text = "0.000%"
        Me.txtSupervision.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtSupervision.Valor = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(176, 32)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(65, 13)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Supervisión:"
        '
        'txtComision
        '
        Me.txtComision.Location = New System.Drawing.Point(90, 29)
        Me.txtComision.Name = "txtComision"
        Me.txtComision.Size = New System.Drawing.Size(66, 20)
        Me.txtComision.TabIndex = 0
        Me.txtComision.Text = "0.000%"
        Me.txtComision.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtComision.Valor = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(29, 32)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(43, 13)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Ventas:"
        '
        'btnGuardar
        '
        Me.btnGuardar.Enabled = False
        Me.btnGuardar.Location = New System.Drawing.Point(39, 218)
        Me.btnGuardar.Name = "btnGuardar"
        Me.btnGuardar.Size = New System.Drawing.Size(161, 37)
        Me.btnGuardar.TabIndex = 2
        Me.btnGuardar.Text = "&Guardar"
        Me.btnGuardar.UseCompatibleTextRendering = True
        Me.btnGuardar.UseVisualStyleBackColor = True
        '
        'grComisiones
        '
        Me.grComisiones.Controls.Add(Me.txtSupervision)
        Me.grComisiones.Controls.Add(Me.Label4)
        Me.grComisiones.Controls.Add(Me.Label1)
        Me.grComisiones.Controls.Add(Me.txtComision)
        Me.grComisiones.Location = New System.Drawing.Point(27, 135)
        Me.grComisiones.Name = "grComisiones"
        Me.grComisiones.Size = New System.Drawing.Size(360, 67)
        Me.grComisiones.TabIndex = 1
        Me.grComisiones.TabStop = False
        Me.grComisiones.Text = "Comisiones"
        '
        'EditarVendedor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CerrarButton = Me.btnCerrar
        Me.ClientSize = New System.Drawing.Size(424, 268)
        Me.Controls.Add(Me.grComisiones)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnGuardar)
        Me.Controls.Add(Me.btnCerrar)
        Me.GuardarButton = Me.btnGuardar
        Me.Name = "EditarVendedor"
        Me.Text = "Vendedor: Juan Pérez"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.grComisiones.ResumeLayout(False)
        Me.grComisiones.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnGuardar As System.Windows.Forms.Button
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtApelido As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtNombre As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtComision As DORSANIA.General.Controles.Edicion.TextBoxPorcentaje
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ckbDesactivar As DORSANIA.General.Controles.Edicion.CheckBox
    Friend WithEvents txtSupervision As DORSANIA.General.Controles.Edicion.TextBoxPorcentaje
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents grComisiones As System.Windows.Forms.GroupBox
    Friend WithEvents cbbSupervisor As DORSANIA.General.Controles.Edicion.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
End Class
End Namespace
