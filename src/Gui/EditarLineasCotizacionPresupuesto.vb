Namespace Gui
''' <summary>
''' The budget of a quotation (lineas_cotizaciones_presupuesto), opened from EditarCotizacion (F2).
''' Each line has a rubro of the budget headings and the item of its kind (a product for
''' MATERIALES, a service category for MANO DE OBRA, an expense category for GASTOS and
''' IMPUESTOS) or, marked Abierto, a description of its own, with a quantity and a unit cost.
''' Enter or a double click loads a line to change it, Escape goes back to adding, Delete removes
''' the selected lines. Every change raises Actualizado.
''' </summary>
Public Class EditarLineasCotizacionPresupuesto
    Private m As Cotizacion
    Private permitido_editar As Boolean
    ' The line being changed; Nothing while adding.
    Private linea As LineaPresupuestoCotizacion
    ''' <summary>
    ''' Item lists are cached by rubro kind, so each catalog is queried at most once per form.
    ''' </summary>
    Private ReadOnly listas As New Dictionary(Of String, DataTable)
    ''' <summary>
    ''' Binding cbbRubro fires its SelectedIndexChanged before the form is ready. This flag makes
    ''' cargar_item ignore those calls until Load finishes.
    ''' </summary>
    Private inicializado As Boolean

    ''' <summary>
    ''' permitido controls both the edit panel and whether editar and eliminar run.
    ''' </summary>
    Public Sub New(ByVal cotizacion As Cotizacion, ByVal permitido As Boolean)
        ' This call is required by the designer.
        InitializeComponent()
        m = cotizacion
        permitido_editar = permitido
        Icon = My.Resources.caja
    End Sub

    Private Sub EditarLineasCotizacionPresupuesto_Load(sender As Object, e As EventArgs) Handles Me.Load
        Text = "Presupuesto " & m.titulo(False)
        txtCantidad.Formato = "###,###,##0.00"
        txtCosto.Formato = Constantes.FMoneda
        With cbbRubro
            .DataSource = Proyecto.lista_rubros
            .DisplayMember = "nombre"
            .ValueMember = "id"
        End With
        ' A disabled panel blocks adding. editar and eliminar check the same flag, because the
        ' grid stays usable.
        pnlEdicion.Enabled = permitido_editar
        inicializado = True
        ' The order matters. The item list is filled for the first rubro, then agregar computes
        ' its cost, then the grid is loaded.
        cargar_item()
        agregar()
        cargar_lineas()
    End Sub

    Private ReadOnly Property tipo_rubro As String
        Get
            ' With no rubro selected the kind is empty, and lista falls through to the expense
            ' list.
            If cbbRubro.SelectedItem Is Nothing Then Return String.Empty
            Return Nz_string(DirectCast(cbbRubro.SelectedItem, DataRowView)("tipo"))
        End Get
    End Property

    ''' <summary>
    ''' The items of a rubro's kind, read once: id, nombre and, where the catalog has it, costo.
    ''' </summary>
    Private Function lista(ByVal tipo As String) As DataTable
        If Not listas.ContainsKey(tipo) Then
            Select Case tipo
                Case "MANO DE OBRA"
                    listas(tipo) = CategoriaServicio.lista_presupuesto
                Case "MATERIALES"
                    listas(tipo) = Producto.listaDocumentosInventario(False)
                ' This branch covers GASTOS, IMPUESTOS and any other kind, including an empty one.
                Case Else
                    listas(tipo) = Egreso.lista_todas
            End Select
        End If
        Return listas(tipo)
    End Function

    Private Sub cargar_item()
        If Not inicializado Then Exit Sub
        With cbbItem
            ' Each load gets a fresh DataView of the cached table for the current rubro's kind.
            .DataSource = New DataView(lista(tipo_rubro))
            .DisplayMember = "nombre"
            .ValueMember = "id"
        End With
    End Sub

    Private Sub cargar_lineas()
        dgvLineas.DataSource = Cotizacion.presupuesto(m.id)
        For Each c As DataGridViewColumn In dgvLineas.Columns
            ' The id column stays hidden, but editar and eliminar read it from the selected rows.
            c.Visible = {"rubro", "cantidad", "nombre", "costo", "subtotal_costo"}.Contains(c.Name)
        Next
        dgvLineas.Columns("rubro").HeaderText = "Rubro"
        dgvLineas.Columns("cantidad").HeaderText = "Cantidad"
        dgvLineas.Columns("nombre").HeaderText = "Nombre"
        dgvLineas.Columns("nombre").AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        dgvLineas.Columns("costo").HeaderText = "Costo"
        dgvLineas.Columns("costo").DefaultCellStyle.Format = Constantes.FMoneda
        dgvLineas.Columns("subtotal_costo").HeaderText = "Subtotal"
        dgvLineas.Columns("subtotal_costo").DefaultCellStyle.Format = Constantes.FMoneda
        ' The total comes from the quotation, not from summing the grid.
        lblTotal.Text = m.totalPresupuesto.ToString(Constantes.FMoneda)
    End Sub

    Private Sub agregar()
        ' With linea set to Nothing, guardar inserts a new line instead of updating.
        linea = Nothing
        btnGuardar.Text = "Agregar"
        ' Unchecking fires chkAbierto_CheckedChanged, which shows the item combo again.
        chkAbierto.Checked = False
        txtDescripcion.Clear()
        txtCantidad.Numero = 1
        actualizar_costo()
    End Sub

    ''' <summary>
    ''' While adding, the unit cost is the catalog's cost of the item, where it has one.
    ''' </summary>
    Private Sub actualizar_costo()
        ' While a line is being changed, its stored cost is kept even when the rubro or item
        ' changes.
        If linea IsNot Nothing Then Exit Sub
        Dim r = TryCast(cbbItem.SelectedItem, DataRowView)
        ' Cost falls back to 0 for an Abierto line, for no selection, or for a catalog without a
        ' costo column. A product with costo 12.50 gives 12.50.
        txtCosto.Numero = If(r IsNot Nothing AndAlso r.Row.Table.Columns.Contains("costo") AndAlso Not chkAbierto.Checked, Nz_decimal(r("costo")), 0D)
    End Sub

    Private Sub editar()
        If dgvLineas.SelectedRows.Count = 0 OrElse Not permitido_editar Then Exit Sub
        Dim l As New LineaPresupuestoCotizacion(CInt(dgvLineas.SelectedRows(0).Cells("id").Value))
        ' Recalculation stays on while the controls are loaded. The stored cost is written
        ' afterwards, and only then does linea block further changes.
        linea = Nothing
        ' The rubro is set first, because its change reloads cbbItem with the right kind before
        ' the item is selected.
        cbbRubro.SelectedValue = l.rubro
        ' A line flagged abierto but with no description loads as a catalog item.
        chkAbierto.Checked = l.codigo_abierto AndAlso Not String.IsNullOrEmpty(l.descripcion)
        If chkAbierto.Checked Then
            txtDescripcion.Text = l.descripcion
        Else
            cbbItem.SelectedValue = l.codigo
        End If
        txtCantidad.Numero = l.cantidad
        txtCosto.Numero = l.costo
        linea = l
        btnGuardar.Text = "Guardar"
        txtCantidad.Focus()
    End Sub

    Protected Overrides Sub guardar()
        If chkAbierto.Checked AndAlso String.IsNullOrEmpty(txtDescripcion.Text.Trim) Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Descripción"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            txtDescripcion.Focus()
            Exit Sub
        ElseIf Not chkAbierto.Checked AndAlso cbbItem.SelectedValue Is Nothing Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Nombre"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            cbbItem.Focus()
            Exit Sub
        End If
        ' When editing, the loaded object is reused, so only its changed fields are written by
        ' update.
        Dim l As LineaPresupuestoCotizacion = If(linea, New LineaPresupuestoCotizacion())
        l.cotizacion = m.id
        l.cantidad = txtCantidad.Numero
        ' The date is set only on insert, from the database server's clock.
        If linea Is Nothing Then l.fecha = Dal.Pg.Servidor.fecha
        If chkAbierto.Checked Then
            l.descripcion = txtDescripcion.Text.Trim
            l.asignar_segun_rubro(CInt(cbbRubro.SelectedValue), txtCosto.Numero)
        Else
            l.asignar_segun_rubro(CInt(cbbRubro.SelectedValue), CInt(cbbItem.SelectedValue), txtCosto.Numero)
        End If
        Try
            ' On failure the entered values stay on screen, and Actualizado is not raised.
            If linea Is Nothing Then l.insert() Else l.update()
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End Try
        cargar_lineas()
        OnActualizado(m.id)
        ' After saving, the form returns to adding mode with quantity 1.
        agregar()
        cbbItem.Focus()
    End Sub

    Private Sub eliminar()
        If dgvLineas.SelectedRows.Count = 0 OrElse Not permitido_editar Then Exit Sub
        If DialogResult.Yes <> MessageBox.Show(String.Format(My.Resources.DeseaEliminarVarios, "las líneas seleccionadas"), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then Exit Sub
        Try
            ' An error stops the remaining deletions. The grid is still reloaded, so it shows what
            ' was really deleted.
            For Each r As DataGridViewRow In dgvLineas.SelectedRows
                Dim l As New LineaPresupuestoCotizacion(CInt(r.Cells("id").Value))
                l.delete()
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        cargar_lineas()
        OnActualizado(m.id)
        agregar()
    End Sub

    ''' <summary>
    ''' Items are reloaded before the cost is computed, so the cost matches the new list's
    ''' selection.
    ''' </summary>
    Private Sub cbbRubro_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbRubro.SelectedIndexChanged
        cargar_item()
        actualizar_costo()
    End Sub

    Private Sub cbbItem_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbItem.SelectedIndexChanged
        actualizar_costo()
    End Sub

    Private Sub chkAbierto_CheckedChanged(sender As Object, e As EventArgs) Handles chkAbierto.CheckedChanged
        txtDescripcion.Visible = chkAbierto.Checked
        cbbItem.Visible = Not chkAbierto.Checked
        actualizar_costo()
    End Sub

    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        guardar()
    End Sub

    Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click
        Close()
    End Sub

    Private Sub dgvLineas_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvLineas.CellDoubleClick
        ' The header row has index -1 and is ignored.
        If e.RowIndex >= 0 Then editar()
    End Sub

    Private Sub dgvLineas_KeyDown(sender As Object, e As KeyEventArgs) Handles dgvLineas.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                ' Suppressing the key keeps Enter from moving the grid to the next row before the
                ' line is loaded.
                e.SuppressKeyPress = True
                editar()
            Case Keys.Delete
                e.SuppressKeyPress = True
                eliminar()
        End Select
    End Sub

    Private Sub EditarLineasCotizacionPresupuesto_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Escape drops any line being changed without saving it.
        If e.KeyCode = Keys.Escape Then
            e.SuppressKeyPress = True
            agregar()
        End If
    End Sub
End Class
End Namespace
