' Shows one product's sale or purchase lines within a date range, along with its highest, lowest
' and average unit price and the contacts tied to the highest and lowest. The constructor reads
' the range from Sesion, builds the grid columns, and loads the list and the totals. It sets
' inicializado only after that, so the handlers for date and type changes do not reload while the
' form is being built. Every later change of date or type, and every Actualizar from a child
' editor, runs the same sequence: cargar_lista, then calcular_totales, then filtrar. Double-click
' or Enter opens the row's document in an editor registered with a Hijos collection, Delete
' removes the document after confirmation, and Ctrl+P builds a report.
Imports PerpetuumSoft.Reporting
Imports Q3.Compras
Imports Q3.EditarCompra
Imports Q3.EditarVenta


Namespace Gui
''' <summary>
''' Implements IFormHijo, so a parent form can close it through cerrar and listen to Actualizado; id
''' holds the product id.
''' </summary>
Public Class HistorialPreciosProducto
    Implements IFormHijo

    ''' <summary>
    ''' When the form assigned here closes, padre_cerrado closes this form too.
    ''' </summary>
    Public WithEvents padre As Form
    Private _producto As Producto
    ''' <summary>
    ''' False until the constructor finishes, so setting the dates and cbbTipo during construction
    ''' does not trigger extra reloads.
    ''' </summary>
    Private inicializado As Boolean
    ''' <summary>
    ''' This form creates and owns the purchase editors' collection, while sale editors go in the
    ''' session-wide collection shared with the rest of the program; both raise Actualizar, which
    ''' actualizar handles.
    ''' </summary>
    Private WithEvents hijos_compras As Hijos
    Private WithEvents hijos_ventas As Hijos
    Public Event Actualizado As IFormHijo.ActualizadoEventHandler Implements IFormHijo.Actualizado

    ''' <summary>
    ''' These constants are compared with cbbTipo.SelectedItem, so they must match the combo items'
    ''' text exactly.
    ''' </summary>
    Private Const CVenta = "Venta"
    Private Const CCompra = "Compra"
    Public Property [id] As Int32 Implements IFormHijo.id

    Public Sub New(producto As Int32)

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        Me.Size = New Size(1060, 620)

        ' Order matters here: the columns must exist before the first load, and _producto must be
        ' created before actualizar_titulo and cargar_lista read it.
        hijos_compras = New Hijos(Me)
        hijos_ventas = Sesion.hijosVentas
        Me.id = producto
        Me.crear_columnas()
        ' This sets the dates while inicializado is still False, so the ValueChanged handlers
        ' neither reload nor write back to Sesion.
        dtAl.Value = Sesion.rango_al
        dtDel.Value = Sesion.rango_del
        _producto = New Producto(producto)
        cbbTipo.SelectedIndex = 0
        Me.actualizar_titulo()
        Me.cargar_lista()

        Me.calcular_totales()

        Me.inicializado = True
        Me.Icon = My.Resources.catalogo

    End Sub
    Private Sub crear_columnas()

        Dim grid = Me.dgvLista
        ' With auto-generation off, only the columns below appear, bound by DataPropertyName, so
        ' the history tables must supply these column names.
        grid.AutoGenerateColumns = False
        'Creación de columnas
        grid.Columns.AddRange(New DataGridViewTextBoxColumn(),
                New DataGridViewTextBoxColumn(),
                New DataGridViewTextBoxColumn(),
                New DataGridViewTextBoxColumn(),
                New DataGridViewTextBoxColumn(),
                New DataGridViewTextBoxColumn(),
                New DataGridViewTextBoxColumn(),
                New DataGridViewTextBoxColumn(),
                New DataGridViewTextBoxColumn(),
                New DataGridViewTextBoxColumn(),
                New DataGridViewTextBoxColumn())
        '
        'ID
        '
        grid.Columns(0).DataPropertyName = "id"
        grid.Columns(0).Visible = False
        ' Naming the hidden column lets the edit and delete handlers read Cells("id") without
        ' relying on its position.
        grid.Columns(0).Name = "id"
        '
        'Número
        '
        grid.Columns(1).DataPropertyName = "numero"
        grid.Columns(1).HeaderText = "Número"
        grid.Columns(1).Width = 90

        grid.Columns(2).DataPropertyName = "contacto"
        grid.Columns(2).HeaderText = "Nombre"
        ' Nombre keeps the default fill weight of 100, while Total, Costo and Utilidad use 25
        ' each, so Nombre gets 100/175, about 57%, of the width left after the fixed-width
        ' columns.
        grid.Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

        grid.Columns(3).DataPropertyName = "fecha"
        grid.Columns(3).HeaderText = "Fecha"

        grid.Columns(3).DefaultCellStyle.Format = "dd/MM/yyyy"
        grid.Columns(3).Width = 80

        grid.Columns(4).DataPropertyName = "cantidad"
        grid.Columns(4).HeaderText = "Cantidad"
        grid.Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        grid.Columns(4).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        grid.Columns(4).Width = 100

        grid.Columns(5).DataPropertyName = "precio"
        grid.Columns(5).HeaderText = "Precio"
        grid.Columns(5).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        grid.Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        ' The price column uses the sale unit-price format even when purchases are shown.
        grid.Columns(5).DefaultCellStyle.Format = Venta.FPrecioUnitario(False)
        grid.Columns(5).Width = 100

        grid.Columns(6).DataPropertyName = "descuento"
        grid.Columns(6).HeaderText = "Descuento"
        grid.Columns(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        grid.Columns(6).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        grid.Columns(6).DefaultCellStyle.Format = Constantes.FMoneda
        grid.Columns(6).Width = 100


        grid.Columns(7).DataPropertyName = "total"
        grid.Columns(7).HeaderText = "Total"
        grid.Columns(7).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        grid.Columns(7).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        grid.Columns(7).DefaultCellStyle.Format = Constantes.FMoneda
        grid.Columns(7).FillWeight = 25
        grid.Columns(7).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

        grid.Columns(8).DataPropertyName = "costo_venta"
        grid.Columns(8).HeaderText = "Costo"

        grid.Columns(8).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        grid.Columns(8).DefaultCellStyle.Format = Constantes.FMoneda
        grid.Columns(8).FillWeight = 25
        grid.Columns(8).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

        grid.Columns(9).DataPropertyName = "utilidad"
        grid.Columns(9).HeaderText = "Utilidad"

        grid.Columns(9).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        grid.Columns(9).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        grid.Columns(9).DefaultCellStyle.Format = Constantes.FMoneda
        grid.Columns(9).FillWeight = 25
        grid.Columns(9).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

        grid.Columns(10).DataPropertyName = "anulado"
        grid.Columns(10).Name = "anulado"
        ' Hidden, but named so the row's cancelled flag can be read with Cells("anulado").
        grid.Columns(10).Visible = False


    End Sub
    Private Sub cargar_lista()
        Dim historial As DataTable = Nothing

        ' Any selection other than Venta loads purchase history.
        If cbbTipo.SelectedItem = CVenta Then
            historial = Producto.historial_precios_venta(_producto.id, dtDel.Value, dtAl.Value)
        Else
            historial = Producto.historial_precios_compra(_producto.id, dtDel.Value, dtAl.Value)
        End If

        With Me.dgvLista
            ' A new DataView replaces the old one, which drops any RowFilter; callers run filtrar
            ' afterwards to reapply the search text.
            .DataSource = New DataView(historial)
            .ClearSelection()
        End With
    End Sub
    Private Sub calcular_totales()

        If cbbTipo.SelectedItem = CVenta Then
            ' For sales, the labels are set through a property that takes the unit-price format,
            ' so the maximum, minimum and average match the grid's price column; for purchases
            ' they are set through moneda.
            Me.lblAlto(Venta.FPrecioUnitario(False)) = Producto.precio_maximo_venta(_producto.id, dtDel.Value, dtAl.Value)
            Me.lblContactoAlto.Text = Producto.contacto_precio_maximo_venta(_producto.id, dtDel.Value, dtAl.Value)
            Me.lblBajo(Venta.FPrecioUnitario(False)) = Producto.precio_minimo_venta(_producto.id, dtDel.Value, dtAl.Value)
            Me.lblContactoBajo.Text = Producto.contacto_precio_minimo_venta(_producto.id, dtDel.Value, dtAl.Value)
            Me.lblPromedio(Venta.FPrecioUnitario(False)) = Producto.precio_promedio_venta(_producto.id, dtDel.Value, dtAl.Value)
        Else
            ' If the selection matches neither constant, the labels keep their previous values.
            If cbbTipo.SelectedItem = CCompra Then
                Me.lblAlto.moneda = Producto.precio_maximo_compra(_producto.id, dtDel.Value, dtAl.Value)
                Me.lblContactoAlto.Text = Producto.contacto_precio_maximo_compra(_producto.id, dtDel.Value, dtAl.Value)
                Me.lblBajo.moneda = Producto.precio_minimo_compra(_producto.id, dtDel.Value, dtAl.Value)
                Me.lblContactoBajo.Text = Producto.contacto_precio_minimo_compra(_producto.id, dtDel.Value, dtAl.Value)
                Me.lblPromedio.moneda = Producto.precio_promedio_compra(_producto.id, dtDel.Value, dtAl.Value)
            End If
        End If


    End Sub
    Public Sub cerrar() Implements IFormHijo.cerrar
        Close()
    End Sub
    ''' <summary>
    ''' For example, "Historial Precios de Venta: code - name", using the product loaded in the
    ''' constructor.
    ''' </summary>
    Private Sub actualizar_titulo()
        Me.Text = String.Format("Historial Precios de {0}: {1} - {2}", CStr(cbbTipo.SelectedItem), _producto.codigo, _producto.nombre)
    End Sub
    Private Sub filtrar()
        ' This assumes DataSource holds the DataView set by cargar_lista, so filtrar must run
        ' after it.
        Dim data As DataView = Me.dgvLista.DataSource
        ' The text is escaped for a DataView RowFilter: a single quote is doubled so it does not
        ' end the literal, and [, * and % are wrapped in brackets so they match literally. For
        ' example, 50% becomes 50[%], giving (numero like '*50[%]*' OR contacto Like '*50[%]*').
        Dim texto As String = txtBuscar.Text.Replace("'", "''").Replace("[", "[[]").Replace("*", "[*]").Replace("%", "[%]")
        Dim expresion As String = "(numero like '*" + texto + "*' OR contacto Like '*" + texto + "*')"
        data.RowFilter = expresion
    End Sub
    Private Function get_documento(ByVal id As Object, ByVal tipo As Object) As IOperable

        If tipo = New Venta().tipo Then
            get_documento = New Venta(id)
        ElseIf tipo = CCompra Then
            get_documento = New Compra(id)
        Else
            get_documento = Nothing
        End If

    End Function
    ''' <summary>
    ''' Either the Caja or the CajaGeneral permission is enough to open a sale.
    ''' </summary>
    Private Sub editar_venta(id As Integer)
        If Not Permiso.permitido(Tarea.Tareas.Caja) AndAlso Not Permiso.permitido(Tarea.Tareas.CajaGeneral) Then

            MessageBox.Show("No tiene acceso a ver/modificar ventas.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        ' The session collection may hold either an EditarVenta or an EditarVentaOperacion for
        ' this id. If a registered EditarVenta cannot be opened, a new EditarVentaOperacion is
        ' registered in its place.
        If TypeOf hijos_ventas.referencia(id) Is EditarVenta Then
            Dim hijo = CType(hijos_ventas.referencia(id), EditarVenta)

            If Not Utilidades.se_puede_abrir(hijo) Then
                Dim Venta = New EditarVentaOperacion(id, False)
                hijos_ventas.registrar(Venta)
                Venta.Show()
                Venta.Focus()
            Else
                hijo.Show()
                hijo.Focus()
            End If

        Else
            ' An id with no registered editor also lands here, because TypeOf on Nothing is False
            ' and CType of Nothing gives Nothing; se_puede_abrir then decides whether a new editor
            ' is created.
            Dim hijo = CType(hijos_ventas.referencia(id), EditarVentaOperacion)

            If Not Utilidades.se_puede_abrir(hijo) Then
                hijo = New EditarVentaOperacion(id, False)
                hijos_ventas.registrar(hijo)
            End If

            hijo.Show()
            hijo.Focus()
        End If

    End Sub
    Private Sub editar_compra(id As Integer)
        If Not Permiso.permitido(Tarea.Tareas.Compras) Then

            MessageBox.Show("No tiene acceso a ver/modificar compras.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If


        ' Uses the same reuse-or-create pattern as sales, but through this form's own collection.
        Dim hijo = CType(hijos_compras.referencia(id), EditarCompra)

        If Not Utilidades.se_puede_abrir(hijo) Then
            hijo = New EditarCompra(id)
            hijos_compras.registrar(hijo)
        End If

        hijo.Show()
        hijo.Focus()

    End Sub
    Private Sub eliminar_uno(doc As IOperable)
        ' Only an explicit No cancels; the prompt is filled from the resource string with the
        ' document's singular and numero.
        If DialogResult.No <> MessageBox.Show(String.Format(My.Resources.DeseaEliminar, doc.singular, doc.numero), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then
            Try
                doc.delete()
                ' After the delete, the list, totals and search filter are rebuilt in the same
                ' order as after a date change. Only Dal.Exception is caught and shown; other
                ' exceptions are not handled here.
                cargar_lista()
                Me.calcular_totales()
                Me.filtrar()
            Catch ex As Dal.Exception
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
    End Sub
    Private Sub HistorialPreciosProducto_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Clears the selection again when the form loads, so no row starts out selected.
        Me.dgvLista.ClearSelection()

    End Sub
    Private Sub dtDel_ValueChanged(sender As Object, e As EventArgs) Handles dtDel.ValueChanged
        If inicializado Then

            ' Keeps the range ordered by moving the end date up to the start date. That change
            ' fires dtAl_ValueChanged, which saves and reloads first. For example, moving Del to
            ' the 10th while Al is on the 5th sets Al to the 10th and reloads, and then this
            ' handler reloads again.
            If dtDel.Value > dtAl.Value Then
                dtAl.Value = dtDel.Value
            End If

            ' Saved to Sesion, which the constructor reads, so the next history form opens with
            ' the same range.
            Sesion.rango_del = dtDel.Value
            Me.cargar_lista()
            Me.calcular_totales()
            Me.filtrar()

        End If

    End Sub
    Private Sub dtAl_ValueChanged(sender As Object, e As EventArgs) Handles dtAl.ValueChanged
        If inicializado Then

            Sesion.rango_al = dtAl.Value
            Me.cargar_lista()
            Me.calcular_totales()
            Me.filtrar()

        End If

    End Sub
    Private Sub dgvLista_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvLista.CellDoubleClick
        ' RowIndex -1 is the header row; the id is read from the first selected row.
        If e.RowIndex <> -1 Then
            If CStr(cbbTipo.SelectedItem) = CVenta Then
                editar_venta(CInt(dgvLista.SelectedRows(0).Cells("id").Value))
            ElseIf CStr(cbbTipo.SelectedItem) = CCompra Then

                editar_compra(CInt(dgvLista.SelectedRows(0).Cells("id").Value))
            End If
        End If
    End Sub
    Private Sub dgvLista_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs)

        If CBool(dgvLista.Rows(e.RowIndex).Cells("anulado").Value) Then
            e.CellStyle.BackColor = Color.OrangeRed
            e.CellStyle.ForeColor = Color.White
        End If
    End Sub
    Private Sub cbbTipo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbTipo.SelectedIndexChanged
        If Me.inicializado Then
            actualizar_titulo()
            cargar_lista()
            calcular_totales()
            filtrar()

        End If
    End Sub

    Private Sub dgvLista_KeyDown(sender As Object, e As KeyEventArgs) Handles dgvLista.KeyDown
        ' With no selected row there is no id to act on, so every key is ignored.
        If dgvLista.SelectedRows.Count = 0 Then Exit Sub
        If e.KeyCode = Keys.Enter Then
            ' Suppressing the key stops the grid from also handling Enter or Delete itself.
            e.SuppressKeyPress = True
            If CStr(cbbTipo.SelectedItem) = CVenta Then
                editar_venta(CInt(dgvLista.SelectedRows(0).Cells("id").Value))
            Else
                editar_compra(CInt(dgvLista.SelectedRows(0).Cells("id").Value))
            End If
        ElseIf e.KeyCode = Keys.Delete Then
            e.SuppressKeyPress = True
            If CStr(cbbTipo.SelectedItem) = CVenta Then
                ' Same permission rule as editar_venta: either cash permission allows deleting a
                ' sale.
                If Not Permiso.permitido(Tarea.Tareas.CajaGeneral) AndAlso Not Permiso.permitido(Tarea.Tareas.Caja) Then
                    MessageBox.Show("No tiene acceso a ver/modificar ventas.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If

                eliminar_uno(New Venta(CInt(Me.dgvLista.SelectedRows(0).Cells("id").Value)))

            ElseIf CStr(cbbTipo.SelectedItem) = CCompra Then
                If Not Permiso.permitido(Tarea.Tareas.Compras) Then
                    MessageBox.Show("No tiene acceso a ver/modificar compras.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If
                eliminar_uno(New Compra(CInt(Me.dgvLista.SelectedRows(0).Cells("id").Value)))

            End If
        End If
    End Sub

    Private Sub txtBuscar_TextChanged(sender As Object, e As EventArgs) Handles txtBuscar.TextChanged
        Me.filtrar()
    End Sub
    ''' <summary>
    ''' Raised by child editors after they save. This handler refreshes the form and re-raises
    ''' Actualizado with the same id, so this form's own listeners are notified too.
    ''' </summary>
    Private Sub actualizar(id As Object) Handles hijos_compras.Actualizar, hijos_ventas.Actualizar

        Me.cargar_lista()
        Me.calcular_totales()
        filtrar()
        RaiseEvent Actualizado(id)

    End Sub
    Private Sub padre_cerrado(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles padre.FormClosed

        Me.Close()

    End Sub
    Private Sub HistorialPreciosProducto_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' Setting a WithEvents field to Nothing detaches its handlers, so this closed form stops
        ' reacting to the session's sale editors.
        hijos_ventas = Nothing
    End Sub
    ''' <summary>
    ''' Ctrl+P prints the rows the grid shows; the preview's Export goes to exportar_excel.
    ''' </summary>
    Private Sub Imprimir_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.Control AndAlso e.KeyCode = Keys.P Then
            ' Prepare only builds the report from the current DataView; the preview opens once
            ' Historial_RenderCompleted runs.
            ReportManager1.DataSources("Datos") = dgvLista.DataSource
            Historial.Prepare()
        End If
    End Sub

    Private Sub Historial_RenderCompleted(sender As Object, e As EventArgs) Handles Historial.RenderCompleted
        Dim vista As New PreviewReport(Historial)
        ' Routes the viewer's Export action to exportar_excel, and the preview window is shown as
        ' owned by this form.
        AddHandler vista.ReportViewer.Actions("Export").Executing, AddressOf exportar_excel
        vista.Icon = My.Resources.catalogo
        vista.Text = Text
        vista.Show(Me)
    End Sub

    Private Sub exportar_excel(sender As Object, e As PerpetuumSoft.Reporting.Windows.Forms.ExecutingEventArgs)
        ' Marking the event handled stops the viewer's own export; Sesion.exportar_reporte
        ' receives the same Datos source used for the report.
        e.Handled = True
        Sesion.exportar_reporte(ReportManager1.DataSources.Item("Datos"), "Historial Precios")
    End Sub

End Class
End Namespace
