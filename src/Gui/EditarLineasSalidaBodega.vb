' Lists and edits the lines of one warehouse exit: a grid shows the stored lines, and the code
' combo, name combo and quantity box feed a single button that adds a new line or updates the
' selected one, depending on modo_agregar. When the exit's tipo_cobro is Cobrada, products come
' from the sale's pending deliveries and quantities are capped by what is still to deliver;
' otherwise the general warehouse-exit product list is used. guardar validates the input,
' optionally checks stock, then hands off to agregar_linea or modificar_linea. Each of those
' writes through LineaSalidaBodega, reloads the grid and reselects the line. Cerrado and
' Actualizado let the caller react to closing and to changes.
Imports DORSANIA.General

Namespace Gui
Public Class EditarLineasSalidaBodega
    ''' <summary>
    ''' The exit being edited: its id keys the line queries and inserts, its venta drives
    ''' availability and its bodega the stock check.
    ''' </summary>
    Private m_salida As SalidaBodega
    ''' <summary>
    ''' Chooses the product list source, the quantity cap in agregar_linea and modificar_linea, and
    ''' whether calcular_disponibles prefills the quantity.
    ''' </summary>
    Private salida_de_venta As Boolean
    ''' <summary>
    ''' Gates dgvLineas_RowLeave, so focus moves made by editar_linea do not drop the form back into
    ''' add mode.
    ''' </summary>
    Private registrar_rowleave As Boolean

    Public Event Cerrado()
    Public Event Actualizado()

    ''' <summary>
    ''' Set last in the constructor; until then calcular_disponibles returns at once, so
    ''' SelectedIndexChanged raised while the combos are bound does not overwrite the quantity.
    ''' </summary>
    Private inicializado As Boolean
    Private permitido_editar As Boolean
    ''' <summary>
    ''' When true, focus returns to the code combo after each save instead of the quantity, and the
    ''' quantity box leaves the tab order.
    ''' </summary>
    Private usarLector As Boolean

    ''' <summary>
    ''' Order matters: salida_de_venta must be set before cargar_cbbs because it picks the product
    ''' list, and crear_columnas must run before cargar_lineas because AutoGenerateColumns is off.
    ''' </summary>
    Sub New(salida As SalidaBodega, Optional permitido_editar As Boolean = True)
        InitializeComponent()
        Text = "Detalle " & salida(False)

        Me.permitido_editar = permitido_editar

        Size = New Size(765, 560)

        m_salida = salida
        salida_de_venta = salida.tipo_cobro = SalidaBodega.TipoCobro.Cobrada
        cargar_cbbs()
        crear_columnas()
        cargar_lineas()
        txtCantidad.set_numero(1)

        Dim p As New ParametroGeneral
        usarLector = p.usar_lector

        ' The combo that is not the configured standard field leaves the tab order; with "código"
        ' the name combo is skipped.
        If p.campo_estandar_agregar_productos = "código" Then
            cbbNombre.TabStop = False
        Else
            cbbCodigo.TabStop = False
        End If

        ' Reader mode puts both combos back in the tab order, whatever the standard field says.
        If usarLector Then
            cbbCodigo.TabStop = True
            cbbNombre.TabStop = True
            txtCantidad.TabStop = False
        End If

        Icon = My.Resources.inventario
        ' Set through the property so the label and button text start in the add state.
        modo_agregar = True
        inicializado = True
    End Sub

    Dim _modo_agregar As Boolean
    ''' <summary>
    ''' The setter keeps the UI in step: add mode hides lblEditando and labels the button Agregar,
    ''' while edit mode shows it and labels it Guardar. guardar reads the flag to choose between
    ''' insert and update.
    ''' </summary>
    Private Property modo_agregar As Boolean
        Get
            Return _modo_agregar
        End Get
        Set(value As Boolean)
            _modo_agregar = value
            If value Then
                lblEditando.Visible = False
                btnGuardar.Text = "Agregar"
            Else
                lblEditando.Visible = True
                btnGuardar.Text = "Guardar"
            End If
        End Set
    End Property

    ''' <summary>
    ''' Columns are named so cells can be read by name ("id", "codigo", "nombre"), and each
    ''' DataPropertyName must match a column of the table from SalidaBodega.lineas. modificar_linea
    ''' and eliminar_lineas read the id by index 0, so it must stay first.
    ''' </summary>
    Private Sub crear_columnas()
        With dgvLineas
            .AutoGenerateColumns() = False
            .Columns.AddRange(New DataGridViewTextBoxColumn(),
                New DataGridViewTextBoxColumn(),
                New DataGridViewTextBoxColumn(),
                New DataGridViewTextBoxColumn(),
                New DataGridViewTextBoxColumn(),
                New DataGridViewTextBoxColumn())

            .Columns(0).DataPropertyName = "id"
            .Columns(0).Visible = False
            .Columns(0).Name = "id"

            .Columns(1).DataPropertyName = "cantidad"
            .Columns(1).HeaderText = "Cantidad"
            .Columns(1).Name = "cantidad"
            .Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(1).Width = 60


            .Columns(2).DataPropertyName = "codigo"
            .Columns(2).HeaderText = "Código"
            .Columns(2).Name = "codigo"
            ' The two Fill columns split the spare width 40:70 between code and name.
            .Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .Columns(2).FillWeight = 40

            .Columns(3).DataPropertyName = "nombre"
            .Columns(3).HeaderText = "Nombre"
            .Columns(3).Name = "nombre"
            .Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .Columns(3).FillWeight = 70

            .Columns(4).DataPropertyName = "salida"
            .Columns(4).Name = "salida"
            .Columns(4).Visible = False

            .Columns(5).DataPropertyName = "id_producto"
            .Columns(5).Name = "id_producto"
            .Columns(5).Visible = False
        End With
    End Sub

    ''' <summary>
    ''' Both combos are bound to the same DataTable, so they share one position in the form's
    ''' BindingContext and choosing a code also selects its name. Every call shown uses the default
    ''' para_editar.
    ''' </summary>
    Private Sub cargar_cbbs(Optional para_editar As Boolean = False)
        Dim lista As DataTable = Nothing
        If salida_de_venta Then
            lista = Producto.lista_entrega(m_salida.venta)
        Else
            lista = Producto.lista_salidas_bodega(para_editar)
        End If

        With cbbCodigo
            .DisplayMember = "codigo"
            .ValueMember = "id"
            .DataSource = lista
            ' For an empty table the bound is -1, which makes a zero-length array, so autocomplete
            ' is only cleared.
            Dim l(lista.Rows.Count - 1) As String
            For i = 0 To lista.Rows.Count - 1
                l(i) = lista.Rows(i)("codigo").ToString
            Next
            .AutoCompleteCustomSource.Clear()
            .AutoCompleteCustomSource.AddRange(l)
        End With

        With cbbNombre
            .DisplayMember = "nombre"
            .ValueMember = "id"
            .DataSource = lista
            Dim l(lista.Rows.Count - 1) As String
            For i = 0 To lista.Rows.Count - 1
                l(i) = lista.Rows(i)("nombre").ToString
            Next
            .AutoCompleteCustomSource.Clear()
            .AutoCompleteCustomSource.AddRange(l)
        End With
    End Sub

    Private Sub cargar_lineas()
        ' Rebinding drops the selection, which is why callers follow with seleccionar_linea.
        dgvLineas.DataSource = SalidaBodega.lineas(m_salida.id)
    End Sub

    Private Sub setFocus()
        If usarLector Then
            cbbCodigo.Focus()
            cbbCodigo.SelectAll()
        Else
            txtCantidad.Focus()
            txtCantidad.SelectAll()
        End If
    End Sub

    ''' <summary>
    ''' Only sale exits are capped: with disponibles 3 and a quantity of 5, a message is shown,
    ''' nothing is inserted and False stops guardar.
    ''' </summary>
    Private Function agregar_linea(ByRef producto As Producto, disponibles As Decimal) As Boolean
        If salida_de_venta AndAlso txtCantidad.Numero > disponibles Then
            MessageBox.Show(String.Format("La cantidad puede ser máximo de {0}.", disponibles), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            setFocus()
            Return False
        End If

        Dim ol As LineaSalidaBodega = New LineaSalidaBodega(Integer.MinValue)
        ol.salida_bodega = m_salida.id
        ol.cantidad = txtCantidad.Numero
        ' The product id is taken from the code combo's SelectedValue, the "id" column set as its
        ' ValueMember.
        ol.producto = cbbCodigo.SelectedValue
        ol.insert()
        cargar_lineas()
        ' ol.id is read after insert so that the new row can be selected in the reloaded grid.
        seleccionar_linea(ol.id)

        setFocus()

        Return True
    End Function

    ''' <summary>
    ''' The code and name come from the grid row, but the quantity is read again from the stored
    ''' line. Edit mode is set before focus leaves the grid.
    ''' </summary>
    Private Sub editar_linea()
        If dgvLineas.SelectedRows.Count = 0 Then Return
        modo_agregar = False

        Dim row As DataGridViewRow = dgvLineas.SelectedRows.Item(0)
        Dim ol As New LineaSalidaBodega(CInt(row.Cells("id").Value))
        cbbCodigo.Text = row.Cells("codigo").Value
        cbbNombre.Text = row.Cells("nombre").Value
        txtCantidad.set_numero(ol.cantidad)

        registrar_rowleave = False
        pnlTop.SelectNextControl(btnGuardar, True, True, True, True) 'el desenfoque causado por el dgv activa el rowleave
        registrar_rowleave = True
    End Sub

    ''' <summary>
    ''' The existing line's quantity counts as available only if the product does not change.
    ''' Example: the line holds 4 of a product with disponibles 2, so up to 6 is allowed; switching
    ''' to another product with disponibles 2 allows only 2.
    ''' </summary>
    Private Function modificar_linea(ByRef producto As Producto, disponibles As Decimal) As Boolean
        Dim ol As New LineaSalidaBodega(dgvLineas.SelectedRows(0).Cells(0).Value)
        If salida_de_venta Then
            If ol.producto = producto.id Then disponibles += ol.cantidad
            If txtCantidad.Numero > disponibles Then
                MessageBox.Show(String.Format("La cantidad puede ser máximo de {0}.", disponibles), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                setFocus()
                Return False
            End If
        End If

        With ol
            .cantidad = txtCantidad.Numero
            .producto = producto.id
            .update()
        End With

        cargar_lineas()
        seleccionar_linea(ol.id)
        ' After a successful update the form returns to add mode and focus goes back to the grid.
        modo_agregar = True
        dgvLineas.Focus()
        Return True
    End Function

    ''' <summary>
    ''' Prefills the quantity with what is still deliverable for the selected product, but only for
    ''' a fully built, sale-based exit with a selection.
    ''' </summary>
    Private Sub calcular_disponibles()
        If Not inicializado Then Return
        If Not salida_de_venta Then Return
        If cbbCodigo.SelectedIndex = -1 Then Return

        Dim prod As New Producto(CInt(cbbCodigo.SelectedValue))
        Dim disponibles As Decimal = prod.disponibles_salida(m_salida.venta)
        txtCantidad.set_numero(disponibles)
    End Sub

    Private Function validar_linea() As Boolean
        ' A null selection on a sale means either nothing is left to deliver (empty list) or no
        ' product was chosen, and each gets its own message.
        If salida_de_venta AndAlso IsNothing(cbbCodigo.SelectedValue) Then
            Dim mensaje As String = ""
            If cbbCodigo.Items.Count = 0 Then
                mensaje = "Ya no quedan productos pendientes de entrega."
            Else
                mensaje = "Por favor seleccione un producto."
            End If
            MessageBox.Show(mensaje, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If

        If txtCantidad.Numero = 0 Then
            MessageBox.Show(String.Format("La cantidad no puede ser 0."), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            setFocus()
            Return False
        End If

        Return True
    End Function

    Private Sub eliminar_lineas()
        ' Answering No leaves every line untouched.
        If DialogResult.No = MessageBox.Show(String.Format(My.Resources.DeseaEliminarVarios, "las líneas seleccionadas"), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then Return

        ' A closed-project or closed-month error stops the loop. Rows already deleted stay
        ' deleted, and the grid is still reloaded and Actualizado raised. Any other error is
        ' shown and the next row is still tried.
        For Each row As DataGridViewRow In dgvLineas.SelectedRows
            Dim ol As New LineaSalidaBodega(CInt(row.Cells(0).Value))
            Try
                ol.delete()
            Catch ex As ProyectoCerradoException
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit For
            Catch ex As MesCerradoException
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit For
            Catch ex As Exception
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End Try
        Next

        cargar_lineas()
        ' Sale exits refresh the prefilled available quantity, while other exits reload both
        ' product lists.
        If salida_de_venta Then
            calcular_disponibles()
        Else
            cargar_cbbs()
        End If
        modo_agregar = True
        RaiseEvent Actualizado()
    End Sub

    ''' <summary>
    ''' A linear search by id; setting CurrentCell to the code cell makes the found row current, and
    ''' an unknown id selects nothing.
    ''' </summary>
    Private Sub seleccionar_linea(id As Integer)
        For Each row As DataGridViewRow In dgvLineas.Rows
            If CInt(row.Cells("id").Value) = id Then
                row.Selected = True
                dgvLineas.CurrentCell = row.Cells("codigo")
                Return
            End If
        Next
    End Sub

    ''' <summary>
    ''' Stock check example: stock 10 with the edited line already holding 3 of the same product
    ''' gives a limit of 13, so 12 passes and 14 is refused. The stock check and the delivery cap
    ''' are separate, and both must pass.
    ''' </summary>
    Private Sub guardar()
        If Not validar_linea() Then Exit Sub
        Dim producto As New Producto(CInt(cbbCodigo.SelectedValue))

        With New ParametroGeneral
            If .requerir_existencias_al_vender Then
                Dim existencias As Decimal = 0
                ' Read for the exit's own bodega through Producto's default member.
                existencias = producto(m_salida.bodega)

                If Not modo_agregar Then
                    Dim ol As New LineaSalidaBodega(dgvLineas.SelectedRows(0).Cells("id").Value)
                    If producto.id = ol.producto Then
                        existencias += ol.cantidad
                    End If
                End If

                If txtCantidad.Numero > existencias Then
                    MessageBox.Show(String.Format("No hay existencias suficientes, el disponible es de {0}.", existencias), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    setFocus()
                    Exit Sub
                End If
            End If
        End With

        ' Computed on every save, but agregar_linea and modificar_linea use it only for sale
        ' exits.
        Dim disponibles As Decimal = producto.disponibles_salida(m_salida.venta)
        Try
            If modo_agregar Then
                If Not agregar_linea(producto, disponibles) Then Exit Sub
            Else
                If Not modificar_linea(producto, disponibles) Then Exit Sub
            End If

            ' After a save the prefilled quantity is recalculated so that it shows what is left.
            calcular_disponibles()
        Catch ex As ProyectoCerradoException
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        Catch ex As MesCerradoException
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Cleared text forces index -1 so a stale selection cannot survive. Focus then stays on the
    ''' combo and its list opens until an item is chosen.
    ''' </summary>
    Private Sub cbbCodigo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles cbbCodigo.Validating
        If String.IsNullOrEmpty(cbbCodigo.Text) Then
            cbbCodigo.SelectedIndex = -1
        End If
        If cbbCodigo.SelectedIndex <= -1 Then
            e.Cancel = True
            MessageBox.Show("Por favor seleccione un elemento de la lista", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.cbbCodigo.DroppedDown = True
        End If
    End Sub

    Private Sub cbbNombre_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles cbbNombre.Validating
        If String.IsNullOrEmpty(cbbNombre.Text) Then
            cbbNombre.SelectedIndex = -1
        End If
        If cbbNombre.SelectedIndex <= -1 Then
            e.Cancel = True
            MessageBox.Show("Por favor seleccione un elemento de la lista", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.cbbNombre.DroppedDown = True
        End If
    End Sub

    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        guardar()
        ' Raised after every click, whether or not guardar saved anything.
        RaiseEvent Actualizado()
    End Sub

    Private Sub EditarLineas_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        RaiseEvent Cerrado()
    End Sub

    Private Sub dgvLineas_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles dgvLineas.KeyDown
        If dgvLineas.SelectedRows.Count = 0 Then Return

        ' SuppressKeyPress keeps the grid from also acting on the key, for example moving to the
        ' next row on Enter.
        Select Case e.KeyCode
            Case Keys.Return
                e.SuppressKeyPress = True
                editar_linea()
            Case Keys.Delete
                e.SuppressKeyPress = True
                eliminar_lineas()
        End Select
    End Sub

    Private Sub dgvLineas_CellDoubleClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvLineas.CellDoubleClick
        editar_linea()
    End Sub

    ''' <summary>
    ''' Moving off a row while not suppressed cancels edit mode, so the next save adds a line.
    ''' </summary>
    Private Sub dgvLineas_RowLeave(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvLineas.RowLeave
        If registrar_rowleave Then
            modo_agregar = True
        End If
    End Sub

    Private Sub EditarLineasSalidaBodega_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            e.SuppressKeyPress = True
            modo_agregar = True
            dgvLineas.Focus()
        End If
    End Sub

    Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click
        Close()
    End Sub

    Private Sub txtCantidad_TextChanged(sender As Object, e As EventArgs) Handles txtCantidad.TextChanged
        ' An emptied quantity box goes back to 1.
        If txtCantidad.TextLength = 0 Then
            txtCantidad.set_numero(1)
        End If
    End Sub

    ''' <summary>
    ''' The combos share one binding, so a change in either one recomputes the available quantity.
    ''' </summary>
    Private Sub cbbCodigo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbCodigo.SelectedIndexChanged
        calcular_disponibles()
    End Sub

    Private Sub cbbNombre_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbNombre.SelectedIndexChanged
        calcular_disponibles()
    End Sub

    ''' <summary>
    ''' e.Handled lets an earlier handler stop this one. F3 reuses the product search window while
    ''' se_puede_abrir allows it, or else makes a new one, and its result arrives through
    ''' seleccion_producto. F7 opens the company picker unless Empresa.unica, and Alt+C closes the
    ''' form.
    ''' </summary>
    Protected Overrides Sub Form_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.Handled Then Return
        If e.KeyCode = Keys.F3 Then
            If Not Utilidades.se_puede_abrir(f_busqueda) Then
                f_busqueda = New BusquedaProductos(True, True, False, 0)
            End If
            f_busqueda.Show()
            f_busqueda.Focus()
            e.Handled = True
            e.SuppressKeyPress = True
        ElseIf e.KeyCode = Keys.Escape Then
            e.SuppressKeyPress = True
            modo_agregar = True
            dgvLineas.Focus()
        ElseIf e.KeyCode = Keys.F7 Then
            If Empresa.unica() Then Return
            If Not Utilidades.se_puede_abrir(f_empresa) Then
                f_empresa = New EmpresaActual
            End If
            f_empresa.Show()
            f_empresa.Focus()
            e.Handled = True
            e.SuppressKeyPress = True
        ElseIf e.KeyCode = Keys.C AndAlso e.Alt Then
            Me.Close()
        End If

        ' Enter saves from anywhere on the form except the grid, because KeyPreview routes keys here first.
        If e.KeyCode = Keys.Enter AndAlso Not dgvLineas.ContainsFocus Then
            e.Handled = True
            btnGuardar.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' Setting SelectedValue moves both combos to the product, which also fires
    ''' calcular_disponibles.
    ''' </summary>
    Private Sub seleccion_producto(id As Object) Handles f_busqueda.seleccionado
        cbbCodigo.SelectedValue = id
    End Sub
End Class
End Namespace
