Namespace Gui
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Nomenclatura
    Inherits Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Nomenclatura))
        Me.tlpListas = New System.Windows.Forms.TableLayoutPanel()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.treeNomen = New System.Windows.Forms.TreeView()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.NomenclaturaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImprimirToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NuevaCuentaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NuevaSubcuentaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EliminarSelecciónToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Imprimir = New PerpetuumSoft.Reporting.Components.InlineReportSlot(Me.components)
        Me.ReportManager1 = New PerpetuumSoft.Reporting.Components.ReportManager(Me.components)
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.EditarCuentaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'tlpListas
        '
        Me.tlpListas.ColumnCount = 1
        Me.tlpListas.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpListas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpListas.Location = New System.Drawing.Point(0, 0)
        Me.tlpListas.Name = "tlpListas"
        Me.tlpListas.RowCount = 1
        Me.tlpListas.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpListas.Size = New System.Drawing.Size(200, 100)
        Me.tlpListas.TabIndex = 0
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 499)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(752, 22)
        Me.StatusStrip1.TabIndex = 2
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'treeNomen
        '
        Me.treeNomen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.treeNomen.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.treeNomen.Indent = 25
        Me.treeNomen.Location = New System.Drawing.Point(0, 24)
        Me.treeNomen.Name = "treeNomen"
        Me.treeNomen.ShowNodeToolTips = True
        Me.treeNomen.Size = New System.Drawing.Size(752, 475)
        Me.treeNomen.TabIndex = 4
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NomenclaturaToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.MenuStrip1.Size = New System.Drawing.Size(752, 24)
        Me.MenuStrip1.TabIndex = 5
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'NomenclaturaToolStripMenuItem
        '
        Me.NomenclaturaToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ImprimirToolStripMenuItem, Me.ToolStripSeparator1, Me.NuevaSubcuentaToolStripMenuItem, Me.NuevaCuentaToolStripMenuItem, Me.EditarCuentaToolStripMenuItem, Me.ToolStripSeparator2, Me.EliminarSelecciónToolStripMenuItem})
        Me.NomenclaturaToolStripMenuItem.Name = "NomenclaturaToolStripMenuItem"
        Me.NomenclaturaToolStripMenuItem.Size = New System.Drawing.Size(95, 20)
        Me.NomenclaturaToolStripMenuItem.Text = "Nomenclatura"
        '
        'ImprimirToolStripMenuItem
        '
        Me.ImprimirToolStripMenuItem.Name = "ImprimirToolStripMenuItem"
        Me.ImprimirToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.ImprimirToolStripMenuItem.Size = New System.Drawing.Size(203, 22)
        Me.ImprimirToolStripMenuItem.Text = "Imprimir"
        '
        'NuevaCuentaToolStripMenuItem
        '
        Me.NuevaCuentaToolStripMenuItem.Name = "NuevaCuentaToolStripMenuItem"
        Me.NuevaCuentaToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.Insert
        Me.NuevaCuentaToolStripMenuItem.Size = New System.Drawing.Size(203, 22)
        Me.NuevaCuentaToolStripMenuItem.Text = "Nueva Subcuenta"
        '
        'NuevaSubcuentaToolStripMenuItem
        '
        Me.NuevaSubcuentaToolStripMenuItem.Name = "NuevaSubcuentaToolStripMenuItem"
        Me.NuevaSubcuentaToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.Insert), System.Windows.Forms.Keys)
        Me.NuevaSubcuentaToolStripMenuItem.Size = New System.Drawing.Size(203, 22)
        Me.NuevaSubcuentaToolStripMenuItem.Text = "Nueva Cuenta"
        '
        'EliminarSelecciónToolStripMenuItem
        '
        Me.EliminarSelecciónToolStripMenuItem.Name = "EliminarSelecciónToolStripMenuItem"
        Me.EliminarSelecciónToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.Delete
        Me.EliminarSelecciónToolStripMenuItem.Size = New System.Drawing.Size(203, 22)
        Me.EliminarSelecciónToolStripMenuItem.Text = "Eliminar Selección"
        '
        'Imprimir
        '
        Me.Imprimir.DocumentStream = resources.GetString("Imprimir.DocumentStream")
        Me.Imprimir.ReportName = ""
        Me.Imprimir.ReportScriptType = GetType(PerpetuumSoft.Reporting.Rendering.ReportScriptBase)
        '
        'ReportManager1
        '
        Me.ReportManager1.DataSources = New PerpetuumSoft.Reporting.Components.ObjectPointerCollection(New String(-1) {}, New Object(-1) {})
        Me.ReportManager1.OwnerForm = Me
        Me.ReportManager1.Reports.AddRange(New PerpetuumSoft.Reporting.Components.ReportSlot() {Me.Imprimir})
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(200, 6)
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(200, 6)
        '
        'EditarCuentaToolStripMenuItem
        '
        Me.EditarCuentaToolStripMenuItem.Name = "EditarCuentaToolStripMenuItem"
        Me.EditarCuentaToolStripMenuItem.Size = New System.Drawing.Size(203, 22)
        Me.EditarCuentaToolStripMenuItem.Text = "Editar Cuenta"
        '
        'Nomenclatura
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(752, 521)
        Me.Controls.Add(Me.treeNomen)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "Nomenclatura"
        Me.Text = "Nomenclatura de Cuentas Contables"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tlpListas As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents treeNomen As System.Windows.Forms.TreeView
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents NomenclaturaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImprimirToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Imprimir As PerpetuumSoft.Reporting.Components.InlineReportSlot
    Friend WithEvents ReportManager1 As PerpetuumSoft.Reporting.Components.ReportManager
    Friend WithEvents NuevaCuentaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NuevaSubcuentaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EliminarSelecciónToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents EditarCuentaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
End Class
End Namespace
