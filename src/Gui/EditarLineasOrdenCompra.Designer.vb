Namespace Gui
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EditarLineasOrdenCompra
    Inherits Form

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
        Me.btnGuardar = New System.Windows.Forms.Button()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.dgvLineas = New System.Windows.Forms.DataGridView()
        Me.pnlMensaje = New System.Windows.Forms.Panel()
        Me.btnImportarCotizacion = New System.Windows.Forms.Button()
        Me.btnImportarExcel = New System.Windows.Forms.Button()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.pnlTop = New System.Windows.Forms.Panel()
        Me.chkAbierto = New System.Windows.Forms.CheckBox()
        Me.txtDescripcion = New System.Windows.Forms.TextBox()
        Me.txtSubtotal = New DORSANIA.General.Controles.TextBoxDecimal()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtCantidad = New DORSANIA.General.Controles.TextBoxDecimal()
        Me.lblTotal = New DORSANIA.General.Controles.LabelFormato()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lblEditando = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblNombre = New System.Windows.Forms.Label()
        Me.lblCodigo = New System.Windows.Forms.Label()
        Me.txtPrecio = New DORSANIA.General.Controles.TextBoxDecimal()
        Me.cbbNombre = New System.Windows.Forms.ComboBox()
        Me.cbbCodigo = New System.Windows.Forms.ComboBox()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ReportManager1 = New PerpetuumSoft.Reporting.Components.ReportManager(Me.components)
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.dgvLineas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlMensaje.SuspendLayout()
        Me.pnlTop.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnGuardar
        '
        Me.btnGuardar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnGuardar.Location = New System.Drawing.Point(723, 65)
        Me.btnGuardar.Name = "btnGuardar"
        Me.btnGuardar.Size = New System.Drawing.Size(62, 23)
        Me.btnGuardar.TabIndex = 6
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
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 73.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(797, 537)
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
        Me.dgvLineas.Location = New System.Drawing.Point(3, 103)
        Me.dgvLineas.Name = "dgvLineas"
        Me.dgvLineas.ReadOnly = True
        Me.dgvLineas.RowHeadersVisible = False
        Me.dgvLineas.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvLineas.Size = New System.Drawing.Size(791, 358)
        Me.dgvLineas.StandardTab = True
        Me.dgvLineas.TabIndex = 1
        Me.dgvLineas.TabStop = False
        '
        'pnlMensaje
        '
        Me.pnlMensaje.Controls.Add(Me.btnImportarCotizacion)
        Me.pnlMensaje.Controls.Add(Me.btnImportarExcel)
        Me.pnlMensaje.Controls.Add(Me.btnCerrar)
        Me.pnlMensaje.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMensaje.Location = New System.Drawing.Point(3, 467)
        Me.pnlMensaje.Name = "pnlMensaje"
        Me.pnlMensaje.Size = New System.Drawing.Size(791, 67)
        Me.pnlMensaje.TabIndex = 2
        '
        'btnImportarCotizacion
        '
        Me.btnImportarCotizacion.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnImportarCotizacion.Location = New System.Drawing.Point(391, 18)
        Me.btnImportarCotizacion.Name = "btnImportarCotizacion"
        Me.btnImportarCotizacion.Size = New System.Drawing.Size(154, 35)
        Me.btnImportarCotizacion.TabIndex = 3
        Me.btnImportarCotizacion.Text = "Importar Detalle Cotización"
        Me.btnImportarCotizacion.UseVisualStyleBackColor = True
        '
        'btnImportarExcel
        '
        Me.btnImportarExcel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnImportarExcel.Location = New System.Drawing.Point(551, 18)
        Me.btnImportarExcel.Name = "btnImportarExcel"
        Me.btnImportarExcel.Size = New System.Drawing.Size(135, 35)
        Me.btnImportarExcel.TabIndex = 2
        Me.btnImportarExcel.Text = "Importar Excel"
        Me.btnImportarExcel.UseVisualStyleBackColor = True
        '
        'btnCerrar
        '
        Me.btnCerrar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCerrar.Location = New System.Drawing.Point(692, 18)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(90, 35)
        Me.btnCerrar.TabIndex = 1
        Me.btnCerrar.Text = "Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'pnlTop
        '
        Me.pnlTop.Controls.Add(Me.chkAbierto)
        Me.pnlTop.Controls.Add(Me.txtDescripcion)
        Me.pnlTop.Controls.Add(Me.txtSubtotal)
        Me.pnlTop.Controls.Add(Me.Label3)
        Me.pnlTop.Controls.Add(Me.txtCantidad)
        Me.pnlTop.Controls.Add(Me.lblTotal)
        Me.pnlTop.Controls.Add(Me.Label7)
        Me.pnlTop.Controls.Add(Me.lblEditando)
        Me.pnlTop.Controls.Add(Me.Label5)
        Me.pnlTop.Controls.Add(Me.Label4)
        Me.pnlTop.Controls.Add(Me.lblNombre)
        Me.pnlTop.Controls.Add(Me.lblCodigo)
        Me.pnlTop.Controls.Add(Me.btnGuardar)
        Me.pnlTop.Controls.Add(Me.txtPrecio)
        Me.pnlTop.Controls.Add(Me.cbbNombre)
        Me.pnlTop.Controls.Add(Me.cbbCodigo)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTop.Location = New System.Drawing.Point(3, 3)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(791, 94)
        Me.pnlTop.TabIndex = 0
        '
        'chkAbierto
        '
        Me.chkAbierto.AutoSize = True
        Me.chkAbierto.Location = New System.Drawing.Point(8, 21)
        Me.chkAbierto.Name = "chkAbierto"
        Me.chkAbierto.Size = New System.Drawing.Size(59, 17)
        Me.chkAbierto.TabIndex = 142
        Me.chkAbierto.TabStop = False
        Me.chkAbierto.Text = "&Abierto"
        Me.chkAbierto.UseVisualStyleBackColor = True
        '
        'txtDescripcion
        '
        Me.txtDescripcion.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDescripcion.Location = New System.Drawing.Point(60, 67)
        Me.txtDescripcion.MaxLength = 32000
        Me.txtDescripcion.Multiline = True
        Me.txtDescripcion.Name = "txtDescripcion"
        Me.txtDescripcion.Size = New System.Drawing.Size(503, 51)
        Me.txtDescripcion.TabIndex = 3
        Me.txtDescripcion.Visible = False
        '
        'txtSubtotal
        '
        Me.txtSubtotal.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSubtotal.decimales = 2
        Me.txtSubtotal.Formato = "g"
        Me.txtSubtotal.Location = New System.Drawing.Point(646, 67)
        Me.txtSubtotal.Minimo = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtSubtotal.Name = "txtSubtotal"
        Me.txtSubtotal.Size = New System.Drawing.Size(71, 20)
        Me.txtSubtotal.TabIndex = 5
        Me.txtSubtotal.Text = "Q0.00"
        Me.txtSubtotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(5, 51)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(49, 13)
        Me.Label3.TabIndex = 141
        Me.Label3.Text = "Cantidad"
        '
        'txtCantidad
        '
        Me.txtCantidad.decimales = 2
        Me.txtCantidad.Formato = "g"
        Me.txtCantidad.Location = New System.Drawing.Point(8, 67)
        Me.txtCantidad.MaxLength = 50
        Me.txtCantidad.Minimo = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.txtCantidad.Name = "txtCantidad"
        Me.txtCantidad.Size = New System.Drawing.Size(46, 20)
        Me.txtCantidad.TabIndex = 0
        Me.txtCantidad.Text = "1"
        Me.txtCantidad.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblTotal
        '
        Me.lblTotal.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotal.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblTotal.Location = New System.Drawing.Point(559, 12)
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
        Me.Label7.Location = New System.Drawing.Point(498, 12)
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
        Me.lblEditando.Location = New System.Drawing.Point(162, 18)
        Me.lblEditando.Name = "lblEditando"
        Me.lblEditando.Size = New System.Drawing.Size(321, 16)
        Me.lblEditando.TabIndex = 11
        Me.lblEditando.Text = "Editando Línea (presione ESC para cancelar)"
        Me.lblEditando.Visible = False
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(643, 51)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(46, 13)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "Subtotal"
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(566, 51)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(76, 13)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "Precio Unitario"
        '
        'lblNombre
        '
        Me.lblNombre.AutoSize = True
        Me.lblNombre.Location = New System.Drawing.Point(229, 51)
        Me.lblNombre.Name = "lblNombre"
        Me.lblNombre.Size = New System.Drawing.Size(44, 13)
        Me.lblNombre.TabIndex = 7
        Me.lblNombre.Text = "Nombre"
        '
        'lblCodigo
        '
        Me.lblCodigo.AutoSize = True
        Me.lblCodigo.Location = New System.Drawing.Point(63, 51)
        Me.lblCodigo.Name = "lblCodigo"
        Me.lblCodigo.Size = New System.Drawing.Size(40, 13)
        Me.lblCodigo.TabIndex = 6
        Me.lblCodigo.Text = "Código"
        '
        'txtPrecio
        '
        Me.txtPrecio.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPrecio.decimales = 2
        Me.txtPrecio.Formato = "g"
        Me.txtPrecio.Location = New System.Drawing.Point(569, 67)
        Me.txtPrecio.Minimo = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtPrecio.Name = "txtPrecio"
        Me.txtPrecio.Size = New System.Drawing.Size(71, 20)
        Me.txtPrecio.TabIndex = 4
        Me.txtPrecio.Text = "Q0.00"
        Me.txtPrecio.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cbbNombre
        '
        Me.cbbNombre.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbbNombre.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbbNombre.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbbNombre.Location = New System.Drawing.Point(229, 67)
        Me.cbbNombre.Name = "cbbNombre"
        Me.cbbNombre.Size = New System.Drawing.Size(334, 21)
        Me.cbbNombre.TabIndex = 2
        '
        'cbbCodigo
        '
        Me.cbbCodigo.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbbCodigo.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbbCodigo.DropDownHeight = 130
        Me.cbbCodigo.DropDownWidth = 200
        Me.cbbCodigo.IntegralHeight = False
        Me.cbbCodigo.Location = New System.Drawing.Point(60, 67)
        Me.cbbCodigo.MaxDropDownItems = 10
        Me.cbbCodigo.Name = "cbbCodigo"
        Me.cbbCodigo.Size = New System.Drawing.Size(163, 21)
        Me.cbbCodigo.TabIndex = 1
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 537)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(797, 22)
        Me.StatusStrip1.TabIndex = 1
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ReportManager1
        '
        Me.ReportManager1.DataSources = New PerpetuumSoft.Reporting.Components.ObjectPointerCollection(New String(-1) {}, New Object(-1) {})
        Me.ReportManager1.OwnerForm = Me
        '
        'EditarLineasOrdenCompra
        '
        Me.AcceptButton = Me.btnGuardar
        Me.ClientSize = New System.Drawing.Size(797, 559)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.KeyPreview = True
        Me.Name = "EditarLineasOrdenCompra"
        Me.Text = "EditarLineasVenta"
        Me.TableLayoutPanel1.ResumeLayout(False)
        CType(Me.dgvLineas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlMensaje.ResumeLayout(False)
        Me.pnlTop.ResumeLayout(False)
        Me.pnlTop.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As Windows.Forms.TableLayoutPanel
    Friend WithEvents dgvLineas As Windows.Forms.DataGridView
    Friend WithEvents pnlTop As Windows.Forms.Panel
    Friend WithEvents cbbNombre As Windows.Forms.ComboBox
    Friend WithEvents cbbCodigo As Windows.Forms.ComboBox
    Friend WithEvents txtPrecio As General.Controles.TextBoxDecimal
    Friend WithEvents btnGuardar As Windows.Forms.Button
    Friend WithEvents Label5 As Windows.Forms.Label
    Friend WithEvents Label4 As Windows.Forms.Label
    Friend WithEvents lblNombre As Windows.Forms.Label
    Friend WithEvents lblCodigo As Windows.Forms.Label
    Friend WithEvents lblEditando As Windows.Forms.Label
    Friend WithEvents StatusStrip1 As Windows.Forms.StatusStrip
    Friend WithEvents lblTotal As General.Controles.LabelFormato
    Friend WithEvents Label7 As Windows.Forms.Label
    Friend WithEvents pnlMensaje As Windows.Forms.Panel
    Friend WithEvents Label3 As Windows.Forms.Label
    Friend WithEvents txtCantidad As General.Controles.TextBoxDecimal
    Friend WithEvents txtSubtotal As General.Controles.TextBoxDecimal
    Friend WithEvents btnCerrar As Windows.Forms.Button
    Friend WithEvents ReportManager1 As PerpetuumSoft.Reporting.Components.ReportManager
    Friend WithEvents btnImportarCotizacion As Windows.Forms.Button
    Friend WithEvents btnImportarExcel As Windows.Forms.Button
    Friend WithEvents chkAbierto As Windows.Forms.CheckBox
    Friend WithEvents txtDescripcion As Windows.Forms.TextBox
End Class
End Namespace
