Namespace Gui
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ReglasComisiones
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
        Me.ckbIva = New DORSANIA.General.Controles.Edicion.CheckBox
        Me.ckbIsr = New DORSANIA.General.Controles.Edicion.CheckBox
        Me.chkComision = New DORSANIA.General.Controles.Edicion.CheckBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.rbtnEmitidas = New System.Windows.Forms.RadioButton
        Me.rbtnContado = New System.Windows.Forms.RadioButton
        Me.btnGuardar = New System.Windows.Forms.Button
        Me.btnCerrar = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'ckbIva
        '
        Me.ckbIva.AutoSize = True
        Me.ckbIva.Location = New System.Drawing.Point(30, 29)
        Me.ckbIva.Name = "ckbIva"
        Me.ckbIva.Size = New System.Drawing.Size(189, 17)
        Me.ckbIva.TabIndex = 0
        Me.ckbIva.Text = "descontar IVA (si se emitió factura)"
        Me.ckbIva.UseVisualStyleBackColor = True
        '
        'ckbIsr
        '
        Me.ckbIsr.AutoSize = True
        Me.ckbIsr.Location = New System.Drawing.Point(56, 52)
        Me.ckbIsr.Name = "ckbIsr"
        Me.ckbIsr.Size = New System.Drawing.Size(111, 17)
        Me.ckbIsr.TabIndex = 1
        Me.ckbIsr.Text = "descontar 5% ISR"
        Me.ckbIsr.UseVisualStyleBackColor = True
        '
        'chkComision
        '
        Me.chkComision.AutoSize = True
        Me.chkComision.Location = New System.Drawing.Point(30, 89)
        Me.chkComision.Name = "chkComision"
        Me.chkComision.Size = New System.Drawing.Size(199, 17)
        Me.chkComision.TabIndex = 2
        Me.chkComision.Text = "descontar comisión tarjeta de crédito"
        Me.chkComision.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.ckbIva)
        Me.GroupBox1.Controls.Add(Me.chkComision)
        Me.GroupBox1.Controls.Add(Me.ckbIsr)
        Me.GroupBox1.Location = New System.Drawing.Point(30, 122)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(328, 127)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Descuentos"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.rbtnEmitidas)
        Me.GroupBox2.Controls.Add(Me.rbtnContado)
        Me.GroupBox2.Location = New System.Drawing.Point(30, 22)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(328, 94)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Base Comisión"
        '
        'rbtnEmitidas
        '
        Me.rbtnEmitidas.AutoSize = True
        Me.rbtnEmitidas.Location = New System.Drawing.Point(30, 55)
        Me.rbtnEmitidas.Name = "rbtnEmitidas"
        Me.rbtnEmitidas.Size = New System.Drawing.Size(99, 17)
        Me.rbtnEmitidas.TabIndex = 1
        Me.rbtnEmitidas.Text = "Ventas emitidas"
        Me.rbtnEmitidas.UseVisualStyleBackColor = True
        '
        'rbtnContado
        '
        Me.rbtnContado.AutoSize = True
        Me.rbtnContado.Checked = True
        Me.rbtnContado.Location = New System.Drawing.Point(30, 32)
        Me.rbtnContado.Name = "rbtnContado"
        Me.rbtnContado.Size = New System.Drawing.Size(194, 17)
        Me.rbtnContado.TabIndex = 0
        Me.rbtnContado.TabStop = True
        Me.rbtnContado.Text = "Ventas al contado y recibos de caja"
        Me.rbtnContado.UseVisualStyleBackColor = True
        '
        'btnGuardar
        '
        Me.btnGuardar.Enabled = False
        Me.btnGuardar.Location = New System.Drawing.Point(30, 267)
        Me.btnGuardar.Name = "btnGuardar"
        Me.btnGuardar.Size = New System.Drawing.Size(161, 37)
        Me.btnGuardar.TabIndex = 2
        Me.btnGuardar.Text = "&Guardar"
        Me.btnGuardar.UseCompatibleTextRendering = True
        Me.btnGuardar.UseVisualStyleBackColor = True
        '
        'btnCerrar
        '
        Me.btnCerrar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCerrar.Location = New System.Drawing.Point(197, 267)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(161, 37)
        Me.btnCerrar.TabIndex = 3
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseCompatibleTextRendering = True
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'ReglasComisiones
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CerrarButton = Me.btnCerrar
        Me.ClientSize = New System.Drawing.Size(394, 324)
        Me.Controls.Add(Me.btnGuardar)
        Me.Controls.Add(Me.btnCerrar)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.GuardarButton = Me.btnGuardar
        Me.Name = "ReglasComisiones"
        Me.Text = "Reglas para Pago de Comisiones"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ckbIva As DORSANIA.General.Controles.Edicion.CheckBox
    Friend WithEvents ckbIsr As DORSANIA.General.Controles.Edicion.CheckBox
    Friend WithEvents chkComision As DORSANIA.General.Controles.Edicion.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents rbtnEmitidas As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnContado As System.Windows.Forms.RadioButton
    Friend WithEvents btnGuardar As System.Windows.Forms.Button
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
End Class
End Namespace
