' Sets up the document search form: it builds per-form child-window holders, gates menu items by
' the session's permissions, builds the result grid's columns, and loads the filter controls when
' the form loads. The constructor builds the grid columns once. The Load handler then fills the
' combos and the seal list and selects the first document type, and only after all of that does it
' set inicializado. The vacio property reports whether every search filter is unset.
Imports DORSANIA.Documentos
Imports DORSANIA.General.Controles.DataGridViewNumericTextBoxColumn
Imports DORSANIA.General.Lineas
Imports System.Drawing
Imports System.Windows.Forms.ButtonState
Imports DORSANIA.D
Imports DORSANIA.General
Namespace Gui
Partial Class Busqueda
    Inherits Form

    ''' <summary>
    ''' These display names come from the document-type catalog. They are instance fields, so they
    ''' are evaluated for each new form before the constructor body runs.
    ''' </summary>
    Dim CCheque As String = TipoDocumento.nombre_tipo(TiposDocumento.Cheque)
    Dim CDebito As String = TipoDocumento.nombre_tipo(TiposDocumento.DebitoBanco)
    Dim CCredito As String = TipoDocumento.nombre_tipo(TiposDocumento.CreditoBanco)
    Dim CDeposito As String = TipoDocumento.nombre_tipo(TiposDocumento.Deposito)
    Dim CPoliza As String = TipoDocumento.nombre_tipo(TiposDocumento.Poliza)
    ''' <summary>
    ''' These four labels are fixed literals rather than catalog lookups.
    ''' </summary>
    Dim CCompra As String = "Compra"
    Dim CGasto As String = "Gasto"
    Dim CFacturaEspecial As String = "Factura Especial"
    Dim CCotizacionDolares As String = "Cotización en Dólares"

    ''' <summary>
    ''' Declaring these WithEvents means any Handles clause on them follows whichever instance is
    ''' currently assigned to the field.
    ''' </summary>
    Private WithEvents hijos_ajustes As Hijos
    Private WithEvents hijos_compras As Hijos
    Private WithEvents hijos_gastos As Hijos
    Private WithEvents hijos_fespeciales As Hijos
    Private WithEvents hijos_entregas_ventas As Hijos
    Private WithEvents hijos_notas_ventas As Hijos
    Private WithEvents hijos_recibo_caja As Hijos
    Private WithEvents hijos_ventas As Hijos
    Private WithEvents hijos_transacciones As Hijos
    Private WithEvents hijos_hojas As Hijos
    Private WithEvents hijos_salidas As Hijos
    Private WithEvents hijos_polizas As Hijos
    Private WithEvents hijos_movimientos As Hijos
    Private WithEvents hijos_retenciones As Hijos
    Private WithEvents hijos_retenciones_isr As Hijos
    Private WithEvents hijos_retenciones_isre As Hijos
    Private WithEvents hijos_retenciones_isr_no_residentes As Hijos
    Private WithEvents hijos_notas_compras As Hijos
    Private WithEvents hijos_cotizaciones As Hijos
    Private WithEvents hijos_compras_dolares As Hijos
    Private WithEvents hijos_recibos_consignacion As Hijos
    Private WithEvents hijos_devoluciones_consignacion As Hijos
    Private WithEvents hijos_conteos As Hijos
    Private WithEvents hijos_ordenes_compra As Hijos
    Private WithEvents hijos_boletas_sueldo As Hijos
    Private WithEvents hijos_boletas_sueldo_anticipo As Hijos
    Private WithEvents hijos_prestamos As Hijos
    Private WithEvents hijos_recibos_prestamos As Hijos
    Private WithEvents hijos_ausencias As Hijos
    Private WithEvents hijos_partidas As Hijos
    Private WithEvents hijos_asociados As Hijos

    ''' <summary>
    ''' There are two separate inline report slots, one for policies and one for general printing,
    ''' so each can carry its own report setup.
    ''' </summary>
    Private WithEvents ImpresionPolizas As New PerpetuumSoft.Reporting.Components.InlineReportSlot
    Private WithEvents Impresion As New PerpetuumSoft.Reporting.Components.InlineReportSlot

    Public Sub New()
        InitializeComponent()
        ' The size is forced after InitializeComponent, so it overrides the size set by the
        ' designer.
        Icon = My.Resources.busqueda
        Me.Size = New Size(1120, 660)
        hijos_ajustes = New Hijos(Me)
        hijos_compras = New Hijos(Me)
        hijos_gastos = New Hijos(Me)
        hijos_fespeciales = New Hijos(Me)
        hijos_entregas_ventas = New Hijos(Me)
        hijos_notas_ventas = New Hijos(Me)
        hijos_recibo_caja = New Hijos(Me)
        ' Sales children are taken from the session instead of being created, so every form that
        ' does this shares that one holder. Its events reach this form as long as the field points
        ' to it.
        hijos_ventas = Sesion.hijosVentas
        hijos_transacciones = New Hijos(Me)
        hijos_hojas = New Hijos(Me)
        hijos_salidas = New Hijos(Me)
        hijos_polizas = New Hijos(Me)
        hijos_movimientos = New Hijos(Me)
        hijos_retenciones = New Hijos(Me)
        hijos_retenciones_isr = New Hijos(Me)
        hijos_retenciones_isre = New Hijos(Me)
        hijos_retenciones_isr_no_residentes = New Hijos(Me)
        hijos_notas_compras = New Hijos(Me)
        hijos_cotizaciones = New Hijos(Me)
        hijos_compras_dolares = New Hijos(Me)
        hijos_recibos_consignacion = New Hijos(Me)
        hijos_devoluciones_consignacion = New Hijos(Me)
        hijos_conteos = New Hijos(Me)
        hijos_ordenes_compra = New Hijos(Me)
        hijos_boletas_sueldo = New Hijos(Me)
        hijos_boletas_sueldo_anticipo = New Hijos(Me)
        hijos_prestamos = New Hijos(Me)
        hijos_recibos_prestamos = New Hijos(Me)
        hijos_ausencias = New Hijos(Me)
        hijos_partidas = New Hijos(Me)
        hijos_asociados = New Hijos(Me)

        ' The PartidasContables permission gates four menu items together, so they are always all
        ' enabled or all disabled. Duplicating is gated by its own permission.
        AbrirSelecciónToolStripMenuItem.Enabled = Sesion.permitidos.tareaPermitida(Tarea.Tareas.PartidasContables)
        ImprimirSeleccionToolStripMenuItem.Enabled = Sesion.permitidos.tareaPermitida(Tarea.Tareas.PartidasContables)
        GenerarPolizasToolStripMenuItem.Enabled = Sesion.permitidos.tareaPermitida(Tarea.Tareas.PartidasContables)
        EliminarPartidasToolStripMenuItem.Enabled = Sesion.permitidos.tareaPermitida(Tarea.Tareas.PartidasContables)
        DuplicarToolStripMenuItem.Enabled = Sesion.permitidos.tareaPermitida(Tarea.Tareas.DuplicarVentas)
        labelSeleccion.Text = ""
        labelTotales.Text = ""
        ' This runs after InitializeComponent because dgvLista must already exist.
        crearColumnas()
    End Sub


    Private Sub Busqueda_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' A fresh BindingSource is created for each load, before anything that might bind data to
        ' it.
        bsource = New BindingSource
        ' The combos are filled first because setting cbbDocumento.SelectedIndex to 0 below needs
        ' at least one item.
        cargarCbbs()
        With Me.lstSellar
            ' The seal list shows each seal's nombre and returns its id as the selected value.
            .DataSource = Sello.lista
            .DisplayMember = "nombre"
            .ValueMember = "id"
        End With
        cargarSellosFiltro()
        cbbDocumento.SelectedIndex = 0
        dgvLista.ClearSelection()
        ImprimirToolStripMenuItem.Enabled = False
        actualizarSellos(SellosDeDocumentosToolStripMenuItem.Checked)
        ' This is set only after every loading step, so it marks the point where loading has
        ' finished.
        inicializado = True
    End Sub

    Private ReadOnly Property vacio() As Boolean
        Get
            ' This uses non-short-circuit And/Or, so every operand is evaluated. It is True when
            ' the text is empty, at least one date is unset, and the combo is on CTodos. Example:
            ' text "", FechaDel set, FechaAl Nothing, combo CTodos gives True. With both dates set
            ' it gives False.
            Return String.IsNullOrEmpty(txtBuscar.Text) _
                  And (txtFechaDel.Fecha = Nothing Or txtFechaAl.Fecha = Nothing) _
                  And CStr(cbbDocumento.SelectedItem) = CTodos
        End Get
    End Property

    Private Sub crearColumnas()
        With dgvLista
            ' With auto-generation off, binding a source adds no extra columns for its other
            ' properties. Only these eleven appear.
            .AutoGenerateColumns = False
            ' Columns are set up by index below, so adding or reordering one means shifting every
            ' index that follows.
            .Columns.AddRange(
                New DataGridViewTextBoxColumn,
                New DataGridViewTextBoxColumn,
                New DataGridViewTextBoxColumn,
                New DataGridViewTextBoxColumn,
                New DataGridViewTextBoxColumn,
                New DataGridViewTextBoxColumn,
                New DataGridViewTextBoxColumn,
                New DataGridViewTextBoxColumn,
                New DataGridViewTextBoxColumn,
                New DataGridViewTextBoxColumn,
                New DataGridViewTextBoxColumn)
            ' The named columns (id, tipo, serie, numero, monto, anulado, tipo_doc, Teléfono) can
            ' be looked up by name. Fecha, Nit and Nombre have no Name.
            .Columns(0).DataPropertyName = "id"
            .Columns(0).Visible = False
            .Columns(0).Name = "id"
            .Columns(1).HeaderText = "Documento"
            .Columns(1).DataPropertyName = "tipo"
            .Columns(1).Width = 115
            .Columns(1).Name = "tipo"
            .Columns(2).HeaderText = "Serie"
            .Columns(2).DataPropertyName = "serie"
            .Columns(2).Name = "serie"
            .Columns(2).Width = 160
            .Columns(3).HeaderText = "Número"
            .Columns(3).DataPropertyName = "numero"
            .Columns(3).Name = "numero"
            .Columns(3).Width = 160
            .Columns(4).HeaderText = "Fecha"
            .Columns(4).DataPropertyName = "fecha"
            .Columns(4).Width = 80
            .Columns(5).HeaderText = "Nit"
            .Columns(5).DataPropertyName = "nit"
            .Columns(5).Width = 80
            .Columns(6).HeaderText = "Nombre"
            .Columns(6).DataPropertyName = "nombre"
            ' Nombre takes whatever width is left after the fixed-width columns.
            .Columns(6).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .Columns(7).HeaderText = "Monto"
            .Columns(7).DataPropertyName = "monto"
            .Columns(7).Name = "monto"
            .Columns(7).Width = 80
            .Columns(7).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            ' This has three sections: positive, negative and zero. For example, 1234.5 shows as
            ' "1,234.50", -1234.5 as "(1,234.50)" and 0 as "0.00".
            .Columns(7).DefaultCellStyle.Format = "#,##0.00;(#,##0.00);0.00"
            ' Anulado and tipo_doc are bound but hidden, so each row still carries the void flag
            ' and document type.
            .Columns(8).DataPropertyName = "anulado"
            .Columns(8).Visible = False
            .Columns(8).Name = "anulado"
            .Columns(9).DataPropertyName = "tipo_doc"
            .Columns(9).Visible = False
            .Columns(9).Name = "tipo_doc"
            .Columns(10).DataPropertyName = "telefono"
            .Columns(10).Visible = True
            ' The column's Name carries an accent while its data property does not, so lookups by
            ' name must use "Teléfono".
            .Columns(10).Name = "Teléfono"
        End With
    End Sub

End Class
End Namespace
