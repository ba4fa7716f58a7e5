Namespace Gui
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DescuentosAdmin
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.dgvLista = New System.Windows.Forms.DataGridView()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cbbFiltro = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtBuscar = New System.Windows.Forms.TextBox()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.labelActivos = New System.Windows.Forms.ToolStripStatusLabel()
        Me.labelPorIniciar = New System.Windows.Forms.ToolStripStatusLabel()
        Me.labelVencidos = New System.Windows.Forms.ToolStripStatusLabel()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.SelecciónToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CrearNuevoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SelecciónToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.AplicarFechasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.QuitarInicioToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.QuitarFechaFinToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.QuitarFechasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        CType(Me.dgvLista, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'dgvLista
        '
        Me.dgvLista.AllowUserToAddRows = False
        Me.dgvLista.AllowUserToDeleteRows = False
        Me.dgvLista.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.White
        Me.dgvLista.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvLista.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvLista.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgvLista.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dgvLista.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgvLista.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvLista.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgvLista.Location = New System.Drawing.Point(12, 90)
        Me.dgvLista.Name = "dgvLista"
        Me.dgvLista.ReadOnly = True
        Me.dgvLista.RowHeadersVisible = False
        Me.dgvLista.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvLista.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvLista.ShowCellErrors = False
        Me.dgvLista.ShowEditingIcon = False
        Me.dgvLista.ShowRowErrors = False
        Me.dgvLista.Size = New System.Drawing.Size(925, 411)
        Me.dgvLista.StandardTab = True
        Me.dgvLista.TabIndex = 2
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.cbbFiltro)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.txtBuscar)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 27)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(925, 57)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(186, 24)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(43, 13)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Estado:"
        '
        'cbbFiltro
        '
        Me.cbbFiltro.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbbFiltro.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbbFiltro.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbFiltro.FormattingEnabled = True
        Me.cbbFiltro.Location = New System.Drawing.Point(235, 21)
        Me.cbbFiltro.Name = "cbbFiltro"
        Me.cbbFiltro.Size = New System.Drawing.Size(157, 21)
        Me.cbbFiltro.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(14, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(35, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Filtrar:"
        '
        'txtBuscar
        '
        Me.txtBuscar.Location = New System.Drawing.Point(55, 21)
        Me.txtBuscar.Name = "txtBuscar"
        Me.txtBuscar.Size = New System.Drawing.Size(125, 20)
        Me.txtBuscar.TabIndex = 0
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.labelActivos, Me.labelPorIniciar, Me.labelVencidos})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 504)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(949, 22)
        Me.StatusStrip1.TabIndex = 6
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'labelActivos
        '
        Me.labelActivos.Name = "labelActivos"
        Me.labelActivos.Size = New System.Drawing.Size(58, 17)
        Me.labelActivos.Text = "Activos: 0"
        '
        'labelPorIniciar
        '
        Me.labelPorIniciar.Name = "labelPorIniciar"
        Me.labelPorIniciar.Size = New System.Drawing.Size(72, 17)
        Me.labelPorIniciar.Text = "Por Iniciar: 0"
        '
        'labelVencidos
        '
        Me.labelVencidos.Name = "labelVencidos"
        Me.labelVencidos.Size = New System.Drawing.Size(66, 17)
        Me.labelVencidos.Text = "Vencidos: 0"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SelecciónToolStripMenuItem, Me.SelecciónToolStripMenuItem1})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(949, 24)
        Me.MenuStrip1.TabIndex = 7
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'SelecciónToolStripMenuItem
        '
        Me.SelecciónToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CrearNuevoToolStripMenuItem})
        Me.SelecciónToolStripMenuItem.Name = "SelecciónToolStripMenuItem"
        Me.SelecciónToolStripMenuItem.Size = New System.Drawing.Size(80, 20)
        Me.SelecciónToolStripMenuItem.Text = "&Descuentos"
        '
        'CrearNuevoToolStripMenuItem
        '
        Me.CrearNuevoToolStripMenuItem.Name = "CrearNuevoToolStripMenuItem"
        Me.CrearNuevoToolStripMenuItem.Size = New System.Drawing.Size(140, 22)
        Me.CrearNuevoToolStripMenuItem.Text = "Crear &Nuevo"
        '
        'SelecciónToolStripMenuItem1
        '
        Me.SelecciónToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AplicarFechasToolStripMenuItem, Me.ToolStripSeparator1, Me.QuitarInicioToolStripMenuItem, Me.QuitarFechaFinToolStripMenuItem, Me.QuitarFechasToolStripMenuItem})
        Me.SelecciónToolStripMenuItem1.Name = "SelecciónToolStripMenuItem1"
        Me.SelecciónToolStripMenuItem1.Size = New System.Drawing.Size(69, 20)
        Me.SelecciónToolStripMenuItem1.Text = "&Selección"
        '
        'AplicarFechasToolStripMenuItem
        '
        Me.AplicarFechasToolStripMenuItem.Name = "AplicarFechasToolStripMenuItem"
        Me.AplicarFechasToolStripMenuItem.Size = New System.Drawing.Size(173, 22)
        Me.AplicarFechasToolStripMenuItem.Text = "&Aplicar Fechas"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(170, 6)
        '
        'QuitarInicioToolStripMenuItem
        '
        Me.QuitarInicioToolStripMenuItem.Name = "QuitarInicioToolStripMenuItem"
        Me.QuitarInicioToolStripMenuItem.Size = New System.Drawing.Size(173, 22)
        Me.QuitarInicioToolStripMenuItem.Text = "Quitar Fecha Inicio"
        '
        'QuitarFechaFinToolStripMenuItem
        '
        Me.QuitarFechaFinToolStripMenuItem.Name = "QuitarFechaFinToolStripMenuItem"
        Me.QuitarFechaFinToolStripMenuItem.Size = New System.Drawing.Size(173, 22)
        Me.QuitarFechaFinToolStripMenuItem.Text = "Quitar Fecha Fin"
        '
        'QuitarFechasToolStripMenuItem
        '
        Me.QuitarFechasToolStripMenuItem.Name = "QuitarFechasToolStripMenuItem"
        Me.QuitarFechasToolStripMenuItem.Size = New System.Drawing.Size(173, 22)
        Me.QuitarFechasToolStripMenuItem.Text = "Quitar Fechas"
        '
        'DescuentosAdmin
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(949, 526)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.dgvLista)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "DescuentosAdmin"
        Me.Text = "Descuentos"
        CType(Me.dgvLista, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dgvLista As System.Windows.Forms.DataGridView
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtBuscar As System.Windows.Forms.TextBox
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cbbFiltro As System.Windows.Forms.ComboBox
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents SelecciónToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CrearNuevoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SelecciónToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AplicarFechasToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents labelActivos As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents labelPorIniciar As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents labelVencidos As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents QuitarInicioToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents QuitarFechaFinToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents QuitarFechasToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
End Class
End Namespace
