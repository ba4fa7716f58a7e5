' Lets the user view and edit the lines of one inventory count in a grid. The constructor builds
' the grid columns, binds both product combos to one shared list, and loads the count's lines.
' Saving adds a line or updates the selected one, depending on `modo_agregar`. That mode is
' switched off by `editarLinea` and switched back on after an update, a deletion, Escape or
' leaving a row. Every change reloads the grid and raises `Actualizado`. Lines brought in from the
' Excel import window also trigger a reload.
Namespace Gui
Public Class EditarLineasConteo

    Private m_conteo As Conteo
    ''' <summary>
    ''' Set to False only while `editarLinea` moves focus out of the grid, so the `RowLeave` fired
    ''' by that move does not put the form back into add mode.
    ''' </summary>
    Private registrar_rowleave As Boolean

    Private WithEvents f_importar As ImportarExcelLineasConteo

    ''' <summary>
    ''' `Cerrado` is raised once the form has closed. `Actualizado` is raised after every insert,
    ''' update, delete, clear or import, so listeners can refresh.
    ''' </summary>
    Public Event Cerrado()
    Public Event Actualizado()
    Private requerido_existencias As Boolean
    Private usarLector As Boolean

    Public Sub New(conteo As Conteo)
        InitializeComponent()
        Text = "Detalle Conteo No." & conteo.numero
        Size = New Size(765, 560)

        ' Columns must exist before `cargarLineas` binds data, and `m_conteo` must be assigned
        ' first, because `cargarLineas` reads its id, warehouse and issue date.
        crear_columnas()
        cargarCbbs()
        m_conteo = conteo

        cargarLineas()

        txtCantidad.numero = 1
        ' With all bits set, negative and scale 0, this is the most negative `Decimal` value, so
        ' quantities below zero are accepted.
        txtCantidad.Minimo = New Decimal(-1, -1, -1, True, 0)

        Dim parametro As New ParametroGeneral
        requerido_existencias = parametro.requerir_existencias_al_vender
        usarLector = parametro.usar_lector
        ' Only one of the two product combos is a tab stop, chosen by the standard field
        ' parameter. In scanner mode both combos become tab stops and the quantity box is skipped.
        If parametro.campo_estandar_agregar_productos = "código" Then
            cbbNombre.TabStop = False
        Else
            cbbCodigo.TabStop = False
        End If
        If usarLector Then
            cbbCodigo.TabStop = True
            cbbNombre.TabStop = True
            txtCantidad.TabStop = False
        End If
        Icon = My.Resources.inventario
        ' Assigning through the property, rather than the field, also hides the editing label and
        ' sets the button caption.
        modo_agregar = True
    End Sub

    Private _modo_agregar As Boolean
    ''' <summary>
    ''' Add mode inserts a new line on save; edit mode updates the selected line. The setter keeps
    ''' the label and button text in step with the mode.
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

    Private Sub crear_columnas()
        ' Other methods reach the cells by the `Name` given here ("id", "codigo", "cantidad",
        ' ...), so renaming a column breaks them. The three fill columns share leftover width
        ' 40:70:60; for example, 340 free pixels split into 80, 140 and 120.
        With dgvLineas
            .Columns.AddRange(New DataGridViewColumn() {New DataGridViewTextBoxColumn,
                                                        New DataGridViewTextBoxColumn,
                                                        New DataGridViewTextBoxColumn,
                                                        New DataGridViewTextBoxColumn,
                                                        New DataGridViewTextBoxColumn,
                                                        New DataGridViewTextBoxColumn,
                                                        New DataGridViewTextBoxColumn,
                                                        New DataGridViewTextBoxColumn,
                                                        New DataGridViewTextBoxColumn})

            .Columns(0).DataPropertyName = "id"
            .Columns(0).Visible = False
            .Columns(0).Name = "id"
            .Columns(1).DataPropertyName = "codigo"
            .Columns(1).HeaderText = "Código"
            .Columns(1).Name = "codigo"
            .Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .Columns(1).FillWeight = 40
            .Columns(2).DataPropertyName = "nombre"
            .Columns(2).HeaderText = "Nombre"
            .Columns(2).Name = "nombre"
            .Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .Columns(2).FillWeight = 70
            .Columns(3).DataPropertyName = "observaciones"
            .Columns(3).HeaderText = "Notas"
            .Columns(3).Name = "observaciones"
            .Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .Columns(3).FillWeight = 60
            .Columns(4).DataPropertyName = "cantidad"
            .Columns(4).HeaderText = "Cantidad"
            .Columns(4).Name = "cantidad"
            .Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(4).Width = 60
            .Columns(5).DataPropertyName = "actual"
            .Columns(5).HeaderText = "Sistema"
            .Columns(5).Name = "actual"
            .Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(5).Width = 60
            .Columns(6).DataPropertyName = "diferencia"
            .Columns(6).HeaderText = "Diferencia"
            .Columns(6).Name = "diferencia"
            .Columns(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(6).Width = 60
            .Columns(7).DataPropertyName = "conteo"
            .Columns(7).Visible = False

            .Columns(8).DataPropertyName = "id_producto"
            .Columns(8).Visible = False

        End With
    End Sub

    Private Sub cargarCbbs()
        ' One `BindingSource` serves both combos, so they share a current position: choosing a
        ' code also shows that product's name, and the reverse.
        Dim bs_cbbs As New BindingSource
        bs_cbbs.DataSource = Producto.listaDocumentosInventario(False)

        With cbbCodigo
            .DataSource = bs_cbbs
            .DisplayMember = "codigo"
            .ValueMember = "id"
        End With

        With cbbNombre
            .DataSource = bs_cbbs
            .DisplayMember = "nombre"
            .ValueMember = "id"
        End With
    End Sub

    Private Sub cargarLineas()
        dgvLineas.DataSource = Conteo.lineas(m_conteo.id, m_conteo.bodega, m_conteo.fecha_emision)
    End Sub

    ''' <summary>
    ''' In scanner mode the code combo gets focus with its text selected, so the next scan replaces
    ''' it. Otherwise the quantity box is readied for typing.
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
    ''' Copies the first selected row into the input controls and switches to edit mode. It does
    ''' nothing when no row is selected.
    ''' </summary>
    Private Sub editarLinea()
        If dgvLineas.SelectedRows.Count = 0 Then
            Return
        End If
        modo_agregar = False
        With dgvLineas.SelectedRows(0)
            Dim linea As New LineaConteo(.Cells(0).Value)
            cbbCodigo.Text = .Cells("codigo").Value
            cbbNombre.Text = .Cells("nombre").Value
            txtCantidad.numero = .Cells("cantidad").Value
            txtObservaciones.Text = nz_string(.Cells("observaciones").Value)
            ' Moving focus to the next control after the save button leaves the grid row. Without
            ' this flag, `RowLeave` would switch straight back to add mode.
            registrar_rowleave = False
            pnlTop.SelectNextControl(btnGuardar, True, True, True, True)
            registrar_rowleave = True
        End With
    End Sub

    Private Function agregarLinea() As Boolean
        ' The new line starts from `Integer.MinValue` rather than a grid id. After `insert`,
        ' `seleccionarLinea` finds the row by the id the object then holds.
        Dim nuevo As New LineaConteo(Integer.MinValue)
        With nuevo
            .idRelacion = m_conteo.id
            .cantidad = txtCantidad.Numero
            .producto = cbbCodigo.SelectedValue
            .observaciones = txtObservaciones.Text.Trim
            .insert()
            cargarLineas()
            seleccionarLinea(.id)
        End With

        ' Both this function and `modificarLinea` return True on every path. A failure reaches the
        ' caller only as an exception.
        setFocus()
        Return True
    End Function

    Private Function modificarLinea() As Boolean
        ' Assumes a selected row. Edit mode is entered only through `editarLinea`, which requires
        ' one.
        Dim actual As New LineaConteo(dgvLineas.SelectedRows(0).Cells("id").Value)
        Dim editado As New Producto(cbbCodigo.SelectedValue)
        With actual
            .cantidad = txtCantidad.Numero
            .producto = editado.id
            .observaciones = txtObservaciones.Text.Trim
            .update()
            cargarLineas()
            seleccionarLinea(.id)
        End With
        ' Resets the product combos and returns to add mode. The caller then resets them again,
        ' sets the quantity to 1 and moves focus with `setFocus`.
        cbbCodigo.SelectedIndex = 0
        cbbNombre.SelectedIndex = 0
        modo_agregar = True
        dgvLineas.Focus()
        Return True
    End Function

    ''' <summary>
    ''' Scans the rows linearly and stops at the first id match. If no row matches, the selection is
    ''' left unchanged.
    ''' </summary>
    Private Sub seleccionarLinea(id As Integer)
        For Each fila As DataGridViewRow In dgvLineas.Rows
            If fila.Cells("id").Value = id Then
                fila.Selected = True
                ' The current cell is set on the visible code column because the id column is
                ' hidden and cannot be current. Setting it also scrolls the row into view.
                dgvLineas.CurrentCell = fila.Cells("codigo")
                Return
            End If
        Next
    End Sub

    Private Sub eliminarLineas()
        If DialogResult.No = MessageBox.Show(String.Format(My.Resources.DeseaEliminarVarios, "las líneas seleccionadas"), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then
            Return
        End If
        ' An error on one row is shown and the loop continues. The grid and combos are reloaded
        ' once, after all rows have been tried.
        For Each fila As DataGridViewRow In dgvLineas.SelectedRows
            Dim linea As New LineaConteo(fila.Cells("id").Value)
            Try
                linea.delete()
            Catch y As ImpresoException
                MessageBox.Show(y.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Catch ex As Exception
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End Try

        Next
        cargarLineas()
        cargarCbbs()
        modo_agregar = True
        RaiseEvent Actualizado()
    End Sub

    Private Sub cbbCodigo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles cbbCodigo.Validating
        ' Clearing the text forces index -1, so an empty or unmatched entry cancels validation.
        ' Focus stays in the combo and its list opens.
        If String.IsNullOrEmpty(cbbCodigo.Text) Then cbbCodigo.SelectedIndex = -1
        If cbbCodigo.SelectedIndex <= -1 Then
            e.Cancel = True
            MessageBox.Show("Por favor seleccione un elemento de la lista", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            cbbCodigo.DroppedDown = True
        End If
    End Sub

    Private Sub cbbNombre_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles cbbNombre.Validating
        If String.IsNullOrEmpty(cbbNombre.Text) Then cbbNombre.SelectedIndex = -1
        If cbbNombre.SelectedIndex <= -1 Then
            e.Cancel = True
            MessageBox.Show("Por favor seleccione un elemento de la lista", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            cbbNombre.DroppedDown = True
        End If
    End Sub

    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        ' An `ImpresoException` shows its message and returns before the fields are reset, so the
        ' user's input stays in place for correction. Other exceptions are not caught here.
        Dim productoSeleccionado As New Producto(cbbCodigo.SelectedValue)

        Try
            If modo_agregar Then
                If Not agregarLinea() Then Return
            Else
                If Not modificarLinea() Then Return
            End If

        Catch y As ImpresoException
            MessageBox.Show(y.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return
        End Try

        ' The product list is reloaded after each save. The form then returns to code index 0,
        ' quantity 1 and the start-of-entry focus.
        cargarCbbs()
        cbbCodigo.SelectedIndex = 0
        txtCantidad.numero = 1
        setFocus()
        RaiseEvent Actualizado()
    End Sub

    Private Sub EditarLineasConteo_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        cerrar_si_se_puede(f_importar)
        RaiseEvent Cerrado()
    End Sub

    Private Sub dgvLineas_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles dgvLineas.KeyDown
        ' Enter and Delete act only when at least one row is selected.
        If dgvLineas.SelectedRows.Count = 0 Then Return

        Select Case e.KeyCode
            Case Keys.Enter
                e.SuppressKeyPress = True
                editarLinea()

            Case Keys.Delete
                e.SuppressKeyPress = True
                eliminarLineas()

        End Select


    End Sub

    Private Sub dgvLineas_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvLineas.CellDoubleClick
        editarLinea()
    End Sub

    ''' <summary>
    ''' Leaving a row drops any pending edit by returning to add mode, except during the focus move
    ''' inside `editarLinea`.
    ''' </summary>
    Private Sub dgvLineas_RowLeave(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvLineas.RowLeave
        If registrar_rowleave Then
            modo_agregar = True
        End If
    End Sub

    Private Sub EditarLineasConteo_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            e.SuppressKeyPress = True
            modo_agregar = True
            dgvLineas.Focus()
        End If
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Close()
    End Sub

    Private Sub txtCantidad_TextChanged(sender As Object, e As EventArgs) Handles txtCantidad.TextChanged
        ' An emptied quantity box falls back to 1, so a save never reads a blank quantity.
        If txtCantidad.TextLength = 0 Then txtCantidad.numero = 1
    End Sub

    Protected Overrides Sub Form_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Skips keys already handled by another `KeyDown` handler.
        If e.Handled Then Return

        If e.KeyCode = Keys.F3 Then
            'abrir busqueda
            If Not se_puede_abrir(f_busqueda) Then f_busqueda = New BusquedaProductos(True, False, False, 0)
            f_busqueda.Show()
            f_busqueda.Focus()
            e.Handled = True
            e.SuppressKeyPress = True

        ElseIf e.KeyCode = Keys.Escape Then
            e.SuppressKeyPress = True
            modo_agregar = True
            dgvLineas.Focus()

        ElseIf e.KeyCode = Keys.F7 Then
            ' F7 opens the company window only when `Empresa.unica` is false.
            If Not Empresa.unica Then
                If Not se_puede_abrir(f_empresa) Then f_empresa = New EmpresaActual
                f_empresa.Show()
                f_empresa.Focus()
                e.Handled = True
                e.SuppressKeyPress = True
            End If

        ElseIf e.KeyCode = Keys.C AndAlso e.Alt Then
            ' Alt+C returns right after closing, so it never reaches the Enter check below.
            Close()
            Return
        End If

        ' Enter is outside the chain above, so any Enter that reaches here presses the save
        ' button.
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            btnGuardar.PerformClick()
        End If
    End Sub

    Private Sub btnImportar_Click(sender As Object, e As EventArgs) Handles btnImportar.Click
        If Not se_puede_abrir(f_importar) Then f_importar = New ImportarExcelLineasConteo(m_conteo)
        ' Set on every open, so imported quantities accept the same negative range as manual
        ' entry.
        f_importar.minimoCantidad = New Decimal(-1, -1, -1, True, 0)
        f_importar.Show()
    End Sub

    Private Sub btnBorrarTodo_Click(sender As Object, e As EventArgs) Handles btnBorrarTodo.Click
        If DialogResult.No = MessageBox.Show("¿Desea eliminar TODAS las líneas?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then
            Return
        End If

        ' Every line is cleared in one call on the count, not row by row as in `eliminarLineas`.
        m_conteo.limpiarLineas()
        cargarLineas()
        modo_agregar = True
        RaiseEvent Actualizado()
    End Sub

    Private Sub seleccion_producto(id As Object) Handles f_busqueda.seleccionado
        ' Setting the code combo's value moves the shared binding position, so the name combo
        ' follows.
        cbbCodigo.SelectedValue = id
    End Sub

    Private Sub actualizarImportado() Handles f_importar.Actualizado
        cargarLineas()
        RaiseEvent Actualizado()
    End Sub
End Class
End Namespace
