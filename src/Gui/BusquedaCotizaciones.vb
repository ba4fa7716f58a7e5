' A search window that lists quotations in a grid, narrows them as the user types, and reports the
' chosen row ids through the seleccionado event before closing. Each constructor picks one data
' source: all quotations, those pending settlement for a client, or those that can be attached to
' a work sheet. It loads that source once and stores the same loader in _recargar, so clearing the
' search reloads from the same source. Filtering works on the DataView bound to the grid. Columns
' must therefore exist before the first load, and the inicializado flag keeps filtrar idle until a
' constructor has finished.
Namespace Gui

Public Class BusquedaCotizaciones
    Private inicializado As Boolean
    Public Event seleccionado(seleccion As List(Of Integer))
    Private _id_cliente As Integer
    ''' <summary>
    ''' Loader chosen by the constructor; limpiar invokes it, so every constructor sets it before
    ''' the form can be cleared.
    ''' </summary>
    Private _recargar As Action

    Public Sub New(cliente As Contacto)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Text = "Cotizaciones por Liquidar de " + cliente.nombre_completo

        dgvLista.AutoGenerateColumns = False

        crear_columnas()
        cargar_lista(cliente.id)
        _id_cliente = cliente.id
        ' The lambda reads the field rather than the parameter, so a reload uses whatever id
        ' _id_cliente holds at that moment.
        _recargar = Sub() cargar_lista(_id_cliente)
        MyBase.Size = New Size(475, 485)
        MyBase.Icon = My.Resources.busqueda
        inicializado = True
    End Sub

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Text = "Importar Detalle de Cotización"

        dgvLista.AutoGenerateColumns = False

        crear_columnas()
        cargar_lista()
        _recargar = Sub() cargar_lista()
        MyBase.Size = New Size(475, 485)
        MyBase.Icon = My.Resources.busqueda
        inicializado = True
    End Sub

    Public Sub New(hoja As HojaTrabajo)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Text = "Asociar Cotización a Hoja"

        dgvLista.AutoGenerateColumns = False

        crear_columnas()
        cargar_lista_hojas()
        _recargar = Sub() cargar_lista_hojas()
        MyBase.Size = New Size(475, 485)
        MyBase.Icon = My.Resources.busqueda
        ' With single selection, seleccionado carries at most one id when a quotation is being
        ' associated with a sheet.
        dgvLista.MultiSelect = False
        inicializado = True
    End Sub

    Private Sub crear_columnas()
        With Me.dgvLista

            .Columns.AddRange(New DataGridViewColumn() _
                    {New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn,
                    New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn})


            ' Hidden key column; get_seleccion reads cell 0, so this column must stay first.
            .Columns(0).DataPropertyName = "id"
            .Columns(0).Visible = False

            .Columns(1).HeaderText = "Fecha"
            .Columns(1).DataPropertyName = "fecha"
            .Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(1).DefaultCellStyle.Format = "dd/MM/yyyy"
            .Columns(1).Width = 70

            .Columns(2).HeaderText = "Número"
            .Columns(2).DataPropertyName = "numero"
            .Columns(2).Width = 115

            .Columns(3).HeaderText = "Descripción"
            .Columns(3).DataPropertyName = "concepto"
            .Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

        End With
    End Sub

    Private Sub cargar_lista()
        Me.Cursor = Cursors.WaitCursor
        ' Each load binds a fresh DataView with no RowFilter, so any previous search is dropped
        ' until filtrar runs again.
        Dim dv As New DataView(Cotizacion.lista())
        Me.dgvLista.DataSource = dv
        Me.TotalToolStripStatusLabel.Text = Me.dgvLista.RowCount.ToString()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub cargar_lista(id As Integer)
        Me.Cursor = Cursors.WaitCursor
        Dim dv As New DataView(Cotizacion.por_liquidar(id))
        Me.dgvLista.DataSource = dv
        Me.TotalToolStripStatusLabel.Text = Me.dgvLista.RowCount.ToString()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub cargar_lista_hojas()
        Me.Cursor = Cursors.WaitCursor
        Dim dv As New DataView(Cotizacion.listaPorAsociarHojas())
        Me.dgvLista.DataSource = dv
        Me.TotalToolStripStatusLabel.Text = Me.dgvLista.RowCount.ToString()
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Matches the search text anywhere in concepto or numero; empty text yields an empty filter,
    ''' which shows every row. For input 50% the filter becomes concepto LIKE '*50[%]*' OR numero
    ''' LIKE '*50[%]*', and the status label is refreshed with the visible row count.
    ''' </summary>
    Private Sub filtrar()
        If inicializado Then
            Dim Fuente As DataView = Me.dgvLista.DataSource
            If Not IsNothing(Fuente) Then
                Dim filtro As String = String.Empty

                If Not String.IsNullOrEmpty(Me.txtBuscar.Text) Then
                    Dim texto As String = escapar_like(Me.txtBuscar.Text)
                    filtro &= " concepto LIKE '*" & texto & "*'"
                    filtro &= " OR numero LIKE '*" & texto & "*'"
                End If
                Fuente.RowFilter = filtro
                Me.TotalToolStripStatusLabel.Text = Me.dgvLista.RowCount.ToString()

            End If
        End If
    End Sub

    ''' <summary>
    ''' Wildcard characters are bracketed so they match literally, and single quotes are doubled so
    ''' the text cannot end the string literal; for O'Brien* it returns O''Brien[*].
    ''' </summary>
    Private Function escapar_like(valor As String) As String
        Dim sb As New System.Text.StringBuilder()
        For Each ch As Char In valor
            Select Case ch
                Case "*"c, "%"c, "["c, "]"c
                    sb.Append("[").Append(ch).Append("]")
                Case "'"c
                    sb.Append("''")
                Case Else
                    sb.Append(ch)
            End Select
        Next
        Return sb.ToString()
    End Function

    ''' <summary>
    ''' Clearing the box already triggers filtrar through TextChanged, but the reload then swaps in
    ''' a new view, so filtrar runs again to update the count.
    ''' </summary>
    Private Sub limpiar()
        Me.txtBuscar.Clear()
        Me.txtBuscar.Focus()
        _recargar.Invoke()
        filtrar()
    End Sub

    Private Function get_seleccion() As List(Of Integer)

        Dim lista As New List(Of Integer)
        ' Returns an empty list when nothing is selected.
        For Each row As DataGridViewRow In dgvLista.SelectedRows
            lista.Add(CInt(row.Cells(0).Value))
        Next
        Return lista

    End Function

#Region "Controles"

    Private Sub dgvLista_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvLista.CellDoubleClick
        ' Header double-clicks have RowIndex -1 and are ignored; the event reports the selected
        ' rows, not specifically the clicked cell.
        If Not e.RowIndex = -1 Then
            RaiseEvent seleccionado(get_seleccion())
            Me.Close()
        End If
    End Sub

    Private Sub dgvLista_KeyDown(sender As Object, e As KeyEventArgs) Handles dgvLista.KeyDown
        If dgvLista.SelectedRows.Count <> 0 Then
            If e.KeyCode = Keys.Enter Then
                ' Keeps Enter from also moving the grid's current row.
                e.SuppressKeyPress = True
                RaiseEvent seleccionado(get_seleccion())
                Me.Close()

            End If
        End If
    End Sub

    Private Sub btnLimpiar_Click(sender As Object, e As EventArgs)
        limpiar()
    End Sub

    Private Sub BusquedaCotizaciones_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        ' Escape clears and reloads the search instead of closing the form.
        If e.KeyCode = Keys.Escape Then
            limpiar()
        End If
    End Sub

    Private Sub txtBuscar_TextChanged(sender As Object, e As EventArgs) Handles txtBuscar.TextChanged
        filtrar()
    End Sub

#End Region

End Class

End Namespace
