' A form for viewing and editing the lines of one inventory adjustment. A grid lists the
' adjustment's lines, and a top panel with a code combo, a name combo and a quantity box either
' adds a new line or rewrites the selected one. The modo_agregar property switches between adding
' and editing, and its setter also relabels the save button. Saving first checks stock, then
' inserts or updates the line, reloads the grid and combos, and raises Actualizado. Closing raises
' Cerrado. Enter, double-click, Delete, Escape and RowLeave move the form between the two modes.
Namespace Gui
Public Class EditarLineasAjuste
    Public Event Cerrado()
    Public Event Actualizado()

    Private m_ajuste As Ajuste
    ''' <summary>
    ''' While False, dgvLineas_RowLeave leaves the mode alone; editar_linea clears it only while
    ''' pushing focus out of the grid, so the edit mode it just set survives.
    ''' </summary>
    Private registrar_rowleave As Boolean

    Public Sub New(ByVal ajuste As Ajuste)
        ' Llamada necesaria para el Diseñador.
        InitializeComponent()

        Text = "Detalle Ajuste No." & ajuste.id
        Size = New Size(765, 560)

        crear_columnas()
        cargar_cbbs()
        ' m_ajuste must be set before cargar_lineas, which reads m_ajuste.id; the columns are
        ' created first so the bound table maps onto them by DataPropertyName.
        m_ajuste = ajuste
        cargar_lineas()

        txtCantidad.numero = 1

        Dim p As New ParametroGeneral
        requerido_existencias = p.requerir_existencias_al_vender
        usarLector = p.usar_lector
        ' Only the field chosen in the general parameters keeps its tab stop. With a scanner, both
        ' combos take tab and quantity is skipped, which matches where setFocus puts the cursor.
        If p.campo_estandar_agregar_productos = "código" Then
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
        ' Assigned through the property so the button reads "Agregar" and the editing label is
        ' hidden from the start.
        modo_agregar = True
    End Sub

    Private Sub crear_columnas()
        With dgvLineas
            ' The Name values "id", "codigo" and "nombre" are how other methods read cells by
            ' name; the ajuste and id_producto columns are bound but hidden and unnamed.
            .Columns.AddRange(New DataGridViewColumn() {
                              New DataGridViewTextBoxColumn(),
                              New DataGridViewTextBoxColumn(),
                              New DataGridViewTextBoxColumn(),
                              New DataGridViewTextBoxColumn(),
                              New DataGridViewTextBoxColumn(),
                              New DataGridViewTextBoxColumn()})

            With .Columns(0) 'id
                .DataPropertyName = "id"
                .Visible = False
                .Name = "id"
            End With

            With .Columns(1) 'cantidad
                .DataPropertyName = "cantidad"
                .HeaderText = "Cantidad"
                .Name = "cantidad"
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Width = 60
            End With

            With .Columns(2) 'codigo
                .DataPropertyName = "codigo"
                .HeaderText = "Código"
                .Name = "codigo"
                .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
                .FillWeight = 40
            End With

            With .Columns(3) 'nombre
                .DataPropertyName = "nombre"
                .HeaderText = "Nombre"
                .Name = "nombre"
                .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
                .FillWeight = 70
            End With

            With .Columns(4) 'ajuste
                .DataPropertyName = "ajuste"
                .Visible = False
            End With

            With .Columns(5) 'id_producto
                .DataPropertyName = "id_producto"
                .Visible = False
            End With
        End With
    End Sub

    Private Sub cargar_cbbs()
        ' Both combos bind the same DataTable, so under the form's BindingContext they share one
        ' position: picking a code also selects its name, and the reverse.
        Dim Lista As DataTable = Producto.listaDocumentosInventario(True)

        With cbbCodigo
            .DisplayMember = "codigo"
            .ValueMember = "id"
            .DataSource = Lista

            'autocompletar
            Dim AutoComplete(Lista.Rows.Count() - 1) As String
            For i As Integer = 0 To Lista.Rows.Count() - 1
                AutoComplete(i) = Lista.Rows(i)("codigo").ToString
            Next
            .AutoCompleteCustomSource.AddRange(AutoComplete)
        End With

        With cbbNombre
            .DisplayMember = "nombre"
            .ValueMember = "id"
            .DataSource = Lista

            'autocompletar
            Dim AutoComplete(Lista.Rows.Count() - 1) As String
            For i As Integer = 0 To Lista.Rows.Count() - 1
                AutoComplete(i) = Lista.Rows(i)("nombre").ToString
            Next
            .AutoCompleteCustomSource.AddRange(AutoComplete)
        End With
    End Sub

    Private Sub cargar_lineas()
        ' Rebinding replaces the grid's rows and drops the selection, which is why inserts and
        ' updates call seleccionar_linea afterwards.
        dgvLineas.DataSource = Ajuste.lineas(m_ajuste.id)
    End Sub

    ''' <summary>
    ''' With a scanner the next step is scanning a code; otherwise the user types the quantity
    ''' first.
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
    ''' Code and name come from the grid cells, but the quantity is read from a LineaAjuste loaded
    ''' by the row's id. SelectNextControl wraps past btnGuardar to the first control in pnlTop's
    ''' tab order.
    ''' </summary>
    Private Sub editar_linea()
        If dgvLineas.SelectedRows.Count = 0 Then Exit Sub
        modo_agregar = False 'por ser no se esta llamando al evento property changed

        Dim fila As DataGridViewRow = dgvLineas.SelectedRows(0)
        Dim linea As New LineaAjuste(fila.Cells("id").Value)

        cbbCodigo.Text = fila.Cells("codigo").Value
        cbbNombre.Text = fila.Cells("nombre").Value
        txtCantidad.numero = linea.cantidad

        registrar_rowleave = False
        pnlTop.SelectNextControl(btnGuardar, True, True, True, True)
        registrar_rowleave = True
    End Sub

    Private Function agregar_linea() As Boolean
        ' Integer.MinValue is passed for a line not yet stored; the id read after insert is used
        ' to reselect the new row.
        Dim linea As New LineaAjuste(Integer.MinValue)
        linea.ajuste = m_ajuste.id
        linea.cantidad = txtCantidad.Numero
        linea.producto = cbbCodigo.SelectedValue

        Try
            linea.insert()
            cargar_lineas()
            seleccionar_linea(linea.id)
        Catch ex As MesCerradoException
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        End Try

        setFocus()
        Return True
    End Function

    Private Function modificar_linea() As Boolean
        ' Always edits the first selected row, the one editar_linea loaded into the panel.
        Dim linea As New LineaAjuste(dgvLineas.SelectedRows(0).Cells("id").Value)
        Dim producto As New Producto(cbbCodigo.SelectedValue)
        With linea
            .cantidad = txtCantidad.Numero
            .producto = producto.id

            Try
                .update()

                cargar_lineas()
                seleccionar_linea(.id)
            Catch ex As MesCerradoException
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End Try
        End With

        ' Resets the panel and returns to add mode; btnGuardar_Click then resets the code combo
        ' and quantity again.
        cbbCodigo.SelectedIndex = 0
        cbbNombre.SelectedIndex = 0

        modo_agregar = True
        dgvLineas.Focus()

        Return True
    End Function

    ''' <summary>
    ''' Linear scan over the rebound rows. CurrentCell goes to the codigo cell because the id column
    ''' is hidden and a hidden cell cannot become current.
    ''' </summary>
    Private Sub seleccionar_linea(ByVal id As Integer)
        For Each fila As DataGridViewRow In dgvLineas.Rows
            If CInt(fila.Cells("id").Value) = id Then
                fila.Selected = True
                dgvLineas.CurrentCell = fila.Cells("codigo")
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Each selected row is deleted on its own. A closed month exits at that row, keeping earlier
    ''' deletions but skipping the reload and Actualizado. Any other error is shown, and the loop
    ''' goes on to the next row.
    ''' </summary>
    Private Sub eliminar_lineas()
        Dim confirmar As DialogResult = MessageBox.Show(String.Format(My.Resources.DeseaEliminarVarios, "las líneas seleccionadas"), _
        Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question)

        If confirmar = Windows.Forms.DialogResult.No Then Exit Sub

        For Each fila As DataGridViewRow In dgvLineas.SelectedRows
            Dim linea As New LineaAjuste(fila.Cells("id").Value)

            Try
                linea.delete()
            Catch ex As MesCerradoException
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            Catch ex As Exception
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End Try
        Next

        cargar_lineas()
        cargar_cbbs()
        modo_agregar = True
        RaiseEvent Actualizado()
    End Sub

    ''' <summary>
    ''' No check is made when the adjustment's reason has a positive saldo or the product does not
    ''' carry inventory.
    ''' </summary>
    Private Function chequear_existencias_suficientes(ByVal producto As Producto) As Boolean
        If m_ajuste.ref_motivo.saldo > 0 Then Return True
        If Not producto.lleva_inventario Then Return True

        Dim existencias_disponibles As Decimal = 0
        existencias_disponibles = producto.disponibleActual(bodega:=m_ajuste.bodega)

        ' When editing and the product is unchanged, the line's stored quantity is added back,
        ' since saving replaces it. Example: 5 available, line holds 3, new quantity 7 gives 5 + 3
        ' = 8, so it passes. If the product was changed, nothing is added back.
        If Not modo_agregar Then
            Dim linea_seleccionada As New LineaAjuste(dgvLineas.SelectedRows(0).Cells("id").Value)
            If producto.id = linea_seleccionada.producto Then 'se aumenta el stock, porque al guardar se actualiza y se le suman este.No olvidar
                existencias_disponibles += linea_seleccionada.cantidad
            End If
        End If

        ' A shortfall only blocks saving when requerido_existencias is set.
        If txtCantidad.Numero > existencias_disponibles AndAlso requerido_existencias Then
            MessageBox.Show(String.Format("No hay existencias suficientes, el disponible es de {0}.", existencias_disponibles), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            setFocus()
            Return False
        Else
            Return True
        End If
    End Function

    Private Sub cbbCodigo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles cbbCodigo.Validating
        ' Cancelling keeps focus in the combo until a listed item is chosen, so a blank or
        ' unmatched text can never reach btnGuardar_Click.
        If String.IsNullOrEmpty(cbbCodigo.Text) Then cbbCodigo.SelectedIndex = -1 'para el autocomplete, con el autocompletesource no selecciona el item
        If cbbCodigo.SelectedIndex <= -1 Then
            e.Cancel = True
            MessageBox.Show("Por favor seleccione un elemento de la lista", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            cbbCodigo.DroppedDown = True
        End If
    End Sub

    Private Sub cbbNombre_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles cbbNombre.Validating
        If String.IsNullOrEmpty(cbbNombre.Text) Then cbbNombre.SelectedIndex = -1 'para el autocomplete, con el autocompletesource no selecciona el item
        If cbbNombre.SelectedIndex <= -1 Then
            e.Cancel = True
            MessageBox.Show("Por favor seleccione un elemento de la lista", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            cbbNombre.DroppedDown = True
        End If
    End Sub

    Private Sub btnGuardar_Click(sender As System.Object, e As System.EventArgs) Handles btnGuardar.Click
        ' The code combo's value stands for both combos because of their shared binding.
        Dim producto As New Producto(cbbCodigo.SelectedValue)

        If chequear_existencias_suficientes(producto) Then
            If modo_agregar Then
                If agregar_linea() = False Then Exit Sub
            Else
                If modificar_linea() = False Then Exit Sub
            End If

            ' The combos are reloaded after every save, and the panel returns to the first product
            ' with quantity 1.
            cargar_cbbs()
            cbbCodigo.SelectedIndex = 0
            txtCantidad.numero = 1

            setFocus()
            RaiseEvent Actualizado()
        End If
    End Sub

    Private Sub EditarLineasAjuste_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        RaiseEvent Cerrado()
    End Sub

    Private Sub dgvLineas_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles dgvLineas.KeyDown
        ' Enter and Delete act only with at least one selected row; SuppressKeyPress keeps Enter
        ' from also moving the grid down a row.
        If dgvLineas.SelectedRows.Count = 0 Then Exit Sub
        Select Case e.KeyCode
            Case Keys.Enter
                e.SuppressKeyPress = True
                editar_linea()
            Case Keys.Delete
                e.SuppressKeyPress = True
                eliminar_lineas()
        End Select
    End Sub

    Private Sub dgvLineas_CellDoubleClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvLineas.CellDoubleClick
        editar_linea()
    End Sub

    ''' <summary>
    ''' Moving to another row cancels a pending edit, except during editar_linea's focus move.
    ''' </summary>
    Private Sub dgvLineas_RowLeave(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvLineas.RowLeave
        If registrar_rowleave Then
            modo_agregar = True
        End If
    End Sub

    ''' <summary>
    ''' F3 reuses the search form while se_puede_abrir allows, otherwise it builds a new one. Its
    ''' selection arrives in seleccion_producto. F7 does nothing when Empresa.unica.
    ''' </summary>
    Protected Overrides Sub Form_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If Not e.Handled Then
            Select Case e.KeyCode
                Case Keys.F3
                    If Not se_puede_abrir(f_busqueda) Then f_busqueda = New BusquedaProductos(True, False, False, 0)
                    f_busqueda.Show()
                    f_busqueda.Focus()
                    e.Handled = True
                    e.SuppressKeyPress = True

                ' Escape abandons an edit without saving and returns focus to the grid.
                Case Keys.Escape
                    e.SuppressKeyPress = True 'para los cbbs

                    modo_agregar = True
                    dgvLineas.Focus()

                Case Keys.F7 'Empresa Actual
                    If Empresa.unica Then Exit Sub
                    If Not se_puede_abrir(f_empresa) Then f_empresa = New EmpresaActual
                    f_empresa.Show()
                    f_empresa.Focus()
                    e.Handled = True
                    e.SuppressKeyPress = True

                Case Keys.C
                    If e.Alt Then Me.Close()

            End Select

            ' Any Enter not already handled acts as pressing the save button, whether adding or
            ' editing.
            If e.KeyCode = Keys.Enter Then
                e.Handled = True
                Me.btnGuardar.PerformClick()
            End If
        End If
    End Sub

    Private Sub btnCerrar_Click(sender As System.Object, e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    Private Sub txtCantidad_TextChanged(sender As Object, e As System.EventArgs) Handles txtCantidad.TextChanged
        ' An emptied quantity box snaps back to 1, so the quantity is never blank.
        If txtCantidad.TextLength = 0 Then txtCantidad.numero = 1
    End Sub

    ''' <summary>
    ''' Always assign through this property, not _modo_agregar, so the button text and editing label
    ''' stay in step with the mode.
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

    Private Sub seleccion_producto(ByVal id) Handles f_busqueda.seleccionado
        ' Setting the code combo's value also moves the name combo through the shared binding.
        cbbCodigo.SelectedValue = id
    End Sub

    ''' <summary>
    ''' Both flags are read once from ParametroGeneral in the constructor.
    ''' </summary>
    Dim requerido_existencias As Boolean
    Dim usarLector As Boolean
    Dim _modo_agregar As Boolean
End Class
End Namespace
