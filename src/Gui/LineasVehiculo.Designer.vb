Namespace Gui
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LineasVehiculo
    Inherits System.Windows.Forms.Form

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.pnlLista = New System.Windows.Forms.Panel()
        Me.lstCategorias = New System.Windows.Forms.ListBox()
        Me.pnlBuscar = New System.Windows.Forms.Panel()
        Me.txtBuscar = New System.Windows.Forms.TextBox()
        Me.lblBuscar = New System.Windows.Forms.Label()
        Me.pnlBoton = New System.Windows.Forms.Panel()
        Me.btnNueva = New System.Windows.Forms.Button()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.pnlLista.SuspendLayout()
        Me.pnlBuscar.SuspendLayout()
        Me.pnlBoton.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.pnlLista, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.pnlBuscar, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.pnlBoton, 0, 2)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 3
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 65.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(301, 416)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'pnlLista
        '
        Me.pnlLista.Controls.Add(Me.lstCategorias)
        Me.pnlLista.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlLista.Location = New System.Drawing.Point(3, 63)
        Me.pnlLista.Name = "pnlLista"
        Me.pnlLista.Size = New System.Drawing.Size(295, 285)
        Me.pnlLista.TabIndex = 1
        '
        'lstCategorias
        '
        Me.lstCategorias.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstCategorias.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstCategorias.FormattingEnabled = True
        Me.lstCategorias.ItemHeight = 16
        Me.lstCategorias.Location = New System.Drawing.Point(0, 0)
        Me.lstCategorias.Name = "lstCategorias"
        Me.lstCategorias.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstCategorias.Size = New System.Drawing.Size(295, 285)
        Me.lstCategorias.TabIndex = 2
        '
        'pnlBuscar
        '
        Me.pnlBuscar.Controls.Add(Me.txtBuscar)
        Me.pnlBuscar.Controls.Add(Me.lblBuscar)
        Me.pnlBuscar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlBuscar.Location = New System.Drawing.Point(3, 3)
        Me.pnlBuscar.Name = "pnlBuscar"
        Me.pnlBuscar.Size = New System.Drawing.Size(295, 54)
        Me.pnlBuscar.TabIndex = 0
        '
        'txtBuscar
        '
        Me.txtBuscar.Location = New System.Drawing.Point(57, 16)
        Me.txtBuscar.Name = "txtBuscar"
        Me.txtBuscar.Size = New System.Drawing.Size(186, 20)
        Me.txtBuscar.TabIndex = 0
        '
        'lblBuscar
        '
        Me.lblBuscar.AutoSize = True
        Me.lblBuscar.Location = New System.Drawing.Point(8, 19)
        Me.lblBuscar.Name = "lblBuscar"
        Me.lblBuscar.Size = New System.Drawing.Size(43, 13)
        Me.lblBuscar.TabIndex = 0
        Me.lblBuscar.Text = "Buscar:"
        '
        'pnlBoton
        '
        Me.pnlBoton.Controls.Add(Me.btnNueva)
        Me.pnlBoton.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlBoton.Location = New System.Drawing.Point(3, 354)
        Me.pnlBoton.Name = "pnlBoton"
        Me.pnlBoton.Size = New System.Drawing.Size(295, 59)
        Me.pnlBoton.TabIndex = 2
        '
        'btnNueva
        '
        Me.btnNueva.Location = New System.Drawing.Point(95, 11)
        Me.btnNueva.Name = "btnNueva"
        Me.btnNueva.Size = New System.Drawing.Size(105, 32)
        Me.btnNueva.TabIndex = 0
        Me.btnNueva.Text = "&Nuevo"
        Me.btnNueva.UseVisualStyleBackColor = True
        '
        'LineasVehiculo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(301, 416)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.KeyPreview = True
        Me.Name = "LineasVehiculo"
        Me.Text = "Líneas Vehículos"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.pnlLista.ResumeLayout(False)
        Me.pnlBuscar.ResumeLayout(False)
        Me.pnlBuscar.PerformLayout()
        Me.pnlBoton.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents pnlLista As Panel
    Friend WithEvents lstCategorias As ListBox
    Friend WithEvents pnlBuscar As Panel
    Friend WithEvents txtBuscar As TextBox
    Friend WithEvents lblBuscar As Label
    Friend WithEvents pnlBoton As Panel
    Friend WithEvents btnNueva As Button
End Class
End Namespace
