Namespace Gui
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EditarSolicitudCobro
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
    Me.components = New System.ComponentModel.Container()
    Me.btnCerrar = New System.Windows.Forms.Button()
    Me.btnImprimir = New System.Windows.Forms.Button()
    Me.GroupBox2 = New System.Windows.Forms.GroupBox()
    Me.txtDireccion = New DORSANIA.General.Controles.Edicion.TextBox()
    Me.Label1 = New System.Windows.Forms.Label()
    Me.lblDescripcion = New System.Windows.Forms.Label()
    Me.txtObservaciones = New DORSANIA.General.Controles.Edicion.TextBox()
    Me.grDocumento = New System.Windows.Forms.GroupBox()
    Me.Label4 = New System.Windows.Forms.Label()
    Me.txtMonto = New DORSANIA.General.Controles.Edicion.TextBoxDecimal()
    Me.btnConsulta = New System.Windows.Forms.Button()
    Me.Label2 = New System.Windows.Forms.Label()
    Me.txtHoraCobro = New DORSANIA.General.Controles.Edicion.TextBoxHora()
    Me.lblFecha = New System.Windows.Forms.Label()
    Me.txtFechaCobro = New DORSANIA.General.Controles.Edicion.TextBoxFecha()
    Me.lblNumero = New System.Windows.Forms.Label()
    Me.txtNumero = New DORSANIA.General.Controles.Edicion.TextBox()
    Me.btnGuardar = New System.Windows.Forms.Button()
    Me.ReportManager1 = New PerpetuumSoft.Reporting.Components.ReportManager(Me.components)
    Me.GroupBox2.SuspendLayout()
    Me.grDocumento.SuspendLayout()
    Me.SuspendLayout()
    '
    'btnCerrar
    '
    Me.btnCerrar.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.btnCerrar.Location = New System.Drawing.Point(286, 377)
    Me.btnCerrar.Name = "btnCerrar"
    Me.btnCerrar.Size = New System.Drawing.Size(161, 37)
    Me.btnCerrar.TabIndex = 4
    Me.btnCerrar.Text = "&Cerrar"
    Me.btnCerrar.UseCompatibleTextRendering = True
    Me.btnCerrar.UseVisualStyleBackColor = True
    '
    'btnImprimir
    '
    Me.btnImprimir.Location = New System.Drawing.Point(341, 130)
    Me.btnImprimir.Name = "btnImprimir"
    Me.btnImprimir.Size = New System.Drawing.Size(171, 33)
    Me.btnImprimir.TabIndex = 2
    Me.btnImprimir.Text = "Imprimir Solicitud (Ctrl + P)"
    Me.btnImprimir.UseVisualStyleBackColor = True
    '
    'GroupBox2
    '
    Me.GroupBox2.Controls.Add(Me.txtDireccion)
    Me.GroupBox2.Controls.Add(Me.Label1)
    Me.GroupBox2.Controls.Add(Me.lblDescripcion)
    Me.GroupBox2.Controls.Add(Me.txtObservaciones)
    Me.GroupBox2.Location = New System.Drawing.Point(33, 195)
    Me.GroupBox2.Name = "GroupBox2"
    Me.GroupBox2.Size = New System.Drawing.Size(495, 163)
    Me.GroupBox2.TabIndex = 1
    Me.GroupBox2.TabStop = False
    Me.GroupBox2.Text = "Cobro"
    '
    'txtDireccion
    '
    Me.txtDireccion.Location = New System.Drawing.Point(108, 36)
    Me.txtDireccion.MaxLength = 250
    Me.txtDireccion.Multiline = True
    Me.txtDireccion.Name = "txtDireccion"
    Me.txtDireccion.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
    Me.txtDireccion.Size = New System.Drawing.Size(371, 47)
    Me.txtDireccion.TabIndex = 0
    '
    'Label1
    '
    Me.Label1.AutoSize = True
    Me.Label1.Location = New System.Drawing.Point(19, 39)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(55, 17)
    Me.Label1.TabIndex = 151
    Me.Label1.Text = "Dirección:"
    Me.Label1.UseCompatibleTextRendering = True
    '
    'lblDescripcion
    '
    Me.lblDescripcion.AutoSize = True
    Me.lblDescripcion.Location = New System.Drawing.Point(19, 92)
    Me.lblDescripcion.Name = "lblDescripcion"
    Me.lblDescripcion.Size = New System.Drawing.Size(83, 17)
    Me.lblDescripcion.TabIndex = 147
    Me.lblDescripcion.Text = "Observaciones:"
    Me.lblDescripcion.UseCompatibleTextRendering = True
    '
    'txtObservaciones
    '
    Me.txtObservaciones.Location = New System.Drawing.Point(108, 89)
    Me.txtObservaciones.MaxLength = 300
    Me.txtObservaciones.Multiline = True
    Me.txtObservaciones.Name = "txtObservaciones"
    Me.txtObservaciones.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
    Me.txtObservaciones.Size = New System.Drawing.Size(371, 46)
    Me.txtObservaciones.TabIndex = 1
    '
    'grDocumento
    '
    Me.grDocumento.Controls.Add(Me.Label4)
    Me.grDocumento.Controls.Add(Me.txtMonto)
    Me.grDocumento.Controls.Add(Me.btnConsulta)
    Me.grDocumento.Controls.Add(Me.Label2)
    Me.grDocumento.Controls.Add(Me.txtHoraCobro)
    Me.grDocumento.Controls.Add(Me.lblFecha)
    Me.grDocumento.Controls.Add(Me.txtFechaCobro)
    Me.grDocumento.Controls.Add(Me.lblNumero)
    Me.grDocumento.Controls.Add(Me.txtNumero)
    Me.grDocumento.Location = New System.Drawing.Point(33, 23)
    Me.grDocumento.Name = "grDocumento"
    Me.grDocumento.Size = New System.Drawing.Size(280, 166)
    Me.grDocumento.TabIndex = 0
    Me.grDocumento.TabStop = False
    Me.grDocumento.Text = "D&ocumento"
    '
    'Label4
    '
    Me.Label4.AutoSize = True
    Me.Label4.Location = New System.Drawing.Point(19, 63)
    Me.Label4.Name = "Label4"
    Me.Label4.Size = New System.Drawing.Size(39, 17)
    Me.Label4.TabIndex = 155
    Me.Label4.Text = "Monto:"
    Me.Label4.UseCompatibleTextRendering = True
    '
    'txtMonto
    '
    Me.txtMonto.decimales = 2
    Me.txtMonto.Formato = "g"
    Me.txtMonto.Location = New System.Drawing.Point(108, 60)
    Me.txtMonto.MaxLength = 50
    Me.txtMonto.Minimo = New Decimal(New Integer() {0, 0, 0, 0})
    Me.txtMonto.Name = "txtMonto"
    Me.txtMonto.Size = New System.Drawing.Size(86, 20)
    Me.txtMonto.TabIndex = 1
    Me.txtMonto.Text = "Q0.00"
    '
    'btnConsulta
    '
    Me.btnConsulta.Location = New System.Drawing.Point(200, 109)
    Me.btnConsulta.Name = "btnConsulta"
    Me.btnConsulta.Size = New System.Drawing.Size(62, 28)
    Me.btnConsulta.TabIndex = 4
    Me.btnConsulta.Text = "Consultar"
    Me.btnConsulta.UseVisualStyleBackColor = True
    '
    'Label2
    '
    Me.Label2.AutoSize = True
    Me.Label2.Location = New System.Drawing.Point(19, 128)
    Me.Label2.Name = "Label2"
    Me.Label2.Size = New System.Drawing.Size(66, 17)
    Me.Label2.TabIndex = 151
    Me.Label2.Text = "Hora Cobro:"
    Me.Label2.UseCompatibleTextRendering = True
    '
    'txtHoraCobro
    '
    Me.txtHoraCobro.Formato = "hh\:mm"
    Me.txtHoraCobro.Hora = System.TimeSpan.Parse("00:00:00")
    Me.txtHoraCobro.Location = New System.Drawing.Point(108, 125)
    Me.txtHoraCobro.MaxLength = 20
    Me.txtHoraCobro.Name = "txtHoraCobro"
    Me.txtHoraCobro.Size = New System.Drawing.Size(86, 20)
    Me.txtHoraCobro.TabIndex = 3
    Me.txtHoraCobro.Text = "00:00"
    Me.txtHoraCobro.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'lblFecha
    '
    Me.lblFecha.AutoSize = True
    Me.lblFecha.Location = New System.Drawing.Point(19, 102)
    Me.lblFecha.Name = "lblFecha"
    Me.lblFecha.Size = New System.Drawing.Size(73, 17)
    Me.lblFecha.TabIndex = 143
    Me.lblFecha.Text = "Fecha Cobro:"
    Me.lblFecha.UseCompatibleTextRendering = True
    '
    'txtFechaCobro
    '
    Me.txtFechaCobro.Location = New System.Drawing.Point(108, 99)
    Me.txtFechaCobro.MaxLength = 20
    Me.txtFechaCobro.Name = "txtFechaCobro"
    Me.txtFechaCobro.Size = New System.Drawing.Size(86, 20)
    Me.txtFechaCobro.TabIndex = 2
    Me.txtFechaCobro.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'lblNumero
    '
    Me.lblNumero.AutoSize = True
    Me.lblNumero.Location = New System.Drawing.Point(19, 37)
    Me.lblNumero.Name = "lblNumero"
    Me.lblNumero.Size = New System.Drawing.Size(48, 17)
    Me.lblNumero.TabIndex = 149
    Me.lblNumero.Text = "Número:"
    Me.lblNumero.UseCompatibleTextRendering = True
    '
    'txtNumero
    '
    Me.txtNumero.BackColor = System.Drawing.SystemColors.Window
    Me.txtNumero.Location = New System.Drawing.Point(108, 34)
    Me.txtNumero.MaxLength = 50
    Me.txtNumero.Name = "txtNumero"
    Me.txtNumero.Size = New System.Drawing.Size(86, 20)
    Me.txtNumero.TabIndex = 0
    '
    'btnGuardar
    '
    Me.btnGuardar.Location = New System.Drawing.Point(119, 377)
    Me.btnGuardar.Name = "btnGuardar"
    Me.btnGuardar.Size = New System.Drawing.Size(161, 37)
    Me.btnGuardar.TabIndex = 3
    Me.btnGuardar.Text = "&Guardar"
    Me.btnGuardar.UseCompatibleTextRendering = True
    Me.btnGuardar.UseVisualStyleBackColor = True
    '
    'ReportManager1
    '
    Me.ReportManager1.DataSources = New PerpetuumSoft.Reporting.Components.ObjectPointerCollection(New String(-1) {}, New Object(-1) {})
    Me.ReportManager1.OwnerForm = Me
    Me.ReportManager1.StringRegKey = "{REPORT_LICENSE_KEY}"
    '
    'EditarSolicitudCobro
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.CerrarButton = Me.btnCerrar
    Me.ClientSize = New System.Drawing.Size(564, 434)
    Me.Controls.Add(Me.btnImprimir)
    Me.Controls.Add(Me.GroupBox2)
    Me.Controls.Add(Me.grDocumento)
    Me.Controls.Add(Me.btnGuardar)
    Me.Controls.Add(Me.btnCerrar)
    Me.GuardarButton = Me.btnGuardar
    Me.KeyPreview = True
    Me.Name = "EditarSolicitudCobro"
    Me.Text = "Editar Solicitud"
    Me.GroupBox2.ResumeLayout(False)
    Me.GroupBox2.PerformLayout()
    Me.grDocumento.ResumeLayout(False)
    Me.grDocumento.PerformLayout()
    Me.ResumeLayout(False)

  End Sub
  Friend WithEvents lblDescripcion As System.Windows.Forms.Label
  Friend WithEvents txtObservaciones As General.Controles.Edicion.TextBox
  Friend WithEvents txtFechaCobro As General.Controles.Edicion.TextBoxFecha
  Friend WithEvents lblFecha As System.Windows.Forms.Label
  Friend WithEvents btnGuardar As System.Windows.Forms.Button
  Friend WithEvents btnCerrar As System.Windows.Forms.Button
  Friend WithEvents txtNumero As General.Controles.Edicion.TextBox
  Friend WithEvents lblNumero As System.Windows.Forms.Label
  Friend WithEvents Label1 As System.Windows.Forms.Label
  Friend WithEvents txtDireccion As General.Controles.Edicion.TextBox
  Friend WithEvents grDocumento As System.Windows.Forms.GroupBox
  Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
  Friend WithEvents Label2 As System.Windows.Forms.Label
  Friend WithEvents txtHoraCobro As General.Controles.Edicion.TextBoxHora
  Friend WithEvents btnConsulta As System.Windows.Forms.Button
  Friend WithEvents ReportManager1 As PerpetuumSoft.Reporting.Components.ReportManager
  Friend WithEvents btnImprimir As System.Windows.Forms.Button
  Friend WithEvents Label4 As System.Windows.Forms.Label
  Friend WithEvents txtMonto As General.Controles.Edicion.TextBoxDecimal
End Class
End Namespace
