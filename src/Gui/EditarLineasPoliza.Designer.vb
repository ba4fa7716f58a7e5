Namespace Gui
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class EditarLineasPoliza
    Inherits System.Windows.Forms.Form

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
        Me.txtNotas = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtHaber = New DORSANIA.General.Controles.TextBoxDecimal()
        Me.lblEditando = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnGuardar = New System.Windows.Forms.Button()
        Me.txtDebe = New DORSANIA.General.Controles.TextBoxDecimal()
        Me.cbbNombre = New System.Windows.Forms.ComboBox()
        Me.cbbCodigo = New System.Windows.Forms.ComboBox()
        Me.lblTotal = New DORSANIA.General.Controles.LabelFormato()
        Me.LabelFormato1 = New DORSANIA.General.Controles.LabelFormato()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.btnImportarExcel = New System.Windows.Forms.Button()
        Me.lblDebe = New DORSANIA.General.Controles.LabelFormato()
        Me.lblHaber = New DORSANIA.General.Controles.LabelFormato()
        Me.LabelFormato2 = New DORSANIA.General.Controles.LabelFormato()
        Me.labelNotas = New DORSANIA.General.Controles.LabelFormato()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.EtiquetasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImprimirSelecciónToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImpriToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LabelFormato3 = New DORSANIA.General.Controles.LabelFormato()
        Me.lblMonto = New DORSANIA.General.Controles.LabelFormato()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.dgvLineas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTop.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.dgvLineas, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.pnlTop, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel1, 0, 2)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 3
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 153.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 126.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(732, 549)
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
        Me.dgvLineas.Location = New System.Drawing.Point(3, 156)
        Me.dgvLineas.Name = "dgvLineas"
        Me.dgvLineas.ReadOnly = True
        Me.dgvLineas.RowHeadersVisible = False
        Me.dgvLineas.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvLineas.Size = New System.Drawing.Size(726, 264)
        Me.dgvLineas.StandardTab = True
        Me.dgvLineas.TabIndex = 1
        Me.dgvLineas.TabStop = False
        '
        'pnlTop
        '
        Me.pnlTop.Controls.Add(Me.txtNotas)
        Me.pnlTop.Controls.Add(Me.Label3)
        Me.pnlTop.Controls.Add(Me.txtHaber)
        Me.pnlTop.Controls.Add(Me.lblEditando)
        Me.pnlTop.Controls.Add(Me.Label5)
        Me.pnlTop.Controls.Add(Me.Label4)
        Me.pnlTop.Controls.Add(Me.Label2)
        Me.pnlTop.Controls.Add(Me.Label1)
        Me.pnlTop.Controls.Add(Me.btnGuardar)
        Me.pnlTop.Controls.Add(Me.txtDebe)
        Me.pnlTop.Controls.Add(Me.cbbNombre)
        Me.pnlTop.Controls.Add(Me.cbbCodigo)
        Me.pnlTop.Controls.Add(Me.lblMonto)
        Me.pnlTop.Controls.Add(Me.LabelFormato3)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTop.Location = New System.Drawing.Point(3, 3)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(726, 147)
        Me.pnlTop.TabIndex = 0
        '
        'txtNotas
        '
        Me.txtNotas.Location = New System.Drawing.Point(9, 119)
        Me.txtNotas.Name = "txtNotas"
        Me.txtNotas.Size = New System.Drawing.Size(627, 20)
        Me.txtNotas.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(9, 103)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(38, 13)
        Me.Label3.TabIndex = 140
        Me.Label3.Text = "Notas:"
        '
        'txtHaber
        '
        Me.txtHaber.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtHaber.decimales = 2
        Me.txtHaber.Formato = "g"
        Me.txtHaber.Location = New System.Drawing.Point(554, 81)
        Me.txtHaber.Minimo = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtHaber.Name = "txtHaber"
        Me.txtHaber.Size = New System.Drawing.Size(82, 20)
        Me.txtHaber.TabIndex = 3
        Me.txtHaber.Text = "Q0.00"
        Me.txtHaber.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblEditando
        '
        Me.lblEditando.AutoSize = True
        Me.lblEditando.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEditando.ForeColor = System.Drawing.Color.OrangeRed
        Me.lblEditando.Location = New System.Drawing.Point(9, 20)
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
        Me.Label5.Location = New System.Drawing.Point(551, 65)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(39, 13)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "Haber:"
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(463, 65)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(36, 13)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "Debe:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(162, 63)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(47, 13)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Nombre:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 63)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(43, 13)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Código:"
        '
        'btnGuardar
        '
        Me.btnGuardar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnGuardar.Location = New System.Drawing.Point(642, 79)
        Me.btnGuardar.Name = "btnGuardar"
        Me.btnGuardar.Size = New System.Drawing.Size(75, 23)
        Me.btnGuardar.TabIndex = 4
        Me.btnGuardar.Text = "Agregar"
        Me.btnGuardar.UseVisualStyleBackColor = True
        '
        'txtDebe
        '
        Me.txtDebe.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDebe.decimales = 2
        Me.txtDebe.Formato = "g"
        Me.txtDebe.Location = New System.Drawing.Point(466, 81)
        Me.txtDebe.Minimo = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDebe.Name = "txtDebe"
        Me.txtDebe.Size = New System.Drawing.Size(82, 20)
        Me.txtDebe.TabIndex = 2
        Me.txtDebe.Text = "Q0.00"
        Me.txtDebe.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cbbNombre
        '
        Me.cbbNombre.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbbNombre.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbbNombre.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.cbbNombre.FormattingEnabled = True
        Me.cbbNombre.Location = New System.Drawing.Point(165, 79)
        Me.cbbNombre.Name = "cbbNombre"
        Me.cbbNombre.Size = New System.Drawing.Size(295, 21)
        Me.cbbNombre.TabIndex = 1
        '
        'cbbCodigo
        '
        Me.cbbCodigo.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbbCodigo.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.cbbCodigo.FormattingEnabled = True
        Me.cbbCodigo.Location = New System.Drawing.Point(9, 79)
        Me.cbbCodigo.Name = "cbbCodigo"
        Me.cbbCodigo.Size = New System.Drawing.Size(150, 21)
        Me.cbbCodigo.TabIndex = 0
        '
        'lblTotal
        '
        Me.lblTotal.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotal.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblTotal.Location = New System.Drawing.Point(603, 34)
        Me.lblTotal.Name = "lblTotal"
        Me.lblTotal.Size = New System.Drawing.Size(112, 24)
        Me.lblTotal.TabIndex = 138
        Me.lblTotal.Text = "Q 0.00"
        Me.lblTotal.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblTotal.UseCompatibleTextRendering = True
        '
        'LabelFormato1
        '
        Me.LabelFormato1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelFormato1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelFormato1.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LabelFormato1.Location = New System.Drawing.Point(365, 34)
        Me.LabelFormato1.Name = "LabelFormato1"
        Me.LabelFormato1.Size = New System.Drawing.Size(112, 24)
        Me.LabelFormato1.TabIndex = 139
        Me.LabelFormato1.Text = "Saldo:"
        Me.LabelFormato1.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.LabelFormato1.UseCompatibleTextRendering = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnCerrar)
        Me.Panel1.Controls.Add(Me.btnImportarExcel)
        Me.Panel1.Controls.Add(Me.lblDebe)
        Me.Panel1.Controls.Add(Me.lblHaber)
        Me.Panel1.Controls.Add(Me.LabelFormato2)
        Me.Panel1.Controls.Add(Me.labelNotas)
        Me.Panel1.Controls.Add(Me.lblTotal)
        Me.Panel1.Controls.Add(Me.LabelFormato1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(3, 426)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(726, 120)
        Me.Panel1.TabIndex = 2
        '
        'btnCerrar
        '
        Me.btnCerrar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCerrar.Location = New System.Drawing.Point(618, 68)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(99, 43)
        Me.btnCerrar.TabIndex = 143
        Me.btnCerrar.Text = "Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'btnImportarExcel
        '
        Me.btnImportarExcel.Location = New System.Drawing.Point(15, 68)
        Me.btnImportarExcel.Name = "btnImportarExcel"
        Me.btnImportarExcel.Size = New System.Drawing.Size(133, 43)
        Me.btnImportarExcel.TabIndex = 4
        Me.btnImportarExcel.Text = "&Importar desde Excel"
        Me.btnImportarExcel.UseVisualStyleBackColor = True
        '
        'lblDebe
        '
        Me.lblDebe.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDebe.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDebe.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblDebe.Location = New System.Drawing.Point(483, 11)
        Me.lblDebe.Name = "lblDebe"
        Me.lblDebe.Size = New System.Drawing.Size(111, 17)
        Me.lblDebe.TabIndex = 141
        Me.lblDebe.Text = "Q0.00"
        Me.lblDebe.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblDebe.UseCompatibleTextRendering = True
        '
        'lblHaber
        '
        Me.lblHaber.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblHaber.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHaber.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblHaber.Location = New System.Drawing.Point(603, 11)
        Me.lblHaber.Name = "lblHaber"
        Me.lblHaber.Size = New System.Drawing.Size(111, 17)
        Me.lblHaber.TabIndex = 140
        Me.lblHaber.Text = "Q0.00"
        Me.lblHaber.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblHaber.UseCompatibleTextRendering = True
        '
        'LabelFormato2
        '
        Me.LabelFormato2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelFormato2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelFormato2.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LabelFormato2.Location = New System.Drawing.Point(422, 11)
        Me.LabelFormato2.Name = "LabelFormato2"
        Me.LabelFormato2.Size = New System.Drawing.Size(55, 17)
        Me.LabelFormato2.TabIndex = 142
        Me.LabelFormato2.Text = "Totales:"
        Me.LabelFormato2.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.LabelFormato2.UseCompatibleTextRendering = True
        '
        'labelNotas
        '
        Me.labelNotas.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.labelNotas.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelNotas.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.labelNotas.Location = New System.Drawing.Point(12, 11)
        Me.labelNotas.Name = "labelNotas"
        Me.labelNotas.Size = New System.Drawing.Size(404, 36)
        Me.labelNotas.TabIndex = 144
        Me.labelNotas.Text = "< notas de la línea >"
        Me.labelNotas.UseCompatibleTextRendering = True
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EtiquetasToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.MenuStrip1.Size = New System.Drawing.Size(732, 24)
        Me.MenuStrip1.TabIndex = 1
        Me.MenuStrip1.Text = "MenuStrip1"
        Me.MenuStrip1.Visible = False
        '
        'EtiquetasToolStripMenuItem
        '
        Me.EtiquetasToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ImprimirSelecciónToolStripMenuItem, Me.ImpriToolStripMenuItem})
        Me.EtiquetasToolStripMenuItem.Name = "EtiquetasToolStripMenuItem"
        Me.EtiquetasToolStripMenuItem.Size = New System.Drawing.Size(73, 20)
        Me.EtiquetasToolStripMenuItem.Text = "Etiquetas"
        '
        'ImprimirSelecciónToolStripMenuItem
        '
        Me.ImprimirSelecciónToolStripMenuItem.Name = "ImprimirSelecciónToolStripMenuItem"
        Me.ImprimirSelecciónToolStripMenuItem.Size = New System.Drawing.Size(215, 22)
        Me.ImprimirSelecciónToolStripMenuItem.Text = "Imprimir Selección"
        '
        'ImpriToolStripMenuItem
        '
        Me.ImpriToolStripMenuItem.Name = "ImpriToolStripMenuItem"
        Me.ImpriToolStripMenuItem.Size = New System.Drawing.Size(215, 22)
        Me.ImpriToolStripMenuItem.Text = "Imprimir Lista Completa"
        '
        'LabelFormato3
        '
        Me.LabelFormato3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelFormato3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelFormato3.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LabelFormato3.Location = New System.Drawing.Point(360, 17)
        Me.LabelFormato3.Name = "LabelFormato3"
        Me.LabelFormato3.Size = New System.Drawing.Size(188, 24)
        Me.LabelFormato3.TabIndex = 139
        Me.LabelFormato3.Text = "Monto del documento:"
        Me.LabelFormato3.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.LabelFormato3.UseCompatibleTextRendering = True
        '
        'lblMonto
        '
        Me.lblMonto.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblMonto.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMonto.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblMonto.Location = New System.Drawing.Point(554, 17)
        Me.lblMonto.Name = "lblMonto"
        Me.lblMonto.Size = New System.Drawing.Size(160, 24)
        Me.lblMonto.TabIndex = 138
        Me.lblMonto.Text = "Q 0.00"
        Me.lblMonto.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblMonto.UseCompatibleTextRendering = True
        '
        'EditarLineasPoliza
        '
        Me.AcceptButton = Me.btnGuardar
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(732, 549)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "EditarLineasPoliza"
        Me.Text = "EditarLineasPoliza"
        Me.TableLayoutPanel1.ResumeLayout(False)
        CType(Me.dgvLineas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTop.ResumeLayout(False)
        Me.pnlTop.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents dgvLineas As DataGridView
    Friend WithEvents pnlTop As Panel
    Friend WithEvents cbbNombre As ComboBox
    Friend WithEvents cbbCodigo As ComboBox
    Friend WithEvents txtDebe As General.Controles.TextBoxDecimal
    Friend WithEvents btnGuardar As Button
    Friend WithEvents Label5 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents lblEditando As Label
    Friend WithEvents MenuStrip1 As MenuStrip
    Friend WithEvents EtiquetasToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ImprimirSelecciónToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ImpriToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents txtHaber As General.Controles.TextBoxDecimal
    Friend WithEvents lblTotal As General.Controles.LabelFormato
    Friend WithEvents LabelFormato1 As General.Controles.LabelFormato
    Friend WithEvents Panel1 As Panel
    Friend WithEvents btnImportarExcel As Button
    Friend WithEvents lblDebe As General.Controles.LabelFormato
    Friend WithEvents lblHaber As General.Controles.LabelFormato
    Friend WithEvents LabelFormato2 As General.Controles.LabelFormato
    Friend WithEvents btnCerrar As Button
    Friend WithEvents txtNotas As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents labelNotas As General.Controles.LabelFormato
    Friend WithEvents lblMonto As General.Controles.LabelFormato
    Friend WithEvents LabelFormato3 As General.Controles.LabelFormato
End Class
End Namespace
