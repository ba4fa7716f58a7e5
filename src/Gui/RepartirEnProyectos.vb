' Lets the user split the amount of one document (m) among projects: a grid lists the existing
' lines, and the top panel adds or edits a line, showing its percentage of the document amount and
' the selected project's budget and available amount for the chosen category (rubro). The
' constructor picks the currency format, builds the grid columns, fills the combos and lines, and
' settles the rubro. Load then sets inicializado, and every change handler checks that flag so the
' events raised while controls are first bound do nothing. Saving runs validar, inserts or updates
' the line, resets the panel, reloads the grid and raises Actualizado. Between editar_linea and
' guardar, editando and id_editando remember which line is open.
Namespace Gui
Public Class RepartirEnProyectos
#Region "Campos"
    'Datos de entrada
    Private m As IRepartibleEnProyectos
    Private registrar_rowleave As Boolean

    'Estado Interno
    Private editando As Boolean
    ''' <summary>
    ''' Id of the line loaded by editar_linea. validar and guardar use it to fetch that same line
    ''' again, so it only means something while editando is True.
    ''' </summary>
    Private id_editando As Integer
    ''' <summary>
    ''' When False, the amount, project and save controls are disabled, and editar_linea and the
    ''' grid's Enter and Delete keys do nothing.
    ''' </summary>
    Private permitido_editar As Boolean
    ''' <summary>
    ''' Becomes True only at the end of Load, so SelectedIndexChanged events fired while the
    ''' constructor binds the combos neither prefill the amount nor write the rubro back to m.
    ''' </summary>
    Private inicializado As Boolean

    'Medicion actual
    Private FormatoMoneda As String
#End Region

    Public Sub New(ByVal doc As IRepartibleEnProyectos, ByVal _permitido_editar As Boolean)
        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        'Indica si se permite editar las lineas o se usa solo para visualizacion
        permitido_editar = _permitido_editar

        m = doc

        ' This must be chosen before crear_columnas, because column 4 copies FormatoMoneda when it
        ' is built. With the dollar format, 1234.5 shows as "$1,234.50" and -1234.5 as
        ' "($1,234.50)".
        If m.dolarizado = True Then
            FormatoMoneda = "$#,##0.00;($#,##0.00)"
        Else
            FormatoMoneda = Constantes.FMoneda
        End If

        'Establece el formato de texto a los campos
        txtMonto.Formato = FormatoMoneda

        lblTotal.moneda(FormatoMoneda) = 0
        labelPresupuesto.moneda(FormatoMoneda) = 0
        labelDisponible.moneda(FormatoMoneda) = 0
        lblPorcentaje.porcentaje(2) = 0

        editando = False

        'Se establece el nombre del documento
        Me.Text = doc.titulo

        'Cargar datos
        crear_columnas()
        cargar_cbbs()
        cargar_lineas()
        ' A negative rubro means none is set yet, so the document's default is stored and saved
        ' before the combo is pointed at it.
        If m.rubro < 0 Then
            'si no se ha definido un proyecto, asigna el proyecto default
            m.rubro = m.rubro_proyecto_default
            m.update()
        End If
        ' This fires cbbRubro_SelectedIndexChanged, but inicializado is still False, so m is not
        ' updated a second time.
        cbbRubro.SelectedValue = m.rubro

        If m.mostrar_rubros = False Then
            cbbRubro.Visible = False
            lblRubro.Visible = False
        End If
        Icon = My.Resources.caja
    End Sub

    ''' <summary>
    ''' Setting modo_agregar to True here gives the button its "Agregar" caption before the user
    ''' sees the form.
    ''' </summary>
    Private Sub RepartirEnProyectos_Load(sender As Object, e As EventArgs) Handles Me.Load
        txtMonto.numero = 0
        Me.calcular_porcentaje()
        actualizar_total()
        modo_agregar = True
        inicializado = True

        txtMonto.Enabled = permitido_editar
        txtMonto.TabStop = permitido_editar
        cbbProyecto.Enabled = permitido_editar
        btnGuardar.Enabled = permitido_editar

        lblTotal.Enabled = True
    End Sub

