Namespace Gui
''' <summary>
''' Point of sale, opened from Caja (Caja → Punto de Venta): a counter sale paid in cash. A code
''' typed or read into the code box adds one unit of the product at its price of the general
''' price list (the same product again adds one more unit). F2 or a double click changes the
''' quantity, price and discount of the selected line (SeleccionarPrecioPos), Delete removes it.
''' Cobrar (F12) saves the sale on the chosen series with its lines, for the NIT and name typed,
''' paid with the cash received, shows the change of the last sale and raises Actualizado so that
''' Caja lists it; it is printed from Caja like any other sale.
''' </summary>
Public Class Pos
    ''' <summary>
    ''' Sale lines bound to the grid, one row per product id; agregar only adds a row when none
    ''' exists for that id, and further reads of the same code raise its quantity instead.
    ''' </summary>
    Private lineas As DataTable
    ''' <summary>
    ''' Declared WithEvents so the Seleccion event of the dialog reaches linea_cambiada;
    ''' cambiar_linea replaces the instance each time a line is edited.
    ''' </summary>
    Private WithEvents f_precio As SeleccionarPrecioPos

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        Icon = My.Resources.caja

        lineas = New DataTable("lineas")
        With lineas.Columns
            .Add("producto", GetType(Integer))
            .Add("codigo", GetType(String))
            .Add("nombre", GetType(String))
            .Add("cantidad", GetType(Decimal))
            .Add("precio", GetType(Decimal))
            .Add("descuento", GetType(Decimal))
            ' Expression column that the DataTable recalculates whenever quantity, price or
            ' discount changes: 3 × 10.00 − 5.00 gives 25.00. It can't be set directly, and total
            ' sums it.
            .Add("subtotal", GetType(Decimal), "cantidad * precio - descuento")
        End With
        dgvLineas.DataSource = lineas

        With cbbSerie
            .DataSource = SerieVenta.combo(TiposDocumento.FacturaVenta, True)
            .DisplayMember = "serie"
            .ValueMember = "id"
        End With
        ' Reselects the series last used in this session, but only when the combo still offers it,
        ' so a series no longer listed is never forced as the value.
        For Each item As DataRowView In cbbSerie.Items
            If CInt(item("id")) = Sesion.ultimaSerieVenta Then cbbSerie.SelectedValue = Sesion.ultimaSerieVenta
        Next
        txtEfectivo.Formato = Constantes.FMoneda
        ' Starts the form on a blank sale with the final-consumer customer, the same state cobrar
        ' leaves after each sale.
        nueva()
    End Sub

    Private Sub Pos_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' The product id is kept only for lookups and for saving the lines, so it stays hidden.
        dgvLineas.Columns("producto").Visible = False
        dgvLineas.Columns("nombre").AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        For Each c As DataGridViewColumn In dgvLineas.Columns
            ' Headers come from the column names in proper case, so "codigo" becomes "Codigo" and
            ' then "Código".
            c.HeaderText = StrConv(c.Name, VbStrConv.ProperCase).Replace("Codigo", "Código")
            If c.ValueType Is GetType(Decimal) Then c.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Next
        For Each c In {"precio", "descuento", "subtotal"}
            dgvLineas.Columns(c).DefaultCellStyle.Format = Constantes.FMoneda
        Next
        ' Focus starts on the code box so the first scan or typed code goes straight in.
        ActiveControl = txtCodigo
    End Sub

    Private Sub nueva()
        ' Resets the sale after a successful cobrar and at construction; lblUltima is not touched,
        ' so the message about the previous sale stays visible.
        lineas.Clear()
        txtNit.Text = "CF"
        txtNombre.Text = "CONSUMIDOR FINAL"
        txtEfectivo.Numero = 0
        totales()
        txtCodigo.Focus()
    End Sub

    Private ReadOnly Property total As Decimal
        Get
            ' With no rows, SUM yields DBNull, which is passed through Nz_decimal.
            Return Nz_decimal(lineas.Compute("SUM(subtotal)", ""))
        End Get
    End Property

    Private Sub totales()
        lblTotal.Text = total.ToString(Constantes.FMoneda)
        ' The change shown never goes below zero: with cash 50.00 and a total of 62.50 it reads
        ' 0.00 rather than −12.50. cobrar refuses that cash anyway.
        lblVuelto.Text = Math.Max(txtEfectivo.Numero - total, 0D).ToString(Constantes.FMoneda)
    End Sub

    Private ReadOnly Property bodega As Integer
        Get
            ' The warehouse is read from the selected series on every call. It falls back to the
            ' session's last warehouse when no series is selected or the series has no warehouse
            ' (bodega ≤ 0).
            If cbbSerie.SelectedValue Is Nothing Then Return Sesion.ultimaBodega
            Dim s As New SerieVenta(CInt(cbbSerie.SelectedValue))
            Return If(s.bodega > 0, s.bodega, Sesion.ultimaBodega)
        End Get
    End Property

    ''' <summary>
    ''' With parametros.requerir_existencias_al_vender a product that carries stock can't be sold
    ''' beyond what the warehouse of the sale has.
    ''' </summary>
    Private Function hay_existencias(ByVal producto As Integer, ByVal cantidad As Decimal) As Boolean
        Dim p As New Producto(producto)
        ' The stock check applies only when the product carries inventory and the parameter is on;
        ' every other case passes.
        If Not p.lleva_inventario OrElse Not Sesion.parametros.requerir_existencias_al_vender Then Return True
        Dim disponibles As Decimal = p(bodega)
        ' cantidad is the quantity the line would end with, not the increment. A line holding 2
        ' units that is scanned again is checked against 3.
        If cantidad <= disponibles Then Return True
        MessageBox.Show(String.Format("No hay existencias suficientes, el disponible es de {0}.", disponibles), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Return False
    End Function

    Private Sub agregar(ByVal codigo As String)
        ' Blank or whitespace-only codes are ignored without a message.
        If String.IsNullOrEmpty(codigo.Trim) Then Exit Sub
        Dim p As Producto = Producto.por_codigo(codigo.Trim)
        ' Both Nothing and an id of Integer.MinValue (the no-id value) count as not found.
        If p Is Nothing OrElse p.id = Integer.MinValue Then
            MessageBox.Show(String.Format("No existe el producto {0}.", codigo.Trim), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        Dim fila As DataRow = lineas.Select("producto = " & p.id).FirstOrDefault()
        ' A new line starts at 1 unit. An existing line goes up by one, for example 2 becomes 3.
        Dim cantidad As Decimal = If(fila Is Nothing, 1D, CDec(fila("cantidad")) + 1D)
        If Not hay_existencias(p.id, cantidad) Then Exit Sub
        If fila Is Nothing Then
            ' A new line takes the current price of the general price list with no discount. Later
            ' scans keep whatever price and discount the line has by then.
            lineas.Rows.Add(p.id, p.codigo, p.nombre, 1D, Producto.listaPrecios(p.id, Sesion.parametros.lista_precios_general).precioActual, 0D)
        Else
            fila("cantidad") = cantidad
        End If
        totales()
    End Sub

    Private Sub cambiar_linea()
        ' Without a selected row there is nothing to edit.
        If dgvLineas.SelectedRows.Count = 0 Then Exit Sub
        Dim r = DirectCast(dgvLineas.SelectedRows(0).DataBoundItem, DataRowView)
        cerrar_si_se_puede(f_precio)
        ' The dialog opens with the line's current values. Because ShowDialog is modal, the
        ' selected row can't change before linea_cambiada reads it.
        f_precio = New SeleccionarPrecioPos(CStr(r("nombre")), CDec(r("precio")), CDec(r("descuento")), CDec(r("cantidad")))
        f_precio.ShowDialog(Me)
    End Sub

    Private Sub linea_cambiada(ByVal precio As Decimal, ByVal descuento As Decimal, ByVal cantidad As Decimal) Handles f_precio.Seleccion
        Dim r = DirectCast(dgvLineas.SelectedRows(0).DataBoundItem, DataRowView)
        ' If the new quantity exceeds the stock, the whole edit is dropped, including the price
        ' and discount.
        If Not hay_existencias(CInt(r("producto")), cantidad) Then Exit Sub
        r("precio") = precio
        r("descuento") = descuento
        r("cantidad") = cantidad
        totales()
    End Sub

    ''' <summary>
    ''' Saves the sale as EditarVenta saves a new one: the next number of the series, the
    ''' session's salesperson and warehouse, the general price list, cash paid with its change.
    ''' </summary>
    Private Sub cobrar()
        ' Checks run in this order: series, at least one line, then cash covering the total. Each
        ' failure moves focus to the field to correct.
        If cbbSerie.SelectedValue Is Nothing Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Serie"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        ElseIf lineas.Rows.Count = 0 Then
            MessageBox.Show("La venta no tiene productos.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtCodigo.Focus()
            Exit Sub
        ElseIf txtEfectivo.Numero < total Then
            MessageBox.Show(String.Format(My.Resources.DebeSerMayorIgualA, "El efectivo recibido", total.ToString(Constantes.FMoneda)), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtEfectivo.Focus()
            Exit Sub
        End If
        Dim s As New SerieVenta(CInt(cbbSerie.SelectedValue))
        ' Integer.MinValue builds an unsaved sale, which insert then stores.
        Dim v As New Venta(Integer.MinValue)
        Try
            With v
                .tipo_documento = TiposDocumento.FacturaVenta
                .serie = s.serie
                .serie_id = s.id
                ' Both dates come from the database server's date, not from the local clock.
                .fecha_emision = Dal.Pg.Servidor.fecha
                .fecha_contable = .fecha_emision
                .numero = Venta.siguiente(.fecha_emision, .tipo_documento, .serie)
                .iva = TipoDocumento.iva(.tipo_documento)
                ' A blank NIT is saved as "CF".
                .nit = If(String.IsNullOrEmpty(txtNit.Text.Trim), "CF", txtNit.Text.Trim)
                .nombre = txtNombre.Text.Trim
                .direccion = "CIUDAD"
                .vence = 0
                .vendedor = Sesion.ultimoVendedor
                .comision = New Vendedor(.vendedor).comision
                .bodega = bodega
                .lista_precios = Sesion.parametros.lista_precios_general
                .tasa_dolares = Sesion.parametros.tasa_dolares
                .establecimiento = If(s.establecimiento > 0, s.establecimiento, Sesion.empresa.establecimiento)
                .direccion_fiscal = If(String.IsNullOrEmpty(s.direccion_fiscal), Sesion.empresa.direccion_fiscal, s.direccion_fiscal)
                ' The IVA book is looked up only when the document carries IVA; otherwise 0 is
                ' stored.
                .libro_iva = If(.lleva_iva, Venta.ultimoLibroIVA(.serie), 0)
                .detalle_cheque = String.Empty
                .detalle_tarjeta = String.Empty
                .concepto = String.Empty
                ' The cash payment recorded is the sale total. The cash actually received is used
                ' only to work out the change.
                .pago_efectivo = total
                .vuelto_efectivo = .get_vuelto(txtEfectivo.Numero, .pago_efectivo)
                ' The header is inserted first so that v.id exists for the lines' idRelacion.
                .insert(False)
            End With
            For Each r As DataRow In lineas.Rows
                Dim l As New LineaVenta
                l.idRelacion = v.id
                l.producto = CInt(r("producto"))
                l.cantidad = CDec(r("cantidad"))
                l.monto = CDec(r("precio"))
                l.descuento = CDec(r("descuento"))
                ' Dollar amounts use the sale's exchange rate for both the price and the discount
                ' of each line.
                l.monto_dolares = Moneda.aDolares(l.monto, v.tasa_dolares, 5)
                l.descuento_dolares = Moneda.aDolares(l.descuento, v.tasa_dolares, 5)
                l.insert()
            Next
        Catch ex As Exception
            ' On any error the lines and customer stay on screen, so the sale can be charged
            ' again.
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End Try
        ' The series is remembered for the next form only after the sale and its lines have been
        ' saved.
        Sesion.ultimaSerieVenta = s.id
        OnActualizado(v.id)
        nueva()
        ' Written after nueva so the message about the sale just saved survives the reset. The
        ' change is read from the saved sale.
        lblUltima.Text = String.Format("Venta {0}-{1} guardada. Vuelto: {2}", v.serie, v.numero, v.vuelto_efectivo.ToString(Constantes.FMoneda))
    End Sub

    Private Sub txtCodigo_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCodigo.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' SuppressKeyPress keeps Enter from reaching the text box after the code has been
            ' taken.
            e.SuppressKeyPress = True
            agregar(txtCodigo.Text)
            ' The box is cleared even when the product wasn't found, ready for the next code.
            txtCodigo.Clear()
        End If
    End Sub

    Private Sub txtNit_Validated(sender As Object, e As EventArgs) Handles txtNit.Validated
        ' A NIT that cleans to "CF" restores the final-consumer name. A known NIT fills in its
        ' name. An unknown NIT leaves whatever name was typed.
        If Nit.limpio(txtNit.Text) = "CF" Then
            txtNombre.Text = "CONSUMIDOR FINAL"
        Else
            Dim n As New Nit(txtNit.Text)
            If n.existe Then txtNombre.Text = n.nombre
        End If
    End Sub

    Private Sub txtEfectivo_Validated(sender As Object, e As EventArgs) Handles txtEfectivo.Validated
        ' The change is recalculated when the cash box loses focus, not while typing.
        totales()
    End Sub

    Private Sub dgvLineas_KeyDown(sender As Object, e As KeyEventArgs) Handles dgvLineas.KeyDown
        If e.KeyCode = Keys.Delete AndAlso dgvLineas.SelectedRows.Count > 0 Then
            e.SuppressKeyPress = True
            DirectCast(dgvLineas.SelectedRows(0).DataBoundItem, DataRowView).Row.Delete()
            ' AcceptChanges removes the deleted row from the table instead of leaving it in the
            ' Deleted state, where it would still count in Rows.Count and fail when cobrar reads
            ' its fields.
            lineas.AcceptChanges()
            totales()
        End If
    End Sub

    Private Sub dgvLineas_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvLineas.CellDoubleClick
        ' RowIndex −1 is the header row, so header double clicks are ignored.
        If e.RowIndex >= 0 Then cambiar_linea()
    End Sub

    Protected Overrides Sub Form_KeyDown(sender As Object, e As KeyEventArgs)
        ' F2 and F12 are handled at form level, so they work from any control; other keys go on to
        ' the base form's handling.
        If e.KeyCode = Keys.F2 Then
            e.Handled = True
            cambiar_linea()
        ElseIf e.KeyCode = Keys.F12 Then
            e.Handled = True
            cobrar()
        Else
            MyBase.Form_KeyDown(sender, e)
        End If
    End Sub

    Private Sub btnCobrar_Click(sender As Object, e As EventArgs) Handles btnCobrar.Click
        cobrar()
    End Sub

    Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click
        Close()
    End Sub
End Class
End Namespace
