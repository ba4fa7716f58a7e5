Namespace Gui
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EditarSerieVenta
    Inherits FormEdicion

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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnGuardar = New System.Windows.Forms.Button()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.cbbBodega = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblNumero = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtDireccion = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.txtSerie = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.btnSubir = New System.Windows.Forms.Button()
        Me.btnBajar = New System.Windows.Forms.Button()
        Me.btnOriginal = New System.Windows.Forms.Button()
        Me.btnQuitar = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.labelFrase = New System.Windows.Forms.Label()
        Me.chkInactiva = New DORSANIA.General.Controles.Edicion.CheckBox()
        Me.txtEstablecimiento = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.grDetalle = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.numericLineas = New System.Windows.Forms.NumericUpDown()
        Me.btnSubirDetalle = New System.Windows.Forms.Button()
        Me.btnBajarDetalle = New System.Windows.Forms.Button()
        Me.btnOriginalDetalle = New System.Windows.Forms.Button()
        Me.btnQuitarDetalle = New System.Windows.Forms.Button()
        Me.cbbFrase = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.GroupBox1.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.grDetalle.SuspendLayout()
        Me.FlowLayoutPanel2.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.numericLineas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnGuardar
        '
        Me.btnGuardar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnGuardar.Location = New System.Drawing.Point(92, 282)
        Me.btnGuardar.Name = "btnGuardar"
        Me.btnGuardar.Size = New System.Drawing.Size(161, 37)
        Me.btnGuardar.TabIndex = 3
        Me.btnGuardar.Text = "&Guardar"
        Me.btnGuardar.UseCompatibleTextRendering = True
        Me.btnGuardar.UseVisualStyleBackColor = True
        '
        'btnCerrar
        '
        Me.btnCerrar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCerrar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCerrar.Location = New System.Drawing.Point(259, 282)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(161, 37)
        Me.btnCerrar.TabIndex = 4
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseCompatibleTextRendering = True
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'cbbBodega
        '
        Me.cbbBodega.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbbBodega.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbbBodega.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbBodega.FormattingEnabled = True
        Me.cbbBodega.Location = New System.Drawing.Point(105, 84)
        Me.cbbBodega.Name = "cbbBodega"
        Me.cbbBodega.restrict_values = False
        Me.cbbBodega.Size = New System.Drawing.Size(329, 21)
        Me.cbbBodega.TabIndex = 3
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 61)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(87, 17)
        Me.Label4.TabIndex = 159
        Me.Label4.Text = "Establecimiento:"
        Me.Label4.UseCompatibleTextRendering = True
        '
        'lblNumero
        '
        Me.lblNumero.AutoSize = True
        Me.lblNumero.Location = New System.Drawing.Point(65, 35)
        Me.lblNumero.Name = "lblNumero"
        Me.lblNumero.Size = New System.Drawing.Size(34, 17)
        Me.lblNumero.TabIndex = 160
        Me.lblNumero.Text = "Serie:"
        Me.lblNumero.UseCompatibleTextRendering = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(53, 87)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(46, 17)
        Me.Label3.TabIndex = 157
        Me.Label3.Text = "Bodega:"
        Me.Label3.UseCompatibleTextRendering = True
        '
        'txtDireccion
        '
        Me.txtDireccion.BackColor = System.Drawing.SystemColors.Window
        Me.txtDireccion.Location = New System.Drawing.Point(105, 111)
        Me.txtDireccion.Multiline = True
        Me.txtDireccion.Name = "txtDireccion"
        Me.txtDireccion.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtDireccion.Size = New System.Drawing.Size(329, 51)
        Me.txtDireccion.TabIndex = 4
        '
        'txtSerie
        '
        Me.txtSerie.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtSerie.Location = New System.Drawing.Point(105, 32)
        Me.txtSerie.MaxLength = 70
        Me.txtSerie.Name = "txtSerie"
        Me.txtSerie.Size = New System.Drawing.Size(210, 20)
        Me.txtSerie.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(15, 114)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(84, 17)
        Me.Label1.TabIndex = 161
        Me.Label1.Text = "Dirección fiscal:"
        Me.Label1.UseCompatibleTextRendering = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.FlowLayoutPanel1)
        Me.GroupBox1.Location = New System.Drawing.Point(27, 198)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(441, 64)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Formato de Impresión"
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Controls.Add(Me.btnSubir)
        Me.FlowLayoutPanel1.Controls.Add(Me.btnBajar)
        Me.FlowLayoutPanel1.Controls.Add(Me.btnOriginal)
        Me.FlowLayoutPanel1.Controls.Add(Me.btnQuitar)
        Me.FlowLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(3, 16)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Padding = New System.Windows.Forms.Padding(15, 0, 0, 0)
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(435, 45)
        Me.FlowLayoutPanel1.TabIndex = 0
        '
        'btnSubir
        '
        Me.btnSubir.Enabled = False
        Me.btnSubir.Location = New System.Drawing.Point(18, 3)
        Me.btnSubir.Name = "btnSubir"
        Me.btnSubir.Size = New System.Drawing.Size(83, 34)
        Me.btnSubir.TabIndex = 0
        Me.btnSubir.Text = "Subir"
        Me.btnSubir.UseVisualStyleBackColor = True
        '
        'btnBajar
        '
        Me.btnBajar.Enabled = False
        Me.btnBajar.Location = New System.Drawing.Point(107, 3)
        Me.btnBajar.Name = "btnBajar"
        Me.btnBajar.Size = New System.Drawing.Size(83, 34)
        Me.btnBajar.TabIndex = 1
        Me.btnBajar.Text = "Bajar"
        Me.btnBajar.UseVisualStyleBackColor = True
        '
        'btnOriginal
        '
        Me.btnOriginal.Enabled = False
        Me.btnOriginal.Location = New System.Drawing.Point(196, 3)
        Me.btnOriginal.Name = "btnOriginal"
        Me.btnOriginal.Size = New System.Drawing.Size(83, 34)
        Me.btnOriginal.TabIndex = 2
        Me.btnOriginal.Text = "Bajar Original"
        Me.btnOriginal.UseVisualStyleBackColor = True
        '
        'btnQuitar
        '
        Me.btnQuitar.Enabled = False
        Me.btnQuitar.Location = New System.Drawing.Point(285, 3)
        Me.btnQuitar.Name = "btnQuitar"
        Me.btnQuitar.Size = New System.Drawing.Size(83, 34)
        Me.btnQuitar.TabIndex = 3
        Me.btnQuitar.Text = "Quitar"
        Me.btnQuitar.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.labelFrase)
        Me.GroupBox2.Controls.Add(Me.chkInactiva)
        Me.GroupBox2.Controls.Add(Me.txtEstablecimiento)
        Me.GroupBox2.Controls.Add(Me.txtDireccion)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.lblNumero)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.cbbBodega)
        Me.GroupBox2.Controls.Add(Me.txtSerie)
        Me.GroupBox2.Location = New System.Drawing.Point(27, 12)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(441, 180)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Datos de la Serie"
        '
        'labelFrase
        '
        Me.labelFrase.AutoSize = True
        Me.labelFrase.Location = New System.Drawing.Point(63, 171)
        Me.labelFrase.Name = "labelFrase"
        Me.labelFrase.Size = New System.Drawing.Size(36, 17)
        Me.labelFrase.TabIndex = 163
        Me.labelFrase.Text = "Frase:"
        Me.labelFrase.UseCompatibleTextRendering = True
        Me.labelFrase.Visible = False
        '
        'chkInactiva
        '
        Me.chkInactiva.AutoSize = True
        Me.chkInactiva.Location = New System.Drawing.Point(321, 34)
        Me.chkInactiva.Name = "chkInactiva"
        Me.chkInactiva.Size = New System.Drawing.Size(64, 17)
        Me.chkInactiva.TabIndex = 1
        Me.chkInactiva.Text = "Inactiva"
        Me.chkInactiva.UseVisualStyleBackColor = True
        '
        'txtEstablecimiento
        '
        Me.txtEstablecimiento.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtEstablecimiento.Location = New System.Drawing.Point(105, 58)
        Me.txtEstablecimiento.MaxLength = 70
        Me.txtEstablecimiento.Name = "txtEstablecimiento"
        Me.txtEstablecimiento.Size = New System.Drawing.Size(210, 20)
        Me.txtEstablecimiento.TabIndex = 2
        '
        'grDetalle
        '
        Me.grDetalle.Controls.Add(Me.FlowLayoutPanel2)
        Me.grDetalle.Location = New System.Drawing.Point(474, 13)
        Me.grDetalle.Name = "grDetalle"
        Me.grDetalle.Size = New System.Drawing.Size(123, 249)
        Me.grDetalle.TabIndex = 2
        Me.grDetalle.TabStop = False
        Me.grDetalle.Text = "Formato de Detalle"
        Me.grDetalle.Visible = False
        '
        'FlowLayoutPanel2
        '
        Me.FlowLayoutPanel2.Controls.Add(Me.Panel2)
        Me.FlowLayoutPanel2.Controls.Add(Me.btnSubirDetalle)
        Me.FlowLayoutPanel2.Controls.Add(Me.btnBajarDetalle)
        Me.FlowLayoutPanel2.Controls.Add(Me.btnOriginalDetalle)
        Me.FlowLayoutPanel2.Controls.Add(Me.btnQuitarDetalle)
        Me.FlowLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutPanel2.Location = New System.Drawing.Point(3, 16)
        Me.FlowLayoutPanel2.Name = "FlowLayoutPanel2"
        Me.FlowLayoutPanel2.Padding = New System.Windows.Forms.Padding(15, 0, 0, 0)
        Me.FlowLayoutPanel2.Size = New System.Drawing.Size(117, 230)
        Me.FlowLayoutPanel2.TabIndex = 0
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Label5)
        Me.Panel2.Controls.Add(Me.numericLineas)
        Me.Panel2.Location = New System.Drawing.Point(18, 3)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(83, 37)
        Me.Panel2.TabIndex = 171
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(3, -1)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(41, 17)
        Me.Label5.TabIndex = 165
        Me.Label5.Text = "Líneas:"
        Me.Label5.UseCompatibleTextRendering = True
        '
        'numericLineas
        '
        Me.numericLineas.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.numericLineas.Location = New System.Drawing.Point(0, 17)
        Me.numericLineas.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.numericLineas.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numericLineas.Name = "numericLineas"
        Me.numericLineas.Size = New System.Drawing.Size(83, 20)
        Me.numericLineas.TabIndex = 164
        Me.numericLineas.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.numericLineas.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'btnSubirDetalle
        '
        Me.btnSubirDetalle.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSubirDetalle.Enabled = False
        Me.btnSubirDetalle.Location = New System.Drawing.Point(18, 46)
        Me.btnSubirDetalle.Name = "btnSubirDetalle"
        Me.btnSubirDetalle.Size = New System.Drawing.Size(83, 34)
        Me.btnSubirDetalle.TabIndex = 172
        Me.btnSubirDetalle.Text = "Subir Detalle"
        Me.btnSubirDetalle.UseVisualStyleBackColor = True
        '
        'btnBajarDetalle
        '
        Me.btnBajarDetalle.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBajarDetalle.Enabled = False
        Me.btnBajarDetalle.Location = New System.Drawing.Point(18, 86)
        Me.btnBajarDetalle.Name = "btnBajarDetalle"
        Me.btnBajarDetalle.Size = New System.Drawing.Size(83, 34)
        Me.btnBajarDetalle.TabIndex = 173
        Me.btnBajarDetalle.Text = "Bajar Detalle"
        Me.btnBajarDetalle.UseVisualStyleBackColor = True
        '
        'btnOriginalDetalle
        '
        Me.btnOriginalDetalle.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOriginalDetalle.Enabled = False
        Me.btnOriginalDetalle.Location = New System.Drawing.Point(18, 126)
        Me.btnOriginalDetalle.Name = "btnOriginalDetalle"
        Me.btnOriginalDetalle.Size = New System.Drawing.Size(83, 34)
        Me.btnOriginalDetalle.TabIndex = 175
        Me.btnOriginalDetalle.Text = "Bajar Original"
        Me.btnOriginalDetalle.UseVisualStyleBackColor = True
        '
        'btnQuitarDetalle
        '
        Me.btnQuitarDetalle.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnQuitarDetalle.Enabled = False
        Me.btnQuitarDetalle.Location = New System.Drawing.Point(18, 166)
        Me.btnQuitarDetalle.Name = "btnQuitarDetalle"
        Me.btnQuitarDetalle.Size = New System.Drawing.Size(83, 34)
        Me.btnQuitarDetalle.TabIndex = 174
        Me.btnQuitarDetalle.Text = "Quitar Detalle"
        Me.btnQuitarDetalle.UseVisualStyleBackColor = True
        '
        'cbbFrase
        '
        Me.cbbFrase.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbbFrase.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbbFrase.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbFrase.FormattingEnabled = True
        Me.cbbFrase.Location = New System.Drawing.Point(132, 180)
        Me.cbbFrase.Name = "cbbFrase"
        Me.cbbFrase.restrict_values = False
        Me.cbbFrase.Size = New System.Drawing.Size(329, 21)
        Me.cbbFrase.TabIndex = 162
        Me.cbbFrase.Visible = False
        '
        'EditarSerieVenta
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CerrarButton = Me.btnCerrar
        Me.ClientSize = New System.Drawing.Size(489, 331)
        Me.Controls.Add(Me.grDetalle)
        Me.Controls.Add(Me.cbbFrase)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnGuardar)
        Me.Controls.Add(Me.btnCerrar)
        Me.GuardarButton = Me.btnGuardar
        Me.KeyPreview = True
        Me.Name = "EditarSerieVenta"
        Me.Text = "Serie"
        Me.GroupBox1.ResumeLayout(False)
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.grDetalle.ResumeLayout(False)
        Me.FlowLayoutPanel2.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.numericLineas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents btnGuardar As Button
    Friend WithEvents btnCerrar As Button
    Friend WithEvents cbbBodega As DORSANIA.General.Controles.Edicion.ComboBox
    Friend WithEvents Label4 As Label
    Friend WithEvents lblNumero As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents txtDireccion As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents txtSerie As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents txtEstablecimiento As DORSANIA.General.Controles.Edicion.TextBox
    Friend WithEvents FlowLayoutPanel1 As FlowLayoutPanel
    Friend WithEvents btnSubir As Button
    Friend WithEvents btnOriginal As Button
    Friend WithEvents btnBajar As Button
    Friend WithEvents btnQuitar As Button
    Friend WithEvents grDetalle As GroupBox
    Friend WithEvents FlowLayoutPanel2 As FlowLayoutPanel
    Friend WithEvents Panel2 As Panel
    Friend WithEvents Label5 As Label
    Friend WithEvents numericLineas As NumericUpDown
    Friend WithEvents btnSubirDetalle As Button
    Friend WithEvents btnBajarDetalle As Button
    Friend WithEvents btnOriginalDetalle As Button
    Friend WithEvents btnQuitarDetalle As Button
    Friend WithEvents chkInactiva As DORSANIA.General.Controles.Edicion.CheckBox
    Friend WithEvents labelFrase As Label
    Friend WithEvents cbbFrase As DORSANIA.General.Controles.Edicion.ComboBox
End Class
End Namespace
