Namespace Gui
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ImportarVentas
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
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

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.txtArchivo = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnArchivo = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnImportar = New System.Windows.Forms.Button()
        Me.btnComprobar = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.lblProductosDetectados = New DORSANIA.General.Controles.LabelFormato()
        Me.lblClientesDetectados = New DORSANIA.General.Controles.LabelFormato()
        Me.lblVentasDetectadas = New DORSANIA.General.Controles.LabelFormato()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.lblProductosImportar = New DORSANIA.General.Controles.LabelFormato()
        Me.lblClientesImportar = New DORSANIA.General.Controles.LabelFormato()
        Me.lblVentasImportar = New DORSANIA.General.Controles.LabelFormato()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.lblProductosExistentes = New DORSANIA.General.Controles.LabelFormato()
        Me.lblClientesExistentes = New DORSANIA.General.Controles.LabelFormato()
        Me.lblVentasExistentes = New DORSANIA.General.Controles.LabelFormato()
        Me.btnNuevos = New System.Windows.Forms.Button()
        Me.btnExistentes = New System.Windows.Forms.Button()
        Me.BgWorkerComprobar = New System.ComponentModel.BackgroundWorker()
        Me.ProgressBarImportar = New System.Windows.Forms.ProgressBar()
        Me.ProgressComprobar = New System.Windows.Forms.ProgressBar()
        Me.labelComprobar = New System.Windows.Forms.Label()
        Me.BgWorkerImportar = New System.ComponentModel.BackgroundWorker()
        Me.cbbOrigen = New System.Windows.Forms.ComboBox()
        Me.cbbVendedor = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtArchivo
        '
        Me.txtArchivo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtArchivo.Location = New System.Drawing.Point(12, 41)
        Me.txtArchivo.Name = "txtArchivo"
        Me.txtArchivo.Size = New System.Drawing.Size(437, 20)
        Me.txtArchivo.TabIndex = 0
        Me.txtArchivo.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 25)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(170, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "1. Seleccione el archivo a importar"
        '
        'btnArchivo
        '
        Me.btnArchivo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnArchivo.Location = New System.Drawing.Point(455, 39)
        Me.btnArchivo.Name = "btnArchivo"
        Me.btnArchivo.Size = New System.Drawing.Size(36, 23)
        Me.btnArchivo.TabIndex = 0
        Me.btnArchivo.Text = "..."
        Me.btnArchivo.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(9, 80)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(154, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "2. Comprobar datos del archivo"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(9, 257)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(266, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "3. Seleccione la bodega que se asignará a cada venta"
        '
        'btnImportar
        '
        Me.btnImportar.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnImportar.Location = New System.Drawing.Point(199, 386)
        Me.btnImportar.Name = "btnImportar"
        Me.btnImportar.Size = New System.Drawing.Size(103, 43)
        Me.btnImportar.TabIndex = 6
        Me.btnImportar.Text = "Importar"
        Me.btnImportar.UseVisualStyleBackColor = True
        '
        'btnComprobar
        '
        Me.btnComprobar.Location = New System.Drawing.Point(169, 75)
        Me.btnComprobar.Name = "btnComprobar"
        Me.btnComprobar.Size = New System.Drawing.Size(75, 23)
        Me.btnComprobar.TabIndex = 1
        Me.btnComprobar.Text = "Comprobar"
        Me.btnComprobar.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.lblProductosDetectados)
        Me.GroupBox2.Controls.Add(Me.lblClientesDetectados)
        Me.GroupBox2.Controls.Add(Me.lblVentasDetectadas)
        Me.GroupBox2.Location = New System.Drawing.Point(86, 104)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(105, 100)
        Me.GroupBox2.TabIndex = 8
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Detectado"
        '
        'lblProductosDetectados
        '
        Me.lblProductosDetectados.Location = New System.Drawing.Point(23, 66)
        Me.lblProductosDetectados.Name = "lblProductosDetectados"
        Me.lblProductosDetectados.Size = New System.Drawing.Size(70, 13)
        Me.lblProductosDetectados.TabIndex = 12
        Me.lblProductosDetectados.Text = "0"
        Me.lblProductosDetectados.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblClientesDetectados
        '
        Me.lblClientesDetectados.Location = New System.Drawing.Point(23, 43)
        Me.lblClientesDetectados.Name = "lblClientesDetectados"
        Me.lblClientesDetectados.Size = New System.Drawing.Size(70, 13)
        Me.lblClientesDetectados.TabIndex = 11
        Me.lblClientesDetectados.Text = "0"
        Me.lblClientesDetectados.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblVentasDetectadas
        '
        Me.lblVentasDetectadas.Location = New System.Drawing.Point(23, 21)
        Me.lblVentasDetectadas.Name = "lblVentasDetectadas"
        Me.lblVentasDetectadas.Size = New System.Drawing.Size(70, 13)
        Me.lblVentasDetectadas.TabIndex = 10
        Me.lblVentasDetectadas.Text = "0"
        Me.lblVentasDetectadas.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(22, 170)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(58, 13)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "Productos:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(22, 147)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(47, 13)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "Clientes:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(22, 125)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(43, 13)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "Ventas:"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.lblProductosImportar)
        Me.GroupBox3.Controls.Add(Me.lblClientesImportar)
        Me.GroupBox3.Controls.Add(Me.lblVentasImportar)
        Me.GroupBox3.Location = New System.Drawing.Point(197, 104)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(105, 100)
        Me.GroupBox3.TabIndex = 9
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Nuevo"
        '
        'lblProductosImportar
        '
        Me.lblProductosImportar.Location = New System.Drawing.Point(18, 66)
        Me.lblProductosImportar.Name = "lblProductosImportar"
        Me.lblProductosImportar.Size = New System.Drawing.Size(70, 13)
        Me.lblProductosImportar.TabIndex = 15
        Me.lblProductosImportar.Text = "0"
        Me.lblProductosImportar.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblClientesImportar
        '
        Me.lblClientesImportar.Location = New System.Drawing.Point(18, 43)
        Me.lblClientesImportar.Name = "lblClientesImportar"
        Me.lblClientesImportar.Size = New System.Drawing.Size(70, 13)
        Me.lblClientesImportar.TabIndex = 14
        Me.lblClientesImportar.Text = "0"
        Me.lblClientesImportar.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblVentasImportar
        '
        Me.lblVentasImportar.Location = New System.Drawing.Point(18, 21)
        Me.lblVentasImportar.Name = "lblVentasImportar"
        Me.lblVentasImportar.Size = New System.Drawing.Size(70, 13)
        Me.lblVentasImportar.TabIndex = 13
        Me.lblVentasImportar.Text = "0"
        Me.lblVentasImportar.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.lblProductosExistentes)
        Me.GroupBox4.Controls.Add(Me.lblClientesExistentes)
        Me.GroupBox4.Controls.Add(Me.lblVentasExistentes)
        Me.GroupBox4.Location = New System.Drawing.Point(308, 104)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(105, 100)
        Me.GroupBox4.TabIndex = 12
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Existente"
        '
        'lblProductosExistentes
        '
        Me.lblProductosExistentes.Location = New System.Drawing.Point(18, 66)
        Me.lblProductosExistentes.Name = "lblProductosExistentes"
        Me.lblProductosExistentes.Size = New System.Drawing.Size(70, 13)
        Me.lblProductosExistentes.TabIndex = 15
        Me.lblProductosExistentes.Text = "0"
        Me.lblProductosExistentes.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblClientesExistentes
        '
        Me.lblClientesExistentes.Location = New System.Drawing.Point(18, 43)
        Me.lblClientesExistentes.Name = "lblClientesExistentes"
        Me.lblClientesExistentes.Size = New System.Drawing.Size(70, 13)
        Me.lblClientesExistentes.TabIndex = 14
        Me.lblClientesExistentes.Text = "0"
        Me.lblClientesExistentes.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblVentasExistentes
        '
        Me.lblVentasExistentes.Location = New System.Drawing.Point(18, 21)
        Me.lblVentasExistentes.Name = "lblVentasExistentes"
        Me.lblVentasExistentes.Size = New System.Drawing.Size(70, 13)
        Me.lblVentasExistentes.TabIndex = 13
        Me.lblVentasExistentes.Text = "0"
        Me.lblVentasExistentes.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'btnNuevos
        '
        Me.btnNuevos.Location = New System.Drawing.Point(218, 210)
        Me.btnNuevos.Name = "btnNuevos"
        Me.btnNuevos.Size = New System.Drawing.Size(59, 23)
        Me.btnNuevos.TabIndex = 2
        Me.btnNuevos.Text = "Ver"
        Me.btnNuevos.UseVisualStyleBackColor = True
        '
        'btnExistentes
        '
        Me.btnExistentes.Location = New System.Drawing.Point(329, 210)
        Me.btnExistentes.Name = "btnExistentes"
        Me.btnExistentes.Size = New System.Drawing.Size(59, 23)
        Me.btnExistentes.TabIndex = 3
        Me.btnExistentes.Text = "Ver"
        Me.btnExistentes.UseVisualStyleBackColor = True
        '
        'BgWorkerComprobar
        '
        Me.BgWorkerComprobar.WorkerReportsProgress = True
        Me.BgWorkerComprobar.WorkerSupportsCancellation = True
        '
        'ProgressBarImportar
        '
        Me.ProgressBarImportar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProgressBarImportar.Location = New System.Drawing.Point(12, 435)
        Me.ProgressBarImportar.Name = "ProgressBarImportar"
        Me.ProgressBarImportar.Size = New System.Drawing.Size(479, 23)
        Me.ProgressBarImportar.TabIndex = 13
        '
        'ProgressComprobar
        '
        Me.ProgressComprobar.Location = New System.Drawing.Point(250, 75)
        Me.ProgressComprobar.Name = "ProgressComprobar"
        Me.ProgressComprobar.Size = New System.Drawing.Size(163, 23)
        Me.ProgressComprobar.TabIndex = 13
        '
        'labelComprobar
        '
        Me.labelComprobar.Location = New System.Drawing.Point(419, 105)
        Me.labelComprobar.Name = "labelComprobar"
        Me.labelComprobar.Size = New System.Drawing.Size(80, 13)
        Me.labelComprobar.TabIndex = 14
        '
        'BgWorkerImportar
        '
        Me.BgWorkerImportar.WorkerReportsProgress = True
        Me.BgWorkerImportar.WorkerSupportsCancellation = True
        '
        'cbbOrigen
        '
        Me.cbbOrigen.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbOrigen.FormattingEnabled = True
        Me.cbbOrigen.Location = New System.Drawing.Point(25, 277)
        Me.cbbOrigen.Name = "cbbOrigen"
        Me.cbbOrigen.Size = New System.Drawing.Size(388, 21)
        Me.cbbOrigen.TabIndex = 4
        '
        'cbbVendedor
        '
        Me.cbbVendedor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbVendedor.FormattingEnabled = True
        Me.cbbVendedor.Location = New System.Drawing.Point(27, 333)
        Me.cbbVendedor.Name = "cbbVendedor"
        Me.cbbVendedor.Size = New System.Drawing.Size(388, 21)
        Me.cbbVendedor.TabIndex = 5
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(11, 313)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(266, 13)
        Me.Label7.TabIndex = 16
        Me.Label7.Text = "4. Seleccione el vendedor que se asignará cada venta"
        '
        'ImportarVentas
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(503, 468)
        Me.Controls.Add(Me.cbbVendedor)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.cbbOrigen)
        Me.Controls.Add(Me.labelComprobar)
        Me.Controls.Add(Me.ProgressComprobar)
        Me.Controls.Add(Me.ProgressBarImportar)
        Me.Controls.Add(Me.btnExistentes)
        Me.Controls.Add(Me.btnNuevos)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.btnComprobar)
        Me.Controls.Add(Me.btnImportar)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btnArchivo)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtArchivo)
        Me.Name = "ImportarVentas"
        Me.Text = "Importar"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents txtArchivo As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents btnArchivo As Button
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents btnImportar As Button
    Friend WithEvents btnComprobar As Button
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents Label6 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents lblVentasDetectadas As General.Controles.LabelFormato
    Friend WithEvents lblProductosDetectados As General.Controles.LabelFormato
    Friend WithEvents lblClientesDetectados As General.Controles.LabelFormato
    Friend WithEvents lblProductosImportar As General.Controles.LabelFormato
    Friend WithEvents lblClientesImportar As General.Controles.LabelFormato
    Friend WithEvents lblVentasImportar As General.Controles.LabelFormato
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents lblProductosExistentes As General.Controles.LabelFormato
    Friend WithEvents lblClientesExistentes As General.Controles.LabelFormato
    Friend WithEvents lblVentasExistentes As General.Controles.LabelFormato
    Friend WithEvents btnNuevos As Button
    Friend WithEvents btnExistentes As Button
    Friend WithEvents BgWorkerComprobar As System.ComponentModel.BackgroundWorker
    Friend WithEvents ProgressBarImportar As ProgressBar
    Friend WithEvents ProgressComprobar As ProgressBar
    Friend WithEvents labelComprobar As Label
    Friend WithEvents BgWorkerImportar As System.ComponentModel.BackgroundWorker
    Friend WithEvents cbbOrigen As ComboBox
    Friend WithEvents cbbVendedor As ComboBox
    Friend WithEvents Label7 As Label
End Class
End Namespace
