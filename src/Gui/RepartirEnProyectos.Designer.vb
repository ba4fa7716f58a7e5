Namespace Gui
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RepartirEnProyectos
    Inherits Form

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
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.dgvLineas = New System.Windows.Forms.DataGridView()
        Me.pnlTop = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblRubro = New System.Windows.Forms.Label()
        Me.cbbRubro = New System.Windows.Forms.ComboBox()
        Me.lblTotal = New DORSANIA.General.Controles.LabelFormato()
        Me.lblPorcentaje = New DORSANIA.General.Controles.LabelFormato()
        Me.lblEditando = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtMonto = New DORSANIA.General.Controles.TextBoxDecimal()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnGuardar = New System.Windows.Forms.Button()
        Me.cbbProyecto = New System.Windows.Forms.ComboBox()
        Me.labelPresupuesto = New DORSANIA.General.Controles.LabelFormato()
        Me.labelDisponible = New DORSANIA.General.Controles.LabelFormato()
        Me.pnlMensaje = New System.Windows.Forms.Panel()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.lblMensaje = New System.Windows.Forms.Label()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.btnBuscarProyecto = New System.Windows.Forms.Button()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.dgvLineas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTop.SuspendLayout()
        Me.pnlMensaje.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.dgvLineas, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.pnlTop, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.pnlMensaje, 0, 2)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 3
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 155.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 76.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(687, 469)
        Me.TableLayoutPanel1.TabIndex = 1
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
        Me.dgvLineas.Location = New System.Drawing.Point(3, 158)
        Me.dgvLineas.Name = "dgvLineas"
        Me.dgvLineas.ReadOnly = True
        Me.dgvLineas.RowHeadersVisible = False
        Me.dgvLineas.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvLineas.Size = New System.Drawing.Size(681, 232)
        Me.dgvLineas.StandardTab = True
        Me.dgvLineas.TabIndex = 1
        Me.dgvLineas.TabStop = False
        '
        'pnlTop
        '
        Me.pnlTop.Controls.Add(Me.btnBuscarProyecto)
        Me.pnlTop.Controls.Add(Me.Label3)
        Me.pnlTop.Controls.Add(Me.Label2)
        Me.pnlTop.Controls.Add(Me.lblRubro)
        Me.pnlTop.Controls.Add(Me.cbbRubro)
        Me.pnlTop.Controls.Add(Me.lblTotal)
        Me.pnlTop.Controls.Add(Me.lblPorcentaje)
        Me.pnlTop.Controls.Add(Me.lblEditando)
        Me.pnlTop.Controls.Add(Me.Label7)
        Me.pnlTop.Controls.Add(Me.Label6)
        Me.pnlTop.Controls.Add(Me.txtMonto)
        Me.pnlTop.Controls.Add(Me.Label1)
        Me.pnlTop.Controls.Add(Me.btnGuardar)
        Me.pnlTop.Controls.Add(Me.cbbProyecto)
        Me.pnlTop.Controls.Add(Me.labelPresupuesto)
        Me.pnlTop.Controls.Add(Me.labelDisponible)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTop.Location = New System.Drawing.Point(3, 3)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(681, 149)
        Me.pnlTop.TabIndex = 0
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 65)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(59, 13)
        Me.Label3.TabIndex = 154
        Me.Label3.Text = "Disponible:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 47)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(69, 13)
        Me.Label2.TabIndex = 152
        Me.Label2.Text = "Presupuesto:"
        '
        'lblRubro
        '
        Me.lblRubro.AutoSize = True
        Me.lblRubro.Location = New System.Drawing.Point(12, 19)
        Me.lblRubro.Name = "lblRubro"
        Me.lblRubro.Size = New System.Drawing.Size(39, 13)
        Me.lblRubro.TabIndex = 150
        Me.lblRubro.Text = "Rubro:"
        '
        'cbbRubro
        '
        Me.cbbRubro.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbbRubro.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbbRubro.DropDownHeight = 130
        Me.cbbRubro.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbRubro.DropDownWidth = 200
        Me.cbbRubro.IntegralHeight = False
        Me.cbbRubro.Location = New System.Drawing.Point(90, 18)
        Me.cbbRubro.MaxDropDownItems = 10
        Me.cbbRubro.Name = "cbbRubro"
        Me.cbbRubro.Size = New System.Drawing.Size(253, 21)
        Me.cbbRubro.TabIndex = 2
        Me.cbbRubro.TabStop = False
        '
        'lblTotal
        '
        Me.lblTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!)
        Me.lblTotal.Location = New System.Drawing.Point(542, 16)
        Me.lblTotal.Name = "lblTotal"
        Me.lblTotal.Size = New System.Drawing.Size(130, 24)
        Me.lblTotal.TabIndex = 149
        Me.lblTotal.Text = "Q0.00"
        Me.lblTotal.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblPorcentaje
        '
        Me.lblPorcentaje.AutoSize = True
        Me.lblPorcentaje.Location = New System.Drawing.Point(544, 116)
        Me.lblPorcentaje.Name = "lblPorcentaje"
        Me.lblPorcentaje.Size = New System.Drawing.Size(30, 13)
        Me.lblPorcentaje.TabIndex = 148
        Me.lblPorcentaje.Text = "0.0%"
        '
        'lblEditando
        '
        Me.lblEditando.AutoSize = True
        Me.lblEditando.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEditando.ForeColor = System.Drawing.Color.OrangeRed
        Me.lblEditando.Location = New System.Drawing.Point(12, 116)
        Me.lblEditando.Name = "lblEditando"
        Me.lblEditando.Size = New System.Drawing.Size(321, 16)
        Me.lblEditando.TabIndex = 12
        Me.lblEditando.Text = "Editando Línea (presione ESC para cancelar)"
        Me.lblEditando.Visible = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(379, 13)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(157, 27)
        Me.Label7.TabIndex = 138
        Me.Label7.Text = "Total por Asociar:"
        Me.Label7.UseCompatibleTextRendering = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(473, 90)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(40, 13)
        Me.Label6.TabIndex = 13
        Me.Label6.Text = "Monto:"
        '
        'txtMonto
        '
        Me.txtMonto.decimales = 2
        Me.txtMonto.Formato = "g"
        Me.txtMonto.Location = New System.Drawing.Point(519, 88)
        Me.txtMonto.Minimo = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtMonto.Name = "txtMonto"
        Me.txtMonto.Size = New System.Drawing.Size(82, 20)
        Me.txtMonto.TabIndex = 1
        Me.txtMonto.Text = "Q0.00"
        Me.txtMonto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 90)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(52, 13)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Proyecto:"
        '
        'btnGuardar
        '
        Me.btnGuardar.Location = New System.Drawing.Point(607, 86)
        Me.btnGuardar.Name = "btnGuardar"
        Me.btnGuardar.Size = New System.Drawing.Size(62, 23)
        Me.btnGuardar.TabIndex = 2
        Me.btnGuardar.Text = "Agregar"
        Me.btnGuardar.UseVisualStyleBackColor = True
        '
        'cbbProyecto
        '
        Me.cbbProyecto.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbbProyecto.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbbProyecto.DropDownHeight = 130
        Me.cbbProyecto.DropDownWidth = 200
        Me.cbbProyecto.IntegralHeight = False
        Me.cbbProyecto.Location = New System.Drawing.Point(90, 88)
        Me.cbbProyecto.MaxDropDownItems = 10
        Me.cbbProyecto.Name = "cbbProyecto"
        Me.cbbProyecto.Size = New System.Drawing.Size(377, 21)
        Me.cbbProyecto.TabIndex = 0
        '
        'labelPresupuesto
        '
        Me.labelPresupuesto.Location = New System.Drawing.Point(87, 41)
        Me.labelPresupuesto.Name = "labelPresupuesto"
        Me.labelPresupuesto.Size = New System.Drawing.Size(256, 24)
        Me.labelPresupuesto.TabIndex = 151
        Me.labelPresupuesto.Text = "Q0.00"
        Me.labelPresupuesto.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'labelDisponible
        '
        Me.labelDisponible.Location = New System.Drawing.Point(87, 59)
        Me.labelDisponible.Name = "labelDisponible"
        Me.labelDisponible.Size = New System.Drawing.Size(256, 24)
        Me.labelDisponible.TabIndex = 153
        Me.labelDisponible.Text = "Q0.00"
        Me.labelDisponible.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlMensaje
        '
        Me.pnlMensaje.Controls.Add(Me.btnCerrar)
        Me.pnlMensaje.Controls.Add(Me.lblMensaje)
        Me.pnlMensaje.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMensaje.Location = New System.Drawing.Point(3, 396)
        Me.pnlMensaje.Name = "pnlMensaje"
        Me.pnlMensaje.Size = New System.Drawing.Size(681, 70)
        Me.pnlMensaje.TabIndex = 2
        '
        'btnCerrar
        '
        Me.btnCerrar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCerrar.Location = New System.Drawing.Point(582, 10)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(90, 29)
        Me.btnCerrar.TabIndex = 1
        Me.btnCerrar.Text = "Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'lblMensaje
        '
        Me.lblMensaje.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMensaje.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMensaje.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblMensaje.Location = New System.Drawing.Point(0, 0)
        Me.lblMensaje.Name = "lblMensaje"
        Me.lblMensaje.Size = New System.Drawing.Size(681, 70)
        Me.lblMensaje.TabIndex = 0
        Me.lblMensaje.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 447)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(687, 22)
        Me.StatusStrip1.TabIndex = 2
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'btnBuscarProyecto
        '
        Me.btnBuscarProyecto.Location = New System.Drawing.Point(379, 115)
        Me.btnBuscarProyecto.Name = "Button1"
        Me.btnBuscarProyecto.Size = New System.Drawing.Size(88, 23)
        Me.btnBuscarProyecto.TabIndex = 155
        Me.btnBuscarProyecto.Text = "Buscar (F3)"
        Me.btnBuscarProyecto.UseVisualStyleBackColor = True
        '
        'RepartirEnProyectos
        '
        Me.AcceptButton = Me.btnGuardar
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(687, 469)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.KeyPreview = True
        Me.Name = "RepartirEnProyectos"
        Me.Text = "EditarLineasGasto"
        Me.TableLayoutPanel1.ResumeLayout(False)
        CType(Me.dgvLineas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTop.ResumeLayout(False)
        Me.pnlTop.PerformLayout()
        Me.pnlMensaje.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents dgvLineas As DataGridView
    Friend WithEvents pnlTop As Panel
    Friend WithEvents Label7 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents txtMonto As DORSANIA.General.Controles.TextBoxDecimal
    Friend WithEvents Label1 As Label
    Friend WithEvents btnGuardar As Button
    Friend WithEvents cbbProyecto As ComboBox
    Friend WithEvents pnlMensaje As Panel
    Friend WithEvents lblMensaje As Label
    Friend WithEvents lblEditando As Label
    Friend WithEvents lblPorcentaje As DORSANIA.General.Controles.LabelFormato
    Friend WithEvents lblTotal As DORSANIA.General.Controles.LabelFormato
    Friend WithEvents StatusStrip1 As StatusStrip
    Friend WithEvents btnCerrar As Button
    Friend WithEvents cbbRubro As ComboBox
    Friend WithEvents lblRubro As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents labelPresupuesto As DORSANIA.General.Controles.LabelFormato
    Friend WithEvents Label3 As Label
    Friend WithEvents labelDisponible As DORSANIA.General.Controles.LabelFormato
    Friend WithEvents btnBuscarProyecto As Button
End Class
End Namespace
