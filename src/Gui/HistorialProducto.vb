Namespace Gui
''' <summary>
''' Movement history of one product: receipts and issues per warehouse between two dates, with the
''' opening stock, the totals and the stock at the end. Prints through the report slot, whose
''' preview exports to Excel.
''' </summary>
Public Class HistorialProducto
    Implements IFormHijo

    ''' <summary>
    ''' WithEvents lets padre_cerrado catch the parent's FormClosed, so this window closes together
    ''' with the form that opened it.
    ''' </summary>
    Public WithEvents padre As Form
    Public Event Actualizado As IFormHijo.ActualizadoEventHandler Implements IFormHijo.Actualizado
    Private _producto As Producto
    ''' <summary>
    ''' Stays False while the constructor sets the dates and warehouse, so the ValueChanged and
    ''' SelectedIndexChanged handlers skip reloading until the single explicit cargarListas call at
    ''' the end.
    ''' </summary>
    Private inicializado As Boolean = False

    Public Property id As Integer Implements IFormHijo.id

    Public Sub New(ByVal producto As Integer)
        InitializeComponent()

        Me.id = producto
        Me._producto = New Producto(producto)
        Me.crearColumnas(dgvIngresos)
        Me.crearColumnas(dgvEgresos)
        With cbbBodega
            .DataSource = Bodega.listaBusqueda("< todas >")
            .ValueMember = "id"
            .DisplayMember = "nombre"
            ' -1 is the value bodegaSeleccionada also returns when nothing is selected, so both
            ' cases reach the Producto queries as the same -1 argument.
            .SelectedValue = -1
        End With
        ' The range comes from Sesion and the date handlers write it back, so each form using
        ' Sesion.rango_del and rango_al starts from the last range chosen.
        Me.dtAl.Value = Sesion.rango_al
        Me.dtDel.Value = Sesion.rango_del
        Me.Text = "Historial: " & Me._producto.codigo & " - " & Me._producto.nombre
        Me.cargarListas()
        Me.inicializado = True
        Me.Icon = My.Resources.catalogo
    End Sub

    Private ReadOnly Property bodegaSeleccionada As Integer
        Get
            If IsNothing(cbbBodega.SelectedValue) Then Return -1
            Return CInt(cbbBodega.SelectedValue)
        End Get
    End Property

    Private Sub crearColumnas(ByVal grid As DataGridView)
        With grid
            .AutoGenerateColumns = False
            ' Five text columns are added and then set up by index 0 to 4, so their order here is
            ' the order of the configuration blocks below.
            .Columns.AddRange(New DataGridViewColumn() {New DataGridViewTextBoxColumn(), New DataGridViewTextBoxColumn(), New DataGridViewTextBoxColumn(),
                                                        New DataGridViewTextBoxColumn(), New DataGridViewTextBoxColumn()})
            With .Columns(0)
                .DataPropertyName = "fecha"
                .HeaderText = "Fecha"
                .DefaultCellStyle.Format = "dd/MM/yyyy"
                .Width = 80
            End With
            With .Columns(1)
                .DataPropertyName = "tipo"
                .HeaderText = "Documento"
                .Width = 130
            End With
            With .Columns(2)
                .DataPropertyName = "numero"
                .HeaderText = "Número"
                .Width = 80
            End With
            With .Columns(3)
                .DataPropertyName = "nombre_bodega"
                .HeaderText = "Bodega"
                .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            End With
            With .Columns(4)
                .DataPropertyName = "cantidad"
                .HeaderText = "Cantidad"
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                ' Three sections cover positive, negative and zero: 2.5 shows "2.5", -3 shows "-3"
                ' and 0 shows "-".
                .DefaultCellStyle.Format = "0.##;-0.##;-"
                .Width = 80
            End With
        End With
    End Sub

    Private Sub cargarListas()
        ' Both grids and the totals below get the same product, dates and warehouse; .Date drops
        ' the time so whole days are compared.
        dgvIngresos.DataSource = Producto.historialIngresos(_producto.id, dtDel.Value.Date, dtAl.Value.Date, bodegaSeleccionada)
        dgvEgresos.DataSource = Producto.historialEgresos(_producto.id, dtDel.Value.Date, dtAl.Value.Date, bodegaSeleccionada)
        ' Binding highlights a row; clearing it leaves both grids with nothing selected after each
        ' reload.
        dgvIngresos.ClearSelection()
        dgvEgresos.ClearSelection()

        ' The opening stock is the one at the end of the day before Del.
        Dim inicial = Producto.enBodega(_producto.id, dtDel.Value.Date.AddDays(-1), bodegaSeleccionada)
        Dim ingresos = Producto.totalMovimientosIngresos(_producto.id, dtDel.Value.Date, dtAl.Value.Date, bodegaSeleccionada)
        Dim egresos = Producto.totalMovimientosEgresos(_producto.id, dtDel.Value.Date, dtAl.Value.Date, bodegaSeleccionada)
        lblInicial.Text = inicial.ToString("0.##")
        lblIngresos.Text = ingresos.ToString("0.##")
        lblEgresos.Text = egresos.ToString("0.##")
        ' With 10 at the start, 5 received and 3 issued, the final stock shown is 10 + 5 - 3 = 12.
        lblSaldo.Text = (inicial + ingresos - egresos).ToString("0.##")
    End Sub

    Public Sub cerrar() Implements IFormHijo.cerrar
        Me.Close()
    End Sub

    Private Sub dtDel_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtDel.ValueChanged
        If Me.inicializado Then
            ' A start later than the end moves the end up to it; that change fires
            ' dtAl_ValueChanged, which stores rango_al and reloads before this handler stores
            ' rango_del and reloads again.
            If Me.dtDel.Value > Me.dtAl.Value Then
                Me.dtAl.Value = Me.dtDel.Value
            End If
            Sesion.rango_del = Me.dtDel.Value
            Me.cargarListas()
        End If
    End Sub

    Private Sub dtAl_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtAl.ValueChanged
        If Me.inicializado Then
            Sesion.rango_al = Me.dtAl.Value
            Me.cargarListas()
        End If
    End Sub

    Private Sub cbbBodega_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbbBodega.SelectedIndexChanged
        If Me.inicializado Then Me.cargarListas()
    End Sub

    Private Sub ActualizarToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ActualizarToolStripMenuItem.Click
        Me.cargarListas()
    End Sub

    Private Sub padre_cerrado(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles padre.FormClosed
        Me.Close()
    End Sub

#Region "REPORTES"
    Private Sub ImprimirToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ImprimirToolStripMenuItem.Click
        ' The "Datos" slot must be filled before Prepare, and exportar_excel later reads the same
        ' table from it.
        Me.ReportManager1.DataSources("Datos") = Producto.imprimirHistorial(_producto.id, dtDel.Value.Date, dtAl.Value.Date, bodegaSeleccionada)
        ' Prepare asks Historial_GetReportParameter for the header values, and
        ' Historial_RenderCompleted opens the preview when rendering ends.
        Me.Historial.Prepare()
    End Sub

    Private Sub Historial_GetReportParameter(ByVal sender As System.Object, ByVal e As PerpetuumSoft.Reporting.Components.GetReportParameterEventArgs) Handles Historial.GetReportParameter
        e.Parameters("Codigo").Value = Me._producto.codigo
        e.Parameters("Nombre").Value = Me._producto.nombre
        ' The combo's display text, so the report shows the warehouse name or the "< todas >" row.
        e.Parameters("Bodega").Value = cbbBodega.Text
        e.Parameters("Del").Value = Me.dtDel.Value.Date
        e.Parameters("Al").Value = Me.dtAl.Value.Date
    End Sub

    Private Sub Historial_RenderCompleted(ByVal sender As Object, ByVal e As System.EventArgs) Handles Historial.RenderCompleted
        Dim vista As New PreviewReport(Me.Historial)
        ' The viewer's Export action is routed to exportar_excel instead of its own export.
        AddHandler vista.ReportViewer.Actions("Export").Executing, AddressOf exportar_excel
        vista.Icon = My.Resources.catalogo
        vista.Text = "Historial Movimiento " & Me._producto.codigo
        vista.Show(Me)
    End Sub

    Private Sub exportar_excel(ByVal sender As Object, ByVal e As PerpetuumSoft.Reporting.Windows.Forms.ExecutingEventArgs)
        ' Handled stops the viewer's default export; the data table behind the report is exported
        ' instead of the rendered pages.
        e.Handled = True
        Sesion.exportar_reporte(Me.ReportManager1.DataSources("Datos"), "Historial")
    End Sub
#End Region
End Class
End Namespace
