Namespace Gui
Public Class BusquedaProductosSimple
    Dim inicializado As Boolean
    Dim seleccionMultiple As Boolean = False

    ' evento cuando se ha seleccionado uno solo
    Public Event seleccionado(ByVal id)
    Public Event seleccionados(ByVal ids As List(Of Integer))

    ''' <summary>
    ''' Búsqueda de productos simple, recibe una tabla de productos y busca a través de ella
    ''' </summary>
    ''' <param name="lista">Tabla con productos</param>
    ''' <param name="seleccionMultiple">False si es una sola selección, True si es multiple</param>
    Sub New(ByVal lista As DataTable, Optional seleccionMultiple As Boolean = False)

        InitializeComponent()
        Me.Size = New Size(710, 670)
        ' no create columns
        Me.dgvProductos.AutoGenerateColumns = False

        ' assign multi
        Me.seleccionMultiple = seleccionMultiple
        Me.dgvProductos.MultiSelect = seleccionMultiple

        ' define columns
        crear_columnas_productos()

        ' load products
        cargar_productos(lista)

        ' carga categorias
        cargar_categorias()

        Me.Icon = My.Resources.busqueda

        ' terminado de inicializar
        inicializado = True
    End Sub

    ''' <summary>
    ''' Crea las columnas del DataGrid de Productos
    ''' </summary>
    Private Sub crear_columnas_productos()
        With Me.dgvProductos
            ' columnas
            .Columns.AddRange(New DataGridViewColumn() {
                              New DataGridViewTextBoxColumn(),
                              New DataGridViewTextBoxColumn(),
                              New DataGridViewTextBoxColumn(),
                              New DataGridViewTextBoxColumn()
            })

            ' id producto
            .Columns(0).DataPropertyName = "id"
            ' The handlers read the id from column 0, so it must stay first.
            .Columns(0).Visible = False

            ' codigo
            .Columns(1).HeaderText = "Código"
            .Columns(1).DataPropertyName = "codigo"
            .Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            ' With weights 50 and 120, the name gets about 70% of the filled width.
            .Columns(1).FillWeight = 50

            ' nombre
            .Columns(2).HeaderText = "Nombre"
            .Columns(2).DataPropertyName = "nombre"
            .Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .Columns(2).FillWeight = 120

            ' categoria
            .Columns(3).DataPropertyName = "categoria"
            .Columns(3).Visible = False
        End With
    End Sub

    Private Sub cargar_productos(ByVal lista As DataTable)
        ' crear data view para aplicar filtros
        Dim dv As New DataView(lista)

        ' asignar a datagridview
        With Me.dgvProductos
            ' Filtering works on this view and leaves the caller's table rows untouched.
            .DataSource = dv
            Me.ToolStripCuenta.Text = dv.Count.ToString

            ' deshacer la selección por defecto
            .ClearSelection()
        End With
    End Sub

    ''' <summary>
    ''' Carga las categorías de los productos
    ''' </summary>
    Private Sub cargar_categorias()
        Dim dv As New DataView(Categoria.listaTodas)
        dv.Sort = "id"
        With Me.cbbCategoria
            .DataSource = dv
            .ValueMember = "id"
            ' The combo shows and returns the category id, which is the value the filter compares
            ' against.
            .DisplayMember = "id"
            .SelectedIndex = -1
        End With
    End Sub

    Private Sub filtrar()
        ' Binding the category combo raises SelectedIndexChanged during the constructor, before
        ' the empty selection is set. This guard keeps that from filtering.
        If inicializado Then
            ' tomar view
            Dim dv As DataView = Me.dgvProductos.DataSource

            ' tomar texto de busqueda
            Dim buscar As String = txtBuscar.Text.Trim.Replace("  ", " ") 'remover dobles espacios al final del buscar
            Dim filtro As String = ""

            ' preparar filtro por palabras
            For Each palabra In buscar.Split(CChar(" "))
                ' Every word must match the code or the name. For example, "tor 12" gives two
                ' clauses joined by AND. Quotes are doubled to keep the RowFilter expression
                ' valid.
                filtro += String.Format("((codigo like '*{0}*') OR (nombre like '*{0}*')) AND ", Regex.Replace(palabra.Trim.Replace("'", "''"), "[\[\]\*%]", "[$0]"))
            Next

            ' verificar categoria
            If cbbCategoria.SelectedIndex = -1 Then
                If Not String.IsNullOrEmpty(filtro) Then
                    ' Split always returns at least one word, so the filter always ends in "AND ".
                    ' Cutting the last 4 characters drops it when no category is chosen.
                    filtro = filtro.Remove(filtro.Length - 4)
                End If
            Else
                ' The filter already ends in "AND ", so the category clause joins the word
                ' clauses. The category column is compared as text against the selected category
                ' id.
                filtro += " categoria = '" & cbbCategoria.SelectedValue.ToString.Replace("'", "''") & "'"
            End If

            ' aplicar filtro
            dv.RowFilter = filtro

            ' actualizar
            ToolStripCuenta.Text = dv.Count.ToString
        End If
    End Sub

    ' busqueda de productos
    Private Sub txtBuscar_TextChanged(sender As Object, e As System.EventArgs) Handles txtBuscar.TextChanged
        filtrar()
    End Sub

    ' busqueda por categoria
    Private Sub cbbCategoria_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles cbbCategoria.SelectedIndexChanged
        filtrar()
    End Sub
    ''' <summary>
    ''' Clearing the text does not reset the selection by itself. Setting it to -1 drops the
    ''' category filter.
    ''' </summary>
    Private Sub cbbCategoria_TextUpdate(sender As Object, e As System.EventArgs) Handles cbbCategoria.TextUpdate
        If inicializado Then
            If String.IsNullOrEmpty(Me.cbbCategoria.Text) Then
                Me.cbbCategoria.SelectedIndex = -1
                filtrar()
            End If
        End If
    End Sub

    ' eventos del datagrid
    Private Sub dgvProductos_CellDoubleClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvProductos.CellDoubleClick
        ' Double-clicking a header gives row -1, which has no product to report.
        If e.RowIndex <> -1 Then
            ' lanzar evento
            RaiseEvent seleccionado(CInt(Me.dgvProductos.SelectedRows(0).Cells(0).Value)) ' id producto

            ' cerrar formulario
            Me.Close()
        End If
    End Sub

    Private Sub dgvProductos_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles dgvProductos.KeyDown
        ' The selection is cleared on load, so Enter does nothing until a row is picked.
        If Me.dgvProductos.SelectedRows.Count <> 0 Then
            Select Case e.KeyCode
                Case Keys.Enter ' seleccionar
                    e.SuppressKeyPress = True
                    ' In multi-select, this event still fires for one row, and then seleccionados
                    ' fires with all of them.
                    RaiseEvent seleccionado(CInt(Me.dgvProductos.SelectedRows(0).Cells(0).Value)) ' id producto

                    ' si es multiselect evento para todos los productos seleccionados
                    If seleccionMultiple Then
                        Dim ids As New List(Of Integer)
                        For Each row As DataGridViewRow In Me.dgvProductos.SelectedRows
                            ids.Add(row.Cells(0).Value)
                        Next
                        RaiseEvent seleccionados(ids)
                    End If

                    ' cerrar formulario
                    Me.Close()
            End Select
        End If
    End Sub
End Class
End Namespace
