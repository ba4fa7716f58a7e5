Namespace Gui
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class EditarPerfilImportacion
    Inherits FormEdicion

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
        Me.dgvColumnas = New System.Windows.Forms.DataGridView()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnGuardar = New System.Windows.Forms.Button()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.dgvAcciones = New System.Windows.Forms.DataGridView()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.btnBajar = New System.Windows.Forms.Button()
        Me.btnSubir = New System.Windows.Forms.Button()
        Me.btnEliminarAccion = New System.Windows.Forms.Button()
        Me.btnDuplicarAccion = New System.Windows.Forms.Button()
        Me.btnAgregarAccion = New System.Windows.Forms.Button()
        Me.flowIzquierda = New System.Windows.Forms.FlowLayoutPanel()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.cbbDestino = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.txtDescripcion = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.grArchivo = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.cbbTipoArchivo = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.panelCSV = New System.Windows.Forms.Panel()
        Me.cbbCodificacion = New DORSANIA.General.Controles.Edicion.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtDelimitadorTexto = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.txtDelimitador = New DORSANIA.General.Controles.Edicion.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.txtColumnasPorFila = New DORSANIA.General.Controles.Edicion.TextBoxNumero()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.panelExcel = New System.Windows.Forms.Panel()
        Me.txtHoja = New DORSANIA.General.Controles.Edicion.TextBoxNumero()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txtFilaDatos = New DORSANIA.General.Controles.Edicion.TextBoxNumero()
        Me.txtFilaEncabezado = New DORSANIA.General.Controles.Edicion.TextBoxNumero()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        CType(Me.dgvColumnas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        CType(Me.dgvAcciones, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.flowIzquierda.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.grArchivo.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.panelCSV.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.panelExcel.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'dgvColumnas
        '
        Me.dgvColumnas.AllowUserToAddRows = False
        Me.dgvColumnas.AllowUserToDeleteRows = False
        Me.dgvColumnas.AllowUserToResizeRows = False
        Me.dgvColumnas.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgvColumnas.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvColumnas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvColumnas.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.dgvColumnas.Enabled = False
        Me.dgvColumnas.Location = New System.Drawing.Point(3, 16)
        Me.dgvColumnas.Name = "dgvColumnas"
        Me.dgvColumnas.RowHeadersVisible = False
        Me.dgvColumnas.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgvColumnas.Size = New System.Drawing.Size(513, 226)
        Me.dgvColumnas.TabIndex = 93
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.dgvColumnas)
        Me.GroupBox4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox4.Location = New System.Drawing.Point(412, 3)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(519, 245)
        Me.GroupBox4.TabIndex = 94
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Columnas de Origen y Destino"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 409.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.Panel1, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.GroupBox5, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.GroupBox4, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.flowIzquierda, 0, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 3
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 59.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(934, 561)
        Me.TableLayoutPanel1.TabIndex = 97
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnGuardar)
        Me.Panel1.Controls.Add(Me.btnCerrar)
        Me.Panel1.Location = New System.Drawing.Point(3, 505)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(394, 47)
        Me.Panel1.TabIndex = 100
        '
        'btnGuardar
        '
        Me.btnGuardar.Location = New System.Drawing.Point(54, 5)
        Me.btnGuardar.Name = "btnGuardar"
        Me.btnGuardar.Size = New System.Drawing.Size(139, 39)
        Me.btnGuardar.TabIndex = 95
        Me.btnGuardar.Text = "&Guardar"
        Me.btnGuardar.UseVisualStyleBackColor = True
        '
        'btnCerrar
        '
        Me.btnCerrar.Location = New System.Drawing.Point(199, 5)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(139, 39)
        Me.btnCerrar.TabIndex = 96
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox5.Controls.Add(Me.TableLayoutPanel2)
        Me.GroupBox5.Location = New System.Drawing.Point(412, 254)
        Me.GroupBox5.Name = "GroupBox5"
        Me.TableLayoutPanel1.SetRowSpan(Me.GroupBox5, 2)
        Me.GroupBox5.Size = New System.Drawing.Size(519, 304)
        Me.GroupBox5.TabIndex = 95
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Acciones para limpiar y transformar datos"
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 1
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.dgvAcciones, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Panel2, 0, 1)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(3, 16)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 2
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(513, 285)
        Me.TableLayoutPanel2.TabIndex = 94
        '
        'dgvAcciones
        '
        Me.dgvAcciones.AllowUserToAddRows = False
        Me.dgvAcciones.AllowUserToDeleteRows = False
        Me.dgvAcciones.AllowUserToResizeRows = False
        Me.dgvAcciones.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgvAcciones.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dgvAcciones.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgvAcciones.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvAcciones.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvAcciones.Enabled = False
        Me.dgvAcciones.Location = New System.Drawing.Point(3, 3)
        Me.dgvAcciones.Name = "dgvAcciones"
        Me.dgvAcciones.ReadOnly = True
        Me.dgvAcciones.RowHeadersVisible = False
        Me.dgvAcciones.RowTemplate.Height = 18
        Me.dgvAcciones.RowTemplate.ReadOnly = True
        Me.dgvAcciones.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvAcciones.Size = New System.Drawing.Size(507, 239)
        Me.dgvAcciones.TabIndex = 103
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel2.Controls.Add(Me.btnBajar)
        Me.Panel2.Controls.Add(Me.btnSubir)
        Me.Panel2.Controls.Add(Me.btnEliminarAccion)
        Me.Panel2.Controls.Add(Me.btnDuplicarAccion)
        Me.Panel2.Controls.Add(Me.btnAgregarAccion)
        Me.Panel2.Location = New System.Drawing.Point(3, 248)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(507, 34)
        Me.Panel2.TabIndex = 102
        '
        'btnBajar
        '
        Me.btnBajar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnBajar.Enabled = False
        Me.btnBajar.Location = New System.Drawing.Point(64, 1)
        Me.btnBajar.Name = "btnBajar"
        Me.btnBajar.Size = New System.Drawing.Size(55, 30)
        Me.btnBajar.TabIndex = 99
        Me.btnBajar.Text = "Bajar"
        Me.btnBajar.UseVisualStyleBackColor = True
        '
        'btnSubir
        '
        Me.btnSubir.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnSubir.Enabled = False
        Me.btnSubir.Location = New System.Drawing.Point(3, 1)
        Me.btnSubir.Name = "btnSubir"
        Me.btnSubir.Size = New System.Drawing.Size(55, 30)
        Me.btnSubir.TabIndex = 98
        Me.btnSubir.Text = "Subir"
        Me.btnSubir.UseVisualStyleBackColor = True
        '
        'btnEliminarAccion
        '
        Me.btnEliminarAccion.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEliminarAccion.Enabled = False
        Me.btnEliminarAccion.Location = New System.Drawing.Point(225, 0)
        Me.btnEliminarAccion.Name = "btnEliminarAccion"
        Me.btnEliminarAccion.Size = New System.Drawing.Size(89, 30)
        Me.btnEliminarAccion.TabIndex = 97
        Me.btnEliminarAccion.Text = "Eliminar"
        Me.btnEliminarAccion.UseVisualStyleBackColor = True
        '
        'btnDuplicarAccion
        '
        Me.btnDuplicarAccion.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDuplicarAccion.Enabled = False
        Me.btnDuplicarAccion.Location = New System.Drawing.Point(320, 0)
        Me.btnDuplicarAccion.Name = "btnDuplicarAccion"
        Me.btnDuplicarAccion.Size = New System.Drawing.Size(89, 30)
        Me.btnDuplicarAccion.TabIndex = 96
        Me.btnDuplicarAccion.Text = "Duplicar"
        Me.btnDuplicarAccion.UseVisualStyleBackColor = True
        '
        'btnAgregarAccion
        '
        Me.btnAgregarAccion.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAgregarAccion.Enabled = False
        Me.btnAgregarAccion.Location = New System.Drawing.Point(415, 0)
        Me.btnAgregarAccion.Name = "btnAgregarAccion"
        Me.btnAgregarAccion.Size = New System.Drawing.Size(89, 30)
        Me.btnAgregarAccion.TabIndex = 95
        Me.btnAgregarAccion.Text = "Agregar"
        Me.btnAgregarAccion.UseVisualStyleBackColor = True
        '
        'flowIzquierda
        '
        Me.flowIzquierda.Controls.Add(Me.GroupBox3)
        Me.flowIzquierda.Controls.Add(Me.grArchivo)
        Me.flowIzquierda.Controls.Add(Me.GroupBox1)
        Me.flowIzquierda.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flowIzquierda.Location = New System.Drawing.Point(3, 3)
        Me.flowIzquierda.Name = "flowIzquierda"
        Me.TableLayoutPanel1.SetRowSpan(Me.flowIzquierda, 2)
        Me.flowIzquierda.Size = New System.Drawing.Size(403, 496)
        Me.flowIzquierda.TabIndex = 98
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.cbbDestino)
        Me.GroupBox3.Controls.Add(Me.txtDescripcion)
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Controls.Add(Me.Label3)
        Me.GroupBox3.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox3.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(394, 126)
        Me.GroupBox3.TabIndex = 95
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Datos Generales del Perfil"
        '
        'cbbDestino
        '
        Me.cbbDestino.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbDestino.FormattingEnabled = True
        Me.cbbDestino.Location = New System.Drawing.Point(14, 83)
        Me.cbbDestino.Name = "cbbDestino"
        Me.cbbDestino.restrict_values = False
        Me.cbbDestino.Size = New System.Drawing.Size(346, 21)
        Me.cbbDestino.TabIndex = 12
        '
        'txtDescripcion
        '
        Me.txtDescripcion.Location = New System.Drawing.Point(14, 44)
        Me.txtDescripcion.Name = "txtDescripcion"
        Me.txtDescripcion.Size = New System.Drawing.Size(345, 20)
        Me.txtDescripcion.TabIndex = 11
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(14, 28)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(63, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Descripción"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(14, 67)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(43, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Destino"
        '
        'grArchivo
        '
        Me.grArchivo.Controls.Add(Me.FlowLayoutPanel1)
        Me.grArchivo.Dock = System.Windows.Forms.DockStyle.Top
        Me.grArchivo.Location = New System.Drawing.Point(3, 135)
        Me.grArchivo.Name = "grArchivo"
        Me.grArchivo.Size = New System.Drawing.Size(394, 200)
        Me.grArchivo.TabIndex = 94
        Me.grArchivo.TabStop = False
        Me.grArchivo.Text = "Archivo de Origen"
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel6)
        Me.FlowLayoutPanel1.Controls.Add(Me.panelCSV)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel4)
        Me.FlowLayoutPanel1.Controls.Add(Me.panelExcel)
        Me.FlowLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(3, 16)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(388, 181)
        Me.FlowLayoutPanel1.TabIndex = 103
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.cbbTipoArchivo)
        Me.Panel6.Controls.Add(Me.Label1)
        Me.Panel6.Location = New System.Drawing.Point(0, 0)
        Me.Panel6.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(371, 35)
        Me.Panel6.TabIndex = 106
        '
        'cbbTipoArchivo
        '
        Me.cbbTipoArchivo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbTipoArchivo.FormattingEnabled = True
        Me.cbbTipoArchivo.Location = New System.Drawing.Point(129, 8)
        Me.cbbTipoArchivo.Name = "cbbTipoArchivo"
        Me.cbbTipoArchivo.restrict_values = False
        Me.cbbTipoArchivo.Size = New System.Drawing.Size(201, 21)
        Me.cbbTipoArchivo.TabIndex = 98
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(41, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(82, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Tipo de Archivo"
        '
        'panelCSV
        '
        Me.panelCSV.Controls.Add(Me.cbbCodificacion)
        Me.panelCSV.Controls.Add(Me.Label4)
        Me.panelCSV.Controls.Add(Me.txtDelimitadorTexto)
        Me.panelCSV.Controls.Add(Me.txtDelimitador)
        Me.panelCSV.Controls.Add(Me.Label5)
        Me.panelCSV.Controls.Add(Me.Label8)
        Me.panelCSV.Location = New System.Drawing.Point(0, 35)
        Me.panelCSV.Margin = New System.Windows.Forms.Padding(0)
        Me.panelCSV.Name = "panelCSV"
        Me.panelCSV.Size = New System.Drawing.Size(371, 81)
        Me.panelCSV.TabIndex = 104
        '
        'cbbCodificacion
        '
        Me.cbbCodificacion.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbCodificacion.FormattingEnabled = True
        Me.cbbCodificacion.Location = New System.Drawing.Point(129, 3)
        Me.cbbCodificacion.Name = "cbbCodificacion"
        Me.cbbCodificacion.restrict_values = False
        Me.cbbCodificacion.Size = New System.Drawing.Size(201, 21)
        Me.cbbCodificacion.TabIndex = 99
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(57, 6)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(65, 13)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Codificación"
        '
        'txtDelimitadorTexto
        '
        Me.txtDelimitadorTexto.Location = New System.Drawing.Point(129, 56)
        Me.txtDelimitadorTexto.Name = "txtDelimitadorTexto"
        Me.txtDelimitadorTexto.Size = New System.Drawing.Size(55, 20)
        Me.txtDelimitadorTexto.TabIndex = 101
        Me.txtDelimitadorTexto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtDelimitador
        '
        Me.txtDelimitador.Location = New System.Drawing.Point(129, 30)
        Me.txtDelimitador.Name = "txtDelimitador"
        Me.txtDelimitador.Size = New System.Drawing.Size(55, 20)
        Me.txtDelimitador.TabIndex = 100
        Me.txtDelimitador.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(6, 33)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(117, 13)
        Me.Label5.TabIndex = 93
        Me.Label5.Text = "Delimitador de columna"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(23, 59)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(100, 13)
        Me.Label8.TabIndex = 95
        Me.Label8.Text = "Delimitador de texto"
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.txtColumnasPorFila)
        Me.Panel4.Controls.Add(Me.Label7)
        Me.Panel4.Location = New System.Drawing.Point(0, 116)
        Me.Panel4.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(371, 28)
        Me.Panel4.TabIndex = 105
        '
        'txtColumnasPorFila
        '
        Me.txtColumnasPorFila.Location = New System.Drawing.Point(129, 3)
        Me.txtColumnasPorFila.Minimo = 0
        Me.txtColumnasPorFila.Name = "txtColumnasPorFila"
        Me.txtColumnasPorFila.Numero = 1
        Me.txtColumnasPorFila.Size = New System.Drawing.Size(56, 20)
        Me.txtColumnasPorFila.TabIndex = 102
        Me.txtColumnasPorFila.Text = "1"
        Me.txtColumnasPorFila.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(36, 6)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(87, 13)
        Me.Label7.TabIndex = 97
        Me.Label7.Text = "Columnas por fila"
        '
        'panelExcel
        '
        Me.panelExcel.Controls.Add(Me.txtHoja)
        Me.panelExcel.Controls.Add(Me.Label10)
        Me.panelExcel.Location = New System.Drawing.Point(0, 144)
        Me.panelExcel.Margin = New System.Windows.Forms.Padding(0)
        Me.panelExcel.Name = "panelExcel"
        Me.panelExcel.Size = New System.Drawing.Size(371, 29)
        Me.panelExcel.TabIndex = 107
        '
        'txtHoja
        '
        Me.txtHoja.Location = New System.Drawing.Point(129, 4)
        Me.txtHoja.Minimo = 0
        Me.txtHoja.Name = "txtHoja"
        Me.txtHoja.Numero = 1
        Me.txtHoja.Size = New System.Drawing.Size(56, 20)
        Me.txtHoja.TabIndex = 103
        Me.txtHoja.Text = "1"
        Me.txtHoja.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(35, 7)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(88, 13)
        Me.Label10.TabIndex = 100
        Me.Label10.Text = "# Hoja a importar"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtFilaDatos)
        Me.GroupBox1.Controls.Add(Me.txtFilaEncabezado)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox1.Location = New System.Drawing.Point(3, 341)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(391, 83)
        Me.GroupBox1.TabIndex = 96
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Ubicación de los datos dentro del archivo"
        '
        'txtFilaDatos
        '
        Me.txtFilaDatos.Location = New System.Drawing.Point(107, 46)
        Me.txtFilaDatos.Minimo = 0
        Me.txtFilaDatos.Name = "txtFilaDatos"
        Me.txtFilaDatos.Numero = 2
        Me.txtFilaDatos.Size = New System.Drawing.Size(83, 20)
        Me.txtFilaDatos.TabIndex = 104
        Me.txtFilaDatos.Text = "2"
        Me.txtFilaDatos.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtFilaEncabezado
        '
        Me.txtFilaEncabezado.Location = New System.Drawing.Point(14, 46)
        Me.txtFilaEncabezado.Minimo = 0
        Me.txtFilaEncabezado.Name = "txtFilaEncabezado"
        Me.txtFilaEncabezado.Numero = 1
        Me.txtFilaEncabezado.Size = New System.Drawing.Size(83, 20)
        Me.txtFilaEncabezado.TabIndex = 103
        Me.txtFilaEncabezado.Text = "1"
        Me.txtFilaEncabezado.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(11, 30)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(86, 13)
        Me.Label9.TabIndex = 91
        Me.Label9.Text = "Fila Encabezado"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(106, 29)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(78, 13)
        Me.Label6.TabIndex = 87
        Me.Label6.Text = "1era Fila Datos"
        '
        'EditarPerfilImportacion
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CerrarButton = Me.btnCerrar
        Me.ClientSize = New System.Drawing.Size(934, 561)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
        Me.GuardarButton = Me.btnGuardar
        Me.MaximizeBox = True
        Me.MinimumSize = New System.Drawing.Size(950, 600)
        Me.Name = "EditarPerfilImportacion"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.Text = "Perfil de Importación de Datos"
        CType(Me.dgvColumnas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        CType(Me.dgvAcciones, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.flowIzquierda.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.grArchivo.ResumeLayout(False)
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.panelCSV.ResumeLayout(False)
        Me.panelCSV.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.panelExcel.ResumeLayout(False)
        Me.panelExcel.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents dgvColumnas As System.Windows.Forms.DataGridView
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents flowIzquierda As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents grArchivo As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnGuardar As System.Windows.Forms.Button
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cbbDestino As General.Controles.Edicion.ComboBox
    Friend WithEvents txtDescripcion As General.Controles.Edicion.TextBox
    Friend WithEvents txtColumnasPorFila As General.Controles.Edicion.TextBoxNumero
    Friend WithEvents txtDelimitadorTexto As General.Controles.Edicion.TextBox
    Friend WithEvents txtDelimitador As General.Controles.Edicion.TextBox
    Friend WithEvents cbbCodificacion As General.Controles.Edicion.ComboBox
    Friend WithEvents cbbTipoArchivo As General.Controles.Edicion.ComboBox
    Friend WithEvents txtFilaDatos As General.Controles.Edicion.TextBoxNumero
    Friend WithEvents txtFilaEncabezado As General.Controles.Edicion.TextBoxNumero
    Friend WithEvents TableLayoutPanel2 As TableLayoutPanel
    Friend WithEvents dgvAcciones As DataGridView
    Friend WithEvents Panel2 As Panel
    Friend WithEvents btnEliminarAccion As Button
    Friend WithEvents btnDuplicarAccion As Button
    Friend WithEvents btnAgregarAccion As Button
    Friend WithEvents btnBajar As Button
    Friend WithEvents btnSubir As Button
    Friend WithEvents FlowLayoutPanel1 As FlowLayoutPanel
    Friend WithEvents Panel6 As Panel
    Friend WithEvents panelCSV As Panel
    Friend WithEvents Panel4 As Panel
    Friend WithEvents panelExcel As Panel
    Friend WithEvents txtHoja As General.Controles.Edicion.TextBoxNumero
    Friend WithEvents Label10 As Label
End Class
End Namespace
