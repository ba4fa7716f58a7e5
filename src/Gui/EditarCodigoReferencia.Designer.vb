Namespace Gui
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EditarCodigoReferencia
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
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnGuardar = New System.Windows.Forms.Button()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.chkDesactivado = New DORSANIA.General.Controles.Edicion.CheckBox()
        Me.txtNotas = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtCodigo = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cbbEncargado = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.txtDescripcion = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.grUnidades = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.dgvUnidades = New System.Windows.Forms.DataGridView()
        Me.panelUnidades = New System.Windows.Forms.Panel()
        Me.txtUnidadDescripcion = New System.Windows.Forms.TextBox()
        Me.chkUnidadDesactivada = New System.Windows.Forms.CheckBox()
        Me.txtUnidadCodigo = New System.Windows.Forms.TextBox()
        Me.labelEditando = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.btnAgregar = New System.Windows.Forms.Button()
        Me.grProyectos = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel()
        Me.dgvProyectos = New System.Windows.Forms.DataGridView()
        Me.panelProyectos = New System.Windows.Forms.Panel()
        Me.btnAgregarProyectos = New System.Windows.Forms.Button()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.grUnidades.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        CType(Me.dgvUnidades, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panelUnidades.SuspendLayout()
        Me.grProyectos.SuspendLayout()
        Me.TableLayoutPanel4.SuspendLayout()
        CType(Me.dgvProyectos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panelProyectos.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 411.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.Panel1, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.GroupBox3, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel2, 1, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 3
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 286.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 70.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(934, 561)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnGuardar)
        Me.Panel1.Controls.Add(Me.btnCerrar)
        Me.Panel1.Location = New System.Drawing.Point(3, 494)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(404, 58)
        Me.Panel1.TabIndex = 1
        '
        'btnGuardar
        '
        Me.btnGuardar.Location = New System.Drawing.Point(77, 9)
        Me.btnGuardar.Name = "btnGuardar"
        Me.btnGuardar.Size = New System.Drawing.Size(119, 39)
        Me.btnGuardar.TabIndex = 0
        Me.btnGuardar.Text = "&Guardar"
        Me.btnGuardar.UseVisualStyleBackColor = True
        '
        'btnCerrar
        '
        Me.btnCerrar.Location = New System.Drawing.Point(202, 9)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(119, 39)
        Me.btnCerrar.TabIndex = 2
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.chkDesactivado)
        Me.GroupBox3.Controls.Add(Me.txtNotas)
        Me.GroupBox3.Controls.Add(Me.Label4)
        Me.GroupBox3.Controls.Add(Me.txtCodigo)
        Me.GroupBox3.Controls.Add(Me.Label1)
        Me.GroupBox3.Controls.Add(Me.cbbEncargado)
        Me.GroupBox3.Controls.Add(Me.txtDescripcion)
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Controls.Add(Me.Label3)
        Me.GroupBox3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox3.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox3.Name = "GroupBox3"
        Me.TableLayoutPanel1.SetRowSpan(Me.GroupBox3, 2)
        Me.GroupBox3.Size = New System.Drawing.Size(405, 485)
        Me.GroupBox3.TabIndex = 0
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Datos Generales"
        '
        'chkDesactivado
        '
        Me.chkDesactivado.AutoSize = True
        Me.chkDesactivado.Location = New System.Drawing.Point(308, 44)
        Me.chkDesactivado.Name = "chkDesactivado"
        Me.chkDesactivado.Size = New System.Drawing.Size(86, 17)
        Me.chkDesactivado.TabIndex = 1
        Me.chkDesactivado.Text = "Desactivado"
        Me.chkDesactivado.UseVisualStyleBackColor = True
        '
        'txtNotas
        '
        Me.txtNotas.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtNotas.Location = New System.Drawing.Point(6, 172)
        Me.txtNotas.Multiline = True
        Me.txtNotas.Name = "txtNotas"
        Me.txtNotas.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtNotas.Size = New System.Drawing.Size(388, 307)
        Me.txtNotas.TabIndex = 3
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 156)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(35, 13)
        Me.Label4.TabIndex = 15
        Me.Label4.Text = "Notas"
        '
        'txtCodigo
        '
        Me.txtCodigo.Location = New System.Drawing.Point(6, 42)
        Me.txtCodigo.Name = "txtCodigo"
        Me.txtCodigo.Size = New System.Drawing.Size(296, 20)
        Me.txtCodigo.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(40, 13)
        Me.Label1.TabIndex = 13
        Me.Label1.Text = "Código"
        '
        'cbbEncargado
        '
        Me.cbbEncargado.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbEncargado.FormattingEnabled = True
        Me.cbbEncargado.Location = New System.Drawing.Point(6, 127)
        Me.cbbEncargado.Name = "cbbEncargado"
        Me.cbbEncargado.restrict_values = False
        Me.cbbEncargado.Size = New System.Drawing.Size(389, 21)
        Me.cbbEncargado.TabIndex = 4
        '
        'txtDescripcion
        '
        Me.txtDescripcion.Location = New System.Drawing.Point(6, 82)
        Me.txtDescripcion.Name = "txtDescripcion"
        Me.txtDescripcion.Size = New System.Drawing.Size(388, 20)
        Me.txtDescripcion.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(3, 65)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(63, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Descripción"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 111)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(59, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Encargado"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.grUnidades)
        Me.Panel2.Controls.Add(Me.grProyectos)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(414, 3)
        Me.Panel2.Name = "Panel2"
        Me.TableLayoutPanel1.SetRowSpan(Me.Panel2, 3)
        Me.Panel2.Size = New System.Drawing.Size(517, 555)
        Me.Panel2.TabIndex = 6
        '
        'grUnidades
        '
        Me.grUnidades.Controls.Add(Me.TableLayoutPanel2)
        Me.grUnidades.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grUnidades.Location = New System.Drawing.Point(0, 0)
        Me.grUnidades.Name = "grUnidades"
        Me.grUnidades.Size = New System.Drawing.Size(517, 306)
        Me.grUnidades.TabIndex = 0
        Me.grUnidades.TabStop = False
        Me.grUnidades.Text = "Unidades"
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 1
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.dgvUnidades, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.panelUnidades, 0, 0)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(3, 16)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 2
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 101.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(511, 287)
        Me.TableLayoutPanel2.TabIndex = 94
        '
        'dgvUnidades
        '
        Me.dgvUnidades.AllowUserToAddRows = False
        Me.dgvUnidades.AllowUserToDeleteRows = False
        Me.dgvUnidades.AllowUserToResizeRows = False
        Me.dgvUnidades.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgvUnidades.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dgvUnidades.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgvUnidades.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvUnidades.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvUnidades.Location = New System.Drawing.Point(3, 104)
        Me.dgvUnidades.Name = "dgvUnidades"
        Me.dgvUnidades.RowHeadersVisible = False
        Me.dgvUnidades.RowTemplate.Height = 18
        Me.dgvUnidades.RowTemplate.ReadOnly = True
        Me.dgvUnidades.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvUnidades.Size = New System.Drawing.Size(505, 180)
        Me.dgvUnidades.TabIndex = 0
        '
        'panelUnidades
        '
        Me.panelUnidades.Controls.Add(Me.txtUnidadDescripcion)
        Me.panelUnidades.Controls.Add(Me.chkUnidadDesactivada)
        Me.panelUnidades.Controls.Add(Me.txtUnidadCodigo)
        Me.panelUnidades.Controls.Add(Me.labelEditando)
        Me.panelUnidades.Controls.Add(Me.Label6)
        Me.panelUnidades.Controls.Add(Me.Label5)
        Me.panelUnidades.Controls.Add(Me.btnAgregar)
        Me.panelUnidades.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panelUnidades.Enabled = False
        Me.panelUnidades.Location = New System.Drawing.Point(3, 3)
        Me.panelUnidades.Name = "panelUnidades"
        Me.panelUnidades.Size = New System.Drawing.Size(505, 95)
        Me.panelUnidades.TabIndex = 104
        '
        'txtUnidadDescripcion
        '
        Me.txtUnidadDescripcion.Location = New System.Drawing.Point(0, 63)
        Me.txtUnidadDescripcion.Name = "txtUnidadDescripcion"
        Me.txtUnidadDescripcion.Size = New System.Drawing.Size(498, 20)
        Me.txtUnidadDescripcion.TabIndex = 2
        '
        'chkUnidadDesactivada
        '
        Me.chkUnidadDesactivada.AutoSize = True
        Me.chkUnidadDesactivada.Location = New System.Drawing.Point(326, 25)
        Me.chkUnidadDesactivada.Name = "chkUnidadDesactivada"
        Me.chkUnidadDesactivada.Size = New System.Drawing.Size(86, 17)
        Me.chkUnidadDesactivada.TabIndex = 1
        Me.chkUnidadDesactivada.Text = "Desactivado"
        Me.chkUnidadDesactivada.UseVisualStyleBackColor = True
        '
        'txtUnidadCodigo
        '
        Me.txtUnidadCodigo.Location = New System.Drawing.Point(0, 23)
        Me.txtUnidadCodigo.Name = "txtUnidadCodigo"
        Me.txtUnidadCodigo.Size = New System.Drawing.Size(320, 20)
        Me.txtUnidadCodigo.TabIndex = 0
        '
        'labelEditando
        '
        Me.labelEditando.AutoSize = True
        Me.labelEditando.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelEditando.ForeColor = System.Drawing.Color.Red
        Me.labelEditando.Location = New System.Drawing.Point(249, -3)
        Me.labelEditando.Name = "labelEditando"
        Me.labelEditando.Size = New System.Drawing.Size(249, 17)
        Me.labelEditando.TabIndex = 101
        Me.labelEditando.Text = "Editando, presione ESC para cancelar"
        Me.labelEditando.Visible = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(-3, 45)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(63, 13)
        Me.Label6.TabIndex = 100
        Me.Label6.Text = "Descripción"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(0, 7)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(40, 13)
        Me.Label5.TabIndex = 99
        Me.Label5.Text = "Código"
        '
        'btnAgregar
        '
        Me.btnAgregar.Location = New System.Drawing.Point(418, 23)
        Me.btnAgregar.Name = "btnAgregar"
        Me.btnAgregar.Size = New System.Drawing.Size(80, 30)
        Me.btnAgregar.TabIndex = 3
        Me.btnAgregar.Text = "Agregar"
        Me.btnAgregar.UseVisualStyleBackColor = True
        '
        'grProyectos
        '
        Me.grProyectos.Controls.Add(Me.TableLayoutPanel4)
        Me.grProyectos.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.grProyectos.Location = New System.Drawing.Point(0, 306)
        Me.grProyectos.Name = "grProyectos"
        Me.grProyectos.Size = New System.Drawing.Size(517, 249)
        Me.grProyectos.TabIndex = 1
        Me.grProyectos.TabStop = False
        Me.grProyectos.Text = "Proyectos Asociados"
        '
        'TableLayoutPanel4
        '
        Me.TableLayoutPanel4.ColumnCount = 1
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel4.Controls.Add(Me.dgvProyectos, 0, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.panelProyectos, 0, 0)
        Me.TableLayoutPanel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel4.Location = New System.Drawing.Point(3, 16)
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        Me.TableLayoutPanel4.RowCount = 2
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 37.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel4.Size = New System.Drawing.Size(511, 230)
        Me.TableLayoutPanel4.TabIndex = 102
        '
        'dgvProyectos
        '
        Me.dgvProyectos.AllowUserToAddRows = False
        Me.dgvProyectos.AllowUserToDeleteRows = False
        Me.dgvProyectos.AllowUserToResizeRows = False
        Me.dgvProyectos.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgvProyectos.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dgvProyectos.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgvProyectos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvProyectos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvProyectos.Location = New System.Drawing.Point(3, 40)
        Me.dgvProyectos.Name = "dgvProyectos"
        Me.dgvProyectos.ReadOnly = True
        Me.dgvProyectos.RowHeadersVisible = False
        Me.dgvProyectos.RowTemplate.Height = 18
        Me.dgvProyectos.RowTemplate.ReadOnly = True
        Me.dgvProyectos.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvProyectos.Size = New System.Drawing.Size(505, 187)
        Me.dgvProyectos.TabIndex = 0
        '
        'panelProyectos
        '
        Me.panelProyectos.Controls.Add(Me.btnAgregarProyectos)
        Me.panelProyectos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panelProyectos.Enabled = False
        Me.panelProyectos.Location = New System.Drawing.Point(3, 3)
        Me.panelProyectos.Name = "panelProyectos"
        Me.panelProyectos.Size = New System.Drawing.Size(505, 31)
        Me.panelProyectos.TabIndex = 105
        '
        'btnAgregarProyectos
        '
        Me.btnAgregarProyectos.Location = New System.Drawing.Point(3, 5)
        Me.btnAgregarProyectos.Name = "btnAgregarProyectos"
        Me.btnAgregarProyectos.Size = New System.Drawing.Size(88, 23)
        Me.btnAgregarProyectos.TabIndex = 2
        Me.btnAgregarProyectos.Text = "Asociar Proyectos (F3)"
        Me.btnAgregarProyectos.UseVisualStyleBackColor = True
        '
        'EditarCodigoReferencia
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CerrarButton = Me.btnCerrar
        Me.ClientSize = New System.Drawing.Size(934, 561)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
        Me.GuardarButton = Me.btnGuardar
        Me.KeyPreview = True
        Me.MaximizeBox = True
        Me.MinimumSize = New System.Drawing.Size(950, 600)
        Me.Name = "EditarCodigoReferencia"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.Text = "Código de Referencia"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.grUnidades.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        CType(Me.dgvUnidades, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panelUnidades.ResumeLayout(False)
        Me.panelUnidades.PerformLayout()
        Me.grProyectos.ResumeLayout(False)
        Me.TableLayoutPanel4.ResumeLayout(False)
        CType(Me.dgvProyectos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panelProyectos.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents chkDesactivado As General.Controles.Edicion.CheckBox
    Friend WithEvents txtNotas As General.Controles.Edicion.TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents txtCodigo As General.Controles.Edicion.TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents cbbEncargado As General.Controles.Edicion.ComboBox
    Friend WithEvents txtDescripcion As General.Controles.Edicion.TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Panel1 As Panel
    Friend WithEvents btnGuardar As Button
    Friend WithEvents btnCerrar As Button
    Friend WithEvents Panel2 As Panel
    Friend WithEvents grUnidades As GroupBox
    Friend WithEvents TableLayoutPanel2 As TableLayoutPanel
    Friend WithEvents panelUnidades As Panel
    Friend WithEvents labelEditando As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents btnAgregar As Button
    Friend WithEvents grProyectos As GroupBox
    Friend WithEvents TableLayoutPanel4 As TableLayoutPanel
    Friend WithEvents dgvProyectos As DataGridView
    Friend WithEvents panelProyectos As Panel
    Friend WithEvents btnAgregarProyectos As Button
    Private WithEvents dgvUnidades As DataGridView
    Private WithEvents txtUnidadCodigo As TextBox
    Private WithEvents txtUnidadDescripcion As TextBox
    Private WithEvents chkUnidadDesactivada As CheckBox
End Class
End Namespace
