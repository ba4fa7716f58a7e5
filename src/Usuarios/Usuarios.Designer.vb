Namespace Usuarios
Partial Class Usuarios
    Inherits DORSANIA.General.Controles.Form

    'Form overrides dispose to clean up the component list.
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
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Usuarios))
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.btnCambiarPasswd = New System.Windows.Forms.ToolStripDropDownButton()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.pnlBoton = New System.Windows.Forms.Panel()
        Me.btnNuevo = New System.Windows.Forms.Button()
        Me.pnlTop = New System.Windows.Forms.Panel()
        Me.lblUsuarios = New System.Windows.Forms.Label()
        Me.chkDesactivados = New System.Windows.Forms.CheckBox()
        Me.txtBuscar = New System.Windows.Forms.TextBox()
        Me.pnlUsuarios = New System.Windows.Forms.Panel()
        Me.lstUsuarios = New System.Windows.Forms.ListBox()
        Me.pnlPermisos = New System.Windows.Forms.Panel()
        Me.lstPermisos = New System.Windows.Forms.CheckedListBox()
        Me.pnlDescripcion = New System.Windows.Forms.Panel()
        Me.lblDescripcion = New System.Windows.Forms.Label()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.ImprimirToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ListaConPermisosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReportManager1 = New PerpetuumSoft.Reporting.Components.ReportManager(Me.components)
        Me.ListaPermisos = New PerpetuumSoft.Reporting.Components.InlineReportSlot(Me.components)
        Me.StatusStrip1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.pnlBoton.SuspendLayout()
        Me.pnlTop.SuspendLayout()
        Me.pnlUsuarios.SuspendLayout()
        Me.pnlPermisos.SuspendLayout()
        Me.pnlDescripcion.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnCambiarPasswd})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 489)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(561, 22)
        Me.StatusStrip1.TabIndex = 1
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'btnCambiarPasswd
        '
        Me.btnCambiarPasswd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btnCambiarPasswd.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnCambiarPasswd.Name = "btnCambiarPasswd"
        Me.btnCambiarPasswd.ShowDropDownArrow = False
        Me.btnCambiarPasswd.Size = New System.Drawing.Size(141, 20)
        Me.btnCambiarPasswd.Text = "Cambiar Contraseña Admin"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 42.959!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 57.041!))
        Me.TableLayoutPanel1.Controls.Add(Me.pnlBoton, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.pnlTop, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.pnlUsuarios, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.pnlPermisos, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.pnlDescripcion, 1, 2)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 24)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 4
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 18.64865!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 81.35135!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 76.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 66.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(561, 465)
        Me.TableLayoutPanel1.TabIndex = 2
        '
        'pnlBoton
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.pnlBoton, 2)
        Me.pnlBoton.Controls.Add(Me.btnNuevo)
        Me.pnlBoton.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlBoton.Location = New System.Drawing.Point(3, 401)
        Me.pnlBoton.Name = "pnlBoton"
        Me.pnlBoton.Size = New System.Drawing.Size(555, 61)
        Me.pnlBoton.TabIndex = 4
        '
        'btnNuevo
        '
        Me.btnNuevo.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btnNuevo.Location = New System.Drawing.Point(184, 11)
        Me.btnNuevo.Name = "btnNuevo"
        Me.btnNuevo.Size = New System.Drawing.Size(150, 39)
        Me.btnNuevo.TabIndex = 1
        Me.btnNuevo.Text = "&Nuevo Usuario"
        Me.btnNuevo.UseVisualStyleBackColor = True
        '
        'pnlTop
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.pnlTop, 2)
        Me.pnlTop.Controls.Add(Me.lblUsuarios)
        Me.pnlTop.Controls.Add(Me.chkDesactivados)
        Me.pnlTop.Controls.Add(Me.txtBuscar)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTop.Location = New System.Drawing.Point(3, 3)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(555, 54)
        Me.pnlTop.TabIndex = 1
        '
        'lblUsuarios
        '
        Me.lblUsuarios.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblUsuarios.AutoSize = True
        Me.lblUsuarios.Location = New System.Drawing.Point(18, 12)
        Me.lblUsuarios.Name = "lblUsuarios"
        Me.lblUsuarios.Size = New System.Drawing.Size(82, 13)
        Me.lblUsuarios.TabIndex = 4
        Me.lblUsuarios.Text = "Buscar Usuario:"
        '
        'chkDesactivados
        '
        Me.chkDesactivados.AutoSize = True
        Me.chkDesactivados.Location = New System.Drawing.Point(180, 30)
        Me.chkDesactivados.Name = "chkDesactivados"
        Me.chkDesactivados.Size = New System.Drawing.Size(110, 17)
        Me.chkDesactivados.TabIndex = 0
        Me.chkDesactivados.TabStop = False
        Me.chkDesactivados.Text = "Ver Desactivados"
        Me.chkDesactivados.UseVisualStyleBackColor = True
        '
        'txtBuscar
        '
        Me.txtBuscar.Location = New System.Drawing.Point(21, 28)
        Me.txtBuscar.Name = "txtBuscar"
        Me.txtBuscar.Size = New System.Drawing.Size(142, 20)
        Me.txtBuscar.TabIndex = 0
        '
        'pnlUsuarios
        '
        Me.pnlUsuarios.Controls.Add(Me.lstUsuarios)
        Me.pnlUsuarios.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlUsuarios.Location = New System.Drawing.Point(3, 63)
        Me.pnlUsuarios.Name = "pnlUsuarios"
        Me.TableLayoutPanel1.SetRowSpan(Me.pnlUsuarios, 2)
        Me.pnlUsuarios.Size = New System.Drawing.Size(234, 332)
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
        Me.lstUsuarios.Size = New System.Drawing.Size(234, 332)
        Me.lstUsuarios.TabIndex = 1
        '
        'pnlPermisos
        '
        Me.pnlPermisos.Controls.Add(Me.lstPermisos)
        Me.pnlPermisos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlPermisos.Location = New System.Drawing.Point(243, 63)
        Me.pnlPermisos.Name = "pnlPermisos"
        Me.pnlPermisos.Size = New System.Drawing.Size(315, 256)
        Me.pnlPermisos.TabIndex = 5
        '
        'lstPermisos
        '
        Me.lstPermisos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstPermisos.Font = New System.Drawing.Font("Tahoma", 13.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.World)
        Me.lstPermisos.FormattingEnabled = True
        Me.lstPermisos.IntegralHeight = False
        Me.lstPermisos.Location = New System.Drawing.Point(0, 0)
        Me.lstPermisos.Name = "lstPermisos"
        Me.lstPermisos.Size = New System.Drawing.Size(315, 256)
        Me.lstPermisos.TabIndex = 1
        '
        'pnlDescripcion
        '
        Me.pnlDescripcion.Controls.Add(Me.lblDescripcion)
        Me.pnlDescripcion.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlDescripcion.Location = New System.Drawing.Point(243, 325)
        Me.pnlDescripcion.Name = "pnlDescripcion"
        Me.pnlDescripcion.Size = New System.Drawing.Size(315, 70)
        Me.pnlDescripcion.TabIndex = 6
        '
        'lblDescripcion
        '
        Me.lblDescripcion.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblDescripcion.Location = New System.Drawing.Point(0, 0)
        Me.lblDescripcion.Name = "lblDescripcion"
        Me.lblDescripcion.Size = New System.Drawing.Size(315, 70)
        Me.lblDescripcion.TabIndex = 1
        Me.lblDescripcion.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ImprimirToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.MenuStrip1.Size = New System.Drawing.Size(561, 24)
        Me.MenuStrip1.TabIndex = 3
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'ImprimirToolStripMenuItem
        '
        Me.ImprimirToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ListaConPermisosToolStripMenuItem})
        Me.ImprimirToolStripMenuItem.Name = "ImprimirToolStripMenuItem"
        Me.ImprimirToolStripMenuItem.Size = New System.Drawing.Size(57, 20)
        Me.ImprimirToolStripMenuItem.Text = "Imprimir"
        '
        'ListaConPermisosToolStripMenuItem
        '
        Me.ListaConPermisosToolStripMenuItem.Name = "ListaConPermisosToolStripMenuItem"
        Me.ListaConPermisosToolStripMenuItem.Size = New System.Drawing.Size(172, 22)
        Me.ListaConPermisosToolStripMenuItem.Text = "Lista con Permisos"
        '
        'ReportManager1
        '
        Me.ReportManager1.DataSources = New PerpetuumSoft.Reporting.Components.ObjectPointerCollection(New String(-1) {}, New Object(-1) {})
        Me.ReportManager1.OwnerForm = Me
        Me.ReportManager1.Reports.AddRange(New PerpetuumSoft.Reporting.Components.ReportSlot() {Me.ListaPermisos})
        Me.ReportManager1.StringRegKey = "{CZAADCAAC2AADGAAC3AADHAABJAADAAACZAADEAADIAADDAADEAAAKAACFAAB3AACCAACHAA}"
        '
        'ListaPermisos
        '
        Me.ListaPermisos.DocumentStream = resources.GetString("ListaPermisos.DocumentStream")
        Me.ListaPermisos.ReportName = "Lista de Permisos"
        '
        'Usuarios
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(561, 511)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "Usuarios"
        Me.Text = "Usuarios"
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.pnlBoton.ResumeLayout(False)
        Me.pnlTop.ResumeLayout(False)
        Me.pnlTop.PerformLayout()
        Me.pnlUsuarios.ResumeLayout(False)
        Me.pnlPermisos.ResumeLayout(False)
        Me.pnlDescripcion.ResumeLayout(False)
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents btnCambiarPasswd As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Protected WithEvents chkDesactivados As System.Windows.Forms.CheckBox
    Friend WithEvents txtBuscar As System.Windows.Forms.TextBox
    Protected WithEvents lblUsuarios As System.Windows.Forms.Label
    Friend WithEvents pnlUsuarios As System.Windows.Forms.Panel
    Protected WithEvents lstUsuarios As System.Windows.Forms.ListBox
    Friend WithEvents pnlBoton As System.Windows.Forms.Panel
    Protected WithEvents btnNuevo As System.Windows.Forms.Button
    Friend WithEvents pnlPermisos As System.Windows.Forms.Panel
    Friend WithEvents pnlDescripcion As System.Windows.Forms.Panel
    Protected WithEvents lstPermisos As System.Windows.Forms.CheckedListBox
    Protected WithEvents lblDescripcion As System.Windows.Forms.Label
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents ImprimirToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ListaConPermisosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ReportManager1 As PerpetuumSoft.Reporting.Components.ReportManager
    Friend WithEvents ListaPermisos As PerpetuumSoft.Reporting.Components.InlineReportSlot
End Class
End Namespace
