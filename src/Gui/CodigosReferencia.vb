' Lists the reference codes of one TipoReferencia in a grid, and lets the user filter, add, edit,
' delete and reassign them and print reports. The constructor takes captions and gender-specific
' wording from the type, builds the grid columns and loads the list for the state chosen in
' cbbEstado. Only after that does it set inicializado, so filter events raised during setup are
' ignored. cargar_lista runs the query and wraps the result in a DataView; filtrar narrows that
' view by search text and encargado without querying again, and both try to keep the current row
' selected. Edit windows are tracked in a child registry, and the status bar totals are recomputed
' after every load and selection change.
Imports DORSANIA.Dal
Imports Microsoft.Office.Interop
Imports DORSANIA.Presentacion
Imports SD = System.Drawing.Printing
Imports PerpetuumSoft.Reporting.Components
Imports PerpetuumSoft.Reporting.Windows.Forms
Imports DORSANIA.Dal.Pg

Namespace Gui
Public Class CodigosReferencia
    Implements IFormHijo
    ''' <summary>
    ''' Set to True only at the end of the constructor; filtrar and the change handlers check it so
    ''' that events raised while the form is being built do nothing before the grid has a DataView.
    ''' </summary>
    Private inicializado As Boolean
    ''' <summary>
    ''' Child-window registry whose Actualizar event is handled by actualizar_hijo.
    ''' </summary>
    Private WithEvents hijos_codigos As Hijos
    ''' <summary>
    ''' Holds the current encargado picker; declared WithEvents so its Seleccion event reaches
    ''' asignarEncargados while the dialog is still open.
    ''' </summary>
    Private WithEvents selEncargados As SeleccionarIds
    Private tipo As TipoReferencia
    ''' <summary>
    ''' The order matches the three items added to cbbEstado, so SelectedIndex is compared directly
    ''' with these values.
    ''' </summary>
    Private Enum Ver
        Activos
        Inactivos
        Todos
    End Enum

    Public Event Actualizado As IFormHijo.ActualizadoEventHandler Implements IFormHijo.Actualizado

    Public Property id As Integer Implements IFormHijo.id

    Public Sub New(tipo As TipoReferencia)
        ' Llamada necesaria para el diseñador.
        InitializeComponent()
        Icon = My.Resources.parametros
        Size = New Size(960, 640)

        'Bindings
        Me.tipo = tipo
        ' The form id is the type id, not the id of any single code.
        Me.id = tipo.id
        Text = Me.tipo.plural_codigos
        CodigosToolStripMenuItem.Text = Me.tipo.menu_codigos
        ' fem_codigos chooses feminine or masculine wording here, in the state combo, in the
        ' desactivado header and in the selection totals.
        If Me.tipo.fem_codigos = True Then
            AgregarToolStripMenuItem.Text = "Agregar &Nueva"
        Else
            AgregarToolStripMenuItem.Text = "Agregar &Nuevo"
        End If

        With cbbEstado
            If Me.tipo.fem_codigos = True Then
                .Items.Add("Activas")
                .Items.Add("Desactivadas")
                .Items.Add("Todas")
            Else
                .Items.Add("Activos")
                .Items.Add("Desactivados")
                .Items.Add("Todos")
            End If

        End With
        ' This raises SelectedIndexChanged, but the handler does nothing yet because inicializado
        ' is still False.
        cbbEstado.SelectedIndex = Ver.Activos

        'combos
        With cbbEncargado
            .DataSource = EncargadoServicio.lista_combo(tipo.id)
            .ValueMember = "id"
            .DisplayMember = "nombre"
            ' A value of 0 is what filtrar treats as no encargado filter.
            .SelectedValue = 0
        End With

        'interna
        hijos_codigos = New Hijos(Me)
        ' This must run before cargar_lista, which looks up the "desactivado" column by name to
        ' set its visibility.
        crear_columnas()
        ' The filtrar call inside cargar_lista exits early here because inicializado is still
        ' False, so the first view is unfiltered.
        cargar_lista(False)

        txtBuscar.Focus()

        Dim params As ParametroGeneral = Sesion.parametros
        ' Every inline report slot gets the render handler, so a prepared report opens in a
        ' preview window.
        For Each rep As InlineReportSlot In ReportManager1.Reports
            AddHandler rep.RenderCompleted, AddressOf render
        Next

        inicializado = True 'para habilitar filtros y evitar que se llamen antes de estar cargados
    End Sub
    Private Sub CodigosReferencia_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        dgvLista.ClearSelection()
    End Sub

    ''' <summary>
    ''' Runs when a report finishes rendering. It opens a preview owned by this form and hooks its
    ''' Export action so the export goes through exportar_excel.
    ''' </summary>
    Private Sub render(sender As System.Object, e As System.EventArgs)
        Dim rw As New PreviewReport(CType(sender, InlineReportSlot))
        'para exportar a excel
        AddHandler rw.ReportViewer.Actions("Export").Executing, AddressOf exportar_excel
        rw.Show(Me)
    End Sub

    Private Sub crear_columnas()
        With dgvLista
            ' Columns are rebuilt from scratch with AutoGenerateColumns off, so only the columns
            ' defined here appear, whatever the DataTable holds.
            .Columns.Clear()
            .AutoGenerateColumns = False
            'columnas fijas de datagrid
            .Columns.AddRange(New DataGridViewColumn() {New DataGridViewTextBoxColumn(), _
                                                        New DataGridViewTextBoxColumn(), _
                                                        New DataGridViewTextBoxColumn(), _
                                                        New DataGridViewTextBoxColumn(), _
                                                        New DataGridViewTextBoxColumn(), _
                                                        New DataGridViewTextBoxColumn(), _
                                                        New DataGridViewCheckBoxColumn()})

            'id
            .Columns(0).DataPropertyName = "id"
            ' The column is hidden but read by name in cargar_lista, filtrar, seleccionar_linea,
            ' editar and both delete routines.
            .Columns(0).Visible = False
            .Columns(0).Name = "id"

            'codigo
            .Columns(1).HeaderText = "Código"
            .Columns(1).DataPropertyName = "codigo"
            .Columns(1).Name = "codigo"
            .Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells

            'descripcion
            .Columns(2).HeaderText = "Descripción"
            .Columns(2).DataPropertyName = "descripcion"
            .Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            ' Fill weights 20, 30, 40 and 10 split the leftover width, so proyecto gets 40 percent
            ' of it and encargado 10 percent.
            .Columns(2).FillWeight = 20

            'cliente
            .Columns(3).HeaderText = "Cliente"
            .Columns(3).DataPropertyName = "cliente"
            .Columns(3).Name = "cliente"
            .Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .Columns(3).FillWeight = 30

            'proyecto
            .Columns(4).HeaderText = "Último proyecto"
            .Columns(4).DataPropertyName = "proyecto"
            .Columns(4).Name = "proyecto"
            .Columns(4).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .Columns(4).FillWeight = 40

            'encargado
            .Columns(5).HeaderText = "Encargado"
            .Columns(5).DataPropertyName = "encargado_nombre"
            .Columns(5).Name = "encargado_nombre"
            .Columns(5).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .Columns(5).FillWeight = 10

            'desactivado
            If tipo.fem_codigos = True Then
                .Columns(6).HeaderText = "Desactivada"
            Else
                .Columns(6).HeaderText = "Desactivado"
            End If
            .Columns(6).Name = "desactivado"
            .Columns(6).DataPropertyName = "desactivado"
            .Columns(6).Width = 80

            '--- columna de unidades, en caso de pertenecer a una lista que tiene unidades -----
            If tipo.tiene_unidades = True Then

                .Columns.Add(New DataGridViewTextBoxColumn)
                .Columns(7).HeaderText = tipo.plural_unidades
                .Columns(7).Name = "unidades"
                .Columns(7).DataPropertyName = "cantidad_unidades"
                .Columns(7).Width = 80
                .Columns(7).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns(7).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            End If
        End With
    End Sub

    Private Sub cargar_lista(preservarSeleccion As Boolean)
        Dim id As Integer = 0
        ' The selected id is read before rebinding, because setting a new DataSource loses the
        ' current selection.
        If preservarSeleccion And dgvLista.SelectedRows.Count > 0 Then
            id = nz_integer(dgvLista.SelectedRows(0).Cells("id").Value)
        End If

        Dim dt As DataTable = Nothing
        Select Case cbbEstado.SelectedIndex
            Case Ver.Activos
                dt = tipo.lista_activos()
                dgvLista.Columns("desactivado").Visible = False
            Case Ver.Inactivos
                dt = tipo.lista_inactivos()
                dgvLista.Columns("desactivado").Visible = False
            Case Ver.Todos
                dt = tipo.lista_todos()
                dgvLista.Columns("desactivado").Visible = True
        End Select

        ' Wrapping the table in a DataView lets filtrar apply RowFilter without another query.
        Dim dv As New DataView(dt)
        With dgvLista
            .DataSource = dv
            If preservarSeleccion Then
                seleccionar_linea(id)
            Else
                .ClearSelection()
            End If

        End With
        ' This reapplies the current search and encargado filters to the new view, and reselects
        ' whichever row is selected at that moment.
        filtrar()

        actualizarTotales()
    End Sub
    ''' <summary>
    ''' Clears the selection, then selects and scrolls to the top the first row whose id equals the
    ''' given one. When no row matches, for example because that row was filtered out, the grid is
    ''' left with no selection.
    ''' </summary>
    Private Sub seleccionar_linea(id As Integer)
        dgvLista.ClearSelection()
        For Each row As DataGridViewRow In dgvLista.Rows
            ' CInt here needs every visible row to have a non-null id.
            If CInt(row.Cells("id").Value).Equals(id) Then
                row.Selected = True
                dgvLista.FirstDisplayedScrollingRowIndex = row.Index
                Exit For
            End If
        Next
    End Sub
    Private Sub filtrar()
        If Not inicializado Then Exit Sub

        Dim dv As DataView = CType(dgvLista.DataSource, DataView)
        Dim filtro As String = ""
        Dim id As Integer = 0

        ' The selected id is captured before RowFilter changes the visible rows, so it can be
        ' reselected afterwards.
        If dgvLista.SelectedRows.Count > 0 Then
            id = nz_integer(dgvLista.SelectedRows(0).Cells("id").Value)
        End If
        If Not String.IsNullOrEmpty(txtBuscar.Text) Then
            ' Brackets, * and % are wrapped in brackets so DataView LIKE matches them literally,
            ' and single quotes are doubled; typing 50% gives '*50[%]*' in each of the four
            ' clauses, and the stars on both sides make it a contains search.
            filtro = String.Format("(codigo like '*{0}*' or descripcion like '*{0}*' or cliente like '*{0}*' or proyecto like '*{0}*')", Regex.Replace(txtBuscar.Text, "[\[\]\*%]", "[$0]").Replace("'", "''"))
        End If

        If nz_integer(cbbEncargado.SelectedValue) <> 0 Then
            If filtro <> "" Then filtro &= " AND "
            ' The match is on the displayed name taken from column 1 of the combo's row, because
            ' the grid holds encargado_nombre rather than an id.
            filtro &= String.Format("encargado_nombre='{0}'", CType(cbbEncargado.SelectedItem, DataRowView)(1).ToString.Replace("'", "''"))
        End If

        ' An empty string removes any filter.
        dv.RowFilter = filtro

        seleccionar_linea(id)

    End Sub
    ''' <summary>
    ''' Reuses the open edit window for this id if se_puede_abrir accepts it; otherwise creates and
    ''' registers a new one. In both cases Show and Focus bring it to the front.
    ''' </summary>
    Private Sub editar()
        If dgvLista.SelectedRows.Count = 0 Then
            Exit Sub
        End If


        Dim id As Integer = CInt(dgvLista.SelectedRows(0).Cells("id").Value)
        Dim fhijo As EditarCodigoReferencia = hijos.referencia(id)
        If se_puede_abrir(fhijo) = False Then
            fhijo = New EditarCodigoReferencia(id)
            hijos.registrar(fhijo)
        End If
        fhijo.Show()
        fhijo.Focus()

    End Sub
    ''' <summary>
    ''' Asks for confirmation using the type's singular name and the code. On success it reloads
    ''' while keeping the selection and closes any open edit window for the deleted code. Any
    ''' exception is shown to the user and the list is not reloaded.
    ''' </summary>
    Private Sub eliminar()
        Dim codigo As New CodigoReferencia(CInt(dgvLista.SelectedRows(0).Cells("id").Value))
        'EJECUTA CONSULTA
        If DialogResult.Yes = MessageBox.Show(String.Format("Desea eliminar {0}: " & vbCrLf & "{1}?", tipo.codigoEnSingular, codigo.codigo), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then
            Try
                codigo.delete()
                cargar_lista(True)
                filtrar()
                'cerrar instancias abierta
                Dim hijo As EditarCodigoReferencia = hijos.referencia(codigo.id)
                If Not IsNothing(hijo) Then hijo.Close()
            Catch ex As System.Exception
                MessageBox.Show(String.Format("No se pudo eliminar {0} {1}: ", tipo.codigoEnSingular, codigo.codigo) & vbCrLf & ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Deletes the selected codes one by one. After a failed delete the user chooses whether to go
    ''' on; stopping and finishing both reload the list without keeping the selection.
    ''' </summary>
    Private Sub eliminar_varios()
        If DialogResult.No = MessageBox.Show(String.Format("Desea eliminar la selección de {0}?", tipo.plural_codigos.ToLower), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then
            Exit Sub
        End If
        'EJECUTA CONSULTA
        For Each dgRow As DataGridViewRow In dgvLista.SelectedRows
            Dim codigo As New CodigoReferencia(CInt(dgRow.Cells("id").Value))
            Try
                codigo.delete()
                Dim hijo As EditarCodigoReferencia = hijos.referencia(codigo.id)
                If Not IsNothing(hijo) Then hijo.Close()
            Catch ex As Dal.Exception
                If DialogResult.No = MessageBox.Show("No se puede eliminar " & tipo.codigoEnSingular & vbCrLf & codigo.codigo & vbCrLf & ex.Message & vbCrLf & "¿Desea continuar eliminando el resto de la selección?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) Then
                    cargar_lista(False)
                    filtrar()
                    Exit Sub
                End If
            End Try
        Next
        cargar_lista(False)
        filtrar()
    End Sub

    Private Sub ver_historial()
        If dgvLista.SelectedRows.Count = 0 Then
            Exit Sub
        End If

    End Sub
    ''' <summary>
    ''' Stores the table under the "Datos" data source, which exportar_excel reads back, then
    ''' prepares the report; the render handler then shows it. An empty table only shows a message.
    ''' </summary>
    Private Sub imprimir(dt As DataTable, reporte As InlineReportSlot)

        If dt.Rows.Count = 0 Then
            MessageBox.Show("No se encontraron datos.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            Exit Sub
        End If

        ReportManager1.DataSources("Datos") = dt

        reporte.Prepare()
    End Sub
    ''' <summary>
    ''' Builds the count text, adding the selection part only when cuentaSel is above 0; for
    ''' example, cuenta 3, cuentaSel 1 and esFemenino True give "3 &lt;plural&gt;  - 1
    ''' seleccionada". A count of 0 uses the plural form.
    ''' </summary>
    Private Function mensajeTotales(singular As String, plural As String, esFemenino As Boolean, cuenta As Integer, cuentaSel As Integer) As String
        Dim mensaje As String = ""
        If cuenta = 1 Then
            mensaje = String.Format("1 {0} ", singular)
        Else
            mensaje = String.Format("{0} {1} ", cuenta, plural)
        End If

        If cuentaSel > 0 Then
            If cuentaSel = 1 Then
                If esFemenino Then
                    mensaje &= " - 1 seleccionada"
                Else
                    mensaje &= " - 1 seleccionado"
                End If
            Else
                If esFemenino Then
                    mensaje &= String.Format(" - {0} seleccionadas", cuentaSel)
                Else
                    mensaje &= String.Format(" - {0} seleccionados", cuentaSel)
                End If
            End If
        End If

        Return mensaje
    End Function
    Private Sub actualizarTotales()

        ' Both labels are cleared first, so an empty grid leaves the status bar blank.
        ToolStripStatusLabel1.Text = ""
        ToolStripStatusLabel2.Text = ""

        If dgvLista.Rows.Count = 0 Then Exit Sub

        ToolStripStatusLabel1.Text = mensajeTotales(tipo.singular_codigos, tipo.plural_codigos, tipo.fem_codigos, dgvLista.RowCount, dgvLista.SelectedRows.Count)
        ToolStripStatusLabel2.Text = ""

        If tipo.tiene_unidades = True Then
            Dim unidades As Integer = 0
            Dim sel As Integer = 0
            ' Sums the units of every visible row and, separately, of the selected rows; rows with
            ' 2 and 5 units, with only the 5 row selected, give a total of 7 and 5 selected.
            For Each row As DataGridViewRow In dgvLista.Rows
                unidades += nz_integer(row.Cells("unidades").Value)
                If row.Selected = True Then
                    sel += nz_integer(row.Cells("unidades").Value)
                End If
            Next
            ToolStripStatusLabel2.Text = mensajeTotales(tipo.singular_unidades, tipo.plural_unidades, tipo.fem_unidades, unidades, sel)

        End If
    End Sub
    Private Sub txtBuscar_TextChanged(sender As Object, e As EventArgs) Handles txtBuscar.TextChanged
        If inicializado Then
            filtrar()
        End If
    End Sub
    Private Sub cbbEncargado_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbEncargado.SelectedIndexChanged
        If inicializado Then
            filtrar()
        End If
    End Sub
    ''' <summary>
    ''' The new window is built from the type instead of an id and is registered in the child
    ''' registry like the edit windows.
    ''' </summary>
    Private Sub AgregarToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AgregarToolStripMenuItem.Click
        'hijo codigos
        Dim fhijo As New EditarCodigoReferencia(tipo)
        hijos.registrar(fhijo)
        fhijo.Show()
    End Sub
    Private Sub cbbEstado_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbEstado.SelectedIndexChanged
        If inicializado Then
            ' A change of state needs a new query, so this reloads the list instead of only
            ' filtering it.
            cargar_lista(False)
            filtrar()
        End If
    End Sub
    Private Sub dgvLista_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvLista.CellDoubleClick
        ' RowIndex -1 is the header row, so double-clicking a header does not open the editor.
        If e.RowIndex <> -1 Then
            editar()
        End If
    End Sub
    Private Sub dgvLista_KeyDown(sender As Object, e As KeyEventArgs) Handles dgvLista.KeyDown

        ' SuppressKeyPress keeps the grid from handling these keys itself, for example moving to
        ' the next row on Enter.
        If dgvLista.SelectedRows.Count = 0 Then Exit Sub
        Select Case e.KeyCode
            Case Keys.Up

                ' Up on the first row moves focus back to the search box and clears the selection;
                ' it pairs with Down in txtBuscar_KeyDown for keyboard travel between search and
                ' results.
                If dgvLista.SelectedRows(0).Index <= 0 Then
                    e.SuppressKeyPress = True
                    txtBuscar.Focus()
                    txtBuscar.SelectAll()
                    dgvLista.ClearSelection()
                End If

            Case Keys.Delete
                e.SuppressKeyPress = True
                ' The number of selected rows chooses between the single confirmation and the
                ' batch delete.
                If dgvLista.SelectedRows.Count = 1 Then
                    eliminar()
                Else
                    eliminar_varios()
                End If

            Case Keys.Enter
                e.SuppressKeyPress = True
                editar()
        End Select
    End Sub
    Private Sub txtBuscar_KeyDown(sender As Object, e As KeyEventArgs) Handles txtBuscar.KeyDown
        ' Down in the search box selects the first visible row and moves focus to the grid.
        If e.KeyCode = Keys.Down AndAlso dgvLista.Rows.Count <> 0 Then
            dgvLista.Rows(0).Selected = True
            dgvLista.Focus()
        End If
    End Sub
    Private Sub VerHistorialToolStripMenuItem_Click(sender As Object, e As EventArgs)
        ver_historial()
    End Sub

    Private Sub CodigosReferencia_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Enter And e.Shift = True Then
            e.Handled = True
            ver_historial()
        End If
    End Sub
    Public Sub cerrar() Implements IFormHijo.cerrar
        Me.Close()
    End Sub

    Private Sub dgvLista_SelectionChanged(sender As Object, e As EventArgs) Handles dgvLista.SelectionChanged
        ' Totals are refreshed so that the selected counts follow the selection, and assigning is
        ' allowed only when rows are selected.
        actualizarTotales()
        AsignarEncargadoToolStripMenuItem.Enabled = dgvLista.SelectedRows.Count > 0
    End Sub

    Private Sub AsignarEncargadoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AsignarEncargadoToolStripMenuItem.Click
        If dgvLista.SelectedRows.Count = 0 Then Exit Sub
        ' The picker lists the active encargados with "id" as the value and "nombre" as the text;
        ' the choice comes back through the Seleccion event.
        selEncargados = New SeleccionarIds(0, tipo.plural_codigos, EncargadoServicio.lista_activos, "id", "nombre", "Seleccione el encargado a asignar", False, False)
        selEncargados.ShowDialog()

    End Sub
    ''' <summary>
    ''' Uses only the first chosen id. It updates every selected code in one statement built from
    ''' the grid ids, then writes the name straight into the cells instead of reloading, so the
    ''' selection and scroll position stay the same.
    ''' </summary>
    Private Sub asignarEncargados(seleccion As List(Of Integer), reporte As Integer) Handles selEncargados.Seleccion
        Dim encargado As New EncargadoServicio(seleccion(0))
        Dim nombre As String = encargado.ref_contacto.nombre_completo
        Dim ids_set As New List(Of Integer)
        For Each row As DataGridViewRow In dgvLista.SelectedRows
            ids_set.Add(row.Cells("id").Value)
        Next
        Query.non_query(String.Format("update referencias.codigos set encargado={0} where id in {1}", Utilidades.fix(encargado.id, True, False), Utilidades.fix(build_criterio("(", ids_set, ")"), False, False)))
        For Each row As DataGridViewRow In dgvLista.SelectedRows
            row.Cells("encargado_nombre").Value = nombre
        Next
        'actualizar combo
        With cbbEncargado
            ' Rebinding the combo and setting SelectedValue to 0 raises SelectedIndexChanged, so
            ' filtrar runs again without an encargado filter.
            .DataSource = EncargadoServicio.lista_combo(tipo.id)
            .ValueMember = "id"
            .DisplayMember = "nombre"
            .SelectedValue = 0
        End With
        MessageBox.Show(String.Format("Asignado con éxito a {0} {1}.", dgvLista.SelectedRows.Count, tipo.singular_codigos), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
        ' The picker is closed here, from the Seleccion handler, which ends its ShowDialog call.
        selEncargados.Close()

    End Sub
    ''' <summary>
    ''' Reloads while keeping the selection, then selects the row whose id equals the one reported
    ''' by the child and makes its code cell current, which also scrolls it into view. Equals on
    ''' Object matches only when the id has the same boxed type as the cell value.
    ''' </summary>
    Private Sub actualizar_hijo(id As Object) Handles hijos_codigos.Actualizar
        cargar_lista(True)
        filtrar()
        For Each row As DataGridViewRow In dgvLista.Rows
            If row.Cells(0).Value.Equals(id) Then
                row.Selected = True
                dgvLista.CurrentCell = row.Cells(1)
            End If
        Next
    End Sub
    Private Sub exportar_excel(sender As Object, e As ExecutingEventArgs)
        ' Marking the action handled stops the viewer's own export, so the "Datos" table set by
        ' imprimir is exported instead.
        e.Handled = True
        Sesion.exportar_reporte(ReportManager1.DataSources("Datos"), "Balance Proyecto")
    End Sub
End Class
End Namespace