#Region "Funcion Interna"
    Private WithEvents f_buscar_proyecto As BusquedaProyectos
    Private _modo_agregar As Boolean

    ''' <summary>
    ''' The setter only switches the "editing" label and the button caption. editando is tracked
    ''' separately and must be kept in step by the callers.
    ''' </summary>
    Private Property modo_agregar() As Boolean
        Get
            Return _modo_agregar
        End Get
        Set(ByVal value As Boolean)
            _modo_agregar = value
            If value = True Then
                lblEditando.Visible = False
                btnGuardar.Text = "Agregar"
            Else
                lblEditando.Visible = True
                btnGuardar.Text = "Guardar"
            End If
        End Set
    End Property

    ''' <summary>
    ''' Builds six text columns bound by property name to the line objects. The hidden first column,
    ''' named "id", is what editar_linea (by index) and the delete key (by name) read to find the
    ''' line.
    ''' </summary>
    Private Sub crear_columnas()
        With dgvLineas
            .AutoGenerateColumns = False

            .Columns.AddRange(New DataGridViewColumn() {New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn})

            .Columns(0).DataPropertyName = "id"
            .Columns(0).Visible = False
            .Columns(0).Name = "id"

            .Columns(1).DataPropertyName = "codigo"
            .Columns(1).HeaderText = "Código"
            .Columns(1).Width = 90

            .Columns(2).DataPropertyName = "descripcion"
            .Columns(2).HeaderText = "Descripción"
            .Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

            .Columns(3).DataPropertyName = "cliente"
            .Columns(3).HeaderText = "Cliente"
            .Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

            .Columns(4).DataPropertyName = "monto"
            .Columns(4).HeaderText = "Subtotal"
            .Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(4).DefaultCellStyle.Format = FormatoMoneda
            .Columns(4).Width = 90

            .Columns(5).DataPropertyName = "porcentaje"
            .Columns(5).HeaderText = "Porcentaje"
            .Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(5).DefaultCellStyle.Format = Constantes.FPorcentaje(2)
            .Columns(5).Width = 90
        End With
    End Sub

    ''' <summary>
    ''' The project list is reset to no selection each time. The rubro combo is bound only before
    ''' inicializado, so the reload after a delete keeps the chosen rubro.
    ''' </summary>
    Private Sub cargar_cbbs()
        With cbbProyecto
            .DataSource = Proyecto.lista_combo_gastos()
            .DisplayMember = "label"
            .ValueMember = "id"
            .SelectedIndex = -1
        End With

        If inicializado = False Then
            With cbbRubro
                .DataSource = RubroProyecto.lista
                .DisplayMember = "nombre"
                .ValueMember = "id"
                .SelectedIndex = 0
            End With
        End If
        
    End Sub

    Private Sub cargar_lineas()
        dgvLineas.DataSource = m.lineas()
    End Sub

    ''' <summary>
    ''' The percentage is the typed amount divided by the document amount, e.g. 250 of 1000 gives
    ''' 0.25, shown with two decimals. If m.monto is zero or negative, it stays 0, which avoids
    ''' dividing by zero. Both branches give the same result.
    ''' </summary>
    Private Sub calcular_porcentaje()
        Dim porc As Decimal = 0
        If m.monto > 0 Then
            If m.dolarizado = True Then
                porc = txtMonto.Numero / m.monto
            Else
                porc = txtMonto.Numero / m.monto
            End If
        End If

        If editando = False Then
            lblPorcentaje.porcentaje(2) = porc
        Else
            lblPorcentaje.porcentaje(2) = porc
        End If

        ' Switches save back on after any earlier disabling, but only when editing is permitted.
        btnGuardar.Enabled = permitido_editar
    End Sub

    ''' <summary>
    ''' Shows the part of the document amount not yet assigned to any project.
    ''' </summary>
    Private Sub actualizar_total()
        lblTotal.moneda(FormatoMoneda) = m.por_asignar_a_proyectos
    End Sub

    ''' <summary>
    ''' Loads the first selected row into the top panel for editing.
    ''' </summary>
    Private Sub editar_linea()
        If permitido_editar = True Then
            If dgvLineas.SelectedRows.Count Then

                modo_agregar = False

                'Captura la linea seleccionada 
                Dim row As DataGridViewRow = dgvLineas.SelectedRows(0)

                'Obtiene la linea
                Dim linea As ILineaRepartibleEnProyectos = m.linea(CInt(row.Cells(0).Value))
                editando = True
                id_editando = CInt(row.Cells(0).Value)

                cbbProyecto.SelectedValue = linea.proyecto
                ' The amount is set after the project because a project change runs
                ' cargar_proyecto, which overwrites txtMonto with the unassigned remainder.
                txtMonto.numero = linea.monto

                ' Passing the line's own amount adds it back into the available figure. This call
                ' also overrides the handler's call, which was made without an amount.
                actualizarPresupuesto(linea.monto)

                'Calcula los datos y sale de la linea de datos.
                calcular_porcentaje()
                registrar_rowleave = False
                ' Moves focus to the control after btnGuardar in tab order, wrapping around, so
                ' focus leaves the grid. registrar_rowleave is cleared only during that move.
                pnlTop.SelectNextControl(btnGuardar, True, True, True, True)
                registrar_rowleave = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Setting the project to -1 does not reload anything, because the change handler ignores -1.
    ''' actualizarPresupuesto then zeroes both budget labels.
    ''' </summary>
    Private Sub limpiar()
        cbbProyecto.SelectedIndex = -1
        txtMonto.numero = 0
        lblPorcentaje.porcentaje(2) = 0

        editando = False
        lblEditando.Visible = False
        modo_agregar = True
        cbbProyecto.Focus()

        actualizarPresupuesto()

        'Desbloquea la colocacion de informacion en los campos
        If permitido_editar = False Then
            btnGuardar.Enabled = permitido_editar
        End If
    End Sub

    ''' <summary>
    ''' Rejects a zero amount or a missing project. A negative amount passes the first check. When
    ''' validar_contra_total is set, the amount must also fit in what is left of the document
    ''' amount.
    ''' </summary>
    Private Function validar() As Boolean
        If txtMonto.Numero = 0 Then
            MessageBox.Show("El monto no puede ser Q0.00.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            txtMonto.Focus()
            txtMonto.SelectAll()
            Return False
        End If

        If cbbProyecto.SelectedIndex = -1 Then
            MessageBox.Show("Debe escoger un proyecto.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            cbbProyecto.Focus()
            cbbProyecto.DroppedDown = True
            Return False
        End If

        Dim total_asignado_actual As Decimal = m.total_asignado_a_proyectos

        If m.validar_contra_total And editando = True Then
            ' The edited line is already counted in total_asignado, so its amount is added back.
            ' Example: monto 1000, assigned 800 including this line's 300, limit 1000-800+300 =
            ' 500.
            If txtMonto.Numero > (m.monto - total_asignado_actual + m.linea(id_editando).monto) Then
                MessageBox.Show("El monto no puede ser mayor al total por repartir.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txtMonto.Focus()
                txtMonto.SelectAll()
                Return False
            End If
        Else
            ' For a new line the limit is just the remainder: with monto 1000 and 800 assigned,
            ' any amount above 200 is refused.
            If m.validar_contra_total And txtMonto.numero > m.monto - total_asignado_actual Then
                MessageBox.Show("El monto no puede ser mayor al del gasto.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txtMonto.Focus()
                txtMonto.SelectAll()
                Return False
            End If
        End If


        Return True
    End Function

    ''' <summary>
    ''' Prefills the amount with everything still unassigned, so one click assigns the whole rest to
    ''' the chosen project.
    ''' </summary>
    Private Sub cargar_proyecto()
        txtMonto.numero = m.por_asignar_a_proyectos
        actualizarPresupuesto()
    End Sub

    ''' <summary>
    ''' Decimal.MinValue means no amount was passed. Budget and executed totals come from the
    ''' selected project for the selected rubro at m.emision. Example: budget 5000 and executed 3200
    ''' give 1800 available, or 2100 when editing a 300 line.
    ''' </summary>
    Private Sub actualizarPresupuesto(Optional ByVal montoEditando As Decimal = Decimal.MinValue)
        If cbbProyecto.SelectedIndex = -1 Then
            labelPresupuesto.moneda(FormatoMoneda) = 0
            labelDisponible.moneda(FormatoMoneda) = 0
        Else
            Dim proyectoActual = New Proyecto(cbbProyecto.SelectedValue)
            Dim total_rubro_presupuestado = proyectoActual.total_rubro_presupuesto(cbbRubro.SelectedValue, m.emision)
            Dim total_rubro_ejecutado = proyectoActual.total_rubro_ejecutado(cbbRubro.SelectedValue, m.emision)
            labelPresupuesto.moneda(FormatoMoneda) = total_rubro_presupuestado
            If montoEditando > Decimal.MinValue Then
                labelDisponible.moneda(FormatoMoneda) = total_rubro_presupuestado - total_rubro_ejecutado + montoEditando
            Else
                labelDisponible.moneda(FormatoMoneda) = total_rubro_presupuestado - total_rubro_ejecutado
            End If

        End If
    End Sub

    ''' <summary>
    ''' Makes a new BusquedaProyectos only when se_puede_abrir returns False for the current one,
    ''' then shows it. The user's choice comes back through proyectoSeleccionado.
    ''' </summary>
    Private Sub buscarProyecto()
        If Not Utilidades.se_puede_abrir(f_buscar_proyecto) Then
            f_buscar_proyecto = New BusquedaProyectos(Integer.MinValue)
        End If
        f_buscar_proyecto.Show()
        f_buscar_proyecto.Focus()
    End Sub

    ''' <summary>
    ''' Both exceptions show their message and leave the panel as it is, edit state included, so the
    ''' user can correct and retry.
    ''' </summary>
    Private Sub guardar()
        If validar() = True Then
            Dim linea As ILineaRepartibleEnProyectos
            If editando = False Then
                linea = m.nueva_linea()
            Else
                linea = m.linea(id_editando)
            End If
            linea.proyecto = cbbProyecto.SelectedValue
            linea.monto = txtMonto.Numero
            ' Ties the line to this document before it is written.
            linea.padre = m.id
            Try
                If Not editando Then
                    linea.insert()
                Else
                    linea.update()
                End If
            Catch ex As ProyectoCerradoException
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            Catch ex As MesCerradoException
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End Try
            limpiar()
            cargar_lineas()
            actualizar_total()
            RaiseEvent Actualizado()
            ' Selecting the first project fires the change handler (inicializado is True), which
            ' prefills the new remainder for the next line.
            cbbProyecto.SelectedIndex = 0
            actualizarPresupuesto()
            calcular_porcentaje()
        End If
    End Sub

    Private Sub cbbProyecto_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbProyecto.SelectedIndexChanged
        If inicializado = True AndAlso cbbProyecto.SelectedIndex <> -1 Then
            cargar_proyecto()
            calcular_porcentaje()
            actualizarPresupuesto()
        End If
    End Sub

    ''' <summary>
    ''' Recomputes the percentage once the typed amount is accepted and focus leaves the box.
    ''' </summary>
    Private Sub txtMonto_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles txtMonto.Validated
        If inicializado = True Then
            calcular_porcentaje()
        End If
    End Sub

    ''' <summary>
    ''' Emptying the combo's text deselects the project and resets the whole panel, ending any edit.
    ''' </summary>
    Private Sub cbbProyecto_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbbProyecto.TextChanged
        If inicializado = True AndAlso String.IsNullOrEmpty(cbbProyecto.Text) Then
            cbbProyecto.SelectedIndex = -1
            limpiar()
        End If
    End Sub

    Private Sub btnGuardar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnGuardar.Click
        guardar()
    End Sub

    Private Sub dgvLineas_CellMouseDoubleClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles dgvLineas.CellMouseDoubleClick
        If inicializado = True Then
            editar_linea()
        End If
    End Sub

    Private Sub dgvLineas_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles dgvLineas.KeyDown
        If permitido_editar = True Then
            If dgvLineas.SelectedRows.Count Then
                Select Case e.KeyCode
                    Case Keys.Enter
                        ' Suppressing Enter stops the grid from moving to the next row before the
                        ' selected one is read.
                        e.SuppressKeyPress = True

                        editar_linea()
                    Case Keys.Delete
                        If DialogResult.No = MessageBox.Show("¿Desea eliminar las líneas seleccionadas?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then Exit Sub

                        ' If a closed project blocks a line, its message is shown and the loop
                        ' goes on to the next row. A closed month stops the loop and skips the
                        ' refresh below.
                        For Each row As DataGridViewRow In dgvLineas.SelectedRows
                            Dim linea As ILineaRepartibleEnProyectos = m.linea(row.Cells("id").Value)
                            Try
                                linea.delete()
                            Catch ex As ProyectoCerradoException
                                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Catch ex As MesCerradoException
                                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                Exit Sub
                            End Try
                        Next

                        limpiar()
                        cargar_lineas()
                        actualizar_total()
                        ' The project list is reloaded, while the rubro combo is kept because
                        ' inicializado is set.
                        cargar_cbbs()
                        actualizarPresupuesto()
                        RaiseEvent Actualizado()
                End Select
            End If
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Escape clears the panel and cancels any edit. F3 opens the project search, just like the
    ''' search button.
    ''' </summary>
    Protected Overrides Sub Form_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            limpiar()
        End If
        If e.KeyCode = Keys.F3 Then
            buscarProyecto()
        End If
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCerrar.Click
        ' Closes the search window through the helper before closing this form.
        Utilidades.cerrar_si_se_puede(f_buscar_proyecto)
        Close()
    End Sub

    ''' <summary>
    ''' A rubro change is saved to the document right away, and then the budget figures are
    ''' recomputed for the new rubro.
    ''' </summary>
    Private Sub cbbRubro_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbRubro.SelectedIndexChanged
        If inicializado = True Then
            m.rubro = Utilidades.nz_integer(cbbRubro.SelectedValue)
            m.update()
            actualizarPresupuesto()
        End If
    End Sub

    Private Sub btnBuscarProyecto_Click(sender As Object, e As EventArgs) Handles btnBuscarProyecto.Click
        buscarProyecto()
    End Sub

    Private Sub proyectoSeleccionado(seleccionado As Proyecto) Handles f_buscar_proyecto.seleccionado
        ' This fires cbbProyecto_SelectedIndexChanged, which prefills the amount. The text is then
        ' selected so typing replaces it.
        cbbProyecto.SelectedValue = seleccionado.id
        txtMonto.Focus()
        txtMonto.SelectAll()
    End Sub

    ''' <summary>
    ''' Raised after every successful save and after deletes, so the owner can refresh its own view
    ''' of the document.
    ''' </summary>
    Public Event Actualizado()
End Class
End Namespace
