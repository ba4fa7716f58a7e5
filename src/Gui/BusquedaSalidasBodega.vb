' A search window lists one client's warehouse exits pending collection, narrows them as the user
' types, and reports the chosen documents through events before closing. The constructor builds
' fixed columns, loads the client's rows into a DataView and sets inicializado last. The filter
' rewrites that DataView's RowFilter using escaped text matched against descripcion and numero.
' Double-click, or Enter with one selected row, raises seleccionado. Enter with several selected
' rows raises seleccionados. Escape clears the text and reloads the list.
Namespace Gui
Public Class BusquedaSalidasBodega
    ''' <summary>
    ''' Stays False until the constructor ends, so filtrar ignores TextChanged events that fire
    ''' during setup.
    ''' </summary>
    Private inicializado As Boolean
    Public Event seleccionado(ByVal documento As SalidaBodega)
    Public Event seleccionados(ByVal docs As List(Of SalidaBodega))
    Private _id_cliente As Integer

    Public Sub New(ByVal cliente As Contacto)

        ' Llamada necesaria para el Diseñador.
        InitializeComponent()
        dgvLista.AutoGenerateColumns = False
        Text = "Salidas de Bodega por Cobrar " & cliente.nombre_completo
        crear_columnas()
        cargar_lista(cliente.id)
        ' Kept so limpiar can reload the same client's list later.
        _id_cliente = cliente.id
        Size = New Size(475, 485)
        Icon = My.Resources.busqueda
        inicializado = True
    End Sub

    Private Sub crear_columnas()
        With dgvLista
            .Columns.AddRange({
                             New DataGridViewTextBoxColumn,
                             New DataGridViewTextBoxColumn,
                             New DataGridViewTextBoxColumn,
                             New DataGridViewTextBoxColumn
                             })

            ' The hidden column 0 carries the id that every selection handler reads through
            ' Cells(0), so column order matters.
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
            .Columns(3).DataPropertyName = "descripcion"
            .Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        End With
    End Sub
    Private Sub cargar_lista(ByVal id As Integer)
        Cursor = Cursors.WaitCursor
        Dim vista = New DataView(SalidaBodega.salidas_por_cobrar(id))
        dgvLista.DataSource = vista

        ' RowCount reflects the rows currently visible, so the label shows the loaded total here
        ' and the filtered total after filtrar.
        TotalToolStripStatusLabel.Text = dgvLista.RowCount.ToString()
        Cursor = Cursors.Default
    End Sub
    Private Sub filtrar()
        If inicializado Then
            Dim vista As DataView = dgvLista.DataSource
            If Not IsNothing(vista) Then
                ' An empty expression clears the RowFilter, which shows every row again.
                Dim expresion As String = String.Empty
                If Not String.IsNullOrEmpty(txtBuscar.Text) Then
                    Dim texto As String = escapar_filtro(txtBuscar.Text)
                    expresion &= " descripcion LIKE '*" & texto & "*'"
                    expresion &= " OR numero LIKE '*" & texto & "*'"
                End If

                vista.RowFilter = expresion
                TotalToolStripStatusLabel.Text = dgvLista.RowCount.ToString()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Square brackets around a wildcard or bracket character make the DataView LIKE match it
    ''' literally, and a doubled single quote stays inside the quoted literal. For example, 50%
    ''' becomes 50[%] and O'Brien becomes O''Brien.
    ''' </summary>
    Private Shared Function escapar_filtro(ByVal texto As String) As String
        Dim resultado As New System.Text.StringBuilder()
        For Each caracter As Char In texto
            Select Case caracter
                Case "["c, "]"c, "*"c, "%"c
                    resultado.Append("[").Append(caracter).Append("]")
                Case "'"c
                    resultado.Append("''")
                Case Else
                    resultado.Append(caracter)
            End Select
        Next
        Return resultado.ToString()
    End Function

    Private Sub limpiar()
        txtBuscar.Clear()
        txtBuscar.Focus()

        ' The client's pending exits are queried again, and the new DataView starts without a
        ' filter.
        cargar_lista(_id_cliente)
        ' The search text is now empty, so this applies an empty filter and refreshes the count
        ' label.
        filtrar()
    End Sub

    Private Sub dgvLista_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvLista.CellDoubleClick
        ' A RowIndex of -1 is the header row, so double-clicking a column header selects nothing.
        If e.RowIndex <> -1 Then
            ' The document is built from the id in column 0 of the first selected row.
            RaiseEvent seleccionado(New SalidaBodega(CInt(dgvLista.SelectedRows(0).Cells(0).Value)))
            Me.Close()
        End If
    End Sub
    Private Sub dgvLista_KeyDown(sender As Object, e As KeyEventArgs) Handles dgvLista.KeyDown
        If dgvLista.SelectedRows.Count <> 0 Then
            If e.KeyCode = Keys.Enter Then
                ' This stops the grid's default Enter handling, which would otherwise move the
                ' current cell to the next row before the selection is read.
                e.SuppressKeyPress = True
                If dgvLista.SelectedRows.Count = 1 Then
                    RaiseEvent seleccionado(New SalidaBodega(CInt(dgvLista.SelectedRows(0).Cells(0).Value)))
                Else
                    Dim documentos As New List(Of SalidaBodega)
                    ' Each selected row becomes its own SalidaBodega, loaded by the id in column
                    ' 0.
                    For Each fila As DataGridViewRow In dgvLista.SelectedRows
                        documentos.Add(New SalidaBodega(CInt(fila.Cells(0).Value)))
                    Next

                    RaiseEvent seleccionados(documentos)
                End If
                Me.Close()
            End If
        End If
    End Sub

    Private Sub btnLimpiar_Click(sender As Object, e As EventArgs)
        limpiar()
    End Sub

    Private Sub BusquedaSalidasBodega_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Escape resets the search and keeps the window open.
        If e.KeyCode = Keys.Escape Then
            limpiar()
        End If
    End Sub

    Private Sub txtBuscar_TextChanged(sender As Object, e As EventArgs) Handles txtBuscar.TextChanged
        filtrar()
    End Sub
End Class
End Namespace
