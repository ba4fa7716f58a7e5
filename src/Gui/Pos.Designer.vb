Namespace Gui
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Pos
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
        Me.pnlEncabezado = New System.Windows.Forms.Panel()
        Me.lblSerie = New System.Windows.Forms.Label()
        Me.cbbSerie = New System.Windows.Forms.ComboBox()
        Me.lblNit = New System.Windows.Forms.Label()
        Me.txtNit = New System.Windows.Forms.TextBox()
        Me.lblNombre = New System.Windows.Forms.Label()
        Me.txtNombre = New System.Windows.Forms.TextBox()
        Me.lblCodigo = New System.Windows.Forms.Label()
        Me.txtCodigo = New System.Windows.Forms.TextBox()
        Me.dgvLineas = New System.Windows.Forms.DataGridView()
        Me.pnlPie = New System.Windows.Forms.Panel()
        Me.lblTotalTexto = New System.Windows.Forms.Label()
        Me.lblTotal = New System.Windows.Forms.Label()
        Me.lblEfectivo = New System.Windows.Forms.Label()
        Me.txtEfectivo = New DORSANIA.General.Controles.TextBoxDecimal()
        Me.lblVueltoTexto = New System.Windows.Forms.Label()
        Me.lblVuelto = New System.Windows.Forms.Label()
        Me.btnCobrar = New System.Windows.Forms.Button()
        Me.lblUltima = New System.Windows.Forms.Label()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.pnlEncabezado.SuspendLayout()
        CType(Me.dgvLineas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlPie.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlEncabezado
        '
        Me.pnlEncabezado.Controls.Add(Me.lblSerie)
        Me.pnlEncabezado.Controls.Add(Me.cbbSerie)
        Me.pnlEncabezado.Controls.Add(Me.lblNit)
        Me.pnlEncabezado.Controls.Add(Me.txtNit)
        Me.pnlEncabezado.Controls.Add(Me.lblNombre)
        Me.pnlEncabezado.Controls.Add(Me.txtNombre)
        Me.pnlEncabezado.Controls.Add(Me.lblCodigo)
        Me.pnlEncabezado.Controls.Add(Me.txtCodigo)
        Me.pnlEncabezado.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlEncabezado.Location = New System.Drawing.Point(0, 0)
        Me.pnlEncabezado.Name = "pnlEncabezado"
        Me.pnlEncabezado.Size = New System.Drawing.Size(700, 90)
        Me.pnlEncabezado.TabIndex = 0
        '
        'lblSerie
        '
        Me.lblSerie.AutoSize = True
        Me.lblSerie.Location = New System.Drawing.Point(8, 10)
        Me.lblSerie.Name = "lblSerie"
        Me.lblSerie.Text = "Serie:"
        '
        'cbbSerie
        '
        Me.cbbSerie.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbSerie.Location = New System.Drawing.Point(70, 6)
        Me.cbbSerie.Name = "cbbSerie"
        Me.cbbSerie.Size = New System.Drawing.Size(100, 21)
        Me.cbbSerie.TabIndex = 0
        '
        'lblNit
        '
        Me.lblNit.AutoSize = True
        Me.lblNit.Location = New System.Drawing.Point(180, 10)
        Me.lblNit.Name = "lblNit"
        Me.lblNit.Text = "NIT:"
        '
        'txtNit
        '
        Me.txtNit.Location = New System.Drawing.Point(215, 6)
        Me.txtNit.Name = "txtNit"
        Me.txtNit.Size = New System.Drawing.Size(100, 20)
        Me.txtNit.TabIndex = 1
        '
        'lblNombre
        '
        Me.lblNombre.AutoSize = True
        Me.lblNombre.Location = New System.Drawing.Point(325, 10)
        Me.lblNombre.Name = "lblNombre"
        Me.lblNombre.Text = "Nombre:"
        '
        'txtNombre
        '
        Me.txtNombre.Location = New System.Drawing.Point(380, 6)
        Me.txtNombre.Name = "txtNombre"
        Me.txtNombre.Size = New System.Drawing.Size(310, 20)
        Me.txtNombre.TabIndex = 2
        '
        'lblCodigo
        '
        Me.lblCodigo.AutoSize = True
        Me.lblCodigo.Location = New System.Drawing.Point(8, 50)
        Me.lblCodigo.Name = "lblCodigo"
        Me.lblCodigo.Text = "Código:"
        '
        'txtCodigo
        '
        Me.txtCodigo.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!)
        Me.txtCodigo.Location = New System.Drawing.Point(70, 42)
        Me.txtCodigo.Name = "txtCodigo"
        Me.txtCodigo.Size = New System.Drawing.Size(300, 29)
        Me.txtCodigo.TabIndex = 3
        '
        'dgvLineas
        '
        Me.dgvLineas.AllowUserToAddRows = False
        Me.dgvLineas.AllowUserToDeleteRows = False
        Me.dgvLineas.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgvLineas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvLineas.Location = New System.Drawing.Point(0, 90)
        Me.dgvLineas.MultiSelect = False
        Me.dgvLineas.Name = "dgvLineas"
        Me.dgvLineas.ReadOnly = True
        Me.dgvLineas.RowHeadersVisible = False
        Me.dgvLineas.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvLineas.Size = New System.Drawing.Size(700, 320)
        Me.dgvLineas.TabIndex = 1
        '
        'pnlPie
        '
        Me.pnlPie.Controls.Add(Me.lblTotalTexto)
        Me.pnlPie.Controls.Add(Me.lblTotal)
        Me.pnlPie.Controls.Add(Me.lblEfectivo)
        Me.pnlPie.Controls.Add(Me.txtEfectivo)
        Me.pnlPie.Controls.Add(Me.lblVueltoTexto)
        Me.pnlPie.Controls.Add(Me.lblVuelto)
        Me.pnlPie.Controls.Add(Me.btnCobrar)
        Me.pnlPie.Controls.Add(Me.lblUltima)
        Me.pnlPie.Controls.Add(Me.btnCerrar)
        Me.pnlPie.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlPie.Location = New System.Drawing.Point(0, 410)
        Me.pnlPie.Name = "pnlPie"
        Me.pnlPie.Size = New System.Drawing.Size(700, 90)
        Me.pnlPie.TabIndex = 2
        '
        'lblTotalTexto
        '
        Me.lblTotalTexto.AutoSize = True
        Me.lblTotalTexto.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!)
        Me.lblTotalTexto.Location = New System.Drawing.Point(8, 10)
        Me.lblTotalTexto.Name = "lblTotalTexto"
        Me.lblTotalTexto.Text = "Total:"
        '
        'lblTotal
        '
        Me.lblTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!)
        Me.lblTotal.Location = New System.Drawing.Point(110, 10)
        Me.lblTotal.Name = "lblTotal"
        Me.lblTotal.Size = New System.Drawing.Size(150, 24)
        Me.lblTotal.Text = "0.00"
        '
        'lblEfectivo
        '
        Me.lblEfectivo.AutoSize = True
        Me.lblEfectivo.Location = New System.Drawing.Point(8, 54)
        Me.lblEfectivo.Name = "lblEfectivo"
        Me.lblEfectivo.Text = "Efectivo recibido:"
        '
        'txtEfectivo
        '
        Me.txtEfectivo.Location = New System.Drawing.Point(110, 50)
        Me.txtEfectivo.Name = "txtEfectivo"
        Me.txtEfectivo.Size = New System.Drawing.Size(120, 20)
        Me.txtEfectivo.TabIndex = 0
        Me.txtEfectivo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblVueltoTexto
        '
        Me.lblVueltoTexto.AutoSize = True
        Me.lblVueltoTexto.Location = New System.Drawing.Point(250, 54)
        Me.lblVueltoTexto.Name = "lblVueltoTexto"
        Me.lblVueltoTexto.Text = "Vuelto:"
        '
        'lblVuelto
        '
        Me.lblVuelto.Location = New System.Drawing.Point(300, 54)
        Me.lblVuelto.Name = "lblVuelto"
        Me.lblVuelto.Size = New System.Drawing.Size(120, 16)
        Me.lblVuelto.Text = "0.00"
        '
        'lblUltima
        '
        Me.lblUltima.AutoSize = True
        Me.lblUltima.Location = New System.Drawing.Point(300, 14)
        Me.lblUltima.Name = "lblUltima"
        '
        'btnCobrar
        '
        Me.btnCobrar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCobrar.Location = New System.Drawing.Point(470, 44)
        Me.btnCobrar.Name = "btnCobrar"
        Me.btnCobrar.Size = New System.Drawing.Size(110, 32)
        Me.btnCobrar.TabIndex = 1
        Me.btnCobrar.Text = "Cobrar (F12)"
        Me.btnCobrar.UseVisualStyleBackColor = True
        '
        'btnCerrar
        '
        Me.btnCerrar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCerrar.Location = New System.Drawing.Point(588, 44)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(100, 32)
        Me.btnCerrar.TabIndex = 2
        Me.btnCerrar.Text = "Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'Pos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(700, 500)
        Me.Controls.Add(Me.dgvLineas)
        Me.Controls.Add(Me.pnlPie)
        Me.Controls.Add(Me.pnlEncabezado)
        Me.KeyPreview = True
        Me.Name = "Pos"
        Me.Text = "Punto de venta"
        Me.pnlEncabezado.ResumeLayout(False)
        Me.pnlEncabezado.PerformLayout()
        CType(Me.dgvLineas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlPie.ResumeLayout(False)
        Me.pnlPie.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlEncabezado As System.Windows.Forms.Panel
    Friend WithEvents lblSerie As System.Windows.Forms.Label
    Friend WithEvents cbbSerie As System.Windows.Forms.ComboBox
    Friend WithEvents lblNit As System.Windows.Forms.Label
    Friend WithEvents txtNit As System.Windows.Forms.TextBox
    Friend WithEvents lblNombre As System.Windows.Forms.Label
    Friend WithEvents txtNombre As System.Windows.Forms.TextBox
    Friend WithEvents lblCodigo As System.Windows.Forms.Label
    Friend WithEvents txtCodigo As System.Windows.Forms.TextBox
    Friend WithEvents dgvLineas As System.Windows.Forms.DataGridView
    Friend WithEvents pnlPie As System.Windows.Forms.Panel
    Friend WithEvents lblTotalTexto As System.Windows.Forms.Label
    Friend WithEvents lblTotal As System.Windows.Forms.Label
    Friend WithEvents lblEfectivo As System.Windows.Forms.Label
    Friend WithEvents txtEfectivo As DORSANIA.General.Controles.TextBoxDecimal
    Friend WithEvents lblVueltoTexto As System.Windows.Forms.Label
    Friend WithEvents lblVuelto As System.Windows.Forms.Label
    Friend WithEvents btnCobrar As System.Windows.Forms.Button
    Friend WithEvents lblUltima As System.Windows.Forms.Label
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
End Class
End Namespace
