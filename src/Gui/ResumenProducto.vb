' Shows, for one product, a per-warehouse summary of opening stock, incoming, outgoing and share
' over a date range, with overall totals in labels. The constructor builds the grid columns,
' copies the range stored in Sesion into the date pickers, loads the grid and totals, and only
' then sets inicializado. From then on, changing either date writes it back to Sesion and reloads
' both parts. F5 and the refresh menu reload them too. Printing hands the grid's DataView to the
' report, fills its parameters and opens a preview whose export goes through Sesion.
Imports PerpetuumSoft.Reporting.DOM

Namespace Gui
Public Class ResumenProducto
    Implements IFormHijo

    Public WithEvents padre As Form
    Public Event Actualizado As IFormHijo.ActualizadoEventHandler Implements IFormHijo.Actualizado
    Private _producto As Producto
    ''' <summary>
    ''' Setting the date pickers in the constructor raises ValueChanged before _producto exists, so
    ''' the handlers check this flag and skip reloading until setup is done.
    ''' </summary>
    Private inicializado As Boolean = False

    Public Sub New(ByVal producto As Int32)
        InitializeComponent()

        Me.Size = New Size(830, 595)
        Me.id = producto
        Me.crearColumnas()
        Me.dtAl.Value = Sesion.rango_al
        Me.dtDel.Value = Sesion.rango_del
        Me._producto = New Producto(producto)
        Me.Text = "Resumen: " & Me._producto.codigo & " - " & Me._producto.nombre
        Me.cargarListas()
        Me.calcularTotales()
        Me.inicializado = True
        Me.Icon = My.Resources.catalogo
    End Sub

    Public Property id As Integer Implements IFormHijo.id

    Private Sub crearColumnas()
        With dgvIngresos
            .AutoGenerateColumns = False
            ' Seven text columns are created here, and the With blocks below address them by index
            ' 0 to 6.
            .Columns.AddRange(New DataGridViewColumn() {New DataGridViewTextBoxColumn(), New DataGridViewTextBoxColumn(), New DataGridViewTextBoxColumn(), _
                                                        New DataGridViewTextBoxColumn(), New DataGridViewTextBoxColumn(), New DataGridViewTextBoxColumn(), _
                                                        New DataGridViewTextBoxColumn()})
            With .Columns(0)
                .DataPropertyName = "nombre_bodega"
                .HeaderText = "Bodega"
                .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            End With
            With .Columns(1)
                .DataPropertyName = "inicial"
                .HeaderText = "Inicial"
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Width = 80
                ' Shows positives with up to two decimals, negatives with a minus, and zero as a
                ' dash. For example, 12.5 shows "12.5", -3 shows "-3" and 0 shows "-".
                .DefaultCellStyle.Format = "0.##;-0.##;-"
            End With
            With .Columns(2)
                .DataPropertyName = "ingresos"
                .HeaderText = "Ingresos"
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Width = 80
                .DefaultCellStyle.Format = "0.##;-0.##;-"
            End With
            With .Columns(3)
                .DataPropertyName = "egresos"
                .HeaderText = "Egresos"
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Width = 80
                .DefaultCellStyle.Format = "0.##;-0.##;-"
            End With
            With .Columns(4)
                .DataPropertyName = "existencia"
                .HeaderText = "Cantidad"
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Width = 80
                .DefaultCellStyle.Format = "0.##;-0.##;-"
            End With
            With .Columns(5)
                .DataPropertyName = "proporcion"
                .HeaderText = "Proporción"
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .DefaultCellStyle.Format = Constantes.FPorcentaje(2)
                .Width = 80
            End With
            ' Keeps each row's bodega id in the grid without displaying it. The Name lets the cell
            ' be found by "id_bodega" rather than by index.
            With .Columns(6)
                .DataPropertyName = "id_bodega"
                .Visible = False
                .Name = "id_bodega"
            End With
        End With
    End Sub

    Private Sub cargarListas()
        ' Wraps the table in a DataView so it can be sorted without changing the source. Sorting
        ' by proporcion descending lists the warehouse with the largest share first.
        Dim lista As New DataView(Producto.resumenPorBodega(Me._producto.id, Me.dtDel.Value, Me.dtAl.Value))
        lista.Sort = "proporcion desc"
        With Me.dgvIngresos
            .DataSource = lista
            .ClearSelection()
        End With
    End Sub
    Private Sub calcularTotales()
        Dim inicial As Decimal = 0
        Dim egresos As Decimal = 0
        Dim ingresos As Decimal = 0

        ' The opening amount is the stock on the day before the start date, so it excludes
        ' movements on dtDel itself. All three calls pass the same final argument of -1.
        inicial = Producto.enBodega(Me._producto.id, Me.dtDel.Value.AddDays(-1), -1)
        ingresos = Producto.totalMovimientosIngresos(Me._producto.id, Me.dtDel.Value, Me.dtAl.Value, -1)
        egresos = Producto.totalMovimientosEgresos(Me._producto.id, Me.dtDel.Value, Me.dtAl.Value, -1)

        lblInicial.Text = inicial.ToString
        lblIngresos.Text = ingresos.ToString
        lblEgresos.Text = egresos.ToString
        ' The closing balance is opening plus incoming minus outgoing. For example, 10 + 5 - 3
        ' shows 12. These labels use plain ToString, not the grid's format.
        lblSaldo.Text = (inicial + ingresos - egresos).ToString

    End Sub

    Public Sub cerrar() Implements IFormHijo.cerrar
        Me.Close()
    End Sub

    Private Sub dgvEgresos_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.dgvIngresos.ClearSelection()
    End Sub

    Private Sub ResumenProducto_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F5 Then
            Me.cargarListas()
            Me.calcularTotales()
        End If
    End Sub

    Private Sub ResumenProducto_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.dgvIngresos.ClearSelection()
    End Sub

    Private Sub dtDel_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtDel.ValueChanged
        If Me.inicializado Then
            ' Moving the start past the end pushes the end forward. That assignment raises
            ' dtAl_ValueChanged, which saves rango_al and reloads, and this handler then reloads
            ' again.
            If Me.dtDel.Value > Me.dtAl.Value Then
                Me.dtAl.Value = Me.dtDel.Value
            End If
            Sesion.rango_del = Me.dtDel.Value
            Me.cargarListas()
            Me.calcularTotales()
        End If
    End Sub

    Private Sub dtAl_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtAl.ValueChanged
        If Me.inicializado Then
            Sesion.rango_al = Me.dtAl.Value
            Me.cargarListas()
            Me.calcularTotales()
        End If
    End Sub

    Private Sub dgvEgresos_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)

    End Sub

