' Lists accounting accounts in a grid, filters them by typed text and reports the chosen account
' through the seleccionado event before closing. The constructor builds the columns in code, loads
' the list into a DataView and only then sets inicializado, so filtering waits until the grid has
' its data source. Each text change rebuilds a RowFilter over codigo and nombre, and Escape clears
' the search. A double click or Enter creates a CuentaContable from the hidden id column.
Namespace Gui
Public Class BusquedaCuentasContables

    ''' <summary>
    ''' Stays False until the constructor ends, so text changes during setup do not filter.
    ''' </summary>
    Private inicializado As Boolean
    Public Event seleccionado(cuenta As CuentaContable)

    ''' <summary>
    ''' Crea una nueva instancia de la clase BusquedaCuentasContables
    ''' </summary>   
    Public Sub New(Optional titulo As String = "Búsqueda Cuentas Contables")

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        'La propidad AutoGenerateColumns no se encuentra disponible en el diseñador.
        dgvLista.AutoGenerateColumns = False

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        Me.Text = titulo

        crear_columnas()
        cargar_lista()

        Me.Size = New Size(590, 535)
        Icon = My.Resources.busqueda
        inicializado = True
    End Sub

    Private Sub crear_columnas()
        With dgvLista
            'Las columnas se deben crear por código para usar varias plantillas de busquedas.
            .Columns.AddRange(
                New DataGridViewTextBoxColumn,
                New DataGridViewTextBoxColumn,
                New DataGridViewTextBoxColumn
            )
            'Identificador
            .Columns(0).DataPropertyName = "id"
            ' The selection handlers read Cells(0) as the id, so this column must stay first.
            .Columns(0).Visible = False
            'Código
            .Columns(1).HeaderText = "Cuenta"
            .Columns(1).DataPropertyName = "codigo"
            .Columns(1).Width = 70
            'Nombre
            .Columns(2).HeaderText = "Nombre"
            .Columns(2).DataPropertyName = "nombre"
            .Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        End With
    End Sub

    Private Sub cargar_lista()
        Me.Cursor = Cursors.WaitCursor
        ' Each call wraps a fresh list in a new DataView, dropping any earlier RowFilter.
        Dim datos As New DataView(CuentaContable.lista())
        dgvLista.DataSource = datos
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Filtra la lista con los criterios de los controles.
    ''' </summary>
    Private Sub filtrar()
        If inicializado Then
            Dim datos As DataView = dgvLista.DataSource
            If Not IsNothing(datos) Then
                Dim buscar As String = String.Empty
                If Not String.IsNullOrEmpty(txtBuscar.Text) Then
                    Dim texto As String = escapar_filtro(txtBuscar.Text)
                    ' For input 50% the filter becomes codigo LIKE '*50[%]*' OR nombre LIKE
                    ' '*50[%]*'. Empty text leaves buscar empty, which removes the filter.
                    buscar += " codigo LIKE '*" & texto & "*'"
                    buscar += " OR nombre LIKE '*" & texto & "*'"
                End If
                datos.RowFilter = buscar
            End If
        End If
    End Sub

    ''' <summary>
    ''' Escapa comillas y comodines para usar el texto dentro de un LIKE de RowFilter.
    ''' </summary>
    Private Function escapar_filtro(texto As String) As String
        Dim resultado As New System.Text.StringBuilder()
        For Each caracter As Char In texto
            Select Case caracter
                ' Brackets make wildcards and bracket characters match literally inside LIKE.
                Case "["c, "]"c, "*"c, "%"c
                    resultado.Append("[").Append(caracter).Append("]")
                Case "'"c
                    ' A doubled quote keeps the filter's string literal intact, so O'Neil becomes
                    ' O''Neil.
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
        ' Clear already triggers filtrar through TextChanged, but the reload replaces that view,
        ' so filtering runs again on the new one.
        cargar_lista()
        filtrar()
    End Sub

    Private Sub dgvLista_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvLista.CellDoubleClick
        ' A RowIndex of -1 is the header row, which selects nothing.
        If Not (e.RowIndex = -1) Then
            ' Uses the first selected row rather than e.RowIndex.
            RaiseEvent seleccionado(New CuentaContable(CInt(dgvLista.SelectedRows(0).Cells(0).Value)))
            Me.Close()
        End If
    End Sub

    Private Sub dgvLista_KeyDown(sender As Object, e As KeyEventArgs) Handles dgvLista.KeyDown
        ' Without a selected row there is no id to read, so the key is ignored.
        If dgvLista.SelectedRows.Count = 0 Then Exit Sub
        If e.KeyCode = Keys.Enter Then
            ' Suppressing the key stops the grid from also moving to the next row on Enter.
            e.SuppressKeyPress = True
            RaiseEvent seleccionado(New CuentaContable(CInt(dgvLista.SelectedRows(0).Cells(0).Value)))
            Me.Close()
        End If
    End Sub

    Private Sub btnLimpiar_Click(sender As Object, e As EventArgs)
        limpiar()
    End Sub

    Private Sub BusquedaCuentasContables_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            limpiar()
        End If
    End Sub

    Private Sub txtBuscar_TextChanged(sender As Object, e As EventArgs) Handles txtBuscar.TextChanged
        filtrar()
    End Sub


End Class
End Namespace
