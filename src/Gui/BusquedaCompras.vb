' Searches purchase records and lets the user pick one. The constructor fixes the mode (dollar
' purchases, purchases not tied to purchase orders, or the general search) and the money format,
' then builds the grid columns once. The search button runs buscar, which loads a new DataView
' from the query for that mode using only the text box, and then filtrar, which narrows that view
' to the date in txtFecha. Double-click or Enter on a row raises both selection events and closes
' the window.
Imports DORSANIA.General

Namespace Gui
Public Class BusquedaCompras

    Public Event seleccionados(ByVal rows As DataGridViewSelectedRowCollection)
    Public Event seleccionado(ByVal id As Object)

    ''' <summary>
    ''' Set only at the end of the constructor, and checked by buscar, so nothing is queried while
    ''' the form is still being built.
    ''' </summary>
    Dim inicializado As Boolean
    Dim es_dolares As Boolean
    Dim compras_sin_orden As Boolean
    ''' <summary>
    ''' Chosen in the constructor before crear_columnas copies it into the Total column style, so
    ''' changing it later does not reformat the grid.
    ''' </summary>
    Dim formato As String

    Public Sub New(Optional ByVal dolares As Boolean = False,
                   Optional ByVal gastosPorAsociar As Boolean = False,
                   Optional ByVal comprasSinOrden As Boolean = False)
        InitializeComponent()

        ' The columns are defined by hand in crear_columnas and bound by DataPropertyName, so the
        ' grid does not add columns of its own from the source.
        dgvLista.AutoGenerateColumns = False

        Me.Text = "Buscar compras"
        If gastosPorAsociar Then Me.Text = "Gastos por asociar a compras"

        hijos = New Hijos(Me)

        Me.Size = New Size(660, 475)
        es_dolares = dolares
        compras_sin_orden = comprasSinOrden
        formato = Constantes.FMoneda
        If es_dolares Then formato = "$#,##0.00;($#,##0.00)"
        crear_columnas()
        inicializado = True
        Me.Icon = My.Resources.busqueda
    End Sub

    Private Sub crear_columnas()
        With dgvLista
            ' Seven columns, set up by position below. The hidden id column is looked up by name
            ' when a row is chosen.
            .Columns.AddRange(New DataGridViewTextBoxColumn,
                              New DataGridViewTextBoxColumn,
                              New DataGridViewTextBoxColumn,
                              New DataGridViewTextBoxColumn,
                              New DataGridViewTextBoxColumn,
                              New DataGridViewTextBoxColumn,
                              New DataGridViewTextBoxColumn)

            .Columns(0).Name = "id"
            .Columns(0).DataPropertyName = "id"
            .Columns(0).Visible = False
            .Columns(1).HeaderText = "Número"
            .Columns(1).DataPropertyName = "numero"
            .Columns(1).Width = 80
            .Columns(2).HeaderText = "Emitida"
            .Columns(2).DataPropertyName = "emitida"
            .Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(2).DefaultCellStyle.Format = "dd/MM/yyyy"
            .Columns(2).Width = 70
            .Columns(3).HeaderText = "Nit"
            .Columns(3).DataPropertyName = "nit"
            .Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns(3).Width = 80
            .Columns(4).HeaderText = "Nombre Factura"
            .Columns(4).DataPropertyName = "nombre"
            .Columns(4).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .Columns(4).FillWeight = 40
            .Columns(5).HeaderText = "Total"
            .Columns(5).DataPropertyName = "total"
            .Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(5).DefaultCellStyle.Format = formato
            .Columns(5).Width = 80
            .Columns(6).HeaderText = "Concepto"
            .Columns(6).DataPropertyName = "concepto"
            .Columns(6).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .Columns(6).FillWeight = 60
        End With
    End Sub

    Private Sub buscar()
        If inicializado Then
            ' With no text and no date there is nothing to search, so the grid is cleared. A date
            ' alone still runs the query with empty text, and filtrar then narrows it by date.
            If String.IsNullOrEmpty(txtBuscar.Text) AndAlso txtFecha.Fecha = Nothing Then
                dgvLista.DataSource = Nothing
                TotalToolStripStatusLabel.Text = "0"
                Return
            End If
            Cursor = System.Windows.Forms.Cursors.WaitCursor
            ' The modes are checked in order: dollar mode comes before compras_sin_orden, and the
            ' general search is used when neither is set.
            If es_dolares Then
                dgvLista.DataSource = New DataView(CompraDolares.busqueda(txtBuscar.Text))
                TotalToolStripStatusLabel.Text = dgvLista.RowCount.ToString
                Cursor = System.Windows.Forms.Cursors.Default
                Return
            End If
            If compras_sin_orden Then
                dgvLista.DataSource = New DataView(Compra.busqueda_no_asociadas_a_ordenes_de_compra(txtBuscar.Text))
                TotalToolStripStatusLabel.Text = dgvLista.RowCount.ToString
                Cursor = System.Windows.Forms.Cursors.Default
                Return
            End If
            dgvLista.DataSource = New DataView(Compra.busqueda(txtBuscar.Text))
            TotalToolStripStatusLabel.Text = dgvLista.RowCount.ToString
            Cursor = System.Windows.Forms.Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Works on the DataView set by buscar and does nothing when there is no source. An unset date
    ''' gives an empty filter, which shows every row again.
    ''' </summary>
    Private Sub filtrar()
        If Not IsNothing(dgvLista.DataSource) Then
            Dim dv As DataView = dgvLista.DataSource
            Dim filtro As String = ""
            If txtFecha.Fecha > Nothing Then filtro = "emitida = " & Utilidades.fix(txtFecha.Fecha, True)
            dv.RowFilter = filtro
            TotalToolStripStatusLabel.Text = dgvLista.RowCount.ToString
        End If
    End Sub

    Private Sub dgvLista_CellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles _
        dgvLista.CellDoubleClick
        ' RowIndex is -1 for the header row, so double-clicking a header chooses nothing.
        If e.RowIndex = -1 Then Exit Sub
        RaiseEvent seleccionados(dgvLista.SelectedRows)
        ' Only the first selected row's id is sent. Both events are raised before the form closes.
        RaiseEvent seleccionado(dgvLista.SelectedRows(0).Cells("id").Value)
        Me.Close()
    End Sub

    Private Sub dgvLista_KeyDown(sender As Object, e As KeyEventArgs) Handles _
        dgvLista.KeyDown
        If dgvLista.SelectedRows.Count = 0 Then Exit Sub
        If e.KeyCode <> Keys.Enter Then Exit Sub
        ' Stops the grid from also treating Enter as a move to the next row.
        e.SuppressKeyPress = True
        RaiseEvent seleccionados(dgvLista.SelectedRows)
        RaiseEvent seleccionado(dgvLista.SelectedRows(0).Cells("id").Value)
        Me.Close()
    End Sub

    Private Sub cbbEstado_SelectedIndexChanged(sender As Object, e As EventArgs)
        filtrar()
    End Sub

    Private Sub txtFecha_Validated(sender As Object, e As EventArgs) Handles _
        txtFecha.Validated
        filtrar()
    End Sub

    Private Sub btnBuscar_Click(sender As Object, e As EventArgs) Handles _
        btnBuscar.Click
        buscar()
        ' Order matters: buscar sets a new unfiltered view, so the date filter must be applied
        ' again after it.
        filtrar()
        ' Focus returns to the search text with it selected, so a new term can be typed over it
        ' straight away.
        txtBuscar.Focus()
        txtBuscar.SelectAll()
    End Sub
End Class
End Namespace
