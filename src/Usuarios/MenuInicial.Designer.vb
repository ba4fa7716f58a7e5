Imports DORSANIA.General.Controles
Imports System.ComponentModel

Namespace Usuarios
Partial Class MenuInicial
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
    Private components As IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MenuInicial))
        Me.statusStrip = New System.Windows.Forms.StatusStrip()
        Me.btnCambiarPasswd = New System.Windows.Forms.ToolStripDropDownButton()
        Me.lblUsuario = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lstTareas = New System.Windows.Forms.ListView()
        Me.imgListMenu = New System.Windows.Forms.ImageList(Me.components)
        Me.statusStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'statusStrip
        '
        Me.statusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnCambiarPasswd, Me.lblUsuario})
        Me.statusStrip.Location = New System.Drawing.Point(0, 356)
        Me.statusStrip.Name = "statusStrip"
        Me.statusStrip.Size = New System.Drawing.Size(271, 22)
        Me.statusStrip.TabIndex = 1
        '
        'btnCambiarPasswd
        '
        Me.btnCambiarPasswd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btnCambiarPasswd.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnCambiarPasswd.Name = "btnCambiarPasswd"
        Me.btnCambiarPasswd.ShowDropDownArrow = False
        Me.btnCambiarPasswd.Size = New System.Drawing.Size(109, 20)
        Me.btnCambiarPasswd.Text = "Cambiar Contraseña"
        '
        'lblUsuario
        '
        Me.lblUsuario.Name = "lblUsuario"
        Me.lblUsuario.Size = New System.Drawing.Size(15, 17)
        Me.lblUsuario.Text = "::"
        '
        'lstTareas
        '
        Me.lstTareas.Activation = System.Windows.Forms.ItemActivation.TwoClick
        Me.lstTareas.Alignment = System.Windows.Forms.ListViewAlignment.Default
        Me.lstTareas.BackColor = System.Drawing.SystemColors.Window
        Me.lstTareas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstTareas.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.World)
        Me.lstTareas.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lstTareas.HideSelection = False
        Me.lstTareas.Location = New System.Drawing.Point(0, 0)
        Me.lstTareas.Margin = New System.Windows.Forms.Padding(40)
        Me.lstTareas.MultiSelect = False
        Me.lstTareas.Name = "lstTareas"
        Me.lstTareas.ShowGroups = False
        Me.lstTareas.ShowItemToolTips = True
        Me.lstTareas.Size = New System.Drawing.Size(271, 356)
        Me.lstTareas.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.lstTareas.TabIndex = 0
        Me.lstTareas.UseCompatibleStateImageBehavior = False
        Me.lstTareas.View = System.Windows.Forms.View.List
        '
        'imgListMenu
        '
        Me.imgListMenu.ImageStream = CType(resources.GetObject("imgListMenu.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgListMenu.TransparentColor = System.Drawing.Color.Transparent
        Me.imgListMenu.Images.SetKeyName(0, "2.png")
        '
        'MenuInicial
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(271, 378)
        Me.Controls.Add(Me.lstTareas)
        Me.Controls.Add(Me.statusStrip)
        Me.Name = "MenuInicial"
        Me.statusStrip.ResumeLayout(False)
        Me.statusStrip.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Protected WithEvents lstTareas As System.Windows.Forms.ListView
    Public imgListMenu As System.Windows.Forms.ImageList
    Private lblUsuario As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents btnCambiarPasswd As System.Windows.Forms.ToolStripDropDownButton
    Private statusStrip As System.Windows.Forms.StatusStrip
End Class
End Namespace
