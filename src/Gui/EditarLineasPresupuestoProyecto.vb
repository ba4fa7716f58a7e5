' A form for editing the budget lines of one project. It has a grid of the saved lines, an entry
' panel that adds or edits one line, and a totals panel whose percentage and price fields are
' written straight to the project. Load builds the grid columns, binds the lines and totals, fills
' the heading combo and only then sets inicializado, so the combo handlers stay idle during setup.
' Picking a heading loads a catalog that is cached per heading type and binds the code and name
' combos to it; picking an item fills the cost while in add mode. Save goes to guardar_abierto
' (free-text line) or guardar_normal (catalog line) depending on modo_abierto, and modo_agregar
' decides between insert and update.
Imports System.ComponentModel

Namespace Gui
Public Class EditarLineasPresupuestoProyecto
    Implements IFormHijo

#Region "Propiedades"
    ''' <summary>
    ''' Stays False until Load has finished, so SelectedIndexChanged events raised while the combos
    ''' are first bound do not run cargar_detalle or actualizar_costo early;
    ''' chkAbierto_CheckedChanged also branches on it.
    ''' </summary>
    Private inicializado As Boolean
    ''' <summary>
    ''' Cleared by editar_linea while it moves focus, so the RowLeave this causes does not set
    ''' modo_agregar to True, which would reset the quantity it just loaded to 1.
    ''' </summary>
    Private registrar_rowleave As Boolean
    Public Event Cerrado()
    Public Event Actualizado()
    Private m_proyecto As Proyecto
    ''' <summary>
    ''' True means Save inserts a new line; False means Save updates the grid's selected line.
    ''' Setting it to True also puts the quantity back to 1, so any code that returns to add mode
    ''' discards a typed quantity.
    ''' </summary>
    Private Property modo_agregar As Boolean
        Get
            Return _modo_agregar
        End Get
        Set(value As Boolean)
            _modo_agregar = value
            If _modo_agregar Then
                lblEditando.Visible = False
                btnGuardar.Text = "Agregar"
                txtCantidad.Numero = 1
            Else
                lblEditando.Visible = True
                btnGuardar.Text = "Guardar"
            End If
        End Set
    End Property
    Dim _modo_agregar As Boolean

    ''' <summary>
    ''' Open mode takes a typed description instead of a catalog item. The setter swaps the visible
    ''' controls through cambiar_modo; chkAbierto is what drives it.
    ''' </summary>
    Private Property modo_abierto As Boolean
        Get
            Return _modo_abierto
        End Get
        Set(value As Boolean)
            _modo_abierto = value
            cambiar_modo()
        End Set
    End Property
    Private _modo_abierto As Boolean
#End Region

#Region "IFormHijo"
    Public Property id As Integer Implements IFormHijo.id
    Private Event HijoActualizado As IFormHijo.ActualizadoEventHandler Implements IFormHijo.Actualizado
    ''' <summary>
    ''' Raises the IFormHijo update event carrying this form's own id, so the listening parent can
    ''' tell which child changed.
    ''' </summary>
    Protected Sub OnActualizado(Optional ByVal id As Object = Nothing)
        RaiseEvent HijoActualizado(Me.id)
    End Sub

    Public Sub cerrar() Implements IFormHijo.cerrar
        Close()
    End Sub
#End Region

    ''' <summary>
    ''' The project passed in is kept and changed in place by the totals handlers, which call update
    ''' on it. The utility field is capped before Load puts the project's value into it.
    ''' </summary>
    Public Sub New(proyecto As Proyecto)
        InitializeComponent()
        Me.Size = New Size(1000, 580)
        m_proyecto = proyecto
        textUtilidad.Maximo = 0.99D
    End Sub

