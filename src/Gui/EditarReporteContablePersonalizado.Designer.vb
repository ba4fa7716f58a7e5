Namespace Gui
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EditarReporteContablePersonalizado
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
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.dgvDetalle = New System.Windows.Forms.DataGridView()
        Me.dgvEncabezado = New System.Windows.Forms.DataGridView()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.grFiltrarCuentas = New System.Windows.Forms.GroupBox()
        Me.chkOcultar = New System.Windows.Forms.CheckBox()
        Me.rbResultados = New System.Windows.Forms.RadioButton()
        Me.rbBalance = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnAgregar = New System.Windows.Forms.Button()
        Me.cbbCuentas = New System.Windows.Forms.ComboBox()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.chkFirma = New System.Windows.Forms.CheckBox()
        Me.chkMostrarTotalesAlInicio = New System.Windows.Forms.CheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cbbColumnas = New System.Windows.Forms.ComboBox()
        Me.chkFiscal = New System.Windows.Forms.CheckBox()
        Me.txtDescripcion = New System.Windows.Forms.TextBox()
        Me.txtNombre = New System.Windows.Forms.TextBox()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.btnVer = New System.Windows.Forms.Button()
        Me.btnGuardar = New System.Windows.Forms.Button()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnAgregarTitulo = New System.Windows.Forms.Button()
        Me.ReportManager1 = New PerpetuumSoft.Reporting.Components.ReportManager(Me.components)
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.dgvDetalle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvEncabezado, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.grFiltrarCuentas.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 467)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(774, 22)
        Me.StatusStrip1.TabIndex = 0
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 41.52672!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 58.47328!))
        Me.TableLayoutPanel1.Controls.Add(Me.dgvDetalle, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.dgvEncabezado, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel2, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel3, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel4, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel1, 0, 3)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 4
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 126.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 117.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 59.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(774, 467)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'dgvDetalle
        '
        Me.dgvDetalle.AllowUserToAddRows = False
        Me.dgvDetalle.AllowUserToDeleteRows = False
        Me.dgvDetalle.AllowUserToResizeRows = False
        Me.dgvDetalle.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgvDetalle.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dgvDetalle.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgvDetalle.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvDetalle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvDetalle.Location = New System.Drawing.Point(324, 246)
        Me.dgvDetalle.Name = "dgvDetalle"
        Me.dgvDetalle.ReadOnly = True
        Me.dgvDetalle.RowHeadersVisible = False
        Me.dgvDetalle.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvDetalle.Size = New System.Drawing.Size(447, 159)
        Me.dgvDetalle.StandardTab = True
        Me.dgvDetalle.TabIndex = 3
        Me.dgvDetalle.TabStop = False
        '
        'dgvEncabezado
        '
        Me.dgvEncabezado.AllowUserToAddRows = False
        Me.dgvEncabezado.AllowUserToDeleteRows = False
        Me.dgvEncabezado.AllowUserToResizeRows = False
        Me.dgvEncabezado.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgvEncabezado.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dgvEncabezado.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgvEncabezado.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvEncabezado.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvEncabezado.Location = New System.Drawing.Point(3, 129)
        Me.dgvEncabezado.MultiSelect = False
        Me.dgvEncabezado.Name = "dgvEncabezado"
        Me.dgvEncabezado.ReadOnly = True
        Me.dgvEncabezado.RowHeadersVisible = False
        Me.TableLayoutPanel1.SetRowSpan(Me.dgvEncabezado, 2)
        Me.dgvEncabezado.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvEncabezado.Size = New System.Drawing.Size(315, 276)
        Me.dgvEncabezado.StandardTab = True
        Me.dgvEncabezado.TabIndex = 1
        Me.dgvEncabezado.TabStop = False
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.grFiltrarCuentas)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Controls.Add(Me.btnAgregar)
        Me.Panel2.Controls.Add(Me.cbbCuentas)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(324, 129)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(447, 111)
        Me.Panel2.TabIndex = 0
        '
        'grFiltrarCuentas
        '
        Me.grFiltrarCuentas.Controls.Add(Me.chkOcultar)
        Me.grFiltrarCuentas.Controls.Add(Me.rbResultados)
        Me.grFiltrarCuentas.Controls.Add(Me.rbBalance)
        Me.grFiltrarCuentas.Location = New System.Drawing.Point(6, 7)
        Me.grFiltrarCuentas.Name = "grFiltrarCuentas"
        Me.grFiltrarCuentas.Size = New System.Drawing.Size(432, 45)
        Me.grFiltrarCuentas.TabIndex = 0
        Me.grFiltrarCuentas.TabStop = False
        Me.grFiltrarCuentas.Text = "Filtrar Cuentas"
        '
        'chkOcultar
        '
        Me.chkOcultar.AutoSize = True
        Me.chkOcultar.Location = New System.Drawing.Point(182, 20)
        Me.chkOcultar.Name = "chkOcultar"
        Me.chkOcultar.Size = New System.Drawing.Size(223, 17)
        Me.chkOcultar.TabIndex = 2
        Me.chkOcultar.Text = "Ocultar cuentas ya utilizadas en el reporte"
        Me.chkOcultar.UseVisualStyleBackColor = True
        '
        'rbResultados
        '
        Me.rbResultados.AutoSize = True
        Me.rbResultados.Location = New System.Drawing.Point(86, 19)
        Me.rbResultados.Name = "rbResultados"
        Me.rbResultados.Size = New System.Drawing.Size(78, 17)
        Me.rbResultados.TabIndex = 1
        Me.rbResultados.Text = "&Resultados"
        Me.rbResultados.UseVisualStyleBackColor = True
        '
        'rbBalance
        '
        Me.rbBalance.AutoSize = True
        Me.rbBalance.Checked = True
        Me.rbBalance.Location = New System.Drawing.Point(16, 19)
        Me.rbBalance.Name = "rbBalance"
        Me.rbBalance.Size = New System.Drawing.Size(64, 17)
        Me.rbBalance.TabIndex = 0
        Me.rbBalance.TabStop = True
        Me.rbBalance.Text = "&Balance"
        Me.rbBalance.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 62)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(89, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Cuenta Contable:"
        '
        'btnAgregar
        '
        Me.btnAgregar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAgregar.Location = New System.Drawing.Point(376, 76)
        Me.btnAgregar.Name = "btnAgregar"
        Me.btnAgregar.Size = New System.Drawing.Size(62, 23)
        Me.btnAgregar.TabIndex = 3
        Me.btnAgregar.Text = "Agregar"
        Me.btnAgregar.UseVisualStyleBackColor = True
        '
        'cbbCuentas
        '
        Me.cbbCuentas.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbbCuentas.FormattingEnabled = True
        Me.cbbCuentas.Location = New System.Drawing.Point(6, 78)
        Me.cbbCuentas.Name = "cbbCuentas"
        Me.cbbCuentas.Size = New System.Drawing.Size(364, 21)
        Me.cbbCuentas.TabIndex = 2
        '
        'Panel3
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.Panel3, 2)
        Me.Panel3.Controls.Add(Me.GroupBox2)
        Me.Panel3.Controls.Add(Me.GroupBox1)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(3, 3)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(768, 120)
        Me.Panel3.TabIndex = 0
        '
        'chkFirma
        '
        Me.chkFirma.AutoSize = True
        Me.chkFirma.Location = New System.Drawing.Point(192, 57)
        Me.chkFirma.Name = "chkFirma"
        Me.chkFirma.Size = New System.Drawing.Size(240, 17)
        Me.chkFirma.TabIndex = 5
        Me.chkFirma.Text = "Mostrar firma contador y texto de certificación"
        Me.chkFirma.UseVisualStyleBackColor = True
        '
        'chkMostrarTotalesAlInicio
        '
        Me.chkMostrarTotalesAlInicio.AutoSize = True
        Me.chkMostrarTotalesAlInicio.Location = New System.Drawing.Point(192, 34)
        Me.chkMostrarTotalesAlInicio.Name = "chkMostrarTotalesAlInicio"
        Me.chkMostrarTotalesAlInicio.Size = New System.Drawing.Size(199, 17)
        Me.chkMostrarTotalesAlInicio.TabIndex = 2
        Me.chkMostrarTotalesAlInicio.Text = "Mostrar totales al inicio de los grupos"
        Me.chkMostrarTotalesAlInicio.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(18, 40)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(53, 13)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Columnas"
        '
        'cbbColumnas
        '
        Me.cbbColumnas.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbColumnas.FormattingEnabled = True
        Me.cbbColumnas.Location = New System.Drawing.Point(77, 37)
        Me.cbbColumnas.Name = "cbbColumnas"
        Me.cbbColumnas.Size = New System.Drawing.Size(93, 21)
        Me.cbbColumnas.TabIndex = 1
        '
        'chkFiscal
        '
        Me.chkFiscal.AutoSize = True
        Me.chkFiscal.Location = New System.Drawing.Point(18, 57)
        Me.chkFiscal.Name = "chkFiscal"
        Me.chkFiscal.Size = New System.Drawing.Size(53, 17)
        Me.chkFiscal.TabIndex = 4
        Me.chkFiscal.Text = "Fiscal"
        Me.chkFiscal.UseVisualStyleBackColor = True
        Me.chkFiscal.Visible = False
        '
        'txtDescripcion
        '
        Me.txtDescripcion.Location = New System.Drawing.Point(6, 50)
        Me.txtDescripcion.Multiline = True
        Me.txtDescripcion.Name = "txtDescripcion"
        Me.txtDescripcion.Size = New System.Drawing.Size(300, 54)
        Me.txtDescripcion.TabIndex = 3
        '
        'txtNombre
        '
        Me.txtNombre.Location = New System.Drawing.Point(6, 24)
        Me.txtNombre.Name = "txtNombre"
        Me.txtNombre.Size = New System.Drawing.Size(300, 20)
        Me.txtNombre.TabIndex = 0
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.btnVer)
        Me.Panel4.Controls.Add(Me.btnGuardar)
        Me.Panel4.Controls.Add(Me.btnCerrar)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel4.Location = New System.Drawing.Point(324, 411)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(447, 53)
        Me.Panel4.TabIndex = 5
        '
        'btnVer
        '
        Me.btnVer.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnVer.Location = New System.Drawing.Point(123, 13)
        Me.btnVer.Name = "btnVer"
        Me.btnVer.Size = New System.Drawing.Size(101, 27)
        Me.btnVer.TabIndex = 5
        Me.btnVer.Text = "&Ver"
        Me.btnVer.UseVisualStyleBackColor = True
        '
        'btnGuardar
        '
        Me.btnGuardar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnGuardar.Location = New System.Drawing.Point(230, 13)
        Me.btnGuardar.Name = "btnGuardar"
        Me.btnGuardar.Size = New System.Drawing.Size(101, 27)
        Me.btnGuardar.TabIndex = 1
        Me.btnGuardar.Text = "&Guardar"
        Me.btnGuardar.UseVisualStyleBackColor = True
        '
        'btnCerrar
        '
        Me.btnCerrar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCerrar.Location = New System.Drawing.Point(337, 13)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(101, 27)
        Me.btnCerrar.TabIndex = 2
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnAgregarTitulo)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(3, 411)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(315, 53)
        Me.Panel1.TabIndex = 6
        '
        'btnAgregarTitulo
        '
        Me.btnAgregarTitulo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnAgregarTitulo.Location = New System.Drawing.Point(90, 13)
        Me.btnAgregarTitulo.Name = "btnAgregarTitulo"
        Me.btnAgregarTitulo.Size = New System.Drawing.Size(101, 27)
        Me.btnAgregarTitulo.TabIndex = 8
        Me.btnAgregarTitulo.Text = "Agregar &Título"
        Me.btnAgregarTitulo.UseVisualStyleBackColor = True
        '
        'ReportManager1
        '
        Me.ReportManager1.DataSources = New PerpetuumSoft.Reporting.Components.ObjectPointerCollection(New String(-1) {}, New Object(-1) {})
        Me.ReportManager1.OwnerForm = Me
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chkMostrarTotalesAlInicio)
        Me.GroupBox1.Controls.Add(Me.chkFirma)
        Me.GroupBox1.Controls.Add(Me.chkFiscal)
        Me.GroupBox1.Controls.Add(Me.cbbColumnas)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Location = New System.Drawing.Point(321, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(438, 117)
        Me.GroupBox1.TabIndex = 6
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Configuración del reporte"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txtDescripcion)
        Me.GroupBox2.Controls.Add(Me.txtNombre)
        Me.GroupBox2.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(312, 117)
        Me.GroupBox2.TabIndex = 7
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Nombre y descripción del reporte"
        '
        'EditarReporteContablePersonalizado
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(774, 489)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Name = "EditarReporteContablePersonalizado"
        Me.Text = "EditarEstructuraEstadoResultados"
        Me.TableLayoutPanel1.ResumeLayout(False)
        CType(Me.dgvDetalle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvEncabezado, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.grFiltrarCuentas.ResumeLayout(False)
        Me.grFiltrarCuentas.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents dgvEncabezado As System.Windows.Forms.DataGridView
    Friend WithEvents dgvDetalle As System.Windows.Forms.DataGridView
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents cbbCuentas As System.Windows.Forms.ComboBox
    Friend WithEvents btnAgregar As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnGuardar As System.Windows.Forms.Button
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents txtDescripcion As System.Windows.Forms.TextBox
    Friend WithEvents txtNombre As System.Windows.Forms.TextBox
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents btnVer As System.Windows.Forms.Button
    Friend WithEvents grFiltrarCuentas As System.Windows.Forms.GroupBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnAgregarTitulo As System.Windows.Forms.Button
    Friend WithEvents rbResultados As System.Windows.Forms.RadioButton
    Friend WithEvents rbBalance As System.Windows.Forms.RadioButton
    Friend WithEvents ReportManager1 As PerpetuumSoft.Reporting.Components.ReportManager
    Friend WithEvents chkFiscal As System.Windows.Forms.CheckBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents chkMostrarTotalesAlInicio As System.Windows.Forms.CheckBox
    Friend WithEvents cbbColumnas As System.Windows.Forms.ComboBox
    Friend WithEvents chkOcultar As System.Windows.Forms.CheckBox
    Friend WithEvents chkFirma As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
End Class
End Namespace
