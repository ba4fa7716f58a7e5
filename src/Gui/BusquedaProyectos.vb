' A form that lists open projects in a grid, lets the user narrow them by typing, and hands the
' chosen rows to subscribers. The constructor builds the columns, then loads the rows from
' Proyecto.lista_abiertos wrapped in a DataView. Each change to the search box rewrites that
' view's RowFilter. A double-click or Enter raises both selection events with Proyecto objects
' built from the hidden id column, then closes the form. Escape clears the search and reloads the
' list instead.
Namespace Gui
Public Class BusquedaProyectos
    ''' <summary>
    ''' Stays False until the constructor ends, so filtrar ignores TextChanged events raised while
    ''' the form is still being built.
    ''' </summary>
    Private inicializado As Boolean
    ''' <summary>
    ''' Keeps the constructor's exclusion so that limpiar reloads the same list.
    ''' </summary>
    Private excluido As Integer = Integer.MinValue
    Public Delegate Sub seleccionadoEventHandler(proyecto As Proyecto)
    Public Event seleccionado As seleccionadoEventHandler
    Public Delegate Sub seleccionadosEventHandler(proyectos As List(Of Proyecto))
    Public Event seleccionados As seleccionadosEventHandler

    Public Sub New(Optional excluir As Integer = Integer.MinValue)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        dgvLista.AutoGenerateColumns = False
        Me.Text = "Proyectos Abiertos "
        crear_columnas()
        excluido = excluir
        cargar_lista(excluir)
        Me.Size = New Size(790, 560)
        Me.Icon = My.Resources.busqueda
        inicializado = True
    End Sub

    Private Sub BusquedaProyectos_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.txtBuscar.Focus()
    End Sub

    Private Sub crear_columnas()
        With Me.dgvLista
            .Columns.AddRange(New DataGridViewColumn() {New DataGridViewTextBoxColumn(),
                                                               New DataGridViewTextBoxColumn(),
                                                               New DataGridViewTextBoxColumn(),
                                                               New DataGridViewTextBoxColumn()})
            ' Column 0 carries the id that sel reads by index, so it must stay first even though
            ' it is hidden.
            .Columns.Item(0).DataPropertyName = "id"
            .Columns.Item(0).Visible = False
            .Columns.Item(1).HeaderText = "Código"
            .Columns.Item(1).DataPropertyName = "codigo"
            .Columns.Item(1).Width = 80
            .Columns.Item(2).HeaderText = "Cliente"
            .Columns.Item(2).DataPropertyName = "cliente"
            .Columns.Item(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            ' After the 80-pixel code column, the remaining width is split 40:60 between client
            ' and description.
            .Columns.Item(2).FillWeight = 40
            .Columns.Item(3).HeaderText = "Descripción"
            .Columns.Item(3).DataPropertyName = "descripcion"
            .Columns.Item(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .Columns.Item(3).FillWeight = 60
        End With
    End Sub

    Private Sub cargar_lista(Optional excluir As Integer = Integer.MinValue)
        Me.Cursor = Cursors.WaitCursor
        Dim dv As New DataView(Proyecto.lista_abiertos(excluir))
        Me.dgvLista.DataSource = dv
        TotalToolStripStatusLabel.Text = dgvLista.RowCount.ToString
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Wraps *, %, [ and ] in brackets so DataView LIKE treats them as literal characters. It also
    ''' doubles single quotes so typed text cannot close the quoted pattern; for example, 50%'s
    ''' becomes 50[%]''s.
    ''' </summary>
    Private Function escapar_filtro(texto As String) As String
        Dim sb As New System.Text.StringBuilder()
        For Each ch As Char In texto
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

    Private Sub filtrar()
        If inicializado Then
            Dim dv As DataView = DirectCast(Me.dgvLista.DataSource, DataView)
            If Not IsNothing(dv) Then
                Dim str As String = String.Empty
                If Not String.IsNullOrEmpty(txtBuscar.Text) Then
                    Dim texto As String = escapar_filtro(txtBuscar.Text)
                    ' A row matches when the text appears anywhere in description, code or client.
                    ' Empty search text leaves str empty, which removes the filter and shows every
                    ' row.
                    str &= " descripcion LIKE '*" & texto & "*'"
                    str &= " OR codigo LIKE '*" & texto & "*'"
                    str &= " OR cliente LIKE '*" & texto & "*'"
                End If
                dv.RowFilter = str
                TotalToolStripStatusLabel.Text = dgvLista.RowCount.ToString
            End If
        End If
    End Sub

    Private Sub limpiar()
        txtBuscar.Clear()
        txtBuscar.Focus()
        ' Reloading rebuilds the DataView, and filtrar then applies the now-empty filter to the
        ' fresh view.
        cargar_lista(excluido)
        filtrar()
    End Sub

    Private Function sel() As List(Of Proyecto)
        Dim l As New List(Of Proyecto)
        For Each dr As DataGridViewRow In dgvLista.SelectedRows
            ' Only the id is passed, so each Proyecto is rebuilt from it rather than from the
            ' grid's other cells.
            l.Add(New Proyecto(CInt(dr.Cells(0).Value)))
        Next
        Return l
    End Function

    Private Sub dgvLista_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvLista.CellDoubleClick
        ' Row index -1 is the header row, so double-clicking a header does not select anything.
        If e.RowIndex <> -1 Then
            Dim l As List(Of Proyecto) = Me.sel()
            ' seleccionado receives only the first entry of the selection, while seleccionados
            ' receives all of it.
            RaiseEvent seleccionado(l.Item(0))
            RaiseEvent seleccionados(l)
            Me.Close()
        End If
    End Sub

    Private Sub dgvLista_KeyDown(sender As Object, e As KeyEventArgs) Handles dgvLista.KeyDown
        ' Requiring a selected row ensures that l.Item(0) below always has an element.
        If dgvLista.SelectedRows.Count <> 0 Then
            If e.KeyCode = Keys.Enter Then
                ' Suppressing the key press keeps the grid from also moving to the next row on
                ' Enter.
                e.SuppressKeyPress = True
                Dim l As List(Of Proyecto) = Me.sel()
                RaiseEvent seleccionado(l.Item(0))
                RaiseEvent seleccionados(l)
                Me.Close()
            End If
        End If
    End Sub

    Private Sub BusquedaProyectos_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            limpiar()
        End If
    End Sub

    Private Sub txtBuscar_TextChanged(sender As Object, e As EventArgs) Handles txtBuscar.TextChanged
        filtrar()
    End Sub
End Class
End Namespace
