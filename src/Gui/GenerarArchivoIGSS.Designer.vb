Namespace Gui
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GenerarArchivoIGSS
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
        Me.btnGenerar = New System.Windows.Forms.Button()
        Me.btnLlenar = New System.Windows.Forms.Button()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtAño = New DORSANIA.General.Controles.TextBoxInteger()
        Me.cbbMes = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtEmision = New DORSANIA.General.Controles.TextBoxFecha()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtVersion = New System.Windows.Forms.TextBox()
        Me.btnPrueba = New System.Windows.Forms.Button()
        Me.dgvLineas = New System.Windows.Forms.DataGridView()
        Me.GroupBox3.SuspendLayout()
        CType(Me.dgvLineas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnGenerar
        '
        Me.btnGenerar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnGenerar.Location = New System.Drawing.Point(802, 630)
        Me.btnGenerar.Name = "btnGenerar"
        Me.btnGenerar.Size = New System.Drawing.Size(150, 30)
        Me.btnGenerar.TabIndex = 7
        Me.btnGenerar.Text = "Generar Archivo"
        Me.btnGenerar.UseVisualStyleBackColor = True
        '
        'btnLlenar
        '
        Me.btnLlenar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnLlenar.Location = New System.Drawing.Point(782, 44)
        Me.btnLlenar.Name = "btnLlenar"
        Me.btnLlenar.Size = New System.Drawing.Size(150, 30)
        Me.btnLlenar.TabIndex = 4
        Me.btnLlenar.Text = "Llenar Planilla"
        Me.btnLlenar.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox3.Controls.Add(Me.CheckBox1)
        Me.GroupBox3.Controls.Add(Me.Label3)
        Me.GroupBox3.Controls.Add(Me.txtAño)
        Me.GroupBox3.Controls.Add(Me.cbbMes)
        Me.GroupBox3.Controls.Add(Me.btnLlenar)
        Me.GroupBox3.Controls.Add(Me.Label5)
        Me.GroupBox3.Controls.Add(Me.txtEmision)
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Controls.Add(Me.txtVersion)
        Me.GroupBox3.Location = New System.Drawing.Point(14, 6)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(938, 100)
        Me.GroupBox3.TabIndex = 0
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Planilla"
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(432, 51)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(98, 17)
        Me.CheckBox1.TabIndex = 5
        Me.CheckBox1.Text = "Sin Movimiento"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(224, 33)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(56, 13)
        Me.Label3.TabIndex = 51
        Me.Label3.Text = "Mes y año"
        '
        'txtAño
        '
        Me.txtAño.Formato = "g"
        Me.txtAño.Location = New System.Drawing.Point(354, 49)
        Me.txtAño.Maximo = 2147483647
        Me.txtAño.Minimo = -2147483648
        Me.txtAño.Name = "txtAño"
        Me.txtAño.Numero = 0
        Me.txtAño.Size = New System.Drawing.Size(72, 20)
        Me.txtAño.TabIndex = 3
        Me.txtAño.Text = "0"
        Me.txtAño.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cbbMes
        '
        Me.cbbMes.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbbMes.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbbMes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbMes.FormattingEnabled = True
        Me.cbbMes.Location = New System.Drawing.Point(222, 49)
        Me.cbbMes.MaxDropDownItems = 12
        Me.cbbMes.Name = "cbbMes"
        Me.cbbMes.Size = New System.Drawing.Size(126, 21)
        Me.cbbMes.TabIndex = 2
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(9, 34)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(108, 13)
        Me.Label5.TabIndex = 48
        Me.Label5.Text = "Fecha de generación"
        '
        'txtEmision
        '
        Me.txtEmision.Location = New System.Drawing.Point(12, 50)
        Me.txtEmision.Name = "txtEmision"
        Me.txtEmision.Size = New System.Drawing.Size(100, 20)
        Me.txtEmision.TabIndex = 0
        Me.txtEmision.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(117, 34)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(101, 13)
        Me.Label2.TabIndex = 46
        Me.Label2.Text = "Versión del mensaje"
        '
        'txtVersion
        '
        Me.txtVersion.Location = New System.Drawing.Point(118, 50)
        Me.txtVersion.Name = "txtVersion"
        Me.txtVersion.Size = New System.Drawing.Size(98, 20)
        Me.txtVersion.TabIndex = 1
        '
        'btnPrueba
        '
        Me.btnPrueba.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPrueba.Location = New System.Drawing.Point(635, 630)
        Me.btnPrueba.Name = "btnPrueba"
        Me.btnPrueba.Size = New System.Drawing.Size(161, 30)
        Me.btnPrueba.TabIndex = 6
        Me.btnPrueba.Text = "Generar Archivo de Prueba"
        Me.btnPrueba.UseVisualStyleBackColor = True
        '
        'dgvLineas
        '
        Me.dgvLineas.AllowUserToAddRows = False
        Me.dgvLineas.AllowUserToResizeRows = False
        Me.dgvLineas.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvLineas.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgvLineas.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dgvLineas.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvLineas.Location = New System.Drawing.Point(14, 112)
        Me.dgvLineas.Name = "dgvLineas"
        Me.dgvLineas.Size = New System.Drawing.Size(938, 512)
        Me.dgvLineas.TabIndex = 23
        '
        'GenerarArchivoIGSS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(964, 672)
        Me.Controls.Add(Me.dgvLineas)
        Me.Controls.Add(Me.btnPrueba)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.btnGenerar)
        Me.MinimumSize = New System.Drawing.Size(980, 710)
        Me.Name = "GenerarArchivoIGSS"
        Me.Text = "Generar Planilla IGSS"
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.dgvLineas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnGenerar As Button
    Friend WithEvents btnLlenar As Button
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents Label3 As Label
    Friend WithEvents txtAño As General.Controles.TextBoxInteger
    Friend WithEvents cbbMes As ComboBox
    Friend WithEvents Label5 As Label
    Friend WithEvents txtEmision As General.Controles.TextBoxFecha
    Friend WithEvents Label2 As Label
    Friend WithEvents txtVersion As TextBox
    Friend WithEvents btnPrueba As Button
    Friend WithEvents CheckBox1 As CheckBox
    Friend WithEvents dgvLineas As DataGridView
    Private bsource As BindingSource
End Class
End Namespace
