Namespace Gui
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EditarFondoBanco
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
        Me.lblDescripcion = New System.Windows.Forms.Label()
        Me.txtDescripcion = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.txtFechaInicio = New DORSANIA.General.Controles.Edicion.TextBoxFecha()
        Me.lblFecha = New System.Windows.Forms.Label()
        Me.btnGuardar = New System.Windows.Forms.Button()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.txtCodigo = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.lblNumero = New System.Windows.Forms.Label()
        Me.grDocumento = New System.Windows.Forms.GroupBox()
        Me.txtFechaEstimadaFin = New DORSANIA.General.Controles.Edicion.TextBoxFecha()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtNotas = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtFechaFin = New DORSANIA.General.Controles.Edicion.TextBoxFecha()
        Me.lblCliente = New System.Windows.Forms.Label()
        Me.btnBuscar = New System.Windows.Forms.Button()
        Me.btnEditar = New System.Windows.Forms.Button()
        Me.labelAsociacion = New System.Windows.Forms.Label()
        Me.cbbMoneda = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.lblMoneda = New System.Windows.Forms.Label()
        Me.grDocumento.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblDescripcion
        '
        Me.lblDescripcion.AutoSize = True
        Me.lblDescripcion.Location = New System.Drawing.Point(21, 66)
        Me.lblDescripcion.Name = "lblDescripcion"
        Me.lblDescripcion.Size = New System.Drawing.Size(48, 17)
        Me.lblDescripcion.TabIndex = 147
        Me.lblDescripcion.Text = "Nombre:"
        Me.lblDescripcion.UseCompatibleTextRendering = True
        '
        'txtDescripcion
        '
        Me.txtDescripcion.Location = New System.Drawing.Point(97, 63)
        Me.txtDescripcion.MaxLength = 200
        Me.txtDescripcion.Name = "txtDescripcion"
        Me.txtDescripcion.Size = New System.Drawing.Size(304, 20)
        Me.txtDescripcion.TabIndex = 1
        '
        'txtFechaInicio
        '
        Me.txtFechaInicio.Location = New System.Drawing.Point(97, 89)
        Me.txtFechaInicio.MaxLength = 20
        Me.txtFechaInicio.Name = "txtFechaInicio"
        Me.txtFechaInicio.Size = New System.Drawing.Size(68, 20)
        Me.txtFechaInicio.TabIndex = 2
        Me.txtFechaInicio.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblFecha
        '
        Me.lblFecha.AutoSize = True
        Me.lblFecha.Location = New System.Drawing.Point(21, 92)
        Me.lblFecha.Name = "lblFecha"
        Me.lblFecha.Size = New System.Drawing.Size(34, 17)
        Me.lblFecha.TabIndex = 143
        Me.lblFecha.Text = "Inicio:"
        Me.lblFecha.UseCompatibleTextRendering = True
        '
        'btnGuardar
        '
        Me.btnGuardar.Location = New System.Drawing.Point(83, 329)
        Me.btnGuardar.Name = "btnGuardar"
        Me.btnGuardar.Size = New System.Drawing.Size(161, 37)
        Me.btnGuardar.TabIndex = 1
        Me.btnGuardar.Text = "&Guardar"
        Me.btnGuardar.UseCompatibleTextRendering = True
        Me.btnGuardar.UseVisualStyleBackColor = True
        '
        'btnCerrar
        '
        Me.btnCerrar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCerrar.Location = New System.Drawing.Point(250, 329)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(161, 37)
        Me.btnCerrar.TabIndex = 2
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseCompatibleTextRendering = True
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'txtCodigo
        '
        Me.txtCodigo.BackColor = System.Drawing.SystemColors.Window
        Me.txtCodigo.Location = New System.Drawing.Point(97, 37)
        Me.txtCodigo.MaxLength = 50
        Me.txtCodigo.Name = "txtCodigo"
        Me.txtCodigo.Size = New System.Drawing.Size(304, 20)
        Me.txtCodigo.TabIndex = 0
        '
        'lblNumero
        '
        Me.lblNumero.AutoSize = True
        Me.lblNumero.Location = New System.Drawing.Point(21, 40)
        Me.lblNumero.Name = "lblNumero"
        Me.lblNumero.Size = New System.Drawing.Size(43, 17)
        Me.lblNumero.TabIndex = 149
        Me.lblNumero.Text = "Código:"
        Me.lblNumero.UseCompatibleTextRendering = True
        '
        'grDocumento
        '
        Me.grDocumento.Controls.Add(Me.cbbMoneda)
        Me.grDocumento.Controls.Add(Me.lblMoneda)
        Me.grDocumento.Controls.Add(Me.txtFechaEstimadaFin)
        Me.grDocumento.Controls.Add(Me.Label8)
        Me.grDocumento.Controls.Add(Me.txtNotas)
        Me.grDocumento.Controls.Add(Me.Label12)
        Me.grDocumento.Controls.Add(Me.Label2)
        Me.grDocumento.Controls.Add(Me.txtFechaFin)
        Me.grDocumento.Controls.Add(Me.lblCliente)
        Me.grDocumento.Controls.Add(Me.btnBuscar)
        Me.grDocumento.Controls.Add(Me.btnEditar)
        Me.grDocumento.Controls.Add(Me.labelAsociacion)
        Me.grDocumento.Controls.Add(Me.txtDescripcion)
        Me.grDocumento.Controls.Add(Me.lblNumero)
        Me.grDocumento.Controls.Add(Me.lblDescripcion)
        Me.grDocumento.Controls.Add(Me.txtCodigo)
        Me.grDocumento.Controls.Add(Me.lblFecha)
        Me.grDocumento.Controls.Add(Me.txtFechaInicio)
        Me.grDocumento.Location = New System.Drawing.Point(27, 18)
        Me.grDocumento.Name = "grDocumento"
        Me.grDocumento.Size = New System.Drawing.Size(428, 295)
        Me.grDocumento.TabIndex = 0
        Me.grDocumento.TabStop = False
        Me.grDocumento.Text = "&Datos Generales"
        '
        'txtFechaEstimadaFin
        '
        Me.txtFechaEstimadaFin.Location = New System.Drawing.Point(230, 89)
        Me.txtFechaEstimadaFin.MaxLength = 20
        Me.txtFechaEstimadaFin.Name = "txtFechaEstimadaFin"
        Me.txtFechaEstimadaFin.Size = New System.Drawing.Size(68, 20)
        Me.txtFechaEstimadaFin.TabIndex = 3
        Me.txtFechaEstimadaFin.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(171, 92)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(55, 17)
        Me.Label8.TabIndex = 197
        Me.Label8.Text = "Estimada:"
        Me.Label8.UseCompatibleTextRendering = True
        '
        'txtNotas
        '
        Me.txtNotas.Location = New System.Drawing.Point(97, 199)
        Me.txtNotas.MaxLength = 32500
        Me.txtNotas.Multiline = True
        Me.txtNotas.Name = "txtNotas"
        Me.txtNotas.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtNotas.Size = New System.Drawing.Size(304, 74)
        Me.txtNotas.TabIndex = 8
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(21, 202)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(37, 17)
        Me.Label12.TabIndex = 185
        Me.Label12.Text = "Notas:"
        Me.Label12.UseCompatibleTextRendering = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(304, 92)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(23, 17)
        Me.Label2.TabIndex = 183
        Me.Label2.Text = "Fin:"
        Me.Label2.UseCompatibleTextRendering = True
        '
        'txtFechaFin
        '
        Me.txtFechaFin.Location = New System.Drawing.Point(333, 89)
        Me.txtFechaFin.MaxLength = 20
        Me.txtFechaFin.Name = "txtFechaFin"
        Me.txtFechaFin.Size = New System.Drawing.Size(68, 20)
        Me.txtFechaFin.TabIndex = 4
        Me.txtFechaFin.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblCliente
        '
        Me.lblCliente.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCliente.Location = New System.Drawing.Point(97, 145)
        Me.lblCliente.Name = "lblCliente"
        Me.lblCliente.Size = New System.Drawing.Size(304, 20)
        Me.lblCliente.TabIndex = 179
        Me.lblCliente.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnBuscar
        '
        Me.btnBuscar.Location = New System.Drawing.Point(250, 170)
        Me.btnBuscar.Name = "btnBuscar"
        Me.btnBuscar.Size = New System.Drawing.Size(64, 23)
        Me.btnBuscar.TabIndex = 6
        Me.btnBuscar.Text = "&Buscar"
        Me.btnBuscar.UseVisualStyleBackColor = True
        '
        'btnEditar
        '
        Me.btnEditar.Location = New System.Drawing.Point(320, 170)
        Me.btnEditar.Name = "btnEditar"
        Me.btnEditar.Size = New System.Drawing.Size(64, 23)
        Me.btnEditar.TabIndex = 7
        Me.btnEditar.Text = "E&ditar"
        Me.btnEditar.UseVisualStyleBackColor = True
        '
        'labelAsociacion
        '
        Me.labelAsociacion.AutoSize = True
        Me.labelAsociacion.Location = New System.Drawing.Point(21, 149)
        Me.labelAsociacion.Name = "labelAsociacion"
        Me.labelAsociacion.Size = New System.Drawing.Size(53, 17)
        Me.labelAsociacion.TabIndex = 178
        Me.labelAsociacion.Text = "Contacto:"
        Me.labelAsociacion.UseCompatibleTextRendering = True
        '
        'cbbMoneda
        '
        Me.cbbMoneda.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbbMoneda.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbbMoneda.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbMoneda.FormattingEnabled = True
        Me.cbbMoneda.Location = New System.Drawing.Point(97, 115)
        Me.cbbMoneda.Name = "cbbMoneda"
        Me.cbbMoneda.restrict_values = False
        Me.cbbMoneda.Size = New System.Drawing.Size(304, 21)
        Me.cbbMoneda.TabIndex = 5
        '
        'lblMoneda
        '
        Me.lblMoneda.AutoSize = True
        Me.lblMoneda.Location = New System.Drawing.Point(21, 118)
        Me.lblMoneda.Name = "lblMoneda"
        Me.lblMoneda.Size = New System.Drawing.Size(49, 13)
        Me.lblMoneda.TabIndex = 199
        Me.lblMoneda.Text = "Moneda:"
        '
        'EditarFondoBanco
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CerrarButton = Me.btnCerrar
        Me.ClientSize = New System.Drawing.Size(484, 391)
        Me.Controls.Add(Me.grDocumento)
        Me.Controls.Add(Me.btnGuardar)
        Me.Controls.Add(Me.btnCerrar)
        Me.GuardarButton = Me.btnGuardar
        Me.KeyPreview = True
        Me.Name = "EditarFondoBanco"
        Me.Text = "Editar Proyecto"
        Me.grDocumento.ResumeLayout(False)
        Me.grDocumento.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblDescripcion As System.Windows.Forms.Label
    Friend WithEvents txtDescripcion As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents txtFechaInicio As DORSANIA.General.Controles.Edicion.TextBoxFecha
    Friend WithEvents lblFecha As System.Windows.Forms.Label
    Friend WithEvents btnGuardar As System.Windows.Forms.Button
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents txtCodigo As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents lblNumero As System.Windows.Forms.Label
    Friend WithEvents grDocumento As System.Windows.Forms.GroupBox
    Friend WithEvents lblCliente As System.Windows.Forms.Label
    Friend WithEvents btnBuscar As System.Windows.Forms.Button
    Friend WithEvents btnEditar As System.Windows.Forms.Button
    Friend WithEvents labelAsociacion As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtFechaFin As DORSANIA.General.Controles.Edicion.TextBoxFecha
    Friend WithEvents txtNotas As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtFechaEstimadaFin As DORSANIA.General.Controles.Edicion.TextBoxFecha
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cbbMoneda As DORSANIA.General.Controles.Edicion.ComboBox
    Friend WithEvents lblMoneda As Label
End Class
End Namespace
