Namespace Gui
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EditarLineasBoletasSueldo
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
        Me.btnGuardar = New System.Windows.Forms.Button()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.dgvLineas = New System.Windows.Forms.DataGridView()
        Me.pnlMensaje = New System.Windows.Forms.Panel()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.labelSubtotalPercepciones = New DORSANIA.General.Controles.LabelFormato()
        Me.labelSubtotalDeducciones = New DORSANIA.General.Controles.LabelFormato()
        Me.labelSubtotalRetenciones = New DORSANIA.General.Controles.LabelFormato()
        Me.labelSubtotalGastos = New DORSANIA.General.Controles.LabelFormato()
        Me.labelTotalAPagar = New DORSANIA.General.Controles.LabelFormato()
        Me.labelTotalContable = New DORSANIA.General.Controles.LabelFormato()
        Me.pnlTop = New System.Windows.Forms.Panel()
        Me.lblTotal = New DORSANIA.General.Controles.LabelFormato()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lblEditando = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblNombre = New System.Windows.Forms.Label()
        Me.lblCodigo = New System.Windows.Forms.Label()
        Me.txtMonto = New DORSANIA.General.Controles.TextBoxDecimal()
        Me.cbbGrupo = New System.Windows.Forms.ComboBox()
        Me.txtDescripcion = New System.Windows.Forms.TextBox()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.dgvLineas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlMensaje.SuspendLayout()
        Me.pnlTop.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnGuardar
        '
        Me.btnGuardar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnGuardar.Location = New System.Drawing.Point(810, 68)
        Me.btnGuardar.Name = "btnGuardar"
        Me.btnGuardar.Size = New System.Drawing.Size(62, 23)
        Me.btnGuardar.TabIndex = 3
        Me.btnGuardar.Text = "Agregar"
        Me.btnGuardar.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.dgvLineas, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.pnlMensaje, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.pnlTop, 0, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 3
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 107.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 105.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(884, 537)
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
        Me.dgvLineas.Location = New System.Drawing.Point(3, 110)
        Me.dgvLineas.Name = "dgvLineas"
        Me.dgvLineas.ReadOnly = True
        Me.dgvLineas.RowHeadersVisible = False
        Me.dgvLineas.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvLineas.Size = New System.Drawing.Size(878, 319)
        Me.dgvLineas.StandardTab = True
        Me.dgvLineas.TabIndex = 1
        Me.dgvLineas.TabStop = False
        '
        'pnlMensaje
        '
        Me.pnlMensaje.Controls.Add(Me.Label8)
        Me.pnlMensaje.Controls.Add(Me.Label6)
        Me.pnlMensaje.Controls.Add(Me.Label5)
        Me.pnlMensaje.Controls.Add(Me.Label3)
        Me.pnlMensaje.Controls.Add(Me.Label2)
        Me.pnlMensaje.Controls.Add(Me.Label1)
        Me.pnlMensaje.Controls.Add(Me.btnCerrar)
        Me.pnlMensaje.Controls.Add(Me.labelSubtotalPercepciones)
        Me.pnlMensaje.Controls.Add(Me.labelSubtotalDeducciones)
        Me.pnlMensaje.Controls.Add(Me.labelSubtotalRetenciones)
        Me.pnlMensaje.Controls.Add(Me.labelSubtotalGastos)
        Me.pnlMensaje.Controls.Add(Me.labelTotalAPagar)
        Me.pnlMensaje.Controls.Add(Me.labelTotalContable)
        Me.pnlMensaje.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMensaje.Location = New System.Drawing.Point(3, 435)
        Me.pnlMensaje.Name = "pnlMensaje"
        Me.pnlMensaje.Size = New System.Drawing.Size(878, 99)
        Me.pnlMensaje.TabIndex = 2
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(314, 32)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(78, 13)
        Me.Label8.TabIndex = 148
        Me.Label8.Text = "Total contable:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(314, 12)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(73, 13)
        Me.Label6.TabIndex = 146
        Me.Label6.Text = "Total a pagar:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(26, 73)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(43, 13)
        Me.Label5.TabIndex = 144
        Me.Label5.Text = "Gastos:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(26, 52)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(70, 13)
        Me.Label3.TabIndex = 142
        Me.Label3.Text = "Retenciones:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(26, 32)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(73, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Deducciones:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(26, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(75, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Percepciones:"
        '
        'btnCerrar
        '
        Me.btnCerrar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCerrar.Location = New System.Drawing.Point(779, 51)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(90, 35)
        Me.btnCerrar.TabIndex = 0
        Me.btnCerrar.Text = "Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'labelSubtotalPercepciones
        '
        Me.labelSubtotalPercepciones.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.labelSubtotalPercepciones.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelSubtotalPercepciones.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.labelSubtotalPercepciones.Location = New System.Drawing.Point(107, 12)
        Me.labelSubtotalPercepciones.Name = "labelSubtotalPercepciones"
        Me.labelSubtotalPercepciones.Size = New System.Drawing.Size(116, 13)
        Me.labelSubtotalPercepciones.TabIndex = 140
        Me.labelSubtotalPercepciones.Text = "Q0.00"
        Me.labelSubtotalPercepciones.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.labelSubtotalPercepciones.UseCompatibleTextRendering = True
        '
        'labelSubtotalDeducciones
        '
        Me.labelSubtotalDeducciones.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.labelSubtotalDeducciones.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelSubtotalDeducciones.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.labelSubtotalDeducciones.Location = New System.Drawing.Point(107, 32)
        Me.labelSubtotalDeducciones.Name = "labelSubtotalDeducciones"
        Me.labelSubtotalDeducciones.Size = New System.Drawing.Size(116, 13)
        Me.labelSubtotalDeducciones.TabIndex = 141
        Me.labelSubtotalDeducciones.Text = "Q0.00"
        Me.labelSubtotalDeducciones.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.labelSubtotalDeducciones.UseCompatibleTextRendering = True
        '
        'labelSubtotalRetenciones
        '
        Me.labelSubtotalRetenciones.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.labelSubtotalRetenciones.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelSubtotalRetenciones.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.labelSubtotalRetenciones.Location = New System.Drawing.Point(107, 52)
        Me.labelSubtotalRetenciones.Name = "labelSubtotalRetenciones"
        Me.labelSubtotalRetenciones.Size = New System.Drawing.Size(116, 13)
        Me.labelSubtotalRetenciones.TabIndex = 143
        Me.labelSubtotalRetenciones.Text = "Q0.00"
        Me.labelSubtotalRetenciones.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.labelSubtotalRetenciones.UseCompatibleTextRendering = True
        '
        'labelSubtotalGastos
        '
        Me.labelSubtotalGastos.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.labelSubtotalGastos.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelSubtotalGastos.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.labelSubtotalGastos.Location = New System.Drawing.Point(107, 73)
        Me.labelSubtotalGastos.Name = "labelSubtotalGastos"
        Me.labelSubtotalGastos.Size = New System.Drawing.Size(116, 13)
        Me.labelSubtotalGastos.TabIndex = 145
        Me.labelSubtotalGastos.Text = "Q0.00"
        Me.labelSubtotalGastos.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.labelSubtotalGastos.UseCompatibleTextRendering = True
        '
        'labelTotalAPagar
        '
        Me.labelTotalAPagar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.labelTotalAPagar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelTotalAPagar.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.labelTotalAPagar.Location = New System.Drawing.Point(395, 12)
        Me.labelTotalAPagar.Name = "labelTotalAPagar"
        Me.labelTotalAPagar.Size = New System.Drawing.Size(116, 13)
        Me.labelTotalAPagar.TabIndex = 147
        Me.labelTotalAPagar.Text = "Q0.00"
        Me.labelTotalAPagar.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.labelTotalAPagar.UseCompatibleTextRendering = True
        '
        'labelTotalContable
        '
        Me.labelTotalContable.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.labelTotalContable.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelTotalContable.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.labelTotalContable.Location = New System.Drawing.Point(395, 32)
        Me.labelTotalContable.Name = "labelTotalContable"
        Me.labelTotalContable.Size = New System.Drawing.Size(116, 13)
        Me.labelTotalContable.TabIndex = 149
        Me.labelTotalContable.Text = "Q0.00"
        Me.labelTotalContable.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.labelTotalContable.UseCompatibleTextRendering = True
        '
        'pnlTop
        '
        Me.pnlTop.Controls.Add(Me.lblTotal)
        Me.pnlTop.Controls.Add(Me.Label7)
        Me.pnlTop.Controls.Add(Me.lblEditando)
        Me.pnlTop.Controls.Add(Me.Label4)
        Me.pnlTop.Controls.Add(Me.lblNombre)
        Me.pnlTop.Controls.Add(Me.lblCodigo)
        Me.pnlTop.Controls.Add(Me.btnGuardar)
        Me.pnlTop.Controls.Add(Me.txtMonto)
        Me.pnlTop.Controls.Add(Me.cbbGrupo)
        Me.pnlTop.Controls.Add(Me.txtDescripcion)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTop.Location = New System.Drawing.Point(3, 3)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(878, 101)
        Me.pnlTop.TabIndex = 0
        '
        'lblTotal
        '
        Me.lblTotal.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotal.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblTotal.Location = New System.Drawing.Point(646, 12)
        Me.lblTotal.Name = "lblTotal"
        Me.lblTotal.Size = New System.Drawing.Size(223, 24)
        Me.lblTotal.TabIndex = 139
        Me.lblTotal.Text = "Q0.00"
        Me.lblTotal.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblTotal.UseCompatibleTextRendering = True
        '
        'Label7
        '
        Me.Label7.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(585, 12)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(55, 27)
        Me.Label7.TabIndex = 138
        Me.Label7.Text = "Total:"
        Me.Label7.UseCompatibleTextRendering = True
        '
        'lblEditando
        '
        Me.lblEditando.AutoSize = True
        Me.lblEditando.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEditando.ForeColor = System.Drawing.Color.OrangeRed
        Me.lblEditando.Location = New System.Drawing.Point(9, 18)
        Me.lblEditando.Name = "lblEditando"
        Me.lblEditando.Size = New System.Drawing.Size(321, 16)
        Me.lblEditando.TabIndex = 11
        Me.lblEditando.Text = "Editando Línea (presione ESC para cancelar)"
        Me.lblEditando.Visible = False
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(726, 51)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(37, 13)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "Monto"
        '
        'lblNombre
        '
        Me.lblNombre.AutoSize = True
        Me.lblNombre.Location = New System.Drawing.Point(229, 51)
        Me.lblNombre.Name = "lblNombre"
        Me.lblNombre.Size = New System.Drawing.Size(63, 13)
        Me.lblNombre.TabIndex = 7
        Me.lblNombre.Text = "Descripción"
        '
        'lblCodigo
        '
        Me.lblCodigo.AutoSize = True
        Me.lblCodigo.Location = New System.Drawing.Point(9, 51)
        Me.lblCodigo.Name = "lblCodigo"
        Me.lblCodigo.Size = New System.Drawing.Size(28, 13)
        Me.lblCodigo.TabIndex = 6
        Me.lblCodigo.Text = "Tipo"
        '
        'txtMonto
        '
        Me.txtMonto.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMonto.decimales = 2
        Me.txtMonto.Formato = "g"
        Me.txtMonto.Location = New System.Drawing.Point(687, 68)
        Me.txtMonto.Minimo = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtMonto.Name = "txtMonto"
        Me.txtMonto.Size = New System.Drawing.Size(117, 20)
        Me.txtMonto.TabIndex = 2
        Me.txtMonto.Text = "Q0.00"
        Me.txtMonto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cbbGrupo
        '
        Me.cbbGrupo.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbbGrupo.DropDownHeight = 130
        Me.cbbGrupo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbGrupo.DropDownWidth = 200
        Me.cbbGrupo.IntegralHeight = False
        Me.cbbGrupo.Location = New System.Drawing.Point(9, 67)
        Me.cbbGrupo.MaxDropDownItems = 10
        Me.cbbGrupo.Name = "cbbGrupo"
        Me.cbbGrupo.Size = New System.Drawing.Size(214, 21)
        Me.cbbGrupo.TabIndex = 0
        '
        'txtDescripcion
        '
        Me.txtDescripcion.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDescripcion.Location = New System.Drawing.Point(232, 68)
        Me.txtDescripcion.MaxLength = 250
        Me.txtDescripcion.Name = "txtDescripcion"
        Me.txtDescripcion.Size = New System.Drawing.Size(449, 20)
        Me.txtDescripcion.TabIndex = 1
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 537)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(884, 22)
        Me.StatusStrip1.TabIndex = 1
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'EditarLineasBoletasSueldo
        '
        Me.AcceptButton = Me.btnGuardar
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(884, 559)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.KeyPreview = True
        Me.Name = "EditarLineasBoletasSueldo"
        Me.Text = "EditarLineasVenta"
        Me.TableLayoutPanel1.ResumeLayout(False)
        CType(Me.dgvLineas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlMensaje.ResumeLayout(False)
        Me.pnlMensaje.PerformLayout()
        Me.pnlTop.ResumeLayout(False)
        Me.pnlTop.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents dgvLineas As DataGridView
    Friend WithEvents pnlTop As Panel
    Friend WithEvents cbbGrupo As ComboBox
    Friend WithEvents txtMonto As General.Controles.TextBoxDecimal
    Friend WithEvents btnGuardar As Button
    Friend WithEvents Label4 As Label
    Friend WithEvents lblNombre As Label
    Friend WithEvents lblCodigo As Label
    Friend WithEvents lblEditando As Label
    Friend WithEvents StatusStrip1 As StatusStrip
    Friend WithEvents lblTotal As General.Controles.LabelFormato
    Friend WithEvents Label7 As Label
    Friend WithEvents pnlMensaje As Panel
    Friend WithEvents btnCerrar As Button
    Friend WithEvents txtDescripcion As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents labelSubtotalPercepciones As General.Controles.LabelFormato
    Friend WithEvents labelSubtotalDeducciones As General.Controles.LabelFormato
    Friend WithEvents labelSubtotalRetenciones As General.Controles.LabelFormato
    Friend WithEvents labelSubtotalGastos As General.Controles.LabelFormato
    Friend WithEvents Label8 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents labelTotalAPagar As General.Controles.LabelFormato
    Friend WithEvents labelTotalContable As General.Controles.LabelFormato
End Class
End Namespace
