Namespace Gui
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Sellos
    Inherits Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.pnlLista = New System.Windows.Forms.Panel()
        Me.lstSellos = New System.Windows.Forms.ListBox()
        Me.pnlBuscar = New System.Windows.Forms.Panel()
        Me.btnCategorizar = New System.Windows.Forms.Button()
        Me.txtBuscar = New System.Windows.Forms.TextBox()
        Me.lblFiltrar = New System.Windows.Forms.Label()
        Me.pnlBoton = New System.Windows.Forms.Panel()
        Me.btnNuevoGrupo = New System.Windows.Forms.Button()
        Me.lstCategorias = New System.Windows.Forms.ListBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnNueva = New System.Windows.Forms.Button()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.pnlLista.SuspendLayout()
        Me.pnlBuscar.SuspendLayout()
        Me.pnlBoton.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.pnlLista, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.pnlBuscar, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.pnlBoton, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.lstCategorias, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel1, 1, 2)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 3
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 58.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 65.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(543, 416)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'pnlLista
        '
        Me.pnlLista.Controls.Add(Me.lstSellos)
        Me.pnlLista.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlLista.Location = New System.Drawing.Point(274, 61)
        Me.pnlLista.Name = "pnlLista"
        Me.pnlLista.Size = New System.Drawing.Size(266, 287)
        Me.pnlLista.TabIndex = 1
        '
        'lstSellos
        '
        Me.lstSellos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstSellos.FormattingEnabled = True
        Me.lstSellos.Location = New System.Drawing.Point(0, 0)
        Me.lstSellos.Name = "lstSellos"
        Me.lstSellos.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstSellos.Size = New System.Drawing.Size(266, 287)
        Me.lstSellos.TabIndex = 2
        '
        'pnlBuscar
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.pnlBuscar, 2)
        Me.pnlBuscar.Controls.Add(Me.btnCategorizar)
        Me.pnlBuscar.Controls.Add(Me.txtBuscar)
        Me.pnlBuscar.Controls.Add(Me.lblFiltrar)
        Me.pnlBuscar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlBuscar.Location = New System.Drawing.Point(3, 3)
        Me.pnlBuscar.Name = "pnlBuscar"
        Me.pnlBuscar.Size = New System.Drawing.Size(537, 52)
        Me.pnlBuscar.TabIndex = 0
        '
        'btnCategorizar
        '
        Me.btnCategorizar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCategorizar.Enabled = False
        Me.btnCategorizar.Location = New System.Drawing.Point(389, 12)
        Me.btnCategorizar.Name = "btnCategorizar"
        Me.btnCategorizar.Size = New System.Drawing.Size(139, 32)
        Me.btnCategorizar.TabIndex = 2
        Me.btnCategorizar.Text = "Categorizar Selección"
        Me.btnCategorizar.UseVisualStyleBackColor = True
        '
        'txtBuscar
        '
        Me.txtBuscar.Location = New System.Drawing.Point(58, 19)
        Me.txtBuscar.Name = "txtBuscar"
        Me.txtBuscar.Size = New System.Drawing.Size(186, 20)
        Me.txtBuscar.TabIndex = 0
        '
        'lblFiltrar
        '
        Me.lblFiltrar.AutoSize = True
        Me.lblFiltrar.Location = New System.Drawing.Point(17, 22)
        Me.lblFiltrar.Name = "lblFiltrar"
        Me.lblFiltrar.Size = New System.Drawing.Size(35, 13)
        Me.lblFiltrar.TabIndex = 0
        Me.lblFiltrar.Text = "Filtrar:"
        '
        'pnlBoton
        '
        Me.pnlBoton.Controls.Add(Me.btnNuevoGrupo)
        Me.pnlBoton.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlBoton.Location = New System.Drawing.Point(3, 354)
        Me.pnlBoton.Name = "pnlBoton"
        Me.pnlBoton.Size = New System.Drawing.Size(265, 59)
        Me.pnlBoton.TabIndex = 2
        '
        'btnNuevoGrupo
        '
        Me.btnNuevoGrupo.Location = New System.Drawing.Point(76, 12)
        Me.btnNuevoGrupo.Name = "btnNuevoGrupo"
        Me.btnNuevoGrupo.Size = New System.Drawing.Size(105, 32)
        Me.btnNuevoGrupo.TabIndex = 1
        Me.btnNuevoGrupo.Text = "&Nueva Categoría"
        Me.btnNuevoGrupo.UseVisualStyleBackColor = True
        '
        'lstCategorias
        '
        Me.lstCategorias.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstCategorias.FormattingEnabled = True
        Me.lstCategorias.Location = New System.Drawing.Point(3, 61)
        Me.lstCategorias.Name = "lstCategorias"
        Me.lstCategorias.Size = New System.Drawing.Size(265, 287)
        Me.lstCategorias.TabIndex = 3
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnNueva)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(274, 354)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(266, 59)
        Me.Panel1.TabIndex = 4
        '
        'btnNueva
        '
        Me.btnNueva.Location = New System.Drawing.Point(81, 13)
        Me.btnNueva.Name = "btnNueva"
        Me.btnNueva.Size = New System.Drawing.Size(105, 32)
        Me.btnNueva.TabIndex = 1
        Me.btnNueva.Text = "&Nuevo Sello"
        Me.btnNueva.UseVisualStyleBackColor = True
        '
        'Sellos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(543, 416)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.KeyPreview = True
        Me.Name = "Sellos"
        Me.Text = "Categorias"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.pnlLista.ResumeLayout(False)
        Me.pnlBuscar.ResumeLayout(False)
        Me.pnlBuscar.PerformLayout()
        Me.pnlBoton.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents pnlLista As Panel
    Friend WithEvents lstSellos As ListBox
    Friend WithEvents pnlBoton As Panel
    Friend WithEvents pnlBuscar As Panel
    Friend WithEvents txtBuscar As TextBox
    Friend WithEvents lblFiltrar As Label
    Friend WithEvents lstCategorias As ListBox
    Friend WithEvents btnNuevoGrupo As Button
    Friend WithEvents btnCategorizar As Button
    Friend WithEvents Panel1 As Panel
    Friend WithEvents btnNueva As Button
End Class
End Namespace
