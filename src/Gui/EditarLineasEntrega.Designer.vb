Namespace Gui
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EditarLineasEntrega
	Inherits System.Windows.Forms.Form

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
		Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
		Me.dgvLineas = New System.Windows.Forms.DataGridView()
		Me.pnlTop = New System.Windows.Forms.Panel()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.txtCantidad = New DORSANIA.General.Controles.TextBoxDecimal()
		Me.lblEditando = New System.Windows.Forms.Label()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.btnGuardar = New System.Windows.Forms.Button()
		Me.cbbNombre = New System.Windows.Forms.ComboBox()
		Me.cbbCodigo = New System.Windows.Forms.ComboBox()
		Me.pnlBottom = New System.Windows.Forms.Panel()
		Me.btnImprimir = New System.Windows.Forms.Button()
		Me.btnCerrar = New System.Windows.Forms.Button()
		Me.ReportManager1 = New PerpetuumSoft.Reporting.Components.ReportManager(Me.components)
		Me.TableLayoutPanel1.SuspendLayout()
		CType(Me.dgvLineas, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.pnlTop.SuspendLayout()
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
		Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 110.0!))
		Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
		Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 69.0!))
		Me.TableLayoutPanel1.Size = New System.Drawing.Size(787, 533)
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
		Me.dgvLineas.Location = New System.Drawing.Point(3, 113)
		Me.dgvLineas.Name = "dgvLineas"
		Me.dgvLineas.ReadOnly = True
		Me.dgvLineas.RowHeadersVisible = False
		Me.dgvLineas.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
		Me.dgvLineas.Size = New System.Drawing.Size(781, 348)
		Me.dgvLineas.TabIndex = 1
		'
		'pnlTop
		'
		Me.pnlTop.Controls.Add(Me.Label3)
		Me.pnlTop.Controls.Add(Me.txtCantidad)
		Me.pnlTop.Controls.Add(Me.lblEditando)
		Me.pnlTop.Controls.Add(Me.Label2)
		Me.pnlTop.Controls.Add(Me.Label1)
		Me.pnlTop.Controls.Add(Me.btnGuardar)
		Me.pnlTop.Controls.Add(Me.cbbNombre)
		Me.pnlTop.Controls.Add(Me.cbbCodigo)
		Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Fill
		Me.pnlTop.Location = New System.Drawing.Point(3, 3)
		Me.pnlTop.Name = "pnlTop"
		Me.pnlTop.Size = New System.Drawing.Size(781, 104)
		Me.pnlTop.TabIndex = 0
		'
		'Label3
		'
		Me.Label3.AutoSize = True
		Me.Label3.Location = New System.Drawing.Point(9, 54)
		Me.Label3.Name = "Label3"
		Me.Label3.Size = New System.Drawing.Size(52, 13)
		Me.Label3.TabIndex = 13
		Me.Label3.Text = "Cantidad:"
		'
		'txtCantidad
		'
		Me.txtCantidad.decimales = 2
		Me.txtCantidad.Formato = "g"
		Me.txtCantidad.Location = New System.Drawing.Point(9, 71)
		Me.txtCantidad.MaxLength = 5
		Me.txtCantidad.Minimo = New Decimal(New Integer() {1, 0, 0, 131072})
		Me.txtCantidad.Name = "txtCantidad"
		Me.txtCantidad.Size = New System.Drawing.Size(52, 20)
		Me.txtCantidad.TabIndex = 0
		Me.txtCantidad.Text = "1"
		Me.txtCantidad.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		'
		'lblEditando
		'
		Me.lblEditando.AutoSize = True
		Me.lblEditando.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblEditando.ForeColor = System.Drawing.Color.OrangeRed
		Me.lblEditando.Location = New System.Drawing.Point(9, 6)
		Me.lblEditando.Name = "lblEditando"
		Me.lblEditando.Size = New System.Drawing.Size(321, 16)
		Me.lblEditando.TabIndex = 11
		Me.lblEditando.Text = "Editando Línea (presione ESC para cancelar)"
		Me.lblEditando.Visible = False
		'
		'Label2
		'
		Me.Label2.AutoSize = True
		Me.Label2.Location = New System.Drawing.Point(274, 54)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(47, 13)
		Me.Label2.TabIndex = 7
		Me.Label2.Text = "Nombre:"
		'
		'Label1
		'
		Me.Label1.AutoSize = True
		Me.Label1.Location = New System.Drawing.Point(64, 54)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(43, 13)
		Me.Label1.TabIndex = 6
		Me.Label1.Text = "Código:"
		'
		'btnGuardar
		'
		Me.btnGuardar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.btnGuardar.Location = New System.Drawing.Point(697, 68)
		Me.btnGuardar.Name = "btnGuardar"
		Me.btnGuardar.Size = New System.Drawing.Size(75, 23)
		Me.btnGuardar.TabIndex = 3
		Me.btnGuardar.Text = "Agregar"
		Me.btnGuardar.UseVisualStyleBackColor = True
		'
		'cbbNombre
		'
		Me.cbbNombre.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cbbNombre.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
		Me.cbbNombre.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
		Me.cbbNombre.FormattingEnabled = True
		Me.cbbNombre.Location = New System.Drawing.Point(277, 70)
		Me.cbbNombre.Name = "cbbNombre"
		Me.cbbNombre.Size = New System.Drawing.Size(414, 21)
		Me.cbbNombre.TabIndex = 2
		'
		'cbbCodigo
		'
		Me.cbbCodigo.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
		Me.cbbCodigo.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
		Me.cbbCodigo.FormattingEnabled = True
		Me.cbbCodigo.Location = New System.Drawing.Point(67, 70)
		Me.cbbCodigo.Name = "cbbCodigo"
		Me.cbbCodigo.Size = New System.Drawing.Size(204, 21)
		Me.cbbCodigo.TabIndex = 1
		'
		'pnlBottom
		'
		Me.pnlBottom.Controls.Add(Me.btnImprimir)
		Me.pnlBottom.Controls.Add(Me.btnCerrar)
		Me.pnlBottom.Dock = System.Windows.Forms.DockStyle.Fill
		Me.pnlBottom.Location = New System.Drawing.Point(3, 467)
		Me.pnlBottom.Name = "pnlBottom"
		Me.pnlBottom.Size = New System.Drawing.Size(781, 63)
		Me.pnlBottom.TabIndex = 2
		'
		'btnImprimir
		'
		Me.btnImprimir.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.btnImprimir.Location = New System.Drawing.Point(541, 19)
		Me.btnImprimir.Name = "btnImprimir"
		Me.btnImprimir.Size = New System.Drawing.Size(120, 35)
		Me.btnImprimir.TabIndex = 6
		Me.btnImprimir.Text = "Imprimir Selección"
		Me.btnImprimir.UseVisualStyleBackColor = True
		'
		'btnCerrar
		'
		Me.btnCerrar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.btnCerrar.Location = New System.Drawing.Point(667, 22)
		Me.btnCerrar.Name = "btnCerrar"
		Me.btnCerrar.Size = New System.Drawing.Size(105, 32)
		Me.btnCerrar.TabIndex = 0
		Me.btnCerrar.Text = "Cerrar"
		Me.btnCerrar.UseVisualStyleBackColor = True
		'
		'ReportManager1
		'
		Me.ReportManager1.DataSources = New PerpetuumSoft.Reporting.Components.ObjectPointerCollection(New String(-1) {}, New Object(-1) {})
		Me.ReportManager1.OwnerForm = Me
		'
		'EditarLineasEntrega
		'
		Me.AcceptButton = Me.btnGuardar
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(787, 533)
		Me.Controls.Add(Me.TableLayoutPanel1)
		Me.KeyPreview = True
		Me.Name = "EditarLineasEntrega"
		Me.Text = "EditarLineasCompra"
		Me.TableLayoutPanel1.ResumeLayout(False)
		CType(Me.dgvLineas, System.ComponentModel.ISupportInitialize).EndInit()
		Me.pnlTop.ResumeLayout(False)
		Me.pnlTop.PerformLayout()
		Me.pnlBottom.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub

	Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
	Friend WithEvents dgvLineas As System.Windows.Forms.DataGridView
	Friend WithEvents pnlTop As System.Windows.Forms.Panel
	Friend WithEvents pnlBottom As System.Windows.Forms.Panel
	Friend WithEvents cbbNombre As System.Windows.Forms.ComboBox
	Friend WithEvents cbbCodigo As System.Windows.Forms.ComboBox
	Friend WithEvents btnGuardar As System.Windows.Forms.Button
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents lblEditando As System.Windows.Forms.Label
	Friend WithEvents Label3 As System.Windows.Forms.Label
	Friend WithEvents txtCantidad As DORSANIA.General.Controles.TextBoxDecimal
	Friend WithEvents btnCerrar As System.Windows.Forms.Button
	Friend WithEvents btnImprimir As System.Windows.Forms.Button
	Friend WithEvents ReportManager1 As PerpetuumSoft.Reporting.Components.ReportManager
End Class
End Namespace
