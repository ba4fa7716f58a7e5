' This window lists supplier product codes in a grid. A supplier combo reloads the rows from
' CodigoProveedor.lista, and a search box narrows the loaded rows through the DataView RowFilter.
' The constructor builds the columns, fills the combo and loads the list before setting
' inicializado, so the handlers that fire during setup do nothing until then. Add and edit open
' EditarCodigoProveedor windows registered with hijos, whose Actualizar event reloads the grid and
' reselects the changed row. Deletes reload the list for the chosen supplier and reapply the
' search text.
Imports DORSANIA.Lib.Maestro
Imports DORSANIA.Lib.Ventas

Namespace Gui
Public Class CodigosProveedores
    ''' <summary>
    ''' Stays False until the constructor ends, so filtrar and the combo handlers ignore events
    ''' raised while the grid and combo are being filled.
    ''' </summary>
    Dim inicializado As Boolean
    Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        ' Without this the grid would add columns for every field in the table, next to the six
        ' built in crear_columnas.
        dgvLista.AutoGenerateColumns = False
        crear_columnas()
        cargar_cbb()
        ' Nothing converts to 0 for an Integer, so this call passes 0.
        cargar_lista(Nothing)

        Me.Icon = My.Resources.clientes
        inicializado = True
    End Sub
    Private Sub crear_columnas()
        With dgvLista
            .Columns.AddRange(New DataGridViewColumn() {New DataGridViewTextBoxColumn(),
                                                        New DataGridViewTextBoxColumn(),
                                                        New DataGridViewTextBoxColumn(),
                                                        New DataGridViewTextBoxColumn(),
                                                        New DataGridViewTextBoxColumn(),
                                                        New DataGridViewTextBoxColumn()})

            ' The hidden id column must stay at index 0, because editing, deleting and reselecting
            ' read Cells(0) as the record id.
            .Columns(0).DataPropertyName = "id"
            .Columns(0).Visible = False

            .Columns(1).HeaderText = "NIT"
            .Columns(1).DataPropertyName = "nit"
            .Columns(1).Width = 70

            .Columns(2).HeaderText = "Nombre"
            .Columns(2).DataPropertyName = "nombre"
            .Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .Columns(2).FillWeight = 1

            .Columns(3).HeaderText = "Código Propio"
            .Columns(3).DataPropertyName = "propio"
            .Columns(3).Width = 120

            .Columns(4).HeaderText = "Código Proveedor"
            .Columns(4).DataPropertyName = "proveedor"
            .Columns(4).Width = 120

            .Columns(5).HeaderText = "Descripción"
            .Columns(5).DataPropertyName = "nombre_producto"
            .Columns(5).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .Columns(5).FillWeight = 1
        End With
    End Sub
    ''' <summary>
    ''' Each call binds a new DataView, which drops any earlier RowFilter, so callers run filtrar
    ''' afterwards to reapply the search text.
    ''' </summary>
    Private Sub cargar_lista(Optional idProveedor As Integer = Nothing)
        Dim dv As New DataView(CodigoProveedor.lista(idProveedor))

        With dgvLista
            .DataSource = dv

            ' This count is before any text filter is applied.
            ToolStripCuenta.Text = dv.Count.ToString
            .ClearSelection()
        End With
    End Sub
    Private Sub cargar_cbb()
        With cbbFiltro
            .DataSource = Contacto.lista
            .DisplayMember = "descripcion"
            .ValueMember = "id"
            ' No supplier is selected at start, and the reload from SelectedIndexChanged is
            ' skipped because inicializado is still False.
            .SelectedIndex = -1
        End With

    End Sub
    ''' <summary>
    ''' Escapes text for a DataView Like pattern. The wildcards and brackets are wrapped in brackets
    ''' so they match literally, and a quote is doubled so it cannot end the string literal. For
    ''' example, 50% becomes 50[%] and O'Neil becomes O''Neil.
    ''' </summary>
    Private Function escapar_like(texto As String) As String
        Dim sb As New System.Text.StringBuilder
        For Each c As Char In texto
            Select Case c
                Case "["c, "]"c, "*"c, "%"c
                    sb.Append("[").Append(c).Append("]")
                Case "'"c
                    sb.Append("''")
                Case Else
                    sb.Append(c)
            End Select
        Next
        Return sb.ToString
    End Function
    Private Sub filtrar()
        If inicializado Then
            Dim dv As DataView = dgvLista.DataSource
            Dim filtro_texto As String = ""

            ' Empty text leaves filtro_texto as "", and assigning that clears the filter.
            If Not String.IsNullOrEmpty(txtBuscar.Text) Then
                Dim texto As String = escapar_like(txtBuscar.Text)
                ' Matches the text anywhere in any of the five visible columns.
                filtro_texto = $"nombre Like '*{texto}*' Or propio Like '*{texto}*' Or proveedor Like '*{texto}*' Or nombre_producto Like '*{texto}*'  Or nit Like '*{texto}*'"
            End If

            dv.RowFilter = filtro_texto
            ToolStripCuenta.Text = dv.Count.ToString
        End If
    End Sub
    Private Sub editar()
        If dgvLista.SelectedRows.Count Then
            Dim id As Integer = dgvLista.SelectedRows(0).Cells(0).Value

            ' An existing window for this id is reused. A new one is created and registered only
            ' when se_puede_abrir rejects it.
            Dim hijo As EditarCodigoProveedor = hijos.referencia(id)
            If Not se_puede_abrir(hijo) Then
                hijo = New EditarCodigoProveedor(id)
                hijos.registrar(hijo)
            End If

            hijo.Show()
            hijo.Focus()
        End If
    End Sub
    Private Sub eliminar_una()
        ' Only the first selected row is used, because KeyDown calls this method when exactly one
        ' row is selected.
        Dim codigo As New CodigoProveedor(dgvLista.SelectedRows(0).Cells(0).Value)
        If MessageBox.Show(String.Format(My.Resources.DeseaEliminar, "el código", codigo.codigo), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then Return
        Try
            codigo.delete()
            cargar_lista(nz_integer(cbbFiltro.SelectedValue))
            filtrar()
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub
    Private Sub eliminar_varias()
        If MessageBox.Show(String.Format(My.Resources.DeseaEliminarVarios, "los códigos seleccionados"), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then Return
        ' Each delete has its own Try, so one failure shows its message and the loop continues.
        ' The list is reloaded once after all of them.
        For Each fila As DataGridViewRow In dgvLista.SelectedRows
            Dim codigo As New CodigoProveedor(fila.Cells(0).Value)
            Try
                codigo.delete()
            Catch ex As Exception
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End Try
        Next
        cargar_lista(nz_integer(cbbFiltro.SelectedValue))
        filtrar()
    End Sub

    Private Sub txtBuscar_TextChanged(sender As Object, e As EventArgs) Handles txtBuscar.TextChanged
        filtrar()
    End Sub
    Private Sub AgregarToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AgregarToolStripMenuItem.Click
        ' Integer.MinValue is passed instead of an existing id, so the editor starts without a
        ' stored code.
        Dim hijo As New EditarCodigoProveedor(Integer.MinValue)
        hijos.registrar(hijo)
        hijo.Show()
        hijo.Focus()
    End Sub
    Private Sub cbbFiltro_TextUpdate(sender As Object, e As EventArgs) Handles cbbFiltro.TextUpdate
        If inicializado Then
            If String.IsNullOrEmpty(cbbFiltro.Text) Then
                ' Clearing the typed text drops the supplier selection. The index change raises
                ' SelectedIndexChanged, which reloads the list.
                cbbFiltro.SelectedIndex = -1
                filtrar()
            End If
        End If
    End Sub
    Private Sub cbbFiltro_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbFiltro.SelectedIndexChanged
        If inicializado Then
            cargar_lista(nz_integer(cbbFiltro.SelectedValue))
            filtrar()
        End If
    End Sub
    Private Sub dgvLista_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvLista.CellDoubleClick
        If e.RowIndex <> -1 Then editar()
    End Sub
    Private Sub dgvLista_KeyDown(sender As Object, e As KeyEventArgs) Handles dgvLista.KeyDown
        With dgvLista
            If .SelectedRows.Count = 0 Then Return

            Select Case e.KeyCode
                Case Keys.Enter
                    ' Stops the grid from moving to the next row before editar reads the
                    ' selection.
                    e.SuppressKeyPress = True
                    editar()
                Case Keys.Delete
                    If .SelectedRows.Count = 1 Then
                        eliminar_una()
                    Else
                        eliminar_varias()
                    End If
            End Select
        End With
    End Sub

    ''' <summary>
    ''' Raised by a child editor after a save. The list is reloaded and filtered, then the row whose
    ''' id matches is selected.
    ''' </summary>
    Private Sub actualizar_producto(id As Object) Handles hijos.Actualizar
        cargar_lista(nz_integer(cbbFiltro.SelectedValue))
        filtrar()
        For Each fila As DataGridViewRow In dgvLista.Rows
            If CInt(fila.Cells(0).Value) = CInt(id) Then
                fila.Selected = True
                ' The current cell is set to column 1, because the hidden id cell cannot be made
                ' current.
                dgvLista.CurrentCell = fila.Cells(1)
            End If
        Next
    End Sub
End Class
End Namespace
