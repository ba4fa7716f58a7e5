Namespace Gui
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EditarVentaExportacion
    Inherits DORSANIA.Gui.FormEdicion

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
        Me.components = New System.ComponentModel.Container
        Me.btnCerrar = New System.Windows.Forms.Button
        Me.btnGuardar = New System.Windows.Forms.Button
        Me.ReportManager1 = New PerpetuumSoft.Reporting.Components.ReportManager(Me.components)
        Me.comboIncoterm = New DORSANIA.General.Controles.Edicion.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtPaisConsignatario = New DORSANIA.General.Controles.Edicion.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtDireccionConsignatario = New DORSANIA.General.Controles.Edicion.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtNombreConsignatario = New DORSANIA.General.Controles.Edicion.TextBox
        Me.lblNumero = New System.Windows.Forms.Label
        Me.txtLugarExpedicion = New DORSANIA.General.Controles.Edicion.TextBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnCerrar
        '
        Me.btnCerrar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCerrar.Location = New System.Drawing.Point(260, 298)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(142, 37)
        Me.btnCerrar.TabIndex = 3
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseCompatibleTextRendering = True
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'btnGuardar
        '
        Me.btnGuardar.Enabled = False
        Me.btnGuardar.Location = New System.Drawing.Point(112, 298)
        Me.btnGuardar.Name = "btnGuardar"
        Me.btnGuardar.Size = New System.Drawing.Size(142, 37)
        Me.btnGuardar.TabIndex = 2
        Me.btnGuardar.Text = "&Guardar"
        Me.btnGuardar.UseCompatibleTextRendering = True
        Me.btnGuardar.UseVisualStyleBackColor = True
        '
        'ReportManager1
        '
        Me.ReportManager1.DataSources = New PerpetuumSoft.Reporting.Components.ObjectPointerCollection(New String(-1) {}, New Object(-1) {})
        Me.ReportManager1.OwnerForm = Me
        '
        'comboIncoterm
        '
        Me.comboIncoterm.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboIncoterm.FormattingEnabled = True
        Me.comboIncoterm.Location = New System.Drawing.Point(17, 102)
        Me.comboIncoterm.Name = "comboIncoterm"
        Me.comboIncoterm.restrict_values = False
        Me.comboIncoterm.Size = New System.Drawing.Size(455, 21)
        Me.comboIncoterm.TabIndex = 3
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(17, 82)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(258, 17)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "Términos pactados con el vendedor (INCOTERM):"
        Me.Label4.UseCompatibleTextRendering = True
        '
        'txtPaisConsignatario
        '
        Me.txtPaisConsignatario.BackColor = System.Drawing.SystemColors.Window
        Me.txtPaisConsignatario.Location = New System.Drawing.Point(78, 78)
        Me.txtPaisConsignatario.MaxLength = 70
        Me.txtPaisConsignatario.Name = "txtPaisConsignatario"
        Me.txtPaisConsignatario.Size = New System.Drawing.Size(394, 20)
        Me.txtPaisConsignatario.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(43, 81)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(29, 17)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "País:"
        Me.Label3.UseCompatibleTextRendering = True
        '
        'txtDireccionConsignatario
        '
        Me.txtDireccionConsignatario.BackColor = System.Drawing.SystemColors.Window
        Me.txtDireccionConsignatario.Location = New System.Drawing.Point(78, 52)
        Me.txtDireccionConsignatario.MaxLength = 70
        Me.txtDireccionConsignatario.Name = "txtDireccionConsignatario"
        Me.txtDireccionConsignatario.Size = New System.Drawing.Size(394, 20)
        Me.txtDireccionConsignatario.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(17, 55)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(55, 17)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Dirección:"
        Me.Label2.UseCompatibleTextRendering = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(17, 29)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(109, 17)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Lugar de expedición:"
        Me.Label1.UseCompatibleTextRendering = True
        '
        'txtNombreConsignatario
        '
        Me.txtNombreConsignatario.BackColor = System.Drawing.SystemColors.Window
        Me.txtNombreConsignatario.Location = New System.Drawing.Point(78, 26)
        Me.txtNombreConsignatario.MaxLength = 70
        Me.txtNombreConsignatario.Name = "txtNombreConsignatario"
        Me.txtNombreConsignatario.Size = New System.Drawing.Size(394, 20)
        Me.txtNombreConsignatario.TabIndex = 1
        '
        'lblNumero
        '
        Me.lblNumero.AutoSize = True
        Me.lblNumero.Location = New System.Drawing.Point(24, 29)
        Me.lblNumero.Name = "lblNumero"
        Me.lblNumero.Size = New System.Drawing.Size(48, 17)
        Me.lblNumero.TabIndex = 0
        Me.lblNumero.Text = "Nombre:"
        Me.lblNumero.UseCompatibleTextRendering = True
        '
        'txtLugarExpedicion
        '
        Me.txtLugarExpedicion.BackColor = System.Drawing.SystemColors.Window
        Me.txtLugarExpedicion.Location = New System.Drawing.Point(17, 49)
        Me.txtLugarExpedicion.MaxLength = 70
        Me.txtLugarExpedicion.Name = "txtLugarExpedicion"
        Me.txtLugarExpedicion.Size = New System.Drawing.Size(455, 20)
        Me.txtLugarExpedicion.TabIndex = 1
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtNombreConsignatario)
        Me.GroupBox1.Controls.Add(Me.lblNumero)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.txtPaisConsignatario)
        Me.GroupBox1.Controls.Add(Me.txtDireccionConsignatario)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(495, 114)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Datos del Consignatario"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txtLugarExpedicion)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.comboIncoterm)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 132)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(495, 147)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Datos del Envío"
        '
        'EditarVentaExportacion
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CerrarButton = Me.btnCerrar
        Me.ClientSize = New System.Drawing.Size(514, 351)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnGuardar)
        Me.Controls.Add(Me.btnCerrar)
        Me.GuardarButton = Me.btnGuardar
        Me.KeyPreview = True
        Me.Name = "EditarVentaExportacion"
        Me.Text = "Detalle Exportación"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnGuardar As System.Windows.Forms.Button
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents ReportManager1 As PerpetuumSoft.Reporting.Components.ReportManager
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents txtLugarExpedicion As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents comboIncoterm As DORSANIA.General.Controles.Edicion.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtNombreConsignatario As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents lblNumero As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtPaisConsignatario As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents txtDireccionConsignatario As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
End Class
End Namespace
