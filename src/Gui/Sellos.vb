' Lists document seals (sellos) and their categories in two list boxes, and lets the user search,
' create, edit, delete and recategorize seals, and create, edit or delete categories. cargarListas
' loads both lists and wraps the seal rows in a DataView, and filtrar narrows that view by the
' search text and the selected category. After each change the lists are reloaded, the previous
' category is put back, the filter is reapplied and Actualizado is raised so other forms can
' refresh. Editor forms opened from here report back through events handled at the end of the
' class.
Namespace Gui
Public Class Sellos

    ''' <summary>
    ''' Raised after seals or categories change through this form or its editors, so listeners can
    ''' reload their own data.
    ''' </summary>
    Public Event Actualizado()

    ''' <summary>
    ''' Holds the seal rows so filtrar can set RowFilter without querying again; a new view replaces
    ''' it on every cargarListas call.
    ''' </summary>
    Dim dvSellos As DataView

    Sub New()
        'Inicializa los componentes del formulario.
        InitializeComponent()
        Icon = My.Resources.catalogo
        Me.Text = "Sellos de Documentos"

        cargarListas()
        ' filtrar must come after cargarListas, because it does nothing while dvSellos is still
        ' Nothing.
        filtrar()
    End Sub

    Private Sub cargarListas()
        With lstCategorias
            .DataSource = CategoriaSello.lista()
            .ValueMember = "id"
            .DisplayMember = "nombre"
        End With

        dvSellos = New DataView(Sello.lista())
        With lstSellos
            .DataSource = dvSellos
            .DisplayMember = "nombre"
            .ValueMember = "id"
        End With
    End Sub

    Private Sub filtrar()
        If Not IsNothing(dvSellos) Then
            Dim f As String = ""

            If Not String.IsNullOrEmpty(txtBuscar.Text) Then
                ' A single quote is doubled and brackets, asterisks and percent signs are wrapped
                ' in brackets so RowFilter treats them literally. Brackets are escaped first so
                ' the brackets added by later replacements are not escaped again. For example,
                ' typing O'Neil 50% gives nombre like '*O''Neil 50[%]*'.
                f = "nombre like '*" & txtBuscar.Text.Replace("'", "''").Replace("[", "[[]").Replace("*", "[*]").Replace("%", "[%]") & "*'"
            End If
            ' A selected category adds a second condition, joined with AND when there is search
            ' text, so both must match.
            If lstCategorias.SelectedIndex >= 0 Then
                If f <> "" Then
                    f += " AND "
                End If
                f += "categoria='" & lstCategorias.SelectedValue.ToString & "'"
            End If

            dvSellos.RowFilter = f

            ' Clearing the selection keeps deletion and recategorization from acting on seals
            ' picked before the filter changed.
            lstSellos.ClearSelected()
        End If
    End Sub

    Private Sub eliminarSellos()
        ' atención: confirmar la acción
        If DialogResult.No = MessageBox.Show("¿Desea eliminar los sellos seleccionados?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then
            Return
        End If

        ' Column 0 of each selected row is the seal id. A failed deletion shows a warning and the
        ' loop goes on with the rest.
        For Each s As DataRowView In lstSellos.SelectedItems
            Dim sello As New Sello(nz_integer(s(0)))

            Try
                sello.delete()
            Catch ex As Exception
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End Try
        Next

        ' The category is saved before cargarListas replaces the data sources, then restored so
        ' the user stays in the same category.
        Dim cat As String = lstCategorias.SelectedValue.ToString
        cargarListas()
        lstCategorias.SelectedValue = cat
        filtrar()

        RaiseEvent Actualizado()
    End Sub

    Private Sub eliminarCategoria()
        Dim c As New CategoriaSello(lstCategorias.SelectedValue.ToString)

        ' atención: confirmar la acción
        If DialogResult.No = MessageBox.Show("¿Desea eliminar la categoría " & CType(lstCategorias.SelectedItem, DataRowView)(1).ToString & "? Los sellos de esta categoría pasarán a la categoría " & "< general >" & ".", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then
            Return
        End If

        Try
            c.delete()
            cargarListas()
            filtrar()

            RaiseEvent Actualizado()
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

    End Sub

    Private Sub nuevoSello()
        ' Integer.MinValue is passed where editarSello passes a real seal id.
        Dim es As New EditarSello(Integer.MinValue)
        hijos.registrar(es)

        ' The new seal's category combo starts on the category currently selected in the list.
        es.cbbCategoria.SelectedValue = lstCategorias.SelectedValue.ToString

        es.txtNombre.Focus()
        es.Show()
        es.Focus()
    End Sub


    Private Sub editarSello()
        If lstSellos.SelectedIndex = -1 Then
            Return
        End If

        Dim id As Integer = CInt(lstSellos.SelectedValue)

        ' An editor already registered for this id is looked up first; a new one is created and
        ' registered only when se_puede_abrir returns False for it.
        Dim es As EditarSello = CType(hijos.referencia(id), EditarSello)

        If Not se_puede_abrir(es) Then
            es = New EditarSello(id)
            hijos.registrar(es)
        End If

        es.Show()
        es.Focus()
    End Sub

    ''' <summary>
    ''' Declared WithEvents so the Actualizado and Seleccion handlers below follow whichever new
    ''' instance is assigned.
    ''' </summary>
    Private WithEvents f_cat As EditarCategoriaSello
    Private WithEvents f_categorizar As SeleccionarCategoriasSellos

    Private Sub txtBuscar_TextChanged(sender As Object, e As EventArgs) Handles txtBuscar.TextChanged
        filtrar()
    End Sub

    Private Sub Sellos_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            ' Clearing the search text raises TextChanged, which reapplies the filter.
            txtBuscar.Text = String.Empty
            txtBuscar.Focus()
        End If
    End Sub

    Private Sub lstSellos_KeyDown(sender As Object, e As KeyEventArgs) Handles lstSellos.KeyDown
        If lstSellos.SelectedIndex = -1 Then
            Return
        End If

        Select Case e.KeyCode
            Case Keys.Enter
                editarSello()
            Case Keys.Delete
                eliminarSellos()
        End Select
    End Sub

    Private Sub lstCategorias_KeyDown(sender As Object, e As KeyEventArgs) Handles lstCategorias.KeyDown
        ' The "< general >" and "*" entries cannot be edited or deleted from the keyboard; the
        ' same check guards double-click.
        If lstCategorias.SelectedIndex = -1 OrElse lstCategorias.SelectedValue.ToString = "< general >" OrElse lstCategorias.SelectedValue.ToString = "*" Then
            Return
        End If

        Select Case e.KeyCode
            Case Keys.Enter
                f_cat = New EditarCategoriaSello(lstCategorias.SelectedValue.ToString)
                f_cat.ShowDialog()
            Case Keys.Delete
                eliminarCategoria()
        End Select
    End Sub

    Private Sub lstSellos_DoubleClick(sender As Object, e As EventArgs) Handles lstSellos.DoubleClick
        If lstSellos.SelectedIndex = -1 Then
            Return
        End If

        editarSello()
    End Sub

    Private Sub lstCategorias_DoubleClick(sender As Object, e As EventArgs) Handles lstCategorias.DoubleClick
        If lstCategorias.SelectedIndex = -1 OrElse lstCategorias.SelectedValue.ToString = "< general >" OrElse lstCategorias.SelectedValue.ToString = "*" Then
            Return
        End If

        f_cat = New EditarCategoriaSello(lstCategorias.SelectedValue.ToString)
        f_cat.ShowDialog()
    End Sub

    Private Sub btnNueva_Click(sender As Object, e As EventArgs) Handles btnNueva.Click
        nuevoSello()
    End Sub

    Private Sub btnNuevoGrupo_Click(sender As Object, e As EventArgs) Handles btnNuevoGrupo.Click
        ' An empty id is passed to open the category editor for a new category.
        f_cat = New EditarCategoriaSello("")
        f_cat.ShowDialog()
    End Sub

    Private Sub lstCategorias_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstCategorias.SelectedIndexChanged
        filtrar()
    End Sub

    Private Sub lstSellos_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstSellos.SelectedIndexChanged
        ' Categorizar is enabled only while at least one seal is selected.
        If lstSellos.SelectedItems.Count = 0 Then
            btnCategorizar.Enabled = False
        Else
            btnCategorizar.Enabled = True
        End If
    End Sub

    Private Sub btnCategorizar_Click(sender As Object, e As EventArgs) Handles btnCategorizar.Click
        If lstSellos.SelectedItems.Count = 0 Then
            Return
        End If

        ' The chosen category comes back through the Seleccion event, handled by categorizar.
        f_categorizar = New SeleccionarCategoriasSellos("Seleccione la categoría deseada", False, CategoriaSello.lista)
        f_categorizar.ShowDialog()
    End Sub

    ' para cuando se arreglen los sellos desde el diálogo
    Public Sub actualizarSellos(id As Object) Handles hijos.Actualizar
        ' Runs when a registered editor raises Actualizar. The category is restored and the filter
        ' reapplied before the seal is selected, because filtrar clears the selection.
        Dim cat As String = lstCategorias.SelectedValue.ToString

        cargarListas()

        lstCategorias.SelectedValue = cat
        filtrar()
        lstSellos.SelectedValue = nz_integer(id)

        RaiseEvent Actualizado()
    End Sub
    Public Sub actualizarCategorias(id As Object) Handles f_cat.Actualizado
        cargarListas()
        ' Selecting the category raises SelectedIndexChanged when the index changes, and that
        ' handler reapplies the filter.
        lstCategorias.SelectedValue = CStr(id)
        RaiseEvent Actualizado()
    End Sub


    Private Sub categorizar(resultado As List(Of String)) Handles f_categorizar.Seleccion
        ' Only the first selected category is used.
        Dim cat As String = resultado(0)

        Try
            Using c As New Npgsql.NpgsqlConnection(Dal.Pg.ConnString.ConString)
                c.Open()

                ' All updates share one transaction, so a failure before Commit leaves every
                ' selected seal in its old category.
                Using t As Npgsql.NpgsqlTransaction = c.BeginTransaction
                    Using x As New Npgsql.NpgsqlCommand
                        x.Connection = c
                        x.Transaction = t

                        x.CommandText = "UPDATE motor.sellos SET categoria=@categoria WHERE id=@id"
                        x.Parameters.Add("@categoria", NpgsqlTypes.NpgsqlDbType.Text)
                        x.Parameters.Add("@id", NpgsqlTypes.NpgsqlDbType.Integer)

                        ' The command is prepared once and reused; only the parameter values
                        ' change for each selected seal.
                        x.Prepare()

                        For Each r As Object In Me.lstSellos.SelectedItems
                            x.Parameters("@categoria").Value = cat
                            ' Column 0 of the row is the seal id, as in eliminarSellos.
                            x.Parameters("@id").Value = CType(r, DataRowView)(0)
                            x.ExecuteNonQuery()
                        Next
                    End Using

                    t.Commit()
                End Using
            End Using

            MessageBox.Show("Sellos actualizados con éxito.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' Same save and restore of the category as in eliminarSellos.
            Dim categoria As String = lstCategorias.SelectedValue.ToString
            cargarListas()
            lstCategorias.SelectedValue = categoria
            filtrar()

            RaiseEvent Actualizado()
        Catch ex As Exception
            ' Any database error ends up here, after the transaction has been disposed without a
            ' commit, and the lists are not reloaded.
            MessageBox.Show(ex.Message, System.Windows.Forms.Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
End Class
End Namespace
