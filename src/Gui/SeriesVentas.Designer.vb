Namespace Gui
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class SeriesVentas
    Inherits Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.dgvLineas = New System.Windows.Forms.DataGridView()
        Me.pnlTop = New System.Windows.Forms.Panel()
        Me.grSerie = New System.Windows.Forms.GroupBox()
        Me.txtEstablecimiento = New System.Windows.Forms.TextBox()
        Me.comboTipo = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cbbBodega = New System.Windows.Forms.ComboBox()
        Me.lblEditando = New System.Windows.Forms.Label()
        Me.txtDireccion = New System.Windows.Forms.TextBox()
        Me.chkInactiva = New System.Windows.Forms.CheckBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtSerie = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.numericLineas = New System.Windows.Forms.NumericUpDown()
        Me.labelLineas = New System.Windows.Forms.Label()
        Me.btnGuardar = New System.Windows.Forms.Button()
        Me.labelTipo = New System.Windows.Forms.Label()
        Me.chkElectronica = New System.Windows.Forms.CheckBox()
        Me.chkTicket = New System.Windows.Forms.CheckBox()
        Me.chkDonacion = New System.Windows.Forms.CheckBox()
        Me.chkCambiaria = New System.Windows.Forms.CheckBox()
        Me.pnlBottom = New System.Windows.Forms.Panel()
        Me.btnOriginal = New System.Windows.Forms.Button()
        Me.btnQuitarDetalle = New System.Windows.Forms.Button()
        Me.btnQuitar = New System.Windows.Forms.Button()
        Me.btnOriginalDetalle = New System.Windows.Forms.Button()
        Me.btnBajarDetalle = New System.Windows.Forms.Button()
        Me.btnSubirDetalle = New System.Windows.Forms.Button()
        Me.btnBajar = New System.Windows.Forms.Button()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.btnSubir = New System.Windows.Forms.Button()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.dgvLineas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTop.SuspendLayout()
        Me.grSerie.SuspendLayout()
        CType(Me.numericLineas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlBottom.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.dgvLineas, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.pnlTop, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.pnlBottom, 0, 2)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 3
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 162.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 111.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(679, 544)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'dgvLineas
        '
        Me.dgvLineas.AllowUserToAddRows = False
        Me.dgvLineas.AllowUserToDeleteRows = False
        Me.dgvLineas.AllowUserToResizeRows = False
        Me.dgvLineas.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgvLineas.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dgvLineas.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgvLineas.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvLineas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvLineas.Location = New System.Drawing.Point(3, 165)
        Me.dgvLineas.MultiSelect = False
        Me.dgvLineas.Name = "dgvLineas"
        Me.dgvLineas.ReadOnly = True
        Me.dgvLineas.RowHeadersVisible = False
        Me.dgvLineas.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvLineas.Size = New System.Drawing.Size(673, 265)
        Me.dgvLineas.TabIndex = 1
        Me.dgvLineas.TabStop = False
        '
        'pnlTop
        '
        Me.pnlTop.Controls.Add(Me.grSerie)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTop.Location = New System.Drawing.Point(3, 3)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(673, 156)
        Me.pnlTop.TabIndex = 0
        '
        'grSerie
        '
        Me.grSerie.Controls.Add(Me.txtEstablecimiento)
        Me.grSerie.Controls.Add(Me.comboTipo)
        Me.grSerie.Controls.Add(Me.Label4)
        Me.grSerie.Controls.Add(Me.Label1)
        Me.grSerie.Controls.Add(Me.cbbBodega)
        Me.grSerie.Controls.Add(Me.lblEditando)
        Me.grSerie.Controls.Add(Me.txtDireccion)
        Me.grSerie.Controls.Add(Me.chkInactiva)
        Me.grSerie.Controls.Add(Me.Label3)
        Me.grSerie.Controls.Add(Me.txtSerie)
        Me.grSerie.Controls.Add(Me.Label2)
        Me.grSerie.Controls.Add(Me.numericLineas)
        Me.grSerie.Controls.Add(Me.labelLineas)
        Me.grSerie.Controls.Add(Me.btnGuardar)
        Me.grSerie.Controls.Add(Me.labelTipo)
        Me.grSerie.Controls.Add(Me.chkElectronica)
        Me.grSerie.Controls.Add(Me.chkTicket)
        Me.grSerie.Controls.Add(Me.chkDonacion)
        Me.grSerie.Controls.Add(Me.chkCambiaria)
        Me.grSerie.Location = New System.Drawing.Point(7, 2)
        Me.grSerie.Name = "grSerie"
        Me.grSerie.Size = New System.Drawing.Size(655, 159)
        Me.grSerie.TabIndex = 1
        Me.grSerie.TabStop = False
        Me.grSerie.Text = "Datos de la Serie"
        '
        'txtEstablecimiento
        '
        Me.txtEstablecimiento.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtEstablecimiento.Enabled = False
        Me.txtEstablecimiento.Location = New System.Drawing.Point(4, 98)
        Me.txtEstablecimiento.Name = "txtEstablecimiento"
        Me.txtEstablecimiento.Size = New System.Drawing.Size(81, 20)
        Me.txtEstablecimiento.TabIndex = 7
        '
        'comboTipo
        '
        Me.comboTipo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboTipo.FormattingEnabled = True
        Me.comboTipo.Location = New System.Drawing.Point(91, 42)
        Me.comboTipo.Name = "comboTipo"
        Me.comboTipo.Size = New System.Drawing.Size(153, 21)
        Me.comboTipo.TabIndex = 1
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(88, 81)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(47, 13)
        Me.Label4.TabIndex = 27
        Me.Label4.Text = "Bodega:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(4, 27)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(34, 13)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Serie:"
        '
        'cbbBodega
        '
        Me.cbbBodega.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbBodega.Enabled = False
        Me.cbbBodega.FormattingEnabled = True
        Me.cbbBodega.Location = New System.Drawing.Point(91, 97)
        Me.cbbBodega.Name = "cbbBodega"
        Me.cbbBodega.Size = New System.Drawing.Size(222, 21)
        Me.cbbBodega.TabIndex = 8
        '
        'lblEditando
        '
        Me.lblEditando.AutoSize = True
        Me.lblEditando.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEditando.ForeColor = System.Drawing.Color.OrangeRed
        Me.lblEditando.Location = New System.Drawing.Point(325, 14)
        Me.lblEditando.Name = "lblEditando"
        Me.lblEditando.Size = New System.Drawing.Size(321, 16)
        Me.lblEditando.TabIndex = 11
        Me.lblEditando.Text = "Editando Línea (presione ESC para cancelar)"
        Me.lblEditando.Visible = False
        '
        'txtDireccion
        '
        Me.txtDireccion.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtDireccion.Enabled = False
        Me.txtDireccion.Location = New System.Drawing.Point(319, 97)
        Me.txtDireccion.Multiline = True
        Me.txtDireccion.Name = "txtDireccion"
        Me.txtDireccion.Size = New System.Drawing.Size(251, 50)
        Me.txtDireccion.TabIndex = 9
        '
        'chkInactiva
        '
        Me.chkInactiva.AutoSize = True
        Me.chkInactiva.Location = New System.Drawing.Point(585, 44)
        Me.chkInactiva.Name = "chkInactiva"
        Me.chkInactiva.Size = New System.Drawing.Size(64, 17)
        Me.chkInactiva.TabIndex = 6
        Me.chkInactiva.Text = "Inactiva"
        Me.chkInactiva.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(316, 81)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(82, 13)
        Me.Label3.TabIndex = 24
        Me.Label3.Text = "Dirección fiscal:"
        '
        'txtSerie
        '
        Me.txtSerie.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtSerie.Location = New System.Drawing.Point(4, 43)
        Me.txtSerie.Name = "txtSerie"
        Me.txtSerie.Size = New System.Drawing.Size(81, 20)
        Me.txtSerie.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(4, 81)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(84, 13)
        Me.Label2.TabIndex = 21
        Me.Label2.Text = "Establecimiento:"
        '
        'numericLineas
        '
        Me.numericLineas.Location = New System.Drawing.Point(250, 44)
        Me.numericLineas.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numericLineas.Name = "numericLineas"
        Me.numericLineas.Size = New System.Drawing.Size(40, 20)
        Me.numericLineas.TabIndex = 2
        Me.numericLineas.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'labelLineas
        '
        Me.labelLineas.AutoSize = True
        Me.labelLineas.Location = New System.Drawing.Point(247, 27)
        Me.labelLineas.Name = "labelLineas"
        Me.labelLineas.Size = New System.Drawing.Size(43, 13)
        Me.labelLineas.TabIndex = 16
        Me.labelLineas.Text = "Líneas:"
        '
        'btnGuardar
        '
        Me.btnGuardar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnGuardar.Location = New System.Drawing.Point(574, 95)
        Me.btnGuardar.Name = "btnGuardar"
        Me.btnGuardar.Size = New System.Drawing.Size(75, 23)
        Me.btnGuardar.TabIndex = 10
        Me.btnGuardar.Text = "Agregar"
        Me.btnGuardar.UseVisualStyleBackColor = True
        '
        'labelTipo
        '
        Me.labelTipo.AutoSize = True
        Me.labelTipo.Location = New System.Drawing.Point(88, 27)
        Me.labelTipo.Name = "labelTipo"
        Me.labelTipo.Size = New System.Drawing.Size(31, 13)
        Me.labelTipo.TabIndex = 18
        Me.labelTipo.Text = "Tipo:"
        '
        'chkElectronica
        '
        Me.chkElectronica.AutoSize = True
        Me.chkElectronica.Location = New System.Drawing.Point(397, 44)
        Me.chkElectronica.Name = "chkElectronica"
        Me.chkElectronica.Size = New System.Drawing.Size(48, 17)
        Me.chkElectronica.TabIndex = 3
        Me.chkElectronica.Text = "DTE"
        Me.chkElectronica.UseVisualStyleBackColor = True
        '
        'chkTicket
        '
        Me.chkTicket.AutoSize = True
        Me.chkTicket.Location = New System.Drawing.Point(451, 44)
        Me.chkTicket.Name = "chkTicket"
        Me.chkTicket.Size = New System.Drawing.Size(56, 17)
        Me.chkTicket.TabIndex = 4
        Me.chkTicket.Text = "Ticket"
        Me.chkTicket.UseVisualStyleBackColor = True
        '
        'chkDonacion
        '
        Me.chkDonacion.AutoSize = True
        Me.chkDonacion.Location = New System.Drawing.Point(513, 44)
        Me.chkDonacion.Name = "chkDonacion"
        Me.chkDonacion.Size = New System.Drawing.Size(72, 17)
        Me.chkDonacion.TabIndex = 5
        Me.chkDonacion.Text = "Donación"
        Me.chkDonacion.UseVisualStyleBackColor = True
        '
        'chkCambiaria
        '
        Me.chkCambiaria.AutoSize = True
        Me.chkCambiaria.Location = New System.Drawing.Point(319, 44)
        Me.chkCambiaria.Name = "chkCambiaria"
        Me.chkCambiaria.Size = New System.Drawing.Size(72, 17)
        Me.chkCambiaria.TabIndex = 2
        Me.chkCambiaria.Text = "Cambiaria"
        Me.chkCambiaria.UseVisualStyleBackColor = True
        '
        'pnlBottom
        '
        Me.pnlBottom.Controls.Add(Me.btnOriginal)
        Me.pnlBottom.Controls.Add(Me.btnQuitarDetalle)
        Me.pnlBottom.Controls.Add(Me.btnQuitar)
        Me.pnlBottom.Controls.Add(Me.btnOriginalDetalle)
        Me.pnlBottom.Controls.Add(Me.btnBajarDetalle)
        Me.pnlBottom.Controls.Add(Me.btnSubirDetalle)
        Me.pnlBottom.Controls.Add(Me.btnBajar)
        Me.pnlBottom.Controls.Add(Me.btnCerrar)
        Me.pnlBottom.Controls.Add(Me.btnSubir)
        Me.pnlBottom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlBottom.Location = New System.Drawing.Point(3, 436)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Size = New System.Drawing.Size(673, 105)
        Me.pnlBottom.TabIndex = 2
        '
        'btnOriginal
        '
        Me.btnOriginal.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOriginal.Enabled = False
        Me.btnOriginal.Location = New System.Drawing.Point(100, 60)
        Me.btnOriginal.Name = "btnOriginal"
        Me.btnOriginal.Size = New System.Drawing.Size(83, 34)
        Me.btnOriginal.TabIndex = 7
        Me.btnOriginal.Text = "Bajar Original"
        Me.btnOriginal.UseVisualStyleBackColor = True
        '
        'btnQuitarDetalle
        '
        Me.btnQuitarDetalle.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnQuitarDetalle.Enabled = False
        Me.btnQuitarDetalle.Location = New System.Drawing.Point(476, 20)
        Me.btnQuitarDetalle.Name = "btnQuitarDetalle"
        Me.btnQuitarDetalle.Size = New System.Drawing.Size(83, 34)
        Me.btnQuitarDetalle.TabIndex = 5
        Me.btnQuitarDetalle.Text = "Quitar Detalle"
        Me.btnQuitarDetalle.UseVisualStyleBackColor = True
        '
        'btnQuitar
        '
        Me.btnQuitar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnQuitar.Enabled = False
        Me.btnQuitar.Location = New System.Drawing.Point(191, 20)
        Me.btnQuitar.Name = "btnQuitar"
        Me.btnQuitar.Size = New System.Drawing.Size(83, 34)
        Me.btnQuitar.TabIndex = 2
        Me.btnQuitar.Text = "Quitar"
        Me.btnQuitar.UseVisualStyleBackColor = True
        '
        'btnOriginalDetalle
        '
        Me.btnOriginalDetalle.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOriginalDetalle.Enabled = False
        Me.btnOriginalDetalle.Location = New System.Drawing.Point(387, 60)
        Me.btnOriginalDetalle.Name = "btnOriginalDetalle"
        Me.btnOriginalDetalle.Size = New System.Drawing.Size(83, 34)
        Me.btnOriginalDetalle.TabIndex = 8
        Me.btnOriginalDetalle.Text = "Bajar Original"
        Me.btnOriginalDetalle.UseVisualStyleBackColor = True
        '
        'btnBajarDetalle
        '
        Me.btnBajarDetalle.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBajarDetalle.Enabled = False
        Me.btnBajarDetalle.Location = New System.Drawing.Point(387, 20)
        Me.btnBajarDetalle.Name = "btnBajarDetalle"
        Me.btnBajarDetalle.Size = New System.Drawing.Size(83, 34)
        Me.btnBajarDetalle.TabIndex = 4
        Me.btnBajarDetalle.Text = "Bajar Detalle"
        Me.btnBajarDetalle.UseVisualStyleBackColor = True
        '
        'btnSubirDetalle
        '
        Me.btnSubirDetalle.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSubirDetalle.Enabled = False
        Me.btnSubirDetalle.Location = New System.Drawing.Point(298, 20)
        Me.btnSubirDetalle.Name = "btnSubirDetalle"
        Me.btnSubirDetalle.Size = New System.Drawing.Size(83, 34)
        Me.btnSubirDetalle.TabIndex = 3
        Me.btnSubirDetalle.Text = "Subir Detalle"
        Me.btnSubirDetalle.UseVisualStyleBackColor = True
        '
        'btnBajar
        '
        Me.btnBajar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBajar.Enabled = False
        Me.btnBajar.Location = New System.Drawing.Point(100, 20)
        Me.btnBajar.Name = "btnBajar"
        Me.btnBajar.Size = New System.Drawing.Size(83, 34)
        Me.btnBajar.TabIndex = 1
        Me.btnBajar.Text = "Bajar"
        Me.btnBajar.UseVisualStyleBackColor = True
        '
        'btnCerrar
        '
        Me.btnCerrar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCerrar.Location = New System.Drawing.Point(575, 20)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(89, 74)
        Me.btnCerrar.TabIndex = 6
        Me.btnCerrar.Text = "Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'btnSubir
        '
        Me.btnSubir.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSubir.Enabled = False
        Me.btnSubir.Location = New System.Drawing.Point(9, 20)
        Me.btnSubir.Name = "btnSubir"
        Me.btnSubir.Size = New System.Drawing.Size(83, 34)
        Me.btnSubir.TabIndex = 0
        Me.btnSubir.Text = "Subir"
        Me.btnSubir.UseVisualStyleBackColor = True
        '
        'SeriesVentas
        '
        Me.AcceptButton = Me.btnGuardar
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(679, 544)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.KeyPreview = True
        Me.Name = "SeriesVentas"
        Me.Text = "Series de Ventas"
        Me.TableLayoutPanel1.ResumeLayout(False)
        CType(Me.dgvLineas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTop.ResumeLayout(False)
        Me.grSerie.ResumeLayout(False)
        Me.grSerie.PerformLayout()
        CType(Me.numericLineas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlBottom.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents dgvLineas As DataGridView
    Friend WithEvents pnlTop As Panel
    Friend WithEvents pnlBottom As Panel
    Friend WithEvents btnGuardar As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents lblEditando As Label
    Friend WithEvents btnCerrar As Button
    Friend WithEvents txtSerie As TextBox
    Friend WithEvents labelLineas As Label
    Friend WithEvents numericLineas As NumericUpDown
    Friend WithEvents labelTipo As Label
    Friend WithEvents comboTipo As ComboBox
    Friend WithEvents chkElectronica As CheckBox
    Friend WithEvents btnBajar As Button
    Friend WithEvents btnBajarDetalle As Button
    Friend WithEvents btnSubirDetalle As Button
    Friend WithEvents btnSubir As Button
    Friend WithEvents btnQuitarDetalle As Button
    Friend WithEvents btnQuitar As Button
    Friend WithEvents btnOriginal As Button
    Friend WithEvents btnOriginalDetalle As Button
    Friend WithEvents chkTicket As CheckBox
    Friend WithEvents chkCambiaria As CheckBox
    Friend WithEvents chkDonacion As CheckBox
    Friend WithEvents Label4 As Label
    Friend WithEvents cbbBodega As ComboBox
    Friend WithEvents chkInactiva As CheckBox
    Friend WithEvents txtDireccion As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents grSerie As GroupBox
    Friend WithEvents txtEstablecimiento As TextBox
End Class
End Namespace
