Namespace Gui
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EditarCuentaBancaria
    Inherits DORSANIA.Gui.FormEdicion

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
        Me.txtNumero = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.lblNumero = New System.Windows.Forms.Label()
        Me.lblNombre = New System.Windows.Forms.Label()
        Me.txtNombre = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.cbbBanco = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.lblBanco = New System.Windows.Forms.Label()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.btnGuardar = New System.Windows.Forms.Button()
        Me.cbbMoneda = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.txtOrden = New DORSANIA.General.Controles.Edicion.TextBoxNumero()
        Me.lblMoneda = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cbbEmpresa = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.lblEmpresa = New System.Windows.Forms.Label()
        Me.chbFiscal = New DORSANIA.General.Controles.Edicion.CheckBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtNumero
        '
        Me.txtNumero.Location = New System.Drawing.Point(91, 89)
        Me.txtNumero.MaxLength = 100
        Me.txtNumero.Name = "txtNumero"
        Me.txtNumero.Size = New System.Drawing.Size(318, 20)
        Me.txtNumero.TabIndex = 3
        '
        'lblNumero
        '
        Me.lblNumero.AutoSize = True
        Me.lblNumero.Location = New System.Drawing.Point(32, 92)
        Me.lblNumero.Name = "lblNumero"
        Me.lblNumero.Size = New System.Drawing.Size(47, 13)
        Me.lblNumero.TabIndex = 1
        Me.lblNumero.Text = "Número:"
        '
        'lblNombre
        '
        Me.lblNombre.AutoSize = True
        Me.lblNombre.Location = New System.Drawing.Point(32, 118)
        Me.lblNombre.Name = "lblNombre"
        Me.lblNombre.Size = New System.Drawing.Size(47, 13)
        Me.lblNombre.TabIndex = 3
        Me.lblNombre.Text = "Nombre:"
        '
        'txtNombre
        '
        Me.txtNombre.Location = New System.Drawing.Point(91, 115)
        Me.txtNombre.MaxLength = 200
        Me.txtNombre.Name = "txtNombre"
        Me.txtNombre.Size = New System.Drawing.Size(318, 20)
        Me.txtNombre.TabIndex = 4
        '
        'cbbBanco
        '
        Me.cbbBanco.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbbBanco.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbbBanco.FormattingEnabled = True
        Me.cbbBanco.Location = New System.Drawing.Point(91, 141)
        Me.cbbBanco.Name = "cbbBanco"
        Me.cbbBanco.restrict_values = False
        Me.cbbBanco.Size = New System.Drawing.Size(265, 21)
        Me.cbbBanco.TabIndex = 5
        '
        'lblBanco
        '
        Me.lblBanco.AutoSize = True
        Me.lblBanco.Location = New System.Drawing.Point(32, 144)
        Me.lblBanco.Name = "lblBanco"
        Me.lblBanco.Size = New System.Drawing.Size(41, 13)
        Me.lblBanco.TabIndex = 6
        Me.lblBanco.Text = "Banco:"
        '
        'btnCerrar
        '
        Me.btnCerrar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCerrar.Location = New System.Drawing.Point(232, 245)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(151, 38)
        Me.btnCerrar.TabIndex = 2
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'btnGuardar
        '
        Me.btnGuardar.Enabled = False
        Me.btnGuardar.Location = New System.Drawing.Point(75, 245)
        Me.btnGuardar.Name = "btnGuardar"
        Me.btnGuardar.Size = New System.Drawing.Size(151, 38)
        Me.btnGuardar.TabIndex = 1
        Me.btnGuardar.Text = "&Guardar"
        Me.btnGuardar.UseVisualStyleBackColor = True
        '
        'cbbMoneda
        '
        Me.cbbMoneda.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbbMoneda.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbbMoneda.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbMoneda.FormattingEnabled = True
        Me.cbbMoneda.Location = New System.Drawing.Point(91, 62)
        Me.cbbMoneda.Name = "cbbMoneda"
        Me.cbbMoneda.restrict_values = False
        Me.cbbMoneda.Size = New System.Drawing.Size(135, 21)
        Me.cbbMoneda.TabIndex = 2
        '
        'txtOrden
        '
        Me.txtOrden.Location = New System.Drawing.Point(91, 36)
        Me.txtOrden.Minimo = 0
        Me.txtOrden.Name = "txtOrden"
        Me.txtOrden.Numero = 0
        Me.txtOrden.Size = New System.Drawing.Size(50, 20)
        Me.txtOrden.TabIndex = 0
        Me.txtOrden.Text = "0"
        '
        'lblMoneda
        '
        Me.lblMoneda.AutoSize = True
        Me.lblMoneda.Location = New System.Drawing.Point(32, 65)
        Me.lblMoneda.Name = "lblMoneda"
        Me.lblMoneda.Size = New System.Drawing.Size(49, 13)
        Me.lblMoneda.TabIndex = 8
        Me.lblMoneda.Text = "Moneda:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(32, 39)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(39, 13)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "Orden:"
        '
        'cbbEmpresa
        '
        Me.cbbEmpresa.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbEmpresa.FormattingEnabled = True
        Me.cbbEmpresa.Location = New System.Drawing.Point(91, 168)
        Me.cbbEmpresa.Name = "cbbEmpresa"
        Me.cbbEmpresa.restrict_values = False
        Me.cbbEmpresa.Size = New System.Drawing.Size(265, 21)
        Me.cbbEmpresa.TabIndex = 6
        Me.cbbEmpresa.TabStop = False
        '
        'lblEmpresa
        '
        Me.lblEmpresa.AutoSize = True
        Me.lblEmpresa.Location = New System.Drawing.Point(32, 171)
        Me.lblEmpresa.Name = "lblEmpresa"
        Me.lblEmpresa.Size = New System.Drawing.Size(51, 13)
        Me.lblEmpresa.TabIndex = 11
        Me.lblEmpresa.Text = "Empresa:"
        '
        'chbFiscal
        '
        Me.chbFiscal.AutoSize = True
        Me.chbFiscal.Location = New System.Drawing.Point(280, 38)
        Me.chbFiscal.Name = "chbFiscal"
        Me.chbFiscal.Size = New System.Drawing.Size(53, 17)
        Me.chbFiscal.TabIndex = 1
        Me.chbFiscal.Text = "Fiscal"
        Me.chbFiscal.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cbbMoneda)
        Me.GroupBox1.Controls.Add(Me.chbFiscal)
        Me.GroupBox1.Controls.Add(Me.txtNumero)
        Me.GroupBox1.Controls.Add(Me.lblEmpresa)
        Me.GroupBox1.Controls.Add(Me.lblNumero)
        Me.GroupBox1.Controls.Add(Me.cbbEmpresa)
        Me.GroupBox1.Controls.Add(Me.txtNombre)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.lblNombre)
        Me.GroupBox1.Controls.Add(Me.txtOrden)
        Me.GroupBox1.Controls.Add(Me.cbbBanco)
        Me.GroupBox1.Controls.Add(Me.lblMoneda)
        Me.GroupBox1.Controls.Add(Me.lblBanco)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(449, 215)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Datos Generales"
        '
        'EditarCuentaBancaria
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CerrarButton = Me.btnCerrar
        Me.ClientSize = New System.Drawing.Size(474, 297)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnCerrar)
        Me.Controls.Add(Me.btnGuardar)
        Me.GuardarButton = Me.btnGuardar
        Me.KeyPreview = True
        Me.Name = "EditarCuentaBancaria"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents txtNumero As General.Controles.Edicion.TextBox
    Friend WithEvents lblNumero As System.Windows.Forms.Label
    Friend WithEvents lblNombre As System.Windows.Forms.Label
    Friend WithEvents txtNombre As General.Controles.Edicion.TextBox
    Friend WithEvents cbbBanco As General.Controles.Edicion.ComboBox
    Friend WithEvents lblBanco As System.Windows.Forms.Label
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents btnGuardar As System.Windows.Forms.Button
    Friend WithEvents cbbMoneda As General.Controles.Edicion.ComboBox
    Friend WithEvents txtOrden As General.Controles.Edicion.TextBoxNumero
    Friend WithEvents lblMoneda As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cbbEmpresa As General.Controles.Edicion.ComboBox
    Friend WithEvents lblEmpresa As System.Windows.Forms.Label
    Friend WithEvents chbFiscal As General.Controles.Edicion.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
End Class
End Namespace
