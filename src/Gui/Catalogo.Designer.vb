Namespace Gui
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Catalogo
    Inherits Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.lblCuentaLista = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripCuenta = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripProgressBar1 = New System.Windows.Forms.ToolStripProgressBar()
        Me.tlpListas = New System.Windows.Forms.TableLayoutPanel()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.ProductosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AgregarNuevoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AgregarLibroToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparatorLibros = New System.Windows.Forms.ToolStripSeparator()
        Me.AgregarNuevoProductoConsignaciónToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AgregarNuevoLibroConsignaciónToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.VerHistorialToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VerHistorialPreciosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VerExistenciasPorBodegaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VerIntegraciónDeCostoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.EtiquetasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImprimirEtiquetasEnSerieToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.CambiarPrecioASelecciónToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CategoriasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CategorizarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CatálogoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RefrescarListaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.SincronizarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExportarParaSincronizarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.DescuentosPorCantidadToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ListasDePreciosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LímitesDeDescuentosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CódigosDeProveedoresToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExportarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImportarDesdeExcelToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImágenesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VerSelecciónToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.AñadirASelecciónToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.QuitarDeSelecciónToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.AñadirTextoASelecciónToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.QuitarTextoDeSelecciónToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tlpGeneral = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.grFiltrar = New System.Windows.Forms.GroupBox()
        Me.chkInactivos = New System.Windows.Forms.CheckBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cbbFiltro = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cbbCategoria = New System.Windows.Forms.ComboBox()
        Me.grVer = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtBuscar = New System.Windows.Forms.TextBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.dgvLista = New System.Windows.Forms.DataGridView()
        Me.ReportManager1 = New PerpetuumSoft.Reporting.Components.ReportManager(Me.components)
        Me.StatusStrip1.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.tlpGeneral.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.grFiltrar.SuspendLayout()
        Me.grVer.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.dgvLista, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblCuentaLista
        '
        Me.lblCuentaLista.Name = "lblCuentaLista"
        Me.lblCuentaLista.Size = New System.Drawing.Size(116, 17)
        Me.lblCuentaLista.Text = "Productos en la lista:"
        '
        'ToolStripCuenta
        '
        Me.ToolStripCuenta.Name = "ToolStripCuenta"
        Me.ToolStripCuenta.Size = New System.Drawing.Size(13, 17)
        Me.ToolStripCuenta.Text = "0"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblCuentaLista, Me.ToolStripCuenta, Me.ToolStripProgressBar1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 481)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(764, 22)
        Me.StatusStrip1.TabIndex = 2
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripProgressBar1
        '
        Me.ToolStripProgressBar1.Name = "ToolStripProgressBar1"
        Me.ToolStripProgressBar1.Size = New System.Drawing.Size(100, 16)
        Me.ToolStripProgressBar1.Step = 1
        Me.ToolStripProgressBar1.Visible = False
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
        'MenuStrip1
        '
        Me.MenuStrip1.BackColor = System.Drawing.SystemColors.Control
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ProductosToolStripMenuItem, Me.CategoriasToolStripMenuItem, Me.CatálogoToolStripMenuItem, Me.ImágenesToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(764, 24)
        Me.MenuStrip1.TabIndex = 3
        '
        'ProductosToolStripMenuItem
        '
        Me.ProductosToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AgregarNuevoToolStripMenuItem, Me.AgregarLibroToolStripMenuItem, Me.ToolStripSeparatorLibros, Me.AgregarNuevoProductoConsignaciónToolStripMenuItem, Me.AgregarNuevoLibroConsignaciónToolStripMenuItem, Me.ToolStripSeparator5, Me.VerHistorialToolStripMenuItem, Me.VerHistorialPreciosToolStripMenuItem, Me.VerExistenciasPorBodegaToolStripMenuItem, Me.VerIntegraciónDeCostoToolStripMenuItem, Me.ToolStripSeparator4, Me.EtiquetasToolStripMenuItem, Me.ImprimirEtiquetasEnSerieToolStripMenuItem, Me.ToolStripSeparator6, Me.CambiarPrecioASelecciónToolStripMenuItem})
        Me.ProductosToolStripMenuItem.Name = "ProductosToolStripMenuItem"
        Me.ProductosToolStripMenuItem.Size = New System.Drawing.Size(73, 20)
        Me.ProductosToolStripMenuItem.Text = "&Productos"
        '
        'AgregarNuevoToolStripMenuItem
        '
        Me.AgregarNuevoToolStripMenuItem.Name = "AgregarNuevoToolStripMenuItem"
        Me.AgregarNuevoToolStripMenuItem.Size = New System.Drawing.Size(283, 22)
        Me.AgregarNuevoToolStripMenuItem.Text = "Agregar &Nuevo Producto o Servicio"
        '
        'AgregarLibroToolStripMenuItem
        '
        Me.AgregarLibroToolStripMenuItem.Name = "AgregarLibroToolStripMenuItem"
        Me.AgregarLibroToolStripMenuItem.Size = New System.Drawing.Size(283, 22)
        Me.AgregarLibroToolStripMenuItem.Text = "Agregar Nuevo Libro"
        '
        'ToolStripSeparatorLibros
        '
        Me.ToolStripSeparatorLibros.Name = "ToolStripSeparatorLibros"
        Me.ToolStripSeparatorLibros.Size = New System.Drawing.Size(280, 6)
        '
        'AgregarNuevoProductoConsignaciónToolStripMenuItem
        '
        Me.AgregarNuevoProductoConsignaciónToolStripMenuItem.Name = "AgregarNuevoProductoConsignaciónToolStripMenuItem"
        Me.AgregarNuevoProductoConsignaciónToolStripMenuItem.Size = New System.Drawing.Size(283, 22)
        Me.AgregarNuevoProductoConsignaciónToolStripMenuItem.Text = "Agregar Nuevo Producto Consignación"
        '
        'AgregarNuevoLibroConsignaciónToolStripMenuItem
        '
        Me.AgregarNuevoLibroConsignaciónToolStripMenuItem.Name = "AgregarNuevoLibroConsignaciónToolStripMenuItem"
        Me.AgregarNuevoLibroConsignaciónToolStripMenuItem.Size = New System.Drawing.Size(283, 22)
        Me.AgregarNuevoLibroConsignaciónToolStripMenuItem.Text = "Agregar Nuevo Libro Consignación"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(280, 6)
        '
        'VerHistorialToolStripMenuItem
        '
        Me.VerHistorialToolStripMenuItem.Name = "VerHistorialToolStripMenuItem"
        Me.VerHistorialToolStripMenuItem.ShortcutKeyDisplayString = "Shift + Enter"
        Me.VerHistorialToolStripMenuItem.Size = New System.Drawing.Size(283, 22)
        Me.VerHistorialToolStripMenuItem.Text = "Ver Historial"
        '
        'VerHistorialPreciosToolStripMenuItem
        '
        Me.VerHistorialPreciosToolStripMenuItem.Name = "VerHistorialPreciosToolStripMenuItem"
        Me.VerHistorialPreciosToolStripMenuItem.ShortcutKeyDisplayString = "Ctrl + Shift + Enter"
        Me.VerHistorialPreciosToolStripMenuItem.Size = New System.Drawing.Size(283, 22)
        Me.VerHistorialPreciosToolStripMenuItem.Text = "Ver Historial Precios"
        '
        'VerExistenciasPorBodegaToolStripMenuItem
        '
        Me.VerExistenciasPorBodegaToolStripMenuItem.Name = "VerExistenciasPorBodegaToolStripMenuItem"
        Me.VerExistenciasPorBodegaToolStripMenuItem.ShortcutKeyDisplayString = ""
        Me.VerExistenciasPorBodegaToolStripMenuItem.Size = New System.Drawing.Size(283, 22)
        Me.VerExistenciasPorBodegaToolStripMenuItem.Text = "Ver Existencias por Bodega"
        '
        'VerIntegraciónDeCostoToolStripMenuItem
        '
        Me.VerIntegraciónDeCostoToolStripMenuItem.Name = "VerIntegraciónDeCostoToolStripMenuItem"
        Me.VerIntegraciónDeCostoToolStripMenuItem.Size = New System.Drawing.Size(283, 22)
        Me.VerIntegraciónDeCostoToolStripMenuItem.Text = "Ver Integración de Costo"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(280, 6)
        '
        'EtiquetasToolStripMenuItem
        '
        Me.EtiquetasToolStripMenuItem.Name = "EtiquetasToolStripMenuItem"
        Me.EtiquetasToolStripMenuItem.Size = New System.Drawing.Size(283, 22)
        Me.EtiquetasToolStripMenuItem.Text = "Imprimir etiquetas en hoja carta"
        '
        'ImprimirEtiquetasEnSerieToolStripMenuItem
        '
        Me.ImprimirEtiquetasEnSerieToolStripMenuItem.Name = "ImprimirEtiquetasEnSerieToolStripMenuItem"
        Me.ImprimirEtiquetasEnSerieToolStripMenuItem.Size = New System.Drawing.Size(283, 22)
        Me.ImprimirEtiquetasEnSerieToolStripMenuItem.Text = "Imprimir etiquetas en serie"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(280, 6)
        '
        'CambiarPrecioASelecciónToolStripMenuItem
        '
        Me.CambiarPrecioASelecciónToolStripMenuItem.Name = "CambiarPrecioASelecciónToolStripMenuItem"
        Me.CambiarPrecioASelecciónToolStripMenuItem.Size = New System.Drawing.Size(283, 22)
        Me.CambiarPrecioASelecciónToolStripMenuItem.Text = "Cambiar precio a selección"
        '
        'CategoriasToolStripMenuItem
        '
        Me.CategoriasToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EditarToolStripMenuItem, Me.CategorizarToolStripMenuItem})
        Me.CategoriasToolStripMenuItem.Name = "CategoriasToolStripMenuItem"
        Me.CategoriasToolStripMenuItem.Size = New System.Drawing.Size(75, 20)
        Me.CategoriasToolStripMenuItem.Text = "C&ategorías"
        '
        'EditarToolStripMenuItem
        '
        Me.EditarToolStripMenuItem.Name = "EditarToolStripMenuItem"
        Me.EditarToolStripMenuItem.Size = New System.Drawing.Size(187, 22)
        Me.EditarToolStripMenuItem.Text = "Editar Lista"
        '
        'CategorizarToolStripMenuItem
        '
        Me.CategorizarToolStripMenuItem.Name = "CategorizarToolStripMenuItem"
        Me.CategorizarToolStripMenuItem.Size = New System.Drawing.Size(187, 22)
        Me.CategorizarToolStripMenuItem.Text = "Categorizar Selección"
        '
        'CatálogoToolStripMenuItem
        '
        Me.CatálogoToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RefrescarListaToolStripMenuItem, Me.ToolStripSeparator3, Me.SincronizarToolStripMenuItem, Me.ExportarParaSincronizarToolStripMenuItem, Me.ToolStripSeparator2, Me.DescuentosPorCantidadToolStripMenuItem, Me.ListasDePreciosToolStripMenuItem, Me.LímitesDeDescuentosToolStripMenuItem, Me.CódigosDeProveedoresToolStripMenuItem, Me.ToolStripSeparator1, Me.ExportarToolStripMenuItem, Me.ImportarDesdeExcelToolStripMenuItem})
        Me.CatálogoToolStripMenuItem.Name = "CatálogoToolStripMenuItem"
        Me.CatálogoToolStripMenuItem.Size = New System.Drawing.Size(67, 20)
        Me.CatálogoToolStripMenuItem.Text = "Ca&tálogo"
        '
        'RefrescarListaToolStripMenuItem
        '
        Me.RefrescarListaToolStripMenuItem.Name = "RefrescarListaToolStripMenuItem"
        Me.RefrescarListaToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F5
        Me.RefrescarListaToolStripMenuItem.Size = New System.Drawing.Size(218, 22)
        Me.RefrescarListaToolStripMenuItem.Text = "Refrescar Lista"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(215, 6)
        '
        'SincronizarToolStripMenuItem
        '
        Me.SincronizarToolStripMenuItem.Name = "SincronizarToolStripMenuItem"
        Me.SincronizarToolStripMenuItem.Size = New System.Drawing.Size(218, 22)
        Me.SincronizarToolStripMenuItem.Text = "Sincronizar desde archivo"
        '
        'ExportarParaSincronizarToolStripMenuItem
        '
        Me.ExportarParaSincronizarToolStripMenuItem.Name = "ExportarParaSincronizarToolStripMenuItem"
        Me.ExportarParaSincronizarToolStripMenuItem.Size = New System.Drawing.Size(218, 22)
        Me.ExportarParaSincronizarToolStripMenuItem.Text = "Exportar para sincronizar"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(215, 6)
        '
        'DescuentosPorCantidadToolStripMenuItem
        '
        Me.DescuentosPorCantidadToolStripMenuItem.Name = "DescuentosPorCantidadToolStripMenuItem"
        Me.DescuentosPorCantidadToolStripMenuItem.Size = New System.Drawing.Size(218, 22)
        Me.DescuentosPorCantidadToolStripMenuItem.Text = "Descuentos por Cantidad"
        '
        'ListasDePreciosToolStripMenuItem
        '
        Me.ListasDePreciosToolStripMenuItem.Name = "ListasDePreciosToolStripMenuItem"
        Me.ListasDePreciosToolStripMenuItem.Size = New System.Drawing.Size(218, 22)
        Me.ListasDePreciosToolStripMenuItem.Text = "Listas de Precios"
        '
        'LímitesDeDescuentosToolStripMenuItem
        '
        Me.LímitesDeDescuentosToolStripMenuItem.Name = "LímitesDeDescuentosToolStripMenuItem"
        Me.LímitesDeDescuentosToolStripMenuItem.Size = New System.Drawing.Size(218, 22)
        Me.LímitesDeDescuentosToolStripMenuItem.Text = "Límites de &Descuentos"
        '
        'CódigosDeProveedoresToolStripMenuItem
        '
        Me.CódigosDeProveedoresToolStripMenuItem.Name = "CódigosDeProveedoresToolStripMenuItem"
        Me.CódigosDeProveedoresToolStripMenuItem.Size = New System.Drawing.Size(218, 22)
        Me.CódigosDeProveedoresToolStripMenuItem.Text = "Códigos de Proveedores"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(215, 6)
        '
        'ExportarToolStripMenuItem
        '
        Me.ExportarToolStripMenuItem.Name = "ExportarToolStripMenuItem"
        Me.ExportarToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.E), System.Windows.Forms.Keys)
        Me.ExportarToolStripMenuItem.Size = New System.Drawing.Size(218, 22)
        Me.ExportarToolStripMenuItem.Text = "Exportar Existencias"
        '
        'ImportarDesdeExcelToolStripMenuItem
        '
        Me.ImportarDesdeExcelToolStripMenuItem.Name = "ImportarDesdeExcelToolStripMenuItem"
        Me.ImportarDesdeExcelToolStripMenuItem.Size = New System.Drawing.Size(218, 22)
        Me.ImportarDesdeExcelToolStripMenuItem.Text = "Importar desde excel"
        '
        'ImágenesToolStripMenuItem
        '
        Me.ImágenesToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.VerSelecciónToolStripMenuItem, Me.ToolStripSeparator8, Me.AñadirASelecciónToolStripMenuItem, Me.QuitarDeSelecciónToolStripMenuItem, Me.ToolStripSeparator7, Me.AñadirTextoASelecciónToolStripMenuItem, Me.QuitarTextoDeSelecciónToolStripMenuItem})
        Me.ImágenesToolStripMenuItem.Name = "ImágenesToolStripMenuItem"
        Me.ImágenesToolStripMenuItem.Size = New System.Drawing.Size(70, 20)
        Me.ImágenesToolStripMenuItem.Text = "Imágenes"
        '
        'VerSelecciónToolStripMenuItem
        '
        Me.VerSelecciónToolStripMenuItem.Name = "VerSelecciónToolStripMenuItem"
        Me.VerSelecciónToolStripMenuItem.Size = New System.Drawing.Size(205, 22)
        Me.VerSelecciónToolStripMenuItem.Text = "Ver selección"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(202, 6)
        '
        'AñadirASelecciónToolStripMenuItem
        '
        Me.AñadirASelecciónToolStripMenuItem.Name = "AñadirASelecciónToolStripMenuItem"
        Me.AñadirASelecciónToolStripMenuItem.Size = New System.Drawing.Size(205, 22)
        Me.AñadirASelecciónToolStripMenuItem.Text = "Añadir a selección"
        '
        'QuitarDeSelecciónToolStripMenuItem
        '
        Me.QuitarDeSelecciónToolStripMenuItem.Name = "QuitarDeSelecciónToolStripMenuItem"
        Me.QuitarDeSelecciónToolStripMenuItem.Size = New System.Drawing.Size(205, 22)
        Me.QuitarDeSelecciónToolStripMenuItem.Text = "Quitar de selección"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(202, 6)
        '
        'AñadirTextoASelecciónToolStripMenuItem
        '
        Me.AñadirTextoASelecciónToolStripMenuItem.Name = "AñadirTextoASelecciónToolStripMenuItem"
        Me.AñadirTextoASelecciónToolStripMenuItem.Size = New System.Drawing.Size(205, 22)
        Me.AñadirTextoASelecciónToolStripMenuItem.Text = "Añadir texto a selección"
        '
        'QuitarTextoDeSelecciónToolStripMenuItem
        '
        Me.QuitarTextoDeSelecciónToolStripMenuItem.Name = "QuitarTextoDeSelecciónToolStripMenuItem"
        Me.QuitarTextoDeSelecciónToolStripMenuItem.Size = New System.Drawing.Size(205, 22)
        Me.QuitarTextoDeSelecciónToolStripMenuItem.Text = "Quitar texto de selección"
        '
        'tlpGeneral
        '
        Me.tlpGeneral.ColumnCount = 1
        Me.tlpGeneral.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpGeneral.Controls.Add(Me.Panel1, 0, 0)
        Me.tlpGeneral.Controls.Add(Me.Panel2, 0, 1)
        Me.tlpGeneral.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpGeneral.Location = New System.Drawing.Point(0, 24)
        Me.tlpGeneral.Name = "tlpGeneral"
        Me.tlpGeneral.RowCount = 2
        Me.tlpGeneral.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 93.0!))
        Me.tlpGeneral.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpGeneral.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 72.0!))
        Me.tlpGeneral.Size = New System.Drawing.Size(764, 457)
        Me.tlpGeneral.TabIndex = 4
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.grFiltrar)
        Me.Panel1.Controls.Add(Me.grVer)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(3, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(758, 87)
        Me.Panel1.TabIndex = 0
        '
        'grFiltrar
        '
        Me.grFiltrar.Controls.Add(Me.chkInactivos)
        Me.grFiltrar.Controls.Add(Me.Label3)
        Me.grFiltrar.Controls.Add(Me.cbbFiltro)
        Me.grFiltrar.Controls.Add(Me.Label2)
        Me.grFiltrar.Controls.Add(Me.cbbCategoria)
        Me.grFiltrar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grFiltrar.Location = New System.Drawing.Point(199, 0)
        Me.grFiltrar.Name = "grFiltrar"
        Me.grFiltrar.Size = New System.Drawing.Size(559, 87)
        Me.grFiltrar.TabIndex = 2
        Me.grFiltrar.TabStop = False
        Me.grFiltrar.Text = "Filtrar por"
        '
        'chkInactivos
        '
        Me.chkInactivos.AutoSize = True
        Me.chkInactivos.Location = New System.Drawing.Point(421, 48)
        Me.chkInactivos.Name = "chkInactivos"
        Me.chkInactivos.Size = New System.Drawing.Size(88, 17)
        Me.chkInactivos.TabIndex = 6
        Me.chkInactivos.Text = "Ver Inactivos"
        Me.chkInactivos.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(220, 31)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(37, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Filtros:"
        '
        'cbbFiltro
        '
        Me.cbbFiltro.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbbFiltro.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbbFiltro.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbFiltro.FormattingEnabled = True
        Me.cbbFiltro.Location = New System.Drawing.Point(223, 46)
        Me.cbbFiltro.Name = "cbbFiltro"
        Me.cbbFiltro.Size = New System.Drawing.Size(172, 21)
        Me.cbbFiltro.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(16, 30)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(57, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Categoría:"
        '
        'cbbCategoria
        '
        Me.cbbCategoria.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbbCategoria.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbbCategoria.FormattingEnabled = True
        Me.cbbCategoria.Location = New System.Drawing.Point(19, 45)
        Me.cbbCategoria.Name = "cbbCategoria"
        Me.cbbCategoria.Size = New System.Drawing.Size(172, 21)
        Me.cbbCategoria.TabIndex = 0
        '
        'grVer
        '
        Me.grVer.Controls.Add(Me.Label1)
        Me.grVer.Controls.Add(Me.txtBuscar)
        Me.grVer.Dock = System.Windows.Forms.DockStyle.Left
        Me.grVer.Location = New System.Drawing.Point(0, 0)
        Me.grVer.Name = "grVer"
        Me.grVer.Size = New System.Drawing.Size(199, 87)
        Me.grVer.TabIndex = 1
        Me.grVer.TabStop = False
        Me.grVer.Text = "Buscar por"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(26, 30)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(92, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Código o Nombre:"
        '
        'txtBuscar
        '
        Me.txtBuscar.Location = New System.Drawing.Point(29, 46)
        Me.txtBuscar.Name = "txtBuscar"
        Me.txtBuscar.Size = New System.Drawing.Size(124, 20)
        Me.txtBuscar.TabIndex = 0
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.Panel2.Controls.Add(Me.dgvLista)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(3, 96)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(758, 358)
        Me.Panel2.TabIndex = 1
        '
        'dgvLista
        '
        Me.dgvLista.AllowUserToAddRows = False
        Me.dgvLista.AllowUserToDeleteRows = False
        Me.dgvLista.AllowUserToResizeRows = False
        DataGridViewCellStyle5.BackColor = System.Drawing.Color.White
        Me.dgvLista.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle5
        Me.dgvLista.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgvLista.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dgvLista.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgvLista.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvLista.DefaultCellStyle = DataGridViewCellStyle6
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
        Me.dgvLista.Size = New System.Drawing.Size(758, 358)
        Me.dgvLista.StandardTab = True
        Me.dgvLista.TabIndex = 2
        '
        'ReportManager1
        '
        Me.ReportManager1.DataSources = New PerpetuumSoft.Reporting.Components.ObjectPointerCollection(New String(-1) {}, New Object(-1) {})
        Me.ReportManager1.OwnerForm = Me
        '
        'Catalogo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(764, 503)
        Me.Controls.Add(Me.tlpGeneral)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.KeyPreview = True
        Me.Name = "Catalogo"
        Me.Text = "Catálogo de Productos"
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.tlpGeneral.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.grFiltrar.ResumeLayout(False)
        Me.grFiltrar.PerformLayout()
        Me.grVer.ResumeLayout(False)
        Me.grVer.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        CType(Me.dgvLista, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblCuentaLista As ToolStripStatusLabel
    Friend WithEvents ToolStripCuenta As ToolStripStatusLabel
    Friend WithEvents StatusStrip1 As StatusStrip
    Friend WithEvents tlpListas As TableLayoutPanel
    Friend WithEvents MenuStrip1 As MenuStrip
    Friend WithEvents CategoriasToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents EditarToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ProductosToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents AgregarNuevoToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents VerHistorialToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents tlpGeneral As TableLayoutPanel
    Friend WithEvents Panel1 As Panel
    Friend WithEvents grFiltrar As GroupBox
    Friend WithEvents Label2 As Label
    Friend WithEvents cbbCategoria As ComboBox
    Friend WithEvents grVer As GroupBox
    Friend WithEvents Label1 As Label
    Friend WithEvents txtBuscar As TextBox
    Friend WithEvents EtiquetasToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ReportManager1 As PerpetuumSoft.Reporting.Components.ReportManager
    Friend WithEvents Panel2 As Panel
    Friend WithEvents dgvLista As DataGridView
    Friend WithEvents ToolStripSeparatorLibros As ToolStripSeparator
    Friend WithEvents Label3 As Label
    Friend WithEvents cbbFiltro As ComboBox
    Friend WithEvents VerHistorialPreciosToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents CategorizarToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents VerIntegraciónDeCostoToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents CatálogoToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ExportarToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents RefrescarListaToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
    Friend WithEvents SincronizarToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ExportarParaSincronizarToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents ListasDePreciosToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents AgregarLibroToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents AgregarNuevoProductoConsignaciónToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents AgregarNuevoLibroConsignaciónToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator4 As ToolStripSeparator
    Friend WithEvents VerExistenciasPorBodegaToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripProgressBar1 As ToolStripProgressBar
    Friend WithEvents ImprimirEtiquetasEnSerieToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents CódigosDeProveedoresToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents ImportarDesdeExcelToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As ToolStripSeparator
    Friend WithEvents CambiarPrecioASelecciónToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents LímitesDeDescuentosToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ImágenesToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents AñadirASelecciónToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents QuitarDeSelecciónToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As ToolStripSeparator
    Friend WithEvents AñadirTextoASelecciónToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents QuitarTextoDeSelecciónToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents VerSelecciónToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As ToolStripSeparator
    Friend WithEvents chkInactivos As CheckBox
    Friend WithEvents DescuentosPorCantidadToolStripMenuItem As ToolStripMenuItem

End Class
End Namespace
