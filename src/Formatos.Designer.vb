<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Formatos
    Inherits DORSANIA.Gui.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.btnOriginal = New System.Windows.Forms.Button()
        Me.btnQuitar = New System.Windows.Forms.Button()
        Me.btnBajar = New System.Windows.Forms.Button()
        Me.btnSubir = New System.Windows.Forms.Button()
        Me.dgvLista = New System.Windows.Forms.DataGridView()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtFiltrar = New System.Windows.Forms.TextBox()
        Me.btnDetalleOriginal = New System.Windows.Forms.Button()
        Me.btnBajarDetalle = New System.Windows.Forms.Button()
        Me.btnSubirDetalle = New System.Windows.Forms.Button()
        Me.btnQuitarDetalle = New System.Windows.Forms.Button()
        CType(Me.dgvLista, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnOriginal
        '
        Me.btnOriginal.Enabled = False
        Me.btnOriginal.Location = New System.Drawing.Point(190, 12)
        Me.btnOriginal.Name = "btnOriginal"
        Me.btnOriginal.Size = New System.Drawing.Size(92, 27)
        Me.btnOriginal.TabIndex = 2
        Me.btnOriginal.Text = "Bajar Original"
        Me.btnOriginal.UseVisualStyleBackColor = True
        '
        'btnQuitar
        '
        Me.btnQuitar.Enabled = False
        Me.btnQuitar.Location = New System.Drawing.Point(288, 12)
        Me.btnQuitar.Name = "btnQuitar"
        Me.btnQuitar.Size = New System.Drawing.Size(83, 27)
        Me.btnQuitar.TabIndex = 0
        Me.btnQuitar.Text = "Quitar"
        Me.btnQuitar.UseVisualStyleBackColor = True
        '
        'btnBajar
        '
        Me.btnBajar.Enabled = False
        Me.btnBajar.Location = New System.Drawing.Point(101, 12)
        Me.btnBajar.Name = "btnBajar"
        Me.btnBajar.Size = New System.Drawing.Size(83, 27)
        Me.btnBajar.TabIndex = 1
        Me.btnBajar.Text = "Bajar"
        Me.btnBajar.UseVisualStyleBackColor = True
        '
        'btnSubir
        '
        Me.btnSubir.Enabled = False
        Me.btnSubir.Location = New System.Drawing.Point(12, 12)
        Me.btnSubir.Name = "btnSubir"
        Me.btnSubir.Size = New System.Drawing.Size(83, 27)
        Me.btnSubir.TabIndex = 0
        Me.btnSubir.Text = "Subir"
        Me.btnSubir.UseVisualStyleBackColor = True
        '
        'dgvLista
        '
        Me.dgvLista.AllowUserToAddRows = False
        Me.dgvLista.AllowUserToDeleteRows = False
        Me.dgvLista.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.White
        Me.dgvLista.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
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
        Me.dgvLista.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvLista.Location = New System.Drawing.Point(0, 53)
        Me.dgvLista.MultiSelect = False
        Me.dgvLista.Name = "dgvLista"
        Me.dgvLista.ReadOnly = True
        Me.dgvLista.RowHeadersVisible = False
        Me.dgvLista.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvLista.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvLista.ShowCellErrors = False
        Me.dgvLista.ShowEditingIcon = False
        Me.dgvLista.ShowRowErrors = False
        Me.dgvLista.Size = New System.Drawing.Size(377, 307)
        Me.dgvLista.StandardTab = True
        Me.dgvLista.TabIndex = 1
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnQuitarDetalle)
        Me.Panel1.Controls.Add(Me.btnSubirDetalle)
        Me.Panel1.Controls.Add(Me.btnBajarDetalle)
        Me.Panel1.Controls.Add(Me.btnDetalleOriginal)
        Me.Panel1.Controls.Add(Me.btnSubir)
        Me.Panel1.Controls.Add(Me.btnBajar)
        Me.Panel1.Controls.Add(Me.btnOriginal)
        Me.Panel1.Controls.Add(Me.btnQuitar)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 360)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(377, 82)
        Me.Panel1.TabIndex = 2
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Controls.Add(Me.txtFiltrar)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(377, 53)
        Me.Panel2.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(35, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Filtrar:"
        '
        'txtFiltrar
        '
        Me.txtFiltrar.Location = New System.Drawing.Point(53, 15)
        Me.txtFiltrar.Name = "txtFiltrar"
        Me.txtFiltrar.Size = New System.Drawing.Size(309, 20)
        Me.txtFiltrar.TabIndex = 0
        '
        'btnDetalleOriginal
        '
        Me.btnDetalleOriginal.Enabled = False
        Me.btnDetalleOriginal.Location = New System.Drawing.Point(190, 45)
        Me.btnDetalleOriginal.Name = "btnDetalleOriginal"
        Me.btnDetalleOriginal.Size = New System.Drawing.Size(92, 27)
        Me.btnDetalleOriginal.TabIndex = 3
        Me.btnDetalleOriginal.Text = "Detalle Original"
        Me.btnDetalleOriginal.UseVisualStyleBackColor = True
        '
        'btnBajarDetalle
        '
        Me.btnBajarDetalle.Enabled = False
        Me.btnBajarDetalle.Location = New System.Drawing.Point(101, 45)
        Me.btnBajarDetalle.Name = "btnBajarDetalle"
        Me.btnBajarDetalle.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.btnBajarDetalle.Size = New System.Drawing.Size(83, 27)
        Me.btnBajarDetalle.TabIndex = 4
        Me.btnBajarDetalle.Text = "Bajar Detalle"
        Me.btnBajarDetalle.UseVisualStyleBackColor = True
        '
        'btnSubirDetalle
        '
        Me.btnSubirDetalle.Enabled = False
        Me.btnSubirDetalle.Location = New System.Drawing.Point(12, 45)
        Me.btnSubirDetalle.Name = "btnSubirDetalle"
        Me.btnSubirDetalle.Size = New System.Drawing.Size(83, 27)
        Me.btnSubirDetalle.TabIndex = 5
        Me.btnSubirDetalle.Text = "Subir Detalle"
        Me.btnSubirDetalle.UseVisualStyleBackColor = True
        '
        'btnQuitarDetalle
        '
        Me.btnQuitarDetalle.Enabled = False
        Me.btnQuitarDetalle.Location = New System.Drawing.Point(288, 45)
        Me.btnQuitarDetalle.Name = "btnQuitarDetalle"
        Me.btnQuitarDetalle.Size = New System.Drawing.Size(83, 27)
        Me.btnQuitarDetalle.TabIndex = 6
        Me.btnQuitarDetalle.Text = "Quitar Detalle"
        Me.btnQuitarDetalle.UseVisualStyleBackColor = True
        '
        'Formatos
        '
        Me.ClientSize = New System.Drawing.Size(377, 442)
        Me.Controls.Add(Me.dgvLista)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "Formatos"
        Me.Text = "Formatos de Impresión"
        CType(Me.dgvLista, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents btnOriginal As Button
    Friend WithEvents btnQuitar As Button
    Friend WithEvents btnBajar As Button
    Friend WithEvents btnSubir As Button
    Friend WithEvents dgvLista As DataGridView
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Panel2 As Panel
    Friend WithEvents Label1 As Label
    Friend WithEvents txtFiltrar As TextBox
    Friend WithEvents btnQuitarDetalle As Button
    Friend WithEvents btnSubirDetalle As Button
    Friend WithEvents btnBajarDetalle As Button
    Friend WithEvents btnDetalleOriginal As Button
End Class
