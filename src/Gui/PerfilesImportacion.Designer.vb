Namespace Gui
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PerfilesImportacion

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.pnlLista = New System.Windows.Forms.Panel()
        Me.lstPerfiles = New System.Windows.Forms.ListBox()
        Me.pnlBuscar = New System.Windows.Forms.Panel()
        Me.txtBuscar = New System.Windows.Forms.TextBox()
        Me.lblBuscar = New System.Windows.Forms.Label()
        Me.pnlBoton = New System.Windows.Forms.Panel()
        Me.btnImportar = New System.Windows.Forms.Button()
        Me.btnExportar = New System.Windows.Forms.Button()
        Me.btnDuplicar = New System.Windows.Forms.Button()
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
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(519, 396)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'pnlLista
        '
        Me.pnlLista.Controls.Add(Me.lstPerfiles)
        Me.pnlLista.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlLista.Location = New System.Drawing.Point(3, 63)
        Me.pnlLista.Name = "pnlLista"
        Me.pnlLista.Size = New System.Drawing.Size(513, 265)
        Me.pnlLista.TabIndex = 1
        '
        'lstPerfiles
        '
        Me.lstPerfiles.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstPerfiles.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstPerfiles.FormattingEnabled = True
        Me.lstPerfiles.ItemHeight = 16
        Me.lstPerfiles.Location = New System.Drawing.Point(0, 0)
        Me.lstPerfiles.Name = "lstPerfiles"
        Me.lstPerfiles.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstPerfiles.Size = New System.Drawing.Size(513, 265)
        Me.lstPerfiles.TabIndex = 2
        '
        'pnlBuscar
        '
        Me.pnlBuscar.Controls.Add(Me.txtBuscar)
        Me.pnlBuscar.Controls.Add(Me.lblBuscar)
        Me.pnlBuscar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlBuscar.Location = New System.Drawing.Point(3, 3)
        Me.pnlBuscar.Name = "pnlBuscar"
        Me.pnlBuscar.Size = New System.Drawing.Size(513, 54)
        Me.pnlBuscar.TabIndex = 0
        '
        'txtBuscar
        '
        Me.txtBuscar.Location = New System.Drawing.Point(60, 18)
        Me.txtBuscar.Name = "txtBuscar"
        Me.txtBuscar.Size = New System.Drawing.Size(421, 20)
        Me.txtBuscar.TabIndex = 0
        '
        'lblBuscar
        '
        Me.lblBuscar.AutoSize = True
        Me.lblBuscar.Location = New System.Drawing.Point(11, 21)
        Me.lblBuscar.Name = "lblBuscar"
        Me.lblBuscar.Size = New System.Drawing.Size(43, 13)
        Me.lblBuscar.TabIndex = 0
        Me.lblBuscar.Text = "Buscar:"
        '
        'pnlBoton
        '
        Me.pnlBoton.Controls.Add(Me.btnImportar)
        Me.pnlBoton.Controls.Add(Me.btnExportar)
        Me.pnlBoton.Controls.Add(Me.btnDuplicar)
        Me.pnlBoton.Controls.Add(Me.btnNueva)
        Me.pnlBoton.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlBoton.Location = New System.Drawing.Point(3, 334)
        Me.pnlBoton.Name = "pnlBoton"
        Me.pnlBoton.Size = New System.Drawing.Size(513, 59)
        Me.pnlBoton.TabIndex = 2
        '
        'btnImportar
        '
        Me.btnImportar.Location = New System.Drawing.Point(376, 14)
        Me.btnImportar.Name = "Button2"
        Me.btnImportar.Size = New System.Drawing.Size(105, 32)
        Me.btnImportar.TabIndex = 3
        Me.btnImportar.Text = "&Importar"
        Me.btnImportar.UseVisualStyleBackColor = True
        '
        'btnExportar
        '
        Me.btnExportar.Location = New System.Drawing.Point(265, 14)
        Me.btnExportar.Name = "btnExportar"
        Me.btnExportar.Size = New System.Drawing.Size(105, 32)
        Me.btnExportar.TabIndex = 2
        Me.btnExportar.Text = "&Exportar"
        Me.btnExportar.UseVisualStyleBackColor = True
        '
        'btnDuplicar
        '
        Me.btnDuplicar.Location = New System.Drawing.Point(154, 14)
        Me.btnDuplicar.Name = "btnDuplicar"
        Me.btnDuplicar.Size = New System.Drawing.Size(105, 32)
        Me.btnDuplicar.TabIndex = 1
        Me.btnDuplicar.Text = "&Duplicar"
        Me.btnDuplicar.UseVisualStyleBackColor = True
        '
        'btnNueva
        '
        Me.btnNueva.Location = New System.Drawing.Point(43, 14)
        Me.btnNueva.Name = "btnNueva"
        Me.btnNueva.Size = New System.Drawing.Size(105, 32)
        Me.btnNueva.TabIndex = 0
        Me.btnNueva.Text = "&Nuevo"
        Me.btnNueva.UseVisualStyleBackColor = True
        '
        'PerfilesImportacion
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(519, 396)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.KeyPreview = True
        Me.Name = "PerfilesImportacion"
        Me.Text = "Perfiles de Importación"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.pnlLista.ResumeLayout(False)
        Me.pnlBuscar.ResumeLayout(False)
        Me.pnlBuscar.PerformLayout()
        Me.pnlBoton.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents pnlLista As Panel
    Friend WithEvents lstPerfiles As ListBox
    Friend WithEvents pnlBuscar As Panel
    Friend WithEvents txtBuscar As TextBox
    Friend WithEvents lblBuscar As Label
    Friend WithEvents pnlBoton As Panel
    Friend WithEvents btnNueva As Button
    Friend WithEvents btnDuplicar As Button
    Friend WithEvents btnImportar As Button
    Friend WithEvents btnExportar As Button
End Class
End Namespace
