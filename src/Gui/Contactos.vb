' Lists contacts in a grid bound to a DataView over Contacto.lista and narrows it with a RowFilter
' built from the type combo, the segment combo and the search box. From the selected rows it opens
' edit and history windows kept by hijos_historial, deletes, merges and segments contacts, and
' runs date-bounded account, project, loan, consignment and fund reports. Date dialogs hand their
' choice back through Seleccion events into the shared del and al fields. The report methods and
' the GetReportParameter handlers then read those fields, so each dialog must be shown modally
' before they are used. In search mode the form raises Actualizado with the chosen id and closes
' instead of editing.
Imports DORSANIA.Dal
Imports System.Reflection
Imports DORSANIA.Dal.Pg
Imports NPOI.SS.UserModel
Imports System.Windows.Forms
Imports PerpetuumSoft.Reporting.Windows.Forms
Imports PerpetuumSoft.Reporting.Components
Imports PerpetuumSoft.Reporting

Namespace Gui
Public Class Contactos

    ''' <summary>
    ''' The values match cbbFiltro positions, because the search constructor assigns the enum
    ''' straight to SelectedIndex; the combo's item order must follow these numbers.
    ''' </summary>
    Public Enum tipoContacto
        Todos = 0
        Clientes = 1
        Proveedores = 2
        Empleados = 3
    End Enum

    'fechas para los reportes de movimiento
    Private del, al As Date

    ''' <summary>
    ''' True only when the form is built through the search constructor with buscar set.
    ''' Double-click, Enter and a child's Actualizar then hand the id to the caller through
    ''' Actualizado and close the form instead of opening an editor.
    ''' </summary>
    Private busqueda As Boolean

    ''' <summary>
    ''' Filled by bodegasSeleccionadas while the warehouse dialog of verLiquidacion is open, and
    ''' passed to Contacto.liquidacionConsignacion once that dialog closes.
    ''' </summary>
    Private seleccionBodegas As List(Of Integer)

    ''' <summary>
    ''' Holds child editor and history windows under the contact id so they can be found again. Its
    ''' Actualizar event is handled by actualizar, which reloads the list or, in search mode, passes
    ''' the id on.
    ''' </summary>
    Private WithEvents hijos_historial As Hijos

    Public Sub New()
        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        Me.Size = New Size(800, 540)
        Me.hijos_historial = New Hijos(Me)

        ' crearColumnas must run before cargarLista: with AutoGenerateColumns off, the data binds
        ' to these seven columns through DataPropertyName. The "id" column name is what every
        ' Cells("id") lookup relies on.
        Me.crearColumnas()

        ' Raises SelectedIndexChanged and so filtrar, which returns at once because no DataSource
        ' is bound yet; the list therefore first shows unfiltered after cargarLista.
        Me.cbbFiltro.SelectedIndex = 0

        cargarCbbs()

        Me.cargarLista()

        busqueda = False

        Me.Icon = My.Resources.clientes

    End Sub

    ''' <summary>
    ''' Search constructor: filtrar gives the starting contact type, used as a cbbFiltro index.
    ''' Report and segment menu items are hidden and multi-select is turned off, so the caller gets
    ''' back a single id.
    ''' </summary>
    Public Sub New(ByVal buscar As Boolean, Optional ByVal filtrar As tipoContacto = tipoContacto.Todos)
        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        Me.Size = New Size(800, 540)
        Me.hijos_historial = New Hijos(Me)
        dgvLista.AutoGenerateColumns = False

        Me.crearColumnas()

        cargarCbbs()

        Me.cargarLista()

        ' Set after cargarLista, unlike in the other constructor, so the SelectedIndexChanged
        ' handler runs filtrar on loaded data and the starting type filter takes effect.
        Me.cbbFiltro.SelectedIndex = filtrar

        EstadoDeCuentaToolStripMenuItem.Visible = False
        MovimientoCuentaToolStripMenuItem.Visible = False
        ToolStripSeparator1.Visible = False
        ToolStripSeparator2.Visible = False
        ToolStripSeparator3.Visible = False
        ToolStripSeparator4.Visible = False
        ToolStripSeparator5.Visible = False
        ToolStripSeparator6.Visible = False
        EstadoDeCuentaDeProyectosToolStripMenuItem.Visible = False
        MovimientoDeProyectosToolStripMenuItem.Visible = False
        SegmentosToolStripMenuItem.Visible = False
        EstadoDeCuentaToolStripMenuItem.Enabled = False
        MovimientoCuentaToolStripMenuItem.Enabled = False

        LiquidaciónConsignaciónToolStripMenuItem.Visible = False
        LiquidaciónConsignaciónToolStripMenuItem.Enabled = False


        EstadoDePréstamosToolStripMenuItem.Visible = False
        EstadoDePréstamosToolStripMenuItem.Enabled = False
        MovimientoDePréstamosToolStripMenuItem.Visible = False
        MovimientoDePréstamosToolStripMenuItem.Enabled = False
        MovimientoDeFondosToolStripMenuItem.Enabled = False
        MovimientoDeFondosToolStripMenuItem.Visible = False
        ' With one row at most, every SelectedRows(0) read below is the row the user picked.
        dgvLista.MultiSelect = False
        busqueda = buscar

        Me.Icon = My.Resources.clientes

    End Sub

    Private Sub crearColumnas()

        With Me.dgvLista

            'si se llama por el Dispose demora mucho
            .AutoGenerateColumns = False
            ' Seven unbound text columns; the block below addresses them by index 0 to 6. Columns
            ' 5 and 6 are hidden and hold the contact id and segment, which code and RowFilter
            ' read but the user does not see.
            .Columns.AddRange(New DataGridViewColumn() {New DataGridViewTextBoxColumn(), New DataGridViewTextBoxColumn(), New DataGridViewTextBoxColumn(), New DataGridViewTextBoxColumn(), New DataGridViewTextBoxColumn(), New DataGridViewTextBoxColumn(), New DataGridViewTextBoxColumn()})

            .Columns(0).HeaderText = "Tipo"
            .Columns(0).DataPropertyName = "tipo"
            .Columns(0).Name = "tipo"
            .Columns(0).Width = 150

            .Columns(1).HeaderText = "NIT"
            .Columns(1).DataPropertyName = "nit"
            .Columns(1).Width = 100

            .Columns(2).HeaderText = "Nombre"
            .Columns(2).DataPropertyName = "nombre"
            .Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

            .Columns(3).HeaderText = "Factura"
            .Columns(3).DataPropertyName = "nombre_factura"
            .Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

            .Columns(4).HeaderText = "Vendedor"
            .Columns(4).DataPropertyName = "nombre_vendedor"
            .Columns(4).Width = 150


            .Columns(5).DataPropertyName = "id"
            ' The name "id" is what Cells("id") uses in every handler and report parameter below.
            .Columns(5).Name = "id"
            .Columns(5).Visible = False

            .Columns(6).DataPropertyName = "segmento"
            .Columns(6).Visible = False

        End With

    End Sub

    Private Sub cargarCbbs()
        With Me.cbbSegmento

            ' Binds the segment combo to a view of Segmento.listaSeleccion, showing and returning
            ' its id column; that text is what filtrar compares with the hidden segmento column.
            .DataSource = New DataView(Segmento.listaSeleccion)
            .DisplayMember = "id"
            .ValueMember = "id"
            ' Starts with no segment chosen, so no segment condition enters the filter;
            ' segmentoActualizado reruns this after segments change.
            .SelectedIndex = -1

        End With
    End Sub

    Private Sub cargarLista()
        With Me.dgvLista
            ' A new DataView replaces the old one and drops its RowFilter. That is why every
            ' caller that reloads calls filtrar right after. The old selection is dropped first,
            ' so that no event of the rebinding looks up a row that is gone.
            .ClearSelection()
            .DataSource = New DataView(Contacto.lista)
            .ClearSelection()
        End With

    End Sub

    ''' <summary>
    ''' Opens the editor for the first selected row's id. A window hijos_historial already holds for
    ''' that id is reused when Utilidades.se_puede_abrir accepts it; otherwise a new one is created
    ''' and registered.
    ''' </summary>
    Private Sub editar()
        
        If Me.dgvLista.SelectedRows.Count = 0 Then
            Exit Sub
        End If
        Dim id As Integer = Me.dgvLista.SelectedRows(0).Cells("id").Value

        ' TryCast yields Nothing when nothing is stored under the id or when the stored form is
        ' not an EditarContacto, such as a history window.
        Dim editor As EditarContacto = TryCast(Me.hijos_historial.referencia(id), EditarContacto)

        If Not Utilidades.se_puede_abrir(editor) Then
            editor = New EditarContacto(id, "")
            Me.hijos_historial.registrar(editor)
        End If

        editor.Show()
        editor.Focus()
    End Sub

    Private Sub filtrar()

        Dim d As DataView
        Dim filtro As String

        ' The constructors change combo indexes before the grid is bound, and those changes reach
        ' here with no DataSource.
        If IsNothing(Me.dgvLista.DataSource) Then
            Exit Sub
        End If

        d = Me.dgvLista.DataSource

        filtro = ""

        Dim tipos As String = Me.cbbFiltro.SelectedItem.ToString
        If tipos <> "< todos >" Then

            ' Drops the last two characters of the item text and matches the rest anywhere in
            ' tipo. An item such as "Clientes" becomes "Client" and yields "tipo like '*Client*'
            ' AND ".
            tipos = tipos.Remove(tipos.Length - 2, 2)
            filtro = "tipo like '*" & tipos & "*' AND "

        End If

        Dim segmento As String = Me.cbbSegmento.Text
        If Not String.IsNullOrEmpty(segmento) Then

            ' Single quotes are doubled so a segment name containing one cannot end the string
            ' literal in the expression.
            filtro &= "segmento = '" & segmento.Replace("'", "''") & "' AND "

        End If

        ' Each condition ends in " AND ". With no search text, that trailing part is cut off by
        ' removing five characters. With empty text and no other condition, the Else branch runs
        ' and builds like '**' clauses that keep rows where any of the three columns holds a
        ' value. Example: type "Client" and text "ana" give "tipo like '*Client*' AND  ((nombre
        ' like '*ana*') OR (nombre_factura like '*ana*') OR (nit like '*ana*'))".
        If String.IsNullOrEmpty(Me.txtBuscar.Text) And Not String.IsNullOrEmpty(filtro) Then

            filtro = filtro.Remove(filtro.Length - 5, 5)

        Else

            ' Escapes for DataColumn expression syntax. Quotes are doubled, and the wildcards *
            ' and % are wrapped in brackets so typing them searches for the literal character. "["
            ' is bracketed first; done later, it would also rewrite the brackets added for * and
            ' %.
            Dim texto As String = Me.txtBuscar.Text.Replace("'", "''").Replace("[", "[[]").Replace("*", "[*]").Replace("%", "[%]")
            filtro &= " ((nombre like '*" & texto & "*')"
            filtro &= " OR (nombre_factura like '*" & texto & "*')"
            filtro &= " OR (nit like '*" & texto & "*'))"

        End If
        ' Assigning RowFilter refilters the bound view at once, so the grid shows only matching
        ' rows.
        d.RowFilter = filtro

        'para que no se seleccione sin eso, al ir hacia abajo se pierde el foco
        Me.dgvLista.ClearSelection()

    End Sub

    Private Sub eliminar()

        ' Deletion is gated by the Contactos task permission; without it nothing is touched.
        If Not Permiso.permitido(Tarea.Tareas.Contactos) Then

            MessageBox.Show("No tiene permiso para eliminar contactos.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub

        End If

        ' With one selected row, the confirmation names the contact, and the list reloads only if
        ' the delete succeeds. Otherwise one confirmation covers all selected rows. Each delete is
        ' tried on its own, a failure shows its message and the loop goes on, and the list reloads
        ' once at the end.
        If Me.dgvLista.SelectedRows.Count = 1 Then

            ' The Contacto is built from the id so its full name can be shown in the question.
            Dim c As New Contacto(Me.dgvLista.SelectedRows(0).Cells("id").Value)

            If DialogResult.Yes = MessageBox.Show(String.Format(My.Resources.DeseaEliminar, "el contacto", c.nombre_completo), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then

                Try

                    c.delete()
                    Me.cargarLista()
                    Me.filtrar()

                Catch ex As Exception

                    MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)

                End Try

            End If

        Else

            If DialogResult.Yes = MessageBox.Show(String.Format(My.Resources.DeseaEliminarVarios, "los contactos seleccionados"), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then

                For Each f As DataGridViewRow In Me.dgvLista.SelectedRows

                    Dim c As New Contacto(f.Cells("id").Value)

                    Try
                        c.delete()

                    Catch ex As Exception
                        MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End Try

                Next

                Me.cargarLista()
                Me.filtrar()

            End If

        End If

    End Sub

    ''' <summary>
    ''' Callers must make sure a row is selected, since the first selected row's id is read without
    ''' a check; VerHistorialToolStripMenuItem_Click and dgvLista_KeyDown both do so.
    ''' </summary>
    Private Sub verEstadoCuenta()
        Dim i As Integer = Me.dgvLista.SelectedRows(0).Cells("id").Value

        ' hijos_historial is searched with the same id as for editors. TryCast returns Nothing
        ' when the form stored there is not a HistorialContacto, and a new history window is then
        ' created and registered.
        Dim movimiento_historial As HistorialContacto = TryCast(hijos_historial.referencia(i), HistorialContacto)

        If Not Utilidades.se_puede_abrir(movimiento_historial) Then
            movimiento_historial = New HistorialContacto(New Contacto(i))
            hijos_historial.registrar(movimiento_historial)
        End If
        movimiento_historial.Show()
        movimiento_historial.Focus()
    End Sub

#Region "Formulario"

    ''' <summary>
    ''' Segment windows opened from this list are closed along with it when Utilidades allows.
    ''' </summary>
    Private Sub Contactos_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Utilidades.cerrar_si_se_puede(Me.f_segmentos)
        Utilidades.cerrar_si_se_puede(Me.f_segmentar)
    End Sub

    Private Sub Contactos_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'para que no se seleccione sin eso, al ir hacia abajo se pierde el foco
        Me.dgvLista.ClearSelection()

    End Sub

    ''' <summary>
    ''' Filtering runs on every keystroke against the local view, with no trip to the database.
    ''' </summary>
    Private Sub txtBuscar_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBuscar.TextChanged

        Me.filtrar()

    End Sub

    Private Sub AgregarToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles AgregarToolStripMenuItem.Click
        ' A new contact is opened with Integer.MinValue in place of an id, and the trimmed search
        ' text is handed to the editor. It is registered like the other children, whose Actualizar
        ' is handled by actualizar.
        Dim agregar As New EditarContacto(Integer.MinValue, Trim(Me.txtBuscar.Text))
        Me.hijos_historial.registrar(agregar)
        agregar.Show()
        agregar.Focus()
    End Sub

    ''' <summary>
    ''' Shows the full address of the first selected contact; the contact is loaded from its id each
    ''' time the current cell changes.
    ''' </summary>
    Private Sub dgvLista_CurrentCellChanged(sender As Object, e As EventArgs) Handles dgvLista.CurrentCellChanged
        If Me.dgvLista.SelectedRows.Count = 0 Then Exit Sub
        Dim id As Integer = Me.dgvLista.SelectedRows(0).Cells("id").Value
        ' In a single-line If, both colon-joined statements belong to Then, so for ids of zero or
        ' below the label is cleared and the handler leaves.
        If id <= 0 Then Me.lblDireccion.Text = String.Empty : Exit Sub
        Dim c As New Contacto(id)
        Me.lblDireccion.Text = c.direccion_completa
    End Sub

    Private Sub dgvLista_CellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvLista.CellDoubleClick
        ' RowIndex is -1 for a double-click on a column header, which must neither pick nor edit.
        If e.RowIndex = -1 Then Exit Sub
        If busqueda Then
            If Me.dgvLista.SelectedRows.Count <> 0 Then
                ' The caller that subscribed to Actualizado receives the id, and the form then
                ' closes.
                RaiseEvent Actualizado(Me.dgvLista.SelectedRows(0).Cells("id").Value)
                Me.Close()
            End If
        Else
            Me.editar()
        End If
    End Sub

    Private Sub dgvLista_KeyDown(sender As Object, e As KeyEventArgs) Handles dgvLista.KeyDown

        If Me.dgvLista.SelectedRows.Count = 0 Then Exit Sub

        Select Case e.KeyCode

            Case Keys.Up

                ' Up leaves the grid for the search box only from the first row; elsewhere it
                ' moves between rows as usual. This is the counterpart of Down in
                ' txtBuscar_KeyDown.
                If Me.dgvLista.SelectedRows(0).Index > 0 Then Exit Select

                ' SuppressKeyPress keeps the grid from also handling the key.
                e.SuppressKeyPress = True
                Me.txtBuscar.Focus()
                Me.txtBuscar.SelectAll()
                Me.dgvLista.ClearSelection()

            Case Keys.Delete
                Me.eliminar()

            Case Keys.Enter

                ' Suppressing Enter stops the grid from moving to the next row before the action
                ' reads SelectedRows(0).
                e.SuppressKeyPress = True

                ' Shift+Enter opens the history of the selected contact in either mode; plain
                ' Enter picks the contact in search mode or edits it otherwise.
                If e.Shift Then
                    verEstadoCuenta()
                ElseIf busqueda Then
                    RaiseEvent Actualizado(CInt(Me.dgvLista.SelectedRows(0).Cells("id").Value))
                    Me.Close()
                Else
                    Me.editar()
                End If

        End Select

    End Sub

    Private Sub VerHistorialToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VerHistorialToolStripMenuItem.Click
        If Me.dgvLista.SelectedRows.Count = 0 Then Exit Sub
        verEstadoCuenta()
    End Sub

    Private Sub MovimientoDeFondosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MovimientoDeFondosToolStripMenuItem.Click
        If Me.dgvLista.SelectedRows.Count = 0 Then Exit Sub
        verFondos()
    End Sub

    Private Sub txtBuscar_KeyDown(sender As Object, e As KeyEventArgs) Handles txtBuscar.KeyDown
        ' Down selects row 0 and moves focus into the grid so arrow keys carry on there; with an
        ' empty list the key does nothing here.
        If e.KeyCode = Keys.Down AndAlso Me.dgvLista.Rows.Count <> 0 Then
            Me.dgvLista.Rows(0).Selected = True
            Me.dgvLista.Focus()
        End If
    End Sub

    Private Sub LiquidaciónConsignaciónToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LiquidaciónConsignaciónToolStripMenuItem.Click
        If Me.dgvLista.SelectedRows.Count = 0 Then Exit Sub
        verLiquidacion()
    End Sub

    Private Sub cbbFiltro_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbFiltro.SelectedIndexChanged
        Me.filtrar()
    End Sub
    Private Sub EditarListaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EditarListaToolStripMenuItem.Click
        ' A single Segmentos window is kept and brought forward instead of opening a second one.
        If Not Utilidades.se_puede_abrir(Me.f_segmentos) Then f_segmentos = New Segmentos
        Me.f_segmentos.Show()
        Me.f_segmentos.Focus()
    End Sub
    Private Sub SegmentarSelecciónToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SegmentarSelecciónToolStripMenuItem.Click
        If Me.dgvLista.SelectedRows.Count = 0 Then Exit Sub
        ' Shown modally; its Seleccion event reaches categorizar, which applies the chosen segment
        ' to the selected rows.
        f_segmentar = New SeleccionarSegmentos("Seleccione el segmento deseado.", False)
        f_segmentar.ShowDialog()
    End Sub
    ''' <summary>
    ''' TextUpdate fires as the user types. Only an emptied box clears the selection and refilters,
    ''' which drops the segment condition.
    ''' </summary>
    Private Sub cbbSegmento_TextUpdate(sender As Object, e As EventArgs) Handles cbbSegmento.TextUpdate
        If String.IsNullOrEmpty(Me.cbbSegmento.Text) Then
            Me.cbbSegmento.SelectedIndex = -1
            Me.filtrar()
        End If
    End Sub

    Private Sub cbbSegmento_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbSegmento.SelectedIndexChanged
        Me.filtrar()
    End Sub

    Private Sub UnificarSeleccionadosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles UnificarSeleccionadosToolStripMenuItem.Click

        ' At least two rows are needed: one is kept and the others are merged into it.
        If Me.dgvLista.SelectedRows.Count <= 1 Then Exit Sub

        ' The row at SelectedRows index 0 is the one kept; the ids of the rest are collected for
        ' Contacto.unificar.
        Dim principal As Integer = dgvLista.SelectedRows(0).Cells("id").Value
        Dim seleccion As New List(Of Integer)

        ' The loop stops at index 1 so row 0 stays. Each other row is also deleted from the bound
        ' view before the list is rebuilt from Contacto.lista.
        For i As Integer = Me.dgvLista.SelectedRows.Count - 1 To 1 Step -1
            seleccion.Add(Me.dgvLista.SelectedRows(i).Cells("id").Value)
            CType(Me.dgvLista.SelectedRows(i).DataBoundItem, DataRowView).Delete()
        Next

        Contacto.unificar(seleccion, principal)
        Me.cargarLista()
        Me.filtrar()

        MessageBox.Show("Contactos unificados con éxito.", My.Application.Info.AssemblyName, MessageBoxButtons.OK, MessageBoxIcon.Information)

    End Sub

#End Region

#Region "Reportes de Estado y Movimiento"

    ''' <summary>
    ''' Each report slot field is WithEvents. When a new InlineReportSlot is assigned, the
    ''' RenderCompleted and GetReportParameter handlers move from the old object to the new one.
    ''' </summary>
    Private WithEvents ImpresionEstado As PerpetuumSoft.Reporting.Components.InlineReportSlot 

    Private WithEvents ImpresionMovimiento As PerpetuumSoft.Reporting.Components.InlineReportSlot

    Private WithEvents ImpresionEstadoProyectos As PerpetuumSoft.Reporting.Components.InlineReportSlot

    Private WithEvents ImpresionMovimientoProyectos As PerpetuumSoft.Reporting.Components.InlineReportSlot

    Private WithEvents ImpresionEstadoPrestamos As PerpetuumSoft.Reporting.Components.InlineReportSlot

    Private WithEvents ImpresionMovimientoPrestamos As PerpetuumSoft.Reporting.Components.InlineReportSlot

    Private Sub EstadoDeCuentaToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles EstadoDeCuentaToolStripMenuItem.Click

        If Me.dgvLista.SelectedRows.Count = 0 Then Exit Sub

        ' A date dialog left over from a previous run is disposed before a new one is made.
        If Utilidades.se_puede_abrir(Me.f_fecha) Then Me.f_fecha.Dispose()
        f_fecha = New SeleccionarFecha("Fecha de corte estado de cuenta")

        'fecha inicio
        del = Nothing

        ' del was reset just before and is set only by obtener_fecha when the dialog raises
        ' Seleccion. If the user closes it without choosing, del stays at the default Date and the
        ' check below skips the report.
        f_fecha.ShowDialog(Me)

        Dim lista_contactos As New List(Of String)

        ' All selected contacts go into one statement; their ids become a comma-separated list for
        ' the due-dates query.
        For Each r As DataGridViewRow In Me.dgvLista.SelectedRows
            lista_contactos.Add(r.Cells("id").Value.ToString)
        Next

        If del <> Nothing Then

            ' estado_cuenta returns Nothing when there is nothing to show, and that is checked
            ' before any report work.
            Dim d As System.Data.DataSet = Contacto.estado_cuenta(lista_contactos, del)

            If IsNothing(d) Then
                MessageBox.Show("No se encontraron datos.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            Me.Cursor = Cursors.WaitCursor
            Try

                If Not IsNothing(Me.ImpresionEstado) Then Me.ImpresionEstado.Dispose()
                Me.ImpresionEstado = New InlineReportSlot

                ' The data sources must be on ReportManager1 before Prepare, which raises
                ' GetReportParameter and RenderCompleted on this slot.
                Formato.prepararCombinado(Me.ReportManager1, Me.ImpresionEstado, d, "estado_cuenta")

                ' Adds the due-dates table under the name "vencimientos". It comes from a resource
                ' query formatted with the cut-off date through Utilidades.fix and the joined id
                ' list.
                Me.ReportManager1.DataSources.Add("vencimientos", Pg.Query.tabla(String.Format(My.Resources.qry_estado_cuenta_contacto_vencimientos, Utilidades.fix(del, True, False), String.Join(",", lista_contactos)), "tabla"))

                Me.ImpresionEstado.Prepare()

            Catch ex As Exception

                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                ' The cursor is reset in the handler and again after the Try, so it returns to
                ' normal on both paths.
                Me.Cursor = Cursors.Default

            End Try
            Me.Cursor = Cursors.Default
        End If

    End Sub

    Private Sub MovimientoCuentaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MovimientoCuentaToolStripMenuItem.Click

        If Me.dgvLista.SelectedRows.Count = 0 Then Exit Sub

        If Utilidades.se_puede_abrir(Me.f_rango) Then Me.f_rango.Dispose()

        del = Nothing
        al = Nothing

        f_rango = New SeleccionarRango("Fechas de movimiento de cuenta", True)
        ' Cancel leaves at once. Closing the range dialog without a choice leaves del or al at the
        ' default Date, which the next check catches.
        If f_rango.ShowDialog = DialogResult.Cancel Then Exit Sub

        ' Or evaluates both sides; the report needs both ends of the range.
        If del = Nothing Or al = Nothing Then Exit Sub

        Dim lista_contactos As New List(Of String)

        For Each r As DataGridViewRow In Me.dgvLista.SelectedRows
            lista_contactos.Add(r.Cells("id").Value.ToString)
        Next

        ' As with estado_cuenta, Nothing stands for no data.
        Dim d As System.Data.DataSet = Contacto.movimiento_cuenta(lista_contactos, del, al)

        If IsNothing(d) Then
            MessageBox.Show("No se encontraron datos.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor

        Try

            If Not IsNothing(Me.ImpresionMovimiento) Then Me.ImpresionMovimiento.Dispose()
            Me.ImpresionMovimiento = New InlineReportSlot

            Formato.prepararCombinado(Me.ReportManager1, Me.ImpresionMovimiento, d, "movimiento_cuenta")

            Me.ImpresionMovimiento.Prepare()

        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Me.Cursor = Cursors.Default
        End Try
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Unlike the account statement, which covers every selected contact, this report covers only
    ''' the first selected one.
    ''' </summary>
    Private Sub EstadoDeCuentaDeProyectosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EstadoDeCuentaDeProyectosToolStripMenuItem.Click

        If Me.dgvLista.SelectedRows.Count = 0 Then Exit Sub

        If Utilidades.se_puede_abrir(Me.f_fecha) Then Me.f_fecha.Dispose()
        f_fecha = New SeleccionarFecha("Estado de Proyectos")

        'fecha final
        del = Nothing

        If f_fecha.ShowDialog() = DialogResult.Cancel Then Exit Sub

        Dim id As Integer = Me.dgvLista.SelectedRows(0).Cells("id").Value

        If del <> Nothing Then

            Dim d As System.Data.DataTable = Contacto.estado_proyectos(id, del)

            ' estado_proyectos returns a DataTable, so an empty result is detected by row count
            ' rather than by Nothing.
            If d.Rows.Count = 0 Then
                MessageBox.Show("No se encontraron datos.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            Me.Cursor = Cursors.WaitCursor
            Try

                If Not IsNothing(Me.ImpresionEstadoProyectos) Then Me.ImpresionEstadoProyectos.Dispose()
                Me.ImpresionEstadoProyectos = New InlineReportSlot

                ' preparar takes a single table, where prepararCombinado takes a DataSet.
                Formato.preparar(Me.ReportManager1, Me.ImpresionEstadoProyectos, d, "estado_cuenta_proyectos")

                Me.ImpresionEstadoProyectos.Prepare()

            Catch ex As Exception

                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Me.Cursor = Cursors.Default

            End Try
            Me.Cursor = Cursors.Default
        End If

    End Sub

    Private Sub MovimientoDeProyectosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MovimientoDeProyectosToolStripMenuItem.Click

        If Me.dgvLista.SelectedRows.Count = 0 Then Exit Sub

        If Utilidades.se_puede_abrir(Me.f_rango) Then Me.f_rango.Dispose()

        del = Nothing
        al = Nothing

        f_rango = New SeleccionarRango("Fechas de movimiento de cuenta", True)
        If f_rango.ShowDialog = DialogResult.Cancel Then Exit Sub

        If del = Nothing Or al = Nothing Then Exit Sub

        ' Only the first selected contact's movement between del and al is fetched.
        Dim d As System.Data.DataTable = Contacto.movimiento_proyectos(Me.dgvLista.SelectedRows(0).Cells("id").Value, del, al)

        If d.Rows.Count = 0 Then
            MessageBox.Show("No se encontraron datos.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor
        Try

            If Not IsNothing(Me.ImpresionMovimientoProyectos) Then Me.ImpresionMovimientoProyectos.Dispose()
            Me.ImpresionMovimientoProyectos = New InlineReportSlot

            Formato.preparar(Me.ReportManager1, Me.ImpresionMovimientoProyectos, d, "movimiento_cuenta_proyectos")

            Me.ImpresionMovimientoProyectos.Prepare()

        Catch ex As Exception

            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Me.Cursor = Cursors.Default

        End Try
        Me.Cursor = Cursors.Default

    End Sub

    Private Sub EstadoDeCuentaPréstamosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EstadoDePréstamosToolStripMenuItem.Click

        If Me.dgvLista.SelectedRows.Count = 0 Then Exit Sub

        If Utilidades.se_puede_abrir(Me.f_fecha) Then Me.f_fecha.Dispose()
        f_fecha = New SeleccionarFecha("Estado de Préstamos")

        'fecha final
        del = Nothing

        If f_fecha.ShowDialog() = DialogResult.Cancel Then Exit Sub

        Dim id As Integer = Me.dgvLista.SelectedRows(0).Cells("id").Value

        If del <> Nothing Then

            ' Same flow as the project statement, with loan data for the first selected contact as
            ' of del.
            Dim d As System.Data.DataTable = Contacto.estado_prestamos(id, del)

            If d.Rows.Count = 0 Then
                MessageBox.Show("No se encontraron datos.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            Me.Cursor = Cursors.WaitCursor
            Try

                If Not IsNothing(Me.ImpresionEstadoPrestamos) Then Me.ImpresionEstadoPrestamos.Dispose()
                Me.ImpresionEstadoPrestamos = New InlineReportSlot

                Formato.preparar(Me.ReportManager1, Me.ImpresionEstadoPrestamos, d, "estado_prestamos")

                Me.ImpresionEstadoPrestamos.Prepare()

            Catch ex As Exception

                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Me.Cursor = Cursors.Default

            End Try
            Me.Cursor = Cursors.Default
        End If

    End Sub

    Private Sub MovimientoDePréstamosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MovimientoDePréstamosToolStripMenuItem.Click

        If Me.dgvLista.SelectedRows.Count = 0 Then Exit Sub

        If Utilidades.se_puede_abrir(Me.f_rango) Then Me.f_rango.Dispose()
        f_rango = New SeleccionarRango("Movimiento de Préstamos", True)

        del = Nothing
        al = Nothing

        If f_rango.ShowDialog = DialogResult.Cancel Then Exit Sub

        Dim id As Integer = Me.dgvLista.SelectedRows(0).Cells("id").Value

        If del = Nothing Or al = Nothing Then Exit Sub

        ' Loan movement for the first selected contact between del and al; an empty table shows a
        ' warning instead of a report.
        Dim d As System.Data.DataTable = Contacto.movimiento_prestamos(id, del, al)

        If d.Rows.Count = 0 Then
            MessageBox.Show("No se encontraron datos.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor
        Try

            If Not IsNothing(Me.ImpresionMovimientoProyectos) Then Me.ImpresionMovimientoProyectos.Dispose()
            Me.ImpresionMovimientoProyectos = New InlineReportSlot

            Formato.preparar(Me.ReportManager1, Me.ImpresionMovimientoProyectos, d, "movimiento_prestamos")

            Me.ImpresionMovimientoProyectos.Prepare()

        Catch ex As Exception

            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Me.Cursor = Cursors.Default

        End Try
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Opens the rendered report in a preview owned by this form and routes its Export action to
    ''' exportarInformesExcel. An InvalidOperationException here is swallowed, so neither a preview
    ''' nor a message appears.
    ''' </summary>
    Private Sub EstadoCuenta_RenderCompleted(ByVal sender As Object, ByVal e As System.EventArgs) Handles ImpresionEstado.RenderCompleted
        Try
            Dim preview As New PreviewReport(ImpresionEstado)
            AddHandler preview.ReportViewer.Actions.Item("Export").Executing, AddressOf exportarInformesExcel
            preview.Show(Me)
        Catch ex As InvalidOperationException

            'no se pq método se cierra el visual studio

        End Try

    End Sub

    ''' <summary>
    ''' Same preview handling for the account movement report.
    ''' </summary>
    Private Sub MovimientoCuenta_RenderCompleted(ByVal sender As Object, ByVal e As System.EventArgs) Handles ImpresionMovimiento.RenderCompleted
        Try
            Dim preview As New PreviewReport(ImpresionMovimiento)
            AddHandler preview.ReportViewer.Actions.Item("Export").Executing, AddressOf exportarInformesExcel
            preview.Show(Me)
        Catch ex As InvalidOperationException
            'no se pq método se cierra el visual studio
        End Try

    End Sub

    ''' <summary>
    ''' Same preview handling for the project statement.
    ''' </summary>
    Private Sub EstadoProyectos_RenderCompleted(sender As Object, e As EventArgs) Handles ImpresionEstadoProyectos.RenderCompleted
        Try
            Dim preview As New PreviewReport(ImpresionEstadoProyectos)
            AddHandler preview.ReportViewer.Actions.Item("Export").Executing, AddressOf exportarInformesExcel
            preview.Show(Me)
        Catch ex As InvalidOperationException

        End Try
    End Sub

    ''' <summary>
    ''' Same preview handling for the slot used by project and loan movement.
    ''' </summary>
    Private Sub MovimientoProyectos_RenderCompleted(sender As Object, e As EventArgs) Handles ImpresionMovimientoProyectos.RenderCompleted
        Try
            Dim preview As New PreviewReport(ImpresionMovimientoProyectos)
            AddHandler preview.ReportViewer.Actions.Item("Export").Executing, AddressOf exportarInformesExcel
            preview.Show(Me)
        Catch ex As InvalidOperationException

        End Try
    End Sub


    ''' <summary>
    ''' Same preview handling for the loan statement.
    ''' </summary>
    Private Sub EstadoPrestamos_RenderCompleted(sender As Object, e As EventArgs) Handles ImpresionEstadoPrestamos.RenderCompleted
        Try
            Dim preview As New PreviewReport(ImpresionEstadoPrestamos)
            AddHandler preview.ReportViewer.Actions.Item("Export").Executing, AddressOf exportarInformesExcel
            preview.Show(Me)
        Catch ex As InvalidOperationException

        End Try
    End Sub

    Private Sub MovimientoPrestamos_RenderCompleted(sender As Object, e As EventArgs) Handles ImpresionMovimientoPrestamos.RenderCompleted
        Try
            Dim preview As New PreviewReport(ImpresionMovimientoPrestamos)
            AddHandler preview.ReportViewer.Actions.Item("Export").Executing, AddressOf exportarInformesExcel
            preview.Show(Me)
        Catch ex As InvalidOperationException

        End Try
    End Sub

    ''' <summary>
    ''' Serves the three statement slots: the report gets the full name of the first selected
    ''' contact and del as the cut-off date in dd/MM/yyyy. It reads the grid at render time, so it
    ''' names the first selected row even when several contacts were printed.
    ''' </summary>
    Private Sub EstadoCuenta_GetReportParameter(ByVal sender As System.Object, ByVal e As PerpetuumSoft.Reporting.Components.GetReportParameterEventArgs) Handles ImpresionEstadoPrestamos.GetReportParameter, ImpresionEstado.GetReportParameter, ImpresionEstadoProyectos.GetReportParameter

        Dim cliente As New Contacto(Me.dgvLista.SelectedRows(0).Cells("id").Value)
        e.Parameters("cliente").Value = cliente.nombre_completo
        e.Parameters("fecha").Value = Me.del.ToString("dd/MM/yyyy")


    End Sub

    ''' <summary>
    ''' Serves the three movement slots and gives del and al as the range bounds in dd/MM/yyyy.
    ''' </summary>
    Private Sub MovimientoCuenta_GetReportParameter(sender As Object, e As GetReportParameterEventArgs) Handles ImpresionMovimiento.GetReportParameter, ImpresionMovimientoProyectos.GetReportParameter, ImpresionMovimientoPrestamos.GetReportParameter

        Dim cliente As New Contacto(Me.dgvLista.SelectedRows(0).Cells("id").Value)
        e.Parameters("cliente").Value = cliente.nombre_completo
        e.Parameters("del").Value = del.ToString("dd/MM/yyyy")
        e.Parameters("al").Value = al.ToString("dd/MM/yyyy")

    End Sub

#End Region

#Region "Liquidación de Consignación"

    ''' <summary>
    ''' Unlike the slots above, this one is created once with the form and reused for every run.
    ''' </summary>
    Private WithEvents ImpresionLiquidacion As New InlineReportSlot

    ''' <summary>
    ''' Asks first for a sales date range and then for the selected supplier's consignment
    ''' warehouses in that range, and prints the settlement for those warehouses. The wait cursor is
    ''' set at the start, so every early exit resets it.
    ''' </summary>
    Private Sub verLiquidacion()
        Me.Cursor = Cursors.WaitCursor

        If Utilidades.se_puede_abrir(Me.f_rango) Then Me.f_rango.Dispose()

        f_rango = New SeleccionarRango("Fechas de ventas", True)
        If f_rango.ShowDialog = DialogResult.Cancel Then

            ' On cancel the shared dates are cleared so a later report does not read this range.
            del = Nothing
            al = Nothing
            Me.Cursor = Cursors.Default
            Exit Sub

        End If

        If Utilidades.se_puede_abrir(Me.f_bodegas) Then Me.f_bodegas.Dispose()

        Dim id As Integer = Me.dgvLista.SelectedRows(0).Cells("id").Value

        ' Both colon-joined statements run only when a date is missing.
        If del = Nothing Or al = Nothing Then Me.Cursor = Cursors.Default : Exit Sub

        ' The warehouses offered are the supplier's consignment warehouses between del and al; the
        ' choice comes back through bodegasSeleccionadas into seleccionBodegas.
        f_bodegas = New SeleccionarIds(0, "Liquidación Consignación", Bodega.listaConsignacionProveedor(id, del, al), "id", "nombre", "Seleccione las bodegas para el reporte", True, True)
        If f_bodegas.ShowDialog = DialogResult.Cancel Then Me.Cursor = Cursors.Default : Exit Sub

        Try

            Formato.preparar(Me.ReportManager1, Me.ImpresionLiquidacion, Contacto.liquidacionConsignacion(id, del, al, seleccionBodegas), "liquidaciones_consignacion")
            Me.ImpresionLiquidacion.Prepare()

        Catch ex As Exception

            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Me.Cursor = Cursors.Default

        End Try
        Me.Cursor = Cursors.Default

    End Sub

    Private Sub ImpresionLiquidacion_GetReportParameter(ByVal sender As System.Object, ByVal e As PerpetuumSoft.Reporting.Components.GetReportParameterEventArgs) Handles ImpresionLiquidacion.GetReportParameter

        ' With no selected row, the parameters are left as they are.
        If Me.dgvLista.SelectedRows.Count < 1 Then Exit Sub

        Dim p As New Contacto(Me.dgvLista.SelectedRows(0).Cells("id").Value)
        e.Parameters("proveedor").Value = p.nombre_completo
        ' ToShortDateString follows the current culture's short date format, unlike the fixed
        ' dd/MM/yyyy of the statement reports.
        e.Parameters("del").Value = del.ToShortDateString
        e.Parameters("al").Value = al.ToShortDateString

    End Sub

    Private Sub ImpresionLiquidacion_RenderCompleted(ByVal sender As Object, ByVal e As System.EventArgs) Handles ImpresionLiquidacion.RenderCompleted

        ' The preview carries the reports icon, and its Export goes to exportarExcel.
        Dim preview As New PreviewReport(ImpresionLiquidacion)
        preview.Icon = My.Resources.reportes
        AddHandler preview.ReportViewer.Actions.Item("Export").Executing, AddressOf exportarExcel
        preview.Show(Me)

    End Sub

    ''' <summary>
    ''' Takes over the Export action and sends the "Datos" data source to Sesion.exportar_reporte
    ''' under the title "Compra".
    ''' </summary>
    Private Sub exportarExcelFondos(ByVal sender As Object, ByVal e As ExecutingEventArgs)

        e.Handled = True
        Sesion.exportar_reporte(ReportManager1.DataSources.Item("Datos"), "Compra")

    End Sub

#End Region
#Region "Movimiento Fondos"

    ''' <summary>
    ''' Created once with the form and reused for every fund report.
    ''' </summary>
    Private WithEvents ImpresionFondos As New InlineReportSlot

    ''' <summary>
    ''' Asks for a date range and prints the bank fund movement of the first selected contact in it,
    ''' using FondoBanco.reporte_movimiento_contacto.
    ''' </summary>
    Private Sub verFondos()
        Me.Cursor = Cursors.WaitCursor

        If Utilidades.se_puede_abrir(Me.f_rango) Then Me.f_rango.Dispose()

        f_rango = New SeleccionarRango("Fechas para el reporte", True)
        If f_rango.ShowDialog = DialogResult.Cancel Then

            del = Nothing
            al = Nothing
            Me.Cursor = Cursors.Default
            Exit Sub

        End If

        Dim id As Integer = Me.dgvLista.SelectedRows(0).Cells("id").Value

        If del = Nothing Or al = Nothing Then Me.Cursor = Cursors.Default : Exit Sub

        Try
            Formato.preparar(Me.ReportManager1, Me.ImpresionFondos, FondoBanco.reporte_movimiento_contacto(id, del, al), "movimiento_fondos_contacto")
            Me.ImpresionFondos.Prepare()
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Me.Cursor = Cursors.Default
        End Try
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Gives the contact name and range in short date format; with no selected row, the parameters
    ''' are left as they are.
    ''' </summary>
    Private Sub ImpresionFondos_GetReportParameter(sender As Object, e As GetReportParameterEventArgs) Handles ImpresionFondos.GetReportParameter
        If Me.dgvLista.SelectedRows.Count < 1 Then Exit Sub

        Dim p As New Contacto(Me.dgvLista.SelectedRows(0).Cells("id").Value)
        e.Parameters("nombre_contacto").Value = p.nombre_completo
        e.Parameters("del").Value = del.ToShortDateString()
        e.Parameters("al").Value = al.ToShortDateString()

    End Sub

    Private Sub ImpresionFondos_RenderCompleted(sender As Object, e As EventArgs) Handles ImpresionFondos.RenderCompleted
        Dim preview As New PreviewReport(ImpresionFondos)
        preview.Icon = My.Resources.reportes
        AddHandler preview.ReportViewer.Actions.Item("Export").Executing, AddressOf exportarExcel
        preview.Show(Me)
    End Sub

    ''' <summary>
    ''' Setting Handled takes the export away from the viewer's own action. The "Datos" data source
    ''' is exported through Sesion.exportar_reporte under "Movimiento Fondos"; both the consignment
    ''' and the fund previews use this.
    ''' </summary>
    Private Sub exportarExcel(ByVal sender As Object, ByVal e As ExecutingEventArgs)

        e.Handled = True
        Sesion.exportar_reporte(ReportManager1.DataSources.Item("Datos"), "Movimiento Fondos")

    End Sub
#End Region

    ''' <summary>
    ''' Raised with the chosen contact id in search mode. It is typed Object, and actualizar
    ''' forwards whatever id a child passes.
    ''' </summary>
    Public Event Actualizado(ByVal id As Object)
    Private Sub actualizar(ByVal id As Object) Handles hijos_historial.Actualizar

        ' In search mode a child's update ends the search with that id; otherwise the list is
        ' rebuilt and refiltered.
        If busqueda Then
            RaiseEvent Actualizado(id)
            Me.Close()
        Else
            Me.cargarLista()
            Me.filtrar()

            ' After the reload, the row with the updated id is selected. CurrentCell is set to
            ' column 1 because a cell in a hidden column such as id cannot become current; setting
            ' it also scrolls the row into view.
            For Each r As DataGridViewRow In Me.dgvLista.Rows
                If CInt(r.Cells("id").Value) = CInt(id) Then
                    r.Selected = True
                    Me.dgvLista.CurrentCell = r.Cells(1)
                End If
            Next
        End If

    End Sub

    Private WithEvents f_segmentos As Segmentos
    Private WithEvents f_segmentar As SeleccionarSegmentos


    ''' <summary>
    ''' Applies the first chosen segment, resultado.Item(0), to every selected row. It then reloads
    ''' and refilters so the hidden segmento column and the segment filter reflect the change.
    ''' </summary>
    Private Sub categorizar(ByVal resultado As List(Of String)) Handles f_segmentar.Seleccion

        Dim sIds As String = "("

        For Each r As DataGridViewRow In Me.dgvLista.SelectedRows
            sIds &= CStr(r.Cells("id").Value) & ", "
        Next
        sIds = sIds.Remove(sIds.Length - 2, 2)
        sIds &= ")"

        Segmento.segmentarContactos(resultado.Item(0), Me.dgvLista.SelectedRows)

        Me.cargarLista()
        Me.filtrar()
        MessageBox.Show("Segmentos actualizados con éxito.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    
    ''' <summary>
    ''' Each dialog field is WithEvents so its Seleccion event reaches obtener_fecha, obtenerRango
    ''' or bodegasSeleccionadas.
    ''' </summary>
    Private WithEvents f_fecha As SeleccionarFecha

    Private WithEvents f_rango As SeleccionarRango

    Private WithEvents f_bodegas As SeleccionarIds
    Private WithEvents f_contactos As Contactos

    ''' <summary>
    ''' After segments are edited, the combo is rebound to the new list and left with nothing
    ''' selected.
    ''' </summary>
    Private Sub segmentoActualizado() Handles f_segmentos.Actualizado

        Me.cargarCbbs()

    End Sub

    ''' <summary>
    ''' Writes only del; reports that take a single date read it as the cut-off.
    ''' </summary>
    Private Sub obtener_fecha(ByVal fecha As Date) Handles f_fecha.Seleccion
        del = fecha
    End Sub

    ''' <summary>
    ''' The parameters shadow the fields, so Me. is needed to write the shared del and al.
    ''' </summary>
    Private Sub obtenerRango(ByVal del As Date, ByVal al As Date) Handles f_rango.Seleccion
        Me.del = del
        Me.al = al
    End Sub

    ''' <summary>
    ''' Serves the previews of the statement and movement reports, exporting the "Datos" data source
    ''' under the title "Exportado" instead of using the viewer's own export.
    ''' </summary>
    Private Sub exportarInformesExcel(ByVal sender As Object, ByVal e As ExecutingEventArgs)
        e.Handled = True
        Sesion.exportar_reporte(ReportManager1.DataSources.Item("Datos"), "Exportado")
    End Sub

    ''' <summary>
    ''' Stores the chosen warehouse ids for verLiquidacion to pass on once the dialog closes.
    ''' </summary>
    Private Sub bodegasSeleccionadas(ByVal seleccion As List(Of Integer), reporte As Integer) Handles f_bodegas.Seleccion
        seleccionBodegas = seleccion
    End Sub

End Class

End Namespace
