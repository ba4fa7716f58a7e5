' Shows the supply items (insumos) linked to one product in a grid and lets the user add, edit and
' delete them. The grid is filled from Producto.insumos, and both selection combos from
' Producto.lista_insumos. The modo_agregar flag decides whether the save button inserts a new
' InsumoProducto or updates the selected one. Enter or double-click on a row loads it for editing,
' and leaving the row, Escape, deleting or finishing an update switches back to add mode. Each
' change reloads the grid and raises Actualizado, closing raises Cerrado, and F3 opens a product
' search whose choice sets the code combo.
Namespace Gui
Public Class EditarInsumosProducto
    Public Event Cerrado()
    Public Event Actualizado()
    Private WithEvents f_busqueda As BusquedaProductos

    Public Sub New(ByVal producto As Producto)
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Me.Text = "Insumos " & producto.codigo & " " & producto.nombre
        Me.Size = New Size(765, 560)
        ' Columns are created before any binding, so the DataPropertyName mapping is ready when
        ' cargar_lineas assigns the table. Later code reads cells by the names "id", "codigo" and
        ' "nombre" given here.
        crear_columnas()
        cargar_cbbs(producto.id)
        ' The field must be set before cargar_lineas, which reads it. cargar_cbbs receives the id
        ' as an argument instead.
        id_producto = producto.id
        cargar_lineas()
        txtCantidad.Numero = 1
        Dim p As New ParametroGeneral
        ' Only the combo that matches the configured standard field stays in the tab order. The
        ' other combo can still be clicked.
        If p.campo_estandar_agregar_productos = "código" Then
            cbbNombre.TabStop = False
        Else
            cbbCodigo.TabStop = False
        End If
        ' The permission is read once, when the form opens. It disables the save button here, and
        ' the Delete and Enter keys check it again.
        permitidoEditar = Permiso.permitido(Tarea.Tareas.EditarFichaProducto)
        btnGuardar.Enabled = permitidoEditar
        Me.Icon = My.Resources.inventario
        ' This goes through the property so that the label and the button caption start out in add
        ' mode.
        modo_agregar = True
    End Sub
    ''' <summary>
    ''' Setting this property also updates the UI. In add mode the "editing" label is hidden and the
    ''' button reads "Agregar"; in edit mode the label shows and the button reads "Guardar".
    ''' </summary>
    Private Property modo_agregar As Boolean
        Get
            Return Me._modo_agregar
        End Get
        Set(value As Boolean)
            Me._modo_agregar = value
            If value Then
                Me.lblEditando.Visible = False
                Me.btnGuardar.Text = "Agregar"
            Else
                Me.lblEditando.Visible = True
                Me.btnGuardar.Text = "Guardar"
            End If
        End Set
    End Property
    Private id_producto As Integer
    ''' <summary>
    ''' While this is False, RowLeave leaves the mode unchanged. Its default is False, so row
    ''' changes are ignored until editar_linea has run once.
    ''' </summary>
    Private registrar_rowleave As Boolean
    ''' <summary>
    ''' Six columns are built. id, ajuste and id_producto are hidden, and Código and Nombre share
    ''' the spare width in a 40:70 ratio.
    ''' </summary>
    Private Sub crear_columnas()
        With dgvLineas
            .Columns.AddRange(New DataGridViewColumn() {
                              New DataGridViewTextBoxColumn(),
                              New DataGridViewTextBoxColumn(),
                              New DataGridViewTextBoxColumn(),
                              New DataGridViewTextBoxColumn(),
                              New DataGridViewTextBoxColumn(),
                              New DataGridViewTextBoxColumn()
                              })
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
            .Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .Columns(2).FillWeight = 40
            .Columns(3).DataPropertyName = "nombre"
            .Columns(3).HeaderText = "Nombre"
            .Columns(3).Name = "nombre"
            .Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .Columns(3).FillWeight = 70
            .Columns(4).DataPropertyName = "ajuste"
            .Columns(4).Visible = False
            .Columns(5).DataPropertyName = "id_producto"
            .Columns(5).Visible = False
        End With
    End Sub
    ''' <summary>
    ''' Both combos are bound to the same DataTable instance, so they share one binding position.
    ''' Picking a code selects the matching name, and picking a name selects the matching code.
    ''' </summary>
    Private Sub cargar_cbbs(ByVal id_producto As Integer)
        Dim tabla As DataTable = Producto.lista_insumos(id_producto)
        With cbbCodigo
            .DataSource = tabla
            .DisplayMember = "codigo"
            .ValueMember = "id"
        End With
        With cbbNombre
            .DataSource = tabla
            .DisplayMember = "nombre"
            .ValueMember = "id"
        End With
    End Sub
    Private Sub cargar_lineas()
        dgvLineas.DataSource = Producto.insumos(id_producto)
    End Sub
    Private Sub editar_linea()
        If Me.dgvLineas.SelectedRows.Count = 0 Then Exit Sub
        modo_agregar = False
        ' Only the first selected row is edited. The quantity is reloaded from the stored record,
        ' while code and name come from the grid cells.
        Dim row As DataGridViewRow = Me.dgvLineas.SelectedRows(0)
        Dim linea As New InsumoProducto(row.Cells("id").Value)
        Me.cbbCodigo.Text = row.Cells("codigo").Value
        Me.cbbNombre.Text = row.Cells("nombre").Value
        Me.txtCantidad.Numero = linea.cantidad
        registrar_rowleave = False
        ' Moving focus forward from btnGuardar, with wrap-around, lands on the first tab stop in
        ' pnlTop. The flag is cleared around this step so that any RowLeave raised by the move
        ' does not drop back to add mode.
        Me.pnlTop.SelectNextControl(Me.btnGuardar, True, True, True, True)
        registrar_rowleave = True
    End Sub
    Private Function agregar_linea() As Boolean
        ' Integer.MinValue is passed as the id for a record not yet stored. The id read after
        ' insert is used to find the new row in the reloaded grid.
        Dim linea As New InsumoProducto(Integer.MinValue)
        With linea
            .producto = id_producto
            .cantidad = txtCantidad.Numero
            ' The insumo id is taken from the code combo alone. Because the two combos share a
            ' position, a choice made by name is also picked up here.
            .insumo = cbbCodigo.SelectedValue
            .insert()
            cargar_lineas()
            seleccionar_linea(.id)
        End With
        txtCantidad.Focus()
        txtCantidad.SelectAll()
        Return True
    End Function
    Private Function modificar_linea() As Boolean
        Dim linea As New InsumoProducto(dgvLineas.SelectedRows(0).Cells("id").Value)
        With linea
            .cantidad = txtCantidad.Numero
            .insumo = cbbCodigo.SelectedValue
            .update()
            cargar_lineas()
            seleccionar_linea(.id)
        End With
        ' After an update, both combos go back to the first item and the form returns to add mode.
        cbbCodigo.SelectedIndex = 0
        cbbNombre.SelectedIndex = 0
        modo_agregar = True
        dgvLineas.Focus()
        Return True
    End Function
    ''' <summary>
    ''' The search scans the rows in order and stops at the first id that matches; if none matches,
    ''' nothing is selected. The current cell is set to the visible codigo cell, because a hidden
    ''' cell cannot become the current cell.
    ''' </summary>
    Private Sub seleccionar_linea(ByVal id As Integer)
        For Each r As DataGridViewRow In dgvLineas.Rows
            If CInt(r.Cells("id").Value) = id Then
                r.Selected = True
                Me.dgvLineas.CurrentCell = r.Cells("codigo")
                Exit For
            End If
        Next
    End Sub

    Private Sub eliminar_lineas()
        ' The confirmation is asked before the permission check. Answering No leaves everything
        ' unchanged.
        If DialogResult.No = MessageBox.Show(String.Format(My.Resources.Resources.DeseaEliminarVarios, "las líneas seleccionadas") _
                                             , Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then Exit Sub
        If Not permitidoEditar Then
            MessageBox.Show("No tiene permiso para editar la ficha del producto." _
                            , My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            Exit Sub
        End If
        ' Each line is deleted on its own. If one fails, its error is shown and the loop moves on
        ' to the remaining lines before the grid is reloaded.
        For Each r As DataGridViewRow In dgvLineas.SelectedRows
            Dim l As New InsumoProducto(r.Cells("id").Value)
            Try
                l.delete()
            Catch ex As Exception
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End Try
        Next
        cargar_lineas()
        modo_agregar = True
        RaiseEvent Actualizado()
    End Sub
    Private Sub cbbCodigo_Validating(sender As Object, e As ComponentModel.CancelEventArgs) Handles cbbCodigo.Validating
        ' An empty text clears the selection. If no list item ends up selected, validation is
        ' cancelled, focus stays in the combo and its list opens.
        If String.IsNullOrEmpty(Me.cbbCodigo.Text) Then
            Me.cbbCodigo.SelectedIndex = -1
        End If
        If Me.cbbCodigo.SelectedIndex > -1 Then Exit Sub
        e.Cancel = True
        MessageBox.Show("Por favor seleccione un elemento de la lista", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Me.cbbCodigo.DroppedDown = True
    End Sub
    Private Sub cbbNombre_Validating(sender As Object, e As ComponentModel.CancelEventArgs) Handles cbbNombre.Validating
        ' Works the same way as the code combo's check, applied to the name combo.
        If String.IsNullOrEmpty(Me.cbbNombre.Text) Then
            Me.cbbNombre.SelectedIndex = -1
        End If
        If Me.cbbNombre.SelectedIndex > -1 Then Exit Sub
        e.Cancel = True
        MessageBox.Show("Por favor seleccione un elemento de la lista", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Me.cbbNombre.DroppedDown = True
    End Sub
    Private _modo_agregar As Boolean
    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        If modo_agregar Then
            If Not agregar_linea() Then Exit Sub
        Else
            If Not modificar_linea() Then Exit Sub
        End If
        ' After a successful add or update, the form resets for the next entry: first code,
        ' quantity 1 with its text selected. Then Actualizado tells listeners that the data
        ' changed.
        Me.cbbCodigo.SelectedIndex = 0
        txtCantidad.Numero = 1
        txtCantidad.Focus()
        txtCantidad.SelectAll()
        RaiseEvent Actualizado()
    End Sub
    Private Sub EditarInsumosProducto_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        RaiseEvent Cerrado()
    End Sub
    Private Sub dgvLineas_KeyDown(sender As Object, e As KeyEventArgs) Handles dgvLineas.KeyDown
        ' With nothing selected, both keys are ignored. SuppressKeyPress stops the grid from
        ' handling the key itself; for Enter, that handling would move to the next row.
        If Me.dgvLineas.SelectedRows.Count = 0 Then Exit Sub
        Select Case e.KeyCode
            Case Keys.Delete
                If Not permitidoEditar Then
                    MessageBox.Show("No tiene permiso para editar la ficha del producto." _
                           , My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                    Exit Sub
                End If
                e.SuppressKeyPress = True
                eliminar_lineas()
            Case Keys.Enter
                If Not permitidoEditar Then
                    MessageBox.Show("No tiene permiso para editar la ficha del producto." _
                           , My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                    Exit Sub
                End If
                e.SuppressKeyPress = True
                editar_linea()
        End Select
    End Sub
    Private Sub dgvLineas_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvLineas.CellDoubleClick
        editar_linea()
    End Sub
    Private Sub dgvLineas_RowLeave(sender As Object, e As DataGridViewCellEventArgs) Handles dgvLineas.RowLeave
        If Not registrar_rowleave Then Exit Sub
        modo_agregar = True
    End Sub

    Private Sub EditarInsumosProducto_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Then
            e.SuppressKeyPress = True
            modo_agregar = True
            dgvLineas.Focus()
        ElseIf e.KeyCode = Keys.F3 Then
            ' An existing search window is reused when Utilidades.se_puede_abrir allows it.
            ' Otherwise a new one is created, and its seleccionado event is then handled through
            ' WithEvents.
            If Not Utilidades.se_puede_abrir(f_busqueda) Then f_busqueda = New BusquedaProductos(True, False, False, 0)
            f_busqueda.Show()
            f_busqueda.Focus()
        End If
    End Sub
    Private permitidoEditar As Boolean
    Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub
    Private Sub txtCantidad_TextChanged(sender As Object, e As EventArgs) Handles txtCantidad.TextChanged
        ' An emptied quantity box is refilled with 1 right away.
        If txtCantidad.TextLength = 0 Then txtCantidad.Numero = 1
    End Sub

    Private Sub seleccion_producto(ByVal id) Handles f_busqueda.seleccionado
        ' The search returns an id, which is matched against the combo's ValueMember, the id
        ' column. Through the shared binding, the name combo follows.
        Me.cbbCodigo.SelectedValue = id
    End Sub
End Class
End Namespace
