Namespace Gui
    Public Class BusquedaAuxiliar

        ''' <summary>
        ''' Stays False until inicializar has loaded users and the list, so filtrar ignores the
        ''' SelectedIndexChanged and TextChanged events that fire while the controls are still being
        ''' set up.
        ''' </summary>
        Private inicializado As Boolean

        ''' <summary>
        ''' Raised with one document when a row is double-clicked or Return is pressed with exactly
        ''' one row selected; the form closes right after.
        ''' </summary>
        Public Event seleccionado(ByVal documento As IAsociableConTransaccion)

        ''' <summary>
        ''' Raised instead of seleccionado when Return is pressed with several rows selected; an
        ''' entry is Nothing when get_documento does not recognise a row's type.
        ''' </summary>
        Public Event seleccionados(ByVal docs As List(Of IAsociableConTransaccion))

        ''' <summary>
        ''' Picks which query cargar_lista runs and which title the form shows.
        ''' </summary>
        Private _tipo As TipoAsociacion

        ''' <summary>
        ''' Display format for the Total column; it must be set before crear_columnas runs, because
        ''' that method copies it into the column style.
        ''' </summary>
        Private formato As String
        Private es_dolares As Boolean


        Public Sub New(ByVal tipo As TipoAsociacion, ByVal dolares As Boolean)

            ' This call is required by the designer.
            InitializeComponent()

            ' Add any initialization after the InitializeComponent() call.
            dgvLista.AutoGenerateColumns = False

            Size = New Size(770, 565)

            Icon = My.Resources.Resources.busqueda

            inicializar(tipo, dolares)
        End Sub

        ''' <summary>
        ''' Everything after the first two assignments depends on order: formato before
        ''' crear_columnas, users and list loaded before inicializado is set, and only then a first
        ''' explicit filtrar to apply the user filter.
        ''' </summary>
        Public Sub inicializar(ByVal tipo As TipoAsociacion, ByVal dolares As Boolean)
            _tipo = tipo
            If _tipo = TipoAsociacion.PorCobrar Then
                Text = "Búsqueda Documentos por Cobrar"
            Else
                Text = "Búsqueda Documentos por Pagar"
            End If

            es_dolares = dolares

            formato = Constantes.FMoneda
            If es_dolares Then
                ' For example, -1234.5 displays as ($1,234.50) and 1234.5 as $1,234.50.
                formato = "$#,##0.00;($#,##0.00)"
            End If

            crear_columnas()

            cargar_usuarios()
            cargar_lista()

            inicializado = True
            filtrar()
            If dgvLista.Rows.Count > 0 Then
                dgvLista.Focus()
            End If

        End Sub

        ''' <summary>
        ''' The grid can pick up a selection when the form is shown, so it is cleared to leave no
        ''' row preselected.
        ''' </summary>
        Private Sub BusquedaAuxiliar_Load(sender As Object, e As EventArgs) Handles Me.Load
            dgvLista.ClearSelection()
        End Sub

        Private Sub crear_columnas()
            With dgvLista
                ' Cells are later read by position and by name: column 0 holds the hidden id, and
                ' column 6 is named tipo_documento so get_documento can read the type by name.
                .Columns.AddRange(New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn)
                .Columns(0).DataPropertyName = "id" : .Columns(0).Visible = False
                .Columns(1).HeaderText = "Fecha" : .Columns(1).DataPropertyName = "fecha" : .Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter : .Columns(1).DefaultCellStyle.Format = "dd/MM/yyyy" : .Columns(1).Width = 70
                .Columns(2).HeaderText = "Número" : .Columns(2).DataPropertyName = "numero" : .Columns(2).Width = 140
                .Columns(3).HeaderText = "Nombre" : .Columns(3).DataPropertyName = "nombre" : .Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
                .Columns(4).HeaderText = "Total" : .Columns(4).DataPropertyName = "total" : .Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight : .Columns(4).DefaultCellStyle.Format = formato : .Columns(4).Width = 80
                .Columns(5).HeaderText = "Operado por" : .Columns(5).DataPropertyName = "usuario" : .Columns(5).Width = 150
                .Columns(6).DataPropertyName = "tipo_documento" : .Columns(6).Name = "tipo_documento" : .Columns(6).Visible = False
            End With
        End Sub

        Private Sub cargar_usuarios()
            Dim dv As New DataView(Usuario.lista_todos())
            dv.Sort = "nombre"

            cbbUsuario.DataSource = dv
            cbbUsuario.ValueMember = "usuario"
            cbbUsuario.DisplayMember = "nombre"
            ' Choosing index 0 raises SelectedIndexChanged, but filtrar returns early here because
            ' inicializado is still False.
            cbbUsuario.SelectedIndex = 0
        End Sub

        Public Sub cargar_lista()
            Me.Cursor = Cursors.WaitCursor

            'necesito llamar a la base de datos justo antes de cargar la data
            Dim dv As DataView = Nothing
            ' The cutoff date comes from the database server, three months ahead, and is passed
            ' through Utilidades.fix into the query text.
            Dim fecha As Date = Dal.Pg.Servidor.fecha().AddMonths(3)
            If _tipo = TipoAsociacion.PorCobrar Then
                dv = New DataView(Dal.Pg.Query.tabla(String.Format(My.Resources.Resources.qry_busqueda_auxiliar_transacciones_cobrar, Utilidades.fix(fecha, True, False)), "tabla"))
            Else
                dv = New DataView(Dal.Pg.Query.tabla(String.Format(My.Resources.Resources.qry_busqueda_auxiliar_transacciones_pagar, Utilidades.fix(fecha, True, False)), "tabla"))
            End If

            ' Each load replaces the DataView, which drops any earlier RowFilter, so callers run
            ' filtrar afterwards to apply the filter again.
            dgvLista.DataSource = dv
            ' Counts the rows just loaded, before any RowFilter; filtrar counts again after
            ' filtering.
            TotalToolStripStatusLabel.Text = dgvLista.RowCount.ToString()
            dgvLista.ClearSelection()

            Me.Cursor = Cursors.Default
        End Sub

        Private Sub filtrar()
            If Not inicializado Then Exit Sub
            Dim dv As DataView = dgvLista.DataSource
            If IsNothing(dv) Then Exit Sub

            ' The user filter is always applied, and the search text is combined with it using
            ' AND.
            Dim filtro As String = "usuario LIKE '" & CStr(cbbUsuario.SelectedValue) & "'"
            If Not String.IsNullOrEmpty(txtBuscar.Text) Then
                ' Wraps *, %, [ and ] in brackets so DataView LIKE treats them as literal
                ' characters, and doubles single quotes; for example, 50% becomes 50[%] and the
                ' clause becomes nombre LIKE '*50[%]*'.
                Dim texto As String = System.Text.RegularExpressions.Regex.Replace(txtBuscar.Text, "[\*%\[\]]", "[$0]").Replace("'", "''")
                filtro &= " AND (nombre LIKE '*" & texto & "*'"
                filtro &= " OR numero LIKE '*" & texto & "*')"
            End If

            dv.RowFilter = filtro
            ' RowCount now reflects only the rows that pass the filter.
            TotalToolStripStatusLabel.Text = dgvLista.RowCount.ToString()
            dgvLista.ClearSelection()
        End Sub

        Private Sub limpiar()
            txtBuscar.Clear()
            txtBuscar.Focus()
            ' Clearing the text and changing the index can each trigger filtrar on the old view
            ' before the reload.
            cbbUsuario.SelectedIndex = 0
            cargar_lista()
            ' Needed because cargar_lista installs a fresh unfiltered view.
            filtrar()
        End Sub

        ''' <summary>
        ''' Maps the row's tipo_documento text to the class that loads that document by id; any
        ''' unknown type returns Nothing.
        ''' </summary>
        Private Function get_documento(ByVal id As Integer, ByVal tipo As String) As IAsociableConTransaccion
            Select Case tipo
                Case "Venta"
                    Return New Venta(id)
                Case "Recibo Caja"
                    Return New ReciboCaja(id)
                Case "Compra", "Gasto"
                    Return New Compra(id)
                ' Here the case value comes from a throwaway instance built with Integer.MinValue,
                ' so the match uses whatever that class reports as its tipo.
                Case New CompraDolares(Integer.MinValue).tipo
                    Return New CompraDolares(id)
                Case New BoletaSueldo(Integer.MinValue).tipo
                    Return New BoletaSueldo(id)
                Case New BoletaSueldoAnticipo(Integer.MinValue).tipo
                    Return New BoletaSueldoAnticipo(id)
                Case New PrestamoTerceros(Integer.MinValue).tipo
                    Return New PrestamoTerceros(id)
                Case "Recibo de Préstamo a Empleado"
                    Return New ReciboPrestamoTerceros(id)
                Case Else
                    Return Nothing
            End Select
        End Function

        Private Sub dgvLista_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvLista.CellDoubleClick
            ' A RowIndex of -1 means the header was double-clicked.
            If e.RowIndex = -1 Then Exit Sub
            ' The document is taken from the first selected row, not from e.RowIndex.
            RaiseEvent seleccionado(get_documento(CInt(dgvLista.SelectedRows(0).Cells(0).Value), CStr(dgvLista.SelectedRows(0).Cells("tipo_documento").Value)))
            Me.Close()
        End Sub

        Private Sub dgvLista_KeyDown(sender As Object, e As KeyEventArgs) Handles dgvLista.KeyDown
            If dgvLista.SelectedRows.Count = 0 Then Exit Sub

            If e.KeyCode = Keys.Up Then
                ' Pressing Up on the first row moves focus back to the search box, which pairs
                ' with txtBuscar_KeyDown to move between box and grid.
                If Not dgvLista.SelectedRows(0).Index > 0 Then
                    e.SuppressKeyPress = True
                    txtBuscar.Focus()
                    txtBuscar.SelectAll()
                    dgvLista.ClearSelection()
                End If
            End If
            If e.KeyCode = Keys.Return Then
                ' Suppressed so the grid does not also move the selection down a row.
                e.SuppressKeyPress = True

                If dgvLista.SelectedRows.Count = 1 Then
                    RaiseEvent seleccionado(get_documento(CInt(dgvLista.SelectedRows(0).Cells(0).Value), CStr(dgvLista.SelectedRows(0).Cells("tipo_documento").Value)))
                Else
                    Dim doc As New List(Of IAsociableConTransaccion)
                    ' SelectedRows follows the grid's own selection order, not necessarily the
                    ' order of the rows on screen.
                    For Each r As DataGridViewRow In dgvLista.SelectedRows
                        doc.Add(get_documento(CInt(r.Cells(0).Value), CStr(r.Cells("tipo_documento").Value)))
                    Next
                    RaiseEvent seleccionados(doc)
                End If

                Me.Close()
            End If
        End Sub

        Private Sub txtBuscar_KeyDown(sender As Object, e As KeyEventArgs) Handles txtBuscar.KeyDown
            ' Down selects the first row and focuses the grid, so Return or Up work from there.
            If e.KeyCode = Keys.Down And dgvLista.Rows.Count <> 0 Then
                dgvLista.Rows(0).Selected = True
                dgvLista.Focus()
            End If
        End Sub

        Private Sub btnLimpiar_Click(sender As Object, e As EventArgs)
            limpiar()
        End Sub

        Private Sub BusquedaAuxiliar_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
            ' Escape resets the search and also reloads the list from the database.
            If e.KeyCode = Keys.Escape Then limpiar()
        End Sub

        Private Sub cbbUsuario_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbUsuario.SelectedIndexChanged
            filtrar()
        End Sub

        Private Sub cbbDocumento_SelectedIndexChanged(sender As Object, e As EventArgs)
            filtrar()
        End Sub

        Private Sub txtBuscar_TextChanged(sender As Object, e As EventArgs) Handles txtBuscar.TextChanged
            filtrar()
        End Sub

    End Class
End Namespace
