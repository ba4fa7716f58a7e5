' Shows a product's conversions (a name and a quantity it contains) in a grid and lets the user
' add, edit or delete them. Adding and editing share the same text boxes: the modo_agregar
' property switches between the two and relabels the save button, and Enter or a double-click
' loads the selected row into the boxes. Each save or delete reloads the grid from the data layer
' and raises Actualizado, and closing the form raises Cerrado. Editing needs the
' EditarFichaProducto permission, and on a branch (es_sucursal) the save button and the grid's
' Enter and Delete keys are disabled.
Imports DORSANIA.Dal

Namespace Gui
Public Class EditarConversionesProducto
    Private id_producto As Integer
    ''' <summary>
    ''' When False, RowLeave leaves the mode alone. editar_linea clears it while it moves focus out
    ''' of the grid, so the edit it just started survives.
    ''' </summary>
    Private registrar_rowleave As Boolean

    Public Event Cerrado()
    Public Event Actualizado()

    Private permitidoEditar As Boolean

    Public Sub New(producto As Producto)
        MyBase.New()
        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        Me.Text = "Conversiones " & producto.codigo & " " & producto.nombre
        Me.Size = New Size(495, 480)
        id_producto = producto.id
        txtCantidad.Numero = 1

        ' The permission is read once here, and every later check uses this cached value.
        permitidoEditar = Permiso.permitido(Tarea.Tareas.EditarFichaProducto)

        btnGuardar.Enabled = permitidoEditar

        Icon = My.Resources.inventario
        modo_agregar = True

        ' On a branch the save button stays disabled even if the user has permission.
        If (New ParametroGeneral).es_sucursal Then
            btnGuardar.Enabled = False
        End If
    End Sub

    Private Sub EditarConversionesProducto_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        crear_columnas()
        cargar_lineas()
    End Sub

    Private _modo_agregar As Boolean
    ''' <summary>
    ''' True hides lblEditando and shows "Agregar". False shows the label and "Guardar".
    ''' btnGuardar_Click reads this value to choose between insert and update.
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
    ''' AutoGenerateColumns is off, so the columns are built by hand. The names "id" and "nombre"
    ''' are the keys other methods use to look up cells.
    ''' </summary>
    Private Sub crear_columnas()
        With dgvLineas
            .AutoGenerateColumns = False

            .Columns.AddRange(New DataGridViewColumn() {
                              New DataGridViewTextBoxColumn(),
                              New DataGridViewTextBoxColumn(),
                              New DataGridViewTextBoxColumn(),
                              New DataGridViewTextBoxColumn()})
            .Columns(0).DataPropertyName = "id"
            .Columns(0).Visible = False
            .Columns(0).Name = "id"

            .Columns(1).DataPropertyName = "nombre"
            .Columns(1).HeaderText = "Nombre"
            .Columns(1).Name = "nombre"
            .Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

            .Columns(2).DataPropertyName = "cantidad"
            .Columns(2).HeaderText = "Contiene"
            .Columns(2).Name = "cantidad"
            .Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(2).Width = 100

            .Columns(3).DataPropertyName = "id_producto"
            .Columns(3).Visible = False
        End With
    End Sub

    Private Sub cargar_lineas()
        ' Rebinding replaces every row and drops the selection, so callers restore it with
        ' seleccionar_linea.
        dgvLineas.DataSource = Producto.conversiones(id_producto)
    End Sub

    Private Sub editar_linea()
        ' The count is used as a Boolean, so any nonzero count enters.
        If dgvLineas.SelectedRows.Count Then
            modo_agregar = False

            With dgvLineas.SelectedRows(0)
                ' The quantity is reloaded from the data layer by id, while the name is taken from
                ' the grid cell.
                Dim cp = New ConversionProducto(.Cells("id").Value)

                txtNombre.Text = .Cells("nombre").Value
                txtCantidad.Numero = cp.cantidad

                ' Focus moves to the control after btnGuardar in pnlTop's tab order. That move
                ' fires RowLeave, which would reset add mode, so the flag suppresses it for this
                ' one step.
                registrar_rowleave = False
                pnlTop.SelectNextControl(btnGuardar, True, True, True, True)
                registrar_rowleave = True
            End With

        End If
    End Sub

    ''' <summary>
    ''' Always returns True. Failures reach btnGuardar_Click as exceptions.
    ''' </summary>
    Private Function agregar_linea() As Boolean
        Dim cp = New ConversionProducto

        cp.producto = id_producto
        cp.nombre = txtNombre.Text
        cp.cantidad = txtCantidad.Numero
        cp.insert()
        cargar_lineas()
        ' Uses cp.id after the insert to find and highlight the new row in the reloaded grid.
        seleccionar_linea(cp.id)

        ' btnGuardar_Click moves focus on to txtNombre once this returns.
        txtCantidad.Focus()
        txtCantidad.SelectAll()

        Return True
    End Function

    Private Function modificar_linea() As Boolean
        ' Reads the id from the current selection. Changing rows fires RowLeave and returns the
        ' form to add mode, so after an edit starts the selected row is normally the one
        ' editar_linea loaded.
        Dim cp = New ConversionProducto(dgvLineas.SelectedRows(0).Cells("id").Value)

        cp.cantidad = txtCantidad.Numero
        cp.nombre = txtNombre.Text
        cp.update()
        cargar_lineas()
        seleccionar_linea(cp.id)
        txtNombre.Clear()
        modo_agregar = True
        dgvLineas.Focus()
        Return True
    End Function

    Private Sub seleccionar_linea(id As Integer)
        For Each row As DataGridViewRow In dgvLineas.Rows
            ' Linear scan. If no row matches, the selection is left unchanged.
            If CInt(row.Cells("id").Value) = id Then
                row.Selected = True
                ' Setting CurrentCell to the visible name column makes this row the current one.
                dgvLineas.CurrentCell = row.Cells("nombre")
                Return
            End If
        Next
    End Sub

    ''' <summary>
    ''' The user confirms before the permission check runs. The rows are deleted one by one.
    ''' </summary>
    Private Sub eliminar_lineas()
        If vbNo = MessageBox.Show(String.Format(My.Resources.DeseaEliminarVarios, "las líneas seleccionadas"), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then Return

        If permitidoEditar = False Then
            MessageBox.Show("No tiene permiso para editar la ficha del producto.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If

        For Each row As DataGridViewRow In dgvLineas.SelectedRows
            Dim cp = New ConversionProducto(row.Cells("id").Value)

            Try
                cp.delete()
            Catch ex As Dal.Exception
                MessageBox.Show("No se puede eliminar porque aparece en compras.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit For
            End Try

        Next

        cargar_lineas()

        modo_agregar = True
        RaiseEvent Actualizado()
    End Sub

    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        ' Only an empty name is rejected. Whitespace passes, and the quantity is not checked here.
        If String.IsNullOrEmpty(txtNombre.Text) Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Nombre"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            txtNombre.Focus()
            Return
        End If


        Try
            If modo_agregar Then
                If agregar_linea() = False Then Return
            Else
                If modificar_linea() = False Then Return
            End If
        Catch ex As Dal.LlaveDuplicadaException
            MessageBox.Show("Ya existe una conversión con el nombre seleccionado.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            txtNombre.Focus()
            txtNombre.SelectAll()
            Return
        End Try

        ' Reached only after a successful save. The boxes reset to a blank name and quantity 1,
        ' and modificar_linea has already returned the form to add mode.
        txtNombre.Clear()
        txtCantidad.Numero = 1
        txtNombre.Focus()

        RaiseEvent Actualizado()
    End Sub

    Private Sub EditarConversionesProducto_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        RaiseEvent Cerrado()
    End Sub

    Private Sub dgvLineas_KeyDown(sender As Object, e As KeyEventArgs) Handles dgvLineas.KeyDown
        If dgvLineas.SelectedRows.Count = 0 Then Return
        ' On a branch, Enter and Delete in the grid do nothing.
        If (New ParametroGeneral).es_sucursal Then Return
        Select Case e.KeyCode
            Case Keys.Enter
                If permitidoEditar = False Then
                    MessageBox.Show("No tiene permiso para editar la ficha del producto.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return
                End If
                'Prevent ding sound
                e.SuppressKeyPress = True
                editar_linea()
            Case Keys.Delete
                If permitidoEditar = False Then
                    MessageBox.Show("No tiene permiso para editar la ficha del producto.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return
                End If
                'Prevent ding sound
                e.SuppressKeyPress = True
                eliminar_lineas()
        End Select

    End Sub

    Private Sub dgvLineas_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvLineas.CellDoubleClick
        editar_linea()
    End Sub

    Private Sub dgvLineas_RowLeave(sender As Object, e As DataGridViewCellEventArgs) Handles dgvLineas.RowLeave
        ' The flag stays False until the first edit, so before that, leaving a row changes
        ' nothing. After an edit has started, leaving the row abandons it by returning to add
        ' mode.
        If Not registrar_rowleave Then Return
        modo_agregar = True
    End Sub

    Private Sub EditarConversionesProducto_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        ' Escape returns to add mode and focuses the grid but keeps whatever is in the boxes.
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
        ' An emptied quantity box is set back to 1, so the box is never left blank.
        If txtCantidad.TextLength = 0 Then
            txtCantidad.Numero = 1
        End If
    End Sub
End Class
End Namespace
