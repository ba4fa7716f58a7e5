Namespace Gui
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EditarDescuentoCantidad
    Inherits FormEdicion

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(EditarDescuentoCantidad))
        Me.btnGuardar = New System.Windows.Forms.Button()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtPorcentaje = New DORSANIA.General.Controles.Edicion.TextBoxPorcentaje()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtFin = New DORSANIA.General.Controles.Edicion.TextBoxFecha()
        Me.txtMonto = New DORSANIA.General.Controles.Edicion.TextBoxDecimal()
        Me.txtInicio = New DORSANIA.General.Controles.Edicion.TextBoxFecha()
        Me.txtDescripcion = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.rbMonto = New System.Windows.Forms.RadioButton()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtIncluye = New DORSANIA.General.Controles.Edicion.TextBoxDecimal()
        Me.rbPorcentaje = New System.Windows.Forms.RadioButton()
        Me.txtPorCada = New DORSANIA.General.Controles.Edicion.TextBoxDecimal()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.txtFiltrarProductos = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.labelProductos = New System.Windows.Forms.Label()
        Me.dgvProductos = New System.Windows.Forms.DataGridView()
        Me.btnSeleccionarProductos = New System.Windows.Forms.Button()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtCalcularHasta = New DORSANIA.General.Controles.TextBoxDecimal()
        Me.dgvCalculo = New System.Windows.Forms.DataGridView()
        Me.txtPrecioCalcular = New DORSANIA.General.Controles.TextBoxDecimal()
        Me.txtCalcularDesde = New DORSANIA.General.Controles.TextBoxDecimal()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        CType(Me.dgvProductos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.dgvCalculo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnGuardar
        '
        Me.btnGuardar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btnGuardar, "btnGuardar")
        Me.btnGuardar.Name = "btnGuardar"
        Me.btnGuardar.UseVisualStyleBackColor = True
        '
        'btnCerrar
        '
        Me.btnCerrar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btnCerrar, "btnCerrar")
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        Me.Label1.UseCompatibleTextRendering = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.txtPorcentaje)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.txtFin)
        Me.GroupBox1.Controls.Add(Me.txtMonto)
        Me.GroupBox1.Controls.Add(Me.txtInicio)
        Me.GroupBox1.Controls.Add(Me.txtDescripcion)
        Me.GroupBox1.Controls.Add(Me.rbMonto)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.txtIncluye)
        Me.GroupBox1.Controls.Add(Me.rbPorcentaje)
        Me.GroupBox1.Controls.Add(Me.txtPorCada)
        Me.GroupBox1.Controls.Add(Me.Label1)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'Label10
        '
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.Name = "Label10"
        Me.Label10.UseCompatibleTextRendering = True
        '
        'txtPorcentaje
        '
        Me.txtPorcentaje.Decimales = 3
        resources.ApplyResources(Me.txtPorcentaje, "txtPorcentaje")
        Me.txtPorcentaje.Name = "txtPorcentaje"
        Me.txtPorcentaje.Valor = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        Me.Label6.UseCompatibleTextRendering = True
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        Me.Label5.UseCompatibleTextRendering = True
        '
        'txtFin
        '
        resources.ApplyResources(Me.txtFin, "txtFin")
        Me.txtFin.Name = "txtFin"
        '
        'txtMonto
        '
        Me.txtMonto.decimales = 2
        Me.txtMonto.Formato = "g"
        resources.ApplyResources(Me.txtMonto, "txtMonto")
        Me.txtMonto.Minimo = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txtMonto.Name = "txtMonto"
        '
        'txtInicio
        '
        resources.ApplyResources(Me.txtInicio, "txtInicio")
        Me.txtInicio.Name = "txtInicio"
        '
        'txtDescripcion
        '
        resources.ApplyResources(Me.txtDescripcion, "txtDescripcion")
        Me.txtDescripcion.Name = "txtDescripcion"
        '
        'rbMonto
        '
        resources.ApplyResources(Me.rbMonto, "rbMonto")
        Me.rbMonto.Name = "rbMonto"
        Me.rbMonto.UseVisualStyleBackColor = True
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        Me.Label3.UseCompatibleTextRendering = True
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        Me.Label2.UseCompatibleTextRendering = True
        '
        'txtIncluye
        '
        Me.txtIncluye.decimales = 2
        Me.txtIncluye.Formato = "g"
        resources.ApplyResources(Me.txtIncluye, "txtIncluye")
        Me.txtIncluye.Minimo = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtIncluye.Name = "txtIncluye"
        '
        'rbPorcentaje
        '
        resources.ApplyResources(Me.rbPorcentaje, "rbPorcentaje")
        Me.rbPorcentaje.Checked = True
        Me.rbPorcentaje.Name = "rbPorcentaje"
        Me.rbPorcentaje.TabStop = True
        Me.rbPorcentaje.UseVisualStyleBackColor = True
        '
        'txtPorCada
        '
        Me.txtPorCada.decimales = 2
        Me.txtPorCada.Formato = "g"
        resources.ApplyResources(Me.txtPorCada, "txtPorCada")
        Me.txtPorCada.Minimo = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtPorCada.Name = "txtPorCada"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.txtFiltrarProductos)
        Me.GroupBox4.Controls.Add(Me.Label9)
        Me.GroupBox4.Controls.Add(Me.labelProductos)
        Me.GroupBox4.Controls.Add(Me.dgvProductos)
        Me.GroupBox4.Controls.Add(Me.btnSeleccionarProductos)
        resources.ApplyResources(Me.GroupBox4, "GroupBox4")
        Me.GroupBox4.Name = "GroupBox4"
        Me.TableLayoutPanel1.SetRowSpan(Me.GroupBox4, 2)
        Me.GroupBox4.TabStop = False
        '
        'txtFiltrarProductos
        '
        resources.ApplyResources(Me.txtFiltrarProductos, "txtFiltrarProductos")
        Me.txtFiltrarProductos.Name = "txtFiltrarProductos"
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.Name = "Label9"
        Me.Label9.UseCompatibleTextRendering = True
        '
        'labelProductos
        '
        resources.ApplyResources(Me.labelProductos, "labelProductos")
        Me.labelProductos.Name = "labelProductos"
        Me.labelProductos.UseCompatibleTextRendering = True
        '
        'dgvProductos
        '
        Me.dgvProductos.AllowUserToAddRows = False
        Me.dgvProductos.AllowUserToDeleteRows = False
        Me.dgvProductos.AllowUserToResizeRows = False
        resources.ApplyResources(Me.dgvProductos, "dgvProductos")
        Me.dgvProductos.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgvProductos.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dgvProductos.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgvProductos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvProductos.Name = "dgvProductos"
        Me.dgvProductos.ReadOnly = True
        Me.dgvProductos.RowHeadersVisible = False
        Me.dgvProductos.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvProductos.StandardTab = True
        Me.dgvProductos.TabStop = False
        '
        'btnSeleccionarProductos
        '
        resources.ApplyResources(Me.btnSeleccionarProductos, "btnSeleccionarProductos")
        Me.btnSeleccionarProductos.Name = "btnSeleccionarProductos"
        Me.btnSeleccionarProductos.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.GroupBox2, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.GroupBox1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.GroupBox4, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel2, 0, 2)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.txtCalcularHasta)
        Me.GroupBox2.Controls.Add(Me.dgvCalculo)
        Me.GroupBox2.Controls.Add(Me.txtPrecioCalcular)
        Me.GroupBox2.Controls.Add(Me.txtCalcularDesde)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.Label4)
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.TabStop = False
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.Name = "Label8"
        Me.Label8.UseCompatibleTextRendering = True
        '
        'txtCalcularHasta
        '
        Me.txtCalcularHasta.decimales = 2
        Me.txtCalcularHasta.Formato = "g"
        resources.ApplyResources(Me.txtCalcularHasta, "txtCalcularHasta")
        Me.txtCalcularHasta.Minimo = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtCalcularHasta.Name = "txtCalcularHasta"
        '
        'dgvCalculo
        '
        Me.dgvCalculo.AllowUserToAddRows = False
        Me.dgvCalculo.AllowUserToDeleteRows = False
        Me.dgvCalculo.AllowUserToResizeRows = False
        resources.ApplyResources(Me.dgvCalculo, "dgvCalculo")
        Me.dgvCalculo.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgvCalculo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dgvCalculo.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgvCalculo.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvCalculo.Name = "dgvCalculo"
        Me.dgvCalculo.ReadOnly = True
        Me.dgvCalculo.RowHeadersVisible = False
        Me.dgvCalculo.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvCalculo.StandardTab = True
        Me.dgvCalculo.TabStop = False
        '
        'txtPrecioCalcular
        '
        Me.txtPrecioCalcular.decimales = 2
        Me.txtPrecioCalcular.Formato = "g"
        resources.ApplyResources(Me.txtPrecioCalcular, "txtPrecioCalcular")
        Me.txtPrecioCalcular.Minimo = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtPrecioCalcular.Name = "txtPrecioCalcular"
        '
        'txtCalcularDesde
        '
        Me.txtCalcularDesde.decimales = 2
        Me.txtCalcularDesde.Formato = "g"
        resources.ApplyResources(Me.txtCalcularDesde, "txtCalcularDesde")
        Me.txtCalcularDesde.Minimo = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtCalcularDesde.Name = "txtCalcularDesde"
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        Me.Label7.UseCompatibleTextRendering = True
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        Me.Label4.UseCompatibleTextRendering = True
        '
        'TableLayoutPanel2
        '
        resources.ApplyResources(Me.TableLayoutPanel2, "TableLayoutPanel2")
        Me.TableLayoutPanel1.SetColumnSpan(Me.TableLayoutPanel2, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.Panel1, 1, 0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnGuardar)
        Me.Panel1.Controls.Add(Me.btnCerrar)
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'EditarDescuentoCantidad
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CerrarButton = Me.btnCerrar
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
        Me.GuardarButton = Me.btnGuardar
        Me.KeyPreview = True
        Me.MaximizeBox = True
        Me.Name = "EditarDescuentoCantidad"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        CType(Me.dgvProductos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.dgvCalculo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnGuardar As System.Windows.Forms.Button
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtIncluye As General.Controles.Edicion.TextBoxDecimal
    Friend WithEvents txtPorCada As General.Controles.Edicion.TextBoxDecimal
    Friend WithEvents rbMonto As System.Windows.Forms.RadioButton
    Friend WithEvents rbPorcentaje As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents dgvProductos As System.Windows.Forms.DataGridView
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtMonto As General.Controles.Edicion.TextBoxDecimal
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents txtDescripcion As General.Controles.Edicion.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtFin As General.Controles.Edicion.TextBoxFecha
    Friend WithEvents txtInicio As General.Controles.Edicion.TextBoxFecha
    Friend WithEvents txtPorcentaje As General.Controles.Edicion.TextBoxPorcentaje
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtPrecioCalcular As General.Controles.TextBoxDecimal
    Friend WithEvents txtCalcularDesde As General.Controles.TextBoxDecimal
    Friend WithEvents btnSeleccionarProductos As System.Windows.Forms.Button
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents labelProductos As System.Windows.Forms.Label
    Friend WithEvents dgvCalculo As DataGridView
    Friend WithEvents Label10 As Label
    Friend WithEvents txtFiltrarProductos As TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtCalcularHasta As General.Controles.TextBoxDecimal
End Class
End Namespace
