' Lists every stock movement of one product between two dates, as returned by
' Producto.integracion_costo, with running stock, inventory value and average cost per row, and
' shows the opening stock and value as of the day before the start date. The constructor builds
' the grid columns, loads the list and totals, and only then sets inicializado, so the date
' pickers' handlers reload only after construction. Double-click or Enter opens each selected
' row's document in an editor window, reusing one kept in a Hijos registry. Delete confirms and
' deletes each selected document, then reloads. Every reload binds a new DataView, so filtrar must
' run after cargar_lista to restore the search filter.
Imports DORSANIA.Dal

Namespace Gui
Public Class IntegracionCostoProducto
    Implements IFormHijo

    ''' <summary>
    ''' Assigned from outside; when the parent form closes, padre_cerrado closes this form too.
    ''' </summary>
    Public WithEvents padre As Form

    Private _producto As Producto
    ''' <summary>
    ''' Stays False while the constructor sets the pickers, so their ValueChanged handlers do not
    ''' reload before _producto exists.
    ''' </summary>
    Private inicializado As Boolean

    ''' <summary>
    ''' Each Hijos registry maps a document id to the editor window opened for it, so a second
    ''' request for the same id reuses that window.
    ''' </summary>
    Private WithEvents hijos_compras As Hijos
    Private WithEvents hijos_ventas As Hijos 'De cualquier tipo
    Private WithEvents hijos_ajustes As Hijos
    Private WithEvents hijos_salidas As Hijos

    Public Event Actualizado As IFormHijo.ActualizadoEventHandler Implements IFormHijo.Actualizado
    Property id As Integer Implements IFormHijo.id

    Public Sub New(producto As Integer)
        InitializeComponent()
        Me.Size = New Size(860, 620)
        hijos_compras = New Hijos(Me)
        ' The sales registry is the shared one from Sesion, so sale editors opened in other forms
        ' are found and reused here too.
        hijos_ventas = Sesion.hijosVentas
        hijos_ajustes = New Hijos(Me)
        hijos_salidas = New Hijos(Me)

        ' The product id doubles as this child form's id and is the value passed with Actualizado.
        Me.id = producto
        crear_columnas()

        ' Both pickers start from the range stored in Sesion; inicializado is still False here, so
        ' these assignments trigger no reload.
        dtAl.Value = Sesion.rango_al
        dtDel.Value = Sesion.rango_del

        ' _producto must be built before cargar_lista and calcular_totales, which both read its
        ' id.
        _producto = New Producto(producto)
        Me.Text = "Integración del Costo Promedio " & _producto.nombre
        cargar_lista()
        calcular_totales()
        inicializado = True

        Me.Icon = My.Resources.catalogo
    End Sub

    Private Sub crear_columnas()
        With dgvLista
            .AutoGenerateColumns = False
            ' Ten unbound columns are configured by index below; editar and eliminar read column 0
            ' and column 2 by their names "id" and "tipo".
            .Columns.AddRange(
                {
                    New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn,
                    New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn,
                    New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn,
                    New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn,
                    New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn
                }
            )
            ' Column 0 holds the document id behind each row and is hidden.
            .Columns(0).DataPropertyName = "doc"
            .Columns(0).Visible = False
            .Columns(0).Name = "id"
            .Columns(1).DataPropertyName = "fecha"
            .Columns(1).HeaderText = "Fecha"
            .Columns(1).DefaultCellStyle.Format = "dd/MM/yyyy"
            .Columns(1).Width = 80

            .Columns(2).DataPropertyName = "tipo"
            .Columns(2).Name = "tipo"
            .Columns(2).HeaderText = "Tipo"
            .Columns(2).Width = 90

            .Columns(3).DataPropertyName = "numero"
            .Columns(3).HeaderText = "Número"

            ' Column 9 takes whatever width the other columns leave.
            .Columns(9).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

            .Columns(4).DataPropertyName = "movimiento"
            .Columns(4).HeaderText = "Cantidad"
            .Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(4).Width = 60
            ' Shows up to two decimals, a sign for negatives and a dash for zero, e.g. 2.5 shows
            ' as "2.5", -3 as "-3" and 0 as "-".
            .Columns(4).DefaultCellStyle.Format = "0.##;-0.##;-"

            .Columns(5).DataPropertyName = "costo_unitario"
            .Columns(5).HeaderText = "Unitario"
            .Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(5).DefaultCellStyle.Format = Constantes.FMoneda
            .Columns(5).Width = 80

            .Columns(6).DataPropertyName = "total_compra"
            .Columns(6).HeaderText = "Total"
            .Columns(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(6).DefaultCellStyle.Format = Constantes.FMoneda
            .Columns(6).Width = 80

            .Columns(7).DataPropertyName = "existencia"
            .Columns(7).HeaderText = "Existencia"
            .Columns(7).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(7).Width = 60
            .Columns(7).DefaultCellStyle.Format = "###,###,##0;-###,###,##0"
            .Columns(7).DefaultCellStyle.Format = "0.##;-0.##;-"

            .Columns(8).DataPropertyName = "valor_inventario"
            .Columns(8).HeaderText = "Valor inventario"
            .Columns(8).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(8).DefaultCellStyle.Format = Constantes.FMoneda
            .Columns(8).Width = 120

            .Columns(9).DataPropertyName = "costo_promedio"
            .Columns(9).HeaderText = "Costo promedio"
            .Columns(9).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(9).DefaultCellStyle.Format = Constantes.FMoneda

            .Columns(3).Width = 100
        End With
    End Sub

    Private Sub cargar_lista()
        Dim tabla As DataTable = Nothing
        ' Rows come back for the product and the inclusive picker values.
        tabla = Producto.integracion_costo(_producto.id, dtDel.Value, dtAl.Value)

        With dgvLista
            ' A fresh DataView is bound on each load, which drops any RowFilter set earlier.
            .DataSource = New DataView(tabla)
            .ClearSelection()
        End With

    End Sub

    Private Sub calcular_totales()
        ' Opening figures are taken at the day before dtDel, so they stand before the first listed
        ' movement. A range starting on the 10th queries the 9th, and 1234.6 would show as
        ' "1,235", rounded and grouped.
        lblInicial.Text = Producto.disponible(_producto.id, dtDel.Value.AddDays(-1)).ToString("###,###,##0;-###,###,##0")
        lblValorInicial.moneda = Producto.valorInicial(_producto.id, dtDel.Value.AddDays(-1))
    End Sub

    Public Sub cerrar() Implements IFormHijo.cerrar
        Me.Close()
    End Sub

    Private Sub filtrar()
        ' The cast assumes DataSource is still the DataView bound by cargar_lista.
        Dim filtro As DataView = dgvLista.DataSource
        Dim texto As New System.Text.StringBuilder()
        ' The LIKE wildcards * and %, and the brackets, are wrapped in brackets so they match
        ' literally, and a quote is doubled. Searching "A*1" yields the filter numero like
        ' '*A[*]1*'.
        For Each ch As Char In txtBuscar.Text
            Select Case ch
                Case "*"c, "%"c, "["c, "]"c
                    texto.Append("[").Append(ch).Append("]")
                Case "'"c
                    texto.Append("''")
                Case Else
                    texto.Append(ch)
            End Select
        Next
        filtro.RowFilter = "numero like '*" & texto.ToString() & "*'"
    End Sub

    ''' <summary>
    ''' Dispatches on the "tipo" text, using the id from the hidden column. A type not listed here
    ''' is ignored.
    ''' </summary>
    Private Sub editar(lista As DataGridViewSelectedRowCollection)
        For Each Row As DataGridViewRow In lista
            Dim id As Integer = Row.Cells("id").Value
            Select Case CStr(Row.Cells("tipo").Value)
                Case "Compra"
                    editar_compra(id)
                Case "Ajuste"
                    editar_ajuste(id)
                Case "Venta", "Devolución Venta", "Venta (compuesto)"
                    editar_venta(id)
                Case "Salida Bodega", "Salida Bodega (compuesto)"
                    editar_salida_bodega(id)
            End Select
        Next
    End Sub

    Private Sub editar_venta(id As Integer)
        ' Either the Caja or the CajaGeneral permission grants access to sales.
        If Not Permiso.permitido(Tarea.Tareas.Caja) AndAlso Not Permiso.permitido(Tarea.Tareas.CajaGeneral) Then
            MessageBox.Show("No tiene acceso a ver/modificar ventas.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return
        End If
        ' The sales registry may hold an EditarVenta for this id. If that window can still be
        ' opened it is reused; otherwise a new EditarVentaOperacion is created and registered in
        ' its place.
        If TypeOf hijos_ventas.referencia(id) Is EditarVenta Then
            Dim hijo_ref As EditarVenta = DirectCast(hijos_ventas.referencia(id), EditarVenta)
            If Not Utilidades.se_puede_abrir(hijo_ref) Then
                Dim hijo As New EditarVentaOperacion(id, False)
                hijos_ventas.registrar(hijo)
                hijo.Show()
                hijo.Focus()
            Else
                hijo_ref.Show()
                hijo_ref.Focus()
            End If
        Else
            ' When no usable window is registered, a new one is created and registered so later
            ' requests for the same id reuse it.
            Dim hijo_ref As EditarVentaOperacion = hijos_ventas.referencia(id)
            If Not Utilidades.se_puede_abrir(hijo_ref) Then
                hijo_ref = New EditarVentaOperacion(id, False)
                hijos_ventas.registrar(hijo_ref)
            End If
            hijo_ref.Show()
            hijo_ref.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Same reuse-or-create pattern as the other editors, gated on the Compras permission.
    ''' </summary>
    Private Sub editar_compra(id As Integer)
        If Not Permiso.permitido(Tarea.Tareas.Compras) Then
            MessageBox.Show("No tiene acceso a ver/modificar compras.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return
        End If
        Dim hijo_ref As EditarCompra = hijos_compras.referencia(id)
        If Not Utilidades.se_puede_abrir(hijo_ref) Then
            hijo_ref = New EditarCompra(id)
            hijos_compras.registrar(hijo_ref)
        End If
        hijo_ref.Show()
        hijo_ref.Focus()
    End Sub

    ''' <summary>
    ''' Opens adjustments the same way, gated on the Ajustes permission.
    ''' </summary>
    Private Sub editar_ajuste(id As Integer)
        If Not Permiso.permitido(Tarea.Tareas.Ajustes) Then
            MessageBox.Show("No tiene acceso a ver/modificar ajustes.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return
        End If
        Dim hijo_ref As EditarAjuste = hijos_ajustes.referencia(id)
        If Not Utilidades.se_puede_abrir(hijo_ref) Then
            hijo_ref = New EditarAjuste(id)
            hijos_ajustes.registrar(hijo_ref)
        End If
        hijo_ref.Show()
        hijo_ref.Focus()
    End Sub

    ''' <summary>
    ''' Opens warehouse exits the same way, gated on the SalidasBodega permission.
    ''' </summary>
    Private Sub editar_salida_bodega(id As Integer)
        If Not Permiso.permitido(Tarea.Tareas.SalidasBodega) Then
            MessageBox.Show("No tiene acceso a ver/modificar salidas de bodega.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return
        End If
        Dim hijo_ref As EditarSalidaBodega = hijos_salidas.referencia(id)
        If Not Utilidades.se_puede_abrir(hijo_ref) Then
            hijo_ref = New EditarSalidaBodega(id)
            hijos_salidas.registrar(hijo_ref)

        End If
        hijo_ref.Show()
        hijo_ref.Focus()
    End Sub

    ''' <summary>
    ''' A denied permission returns from the whole method. Later rows are skipped and the list is
    ''' not reloaded, while documents already deleted in earlier iterations stay deleted.
    ''' </summary>
    Private Sub eliminar(lista As DataGridViewSelectedRowCollection)
        For Each Row As DataGridViewRow In lista
            Dim id As Integer = Row.Cells("id").Value
            Select Case CStr(Row.Cells("tipo").Value)
                Case "Compra"
                    If Not Permiso.permitido(Tarea.Tareas.Compras) Then
                        MessageBox.Show("No tiene permiso de eliminar compras.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Return
                    End If
                    eliminar_uno(New Compra(id))

                Case "Ajuste"
                    If Not Permiso.permitido(Tarea.Tareas.Ajustes) Then
                        MessageBox.Show("No tiene permiso de eliminar ajustes.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Return
                    End If
                    eliminar_uno(New Ajuste(id))

                Case "Venta", "Devolución Venta", "Venta (compuesto)"
                    If Not Permiso.permitido(Tarea.Tareas.Caja) AndAlso Not Permiso.permitido(Tarea.Tareas.CajaGeneral) Then
                        MessageBox.Show("No tiene permiso de eliminar ventas.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Return
                    End If
                    eliminar_uno(New Venta(id))

                Case "Salida Bodega", "Salida Bodega (compuesto)"
                    If Not Permiso.permitido(Tarea.Tareas.SalidasBodega) Then
                        MessageBox.Show("No tiene permiso de eliminar salidas de bodega.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Return
                    End If
                    eliminar_uno(New SalidaBodega(id))
            End Select
        Next
        ' The reload follows all deletions, and filtrar reapplies the search to the new DataView.
        cargar_lista()
        filtrar()
    End Sub
    ''' <summary>
    ''' The confirmation text is built from a resource pattern filled with the document's singular
    ''' name and number. Answering No cancels. A Dal.Exception is shown to the user, and other
    ''' exceptions propagate.
    ''' </summary>
    Private Sub eliminar_uno(ByVal doc As IOperable)
        If DialogResult.No = MessageBox.Show(String.Format(My.Resources.DeseaEliminar, doc.singular, doc.numero), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then
            Return
        End If
        Try
            doc.delete()
        Catch ex As Dal.Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub IntegracionCostoProducto_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        ' Clears the selection binding leaves, so no row starts out highlighted.
        dgvLista.ClearSelection()
    End Sub

    Private Sub dtDel_ValueChanged(sender As Object, e As System.EventArgs) Handles dtDel.ValueChanged
        If inicializado Then
            ' Keeps del no later than al by moving al forward. Because inicializado is True, that
            ' change fires dtAl_ValueChanged, which reloads as well before this handler reloads
            ' again.
            If dtDel.Value > dtAl.Value Then
                dtAl.Value = dtDel.Value
            End If
            ' Saving the range to Sesion lets the next form opened start with the same dates.
            Sesion.rango_del = dtDel.Value
            Cursor.Current = Cursors.WaitCursor
            cargar_lista()
            calcular_totales()
            filtrar()
            Cursor.Current = Cursors.Default
        End If
    End Sub

    Private Sub dtAl_ValueChanged(sender As Object, e As System.EventArgs) Handles dtAl.ValueChanged
        If inicializado Then
            Sesion.rango_al = dtAl.Value
            cargar_lista()
            calcular_totales()
            filtrar()
        End If
    End Sub

    Private Sub dgvLista_CellDoubleClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvLista.CellDoubleClick
        ' A RowIndex of -1 means the header was double-clicked.
        If e.RowIndex = -1 Then
            Return
        End If
        ' Acts on all selected rows, not only the clicked one.
        editar(dgvLista.SelectedRows)
    End Sub

    Private Sub cbbTipo_SelectedIndexChanged(sender As Object, e As System.EventArgs)
        If inicializado Then
            cargar_lista()
            calcular_totales()
        End If
    End Sub

    Private Sub dgvLista_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles dgvLista.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Suppressing the key keeps the grid's own Enter and Delete handling from also
            ' running.
            e.SuppressKeyPress = True
            editar(dgvLista.SelectedRows)
        ElseIf e.KeyCode = Keys.Delete Then
            e.SuppressKeyPress = True
            eliminar(dgvLista.SelectedRows)
        End If
    End Sub

    Private Sub txtBuscar_TextChanged(sender As Object, e As System.EventArgs) Handles txtBuscar.TextChanged
        filtrar()
    End Sub

    ''' <summary>
    ''' Only the purchase and sales registries are wired here. After reloading, Actualizado passes
    ''' the product id on to whoever listens.
    ''' </summary>
    Private Sub actualizar(id As Object) Handles hijos_compras.Actualizar, hijos_ventas.Actualizar
        cargar_lista()
        calcular_totales()
        filtrar()
        RaiseEvent Actualizado(Me.id)
    End Sub

    Private Sub padre_cerrado(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles padre.FormClosed
        Me.Close()
    End Sub

    ''' <summary>
    ''' Ctrl+P prints the rows the grid shows; the preview's Export goes to exportar_excel.
    ''' </summary>
    Private Sub Imprimir_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.Control AndAlso e.KeyCode = Keys.P Then
            ' Handing the grid's DataView to "Datos" makes the report print exactly the rows the
            ' current filter leaves. Prepare renders the report, and Historial_RenderCompleted
            ' then opens the preview.
            ReportManager1.DataSources("Datos") = dgvLista.DataSource
            Historial.Prepare()
        End If
    End Sub

    Private Sub Historial_RenderCompleted(sender As Object, e As EventArgs) Handles Historial.RenderCompleted
        ' The preview is owned by this form and carries its icon and title.
        Dim vista As New PreviewReport(Historial)
        ' Hooking the viewer's Export action sends exports through exportar_excel.
        AddHandler vista.ReportViewer.Actions("Export").Executing, AddressOf exportar_excel
        vista.Icon = My.Resources.catalogo
        vista.Text = Text
        vista.Show(Me)
    End Sub

    Private Sub exportar_excel(sender As Object, e As PerpetuumSoft.Reporting.Windows.Forms.ExecutingEventArgs)
        ' Marking the event handled stops the viewer's own export, so only Sesion.exportar_reporte
        ' runs, on the same "Datos" source with a title built from the product name.
        e.Handled = True
        Sesion.exportar_reporte(ReportManager1.DataSources.Item("Datos"), "Costo Promedio " & _producto.nombre)
    End Sub

End Class
End Namespace
