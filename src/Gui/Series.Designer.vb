Namespace Gui
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Series
    Inherits Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.tlpMain = New System.Windows.Forms.TableLayoutPanel()
        Me.pnlLista = New System.Windows.Forms.Panel()
        Me.dgvLista = New System.Windows.Forms.DataGridView()
        Me.pnlTop = New System.Windows.Forms.Panel()
        Me.grBuscar = New System.Windows.Forms.GroupBox()
        Me.chkInactivas = New System.Windows.Forms.CheckBox()
        Me.comboTipo = New System.Windows.Forms.ComboBox()
        Me.txtBuscar = New System.Windows.Forms.TextBox()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.lblDireccion = New System.Windows.Forms.ToolStripStatusLabel()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.ClientesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FACTToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FCAMBToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.RECIToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RDONToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NCREToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NuevaSerieToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CotizaciónToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.NotaDeCréditoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReciboToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FacturaEspecialToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FYDUCAToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.RecibosDeCajaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HojaDeTrabajoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PólizaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NuevaSerieInventariosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AjusteDeInventarioToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConteoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OrdenDeCompraToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.IngresoABodegaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SalidaDeBodegaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MovimientoDeBodegaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.ReciboConsignaciónToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DevoluciónConsignaciónToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FacturaDecreto2989ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tlpMain.SuspendLayout()
        Me.pnlLista.SuspendLayout()
        CType(Me.dgvLista, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTop.SuspendLayout()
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
        Me.tlpMain.Location = New System.Drawing.Point(0, 24)
        Me.tlpMain.Name = "tlpMain"
        Me.tlpMain.RowCount = 2
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 74.0!))
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpMain.Size = New System.Drawing.Size(824, 455)
        Me.tlpMain.TabIndex = 0
        '
        'pnlLista
        '
        Me.pnlLista.Controls.Add(Me.dgvLista)
        Me.pnlLista.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlLista.Location = New System.Drawing.Point(3, 77)
        Me.pnlLista.Name = "pnlLista"
        Me.pnlLista.Size = New System.Drawing.Size(818, 375)
        Me.pnlLista.TabIndex = 2
        '
        'dgvLista
        '
        Me.dgvLista.AllowUserToAddRows = False
        Me.dgvLista.AllowUserToDeleteRows = False
        Me.dgvLista.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.White
        Me.dgvLista.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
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
        Me.dgvLista.Size = New System.Drawing.Size(818, 375)
        Me.dgvLista.StandardTab = True
        Me.dgvLista.TabIndex = 0
        '
        'pnlTop
        '
        Me.pnlTop.Controls.Add(Me.grBuscar)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTop.Location = New System.Drawing.Point(3, 3)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(818, 68)
        Me.pnlTop.TabIndex = 0
        '
        'grBuscar
        '
        Me.grBuscar.Controls.Add(Me.chkInactivas)
        Me.grBuscar.Controls.Add(Me.comboTipo)
        Me.grBuscar.Controls.Add(Me.txtBuscar)
        Me.grBuscar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grBuscar.Location = New System.Drawing.Point(0, 0)
        Me.grBuscar.Name = "grBuscar"
        Me.grBuscar.Size = New System.Drawing.Size(818, 68)
        Me.grBuscar.TabIndex = 0
        Me.grBuscar.TabStop = False
        Me.grBuscar.Text = "Filtrar lista"
        '
        'chkInactivas
        '
        Me.chkInactivas.AutoSize = True
        Me.chkInactivas.Location = New System.Drawing.Point(443, 34)
        Me.chkInactivas.Name = "chkInactivas"
        Me.chkInactivas.Size = New System.Drawing.Size(88, 17)
        Me.chkInactivas.TabIndex = 3
        Me.chkInactivas.Text = "Ver Inactivas"
        Me.chkInactivas.UseVisualStyleBackColor = True
        '
        'comboTipo
        '
        Me.comboTipo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboTipo.FormattingEnabled = True
        Me.comboTipo.Location = New System.Drawing.Point(207, 32)
        Me.comboTipo.Name = "comboTipo"
        Me.comboTipo.Size = New System.Drawing.Size(230, 21)
        Me.comboTipo.TabIndex = 2
        '
        'txtBuscar
        '
        Me.txtBuscar.Location = New System.Drawing.Point(9, 32)
        Me.txtBuscar.Name = "txtBuscar"
        Me.txtBuscar.Size = New System.Drawing.Size(192, 20)
        Me.txtBuscar.TabIndex = 1
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblDireccion})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 479)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(824, 22)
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
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ClientesToolStripMenuItem, Me.NuevaSerieToolStripMenuItem, Me.NuevaSerieInventariosToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.MenuStrip1.Size = New System.Drawing.Size(824, 24)
        Me.MenuStrip1.TabIndex = 3
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'ClientesToolStripMenuItem
        '
        Me.ClientesToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FACTToolStripMenuItem, Me.FCAMBToolStripMenuItem, Me.FacturaDecreto2989ToolStripMenuItem, Me.ToolStripSeparator2, Me.RECIToolStripMenuItem, Me.RDONToolStripMenuItem, Me.NCREToolStripMenuItem})
        Me.ClientesToolStripMenuItem.Name = "ClientesToolStripMenuItem"
        Me.ClientesToolStripMenuItem.Size = New System.Drawing.Size(103, 20)
        Me.ClientesToolStripMenuItem.Text = "&Nueva Serie DTE"
        '
        'FACTToolStripMenuItem
        '
        Me.FACTToolStripMenuItem.Name = "FACTToolStripMenuItem"
        Me.FACTToolStripMenuItem.Size = New System.Drawing.Size(224, 22)
        Me.FACTToolStripMenuItem.Text = "Factura (FACT)"
        '
        'FCAMBToolStripMenuItem
        '
        Me.FCAMBToolStripMenuItem.Name = "FCAMBToolStripMenuItem"
        Me.FCAMBToolStripMenuItem.Size = New System.Drawing.Size(224, 22)
        Me.FCAMBToolStripMenuItem.Text = "Factura Cambiaria (FCAMB)"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(221, 6)
        '
        'RECIToolStripMenuItem
        '
        Me.RECIToolStripMenuItem.Name = "RECIToolStripMenuItem"
        Me.RECIToolStripMenuItem.Size = New System.Drawing.Size(224, 22)
        Me.RECIToolStripMenuItem.Text = "Recibo (RECI)"
        '
        'RDONToolStripMenuItem
        '
        Me.RDONToolStripMenuItem.Name = "RDONToolStripMenuItem"
        Me.RDONToolStripMenuItem.Size = New System.Drawing.Size(224, 22)
        Me.RDONToolStripMenuItem.Text = "Recibo de Donación (RDON)"
        '
        'NCREToolStripMenuItem
        '
        Me.NCREToolStripMenuItem.Name = "NCREToolStripMenuItem"
        Me.NCREToolStripMenuItem.Size = New System.Drawing.Size(224, 22)
        Me.NCREToolStripMenuItem.Text = "Nota de Crédito (NCRE)"
        '
        'NuevaSerieToolStripMenuItem
        '
        Me.NuevaSerieToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CotizaciónToolStripMenuItem, Me.ToolStripSeparator3, Me.NotaDeCréditoToolStripMenuItem, Me.ReciboToolStripMenuItem, Me.FacturaEspecialToolStripMenuItem, Me.FYDUCAToolStripMenuItem, Me.ToolStripSeparator4, Me.RecibosDeCajaToolStripMenuItem, Me.HojaDeTrabajoToolStripMenuItem, Me.PólizaToolStripMenuItem})
        Me.NuevaSerieToolStripMenuItem.Name = "NuevaSerieToolStripMenuItem"
        Me.NuevaSerieToolStripMenuItem.Size = New System.Drawing.Size(81, 20)
        Me.NuevaSerieToolStripMenuItem.Text = "Nueva Serie"
        '
        'CotizaciónToolStripMenuItem
        '
        Me.CotizaciónToolStripMenuItem.Name = "CotizaciónToolStripMenuItem"
        Me.CotizaciónToolStripMenuItem.Size = New System.Drawing.Size(158, 22)
        Me.CotizaciónToolStripMenuItem.Text = "Cotización"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(155, 6)
        '
        'NotaDeCréditoToolStripMenuItem
        '
        Me.NotaDeCréditoToolStripMenuItem.Name = "NotaDeCréditoToolStripMenuItem"
        Me.NotaDeCréditoToolStripMenuItem.Size = New System.Drawing.Size(158, 22)
        Me.NotaDeCréditoToolStripMenuItem.Text = "Nota de Crédito"
        '
        'ReciboToolStripMenuItem
        '
        Me.ReciboToolStripMenuItem.Name = "ReciboToolStripMenuItem"
        Me.ReciboToolStripMenuItem.Size = New System.Drawing.Size(158, 22)
        Me.ReciboToolStripMenuItem.Text = "Recibo de Venta"
        '
        'FacturaEspecialToolStripMenuItem
        '
        Me.FacturaEspecialToolStripMenuItem.Name = "FacturaEspecialToolStripMenuItem"
        Me.FacturaEspecialToolStripMenuItem.Size = New System.Drawing.Size(158, 22)
        Me.FacturaEspecialToolStripMenuItem.Text = "Factura Especial"
        '
        'FYDUCAToolStripMenuItem
        '
        Me.FYDUCAToolStripMenuItem.Name = "FYDUCAToolStripMenuItem"
        Me.FYDUCAToolStripMenuItem.Size = New System.Drawing.Size(158, 22)
        Me.FYDUCAToolStripMenuItem.Text = "FYDUCA"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(155, 6)
        Me.ToolStripSeparator4.Visible = False
        '
        'RecibosDeCajaToolStripMenuItem
        '
        Me.RecibosDeCajaToolStripMenuItem.Enabled = False
        Me.RecibosDeCajaToolStripMenuItem.Name = "RecibosDeCajaToolStripMenuItem"
        Me.RecibosDeCajaToolStripMenuItem.Size = New System.Drawing.Size(158, 22)
        Me.RecibosDeCajaToolStripMenuItem.Text = "Recibo de Caja"
        Me.RecibosDeCajaToolStripMenuItem.Visible = False
        '
        'HojaDeTrabajoToolStripMenuItem
        '
        Me.HojaDeTrabajoToolStripMenuItem.Enabled = False
        Me.HojaDeTrabajoToolStripMenuItem.Name = "HojaDeTrabajoToolStripMenuItem"
        Me.HojaDeTrabajoToolStripMenuItem.Size = New System.Drawing.Size(158, 22)
        Me.HojaDeTrabajoToolStripMenuItem.Text = "Hoja de Trabajo"
        Me.HojaDeTrabajoToolStripMenuItem.Visible = False
        '
        'PólizaToolStripMenuItem
        '
        Me.PólizaToolStripMenuItem.Enabled = False
        Me.PólizaToolStripMenuItem.Name = "PólizaToolStripMenuItem"
        Me.PólizaToolStripMenuItem.Size = New System.Drawing.Size(158, 22)
        Me.PólizaToolStripMenuItem.Text = "Póliza"
        Me.PólizaToolStripMenuItem.Visible = False
        '
        'NuevaSerieInventariosToolStripMenuItem
        '
        Me.NuevaSerieInventariosToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AjusteDeInventarioToolStripMenuItem, Me.ConteoToolStripMenuItem, Me.OrdenDeCompraToolStripMenuItem, Me.ToolStripSeparator1, Me.IngresoABodegaToolStripMenuItem, Me.SalidaDeBodegaToolStripMenuItem, Me.MovimientoDeBodegaToolStripMenuItem, Me.ToolStripSeparator5, Me.ReciboConsignaciónToolStripMenuItem, Me.DevoluciónConsignaciónToolStripMenuItem})
        Me.NuevaSerieInventariosToolStripMenuItem.Name = "NuevaSerieInventariosToolStripMenuItem"
        Me.NuevaSerieInventariosToolStripMenuItem.Size = New System.Drawing.Size(142, 20)
        Me.NuevaSerieInventariosToolStripMenuItem.Text = "Nueva Serie Inventarios"
        Me.NuevaSerieInventariosToolStripMenuItem.Visible = False
        '
        'AjusteDeInventarioToolStripMenuItem
        '
        Me.AjusteDeInventarioToolStripMenuItem.Name = "AjusteDeInventarioToolStripMenuItem"
        Me.AjusteDeInventarioToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.AjusteDeInventarioToolStripMenuItem.Text = "Ajuste de Inventario"
        '
        'ConteoToolStripMenuItem
        '
        Me.ConteoToolStripMenuItem.Name = "ConteoToolStripMenuItem"
        Me.ConteoToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.ConteoToolStripMenuItem.Text = "Conteo de Existencias"
        '
        'OrdenDeCompraToolStripMenuItem
        '
        Me.OrdenDeCompraToolStripMenuItem.Name = "OrdenDeCompraToolStripMenuItem"
        Me.OrdenDeCompraToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.OrdenDeCompraToolStripMenuItem.Text = "Orden de Compra"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(207, 6)
        '
        'IngresoABodegaToolStripMenuItem
        '
        Me.IngresoABodegaToolStripMenuItem.Name = "IngresoABodegaToolStripMenuItem"
        Me.IngresoABodegaToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.IngresoABodegaToolStripMenuItem.Text = "Ingreso a Bodega"
        '
        'SalidaDeBodegaToolStripMenuItem
        '
        Me.SalidaDeBodegaToolStripMenuItem.Name = "SalidaDeBodegaToolStripMenuItem"
        Me.SalidaDeBodegaToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.SalidaDeBodegaToolStripMenuItem.Text = "Salida de Bodega"
        '
        'MovimientoDeBodegaToolStripMenuItem
        '
        Me.MovimientoDeBodegaToolStripMenuItem.Name = "MovimientoDeBodegaToolStripMenuItem"
        Me.MovimientoDeBodegaToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.MovimientoDeBodegaToolStripMenuItem.Text = "Movimiento de Bodega"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(207, 6)
        '
        'ReciboConsignaciónToolStripMenuItem
        '
        Me.ReciboConsignaciónToolStripMenuItem.Name = "ReciboConsignaciónToolStripMenuItem"
        Me.ReciboConsignaciónToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.ReciboConsignaciónToolStripMenuItem.Text = "Recibo Consignación"
        '
        'DevoluciónConsignaciónToolStripMenuItem
        '
        Me.DevoluciónConsignaciónToolStripMenuItem.Name = "DevoluciónConsignaciónToolStripMenuItem"
        Me.DevoluciónConsignaciónToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.DevoluciónConsignaciónToolStripMenuItem.Text = "Devolución Consignación"
        '
        'FacturaDecreto2989ToolStripMenuItem
        '
        Me.FacturaDecreto2989ToolStripMenuItem.Name = "FacturaDecreto2989ToolStripMenuItem"
        Me.FacturaDecreto2989ToolStripMenuItem.Size = New System.Drawing.Size(224, 22)
        Me.FacturaDecreto2989ToolStripMenuItem.Text = "Factura Decreto 29-89"
        '
        'Series
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(824, 501)
        Me.Controls.Add(Me.tlpMain)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.KeyPreview = True
        Me.Name = "Series"
        Me.Text = "Series"
        Me.tlpMain.ResumeLayout(False)
        Me.pnlLista.ResumeLayout(False)
        CType(Me.dgvLista, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTop.ResumeLayout(False)
        Me.grBuscar.ResumeLayout(False)
        Me.grBuscar.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tlpMain As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents pnlLista As System.Windows.Forms.Panel
    Friend WithEvents dgvLista As System.Windows.Forms.DataGridView
    Friend WithEvents lblDireccion As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents grBuscar As System.Windows.Forms.GroupBox
    Friend WithEvents txtBuscar As TextBox
    Friend WithEvents comboTipo As ComboBox
    Friend WithEvents NuevaSerieToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents CotizaciónToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents chkInactivas As CheckBox
    Friend WithEvents ClientesToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents FACTToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents FCAMBToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents RECIToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents RDONToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents NCREToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents FacturaEspecialToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents NotaDeCréditoToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ReciboToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator4 As ToolStripSeparator
    Friend WithEvents RecibosDeCajaToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents HojaDeTrabajoToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents PólizaToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents NuevaSerieInventariosToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents AjusteDeInventarioToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ConteoToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents IngresoABodegaToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents MovimientoDeBodegaToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents SalidaDeBodegaToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents OrdenDeCompraToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator5 As ToolStripSeparator
    Friend WithEvents ReciboConsignaciónToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents DevoluciónConsignaciónToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents FYDUCAToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents FacturaDecreto2989ToolStripMenuItem As ToolStripMenuItem
End Class
End Namespace
