Namespace Gui
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EditarAjuste
    Inherits FormEdicion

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
        Me.components = New System.ComponentModel.Container()
        Me.btnLineas = New System.Windows.Forms.Button()
        Me.lblDescripcion = New System.Windows.Forms.Label()
        Me.txtDescripcion = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.lblVence = New System.Windows.Forms.Label()
        Me.cbbMotivo = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.txtFecha = New DORSANIA.General.Controles.Edicion.TextBoxFecha()
        Me.lblFecha = New System.Windows.Forms.Label()
        Me.btnGuardar = New System.Windows.Forms.Button()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.grItems = New System.Windows.Forms.GroupBox()
        Me.btnImprimir = New System.Windows.Forms.Button()
        Me.lblTotalLineas = New DORSANIA.General.Controles.LabelFormato()
        Me.lblLineas = New System.Windows.Forms.Label()
        Me.txtNumero = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.lblNumero = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.cbbBodega = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ReportManager1 = New PerpetuumSoft.Reporting.Components.ReportManager(Me.components)
        Me.grItems.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnLineas
        '
        Me.btnLineas.Enabled = False
        Me.btnLineas.Location = New System.Drawing.Point(102, 23)
        Me.btnLineas.Name = "btnLineas"
        Me.btnLineas.Size = New System.Drawing.Size(91, 28)
        Me.btnLineas.TabIndex = 0
        Me.btnLineas.Text = "Agregar (F1)"
        Me.btnLineas.UseVisualStyleBackColor = True
        '
        'lblDescripcion
        '
        Me.lblDescripcion.AutoSize = True
        Me.lblDescripcion.Location = New System.Drawing.Point(27, 117)
        Me.lblDescripcion.Name = "lblDescripcion"
        Me.lblDescripcion.Size = New System.Drawing.Size(67, 17)
        Me.lblDescripcion.TabIndex = 147
        Me.lblDescripcion.Text = "Descripción:"
        Me.lblDescripcion.UseCompatibleTextRendering = True
        '
        'txtDescripcion
        '
        Me.txtDescripcion.Location = New System.Drawing.Point(98, 114)
        Me.txtDescripcion.MaxLength = 200
        Me.txtDescripcion.Multiline = True
        Me.txtDescripcion.Name = "txtDescripcion"
        Me.txtDescripcion.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtDescripcion.Size = New System.Drawing.Size(223, 56)
        Me.txtDescripcion.TabIndex = 2
        '
        'lblVence
        '
        Me.lblVence.AutoSize = True
        Me.lblVence.Location = New System.Drawing.Point(27, 90)
        Me.lblVence.Name = "lblVence"
        Me.lblVence.Size = New System.Drawing.Size(41, 17)
        Me.lblVence.TabIndex = 144
        Me.lblVence.Text = "Motivo:"
        Me.lblVence.UseCompatibleTextRendering = True
        '
        'cbbMotivo
        '
        Me.cbbMotivo.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbbMotivo.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbbMotivo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbMotivo.FormattingEnabled = True
        Me.cbbMotivo.Location = New System.Drawing.Point(98, 87)
        Me.cbbMotivo.Name = "cbbMotivo"
        Me.cbbMotivo.restrict_values = False
        Me.cbbMotivo.Size = New System.Drawing.Size(223, 21)
        Me.cbbMotivo.TabIndex = 1
        '
        'txtFecha
        '
        Me.txtFecha.Location = New System.Drawing.Point(98, 61)
        Me.txtFecha.MaxLength = 20
        Me.txtFecha.Name = "txtFecha"
        Me.txtFecha.Size = New System.Drawing.Size(121, 20)
        Me.txtFecha.TabIndex = 0
        Me.txtFecha.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblFecha
        '
        Me.lblFecha.AutoSize = True
        Me.lblFecha.Location = New System.Drawing.Point(27, 64)
        Me.lblFecha.Name = "lblFecha"
        Me.lblFecha.Size = New System.Drawing.Size(39, 17)
        Me.lblFecha.TabIndex = 143
        Me.lblFecha.Text = "Fecha:"
        Me.lblFecha.UseCompatibleTextRendering = True
        '
        'btnGuardar
        '
        Me.btnGuardar.Location = New System.Drawing.Point(167, 290)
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
        Me.btnCerrar.Location = New System.Drawing.Point(334, 290)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(161, 37)
        Me.btnCerrar.TabIndex = 3
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseCompatibleTextRendering = True
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'grItems
        '
        Me.grItems.Controls.Add(Me.btnImprimir)
        Me.grItems.Controls.Add(Me.lblTotalLineas)
        Me.grItems.Controls.Add(Me.lblLineas)
        Me.grItems.Controls.Add(Me.btnLineas)
        Me.grItems.Location = New System.Drawing.Point(387, 60)
        Me.grItems.Name = "grItems"
        Me.grItems.Size = New System.Drawing.Size(209, 124)
        Me.grItems.TabIndex = 1
        Me.grItems.TabStop = False
        Me.grItems.Text = "Detalle"
        '
        'btnImprimir
        '
        Me.btnImprimir.Enabled = False
        Me.btnImprimir.Location = New System.Drawing.Point(22, 68)
        Me.btnImprimir.Name = "btnImprimir"
        Me.btnImprimir.Size = New System.Drawing.Size(171, 33)
        Me.btnImprimir.TabIndex = 141
        Me.btnImprimir.Text = "Imprimir (Ctrl + P)"
        Me.btnImprimir.UseVisualStyleBackColor = True
        '
        'lblTotalLineas
        '
        Me.lblTotalLineas.AutoSize = True
        Me.lblTotalLineas.Location = New System.Drawing.Point(69, 31)
        Me.lblTotalLineas.Name = "lblTotalLineas"
        Me.lblTotalLineas.Size = New System.Drawing.Size(10, 17)
        Me.lblTotalLineas.TabIndex = 139
        Me.lblTotalLineas.Text = "0"
        Me.lblTotalLineas.UseCompatibleTextRendering = True
        '
        'lblLineas
        '
        Me.lblLineas.AutoSize = True
        Me.lblLineas.Location = New System.Drawing.Point(22, 31)
        Me.lblLineas.Name = "lblLineas"
        Me.lblLineas.Size = New System.Drawing.Size(41, 17)
        Me.lblLineas.TabIndex = 136
        Me.lblLineas.Text = "Líneas:"
        Me.lblLineas.UseCompatibleTextRendering = True
        '
        'txtNumero
        '
        Me.txtNumero.BackColor = System.Drawing.SystemColors.Window
        Me.txtNumero.Location = New System.Drawing.Point(98, 35)
        Me.txtNumero.MaxLength = 50
        Me.txtNumero.Name = "txtNumero"
        Me.txtNumero.Size = New System.Drawing.Size(121, 20)
        Me.txtNumero.TabIndex = 0
        '
        'lblNumero
        '
        Me.lblNumero.AutoSize = True
        Me.lblNumero.Location = New System.Drawing.Point(27, 38)
        Me.lblNumero.Name = "lblNumero"
        Me.lblNumero.Size = New System.Drawing.Size(48, 17)
        Me.lblNumero.TabIndex = 149
        Me.lblNumero.Text = "Número:"
        Me.lblNumero.UseCompatibleTextRendering = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cbbBodega)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.txtDescripcion)
        Me.GroupBox1.Controls.Add(Me.lblNumero)
        Me.GroupBox1.Controls.Add(Me.lblFecha)
        Me.GroupBox1.Controls.Add(Me.txtNumero)
        Me.GroupBox1.Controls.Add(Me.txtFecha)
        Me.GroupBox1.Controls.Add(Me.cbbMotivo)
        Me.GroupBox1.Controls.Add(Me.lblVence)
        Me.GroupBox1.Controls.Add(Me.lblDescripcion)
        Me.GroupBox1.Location = New System.Drawing.Point(30, 38)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(351, 229)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "&Documento"
        '
        'cbbBodega
        '
        Me.cbbBodega.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbbBodega.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbbBodega.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbBodega.FormattingEnabled = True
        Me.cbbBodega.Location = New System.Drawing.Point(98, 176)
        Me.cbbBodega.Name = "cbbBodega"
        Me.cbbBodega.restrict_values = False
        Me.cbbBodega.Size = New System.Drawing.Size(223, 21)
        Me.cbbBodega.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(27, 179)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(46, 17)
        Me.Label1.TabIndex = 151
        Me.Label1.Text = "Bodega:"
        Me.Label1.UseCompatibleTextRendering = True
        '
        'ReportManager1
        '
        Me.ReportManager1.DataSources = New PerpetuumSoft.Reporting.Components.ObjectPointerCollection(New String(-1) {}, New Object(-1) {})
        Me.ReportManager1.OwnerForm = Me
        Me.ReportManager1.StringRegKey = "{C1AADDAAC0AAC3AADGAADIAADJAADGAACZAAAKAACHAACIAAB7AACKAAB3AAB5AACBAACHAACGAAB7" & _
    "AACLAA}"
        '
        'EditarAjuste
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CerrarButton = Me.btnCerrar
        Me.ClientSize = New System.Drawing.Size(634, 345)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.grItems)
        Me.Controls.Add(Me.btnGuardar)
        Me.Controls.Add(Me.btnCerrar)
        Me.GuardarButton = Me.btnGuardar
        Me.KeyPreview = True
        Me.Name = "EditarAjuste"
        Me.Text = "Editar Ajuste"
        Me.grItems.ResumeLayout(False)
        Me.grItems.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnLineas As System.Windows.Forms.Button
    Friend WithEvents lblDescripcion As System.Windows.Forms.Label
    Friend WithEvents txtDescripcion As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents lblVence As System.Windows.Forms.Label
    Friend WithEvents cbbMotivo As DORSANIA.General.Controles.Edicion.ComboBox
    Friend WithEvents txtFecha As DORSANIA.General.Controles.Edicion.TextBoxFecha
    Friend WithEvents lblFecha As System.Windows.Forms.Label
    Friend WithEvents btnGuardar As System.Windows.Forms.Button
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents grItems As System.Windows.Forms.GroupBox
    Friend WithEvents lblTotalLineas As DORSANIA.General.Controles.LabelFormato
    Friend WithEvents lblLineas As System.Windows.Forms.Label
    Friend WithEvents txtNumero As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents lblNumero As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cbbBodega As DORSANIA.General.Controles.Edicion.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ReportManager1 As PerpetuumSoft.Reporting.Components.ReportManager
    Friend WithEvents btnImprimir As Button
End Class
End Namespace
