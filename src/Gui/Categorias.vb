' A Windows Forms window that lists product categories and, when the general parameters enable it,
' category groups. It lets the user search, edit, delete and regroup categories. Categoria.lista
' feeds a DataView whose RowFilter filtrar rebuilds from the search box and the selected group.
' Every path that changes data reloads the lists, reapplies the filter and raises Actualizado so
' the owner can refresh. Editing is blocked on a branch installation or without the
' EditarFichaProducto permission. The child dialogs sit in WithEvents fields, so their Actualizado
' and Seleccion events come back to actualizar, actualizarGrupo and agrupar.
Namespace Gui
Public Class Categorias
	Private WithEvents f_cat As EditarCategoria
	Private WithEvents f_grupo As EditarCategoriaGrupo
	Private WithEvents f_agrupar As SeleccionarCategorias
	''' <summary>
	''' Replaced on every cargarListas call, so its RowFilter has to be reapplied afterwards;
	''' filtrar does nothing while it is still Nothing.
	''' </summary>
	Private dvCategorias As DataView
	Private esSucursal As Boolean
	Private mostrarGrupos As Boolean

	Public Event Actualizado()

	Public Sub New()
		InitializeComponent()
		Icon = My.Resources.catalogo

		Dim p As New ParametroGeneral
		esSucursal = p.es_sucursal
		mostrarGrupos = p.usar_grupos_categorias

		' Without groups, the first layout column drops to zero width and lstGrupos never gets a
		' data source.
		If Not mostrarGrupos Then
			TableLayoutPanel1.ColumnStyles(0).SizeType = SizeType.Absolute
			TableLayoutPanel1.ColumnStyles(0).Width = 0
			btnNuevoGrupo.Hide()
			btnAgrupar.Hide()
			Me.Width = 300
		End If

		cargarListas()

		' A branch installation never gets the new-category button; otherwise the edit permission
		' decides.
		btnNueva.Enabled = Not esSucursal
		If btnNueva.Enabled Then btnNueva.Enabled = Permiso.permitido(Tarea.Tareas.EditarFichaProducto)
	End Sub

	Private Sub cargarListas()
		' A fresh DataView starts with no RowFilter, which is why callers follow cargarListas with
		' filtrar.
		dvCategorias = New DataView(Categoria.lista())

		With lstCategorias
			.DataSource = dvCategorias
			.DisplayMember = "nombre"
			.ValueMember = "id"
		End With

		If mostrarGrupos Then
			With lstGrupos
				.DataSource = CategoriaGrupo.listaTodo
				.ValueMember = "id"
				.DisplayMember = "valor"
			End With
		End If
	End Sub

	Private Sub filtrar()
		If Not IsNothing(dvCategorias) Then
			Dim filtro = ""
			If Not String.IsNullOrEmpty(txtBuscar.Text) Then
				' Escapes the text so it matches literally in a DataView LIKE. For example, typing
				' O'Re[a* gives nombre like '*O''Re[[]a[*]*', with a wildcard added at each end.
				filtro = "nombre like '*" & txtBuscar.Text.Replace("'", "''").Replace("[", "[[]").Replace("*", "[*]").Replace("%", "[%]") & "*'"
			End If

			' Index 0 of the group list adds no group condition; any later entry adds an exact
			' match on the grupo column, joined to the name condition with AND.
			If mostrarGrupos And lstGrupos.SelectedIndex > 0 Then
				If filtro <> "" Then filtro &= " AND "
				filtro &= "grupo='" & lstGrupos.SelectedValue.ToString.Replace("'", "''") & "'"
			End If

			dvCategorias.RowFilter = filtro
			' Clears the selection so that rows hidden by the new filter do not stay selected for
			' deletion or grouping.
			lstCategorias.ClearSelected()
		End If
	End Sub

	Private Sub eliminarCategoria()
		Dim c As New Categoria(lstCategorias.SelectedValue.ToString)

		If DialogResult.No = MessageBox.Show(c.desea_eliminar, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then
			Exit Sub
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

	Private Sub eliminarVariasCategorias()
		If DialogResult.No = MessageBox.Show(Categoria.desea_eliminar_varias, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then
			Exit Sub
		End If

		' Uses the first column of each row as the id. A failed delete shows its message and the
		' loop moves on, so the rest are still tried, and the lists reload only once at the end.
		For Each r As DataRowView In lstCategorias.SelectedItems

			Dim c As New Categoria(r(0).ToString)
			Try
				c.delete()
			Catch ex As Exception
				MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
			End Try
		Next

		cargarListas()
		filtrar()
		RaiseEvent Actualizado()
	End Sub

	Private Sub eliminarGrupo()
		Dim c As New CategoriaGrupo(lstGrupos.SelectedValue.ToString)

		If DialogResult.No = MessageBox.Show(String.Format("¿Desea eliminar el grupo {0}?", lstGrupos.SelectedValue.ToString), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then
			Exit Sub
		End If

		Try
			c.delete()
			cargarListas()
			filtrar()
			RaiseEvent Actualizado()
		Catch ex As Dal.LlaveForaneaException
			MessageBox.Show("No se puede eliminar el grupo porque tiene categorías vinculadas.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
		Catch ex As Exception
			MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
		End Try
	End Sub

	Private Sub txtBuscar_TextChanged(sender As Object, e As EventArgs) Handles txtBuscar.TextChanged
		filtrar()
	End Sub

	Private Sub Categorias_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
		If e.KeyCode = Keys.Escape Then
			txtBuscar.Text = String.Empty
			txtBuscar.Focus()
		End If
	End Sub

	Private Sub lstCategorias_KeyDown(sender As Object, e As KeyEventArgs) Handles lstCategorias.KeyDown
		' The order of checks is selection, then branch, then permission, so the permission
		' message only appears when an action could actually run.
		If Not lstCategorias.SelectedIndex >= 0 Then Exit Sub
		If esSucursal Then Exit Sub

		If Not Permiso.permitido(Tarea.Tareas.EditarFichaProducto) Then
			MessageBox.Show("No tiene permiso para editar fichas de productos.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
			Exit Sub
		End If

		Select Case e.KeyCode
			Case Keys.Enter
				f_cat = New EditarCategoria(mostrarGrupos, lstCategorias.SelectedValue.ToString)
				f_cat.ShowDialog()
			Case Keys.Delete
				' With one row selected, the prompt names that category; with several, a single
				' combined confirmation covers them all.
				If lstCategorias.SelectedItems.Count = 1 Then
					eliminarCategoria()
				Else
					eliminarVariasCategorias()
				End If
		End Select
	End Sub

	Private Sub lstGrupos_KeyDown(sender As Object, e As KeyEventArgs) Handles lstGrupos.KeyDown
		If esSucursal Then Exit Sub
		If Not lstGrupos.SelectedIndex >= 0 Then Exit Sub
		' The "< general >" and "*" entries can never be edited or deleted from the keyboard or by
		' double-click.
		If lstGrupos.SelectedValue.ToString = "< general >" Then Exit Sub
		If lstGrupos.SelectedValue.ToString = "*" Then Exit Sub

		If Not Permiso.permitido(Tarea.Tareas.EditarFichaProducto) Then
			MessageBox.Show("No tiene permiso para editar fichas de productos.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
			Exit Sub
		End If

		Select Case e.KeyCode
			Case Keys.Enter
				f_grupo = New EditarCategoriaGrupo(lstGrupos.SelectedValue.ToString)
				f_grupo.ShowDialog()
			Case Keys.Delete
				eliminarGrupo()
		End Select
	End Sub

	Private Sub lstCategorias_DoubleClick(sender As Object, e As EventArgs) Handles lstCategorias.DoubleClick
		If esSucursal Then Exit Sub
		If lstCategorias.SelectedIndex = -1 Then Exit Sub

		If Not Permiso.permitido(Tarea.Tareas.EditarFichaProducto) Then
			MessageBox.Show("No tiene permiso para editar fichas de productos.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
			Exit Sub
		End If

		f_cat = New EditarCategoria(mostrarGrupos, lstCategorias.SelectedValue.ToString)
		f_cat.ShowDialog()
	End Sub

	Private Sub lstGrupos_DoubleClick(sender As Object, e As EventArgs) Handles lstGrupos.DoubleClick
		If esSucursal Then Exit Sub
		If Not lstGrupos.SelectedIndex >= 0 Then Exit Sub
		If lstGrupos.SelectedValue.ToString = "< general >" Then Exit Sub
		If lstGrupos.SelectedValue.ToString = "*" Then Exit Sub

		If Not Permiso.permitido(Tarea.Tareas.EditarFichaProducto) Then
			MessageBox.Show("No tiene permiso para editar fichas de productos.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
			Exit Sub
		End If

		f_grupo = New EditarCategoriaGrupo(lstGrupos.SelectedValue.ToString)
		f_grupo.ShowDialog()
	End Sub

	Private Sub btnNueva_Click(sender As Object, e As EventArgs) Handles btnNueva.Click
		' Any earlier category dialog that se_puede_abrir accepts is disposed first. The empty id
		' opens the editor for a new category.
		If se_puede_abrir(f_cat) Then f_cat.Dispose()
		f_cat = New EditarCategoria(mostrarGrupos, "")
		f_cat.ShowDialog()
		f_cat.Focus()
	End Sub

	Private Sub btnNuevoGrupo_Click(sender As Object, e As EventArgs) Handles btnNuevoGrupo.Click
		If se_puede_abrir(f_grupo) Then f_grupo.Dispose()
		f_grupo = New EditarCategoriaGrupo("")
		f_grupo.ShowDialog()
		f_grupo.Focus()
	End Sub

	Private Sub lstGrupos_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstGrupos.SelectedIndexChanged
		filtrar()
	End Sub

	Private Sub lstCategorias_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstCategorias.SelectedIndexChanged
		If lstCategorias.SelectedItems.Count = 0 Then
			btnAgrupar.Enabled = False
		Else
			btnAgrupar.Enabled = True
		End If
	End Sub

	Private Sub btnAgrupar_Click(sender As Object, e As EventArgs) Handles btnAgrupar.Click
		If lstCategorias.SelectedItems.Count = 0 Then Exit Sub

		f_agrupar = New SeleccionarCategorias("Seleccione el grupo deseado", False, CategoriaGrupo.lista)
		f_agrupar.ShowDialog()
	End Sub

	''' <summary>
	''' Runs when the category editor reports a save. It reloads, refilters and then reselects the
	''' saved id, so the selection only sticks if that row passes the current filter.
	''' </summary>
	Public Sub actualizar(ByVal id As Object) Handles f_cat.Actualizado
		cargarListas()
		filtrar()
		lstCategorias.SelectedValue = CType(id, String)
		RaiseEvent Actualizado()
	End Sub

	''' <summary>
	''' Does not call filtrar itself; changing the group selection fires
	''' lstGrupos_SelectedIndexChanged, which does.
	''' </summary>
	Public Sub actualizarGrupo(ByVal id As Object) Handles f_grupo.Actualizado
		cargarListas()
		lstGrupos.SelectedValue = CType(id, String)
		RaiseEvent Actualizado()
	End Sub


	Private Sub agrupar(ByVal resultado As List(Of String)) Handles f_agrupar.Seleccion
		' Only the first selected value is used as the target group.
		Dim grupo As String = resultado.Item(0)

		Try
			' All updates share one transaction. If any update fails, Commit is never reached and
			' disposing the transaction rolls everything back, so no category is regrouped.
			Using cn As New Npgsql.NpgsqlConnection(Dal.Pg.ConnString.ConString)
				cn.Open()
				Using ct As Npgsql.NpgsqlTransaction = cn.BeginTransaction

					Using cm As New Npgsql.NpgsqlCommand
						cm.Connection = cn
						cm.Transaction = ct
						cm.CommandText = "UPDATE categorias SET grupo=@grupo WHERE id=@id"

						cm.Parameters.Add("@grupo", NpgsqlTypes.NpgsqlDbType.Varchar)
						cm.Parameters.Add("@id", NpgsqlTypes.NpgsqlDbType.Varchar)

						' The command is prepared once; each selected row only swaps the parameter
						' values before it runs.
						cm.Prepare()

						For Each r As Object In lstCategorias.SelectedItems
							cm.Parameters("@grupo").Value = grupo
							cm.Parameters("@id").Value = CType(r, DataRowView)(0).ToString

							cm.ExecuteNonQuery()
						Next
					End Using

					ct.Commit()
				End Using
			End Using

			MessageBox.Show("Categorías actualizadas con éxito.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
			' The lists reload only after a successful commit, so they show the new groups.
			cargarListas()
			filtrar()
		Catch ex As Exception
			MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
		End Try
	End Sub
End Class
End Namespace
