' A form for one category's per-price-list rounding and percentage lines. The grid shows the
' category's existing lines, and the combos and percentage box below it either add a new line or
' overwrite the selected one, depending on the modo_agregar flag. Enter or a double-click on a row
' switches to editing, while leaving the row, Escape, deleting or opening the form switches back
' to adding. A successful save and each delete batch reload the grid from storage and raise
' Actualizado, and closing raises Cerrado.
Namespace Gui
Public Class EditarListaPreciosCategorias
    Private _categoria As Categoria
    Private registrar_rowleave As Boolean


    Public Event Cerrado()
    Public Event Actualizado()

    ''' <summary>
    ''' The order matters: columns are created before any data is bound, the combos are filled, the
    ''' mode is set, and Inicializado comes last.
    ''' </summary>
    Sub New(ByVal categoria As Categoria)
        ' El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()
        Me.Text = "Redondeo Listas de Precios " & categoria.id
        _categoria = categoria
        crear_columnas()
        cargar_cbbs()
        cargar_lineas()
        Me.Icon = My.Resources.inventario

        ' Going through the property sets the button to "Agregar" and hides the editing label.
        Me.modo_agregar = True

        ' Until this is True, cbbLista_SelectedIndexChanged does nothing, so binding the combo in
        ' cargar_cbbs does not overwrite txtDescuento.
        Me.Inicializado = True
    End Sub

    Dim Inicializado As Boolean

    ''' <summary>
    ''' Columns are bound by DataPropertyName because auto-generation is off. The hidden column is
    ''' named "id" because editar_linea, guardar and the delete handler all read Cells("id").
    ''' </summary>
    Private Sub crear_columnas()
        With dgvLineas
            .AutoGenerateColumns = False
            .Columns.AddRange(New DataGridViewTextBoxColumn(), New DataGridViewTextBoxColumn(), New DataGridViewTextBoxColumn(), New DataGridViewTextBoxColumn(),
                              New DataGridViewTextBoxColumn())
            .Columns(0).DataPropertyName = "id"
            .Columns(0).Visible = False
            .Columns(0).Name = "id"

            .Columns(1).DataPropertyName = "nombre"
            .Columns(1).HeaderText = "Lista de Precios"
            .Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill


            .Columns(2).HeaderText = "Redondeo"
            .Columns(2).DataPropertyName = "redondeo"
            .Columns(2).Name = "redondeo"
            .Columns(2).Width = 150
            .Columns(3).HeaderText = "Porcentaje"
            .Columns(3).DataPropertyName = "porcentaje"
            .Columns(3).Name = "porcentaje"
            .Columns(3).DefaultCellStyle.Format = Constantes.FPorcentaje
            .Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(3).Width = 70
            .Columns(4).DataPropertyName = "id_lista"
            .Columns(4).Visible = False
        End With
    End Sub

    Private Sub cargar_cbbs()
        With cbbLista
            .DataSource = ListaPrecios.lista()
            .ValueMember = "id"
            .DisplayMember = "nombre"
        End With
        With cbbRedondeo
            .DataSource = ListaPrecios.lista_redondeo()
            .ValueMember = "id"
            .DisplayMember = "nombre"
        End With
    End Sub

    ''' <summary>
    ''' Replaces the grid's data source with a fresh query for this category, so the grid reflects
    ''' what was stored after each save or delete.
    ''' </summary>
    Private Sub cargar_lineas()
        dgvLineas.DataSource = ListaPreciosCategoria.lineas(_categoria.id)


    End Sub

    Private _modo_agregar As Boolean
    ''' <summary>
    ''' The setter also updates the button text and the editing label, so the mode should always be
    ''' changed through this property.
    ''' </summary>
    Private Property modo_agregar As Boolean
        Get
            Return _modo_agregar
        End Get
        Set(value As Boolean)
            _modo_agregar = value
            If value Then
                lblEditando.Visible = False

                btnGuardar.Text = "Agregar"
            Else
                lblEditando.Visible = True

                btnGuardar.Text = "Guardar"
            End If
        End Set
    End Property

    ''' <summary>
    ''' Reloads the record by the id of the first selected row instead of reading the grid cells,
    ''' then copies it into the edit controls.
    ''' </summary>
    Private Sub editar_linea()
        If dgvLineas.SelectedRows.Count Then
            ' Edit mode is set before the combo is assigned, so cbbLista_SelectedIndexChanged
            ' leaves the loaded percentage alone.
            Me.modo_agregar = False
            Dim linea As New ListaPreciosCategoria(dgvLineas.SelectedRows(0).Cells("id").Value)
            With linea
                cbbLista.SelectedValue = .lista_precios
                cbbRedondeo.SelectedValue = .redondeo

                txtDescuento.Valor = .porcentaje
                ' Moving focus out of the grid raises RowLeave, which would otherwise switch
                ' straight back to add mode. Suppressing it here keeps edit mode.
                registrar_rowleave = False
                cbbLista.Focus()
                registrar_rowleave = True
                RaiseEvent Actualizado()
            End With
        End If
    End Sub

    ''' <summary>
    ''' In edit mode the target is the row selected now, not necessarily the row that was loaded.
    ''' Both branches write the same four fields.
    ''' </summary>
    Private Sub guardar()
        If modo_agregar Then
            With New ListaPreciosCategoria
                .lista_precios = cbbLista.SelectedValue
                .categoria = _categoria.id
                .redondeo = cbbRedondeo.SelectedValue
                .porcentaje = txtDescuento.Valor
                .insert()
            End With
        Else
            With New ListaPreciosCategoria(dgvLineas.SelectedRows(0).Cells("id").Value)
                .lista_precios = cbbLista.SelectedValue
                .categoria = _categoria.id
                .redondeo = cbbRedondeo.SelectedValue
                .porcentaje = txtDescuento.Valor
                .update()
            End With
        End If


    End Sub

    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        Try
            guardar()
            cargar_lineas()
            RaiseEvent Actualizado()
        Catch ex As Dal.LlaveDuplicadaException
            MessageBox.Show("Ya existe un precio para la lista seleccionada.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            cbbLista.Focus()
        End Try

    End Sub

    Private Sub EditarListaPreciosCategorias_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        RaiseEvent Cerrado()
    End Sub

    Private Sub dgvLineas_KeyDown(sender As Object, e As KeyEventArgs) Handles dgvLineas.KeyDown
        If dgvLineas.SelectedRows.Count Then
            Select Case e.KeyCode
                Case Keys.Enter
                    e.SuppressKeyPress = True
                    editar_linea()

                Case Keys.Delete
                    e.SuppressKeyPress = True
                    ' Each selected row is deleted on its own. A failed delete shows its message
                    ' and the loop continues, and the grid is reloaded once afterwards.
                    If DialogResult.Yes = MessageBox.Show(String.Format(My.Resources.DeseaEliminarVarios, "las líneas seleccionadas"), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then
                        Dim linea As ListaPreciosCategoria
                        For Each l As DataGridViewRow In dgvLineas.SelectedRows
                            linea = New ListaPreciosCategoria(l.Cells("id").Value)
                            Try
                                linea.delete()
                            Catch ex As Exception
                                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            End Try
                        Next
                        cargar_lineas()
                        modo_agregar = True
                        RaiseEvent Actualizado()
                    End If
            End Select

        End If
    End Sub

    Private Sub dgvLineas_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvLineas.CellDoubleClick

        editar_linea()

    End Sub

    ''' <summary>
    ''' Leaving a row returns the form to add mode, except during editar_linea's focus change.
    ''' </summary>
    Private Sub dgvLineas_RowLeave(sender As Object, e As DataGridViewCellEventArgs) Handles dgvLineas.RowLeave
        If registrar_rowleave Then modo_agregar = True
    End Sub

    Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click
        Me.Close()


    End Sub

    ''' <summary>
    ''' Only in add mode does picking a list copy that list's default percentage into txtDescuento.
    ''' In edit mode the stored value is kept.
    ''' </summary>
    Private Sub cbbLista_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbLista.SelectedIndexChanged
        If Inicializado AndAlso modo_agregar Then
            Dim lista As New ListaPrecios(cbbLista.SelectedValue)
            txtDescuento.Valor = lista.porcentaje
        End If
    End Sub

    ''' <summary>
    ''' Escape cancels editing by returning to add mode. The controls keep their current values.
    ''' </summary>
    Private Sub EditarListaPreciosCategorias_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            modo_agregar = True
            dgvLineas.Focus()
        End If
    End Sub
End Class
End Namespace
