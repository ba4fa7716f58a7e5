' A window that lists service categories in a grid and lets the user filter, edit, delete and add
' them. The grid is bound to a DataView over CategoriaServicio.lista, and filtering is done
' through that view's RowFilter. Any change to the data rebuilds the view with cargar_lista and
' must be followed by filtrar, because a new view starts with no filter. Editing opens forms
' tracked by hijos, and its Actualizar event reloads the grid. New categories come from a reused
' product search form, whose seleccionado event inserts the chosen service.
Namespace Gui
Public Class CategoriasServicios
#Region "Atributos"
    ''' <summary>
    ''' Set only at the end of the constructor. Until then filtrar and the combo box TextUpdate
    ''' handler do nothing, because cargar_cbb raises SelectedIndexChanged before the grid has a
    ''' DataView to filter.
    ''' </summary>
    Dim inicializado As Boolean

    ''' <summary>
    ''' One search form, kept across clicks and recreated only when se_puede_abrir rejects it.
    ''' </summary>
    Private WithEvents f_buscar As BusquedaProductosSimple
#End Region
#Region "Metodos"
    Public Sub New()

        InitializeComponent()

        ' Only the three columns built in crear_columnas get bound; other fields of the list are
        ' not shown.
        dgvLista.AutoGenerateColumns = False
        crear_columnas()
        cargar_cbb()
        cargar_lista()

        Me.Icon = My.Resources.clientes

        inicializado = True

    End Sub
    ''' <summary>
    ''' Column 0 must stay the hidden id, because editing, deleting and reselecting all read
    ''' Cells(0) as the id.
    ''' </summary>
    Private Sub crear_columnas()
        With dgvLista
            .Columns.AddRange(New DataGridViewColumn() {New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn})

            .Columns(0).DataPropertyName = "id"
            .Columns(0).Visible = False

            .Columns(1).HeaderText = "Orden"
            .Columns(1).DataPropertyName = "orden"
            .Columns(1).Width = 70

            .Columns(2).HeaderText = "Nombre"
            .Columns(2).DataPropertyName = "nombre"
            .Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        End With
    End Sub

    ''' <summary>
    ''' Replacing the DataSource discards any RowFilter, so the count shown here is unfiltered until
    ''' filtrar runs.
    ''' </summary>
    Private Sub cargar_lista()
        Dim datos As New DataView(CategoriaServicio.lista)
        With dgvLista
            .DataSource = datos
            ToolStripCuenta.Text = datos.Count.ToString
            .ClearSelection()
        End With
    End Sub

    Private Sub cargar_cbb()
        With cbbFiltro.Items
            .Add("Todos")
            .Add("Activos")
            .Add("Inactivos")
        End With

        cbbFiltro.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Builds the filter from the text and the combo box. For example, text a'b with Activos gives
    ''' nombre Like '*a''b*' AND  desactivado = False.
    ''' </summary>
    Private Sub filtrar()
        If inicializado Then
            With CType(dgvLista.DataSource, DataView)
                Dim f As String = ""

                If Not String.IsNullOrEmpty(txtBuscar.Text) Then
                    ' Doubling quotes and bracketing [, * and % makes them match literally inside
                    ' the Like pattern.
                    f = "nombre Like '*" & txtBuscar.Text.Replace("'", "''").Replace("[", "[[]").Replace("*", "[*]").Replace("%", "[%]") & "*' AND "

                End If

                If CStr(cbbFiltro.SelectedItem) = "Todos" Then

                    If Not String.IsNullOrEmpty(f) Then
                        f = f.Remove(f.Length - 5, 5)
                    End If
                Else
                    ' Activo is True only for Inactivos, because the column is desactivado. With
                    ' no selection (index -1), this branch still runs and shows only rows where
                    ' desactivado is False.
                    Dim activo As Boolean = CStr(cbbFiltro.SelectedItem) = "Inactivos"
                    f &= " desactivado = " & activo
                End If

                .RowFilter = f
                ToolStripCuenta.Text = .Count.ToString
            End With
        End If
    End Sub

    Private Sub editar()
        ' A nonzero count converts to True.
        If dgvLista.SelectedRows.Count Then

            Dim id As Integer = dgvLista.SelectedRows.Item(0).Cells(0).Value
            Dim f As EditarCategoriaServicio = hijos.referencia(id)

            ' An existing edit form for this id is reused; otherwise a new one is created and
            ' registered with hijos.
            If Not se_puede_abrir(f) Then
                f = New EditarCategoriaServicio(id)
                hijos.registrar(f)
            End If

            f.Show()
            f.Focus()
        End If
    End Sub

    Private Sub eliminar_una()
        Dim a As New CategoriaServicio(dgvLista.SelectedRows.Item(0).Cells(0).Value)

        ' Any answer other than No proceeds.
        If DialogResult.No <> MessageBox.Show(String.Format(My.Resources.DeseaEliminar,
                                                            "la categoría",
                                                            a.ref_producto.nombre),
                                              Application.ProductName,
                                              MessageBoxButtons.YesNo,
                                              MessageBoxIcon.Question) Then
            Try
                a.delete()
                cargar_lista()
                filtrar()
            Catch ex As Exception
                MessageBox.Show(ex.Message,
                                Application.ProductName,
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Exclamation)
            End Try
        End If
    End Sub

    Private Sub eliminar_varias()
        If DialogResult.No <> MessageBox.Show(String.Format(My.Resources.DeseaEliminarVarios,
                                                            "las categorías seleccionadas"),
                                              Application.ProductName,
                                              MessageBoxButtons.YesNo,
                                              MessageBoxIcon.Question) Then
            ' Each row is deleted on its own. A failure shows its message and the loop moves on,
            ' then the list is reloaded once at the end.
            For Each i As DataGridViewRow In dgvLista.SelectedRows
                Dim a As New CategoriaServicio(i.Cells(0).Value)
                Try
                    a.delete()
                Catch ex As Exception
                    MessageBox.Show(ex.Message,
                                    Application.ProductName,
                                    MessageBoxButtons.OK,
                                    MessageBoxIcon.Exclamation)
                End Try
            Next

            cargar_lista()
            filtrar()
        End If
    End Sub
