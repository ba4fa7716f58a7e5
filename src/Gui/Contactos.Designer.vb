Namespace Gui
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Contactos
    Inherits Form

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
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.tlpMain = New System.Windows.Forms.TableLayoutPanel()
        Me.pnlLista = New System.Windows.Forms.Panel()
        Me.dgvLista = New System.Windows.Forms.DataGridView()
        Me.pnlTop = New System.Windows.Forms.Panel()
        Me.grFiltrar = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cbbSegmento = New System.Windows.Forms.ComboBox()
        Me.cbbFiltro = New System.Windows.Forms.ComboBox()
        Me.grBuscar = New System.Windows.Forms.GroupBox()
        Me.txtBuscar = New System.Windows.Forms.TextBox()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.lblDireccion = New System.Windows.Forms.ToolStripStatusLabel()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.ClientesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AgregarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VerHistorialToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.EstadoDeCuentaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MovimientoCuentaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.EstadoDeCuentaDeProyectosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MovimientoDeProyectosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.LiquidaciónConsignaciónToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.EstadoDePréstamosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MovimientoDePréstamosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.MovimientoDeFondosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.UnificarSeleccionadosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SegmentosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditarListaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SegmentarSelecciónToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReportManager1 = New PerpetuumSoft.Reporting.Components.ReportManager(Me.components)
        Me.tlpMain.SuspendLayout()
        Me.pnlLista.SuspendLayout()
        CType(Me.dgvLista, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTop.SuspendLayout()
        Me.grFiltrar.SuspendLayout()
        Me.grBuscar.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'tlpMain
        '
        Me.tlpMain.ColumnCount = 1
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpMain.Controls.Add(Me.pnlLista, 0, 1)
        Me.tlpMain.Controls.Add(Me.pnlTop, 0, 0)
        Me.tlpMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpMain.Location = New System.Drawing.Point(0, 25)
        Me.tlpMain.Name = "tlpMain"
        Me.tlpMain.RowCount = 2
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 86.0!))
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpMain.Size = New System.Drawing.Size(774, 455)
        Me.tlpMain.TabIndex = 0
        '
        'pnlLista
        '
        Me.pnlLista.Controls.Add(Me.dgvLista)
        Me.pnlLista.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlLista.Location = New System.Drawing.Point(3, 89)
        Me.pnlLista.Name = "pnlLista"
        Me.pnlLista.Size = New System.Drawing.Size(768, 363)
        Me.pnlLista.TabIndex = 2
        '
        'dgvLista
        '
        Me.dgvLista.AllowUserToAddRows = False
        Me.dgvLista.AllowUserToDeleteRows = False
        Me.dgvLista.AllowUserToResizeRows = False
        DataGridViewCellStyle10.BackColor = System.Drawing.Color.White
        Me.dgvLista.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle10
        Me.dgvLista.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgvLista.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dgvLista.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgvLista.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvLista.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvLista.Location = New System.Drawing.Point(0, 0)
        Me.dgvLista.Name = "dgvLista"
        Me.dgvLista.ReadOnly = True
        Me.dgvLista.RowHeadersVisible = False
        Me.dgvLista.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvLista.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvLista.ShowCellErrors = False
        Me.dgvLista.ShowEditingIcon = False
        Me.dgvLista.ShowRowErrors = False
        Me.dgvLista.Size = New System.Drawing.Size(768, 363)
        Me.dgvLista.StandardTab = True
        Me.dgvLista.TabIndex = 0
        '
        'pnlTop
        '
        Me.pnlTop.Controls.Add(Me.grFiltrar)
        Me.pnlTop.Controls.Add(Me.grBuscar)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTop.Location = New System.Drawing.Point(3, 3)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(768, 80)
        Me.pnlTop.TabIndex = 0
        '
        'grFiltrar
        '
        Me.grFiltrar.Controls.Add(Me.Label2)
        Me.grFiltrar.Controls.Add(Me.Label1)
        Me.grFiltrar.Controls.Add(Me.cbbSegmento)
        Me.grFiltrar.Controls.Add(Me.cbbFiltro)
        Me.grFiltrar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grFiltrar.Location = New System.Drawing.Point(212, 0)
        Me.grFiltrar.Name = "grFiltrar"
        Me.grFiltrar.Size = New System.Drawing.Size(556, 80)
        Me.grFiltrar.TabIndex = 2
        Me.grFiltrar.TabStop = False
        Me.grFiltrar.Text = "Filtrar"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(226, 27)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(58, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Segmento:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(17, 25)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(31, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Tipo:"
        '
        'cbbSegmento
        '
        Me.cbbSegmento.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbbSegmento.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbbSegmento.FormattingEnabled = True
        Me.cbbSegmento.Items.AddRange(New Object() {"< todos >", "Clientes", "Proveedores", "Empleados"})
        Me.cbbSegmento.Location = New System.Drawing.Point(229, 43)
        Me.cbbSegmento.Name = "cbbSegmento"
        Me.cbbSegmento.Size = New System.Drawing.Size(287, 21)
        Me.cbbSegmento.TabIndex = 2
        '
        'cbbFiltro
        '
        Me.cbbFiltro.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbFiltro.FormattingEnabled = True
        Me.cbbFiltro.Items.AddRange(New Object() {"< todos >", "Clientes", "Proveedores", "Empleados"})
        Me.cbbFiltro.Location = New System.Drawing.Point(20, 43)
        Me.cbbFiltro.Name = "cbbFiltro"
        Me.cbbFiltro.Size = New System.Drawing.Size(185, 21)
        Me.cbbFiltro.TabIndex = 1
        '
        'grBuscar
        '
        Me.grBuscar.Controls.Add(Me.txtBuscar)
        Me.grBuscar.Dock = System.Windows.Forms.DockStyle.Left
        Me.grBuscar.Location = New System.Drawing.Point(0, 0)
        Me.grBuscar.Name = "grBuscar"
        Me.grBuscar.Size = New System.Drawing.Size(212, 80)
        Me.grBuscar.TabIndex = 0
        Me.grBuscar.TabStop = False
        Me.grBuscar.Text = "Buscar por NIT, Nombre"
        '
        'txtBuscar
        '
        Me.txtBuscar.Location = New System.Drawing.Point(9, 43)
        Me.txtBuscar.Name = "txtBuscar"
        Me.txtBuscar.Size = New System.Drawing.Size(182, 20)
        Me.txtBuscar.TabIndex = 1
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblDireccion})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 480)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(774, 22)
        Me.StatusStrip1.TabIndex = 1
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'lblDireccion
        '
        Me.lblDireccion.Name = "lblDireccion"
        Me.lblDireccion.Size = New System.Drawing.Size(0, 17)
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ClientesToolStripMenuItem, Me.SegmentosToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.MenuStrip1.Size = New System.Drawing.Size(774, 25)
        Me.MenuStrip1.TabIndex = 3
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'ClientesToolStripMenuItem
        '
        Me.ClientesToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AgregarToolStripMenuItem, Me.VerHistorialToolStripMenuItem, Me.ToolStripSeparator1, Me.EstadoDeCuentaToolStripMenuItem, Me.MovimientoCuentaToolStripMenuItem, Me.ToolStripSeparator2, Me.EstadoDeCuentaDeProyectosToolStripMenuItem, Me.MovimientoDeProyectosToolStripMenuItem, Me.ToolStripSeparator3, Me.LiquidaciónConsignaciónToolStripMenuItem, Me.ToolStripSeparator5, Me.EstadoDePréstamosToolStripMenuItem, Me.MovimientoDePréstamosToolStripMenuItem, Me.ToolStripSeparator4, Me.MovimientoDeFondosToolStripMenuItem, Me.ToolStripSeparator6, Me.UnificarSeleccionadosToolStripMenuItem})
        Me.ClientesToolStripMenuItem.Name = "ClientesToolStripMenuItem"
        Me.ClientesToolStripMenuItem.Size = New System.Drawing.Size(78, 21)
        Me.ClientesToolStripMenuItem.Text = "C&ontactos"
        '
        'AgregarToolStripMenuItem
        '
        Me.AgregarToolStripMenuItem.Name = "AgregarToolStripMenuItem"
        Me.AgregarToolStripMenuItem.Size = New System.Drawing.Size(251, 22)
        Me.AgregarToolStripMenuItem.Text = "Agregar Nuevo"
        '
        'VerHistorialToolStripMenuItem
        '
        Me.VerHistorialToolStripMenuItem.Name = "VerHistorialToolStripMenuItem"
        Me.VerHistorialToolStripMenuItem.ShortcutKeyDisplayString = "Shift + Enter"
        Me.VerHistorialToolStripMenuItem.Size = New System.Drawing.Size(251, 22)
        Me.VerHistorialToolStripMenuItem.Text = "Ver Historial"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(248, 6)
        '
        'EstadoDeCuentaToolStripMenuItem
        '
        Me.EstadoDeCuentaToolStripMenuItem.Name = "EstadoDeCuentaToolStripMenuItem"
        Me.EstadoDeCuentaToolStripMenuItem.Size = New System.Drawing.Size(251, 22)
        Me.EstadoDeCuentaToolStripMenuItem.Text = "Estado de Cuenta"
        '
        'MovimientoCuentaToolStripMenuItem
        '
        Me.MovimientoCuentaToolStripMenuItem.Name = "MovimientoCuentaToolStripMenuItem"
        Me.MovimientoCuentaToolStripMenuItem.Size = New System.Drawing.Size(251, 22)
        Me.MovimientoCuentaToolStripMenuItem.Text = "Movimiento de Cuenta"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(248, 6)
        '
        'EstadoDeCuentaDeProyectosToolStripMenuItem
        '
        Me.EstadoDeCuentaDeProyectosToolStripMenuItem.Name = "EstadoDeCuentaDeProyectosToolStripMenuItem"
        Me.EstadoDeCuentaDeProyectosToolStripMenuItem.Size = New System.Drawing.Size(251, 22)
        Me.EstadoDeCuentaDeProyectosToolStripMenuItem.Text = "Estado de Proyectos"
        '
        'MovimientoDeProyectosToolStripMenuItem
        '
        Me.MovimientoDeProyectosToolStripMenuItem.Name = "MovimientoDeProyectosToolStripMenuItem"
        Me.MovimientoDeProyectosToolStripMenuItem.Size = New System.Drawing.Size(251, 22)
        Me.MovimientoDeProyectosToolStripMenuItem.Text = "Movimiento de Proyectos"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(248, 6)
        '
        'LiquidaciónConsignaciónToolStripMenuItem
        '
        Me.LiquidaciónConsignaciónToolStripMenuItem.Name = "LiquidaciónConsignaciónToolStripMenuItem"
        Me.LiquidaciónConsignaciónToolStripMenuItem.Size = New System.Drawing.Size(251, 22)
        Me.LiquidaciónConsignaciónToolStripMenuItem.Text = "Liquidación Consignación"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(248, 6)
        '
        'EstadoDePréstamosToolStripMenuItem
        '
        Me.EstadoDePréstamosToolStripMenuItem.Name = "EstadoDePréstamosToolStripMenuItem"
        Me.EstadoDePréstamosToolStripMenuItem.Size = New System.Drawing.Size(251, 22)
        Me.EstadoDePréstamosToolStripMenuItem.Text = "Estado de Préstamos"
        '
        'MovimientoDePréstamosToolStripMenuItem
        '
        Me.MovimientoDePréstamosToolStripMenuItem.Name = "MovimientoDePréstamosToolStripMenuItem"
        Me.MovimientoDePréstamosToolStripMenuItem.Size = New System.Drawing.Size(251, 22)
        Me.MovimientoDePréstamosToolStripMenuItem.Text = "Movimiento de Préstamos"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(248, 6)
        '
        'MovimientoDeFondosToolStripMenuItem
        '
        Me.MovimientoDeFondosToolStripMenuItem.Name = "MovimientoDeFondosToolStripMenuItem"
        Me.MovimientoDeFondosToolStripMenuItem.Size = New System.Drawing.Size(251, 22)
        Me.MovimientoDeFondosToolStripMenuItem.Text = "Movimiento de Fondos"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(248, 6)
        '
        'UnificarSeleccionadosToolStripMenuItem
        '
        Me.UnificarSeleccionadosToolStripMenuItem.Name = "UnificarSeleccionadosToolStripMenuItem"
        Me.UnificarSeleccionadosToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.R), System.Windows.Forms.Keys)
        Me.UnificarSeleccionadosToolStripMenuItem.Size = New System.Drawing.Size(251, 22)
        Me.UnificarSeleccionadosToolStripMenuItem.Text = "Unificar seleccionados"
        '
        'SegmentosToolStripMenuItem
        '
        Me.SegmentosToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EditarListaToolStripMenuItem, Me.SegmentarSelecciónToolStripMenuItem})
        Me.SegmentosToolStripMenuItem.Name = "SegmentosToolStripMenuItem"
        Me.SegmentosToolStripMenuItem.Size = New System.Drawing.Size(85, 21)
        Me.SegmentosToolStripMenuItem.Text = "Segmentos"
        '
        'EditarListaToolStripMenuItem
        '
        Me.EditarListaToolStripMenuItem.Name = "EditarListaToolStripMenuItem"
        Me.EditarListaToolStripMenuItem.Size = New System.Drawing.Size(197, 22)
        Me.EditarListaToolStripMenuItem.Text = "Editar Lista"
        '
        'SegmentarSelecciónToolStripMenuItem
        '
        Me.SegmentarSelecciónToolStripMenuItem.Name = "SegmentarSelecciónToolStripMenuItem"
        Me.SegmentarSelecciónToolStripMenuItem.Size = New System.Drawing.Size(197, 22)
        Me.SegmentarSelecciónToolStripMenuItem.Text = "Segmentar Selección"
        '
        'ReportManager1
        '
        Me.ReportManager1.DataSources = New PerpetuumSoft.Reporting.Components.ObjectPointerCollection(New String(-1) {}, New Object(-1) {})
        Me.ReportManager1.OwnerForm = Me
        '
        'Contactos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(774, 502)
        Me.Controls.Add(Me.tlpMain)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.KeyPreview = True
        Me.Name = "Contactos"
        Me.Text = "Contactos"
        Me.tlpMain.ResumeLayout(False)
        Me.pnlLista.ResumeLayout(False)
        CType(Me.dgvLista, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTop.ResumeLayout(False)
        Me.grFiltrar.ResumeLayout(False)
        Me.grFiltrar.PerformLayout()
        Me.grBuscar.ResumeLayout(False)
        Me.grBuscar.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tlpMain As TableLayoutPanel
    Friend WithEvents pnlTop As Panel
    Friend WithEvents StatusStrip1 As StatusStrip
    Friend WithEvents MenuStrip1 As MenuStrip
    Friend WithEvents ClientesToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents AgregarToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents EstadoDeCuentaToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ReportManager1 As PerpetuumSoft.Reporting.Components.ReportManager
    Friend WithEvents pnlLista As Panel
    Friend WithEvents dgvLista As DataGridView
    Friend WithEvents lblDireccion As ToolStripStatusLabel
    Friend WithEvents grBuscar As GroupBox
    Friend WithEvents txtBuscar As TextBox
    Friend WithEvents MovimientoCuentaToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents VerHistorialToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents EstadoDeCuentaDeProyectosToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents MovimientoDeProyectosToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents grFiltrar As GroupBox
    Friend WithEvents cbbFiltro As ComboBox
    Friend WithEvents SegmentosToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents EditarListaToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents SegmentarSelecciónToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents cbbSegmento As ComboBox
    Friend WithEvents Label2 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
    Friend WithEvents LiquidaciónConsignaciónToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As ToolStripSeparator
    Friend WithEvents UnificarSeleccionadosToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As ToolStripSeparator
    Friend WithEvents EstadoDePréstamosToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents MovimientoDePréstamosToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents MovimientoDeFondosToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As ToolStripSeparator
End Class
End Namespace
