Namespace Gui
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AdministrarUsuarios
    Inherits Form

    'Descartar invalidaciones de formulario generadas por el Diseñador de Windows Forms para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AdministrarUsuarios))
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.btnCambiarPasswd = New System.Windows.Forms.ToolStripDropDownButton()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.pnlTop = New System.Windows.Forms.Panel()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.btnTodos = New System.Windows.Forms.Button()
        Me.txtFiltrarPermisos = New System.Windows.Forms.TextBox()
        Me.cbbTipo = New System.Windows.Forms.ComboBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.chkDesactivados = New System.Windows.Forms.CheckBox()
        Me.txtBuscar = New System.Windows.Forms.TextBox()
        Me.pnlUsuarios = New System.Windows.Forms.Panel()
        Me.lstUsuarios = New System.Windows.Forms.ListBox()
        Me.pnlPermisos = New System.Windows.Forms.Panel()
        Me.lstTareas = New System.Windows.Forms.CheckedListBox()
        Me.pnlDescripcion = New System.Windows.Forms.Panel()
        Me.lblDescripcion = New System.Windows.Forms.Label()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.ImprimirToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AgregarNuevoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.CopiarPermisosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TodosLosPermisosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SinPermisosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ListaPermisos = New PerpetuumSoft.Reporting.Components.InlineReportSlot(Me.components)
        Me.StatusStrip1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.pnlTop.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.pnlUsuarios.SuspendLayout()
        Me.pnlPermisos.SuspendLayout()
        Me.pnlDescripcion.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnCambiarPasswd})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 579)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(764, 22)
        Me.StatusStrip1.TabIndex = 1
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'btnCambiarPasswd
        '
        Me.btnCambiarPasswd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btnCambiarPasswd.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnCambiarPasswd.Name = "btnCambiarPasswd"
        Me.btnCambiarPasswd.ShowDropDownArrow = False
        Me.btnCambiarPasswd.Size = New System.Drawing.Size(158, 20)
        Me.btnCambiarPasswd.Text = "Cambiar Contraseña Admin"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 301.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.pnlTop, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.pnlUsuarios, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.pnlPermisos, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.pnlDescripcion, 1, 2)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 24)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 3
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 75.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 80.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(764, 555)
        Me.TableLayoutPanel1.TabIndex = 2
        '
        'pnlTop
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.pnlTop, 2)
        Me.pnlTop.Controls.Add(Me.GroupBox2)
        Me.pnlTop.Controls.Add(Me.GroupBox1)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTop.Location = New System.Drawing.Point(3, 3)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(758, 69)
        Me.pnlTop.TabIndex = 1
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.btnTodos)
        Me.GroupBox2.Controls.Add(Me.txtFiltrarPermisos)
        Me.GroupBox2.Controls.Add(Me.cbbTipo)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox2.Location = New System.Drawing.Point(299, 0)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(459, 69)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Filtrar Permisos"
        '
        'btnTodos
        '
        Me.btnTodos.Location = New System.Drawing.Point(326, 30)
        Me.btnTodos.Name = "btnTodos"
        Me.btnTodos.Size = New System.Drawing.Size(124, 23)
        Me.btnTodos.TabIndex = 8
        Me.btnTodos.Text = "Marcar/Quitar Grupo"
        Me.btnTodos.UseVisualStyleBackColor = True
        '
        'txtFiltrarPermisos
        '
        Me.txtFiltrarPermisos.Location = New System.Drawing.Point(218, 32)
        Me.txtFiltrarPermisos.Name = "txtFiltrarPermisos"
        Me.txtFiltrarPermisos.Size = New System.Drawing.Size(102, 20)
        Me.txtFiltrarPermisos.TabIndex = 7
        '
        'cbbTipo
        '
        Me.cbbTipo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbTipo.FormattingEnabled = True
        Me.cbbTipo.Location = New System.Drawing.Point(6, 32)
        Me.cbbTipo.Name = "cbbTipo"
        Me.cbbTipo.Size = New System.Drawing.Size(206, 21)
        Me.cbbTipo.TabIndex = 6
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chkDesactivados)
        Me.GroupBox1.Controls.Add(Me.txtBuscar)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Left
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(299, 69)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Buscar Usuario"
        '
        'chkDesactivados
        '
        Me.chkDesactivados.AutoSize = True
        Me.chkDesactivados.Location = New System.Drawing.Point(168, 34)
        Me.chkDesactivados.Name = "chkDesactivados"
        Me.chkDesactivados.Size = New System.Drawing.Size(110, 17)
        Me.chkDesactivados.TabIndex = 6
        Me.chkDesactivados.TabStop = False
        Me.chkDesactivados.Text = "Ver Desactivados"
        Me.chkDesactivados.UseVisualStyleBackColor = True
        '
        'txtBuscar
        '
        Me.txtBuscar.Location = New System.Drawing.Point(9, 32)
        Me.txtBuscar.Name = "txtBuscar"
        Me.txtBuscar.Size = New System.Drawing.Size(142, 20)
        Me.txtBuscar.TabIndex = 5
        '
        'pnlUsuarios
        '
        Me.pnlUsuarios.Controls.Add(Me.lstUsuarios)
        Me.pnlUsuarios.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlUsuarios.Location = New System.Drawing.Point(3, 78)
        Me.pnlUsuarios.Name = "pnlUsuarios"
        Me.TableLayoutPanel1.SetRowSpan(Me.pnlUsuarios, 2)
        Me.pnlUsuarios.Size = New System.Drawing.Size(295, 474)
        Me.pnlUsuarios.TabIndex = 3
        '
        'lstUsuarios
        '
        Me.lstUsuarios.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstUsuarios.Font = New System.Drawing.Font("Tahoma", 13.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.World)
        Me.lstUsuarios.FormattingEnabled = True
        Me.lstUsuarios.IntegralHeight = False
        Me.lstUsuarios.ItemHeight = 16
        Me.lstUsuarios.Location = New System.Drawing.Point(0, 0)
        Me.lstUsuarios.Name = "lstUsuarios"
        Me.lstUsuarios.Size = New System.Drawing.Size(295, 474)
        Me.lstUsuarios.TabIndex = 1
        '
        'pnlPermisos
        '
        Me.pnlPermisos.Controls.Add(Me.lstTareas)
        Me.pnlPermisos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlPermisos.Location = New System.Drawing.Point(304, 78)
        Me.pnlPermisos.Name = "pnlPermisos"
        Me.pnlPermisos.Size = New System.Drawing.Size(457, 394)
        Me.pnlPermisos.TabIndex = 5
        '
        'lstTareas
        '
        Me.lstTareas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstTareas.Font = New System.Drawing.Font("Tahoma", 13.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.World)
        Me.lstTareas.FormattingEnabled = True
        Me.lstTareas.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.lstTareas.Location = New System.Drawing.Point(0, 0)
        Me.lstTareas.Name = "lstTareas"
        Me.lstTareas.Size = New System.Drawing.Size(457, 394)
        Me.lstTareas.Sorted = True
        Me.lstTareas.TabIndex = 1
        '
        'pnlDescripcion
        '
        Me.pnlDescripcion.Controls.Add(Me.lblDescripcion)
        Me.pnlDescripcion.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlDescripcion.Location = New System.Drawing.Point(316, 490)
        Me.pnlDescripcion.Margin = New System.Windows.Forms.Padding(15)
        Me.pnlDescripcion.Name = "pnlDescripcion"
        Me.pnlDescripcion.Size = New System.Drawing.Size(433, 50)
        Me.pnlDescripcion.TabIndex = 6
        '
        'lblDescripcion
        '
        Me.lblDescripcion.BackColor = System.Drawing.SystemColors.Control
        Me.lblDescripcion.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblDescripcion.Location = New System.Drawing.Point(0, 0)
        Me.lblDescripcion.Margin = New System.Windows.Forms.Padding(0)
        Me.lblDescripcion.Name = "lblDescripcion"
        Me.lblDescripcion.Size = New System.Drawing.Size(433, 50)
        Me.lblDescripcion.TabIndex = 1
        Me.lblDescripcion.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ImprimirToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.MenuStrip1.Size = New System.Drawing.Size(764, 24)
        Me.MenuStrip1.TabIndex = 3
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'ImprimirToolStripMenuItem
        '
        Me.ImprimirToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AgregarNuevoToolStripMenuItem, Me.ToolStripSeparator1, Me.CopiarPermisosToolStripMenuItem, Me.TodosLosPermisosToolStripMenuItem, Me.SinPermisosToolStripMenuItem})
        Me.ImprimirToolStripMenuItem.Name = "ImprimirToolStripMenuItem"
        Me.ImprimirToolStripMenuItem.Size = New System.Drawing.Size(64, 20)
        Me.ImprimirToolStripMenuItem.Text = "Usuarios"
        '
        'AgregarNuevoToolStripMenuItem
        '
        Me.AgregarNuevoToolStripMenuItem.Name = "AgregarNuevoToolStripMenuItem"
        Me.AgregarNuevoToolStripMenuItem.Size = New System.Drawing.Size(185, 22)
        Me.AgregarNuevoToolStripMenuItem.Text = "Agregar Nuevo"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(182, 6)
        '
        'CopiarPermisosToolStripMenuItem
        '
        Me.CopiarPermisosToolStripMenuItem.Name = "CopiarPermisosToolStripMenuItem"
        Me.CopiarPermisosToolStripMenuItem.Size = New System.Drawing.Size(185, 22)
        Me.CopiarPermisosToolStripMenuItem.Text = "Copiar permisos de..."
        '
        'TodosLosPermisosToolStripMenuItem
        '
        Me.TodosLosPermisosToolStripMenuItem.Name = "TodosLosPermisosToolStripMenuItem"
        Me.TodosLosPermisosToolStripMenuItem.Size = New System.Drawing.Size(185, 22)
        Me.TodosLosPermisosToolStripMenuItem.Text = "Todos los Permisos"
        '
        'SinPermisosToolStripMenuItem
        '
        Me.SinPermisosToolStripMenuItem.Name = "SinPermisosToolStripMenuItem"
        Me.SinPermisosToolStripMenuItem.Size = New System.Drawing.Size(185, 22)
        Me.SinPermisosToolStripMenuItem.Text = "Sin Permisos"
        '
        'ListaPermisos
        '
        Me.ListaPermisos.DocumentStream = resources.GetString("ListaPermisos.DocumentStream")
        Me.ListaPermisos.ReportName = "Lista de Permisos"
        Me.ListaPermisos.ReportScriptType = Nothing
        '
        'AdministrarUsuarios
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(764, 601)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "AdministrarUsuarios"
        Me.Text = "Usuarios"
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.pnlTop.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.pnlUsuarios.ResumeLayout(False)
        Me.pnlPermisos.ResumeLayout(False)
        Me.pnlDescripcion.ResumeLayout(False)
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents StatusStrip1 As StatusStrip
    Friend WithEvents btnCambiarPasswd As ToolStripDropDownButton
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents pnlTop As Panel
    Friend WithEvents pnlUsuarios As Panel
    Protected WithEvents lstUsuarios As ListBox
    Friend WithEvents pnlPermisos As Panel
    Friend WithEvents pnlDescripcion As Panel
    Protected WithEvents lstTareas As CheckedListBox
    Protected WithEvents lblDescripcion As Label
    Friend WithEvents MenuStrip1 As MenuStrip
    Friend WithEvents ImprimirToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ListaPermisos As PerpetuumSoft.Reporting.Components.InlineReportSlot
    Friend WithEvents AgregarNuevoToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents GroupBox1 As GroupBox
    Protected WithEvents chkDesactivados As CheckBox
    Friend WithEvents txtBuscar As TextBox
    Friend WithEvents cbbTipo As ComboBox
    Friend WithEvents CopiarPermisosToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents TodosLosPermisosToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents SinPermisosToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents txtFiltrarPermisos As TextBox
    Friend WithEvents btnTodos As Button
End Class
End Namespace