#End Region

#Region "Eventos"
    Private Sub txtBuscar_TextChanged(sender As Object, e As EventArgs) Handles txtBuscar.TextChanged
        filtrar()
    End Sub

    Private Sub AgregarToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AgregarToolStripMenuItem.Click
        If Not se_puede_abrir(f_buscar) Then
            f_buscar = New BusquedaProductosSimple(CategoriaServicio.lista_productos, False)
        End If

        f_buscar.Show()
        f_buscar.Focus()
    End Sub

    Private Sub cbbFiltro_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbFiltro.SelectedIndexChanged
        filtrar()
    End Sub

    Private Sub cbbFiltro_TextUpdate(sender As Object, e As EventArgs) Handles cbbFiltro.TextUpdate
        If inicializado AndAlso String.IsNullOrEmpty(cbbFiltro.Text) Then
            cbbFiltro.SelectedIndex = -1
            filtrar()
        End If
    End Sub

    Private Sub dgvLista_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvLista.CellDoubleClick
        ' A RowIndex of -1 is the header row.
        If e.RowIndex <> -1 Then
            editar()
        End If
    End Sub

    Private Sub dgvLista_KeyDown(sender As Object, e As KeyEventArgs) Handles dgvLista.KeyDown
        If dgvLista.SelectedRows.Count Then
            Select Case e.KeyCode
                Case Keys.Enter
                    ' Suppressing the key stops the grid from moving the selection down before
                    ' editar reads it.
                    e.SuppressKeyPress = True

                    editar()
                Case Keys.Delete
                    If dgvLista.SelectedRows.Count = 1 Then
                        eliminar_una()
                    Else
                        eliminar_varias()
                    End If

            End Select
        End If
    End Sub

    Private Sub CategoriasServicios_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        cerrar_si_se_puede(f_buscar)
    End Sub

    ''' <summary>
    ''' Reloads, reapplies the filter and selects the row with the given id. If the filter hides
    ''' that row, nothing is selected.
    ''' </summary>
    Private Sub actualizar_producto(id As Object) Handles hijos.Actualizar
        cargar_lista()
        filtrar()

        For Each i As DataGridViewRow In dgvLista.Rows
            If CInt(i.Cells(0).Value) = CInt(id) Then
                i.Selected = True
                ' Column 1 is used because the hidden column 0 cannot be the current cell.
                dgvLista.CurrentCell = i.Cells(1)
            End If
        Next
    End Sub

    Private Sub producto_seleccionado(id As Object) Handles f_buscar.seleccionado
        ' The record is created with Integer.MinValue as its id. After insert, categoria.id is
        ' matched against the reloaded rows to select the new one.
        Dim categoria As New CategoriaServicio(Integer.MinValue)
        categoria.orden = CategoriaServicio.siguiente_orden
        categoria.servicio = id

        Try
            categoria.insert()
        Catch ex As Dal.LlaveDuplicadaException
            MessageBox.Show("El servicio seleccionado ya es parte de las categorías.",
                            Application.ProductName,
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Exclamation)

            Exit Sub
        End Try

        cargar_lista()
        filtrar()

        For Each i As DataGridViewRow In dgvLista.Rows
            If CInt(i.Cells(0).Value) = categoria.id Then
                i.Selected = True
                dgvLista.CurrentCell = i.Cells(1)
            End If
        Next
    End Sub
#End Region
End Class
End Namespace
