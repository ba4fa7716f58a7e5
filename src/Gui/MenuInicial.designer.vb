Namespace Gui
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MenuInicial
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
        Me.statusStrip = New System.Windows.Forms.StatusStrip()
        Me.btnCambiarPasswd = New System.Windows.Forms.ToolStripDropDownButton()
        Me.lblUsuario = New System.Windows.Forms.ToolStripStatusLabel()
        Me.btnParametros = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnConta = New System.Windows.Forms.Button()
        Me.btnOperacion = New System.Windows.Forms.Button()
        Me.btnProyectos = New System.Windows.Forms.Button()
        Me.btnBancos = New System.Windows.Forms.Button()
        Me.btnComisiones = New System.Windows.Forms.Button()
        Me.btnCaja = New System.Windows.Forms.Button()
        Me.btnCatalogo = New System.Windows.Forms.Button()
        Me.btnContactos = New System.Windows.Forms.Button()
        Me.btnBusqueda = New System.Windows.Forms.Button()
        Me.btnReportes = New System.Windows.Forms.Button()
        Me.statusStrip.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'statusStrip
        '
        Me.statusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnCambiarPasswd, Me.lblUsuario})
        Me.statusStrip.Location = New System.Drawing.Point(0, 538)
        Me.statusStrip.Name = "statusStrip"
        Me.statusStrip.Size = New System.Drawing.Size(395, 22)
        Me.statusStrip.SizingGrip = false
        Me.statusStrip.TabIndex = 1
        '
        'btnCambiarPasswd
        '
        Me.btnCambiarPasswd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btnCambiarPasswd.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnCambiarPasswd.Name = "btnCambiarPasswd"
        Me.btnCambiarPasswd.ShowDropDownArrow = false
        Me.btnCambiarPasswd.Size = New System.Drawing.Size(109, 20)
        Me.btnCambiarPasswd.Text = "Cambiar Contraseña"
        '
        'lblUsuario
        '
        Me.lblUsuario.Name = "lblUsuario"
        Me.lblUsuario.Size = New System.Drawing.Size(15, 17)
        Me.lblUsuario.Text = "::"
        '
        'btnParametros
        '
        Me.btnParametros.BackColor = System.Drawing.Color.White
        Me.btnParametros.BackgroundImage = Global.DORSANIA.My.Resources.Resources.menu_parametros
        Me.btnParametros.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnParametros.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnParametros.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.btnParametros.FlatAppearance.BorderSize = 0
        Me.btnParametros.FlatAppearance.MouseDownBackColor = System.Drawing.Color.White
        Me.btnParametros.FlatAppearance.MouseOverBackColor = System.Drawing.SystemColors.Window
        Me.btnParametros.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnParametros.ForeColor = System.Drawing.Color.White
        Me.btnParametros.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnParametros.Location = New System.Drawing.Point(252, 12)
        Me.btnParametros.Name = "btnParametros"
        Me.btnParametros.Size = New System.Drawing.Size(119, 49)
        Me.btnParametros.TabIndex = 3
        Me.btnParametros.UseVisualStyleBackColor = false
        '
        'Panel1
        '
        Me.Panel1.BackgroundImage = Global.DORSANIA.My.Resources.Resources.menu_fondo
        Me.Panel1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.Panel1.Controls.Add(Me.btnConta)
        Me.Panel1.Controls.Add(Me.btnOperacion)
        Me.Panel1.Controls.Add(Me.btnProyectos)
        Me.Panel1.Controls.Add(Me.btnBancos)
        Me.Panel1.Controls.Add(Me.btnComisiones)
        Me.Panel1.Controls.Add(Me.btnCaja)
        Me.Panel1.Controls.Add(Me.btnCatalogo)
        Me.Panel1.Controls.Add(Me.btnContactos)
        Me.Panel1.Controls.Add(Me.btnBusqueda)
        Me.Panel1.Controls.Add(Me.btnReportes)
        Me.Panel1.Controls.Add(Me.btnParametros)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(395, 538)
        Me.Panel1.TabIndex = 0
        '
        'btnConta
        '
        Me.btnConta.BackColor = System.Drawing.Color.White
        Me.btnConta.BackgroundImage = Global.DORSANIA.My.Resources.Resources.menu_conta
        Me.btnConta.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnConta.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnConta.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.btnConta.FlatAppearance.BorderSize = 0
        Me.btnConta.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnConta.Location = New System.Drawing.Point(295, 412)
        Me.btnConta.Name = "btnConta"
        Me.btnConta.Size = New System.Drawing.Size(86, 77)
        Me.btnConta.TabIndex = 10
        Me.btnConta.UseVisualStyleBackColor = false
        '
        'btnOperacion
        '
        Me.btnOperacion.BackColor = System.Drawing.Color.White
        Me.btnOperacion.BackgroundImage = Global.DORSANIA.My.Resources.Resources.menu_operacion
        Me.btnOperacion.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnOperacion.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnOperacion.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.btnOperacion.FlatAppearance.BorderSize = 0
        Me.btnOperacion.FlatAppearance.MouseDownBackColor = System.Drawing.Color.White
        Me.btnOperacion.FlatAppearance.MouseOverBackColor = System.Drawing.SystemColors.Window
        Me.btnOperacion.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOperacion.ForeColor = System.Drawing.SystemColors.Window
        Me.btnOperacion.Location = New System.Drawing.Point(186, 292)
        Me.btnOperacion.Name = "btnOperacion"
        Me.btnOperacion.Size = New System.Drawing.Size(60, 81)
        Me.btnOperacion.TabIndex = 0
        Me.btnOperacion.UseVisualStyleBackColor = false
        '
        'btnProyectos
        '
        Me.btnProyectos.BackColor = System.Drawing.Color.White
        Me.btnProyectos.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnProyectos.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnProyectos.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.btnProyectos.FlatAppearance.BorderSize = 0
        Me.btnProyectos.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnProyectos.Image = Global.DORSANIA.My.Resources.Resources.menu_proyectos
        Me.btnProyectos.Location = New System.Drawing.Point(137, 61)
        Me.btnProyectos.Name = "btnProyectos"
        Me.btnProyectos.Size = New System.Drawing.Size(95, 38)
        Me.btnProyectos.TabIndex = 4
        Me.btnProyectos.UseVisualStyleBackColor = false
        '
        'btnBancos
        '
        Me.btnBancos.BackColor = System.Drawing.Color.White
        Me.btnBancos.BackgroundImage = Global.DORSANIA.My.Resources.Resources.menu_bancos
        Me.btnBancos.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnBancos.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnBancos.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.btnBancos.FlatAppearance.BorderSize = 0
        Me.btnBancos.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnBancos.Location = New System.Drawing.Point(85, 420)
        Me.btnBancos.Name = "btnBancos"
        Me.btnBancos.Size = New System.Drawing.Size(81, 38)
        Me.btnBancos.TabIndex = 9
        Me.btnBancos.UseVisualStyleBackColor = false
        '
        'btnComisiones
        '
        Me.btnComisiones.BackColor = System.Drawing.Color.White
        Me.btnComisiones.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnComisiones.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnComisiones.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.btnComisiones.FlatAppearance.BorderSize = 0
        Me.btnComisiones.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnComisiones.Image = Global.DORSANIA.My.Resources.Resources.menu_comisiones
        Me.btnComisiones.Location = New System.Drawing.Point(66, 115)
        Me.btnComisiones.Name = "btnComisiones"
        Me.btnComisiones.Size = New System.Drawing.Size(109, 41)
        Me.btnComisiones.TabIndex = 5
        Me.btnComisiones.UseVisualStyleBackColor = false
        '
        'btnCaja
        '
        Me.btnCaja.BackColor = System.Drawing.Color.White
        Me.btnCaja.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnCaja.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnCaja.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.btnCaja.FlatAppearance.BorderSize = 0
        Me.btnCaja.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCaja.Image = Global.DORSANIA.My.Resources.Resources.menu_caja
        Me.btnCaja.Location = New System.Drawing.Point(59, 345)
        Me.btnCaja.Name = "btnCaja"
        Me.btnCaja.Size = New System.Drawing.Size(69, 40)
        Me.btnCaja.TabIndex = 8
        Me.btnCaja.UseVisualStyleBackColor = false
        '
        'btnCatalogo
        '
        Me.btnCatalogo.BackColor = System.Drawing.Color.White
        Me.btnCatalogo.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnCatalogo.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnCatalogo.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.btnCatalogo.FlatAppearance.BorderSize = 0
        Me.btnCatalogo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCatalogo.Image = Global.DORSANIA.My.Resources.Resources.menu_catalogo
        Me.btnCatalogo.Location = New System.Drawing.Point(40, 188)
        Me.btnCatalogo.Name = "btnCatalogo"
        Me.btnCatalogo.Size = New System.Drawing.Size(95, 38)
        Me.btnCatalogo.TabIndex = 6
        Me.btnCatalogo.UseVisualStyleBackColor = false
        '
        'btnContactos
        '
        Me.btnContactos.BackColor = System.Drawing.Color.White
        Me.btnContactos.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnContactos.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnContactos.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.btnContactos.FlatAppearance.BorderSize = 0
        Me.btnContactos.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnContactos.Image = Global.DORSANIA.My.Resources.Resources.menu_contactos
        Me.btnContactos.Location = New System.Drawing.Point(30, 269)
        Me.btnContactos.Name = "btnContactos"
        Me.btnContactos.Size = New System.Drawing.Size(91, 37)
        Me.btnContactos.TabIndex = 7
        Me.btnContactos.UseVisualStyleBackColor = false
        '
        'btnBusqueda
        '
        Me.btnBusqueda.BackColor = System.Drawing.Color.White
        Me.btnBusqueda.BackgroundImage = Global.DORSANIA.My.Resources.Resources.menu_busqueda
        Me.btnBusqueda.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnBusqueda.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnBusqueda.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.btnBusqueda.FlatAppearance.BorderSize = 0
        Me.btnBusqueda.FlatAppearance.MouseDownBackColor = System.Drawing.Color.White
        Me.btnBusqueda.FlatAppearance.MouseOverBackColor = System.Drawing.SystemColors.Window
        Me.btnBusqueda.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnBusqueda.ForeColor = System.Drawing.SystemColors.Window
        Me.btnBusqueda.Location = New System.Drawing.Point(252, 292)
        Me.btnBusqueda.Name = "btnBusqueda"
        Me.btnBusqueda.Size = New System.Drawing.Size(60, 81)
        Me.btnBusqueda.TabIndex = 1
        Me.btnBusqueda.UseVisualStyleBackColor = false
        '
        'btnReportes
        '
        Me.btnReportes.BackColor = System.Drawing.Color.White
        Me.btnReportes.BackgroundImage = Global.DORSANIA.My.Resources.Resources.menu_reportes
        Me.btnReportes.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnReportes.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnReportes.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.btnReportes.FlatAppearance.BorderSize = 0
        Me.btnReportes.FlatAppearance.MouseDownBackColor = System.Drawing.Color.White
        Me.btnReportes.FlatAppearance.MouseOverBackColor = System.Drawing.SystemColors.Window
        Me.btnReportes.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnReportes.ForeColor = System.Drawing.SystemColors.Window
        Me.btnReportes.Location = New System.Drawing.Point(318, 292)
        Me.btnReportes.Name = "btnReportes"
        Me.btnReportes.Size = New System.Drawing.Size(60, 81)
        Me.btnReportes.TabIndex = 2
        Me.btnReportes.UseVisualStyleBackColor = false
        '
        'MenuInicial
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(395, 560)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.statusStrip)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.KeyPreview = true
        Me.MaximizeBox = false
        Me.Name = "MenuInicial"
        Me.Text = "MenuInicial"
        Me.statusStrip.ResumeLayout(false)
        Me.statusStrip.PerformLayout
        Me.Panel1.ResumeLayout(false)
        Me.ResumeLayout(false)
        Me.PerformLayout

End Sub
    Private WithEvents statusStrip As System.Windows.Forms.StatusStrip
    Friend WithEvents btnCambiarPasswd As System.Windows.Forms.ToolStripDropDownButton
    Private WithEvents lblUsuario As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents btnParametros As System.Windows.Forms.Button
    Friend WithEvents Panel1 As Panel
    Friend WithEvents btnReportes As Button
    Friend WithEvents btnBusqueda As Button
    Friend WithEvents btnContactos As Button
    Friend WithEvents btnCatalogo As Button
    Friend WithEvents btnCaja As Button
    Friend WithEvents btnComisiones As Button
    Friend WithEvents btnBancos As Button
    Friend WithEvents btnProyectos As Button
    Friend WithEvents btnOperacion As Button
    Friend WithEvents btnConta As Button
End Class
End Namespace