#Region "Load"
    Private Sub EditarLineasPresupuestoProyecto_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Text = "Presupuesto Proyecto " + m_proyecto.nombre_completo

        txtFinal.Formato = Constantes.FMoneda
        txtFinal.Numero = m_proyecto.precio_presupuesto
        ' A stored price of Decimal.MinValue is shown as 0, and 0 is the value actualizar_totales
        ' and the report treat as no final price.
        If txtFinal.Numero = Decimal.MinValue Then
            txtFinal.Numero = 0
        End If
        txtCosto.Formato = Constantes.FMoneda
        txtSubtotalCosto.Formato = Constantes.FMoneda

        textIVA.Valor = m_proyecto.iva_presupuesto
        textISR.Valor = m_proyecto.isr_presupuesto
        textComision.Valor = m_proyecto.comision_presupuesto
        textFijos.Valor = m_proyecto.fijos_presupuesto
        textUtilidad.Valor = m_proyecto.utilidad_presupuesto

        ' With auto-generation off, the grid shows only the columns made by crear_columnas, so
        ' they must exist before cargar_lineas binds the data.
        dgvLineas.AutoGenerateColumns = False
        crear_columnas()
        cargar_lineas()
        cargar_cbbs()
        calcular_subtotal()
        txtCantidad.Numero = 1
        modo_agregar = True
        inicializado = True
    End Sub

    ''' <summary>
    ''' Each column binds by DataPropertyName to a field of the table from Proyecto.lineas. Only
    ''' "id", "nombre" and "costo" are given names, because editar_linea, seleccionar_linea and the
    ''' delete path look cells up by those names.
    ''' </summary>
    Private Sub crear_columnas()
        With dgvLineas
            .Columns.AddRange(New DataGridViewTextBoxColumn(),
                             New DataGridViewTextBoxColumn(),
                             New DataGridViewTextBoxColumn(),
                             New DataGridViewTextBoxColumn(),
                             New DataGridViewTextBoxColumn(),
                             New DataGridViewTextBoxColumn(),
                             New DataGridViewTextBoxColumn())
            .Columns(0).DataPropertyName = "id"
            .Columns(0).Name = "id"
            .Columns(0).Visible = False
            .Columns(1).DataPropertyName = "fecha"
            .Columns(1).HeaderText = "Fecha"
            .Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(1).DefaultCellStyle.Format = "dd/MM/yyyy"
            .Columns(1).Width = 60
            .Columns(2).DataPropertyName = "rubro"
            .Columns(2).HeaderText = "Rubro"
            .Columns(2).Width = 120
            .Columns(3).DataPropertyName = "cantidad"
            .Columns(3).HeaderText = "Cantidad"
            .Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(3).Width = 60
            .Columns(4).DataPropertyName = "nombre"
            .Columns(4).HeaderText = "Nombre"
            .Columns(4).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .Columns(4).Name = "nombre"
            .Columns(5).DataPropertyName = "costo"
            .Columns(5).Name = "costo"
            .Columns(5).HeaderText = "Costo"
            .Columns(5).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(5).DefaultCellStyle.Format = Constantes.FMoneda
            .Columns(5).Width = 90
            .Columns(6).DataPropertyName = "subtotal_costo"
            .Columns(6).HeaderText = "Subtotal"
            .Columns(6).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(6).DefaultCellStyle.Format = Constantes.FMoneda
            .Columns(6).Width = 90
        End With
    End Sub

#End Region

#Region "Funciones"
    ''' <summary>
    ''' Example: quantity 3 and cost 5.155 give 15.465, and banker's rounding turns that into 15.46,
    ''' because 6 is the even neighbour.
    ''' </summary>
    Private Sub calcular_subtotal()
        txtSubtotalCosto.Numero = Decimal.Round(txtCantidad.Numero * txtCosto.Numero, 2, MidpointRounding.ToEven)
    End Sub

    ''' <summary>
    ''' Catalogs cached per heading type. Each is loaded on first use of its type and then reused
    ''' for the life of the form, including by cargar_cbbs after every save.
    ''' </summary>
    Dim listaManoDeObra As DataTable = Nothing
    Dim listaMateriales As DataTable = Nothing
    Dim listaGastos As DataTable = Nothing

    ''' <summary>
    ''' Reads the type of the heading now selected and returns its catalog, loading it on first use.
    ''' GASTOS and IMPUESTOS share one list; any other type returns Nothing.
    ''' </summary>
    Private Function listaRubro() As DataTable
        Dim rubro As New RubroProyecto(cbbRubro.SelectedValue)
        Select Case rubro.tipo
            Case "MANO DE OBRA"
                If IsNothing(listaManoDeObra) Then
                    listaManoDeObra = CategoriaServicio.lista_presupuesto
                End If
                Return listaManoDeObra
            Case "MATERIALES"
                If IsNothing(listaMateriales) Then
                    listaMateriales = Producto.listaDocumentosInventario(False)
                End If
                Return listaMateriales
            Case "GASTOS", "IMPUESTOS"
                If IsNothing(listaGastos) Then
                    listaGastos = Egreso.lista_todas()
                End If
                Return listaGastos
            Case Else
                Return Nothing
        End Select

    End Function



    ''' <summary>
    ''' Rebinds the entry combos for a heading. Code and name are bound to the same DataView, so
    ''' they share one position: choosing a code moves the name and the reverse. The controls are
    ''' re-enabled first and disabled again below if there is nothing to pick.
    ''' </summary>
    Private Sub cargar_detalle(rubro As Object, lista As DataTable)
        cbbCodigo.Enabled = True
        cbbNombre.Enabled = True
        btnGuardar.Enabled = True
        Dim detalle As New RubroProyecto(rubro)
        ' Assigned only in the three Select cases below.
        Dim filtrada As DataView = Nothing

        Select Case detalle.tipo
            Case "MANO DE OBRA"
                filtrada = New DataView(lista)
                cbbCodigo.DataSource = filtrada
                cbbCodigo.ValueMember = "id"
                cbbCodigo.DisplayMember = "codigo"
                cbbNombre.DataSource = filtrada
                cbbNombre.ValueMember = "id"
                cbbNombre.DisplayMember = "nombre"
            Case "MATERIALES"
                filtrada = New DataView(lista)
                cbbCodigo.DataSource = filtrada
                cbbCodigo.ValueMember = "id"
                cbbCodigo.DisplayMember = "codigo"
                cbbNombre.DataSource = filtrada
                cbbNombre.ValueMember = "id"
                cbbNombre.DisplayMember = "nombre"
            Case "GASTOS", "IMPUESTOS"
                filtrada = New DataView(lista)
                ' Expense-type headings use only the code combo, which shows the name. The name
                ' combo is unbound so it does not keep the previous heading's list.
                cbbNombre.DataSource = Nothing
                cbbCodigo.DataSource = filtrada
                cbbCodigo.ValueMember = "id"
                cbbCodigo.DisplayMember = "nombre"
        End Select
        ' An empty catalog blocks entry unless open mode is on, because an open-mode line needs no
        ' catalog item.
        If filtrada.Count = 0 AndAlso Not chkAbierto.Checked Then
            cbbCodigo.DataSource = Nothing
            cbbCodigo.Enabled = False
            cbbNombre.DataSource = Nothing
            cbbNombre.Enabled = False
            btnGuardar.Enabled = False
        End If
        ' Going to -1 first makes the move to 0 a real change even when index 0 was already
        ' selected, so SelectedIndexChanged fires. The explicit cost and subtotal calls below
        ' cover the time before inicializado is set.
        cbbCodigo.SelectedIndex = -1
        If cbbCodigo.Items.Count > 0 Then
            cbbCodigo.SelectedIndex = 0
        End If
        actualizar_costo()
        calcular_subtotal()
    End Sub

    ''' <summary>
    ''' DisplayMember and ValueMember are set before DataSource so the first bind already uses them.
    ''' The first heading is selected and its detail is loaded directly, since the change handler
    ''' does nothing until Load ends. Because each normal save calls this, the heading returns to
    ''' the first one after every save.
    ''' </summary>
    Private Sub cargar_cbbs()
        Dim rubros As New DataView(Proyecto.lista_rubros)
        With cbbRubro
            .DisplayMember = "nombre"
            .ValueMember = "id"
            .DataSource = rubros
            .SelectedIndex = 0
        End With
        cargar_detalle(cbbRubro.SelectedValue, listaRubro())
    End Sub

    ''' <summary>
    ''' Rebinds the grid to fresh data from the database; totals are then recalculated from the
    ''' project, not summed from the grid.
    ''' </summary>
    Private Sub cargar_lineas()
        dgvLineas.DataSource = Proyecto.lineas(m_proyecto.id)
        actualizar_totales()
    End Sub

    ''' <summary>
    ''' Fills every total label from one DatosPresupuesto that cargarDatos computes from the
    ''' project; nothing is summed here.
    ''' </summary>
    Private Sub actualizar_totales()
        Dim datos As Proyecto.DatosPresupuesto = Nothing
        datos.cargarDatos(m_proyecto)
        'decimal sin iva
        Dim precioMinimo = datos.precioMinimo
        Dim precio = precioMinimo
        If txtFinal.Numero > 0 Then
            precio = txtFinal.Numero
        End If
        labelPrecio.Text = precioMinimo.ToString(Constantes.FMoneda)
        ' Total cost shown is direct plus indirect costs.
        labelCostos.Text = (datos.directos + datos.indirectos).ToString(Constantes.FMoneda)

        labelMano.Text = datos.manoDeObra.ToString(Constantes.FMoneda)
        labelMateriales.Text = datos.materiales.ToString(Constantes.FMoneda)
        labelGastos.Text = datos.gastos.ToString(Constantes.FMoneda)
        labelDirecto.Text = datos.directos.ToString(Constantes.FMoneda)

        labelIVA.Text = datos.montoIVA.ToString(Constantes.FMoneda)
        labelISR.Text = datos.montoISR.ToString(Constantes.FMoneda)
        labelFijos.Text = datos.fijos.ToString(Constantes.FMoneda)
        labelComision.Text = datos.comision.ToString(Constantes.FMoneda)

        labelIndirecto.Text = datos.indirectos.ToString(Constantes.FMoneda)
        labelUtilidad.Text = datos.neta.ToString(Constantes.FMoneda)
        labelBase.Text = datos.bruta.ToString(Constantes.FMoneda)
        labelMargenNeto.Text = datos.margen.ToString(Constantes.FPorcentaje(3))

    End Sub

    ''' <summary>
    ''' Works only in add mode, so an edited line keeps its stored cost. The cost is first set to 0.
    ''' It is then read from the "costo" field of the bound view's row at the combo's index, but not
    ''' for GASTOS or IMPUESTOS, which the user types, and not when no item is chosen: CInt of
    ''' Nothing is 0.
    ''' </summary>
    Private Sub actualizar_costo()
        If modo_agregar Then
            txtCosto.Numero = 0
            If New RubroProyecto(cbbRubro.SelectedValue).tipo <> "GASTOS" AndAlso New RubroProyecto(cbbRubro.SelectedValue).tipo <> "IMPUESTOS" AndAlso CInt(cbbCodigo.SelectedValue) <> 0 Then
                txtCosto.Numero = Utilidades.nz_decimal(DirectCast(cbbCodigo.DataSource, DataView).Item(cbbCodigo.SelectedIndex).Item("costo"))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Loads the first selected line into the entry panel. chkAbierto is set first because changing
    ''' it switches back to add mode, which resets the quantity and clears the description; fields
    ''' filled after it are not overwritten.
    ''' </summary>
    Private Sub editar_linea()
        If dgvLineas.SelectedRows.Count = 0 Then Exit Sub
        With dgvLineas.SelectedRows(0)
            Dim linea As New LineaPresupuestoProyecto(.Cells("id").Value)
            chkAbierto.Checked = linea.codigo_abierto
            txtCantidad.Numero = linea.cantidad
            ' A changed heading fires SelectedIndexChanged, which reloads its catalog. The catalog
            ' branch also calls cargar_detalle directly, so the combos are rebound even when the
            ' heading stayed the same.
            cbbRubro.SelectedValue = linea.rubro
            If modo_abierto Then
                txtDescripcion.Text = linea.descripcion
            Else
                cbbRubro.SelectedValue = linea.rubro
                cargar_detalle(linea.rubro, listaRubro())
                cbbCodigo.SelectedValue = linea.codigo
                Dim sel As New RubroProyecto(linea.rubro)
                ' Expense lines keep their text as a description, so it goes into the name box;
                ' other types select the item by its code.
                If sel.tipo = "GASTOS" Then
                    cbbNombre.Text = linea.descripcion
                Else
                    cbbNombre.SelectedValue = linea.codigo
                End If
            End If

            txtFecha.Fecha = linea.fecha
            ' Set after the combo selections because those refill the cost from the catalog while
            ' still in add mode; this puts back the stored cost.
            txtCosto.Numero = linea.costo
            calcular_subtotal()
            ' RowLeave is muted only while focus moves, then restored for normal row changes.
            registrar_rowleave = False
            pnlTop.SelectNextControl(btnGuardar, True, True, True, True)
            registrar_rowleave = True

        End With
        txtFecha.Focus()
        txtCantidad.SelectAll()
        ' Switched to edit mode last so that no earlier step in this method resets it to add mode.
        modo_agregar = False
        RaiseEvent Actualizado()
    End Sub

    ''' <summary>
    ''' Saves a free-text line; an empty description is refused before anything is written.
    ''' </summary>
    Private Sub guardar_abierto()
        If String.IsNullOrEmpty(txtDescripcion.Text) Then
            MessageBox.Show("Por favor ingrese un nombre.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            txtDescripcion.Focus()
            Exit Sub
        End If
        If modo_agregar Then
            ' The new line is built with Integer.MinValue rather than an existing id, filled from
            ' the panel and inserted, then reselected in the reloaded grid by linea.id.
            Dim linea As New LineaPresupuestoProyecto(Integer.MinValue)
            With linea
                .proyecto = m_proyecto.id
                .cantidad = txtCantidad.Numero
                .descripcion = txtDescripcion.Text
                .fecha = txtFecha.Fecha
                .asignar_segun_rubro(cbbRubro.SelectedValue, txtCosto.Numero)
                Try
                    .insert()
                    cargar_lineas()
                    seleccionar_linea(linea.id)
                Catch ex As ProyectoCerradoException
                    MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End Try
            End With

        Else
            ' Edit mode assumes editar_linea left a row selected in the grid.
            Dim linea As New LineaPresupuestoProyecto(dgvLineas.SelectedRows(0).Cells("id").Value)
            With linea
                .cantidad = txtCantidad.Numero
                .descripcion = txtDescripcion.Text
                .asignar_segun_rubro(cbbRubro.SelectedValue, txtCosto.Numero)
                .fecha = txtFecha.Fecha
                Try
                    .update()
                    cargar_lineas()
                    seleccionar_linea(linea.id)
                Catch ex As ProyectoCerradoException
                    MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End Try
            End With
            calcular_subtotal()
            modo_agregar = True
            dgvLineas.Focus()
        End If
        ' Both branches end by notifying the parent and clearing the panel for the next entry.
        OnActualizado(id)
        txtFecha.borrar()
        txtCantidad.Numero = 1
        txtDescripcion.Clear()
        txtCosto.Numero = 0
        calcular_subtotal()
        txtFecha.Focus()
    End Sub

    ''' <summary>
    ''' Saves a catalog line. It does no checks of its own; the Validating handlers on the two
    ''' combos keep an item selected when their list has entries.
    ''' </summary>
    Private Sub guardar_normal()
        If modo_agregar Then
            Dim linea As New LineaPresupuestoProyecto(Integer.MinValue)
            With linea
                .proyecto = m_proyecto.id
                .fecha = txtFecha.Fecha
                .cantidad = txtCantidad.Numero
                .asignar_segun_rubro(cbbRubro.SelectedValue, cbbCodigo.SelectedValue, txtCosto.Numero)
                ' Only GASTOS lines copy the name box text as their description.
                If New RubroProyecto(cbbRubro.SelectedValue).tipo = "GASTOS" Then
                    .descripcion = cbbNombre.Text
                End If
                Try
                    .insert()
                    cargar_lineas()
                    seleccionar_linea(linea.id)
                    ' Rebinding the combos here returns the heading to the first one.
                    cargar_cbbs()
                Catch ex As ProyectoCerradoException
                    MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End Try
            End With
            txtFecha.borrar()
            txtCantidad.Numero = 1
            txtFecha.Focus()
            txtFecha.SelectAll()
        Else
            Dim linea As New LineaPresupuestoProyecto(dgvLineas.SelectedRows(0).Cells("id").Value)
            With linea
                .fecha = txtFecha.Fecha
                .cantidad = txtCantidad.Numero
                .asignar_segun_rubro(cbbRubro.SelectedValue, cbbCodigo.SelectedValue, txtCosto.Numero)
                If New RubroProyecto(cbbRubro.SelectedValue).tipo = "GASTOS" Then
                    .descripcion = cbbNombre.Text
                End If
                Try
                    .update()
                    cargar_lineas()
                    seleccionar_linea(linea.id)
                    ' Runs while modo_agregar is still False, so the combo rebinding does not
                    ' overwrite the cost field; add mode is restored right after.
                    cargar_cbbs()
                Catch ex As ProyectoCerradoException
                    MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End Try
            End With
            modo_agregar = True
            dgvLineas.Focus()

        End If
        OnActualizado(id)
    End Sub

    ''' <summary>
    ''' The code label is reused as the caption for the description box when open mode shows it.
    ''' </summary>
    Private Sub cambiar_modo()
        lblNombre.Visible = Not modo_abierto
        txtDescripcion.Visible = modo_abierto
        cbbCodigo.Visible = Not modo_abierto
        cbbNombre.Visible = Not modo_abierto
        If modo_abierto Then
            lblCodigo.Text = "Nombre"
        Else
            lblCodigo.Text = "Código"
        End If
        txtCantidad.Focus()
        txtCantidad.SelectAll()
    End Sub

    ''' <summary>
    ''' Linear search of the grid rows. The current cell is put on the visible "nombre" column
    ''' because a DataGridView cannot make a cell of the hidden id column current. If no row
    ''' matches, the selection is left unchanged.
    ''' </summary>
    Private Sub seleccionar_linea(id As Integer)
        For Each row As DataGridViewRow In dgvLineas.Rows
            If CInt(row.Cells("id").Value) = id Then
                row.Selected = True
                dgvLineas.CurrentCell = row.Cells("nombre")
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Deletes every selected line after a Yes/No prompt. Rows are removed from the database one by
    ''' one. If the project is closed, the method stops at that row: earlier deletions stand, and
    ''' the method returns before the grid is reloaded.
    ''' </summary>
    Private Sub eliminar_lineas()
        If Windows.Forms.DialogResult.No =
            MessageBox.Show(String.Format(My.Resources.DeseaEliminarVarios, "las líneas seleccionadas"),
                            Application.ProductName,
                            MessageBoxButtons.YesNo,
                            MessageBoxIcon.Question) Then Exit Sub
        For Each row As DataGridViewRow In dgvLineas.SelectedRows
            Try
                Dim linea As New LineaPresupuestoProyecto(row.Cells("id").Value)
                linea.delete()
            Catch ex As ProyectoCerradoException
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End Try
        Next
        cargar_lineas()
        modo_agregar = True
        RaiseEvent Actualizado()
    End Sub


#End Region

#Region "Controles"
    ''' <summary>
    ''' F3 opens the product search, reusing the open window when se_puede_abrir allows. A product
    ''' picked there reaches seleccion_producto.
    ''' </summary>
    Protected Overrides Sub Form_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If Not e.Handled Then
            If e.KeyCode = Keys.F3 Then
                If Not Utilidades.se_puede_abrir(f_busqueda) Then
                    f_busqueda = New BusquedaProductos(True, False, False, 0)
                End If
                f_busqueda.Show()
                f_busqueda.Focus()
                e.Handled = True
                e.SuppressKeyPress = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Ignored until Load ends, because cargar_cbbs loads the first heading's detail itself.
    ''' </summary>
    Private Sub cbbRubro_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbRubro.SelectedIndexChanged
        If inicializado Then
            cargar_detalle(cbbRubro.SelectedValue, listaRubro())
        End If

    End Sub

    ''' <summary>
    ''' One handler for both combos, since they share a view and one selection can fire both.
    ''' </summary>
    Private Sub cbbProducto_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbCodigo.SelectedIndexChanged, cbbNombre.SelectedIndexChanged
        If inicializado Then
            actualizar_costo()
            calcular_subtotal()
        End If

    End Sub

    ''' <summary>
    ''' Clearing the text clears the selection. With items in the list, a missing or unmatched
    ''' choice keeps the focus here and opens the drop-down. An empty list lets focus leave.
    ''' </summary>
    Private Sub cbbCodigo_Validating(sender As Object, e As CancelEventArgs) Handles cbbCodigo.Validating
        If String.IsNullOrEmpty(cbbCodigo.Text) Then
            cbbCodigo.SelectedIndex = -1
        End If
        If cbbCodigo.SelectedIndex <= -1 AndAlso cbbCodigo.Items.Count <> 0 Then
            e.Cancel = True
            MessageBox.Show("Por favor seleccione un elemento de la lista", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            cbbCodigo.DroppedDown = True
        End If
    End Sub

    Private Sub cbbNombre_Validating(sender As Object, e As CancelEventArgs) Handles cbbNombre.Validating
        If String.IsNullOrEmpty(cbbNombre.Text) Then
            cbbNombre.SelectedIndex = -1
        End If
        If cbbNombre.SelectedIndex <= -1 AndAlso cbbNombre.Items.Count <> 0 Then
            e.Cancel = True
            MessageBox.Show("Por favor seleccione un elemento de la lista", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            cbbNombre.DroppedDown = True
        End If
    End Sub

    ''' <summary>
    ''' Actualizado is raised even when the save stopped on validation or on a closed project.
    ''' </summary>
    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        If modo_abierto Then
            guardar_abierto()
        Else
            guardar_normal()
        End If
        RaiseEvent Actualizado()
    End Sub


    ''' <summary>
    ''' An emptied quantity goes back to 1 before the subtotal is recalculated.
    ''' </summary>
    Private Sub txtCantidad_Validated(sender As Object, e As EventArgs) Handles txtCantidad.Validated
        If txtCantidad.TextLength = 0 Then
            txtCantidad.Numero = 1
        End If
        calcular_subtotal()
    End Sub

    Private Sub validar_montos(sender As Object, e As EventArgs) Handles txtCosto.Validated
        calcular_subtotal()
    End Sub

    ''' <summary>
    ''' The search window is closed together with this form.
    ''' </summary>
    Private Sub EditarLineasPresupuestoProyecto_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Utilidades.cerrar_si_se_puede(f_busqueda)
    End Sub

    ''' <summary>
    ''' Delete removes every selected line; Enter edits the first one. SuppressKeyPress keeps the
    ''' grid from also handling the key, such as moving down a row on Enter.
    ''' </summary>
    Private Sub dgvLineas_KeyDown(sender As Object, e As KeyEventArgs) Handles dgvLineas.KeyDown
        If dgvLineas.SelectedRows.Count = 0 Then Exit Sub
        Select Case e.KeyCode
            Case Keys.Delete
                e.SuppressKeyPress = True
                eliminar_lineas()
            Case Keys.Enter
                e.SuppressKeyPress = True
                editar_linea()
        End Select
    End Sub

    Private Sub dgvLineas_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvLineas.CellDoubleClick
        editar_linea()
    End Sub

    ''' <summary>
    ''' Leaving a row cancels an edit in progress and returns to add mode, unless editar_linea has
    ''' muted this.
    ''' </summary>
    Private Sub dgvLineas_RowLeave(sender As Object, e As DataGridViewCellEventArgs) Handles dgvLineas.RowLeave
        If registrar_rowleave Then
            modo_agregar = True
        End If
    End Sub

    ''' <summary>
    ''' Escape leaves edit mode (the quantity resets to 1) and returns to the grid; the other fields
    ''' keep their values.
    ''' </summary>
    Private Sub EditarLineasPresupuestoProyecto_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            e.SuppressKeyPress = True
            modo_agregar = True
            dgvLineas.Focus()
        End If
    End Sub

    Private Sub txtSubtotal_Validated(sender As Object, e As EventArgs)
        calcular_subtotal()
    End Sub

    ''' <summary>
    ''' Works backwards from a typed subtotal. Example: subtotal 100 with quantity 3 gives a cost of
    ''' 33.33, and the subtotal is then recalculated as 99.99.
    ''' </summary>
    Private Sub txtSubtotalCosto_Validated(sender As Object, e As EventArgs) Handles txtSubtotalCosto.Validated
        txtCosto.Numero = Decimal.Round(txtSubtotalCosto.Numero / txtCantidad.Numero, 2, MidpointRounding.ToEven)
        calcular_subtotal()
    End Sub

    Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Any change of mode also forces add mode and clears the description.
    ''' </summary>
    Private Sub chkAbierto_CheckedChanged(sender As Object, e As EventArgs) Handles chkAbierto.CheckedChanged
        modo_abierto = chkAbierto.Checked
        modo_agregar = True
        txtDescripcion.Text = String.Empty
        If inicializado Then
            ' cargar_detalle decides again whether entry is possible: a heading with an empty list
            ' can still take a free-text line in open mode, and not once open mode is left.
            cargar_detalle(cbbRubro.SelectedValue, listaRubro())
        ElseIf cbbCodigo.Items.Count > 0 Then
            cbbCodigo.SelectedIndex = 0
        End If
        calcular_subtotal()
    End Sub
#End Region

#Region "Totales"
    ''' <summary>
    ''' Each totals field writes its value to the project, saves it at once and then refreshes the
    ''' totals labels; the handlers below follow the same pattern.
    ''' </summary>
    Private Sub textISR_Validated(sender As Object, e As EventArgs) Handles textISR.Validated
        m_proyecto.isr_presupuesto = textISR.Valor
        m_proyecto.update()
        actualizar_totales()
    End Sub

    ''' <summary>
    ''' If the project refuses the value with IndexOutOfRangeException, the field reverts to the
    ''' stored value and a warning is shown; update still runs with the unchanged value.
    ''' </summary>
    Private Sub textUtilidad_Validated(sender As Object, e As EventArgs) Handles textUtilidad.Validated
        Try
            m_proyecto.utilidad_presupuesto = textUtilidad.Valor
        Catch ex As IndexOutOfRangeException
            textUtilidad.Valor = m_proyecto.utilidad_presupuesto
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        m_proyecto.update()
        actualizar_totales()
    End Sub

    Private Sub textIVA_Validated(sender As Object, e As EventArgs) Handles textIVA.Validated
        m_proyecto.iva_presupuesto = textIVA.Valor
        m_proyecto.update()
        actualizar_totales()
    End Sub

    Private Sub textFijos_Validated(sender As Object, e As EventArgs) Handles textFijos.Validated
        m_proyecto.fijos_presupuesto = textFijos.Valor
        m_proyecto.update()
        actualizar_totales()
    End Sub

    Private Sub textComision_Validated(sender As Object, e As EventArgs) Handles textComision.Validated
        m_proyecto.comision_presupuesto = textComision.Valor
        m_proyecto.update()
        actualizar_totales()
    End Sub

    ''' <summary>
    ''' A price of 0 makes the totals fall back to the minimum price.
    ''' </summary>
    Private Sub txtFinal_Validated(sender As Object, e As EventArgs) Handles txtFinal.Validated
        m_proyecto.precio_presupuesto = txtFinal.Numero
        m_proyecto.update()
        actualizar_totales()
    End Sub
#End Region

#Region "Reportes"
    ''' <summary>
    ''' When data exists, it is registered under the source name "Datos". Prepare then asks
    ''' GetReportParameter for the header values, and RenderCompleted opens the preview.
    ''' </summary>
    Private Sub btnImprimir_Click(sender As Object, e As EventArgs) Handles btnImprimir.Click
        Dim datos = Proyecto.imprimir_presupuesto(m_proyecto.id)
        If datos.Rows.Count = 0 Then
            MessageBox.Show("No se encontraron datos.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        ReportManager1.DataSources("Datos") = datos
        Presupuesto.Prepare()
    End Sub

    ''' <summary>
    ''' Computed fresh from the project. The price falls back to the minimum when no positive final
    ''' price is stored. Neto is the price minus the IVA amount: for a price of 1160 and an IVA
    ''' amount of 160, neto is 1000.
    ''' </summary>
    Private Sub Presupuesto_GetReportParameter(sender As Object, e As PerpetuumSoft.Reporting.Components.GetReportParameterEventArgs) Handles Presupuesto.GetReportParameter
        Dim datos As Proyecto.DatosPresupuesto = Nothing
        datos.cargarDatos(m_proyecto)

        e.Parameters("proyecto").Value = m_proyecto.nombre_reportes
        Dim precio As Decimal = datos.precioMinimo
        If m_proyecto.precio_presupuesto > 0 Then
            precio = m_proyecto.precio_presupuesto
        End If

        e.Parameters("precio").Value = precio
        e.Parameters("iva").Value = datos.montoIVA
        e.Parameters("neto").Value = precio - datos.montoIVA
        e.Parameters("fijos").Value = datos.fijos
        e.Parameters("porcentaje_fijos").Value = datos.porcentajeFijos
        e.Parameters("comision").Value = datos.comision
        e.Parameters("porcentaje_comision").Value = datos.porcentajeComision
        e.Parameters("isr").Value = datos.montoISR
        e.Parameters("porcentaje_isr").Value = datos.isr
        e.Parameters("resultado").Value = datos.neta
        e.Parameters("margen").Value = datos.margen
    End Sub

    ''' <summary>
    ''' Opens the preview with its Export action sent to exportar_excel. An
    ''' InvalidOperationException raised here is swallowed, and then no preview appears.
    ''' </summary>
    Private Sub Presupuesto_RenderCompleted(sender As Object, e As EventArgs) Handles Presupuesto.RenderCompleted
        Try
            With New PreviewReport(Presupuesto)
                AddHandler .ReportViewer.Actions("Export").Executing, AddressOf exportar_excel
                .Show(Me)
            End With
        Catch ex As InvalidOperationException

        End Try
    End Sub
#End Region

    ''' <summary>
    ''' A product from the search is applied only under a MATERIALES heading. Setting the value
    ''' fires the combo change, which fills the cost.
    ''' </summary>
    Private Sub seleccion_producto(id As Object) Handles f_busqueda.seleccionado
        If New RubroProyecto(cbbRubro.SelectedValue).tipo = "MATERIALES" Then
            cbbCodigo.SelectedValue = id
        End If
    End Sub

    ''' <summary>
    ''' Marking the event handled stops the viewer's own export; the same DataTable that fed the
    ''' report is exported instead.
    ''' </summary>
    Private Sub exportar_excel(sender As Object, e As PerpetuumSoft.Reporting.Windows.Forms.ExecutingEventArgs)
        e.Handled = True
        Sesion.exportar_reporte(ReportManager1.DataSources("Datos"), "Presupuesto Proyecto")
    End Sub
End Class
End Namespace
