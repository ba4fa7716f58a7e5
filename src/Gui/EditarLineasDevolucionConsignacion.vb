' Shows the lines of one consignment return in a grid and lets the user add, edit and delete them.
' The product is picked through a code combo and a name combo bound to one shared view, and the
' quantity comes from txtCantidad. The modo_agregar flag decides whether the save button inserts a
' new line or updates the selected one. Double-click or Enter on a row switches to edit mode,
' while Escape, leaving a row, saving an edit or deleting switch back to add mode. After every
' change the grid is reloaded and the affected row is reselected by id, and listeners learn of it
' through Actualizado.
Namespace Gui
Public Class EditarLineasDevolucionConsignacion
    Private m_devolucion As DevolucionConsignacion
    ''' <summary>
    ''' Starts False, so RowLeave changes nothing until editar_linea has run once. editar_linea sets
    ''' it False while moving focus off the grid so that leaving the row does not undo the edit mode
    ''' it just entered.
    ''' </summary>
    Private registrar_rowleave As Boolean

    Public Event Cerrado()
    Public Event Actualizado()
    Private inicializado As Boolean
    Private mesCerrado As Boolean
    Private devolucionImpresa As Boolean
    ''' <summary>
    ''' When set, focus goes back to the code combo after each action and the quantity box leaves
    ''' the tab order.
    ''' </summary>
    Private usarLector As Boolean

    Sub New(devolucion As DevolucionConsignacion, mesCerrado As Boolean, devolucionImpresa As Boolean)

        InitializeComponent()
        Text = "Detalle " & devolucion.ToString(False)
        Me.mesCerrado = mesCerrado
        Me.devolucionImpresa = devolucionImpresa

        Size = New Size(765, 560)

        m_devolucion = devolucion
        ' The columns are created before the lines are bound. Binding first would let the grid,
        ' with AutoGenerateColumns still at its default, build its own columns.
        cargar_cbbs()
        crear_columnas()
        cargar_lineas()
        txtCantidad.numero = 1

        With New ParametroGeneral
            usarLector = .usar_lector
            ' Only the configured combo keeps its tab stop. The reader mode below restores both
            ' and skips the quantity box instead.
            If .campo_estandar_agregar_productos = "código" Then
                cbbNombre.TabStop = False
            Else
                cbbCodigo.TabStop = False
            End If
        End With

        If usarLector Then
            cbbCodigo.TabStop = True
            cbbNombre.TabStop = True
            txtCantidad.TabStop = False
        End If

        Me.Icon = My.Resources.inventario
        ' Set through the property so the label and the button text match add mode.
        modo_agregar = True
        Me.inicializado = True

    End Sub

    Private _modo_agregar As Boolean
    ''' <summary>
    ''' The setter keeps the UI in step. True hides lblEditando and labels the button "Agregar", and
    ''' False shows it and labels the button "Guardar". Assign this property, not the backing field.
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
    ''' Other methods read cells by the names "id", "codigo" and "nombre" and by index 0 for the id,
    ''' so these names and this order must stay. The id, devolucion and id_producto columns are
    ''' hidden.
    ''' </summary>
    Private Sub crear_columnas()
        With dgvLineas
            .AutoGenerateColumns = False
            .Columns.AddRange(
                        New DataGridViewTextBoxColumn,
                        New DataGridViewTextBoxColumn,
                        New DataGridViewTextBoxColumn,
                        New DataGridViewTextBoxColumn,
                        New DataGridViewTextBoxColumn,
                        New DataGridViewTextBoxColumn)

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
            ' Code and name share the width left over in a 40:70 ratio.
            .Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .Columns(2).FillWeight = 40

            .Columns(3).DataPropertyName = "nombre"
            .Columns(3).HeaderText = "Nombre"
            .Columns(3).Name = "nombre"
            .Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .Columns(3).FillWeight = 70

            .Columns(4).DataPropertyName = "devolucion"
            .Columns(4).Name = "devolucion"
            .Columns(4).Visible = False

            .Columns(5).DataPropertyName = "id_producto"
            .Columns(5).Name = "id_producto"
            .Columns(5).Visible = False
        End With

    End Sub

    ''' <summary>
    ''' Both combos get the same DataView, so they share one binding position. Picking a code
    ''' selects its name and the reverse. Every call here uses the default para_editar of False.
    ''' </summary>
    Private Sub cargar_cbbs(Optional para_editar As Boolean = False)
        Dim dt As DataTable = Nothing
        dt = Producto.listaConsignacion(para_editar)

        Dim dv As New DataView(dt)

        With cbbCodigo
            .DataSource = dv
            .DisplayMember = "codigo"
            .ValueMember = "id"
        End With

        With cbbNombre
            .DataSource = dv
            .DisplayMember = "nombre"
            .ValueMember = "id"
        End With
    End Sub

    Private Sub cargar_lineas()
        ' Rebinding drops the current selection, so callers reselect by id afterwards.
        dgvLineas.DataSource = DevolucionConsignacion.lineas(m_devolucion.id)
    End Sub

    ''' <summary>
    ''' In reader mode the code combo is selected so that the next scan replaces its text. Otherwise
    ''' the quantity is selected for typing.
    ''' </summary>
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
    ''' Takes the product id from cbbCodigo.SelectedValue and the quantity from txtCantidad, inserts
    ''' the line, then reloads and reselects it by l.id. Returns True every time.
    ''' </summary>
    Private Function agregar_linea(ByRef producto As Producto) As Boolean
        Dim l As New LineaDevolucionConsignacion()
        l.devolucion = m_devolucion.id
        l.cantidad = txtCantidad.Numero
        l.producto = cbbCodigo.SelectedValue
        l.insert()

        cargar_lineas()
        seleccionar_linea(l.id)


        l = Nothing
        setFocus()

        Return True

    End Function

    ''' <summary>
    ''' The quantity is read from the stored line via its id, while the code and name come from the
    ''' grid cells. Setting the combo Text makes them select the matching item.
    ''' </summary>
    Private Sub editar_linea()
        If dgvLineas.SelectedRows.Count = 0 Then Exit Sub

        modo_agregar = False

        Dim dr As DataGridViewRow = dgvLineas.SelectedRows.Item(0)
        Dim linea As LineaDevolucionConsignacion = New LineaDevolucionConsignacion(dr.Cells("id").Value)

        cbbCodigo.Text = dr.Cells("codigo").Value
        cbbNombre.Text = dr.Cells("nombre").Value
        txtCantidad.numero = linea.cantidad

        registrar_rowleave = False
        ' Moves to the next tab stop after btnGuardar inside pnlTop, wrapping around.
        pnlTop.SelectNextControl(btnGuardar, True, True, True, True)
        registrar_rowleave = True

        dr = Nothing
    End Sub

    ''' <summary>
    ''' Updates the first selected row with the quantity box and the product passed in by guardar.
    ''' It then reloads, reselects the line, returns to add mode and focuses the grid.
    ''' </summary>
    Private Function modificar_linea(ByRef producto As Producto) As Boolean
        Dim l As New LineaDevolucionConsignacion(dgvLineas.SelectedRows(0).Cells(0).Value)
        l.cantidad = txtCantidad.Numero
        l.producto = producto.id
        l.update()

        cargar_lineas()
        seleccionar_linea(l.id)

        l = Nothing
        modo_agregar = True
        dgvLineas.Focus()

        Return True
    End Function

    Private Function validar_linea() As Boolean
        ' Only a quantity of exactly 0 is rejected here.
        If txtCantidad.Numero = 0 Then
            MessageBox.Show(String.Format("La cantidad no puede ser 0."), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            setFocus()
            Return False
        End If
        Return True
    End Function

    Private Sub eliminar_lineas()
        If Not puede_modificar() Then Exit Sub

        If DialogResult.No = MessageBox.Show(
                    String.Format(My.Resources.DeseaEliminarVarios, "las líneas seleccionadas"),
                    Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question
                    ) Then Return

        ' Each selected row is deleted by the id in column 0. A failure on one row shows its
        ' message and the loop goes on with the next.
        For Each dr As DataGridViewRow In dgvLineas.SelectedRows
            Dim linea As New LineaDevolucionConsignacion(dr.Cells(0).Value)
            Try
                linea.delete()
            Catch ex As Exception
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            End Try
        Next

        cargar_lineas()
        ' The combos are reloaded and Actualizado is raised after the grid refresh.
        cargar_cbbs()
        modo_agregar = True
        RaiseEvent Actualizado()

    End Sub
    ''' <summary>
    ''' Scans the rows linearly. If no row has the id, the selection is left as it was. Setting
    ''' CurrentCell scrolls the grid to the row.
    ''' </summary>
    Private Sub seleccionar_linea(id As Int32)
        For Each r As DataGridViewRow In dgvLineas.Rows
            If CInt(r.Cells("id").Value) = id Then
                r.Selected = True
                dgvLineas.CurrentCell = r.Cells("codigo")
                Return
            End If
        Next
    End Sub

    ''' <summary>
    ''' False, after saying why, when the month is closed or the return was printed.
    ''' </summary>
    Private Function puede_modificar() As Boolean
        If mesCerrado Then
            MessageBox.Show("No puede continuar porque el mes está cerrado.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If

        If devolucionImpresa Then
            MessageBox.Show("No puede continuar porque la devolución ya fue impresa.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Checks run in this order: quantity, then the closed month or printed return, then stock.
    ''' Only after all pass is the line inserted or updated, depending on modo_agregar.
    ''' </summary>
    Private Sub guardar()
        If Not validar_linea() Then Exit Sub

        If Not puede_modificar() Then Exit Sub

        Dim producto As New Producto(cbbCodigo.SelectedValue)
        If New ParametroGeneral().requerir_existencias_al_vender Then

            Dim total_disponible As Decimal = 0D
            ' The stock available for this product in the return's warehouse.
            total_disponible = producto(m_devolucion.bodega)

            If Not modo_agregar Then
                Dim linea As New LineaDevolucionConsignacion(dgvLineas.SelectedRows(0).Cells("id").Value)
                ' When editing a line without changing its product, its current quantity is added
                ' back. For example, with 5 available and 3 on the line, a new quantity of 8
                ' passes (5+3) and 9 is rejected. A changed product gets no add-back.
                If producto.id = linea.producto Then total_disponible += linea.cantidad
            End If

            If txtCantidad.Numero > total_disponible Then
                MessageBox.Show(String.Format("No hay existencias suficientes, el disponible es de {0}.", total_disponible), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                setfoCus()
                Exit Sub
            End If
        End If

        If modo_agregar Then
            agregar_linea(producto)
        Else
            modificar_linea(producto)
        End If
    End Sub

    ''' <summary>
    ''' Cancelling Validating keeps focus in the combo until its text matches a list item. Empty
    ''' text is forced to no selection so that it fails too, and the list drops down to choose from.
    ''' </summary>
    Private Sub cbbCodigo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles cbbCodigo.Validating
        If String.IsNullOrEmpty(cbbCodigo.Text) Then cbbCodigo.SelectedIndex = -1

        If cbbCodigo.SelectedIndex <= -1 Then
            e.Cancel = True
            MessageBox.Show("Por favor seleccione un elemento de la lista", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            cbbCodigo.DroppedDown = True
        End If
    End Sub

    Private Sub cbbNombre_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles cbbNombre.Validating
        If String.IsNullOrEmpty(cbbNombre.Text) Then cbbNombre.SelectedIndex = -1

        If cbbNombre.SelectedIndex <= -1 Then
            e.Cancel = True
            MessageBox.Show("Por favor seleccione un elemento de la lista", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            cbbNombre.DroppedDown = True
        End If
    End Sub

    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        Me.guardar()
        ' Raised after every click, whether or not guardar saved anything.
        RaiseEvent Actualizado()
    End Sub

    Private Sub EditarLineas_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        RaiseEvent Cerrado()
    End Sub

    Protected Overrides Sub Form_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F3
                ' A new search form is created only when Se_puede_abrir returns False. Its
                ' seleccionado event is handled by seleccion_producto.
                If Not Se_puede_abrir(f_busqueda) Then f_busqueda = New BusquedaProductos(True, False, True, 0)
                f_busqueda.Show()
                f_busqueda.Focus()
            Case Keys.F7
                ' The company form is skipped when Empresa.unica is set.
                If Empresa.unica Then Return
                If Not Se_puede_abrir(f_empresa) Then f_empresa = New EmpresaActual
                f_empresa.Show()
                f_empresa.Focus()
            Case Keys.C
                If e.Alt Then Me.Close()
        End Select
    End Sub

    Private Sub dgvLineas_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvLineas.CellDoubleClick
        editar_linea()
    End Sub

    Private Sub dgvLineas_KeyDown(sender As Object, e As KeyEventArgs) Handles dgvLineas.KeyDown
        If dgvLineas.SelectedRows.Count = 0 Then Exit Sub
        Select Case e.KeyCode
            Case Keys.Enter
                ' Suppressing the key stops the grid's own Enter handling, which would move to the
                ' next row.
                e.SuppressKeyPress = True
                editar_linea()
            Case Keys.Delete
                e.SuppressKeyPress = True
                eliminar_lineas()
        End Select
    End Sub

    Private Sub dgvLineas_RowLeave(sender As Object, e As DataGridViewCellEventArgs) Handles dgvLineas.RowLeave
        ' Any row change after the first edit ends edit mode.
        If Not registrar_rowleave Then Exit Sub
        modo_agregar = True
    End Sub

    Private Sub EditarLineasDevolucionConsignacion_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Escape abandons an edit: the form goes back to add mode and focus goes to the grid.
        If e.KeyCode = Keys.Escape Then
            e.SuppressKeyPress = True
            modo_agregar = True
            dgvLineas.Focus()
        End If
    End Sub

    Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    Private Sub txtCantidad_TextChanged(sender As Object, e As EventArgs) Handles txtCantidad.TextChanged
        ' Clearing the box puts back 1, so the quantity is never left empty.
        If txtCantidad.TextLength = 0 Then
            txtCantidad.numero = 1
        End If
    End Sub

    Private Sub seleccion_producto(id As Object) Handles f_busqueda.seleccionado
        ' Because the combos share one view, the name combo follows this code selection.
        cbbCodigo.SelectedValue = id
    End Sub

End Class
End Namespace
