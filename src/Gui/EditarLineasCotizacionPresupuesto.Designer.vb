Namespace Gui
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EditarLineasCotizacionPresupuesto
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
        Me.pnlEdicion = New System.Windows.Forms.Panel()
        Me.lblRubro = New System.Windows.Forms.Label()
        Me.cbbRubro = New System.Windows.Forms.ComboBox()
        Me.chkAbierto = New System.Windows.Forms.CheckBox()
        Me.lblNombre = New System.Windows.Forms.Label()
        Me.cbbItem = New System.Windows.Forms.ComboBox()
        Me.txtDescripcion = New System.Windows.Forms.TextBox()
        Me.lblCantidad = New System.Windows.Forms.Label()
        Me.txtCantidad = New DORSANIA.General.Controles.TextBoxDecimal()
        Me.lblCosto = New System.Windows.Forms.Label()
        Me.txtCosto = New DORSANIA.General.Controles.TextBoxDecimal()
        Me.btnGuardar = New System.Windows.Forms.Button()
        Me.dgvLineas = New System.Windows.Forms.DataGridView()
        Me.pnlPie = New System.Windows.Forms.Panel()
        Me.lblTotalTexto = New System.Windows.Forms.Label()
        Me.lblTotal = New System.Windows.Forms.Label()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.pnlEdicion.SuspendLayout()
        CType(Me.dgvLineas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlPie.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlEdicion
        '
        Me.pnlEdicion.Controls.Add(Me.lblRubro)
        Me.pnlEdicion.Controls.Add(Me.cbbRubro)
        Me.pnlEdicion.Controls.Add(Me.chkAbierto)
        Me.pnlEdicion.Controls.Add(Me.lblNombre)
        Me.pnlEdicion.Controls.Add(Me.cbbItem)
        Me.pnlEdicion.Controls.Add(Me.txtDescripcion)
        Me.pnlEdicion.Controls.Add(Me.lblCantidad)
        Me.pnlEdicion.Controls.Add(Me.txtCantidad)
        Me.pnlEdicion.Controls.Add(Me.lblCosto)
        Me.pnlEdicion.Controls.Add(Me.txtCosto)
        Me.pnlEdicion.Controls.Add(Me.btnGuardar)
        Me.pnlEdicion.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlEdicion.Location = New System.Drawing.Point(0, 0)
        Me.pnlEdicion.Name = "pnlEdicion"
        Me.pnlEdicion.Size = New System.Drawing.Size(760, 52)
        Me.pnlEdicion.TabIndex = 0
        '
        'lblRubro
        '
        Me.lblRubro.AutoSize = True
        Me.lblRubro.Location = New System.Drawing.Point(8, 6)
        Me.lblRubro.Name = "lblRubro"
        Me.lblRubro.Text = "Rubro"
        '
        'cbbRubro
        '
        Me.cbbRubro.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbRubro.Location = New System.Drawing.Point(8, 22)
        Me.cbbRubro.Name = "cbbRubro"
        Me.cbbRubro.Size = New System.Drawing.Size(130, 21)
        Me.cbbRubro.TabIndex = 0
        '
        'chkAbierto
        '
        Me.chkAbierto.AutoSize = True
        Me.chkAbierto.Location = New System.Drawing.Point(146, 4)
        Me.chkAbierto.Name = "chkAbierto"
        Me.chkAbierto.TabIndex = 1
        Me.chkAbierto.Text = "Abierto"
        '
        'lblNombre
        '
        Me.lblNombre.AutoSize = True
        Me.lblNombre.Location = New System.Drawing.Point(220, 6)
        Me.lblNombre.Name = "lblNombre"
        Me.lblNombre.Text = "Nombre"
        '
        'cbbItem
        '
        Me.cbbItem.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbbItem.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbbItem.Location = New System.Drawing.Point(146, 22)
        Me.cbbItem.Name = "cbbItem"
        Me.cbbItem.Size = New System.Drawing.Size(300, 21)
        Me.cbbItem.TabIndex = 2
        '
        'txtDescripcion
        '
        Me.txtDescripcion.Location = New System.Drawing.Point(146, 22)
        Me.txtDescripcion.Name = "txtDescripcion"
        Me.txtDescripcion.Size = New System.Drawing.Size(300, 20)
        Me.txtDescripcion.TabIndex = 3
        Me.txtDescripcion.Visible = False
        '
        'lblCantidad
        '
        Me.lblCantidad.AutoSize = True
        Me.lblCantidad.Location = New System.Drawing.Point(454, 6)
        Me.lblCantidad.Name = "lblCantidad"
        Me.lblCantidad.Text = "Cantidad"
        '
        'txtCantidad
        '
        Me.txtCantidad.Location = New System.Drawing.Point(454, 22)
        Me.txtCantidad.Name = "txtCantidad"
        Me.txtCantidad.Size = New System.Drawing.Size(80, 20)
        Me.txtCantidad.TabIndex = 4
        Me.txtCantidad.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblCosto
        '
        Me.lblCosto.AutoSize = True
        Me.lblCosto.Location = New System.Drawing.Point(542, 6)
        Me.lblCosto.Name = "lblCosto"
        Me.lblCosto.Text = "Costo Unitario"
        '
        'txtCosto
        '
        Me.txtCosto.Location = New System.Drawing.Point(542, 22)
        Me.txtCosto.Name = "txtCosto"
        Me.txtCosto.Size = New System.Drawing.Size(100, 20)
        Me.txtCosto.TabIndex = 5
        Me.txtCosto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'btnGuardar
        '
        Me.btnGuardar.Location = New System.Drawing.Point(650, 20)
        Me.btnGuardar.Name = "btnGuardar"
        Me.btnGuardar.Size = New System.Drawing.Size(100, 24)
        Me.btnGuardar.TabIndex = 6
        Me.btnGuardar.Text = "Agregar"
        Me.btnGuardar.UseVisualStyleBackColor = True
        '
        'dgvLineas
        '
        Me.dgvLineas.AllowUserToAddRows = False
        Me.dgvLineas.AllowUserToDeleteRows = False
        Me.dgvLineas.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgvLineas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvLineas.Location = New System.Drawing.Point(0, 52)
        Me.dgvLineas.Name = "dgvLineas"
        Me.dgvLineas.ReadOnly = True
        Me.dgvLineas.RowHeadersVisible = False
        Me.dgvLineas.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvLineas.Size = New System.Drawing.Size(760, 368)
        Me.dgvLineas.TabIndex = 1
        '
        'pnlPie
        '
        Me.pnlPie.Controls.Add(Me.lblTotalTexto)
        Me.pnlPie.Controls.Add(Me.lblTotal)
        Me.pnlPie.Controls.Add(Me.btnCerrar)
        Me.pnlPie.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlPie.Location = New System.Drawing.Point(0, 420)
        Me.pnlPie.Name = "pnlPie"
        Me.pnlPie.Size = New System.Drawing.Size(760, 40)
        Me.pnlPie.TabIndex = 2
        '
        'lblTotalTexto
        '
        Me.lblTotalTexto.AutoSize = True
        Me.lblTotalTexto.Location = New System.Drawing.Point(8, 12)
        Me.lblTotalTexto.Name = "lblTotalTexto"
        Me.lblTotalTexto.Text = "Total del presupuesto:"
        '
        'lblTotal
        '
        Me.lblTotal.Location = New System.Drawing.Point(140, 12)
        Me.lblTotal.Name = "lblTotal"
        Me.lblTotal.Size = New System.Drawing.Size(120, 16)
        Me.lblTotal.Text = "0.00"
        '
        'btnCerrar
        '
        Me.btnCerrar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCerrar.Location = New System.Drawing.Point(650, 8)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(100, 24)
        Me.btnCerrar.TabIndex = 0
        Me.btnCerrar.Text = "Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'EditarLineasCotizacionPresupuesto
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(760, 460)
        Me.Controls.Add(Me.dgvLineas)
        Me.Controls.Add(Me.pnlPie)
        Me.Controls.Add(Me.pnlEdicion)
        Me.KeyPreview = True
        Me.Name = "EditarLineasCotizacionPresupuesto"
        Me.Text = "Presupuesto de la cotización"
        Me.pnlEdicion.ResumeLayout(False)
        Me.pnlEdicion.PerformLayout()
        CType(Me.dgvLineas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlPie.ResumeLayout(False)
        Me.pnlPie.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlEdicion As System.Windows.Forms.Panel
    Friend WithEvents lblRubro As System.Windows.Forms.Label
    Friend WithEvents cbbRubro As System.Windows.Forms.ComboBox
    Friend WithEvents chkAbierto As System.Windows.Forms.CheckBox
    Friend WithEvents lblNombre As System.Windows.Forms.Label
    Friend WithEvents cbbItem As System.Windows.Forms.ComboBox
    Friend WithEvents txtDescripcion As System.Windows.Forms.TextBox
    Friend WithEvents lblCantidad As System.Windows.Forms.Label
    Friend WithEvents txtCantidad As DORSANIA.General.Controles.TextBoxDecimal
    Friend WithEvents lblCosto As System.Windows.Forms.Label
    Friend WithEvents txtCosto As DORSANIA.General.Controles.TextBoxDecimal
    Friend WithEvents btnGuardar As System.Windows.Forms.Button
    Friend WithEvents dgvLineas As System.Windows.Forms.DataGridView
    Friend WithEvents pnlPie As System.Windows.Forms.Panel
    Friend WithEvents lblTotalTexto As System.Windows.Forms.Label
    Friend WithEvents lblTotal As System.Windows.Forms.Label
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
End Class
End Namespace
