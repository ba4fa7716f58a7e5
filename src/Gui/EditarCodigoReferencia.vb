' Edits one reference code (`m`) of a given type (`m_tipo`), together with two grids: its units
' and the projects linked to it. The constructors load or create the record and fill the controls.
' `Load` builds the grid columns, binds the lists and only then sets `inicializado`, after which
' each control's change handler copies its trimmed value into `m` for `guardar` to validate and
' persist. Units are edited inline, with the visibility of `labelEditando` deciding between insert
' and update. Projects are linked through the search form's `seleccionados` event and opened in
' child editors tracked by `hijos`. Both units and links need the code's id, so neither can be
' added before the first save.
Namespace Gui
Public Class EditarCodigoReferencia
    Inherits FormEdicion
    Implements IFormPadre
    ''' <summary>
    ''' Holds the record being edited; the change handlers write into it and `guardar` persists it,
    ''' while units and project links use its id as their parent.
    ''' </summary>
    Dim m As CodigoReferencia
    ''' <summary>
    ''' Supplies the window title, the unit labels, the grammatical gender of the texts, and whether
    ''' the units group is shown at all.
    ''' </summary>
    Dim m_tipo As TipoReferencia

    ''' <summary>
    ''' Tracks the project editors opened from this form; its `Actualizar` event reloads the project
    ''' grid.
    ''' </summary>
    Dim WithEvents hijos As Hijos

    Public Event FormCerrado() Implements IFormPadre.FormCerrado

    ''' <summary>
    ''' While False, the units grid's `RowLeave` handler does not clear the unit editor;
    ''' `editar_unidad` lowers it while moving focus out of the grid, so entering edit mode does not
    ''' immediately undo itself.
    ''' </summary>
    Private registrar_rowleave As Boolean = True

    ''' <summary>
    ''' Created on demand by `buscar_proyecto`; declared `WithEvents` so its `seleccionados` event
    ''' reaches `proyectoSeleccionado`, and closed together with this form.
    ''' </summary>
    Private WithEvents f_buscar_proyecto As BusquedaProyectos

    Public Sub New(ByVal id As Integer)
        'Llamada requerida por el Diseñador.
        InitializeComponent()
        ' `inicializado` is still False here, so filling the controls below does not trigger
        ' writes back into `m`.
        Me.id = id
        nuevo_registro = False
        m = New CodigoReferencia(id)
        m_tipo = New TipoReferencia(m.tipo)
        txtCodigo.Text = m.codigo
        txtDescripcion.Text = m.descripcion
        txtNotas.Text = m.notas
        cbbEncargado.SelectedValue = m.encargado
        chkDesactivado.Checked = m.desactivado
        ' The record already exists, so units and project links can be added right away.
        panelProyectos.Enabled = True
        panelUnidades.Enabled = True
    End Sub

    Public Sub New(ByVal tipo As TipoReferencia)
        'Llamada requerida por el Diseñador.
        InitializeComponent()
        Me.id = id
        nuevo_registro = True
        ' New records here are built with `Integer.MinValue` and stored by `insert()`; the panels
        ' are left as they are until `guardar` enables them after the first insert.
        m = New CodigoReferencia(Integer.MinValue)
        m_tipo = tipo
        m.tipo = m_tipo.id
        ' A proposed code for this type; the user may overwrite it, because
        ' `txtCodigo_TextChanged` copies edits into `m` once loading ends.
        m.codigo = CodigoReferencia.siguiente(m_tipo.id)
        txtCodigo.Text = m.codigo
    End Sub

    ''' <summary>
    ''' The order of steps matters. Columns must exist before the lists are bound, because automatic
    ''' columns are off. The combo gets its data source before its value is set again.
    ''' `inicializado` goes last, so nothing done during setup is written into `m`.
    ''' </summary>
    Private Sub EditarCodigoReferencia_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        hijos = New Hijos(Me)
        MaximizeBox = True
        Size = MinimumSize
        grUnidades.Text = m_tipo.plural_unidades
        If m_tipo.fem_codigos Then
            chkDesactivado.Text = "Desactivada"
        End If
        If m_tipo.fem_unidades Then
            chkUnidadDesactivada.Text = "Desactivada"
        End If
        ' Without units, the projects group takes over the whole space left by the hidden units
        ' group.
        If m_tipo.tiene_unidades = False Then
            grUnidades.Visible = False
            grProyectos.Dock = DockStyle.Fill
        End If
        crear_columnas()
        cargar_cbbs()
        cargar_lista_proyectos()
        cargar_lista_unidades()
        ' Repeated after `cargar_cbbs`, because the combo only holds the list of active encargados
        ' from that point on.
        cbbEncargado.SelectedValue = m.encargado
        Text = m_tipo.titulo(nuevo_registro, m.codigo)
        Icon = My.Resources.caja
        inicializado = True
    End Sub

    ''' <summary>
    ''' Only active encargados are listed, showing their name and keeping their id as the value.
    ''' </summary>
    Private Sub cargar_cbbs()
        With cbbEncargado
            .DataSource = EncargadoServicio.lista_activos()
            .DisplayMember = "nombre"
            .ValueMember = "id"
        End With
    End Sub

    ''' <summary>
    ''' The column names set here are the keys used to read cells elsewhere. In the projects grid,
    ''' `"id"` holds the id of the link row (used to delete it), while `"id_proyecto"` holds the
    ''' linked project's own id (used to open and reselect it).
    ''' </summary>
    Private Sub crear_columnas()
        Dim color_editable = SystemColors.Control
        With dgvProyectos
            .AutoGenerateColumns = False             'Se apagan las columnas automáticas porque se crearan bajo control
            .Columns.AddRange(New DataGridViewColumn() {New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewCheckBoxColumn, New DataGridViewTextBoxColumn})        'Creamos las columnas y las agregamos
            .Columns(0).DataPropertyName = "id"        'Mapeamos la propiedad que mostrará la columna
            .Columns(0).Name = "id"             'Le ponemos un nombre interno a la columna
            .Columns(0).Visible = False
            .Columns(1).DataPropertyName = "codigo"        'Mapeamos la propiedad que mostrará la columna
            .Columns(1).Name = "codigo"             'Le ponemos un nombre interno a la columna
            .Columns(1).HeaderText = "Código"      'El encabezado de la columna
            .Columns(1).Width = 120    'Ancho de la columna
            .Columns(2).DataPropertyName = "descripcion"        'Mapeamos la propiedad que mostrará la columna
            .Columns(2).Name = "descripcion"             'Le ponemos un nombre interno a la columna
            .Columns(2).HeaderText = "Descripción"      'El encabezado de la columna
            .Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill    'Para que ocupe el resto de espacio
            .Columns(2).FillWeight = 1  'Siempre tomará el ancho según el resto de columnas
            .Columns(3).DataPropertyName = "cerrado"        'Mapeamos la propiedad que mostrará la columna
            .Columns(3).Name = "cerrado"             'Le ponemos un nombre interno a la columna
            .Columns(3).HeaderText = "Cerrado"      'El encabezado de la columna
            .Columns(3).Width = 60
            ' The column name differs from the property name; the code reads it as
            ' `"id_proyecto"`.
            .Columns(4).DataPropertyName = "proyecto"        'Mapeamos la propiedad que mostrará la columna
            .Columns(4).Name = "id_proyecto"             'Le ponemos un nombre interno a la columna
            .Columns(4).Visible = False
        End With
        With dgvUnidades
            .AutoGenerateColumns = False             'Se apagan las columnas automáticas porque se crearan bajo control
            .Columns.AddRange(New DataGridViewColumn() {New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewCheckBoxColumn})        'Creamos las columnas y las agregamos
            .Columns(0).DataPropertyName = "id"        'Mapeamos la propiedad que mostrará la columna
            .Columns(0).Name = "id"             'Le ponemos un nombre interno a la columna
            .Columns(0).Visible = False
            .Columns(1).DataPropertyName = "codigo"        'Mapeamos la propiedad que mostrará la columna
            .Columns(1).Name = "codigo"             'Le ponemos un nombre interno a la columna
            .Columns(1).HeaderText = "Código"      'El encabezado de la columna
            .Columns(1).Width = 120    'Ancho de la columna
            .Columns(2).DataPropertyName = "descripcion"        'Mapeamos la propiedad que mostrará la columna
            .Columns(2).Name = "descripcion"             'Le ponemos un nombre interno a la columna
            .Columns(2).HeaderText = "Descripción"      'El encabezado de la columna
            .Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill    'Para que ocupe el resto de espacio
            .Columns(2).FillWeight = 1  'Siempre tomará el ancho según el resto de columnas
            .Columns(3).DataPropertyName = "desactivada"
            .Columns(3).Name = "desactivada"
            If m_tipo.fem_unidades Then
                .Columns(3).HeaderText = "Desactivada"
            Else
                .Columns(3).HeaderText = "Desactivado"
            End If
            .Columns(3).Width = 75
        End With
    End Sub

    Private Sub cargar_lista_unidades()
        ' Clearing the data source first makes the grid drop its old binding and show the freshly
        ' fetched list.
        dgvUnidades.DataSource = Nothing
        dgvUnidades.DataSource = m.lista_unidades_todas()
    End Sub
    Private Sub cargar_lista_proyectos()
        dgvProyectos.DataSource = Nothing
        dgvProyectos.DataSource = m.proyectos_asociados()
    End Sub
    ''' <summary>
    ''' Loads the first selected unit into the edit fields and turns on edit mode. `labelEditando`
    ''' being visible is the flag that makes `guardar_unidad` update this unit instead of inserting
    ''' a new one. Nothing happens without a selection.
    ''' </summary>
    Private Sub editar_unidad()
        If Not dgvUnidades.SelectedRows.Count = 0 Then
            labelEditando.Visible = True
            btnAgregar.Text = "Guardar"
            With dgvUnidades.SelectedRows(0)
                txtUnidadCodigo.Text = .Cells("codigo").Value
                txtUnidadDescripcion.Text = .Cells("descripcion").Value
                chkUnidadDesactivada.Checked = .Cells("desactivada").Value
                ' Focus leaves the grid here, which raises `RowLeave`; the flag stops that handler
                ' from clearing the edit mode just entered.
                registrar_rowleave = False
                txtUnidadCodigo.Focus()
                txtUnidadCodigo.SelectAll()
                registrar_rowleave = True
            End With
        End If
    End Sub

    ''' <summary>
    ''' Hiding `labelEditando` returns `guardar_unidad` to inserting, and the button text follows
    ''' that mode.
    ''' </summary>
    Private Sub limpiar_unidad()
        labelEditando.Visible = False
        btnAgregar.Text = "Agregar"
        txtUnidadCodigo.Text = ""
        txtUnidadDescripcion.Text = ""
        chkUnidadDesactivada.Checked = False
        txtUnidadCodigo.Focus()
    End Sub

    ''' <summary>
    ''' The confirmation text is built from the type's plural unit name with a gendered ending, for
    ''' example a feminine plural gets "seleccionadas".
    ''' </summary>
    Private Sub eliminar_unidades()
        Dim nombre = ""
        If m_tipo.fem_unidades Then
            nombre = $"{m_tipo.unidadEnPlural.ToLower()} seleccionadas"
        Else
            nombre = $"{m_tipo.unidadEnPlural.ToLower()} seleccionados"
        End If
        If DialogResult.No = MessageBox.Show(String.Format(My.Resources.DeseaEliminarVarios, nombre), My.Application.Info.Title,
                                             MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then
            Exit Sub
        End If
        ' Each selected unit is deleted on its own by id, then the grid is reloaded and the editor
        ' reset.
        For Each row As DataGridViewRow In dgvUnidades.SelectedRows
            Dim unidad As New UnidadReferencia(row.Cells("id").Value)
            unidad.delete()
        Next
        cargar_lista_unidades()
        limpiar_unidad()
    End Sub

    Private Sub guardar_unidad()
        ' Both fields are required. The check runs on the trimmed text, as the values are trimmed
        ' when assigned.
        If txtUnidadCodigo.Text.Trim() = String.Empty Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "código"), My.Application.Info.Title,
                                          MessageBoxButtons.OK, MessageBoxIcon.Information)
            txtUnidadCodigo.Focus()
            Exit Sub
        End If
        If txtUnidadDescripcion.Text.Trim() = String.Empty Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "descripción"), My.Application.Info.Title,
                                          MessageBoxButtons.OK, MessageBoxIcon.Information)
            txtUnidadDescripcion.Focus()
            Exit Sub
        End If
        'Verificación si se está registrando una unidad o editando una existente
        Try
            Dim unidad As UnidadReferencia
            ' In edit mode the selected row is the one loaded by `editar_unidad`, because
            ' `RowLeave` leaves edit mode as soon as the selection moves off it.
            If labelEditando.Visible Then
                unidad = New UnidadReferencia(dgvUnidades.SelectedRows(0).Cells("id").Value)
                unidad.codigo = txtUnidadCodigo.Text.Trim()
                unidad.descripcion = txtUnidadDescripcion.Text.Trim()
                unidad.desactivada = chkUnidadDesactivada.Checked
                unidad.update()
            Else
                unidad = New UnidadReferencia(Integer.MinValue)
                unidad.codigo = txtUnidadCodigo.Text.Trim()
                unidad.descripcion = txtUnidadDescripcion.Text.Trim()
                ' A new unit hangs from the current code through its id, which is why units can
                ' only be added after the code has been saved.
                unidad.padre = m.id
                unidad.desactivada = chkUnidadDesactivada.Checked
                unidad.insert()
            End If
            cargar_lista_unidades()
            limpiar_unidad()
            ' Selection is cleared first, so that after the loop only the saved unit is selected
            ' and scrolled into view.
            dgvUnidades.ClearSelection()
            'Recorremos la lista de filas del grid, buscando la unidad modificada
            'Como el grid tiene propiedades de sólo lectura en sus filas, no puedo iterar por ellas para localizar
            'la unidad, entonces se debe iterar sobre Rows
            For Each row As DataGridViewRow In dgvUnidades.Rows
                If (nz_integer(row.Cells("id").Value) = unidad.id) Then
                    row.Selected = True
                    dgvUnidades.FirstDisplayedScrollingRowIndex = row.Index
                    Exit For
                End If
            Next
            ' Reports the code's id, not the unit's.
            OnActualizado(id)
        Catch ex As Dal.LlaveDuplicadaException
            ' On a duplicate code the fields keep their values and the code text is selected, so
            ' the user only has to retype it.
            txtUnidadCodigo.Focus()
            txtUnidadCodigo.SelectAll()
            MessageBox.Show("El código ya existe, por favor elija uno distinto.", My.Application.Info.Title,
                                              MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the selected project if the session allows project editing. An editor already
    ''' registered for that project id is reused when `Utilidades.se_puede_abrir` accepts it;
    ''' otherwise a new one is created and registered with `hijos`.
    ''' </summary>
    Private Sub editar_proyecto()
        If dgvProyectos.SelectedRows.Count = 0 Then
            Exit Sub
        End If
        If Sesion.permitidos.tareaPermitida(Tarea.Tareas.Proyectos) = False Then
            MessageBox.Show("No tiene permitido editar proyectos.", My.Application.Info.Title,
                                          MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        ' The hidden `id_proyecto` column holds the project id, not the id of the link row.
        Dim id_proyecto As Integer = CInt(dgvProyectos.SelectedRows(0).Cells("id_proyecto").Value)

        Dim f As EditarProyecto = hijos.referencia(id_proyecto)
        If Utilidades.se_puede_abrir(f) = False Then
            f = New EditarProyecto(id_proyecto)
            hijos.registrar(f)
        End If
        f.Show()
        f.Focus()
    End Sub

    ''' <summary>
    ''' Removes the link rows only, not the projects themselves. Each deletion has its own `Try`, so
    ''' one failure shows a message and the rest still proceed.
    ''' </summary>
    Private Sub eliminar_proyectos()
        If dgvProyectos.SelectedRows.Count = 0 Then
            Exit Sub
        End If
        If DialogResult.No = MessageBox.Show("¿Desea quitar de la lista los proyectos seleccionados?", My.Application.Info.Title,
                MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then Exit Sub
        For Each row As DataGridViewRow In dgvProyectos.SelectedRows
            Try
                ' The `"id"` column of this grid is the link row's id.
                Dim pcod As New ProyectoAsociadoCodigoReferencia(nz_integer(row.Cells("id").Value))
                pcod.delete()
            Catch ex As Dal.Exception
                MessageBox.Show(String.Format("No se puede quitar el proyecto {0}.", row.Cells("codigo").Value.ToString(), row.Cells("descripcion").Value.ToString()), My.Application.Info.Title,
                    MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Try
        Next
        cargar_lista_proyectos()
    End Sub
    Private Sub buscar_proyecto()
        ' Reuses the open search form when `se_puede_abrir` accepts it; otherwise it creates a new
        ' one.
        If Utilidades.se_puede_abrir(f_buscar_proyecto) = False Then
            f_buscar_proyecto = New BusquedaProyectos(Integer.MinValue)
        End If
        f_buscar_proyecto.Show()
        f_buscar_proyecto.Focus()
    End Sub

    Protected Overrides Sub guardar()
        ' `m.codigo` and `m.descripcion` are already trimmed by the `TextChanged` handlers, so
        ' text made only of spaces counts as empty here.
        If m.codigo = String.Empty Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "código"), My.Application.Info.Title,
                MessageBoxButtons.OK, MessageBoxIcon.Information)
            txtCodigo.Focus()
            Exit Sub
        End If
        If m.descripcion = String.Empty Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "descripción"), My.Application.Info.Title,
                MessageBoxButtons.OK, MessageBoxIcon.Information)
            txtDescripcion.Focus()
            Exit Sub
        End If

        Try
            ' After the first insert the form adopts the new id and switches to update mode, so a
            ' later save updates the record instead of inserting it again. The unit and project
            ' panels become usable at the same point.
            If nuevo_registro Then
                m.insert()
                panelProyectos.Enabled = True
                panelUnidades.Enabled = True
                id = m.id
                nuevo_registro = False
                reset(txtUnidadCodigo)
            Else
                m.update()
                reset(btnCerrar)
            End If
            OnActualizado(id)
        Catch ex As Dal.LlaveDuplicadaException
            txtCodigo.Focus()
            txtCodigo.SelectAll()
            MessageBox.Show("El código ya existe, por favor elija uno distinto.", My.Application.Info.Title,
                MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        guardar()
    End Sub

    Private Sub dgvUnidades_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvUnidades.CellDoubleClick
        editar_unidad()
    End Sub

    Private Sub btnAgregar_Click(sender As Object, e As EventArgs) Handles btnAgregar.Click
        guardar_unidad()
    End Sub

    Private Sub EditarCodigoReferencia_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Closes the search form with this editor, so its selections cannot arrive after this form
        ' is gone.
        Utilidades.cerrar_si_se_puede(f_buscar_proyecto)
        RaiseEvent FormCerrado()
    End Sub

    Private Sub cbbEncargado_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbEncargado.SelectedIndexChanged
        ' This guard, shared by every change handler, keeps the values set during construction and
        ' `Load` from being written into `m`.
        If inicializado Then m.encargado = nz_integer(cbbEncargado.SelectedValue)
    End Sub

    Private Sub txtCodigo_TextChanged(sender As Object, e As EventArgs) Handles txtCodigo.TextChanged
        If inicializado Then m.codigo = txtCodigo.Text.Trim()
    End Sub

    Private Sub txtDescripcion_TextChanged(sender As Object, e As EventArgs) Handles txtDescripcion.TextChanged
        If inicializado Then m.descripcion = txtDescripcion.Text.Trim()
    End Sub

    Private Sub txtNotas_TextChanged(sender As Object, e As EventArgs) Handles txtNotas.TextChanged
        If inicializado Then m.notas = txtNotas.Text.Trim()
    End Sub

    Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click
        cerrar()
    End Sub

    Private Sub chkDesactivado_CheckedChanged(sender As Object, e As EventArgs) Handles chkDesactivado.CheckedChanged
        If inicializado Then m.desactivado = chkDesactivado.Checked
    End Sub

    Private Sub dgvUnidades_RowLeave(sender As Object, e As DataGridViewCellEventArgs) Handles dgvUnidades.RowLeave
        ' Leaving the row being edited abandons edit mode, so `guardar_unidad` never applies the
        ' typed values to a different selected row.
        If inicializado AndAlso registrar_rowleave AndAlso labelEditando.Visible Then
            limpiar_unidad()
        End If
    End Sub

    ''' <summary>
    ''' F3 opens the project search. Escape cancels unit editing. Alt+C closes the form. Enter in
    ''' any unit field saves the unit. Apart from Delete, every key that reaches the end is marked
    ''' handled, including Escape.
    ''' </summary>
    Protected Overrides Sub Form_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        If inicializado = True Then
            If e.Handled Then
                Exit Sub
            End If
            If e.KeyCode = Keys.F3 Then
                buscar_proyecto()
                e.Handled = True
                e.SuppressKeyPress = True
                Exit Sub
            End If
            If e.KeyCode = Keys.Escape Then
                e.SuppressKeyPress = True
                If labelEditando.Visible Then
                    limpiar_unidad()
                End If
            ElseIf e.KeyCode = Keys.C AndAlso e.Alt = True Then 'ALT + C no activa el botón cerrar, porque el form tiene asignado ese atajo.
                Me.Close()
            ElseIf e.KeyCode = Keys.Enter AndAlso (txtUnidadCodigo.Focused Or txtUnidadDescripcion.Focused Or chkUnidadDesactivada.Focused) Then
                guardar_unidad()
                e.Handled = True
                Exit Sub
            End If

            If e.KeyCode <> Keys.Delete Then
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub dgvProyectos_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles dgvProyectos.KeyDown
        ' Acts only with a selection: Enter opens the project, and Delete removes its link after
        ' confirmation.
        If inicializado AndAlso dgvProyectos.SelectedRows.Count <> 0 Then
            Select Case e.KeyCode
                Case Keys.Enter
                    e.SuppressKeyPress = True
                    editar_proyecto()
                    e.Handled = True
                Case Keys.Delete
                    e.SuppressKeyPress = True
                    eliminar_proyectos()
                    e.Handled = True
            End Select
        End If
    End Sub

    Private Sub dgvUnidades_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles dgvUnidades.KeyDown
        ' Acts only with a selection: Enter loads the unit into the editor, and Delete removes the
        ' selected units after confirmation.
        If inicializado AndAlso dgvUnidades.SelectedRows.Count <> 0 Then
            Select Case e.KeyCode
                Case Keys.Enter
                    e.SuppressKeyPress = True
                    editar_unidad()
                Case Keys.Delete
                    e.SuppressKeyPress = True
                    eliminar_unidades()
            End Select
        End If
    End Sub

    Private Sub dgvProyectos_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvProyectos.CellDoubleClick
        ' Double-click is ignored until the code has been saved for the first time.
        If nuevo_registro = True Then
            Exit Sub
        End If
        editar_proyecto()
    End Sub

    Private Sub btnAgregarProyectos_Click(sender As Object, e As EventArgs) Handles btnAgregarProyectos.Click
        buscar_proyecto()
    End Sub

    Private Sub proyectoActualizado(id As Object) Handles hijos.Actualizar
        cargar_lista_proyectos()
    End Sub

    Private Sub proyectoSeleccionado(seleccionados As List(Of Proyecto)) Handles f_buscar_proyecto.seleccionados
        ' Links each chosen project to this code, which needs the code's saved id. If a link
        ' already exists, a message is shown and the loop moves on to the remaining projects.
        ' Afterwards every chosen project is reselected. For example, choosing projects 5 and 9
        ' when 9 is already linked inserts 5, warns about 9, and ends with both rows selected.
        If nuevo_registro Then Exit Sub
        For Each p In seleccionados
            Dim proy As New ProyectoAsociadoCodigoReferencia(Integer.MinValue)
            proy.proyecto = p.id
            proy.codigo = m.id
            Try
                proy.insert()
            Catch ex As Dal.LlaveDuplicadaException
                ' The phrase agrees in gender with the type's singular code name, using "este" or
                ' "esta".
                Dim tipo = $"este {m_tipo.singular_codigos.ToLower()}"
                If m_tipo.fem_codigos Then
                    tipo = $"esta {m_tipo.singular_codigos.ToLower()}"
                End If
                MessageBox.Show($"El proyecto {p.codigo_y_nombre} ya fue asociado con {tipo}.", My.Application.Info.Title,
                            MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Try
        Next
        cargar_lista_proyectos()
        dgvProyectos.ClearSelection()
        'Recorremos la lista de filas del grid, buscando los proyectos seleccionados
        'Como el grid tiene propiedades de sólo lectura en sus filas, no puedo iterar por ellas para localizar
        'los proyectos, entonces se debe iterar sobre Rows
        For Each row As DataGridViewRow In dgvProyectos.Rows
            For Each p In seleccionados
                If (nz_integer(row.Cells("id_proyecto").Value) = p.id) Then
                    row.Selected = True
                End If
            Next
        Next
        ' Scrolls to the first selected row only when at least one chosen project was found in the
        ' reloaded grid.
        If dgvProyectos.SelectedRows.Count > 0 Then
            dgvProyectos.FirstDisplayedScrollingRowIndex = dgvProyectos.SelectedRows(0).Index
        End If
    End Sub
End Class
End Namespace
