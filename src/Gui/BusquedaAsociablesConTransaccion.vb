' A search dialog that lists documents that can be associated with a transaction, either
' receivable or payable, read from a database function that takes the dollar flag, a maximum
' amount and an exchange rate. inicializar stores those settings, builds the grid columns and
' calls cargar_lista, which loads the rows and the user and document-type filter lists. After
' that, filtrar narrows the loaded DataView in memory whenever a combo or the search text changes.
' Choosing rows by double-click or Enter raises seleccionado or seleccionados with each document's
' amount still to associate, then closes the form.
Option Strict Off
Option Explicit On

Imports DORSANIA.Dal

Namespace Gui
Public Class BusquedaAsociablesConTransaccion
    ''' <summary>
    ''' Display text of the catch-all entry added to both filter combos; its value is '%', which
    ''' RowFilter LIKE treats as a wildcard, so choosing it lets every row through.
    ''' </summary>
    Private Const FILTRO_TODOS As String = " < todos >"

    ''' <summary>
    ''' Stays False until the first cargar_lista inside inicializar has finished, so the
    ''' SelectedIndexChanged events raised while the combos are being bound do not run filtrar
    ''' before the grid holds a DataView.
    ''' </summary>
    Private inicializado As Boolean

    ''' <summary>
    ''' Raised for one chosen row with the document rebuilt from the hidden id, tipodoc and
    ''' tipodoc_nombre cells and the row's por_asociar value passed through Utilidades.nz_decimal.
    ''' </summary>
    Public Event seleccionado(ByVal documento As IAsociableConTransaccion, ByVal porAsociar As Decimal)
    ''' <summary>
    ''' Raised instead of seleccionado when Enter is pressed with more than one row selected.
    ''' </summary>
    Public Event seleccionados(ByVal docs As Dictionary(Of IAsociableConTransaccion, Decimal))

    ''' <summary>
    ''' Format of the Total column; it must be set before crear_columnas, which copies it into the
    ''' column style.
    ''' </summary>
    Private formato As String

    ' si esta variable es True entonces el precio es $ y se puede fraccionar
    Private es_dolares As Boolean

    ''' <summary>
    ''' Chooses between the por_cobrar and por_pagar database functions and sets the window title.
    ''' </summary>
    Private es_por_cobrar As Boolean

    ''' <summary>
    ''' Sent with es_dolares and tasa_dolares as the three arguments of the database function, each
    ''' passed through Utilidades.fix.
    ''' </summary>
    Private monto_maximo As Decimal

    Private tasa_dolares As Decimal

    Public Sub New(ByVal por_cobrar As Boolean, ByVal dolares As Boolean, ByVal monto As Decimal, ByVal tasa As Decimal)
        InitializeComponent()

        ' The columns are declared by hand in crear_columnas, so automatic generation is switched
        ' off before any DataView is bound.
        dgvLista.AutoGenerateColumns = False

        Me.Size = New Size(1150, 600)
        Me.Icon = My.Resources.busqueda

        Me.inicializar(por_cobrar, dolares, monto, tasa)
    End Sub

    ''' <summary>
    ''' Order matters here: the flags and formato are set first, then the columns are built using
    ''' formato, then the data is loaded, and only then is inicializado set so that later combo or
    ''' text changes start filtering.
    ''' </summary>
    Public Sub inicializar(ByVal por_cobrar As Boolean, ByVal dolares As Boolean, ByVal monto As Decimal, ByVal tasa As Decimal)
        Me.es_por_cobrar = por_cobrar
        If Me.es_por_cobrar Then
            Me.Text = "Búsqueda Documentos por Cobrar"
        Else
            Me.Text = "Búsqueda Documentos por Pagar"
        End If

        Me.monto_maximo = monto
        Me.tasa_dolares = tasa

        Me.es_dolares = dolares
        Me.formato = Constantes.FMoneda

        If Me.es_dolares Then
            ' With this format, 1234.5 shows as $1,234.50 and -1234.5 shows as ($1,234.50).
            Me.formato = "$#,##0.00;($#,##0.00)"
        End If

        crear_columnas()
        cargar_lista()
        Me.inicializado = True

        ' Focus goes to the grid only when there are rows; otherwise it stays where the designer
        ' put it.
        If dgvLista.Rows.Count > 0 Then
            dgvLista.Focus()
        End If
    End Sub

    Private Sub BusquedaAsociablesConTransaccion_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Clears the row that the grid selects on its own when shown, so Enter and the arrow keys
        ' act only on a row the user picked.
        dgvLista.ClearSelection()
    End Sub

    Private Sub crear_columnas()
        With dgvLista
            ' Eleven text columns bind by DataPropertyName to the query's columns; the hidden ones
            ' are named so cells can be read with Cells("name").
            .Columns.AddRange(New DataGridViewColumn() {New DataGridViewTextBoxColumn, _
                                                       New DataGridViewTextBoxColumn, _
                                                       New DataGridViewTextBoxColumn, _
                                                       New DataGridViewTextBoxColumn, _
                                                       New DataGridViewTextBoxColumn, _
                                                       New DataGridViewTextBoxColumn, _
                                                       New DataGridViewTextBoxColumn, _
                                                       New DataGridViewTextBoxColumn, _
                                                       New DataGridViewTextBoxColumn, _
                                                       New DataGridViewTextBoxColumn, _
                                                       New DataGridViewTextBoxColumn})

            ' Holds the document key that get_documento_asociable_transaccion receives as its
            ' first argument.
            .Columns.Item(0).DataPropertyName = "doc"
            .Columns.Item(0).Name = "id"
            .Columns.Item(0).Visible = False

            .Columns.Item(1).HeaderText = "Fecha"
            .Columns.Item(1).DataPropertyName = "fecha"
            .Columns.Item(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns.Item(1).DefaultCellStyle.Format = "dd/MM/yyyy"
            .Columns.Item(1).Width = 70

            .Columns.Item(2).HeaderText = "Documento"
            .Columns.Item(2).DataPropertyName = "tipodoc_nombre"
            .Columns.Item(2).Width = 160

            .Columns.Item(3).HeaderText = "Serie"
            .Columns.Item(3).DataPropertyName = "serie"
            .Columns.Item(3).Width = 140

            .Columns.Item(4).HeaderText = "Número"
            .Columns.Item(4).DataPropertyName = "numero"
            .Columns.Item(4).Width = 140

            .Columns.Item(5).HeaderText = "Nombre"
            .Columns.Item(5).DataPropertyName = "nombre"
            .Columns.Item(5).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

            .Columns.Item(6).HeaderText = "Total"
            .Columns.Item(6).DataPropertyName = "total"
            .Columns.Item(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns.Item(6).DefaultCellStyle.Format = formato
            .Columns.Item(6).Width = 80

            .Columns.Item(7).HeaderText = "Operado por"
            .Columns.Item(7).DataPropertyName = "usuario"
            .Columns.Item(7).Width = 150

            ' Duplicates the binding of column 2 so that the value can be read by the name
            ' tipodoc_nombre, since column 2 has no Name.
            .Columns.Item(8).DataPropertyName = "tipodoc_nombre"
            .Columns.Item(8).Name = "tipodoc_nombre"
            .Columns.Item(8).Visible = False

            .Columns.Item(9).DataPropertyName = "tipodoc"
            .Columns.Item(9).Name = "tipodoc"
            .Columns.Item(9).Visible = False

            ' Amount still to associate; it is sent with the selection events.
            .Columns.Item(10).DataPropertyName = "por_asociar"
            .Columns.Item(10).Name = "por_asociar"
            .Columns.Item(10).Visible = False
        End With
    End Sub

    ''' <summary>
    ''' Each branch queries the same database function three times: once for the rows, once for the
    ''' distinct users plus a '%' row, and once for the distinct document types plus a '%' row. The
    ''' two combos are bound before the grid gets its new DataView.
    ''' </summary>
    Public Sub cargar_lista()
        Me.Cursor = Cursors.WaitCursor

        Dim vw As DataView = Nothing
        Pg.Servidor.fecha().AddMonths(3)
        Dim usuarios As DataTable
        Dim tipos As DataTable
        Dim sql As String

        ' buscar todos los que fueron ventas o creditos por cobrar
        If Me.es_por_cobrar Then
            sql = String.Format("select * from asociables_transacciones_por_cobrar({0}, {1}, {2})", Utilidades.fix(Me.es_dolares, True, False), Utilidades.fix(Me.monto_maximo, True, False), Utilidades.fix(Me.tasa_dolares, True, False))

            ' Wrapping the table in a DataView lets filtrar set RowFilter on it later without
            ' querying again.
            vw = New DataView(Pg.Query.tabla(sql, "tabla"))

            ' listar los usuarios sin repetir, mas todos
            usuarios = Pg.Query.tabla( _
            String.Format( _
            "with base as " & _
            "(select distinct a.usuario, COALESCE(u.nombre, a.usuario) AS nombre from asociables_transacciones_por_cobrar({0}, {1}, {2}) a left join usuarios u on a.usuario=u.usuario union all select '%' as usuario, {3} as nombre) " & _
            "select base.usuario, base.nombre from base order by base.usuario", Utilidades.fix(Me.es_dolares, True, False), Utilidades.fix(Me.monto_maximo, True, False), Utilidades.fix(Me.tasa_dolares, True, False), Utilidades.fix(FILTRO_TODOS, True, False)), "tabla")

            Me.cbbUsuario.ValueMember = "usuario"
            Me.cbbUsuario.DisplayMember = "nombre"

            Me.cbbUsuario.DataSource = usuarios
            ' Index 0 picks whichever row sorts first by usuario; the filter shows every user only
            ' when that is the '%' row.
            Me.cbbUsuario.SelectedIndex = 0

            ' listar los tipos de documentos sin repetir, mas todos
            tipos = Pg.Query.tabla( _
            String.Format( _
            "with base as " & _
            "(select distinct tipodoc_nombre AS id, tipodoc_nombre  AS nombre from asociables_transacciones_por_cobrar({0}, {1}, {2}) union all select '%' AS id, {3} AS nombre) " & _
            "select base.id, base.nombre from base order by base.id", Utilidades.fix(Me.es_dolares, True, False), Utilidades.fix(Me.monto_maximo, True, False), Utilidades.fix(Me.tasa_dolares, True, False), Utilidades.fix(FILTRO_TODOS, True, False)), "tabla")

            Me.cbbTipo.ValueMember = "id"
            Me.cbbTipo.DisplayMember = "nombre"

            Me.cbbTipo.DataSource = tipos
            Me.cbbTipo.SelectedIndex = 0
        Else
            ' buscar todos los que no fueron ventas o creditos por cobrar
            sql = String.Format("select * from asociables_transacciones_por_pagar({0}, {1}, {2})", Utilidades.fix(Me.es_dolares, True, False), Utilidades.fix(Me.monto_maximo, True, False), Utilidades.fix(Me.tasa_dolares, True, False))

            vw = New DataView(Pg.Query.tabla( _
            sql, "tabla"))

            ' listar los usuarios sin repetir, mas todos
            usuarios = Pg.Query.tabla( _
            String.Format( _
            "with base as " & _
            "(select distinct a.usuario, COALESCE(u.nombre, a.usuario) AS nombre from asociables_transacciones_por_pagar({0}, {1}, {2}) a left join usuarios u on a.usuario=u.usuario union all select '%' as usuario, {3} as nombre) " & _
            "select base.usuario, base.nombre from base order by base.usuario", Utilidades.fix(Me.es_dolares, True, False), Utilidades.fix(Me.monto_maximo, True, False), Utilidades.fix(Me.tasa_dolares, True, False), Utilidades.fix(FILTRO_TODOS, True, False)), "tabla")

            Me.cbbUsuario.ValueMember = "usuario"
            Me.cbbUsuario.DisplayMember = "nombre"

            Me.cbbUsuario.DataSource = usuarios
            Me.cbbUsuario.SelectedIndex = 0

            ' listar los tipos de documentos sin repetir, mas todos
            tipos = Pg.Query.tabla( _
            String.Format( _
            "with base as " & _
            "(select distinct tipodoc_nombre AS id, tipodoc_nombre  AS nombre from asociables_transacciones_por_pagar({0}, {1}, {2}) union all select '%' AS id, {3} AS nombre) " & _
            "select base.id, base.nombre from base order by base.id", Utilidades.fix(Me.es_dolares, True, False), Utilidades.fix(Me.monto_maximo, True, False), Utilidades.fix(Me.tasa_dolares, True, False), Utilidades.fix(FILTRO_TODOS, True, False)), "tabla")

            Me.cbbTipo.ValueMember = "id"
            Me.cbbTipo.DisplayMember = "nombre"

            Me.cbbTipo.DataSource = tipos
            Me.cbbTipo.SelectedIndex = 0
        End If

        ' no usar filtrar, ya que filtrar hace un cast de dataview
        Me.dgvLista.DataSource = vw
        ' The count shown here is the number of rows in the unfiltered view.
        Me.TotalToolStripStatusLabel.Text = dgvLista.RowCount.ToString
        Me.dgvLista.ClearSelection()

        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Builds a RowFilter from both combo values and the search text, then applies it to the
    ''' DataView already bound to the grid, so no new query is made.
    ''' </summary>
    Private Sub filtrar()
        If Not Me.inicializado Then
            Exit Sub
        End If

        Dim vw As DataView
        vw = Me.dgvLista.DataSource
        If Not IsNothing(vw) _
            AndAlso Not IsNothing(Me.cbbUsuario) _
            AndAlso Not IsNothing(Me.cbbTipo) Then

            Dim filtro As String
            ' For example, the user ABC with type '%' gives (usuario LIKE 'ABC' AND tipodoc_nombre
            ' LIKE '%'), which keeps only ABC's rows of any type.
            filtro = String.Format("(usuario LIKE '{0}' AND tipodoc_nombre LIKE '{1}')", CStr(Me.cbbUsuario.SelectedValue), CStr(Me.cbbTipo.SelectedValue))

            If Not String.IsNullOrEmpty(Me.txtBuscar.Text) Then
                ' Single quotes are doubled so the text cannot end the string literal early.
                Dim texto As String = txtBuscar.Text.Replace("'", "''")
                ' Wildcard and bracket characters are wrapped in brackets so they match literally.
                texto = Regex.Replace(texto, "[\[\]*%]", "[$0]")
                ' For example, typing 50% becomes 50[%] and yields nombre LIKE '*50[%]*' OR numero
                ' LIKE '*50[%]*', so it matches 50% anywhere in either field.
                filtro = filtro & " AND (nombre LIKE '*" & texto & "*'"
                filtro = filtro & " OR numero LIKE '*" & texto & "*')"
            End If

            vw.RowFilter = filtro
            Me.TotalToolStripStatusLabel.Text = dgvLista.RowCount.ToString
            Me.dgvLista.ClearSelection()
        End If
    End Sub

    ''' <summary>
    ''' Clearing the text already triggers filtrar through TextChanged, but cargar_lista then binds
    ''' a new, unfiltered DataView, so filtrar is called again at the end to apply the reset combos
    ''' to it.
    ''' </summary>
    Private Sub limpiar()
        Me.txtBuscar.Clear()
        Me.txtBuscar.Focus()
        Me.cbbUsuario.SelectedIndex = 0
        Me.cargar_lista()
        Me.filtrar()
    End Sub

    Private Sub dgvLista_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvLista.CellDoubleClick
        ' RowIndex is -1 when a column header is double-clicked.
        If e.RowIndex = -1 Then
            Exit Sub
        End If

        Dim row As DataGridViewRow
        row = dgvLista.SelectedRows.Item(0)

        RaiseEvent seleccionado(TipoDocumento.get_documento_asociable_transaccion(row.Cells("id").Value, row.Cells("tipodoc").Value, row.Cells("tipodoc_nombre").Value), Utilidades.nz_decimal(row.Cells("por_asociar").Value))
        row = Nothing

        ' The form closes after raising the event, so listeners must handle it synchronously.
        Me.Close()
    End Sub

    Private Sub dgvLista_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvLista.KeyDown
        If dgvLista.SelectedRows.Count = 0 Then
            Exit Sub
        End If

        ' Pressing Up on the first row moves focus back to the search box instead of leaving the
        ' grid with nothing to move to.
        If e.KeyCode = Keys.Up Then
            If dgvLista.SelectedRows.Item(0).Index <= 0 Then
                e.SuppressKeyPress = True
                txtBuscar.Focus()
                txtBuscar.SelectAll()
                dgvLista.ClearSelection()
            End If
        End If

        ' Enter is suppressed so the grid does not move to the next row before the selection is
        ' read.
        If e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True

            If dgvLista.SelectedRows.Count = 1 Then
                Dim row As DataGridViewRow
                row = dgvLista.SelectedRows.Item(0)

                RaiseEvent seleccionado(TipoDocumento.get_documento_asociable_transaccion(row.Cells("id").Value, row.Cells("tipodoc").Value, row.Cells("tipodoc_nombre").Value), Utilidades.nz_decimal(row.Cells("por_asociar").Value))
                row = Nothing
            Else
                Dim mapa As Dictionary(Of IAsociableConTransaccion, Decimal)
                mapa = New Dictionary(Of IAsociableConTransaccion, Decimal)

                ' The documents returned by get_documento_asociable_transaccion are the dictionary
                ' keys, so two rows replace each other only if those documents compare equal as
                ' keys.
                For Each row As DataGridViewRow In dgvLista.SelectedRows
                    Dim doc As IAsociableConTransaccion = TipoDocumento.get_documento_asociable_transaccion(row.Cells("id").Value, row.Cells("tipodoc").Value, row.Cells("tipodoc_nombre").Value)
                    mapa(doc) = Utilidades.nz_decimal(row.Cells("por_asociar").Value)
                Next

                RaiseEvent seleccionados(mapa)
            End If

            Me.Close()
        End If
    End Sub

    Private Sub txtBuscar_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtBuscar.KeyDown
        ' Pressing Down in the search box selects the first grid row and moves focus there, the
        ' reverse of the Up handling in the grid.
        If e.KeyCode = Keys.Down Then
            If dgvLista.Rows.Count = 0 Then
                Exit Sub
            End If

            dgvLista.Rows.Item(0).Selected = True
            dgvLista.Focus()
        End If
    End Sub

    Private Sub btnLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.limpiar()
    End Sub

    Private Sub BusquedaAsociablesConTransaccion_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Escape resets the search and reloads the data instead of closing the form.
        If e.KeyCode = Keys.Escape Then
            limpiar()
        End If
    End Sub

    ''' <summary>
    ''' Both combo handlers and the text handler call filtrar, which does nothing until inicializado
    ''' is True.
    ''' </summary>
    Private Sub cbbUsuario_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbbUsuario.SelectedIndexChanged
        filtrar()
    End Sub

    Private Sub cbbTipo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbbTipo.SelectedIndexChanged
        filtrar()
    End Sub

    Private Sub txtBuscar_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBuscar.TextChanged
        filtrar()
    End Sub
End Class
End Namespace
