Namespace Gui
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SeleccionarChequesImprimir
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

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.lblDesc = New System.Windows.Forms.Label()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.btnCancelar = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.comboDesde = New System.Windows.Forms.ComboBox()
        Me.comboHasta = New System.Windows.Forms.ComboBox()
        Me.labelCuenta = New System.Windows.Forms.Label()
        Me.checkNoNegociable = New System.Windows.Forms.CheckBox()
        Me.ReportManager1 = New PerpetuumSoft.Reporting.Components.ReportManager(Me.components)
        Me.SuspendLayout()
        '
        'lblDesc
        '
        Me.lblDesc.AutoSize = True
        Me.lblDesc.Location = New System.Drawing.Point(71, 42)
        Me.lblDesc.Name = "lblDesc"
        Me.lblDesc.Size = New System.Drawing.Size(41, 13)
        Me.lblDesc.TabIndex = 4
        Me.lblDesc.Text = "Desde:"
        '
        'btnAceptar
        '
        Me.btnAceptar.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btnAceptar.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnAceptar.Enabled = False
        Me.btnAceptar.Location = New System.Drawing.Point(68, 131)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(105, 36)
        Me.btnAceptar.TabIndex = 3
        Me.btnAceptar.Text = "Imprimir"
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'btnCancelar
        '
        Me.btnCancelar.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btnCancelar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancelar.Location = New System.Drawing.Point(179, 131)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(105, 36)
        Me.btnCancelar.TabIndex = 4
        Me.btnCancelar.Text = "Cerrar"
        Me.btnCancelar.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(71, 68)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(38, 13)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Hasta:"
        '
        'comboDesde
        '
        Me.comboDesde.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboDesde.Location = New System.Drawing.Point(118, 39)
        Me.comboDesde.Name = "comboDesde"
        Me.comboDesde.Size = New System.Drawing.Size(145, 21)
        Me.comboDesde.TabIndex = 0
        '
        'comboHasta
        '
        Me.comboHasta.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboHasta.FormattingEnabled = True
        Me.comboHasta.Location = New System.Drawing.Point(118, 66)
        Me.comboHasta.Name = "comboHasta"
        Me.comboHasta.Size = New System.Drawing.Size(145, 21)
        Me.comboHasta.TabIndex = 1
        '
        'labelCuenta
        '
        Me.labelCuenta.AutoSize = True
        Me.labelCuenta.Location = New System.Drawing.Point(71, 9)
        Me.labelCuenta.Name = "labelCuenta"
        Me.labelCuenta.Size = New System.Drawing.Size(58, 13)
        Me.labelCuenta.TabIndex = 7
        Me.labelCuenta.Text = "0 Cheques"
        '
        'checkNoNegociable
        '
        Me.checkNoNegociable.AutoSize = True
        Me.checkNoNegociable.Location = New System.Drawing.Point(118, 93)
        Me.checkNoNegociable.Name = "checkNoNegociable"
        Me.checkNoNegociable.Size = New System.Drawing.Size(145, 17)
        Me.checkNoNegociable.TabIndex = 2
        Me.checkNoNegociable.Text = "Imprimir ""No Negociable"""
        Me.checkNoNegociable.UseVisualStyleBackColor = True
        '
        'ReportManager1
        '
        Me.ReportManager1.DataSources = New PerpetuumSoft.Reporting.Components.ObjectPointerCollection(New String(-1) {}, New Object(-1) {})
        Me.ReportManager1.OwnerForm = Me
        '
        'SeleccionarChequesImprimir
        '
        Me.AcceptButton = Me.btnAceptar
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancelar
        Me.ClientSize = New System.Drawing.Size(345, 182)
        Me.Controls.Add(Me.checkNoNegociable)
        Me.Controls.Add(Me.labelCuenta)
        Me.Controls.Add(Me.comboHasta)
        Me.Controls.Add(Me.comboDesde)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnCancelar)
        Me.Controls.Add(Me.btnAceptar)
        Me.Controls.Add(Me.lblDesc)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SeleccionarChequesImprimir"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblDesc As System.Windows.Forms.Label
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnCancelar As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents comboDesde As ComboBox
    Friend WithEvents comboHasta As ComboBox
    Friend WithEvents labelCuenta As Label
    Friend WithEvents checkNoNegociable As CheckBox
    Friend WithEvents ReportManager1 As PerpetuumSoft.Reporting.Components.ReportManager
End Class
End Namespace