#Region "REPORTES"

    Private Sub ImprimirToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ImprimirToolStripMenuItem.Click
        ' The report reads the grid's own sorted DataView, so it prints the rows currently shown.
        ' Prepare raises GetReportParameter and, once rendering finishes, RenderCompleted.
        Me.ReportManager1.DataSources("Datos") = Me.dgvIngresos.DataSource
        Me.Historial.Prepare()
    End Sub


    Private Sub Historial_GetReportParameter(ByVal sender As System.Object, ByVal e As PerpetuumSoft.Reporting.Components.GetReportParameterEventArgs) Handles Historial.GetReportParameter
        e.Parameters("Codigo").Value = Me._producto.codigo
        e.Parameters("Nombre").Value = Me._producto.nombre
        ' Date drops the time part, so the report receives whole days.
        e.Parameters("Del").Value = Me.dtDel.Value.Date
        e.Parameters("Al").Value = Me.dtAl.Value.Date
    End Sub

    Private Sub Historial_RenderCompleted(ByVal sender As Object, ByVal e As System.EventArgs) Handles Historial.RenderCompleted
        Try
            ' Shows the rendered report in a preview set to single-page view. Its Export action is
            ' hooked to exportar_excel, and the preview is owned by this form.
            Dim vista As New PreviewReport(Me.Historial)
            vista.ReportViewer.Actions("SinglePage").ExecuteAction()
            AddHandler vista.ReportViewer.Actions("Export").Executing, AddressOf exportar_excel
            vista.Icon = My.Resources.catalogo
            vista.Text = "Historial Movimiento " & Me._producto.codigo
            vista.Show(Me)
        Catch ex As InvalidOperationException

        End Try

    End Sub
#End Region

    Private Sub ActualizarListasToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ActualizarListasToolStripMenuItem.Click
        Me.cargarListas()
        Me.calcularTotales()
    End Sub

    ''' <summary>
    ''' padre is declared WithEvents, so when the assigned parent form closes this summary closes
    ''' with it. If padre is never set, nothing is handled.
    ''' </summary>
    Private Sub padre_cerrado(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles padre.FormClosed
        Me.Close()
    End Sub

    Private Sub exportar_excel(ByVal sender As Object, ByVal e As PerpetuumSoft.Reporting.Windows.Forms.ExecutingEventArgs)
        ' Marking the event handled stops the viewer's built-in export. Only
        ' Sesion.exportar_reporte runs, using the same "Datos" source the report printed.
        e.Handled = True
        Call Sesion.exportar_reporte(Me.ReportManager1.DataSources("Datos"), "Historial")
    End Sub
End Class
End Namespace
