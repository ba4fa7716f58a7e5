' A Windows Forms screen that lists users and task permissions, narrows both lists through
' BindingSource filter strings, and saves a permission whenever a task's check box changes for the
' selected user. The constructor loads the type combo, binds both lists and applies the user
' filter, and only then sets inicializado so that later events take effect. The disparar_itemcheck
' flag is shared state: code that checks items itself sets it False so ItemCheck does not save
' those changes, then sets it back to True. Editing opens child EditarUsuario forms through hijos,
' whose Actualizar event reloads the lists and reselects a user by id.
Imports DORSANIA.Dal

Namespace Gui
Public Class AdministrarUsuarios
    ''' <summary>
    ''' Stays False while the constructor binds the lists, so handlers that test it do nothing until
    ''' setup ends.
    ''' </summary>
    Dim inicializado As Boolean
    ''' <summary>
    ''' Defaults to False; while False, ItemCheck saves nothing and selecting a task leaves the
    ''' description alone.
    ''' </summary>
    Dim disparar_itemcheck As Boolean
    Dim b_usuarios As New BindingSource
    Dim b_tareas As New BindingSource
    Private WithEvents f_usuario As SeleccionarUsuario

    Public Sub New()
        InitializeComponent()
        Me.Size = New Size(780, 660)
        cargar_cbb()
        cargar_listas()
        filtrar()
        lstUsuarios.ClearSelected()
        inicializado = True
    End Sub

    ''' <summary>
    ''' Builds a DataView row filter from conditions that each end in " AND ". For example, search
    ''' "a'b" with deactivated users hidden gives "nombre LIKE '*a''b*' AND desactivado = FALSE"
    ''' once the trailing five characters are removed.
    ''' </summary>
    Private Sub filtrar()
        Dim filtro As String = ""
        If txtBuscar.TextLength > 0 Then
            ' Wraps [, ], * and % in brackets so LIKE matches them literally, and doubles single
            ' quotes so the text stays inside the string literal.
            filtro = "nombre LIKE '*" & Regex.Replace(txtBuscar.Text, "[\[\]\*%]", "[$0]").Replace("'", "''") & "*' AND "
        End If

        If chkDesactivados.Checked Then
            filtro = filtro & "" 'No filtrar si se quieren ver los desactivados...
        Else
            filtro = filtro & "desactivado = FALSE AND "
        End If

        ' With no search text and deactivated users shown, the filter stays empty and every row is
        ' listed.
        If Not String.IsNullOrEmpty(filtro) Then
            ' Quita el ' AND "
            filtro = filtro.Remove(filtro.Length - 5, 5)
        End If

        b_usuarios.Filter = filtro
        ' The filtered list may no longer hold the selected user, so the selection is dropped and
        ' the task list is locked.
        lstUsuarios.ClearSelected()
        lstTareas.ClearSelected()
        lstTareas.Enabled = False
    End Sub

    ''' <summary>
    ''' The visible task items change with the filter, so check states are set again for the current
    ''' user, with saving suppressed while that happens.
    ''' </summary>
    Private Sub filtrarPermisos()
        disparar_itemcheck = False
        Dim filtro As String = "tipo=" + Utilidades.fix(CStr(cbbTipo.SelectedItem), True, False)
        If txtFiltrarPermisos.Text <> "" Then
            filtro = filtro + String.Format(" AND nombre like '*{0}*'", Regex.Replace(txtFiltrarPermisos.Text, "[\[\]\*%]", "[$0]").Replace("'", "''"))
        End If
        b_tareas.Filter = filtro
        If lstUsuarios.SelectedItems.Count > 0 Then
            chequearPermitidos(lstUsuarios.SelectedValue)
        End If
        lstTareas.ClearSelected()
        lblDescripcion.Text = String.Empty
        disparar_itemcheck = True
    End Sub

    Private Sub cargar_cbb()
        cbbTipo.DataSource = Tarea.lista_tipos()
        cbbTipo.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' The task id is the first column of the task row. Checking inserts the permission; unchecking
    ''' deletes it only when its id is positive. A null item does nothing, and a Dal error is shown
    ''' without reverting the check box.
    ''' </summary>
    Private Sub guardarPermiso(ByVal item As Object, ByVal check As Boolean)
        If Not IsNothing(item) Then
            Dim dr_tarea As DataRowView = item
            Dim permiso As Permiso = Permiso.get_permiso(lstUsuarios.SelectedValue, dr_tarea(0))
            Try
                If check Then
                    permiso.insert()
                ElseIf permiso.id > 0 Then
                    permiso.delete()
                End If
            Catch ex As DORSANIA.Dal.Exception
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Rebinds both lists to fresh DataViews and leaves no user selected and the task list
    ''' disabled; callers that need the selection back restore it afterwards.
    ''' </summary>
    Private Sub cargar_listas()
        b_tareas.DataSource = New DataView(Tarea.lista)
        lstTareas.DataSource = b_tareas
        lstTareas.DisplayMember = "nombre"
        lstTareas.SelectedIndex = -1

        b_usuarios.DataSource = New DataView(Usuario.lista())
        With lstUsuarios
            .DataSource = b_usuarios
            .ValueMember = "id"
            .DisplayMember = "nombre"
            .SelectedIndex = -1
        End With

        lstUsuarios.ClearSelected()
        lstTareas.Enabled = False
        lblDescripcion.Text = String.Empty
    End Sub

    ''' <summary>
    ''' Loads the user's allowed tasks once, then matches each visible item by its id column. Each
    ''' SetItemChecked raises ItemCheck, so callers set disparar_itemcheck to False first.
    ''' </summary>
    Private Sub chequearPermitidos(ByVal idUsuario As Object)
        If inicializado Then
            Dim permisos As New Permiso(Integer.MinValue)
            permisos.cargarPermitidos(nz_integer(idUsuario))

            For i As Integer = 0 To lstTareas.Items.Count - 1
                Dim id As Integer = DirectCast(lstTareas.Items(i), DataRowView)("id")
                lstTareas.SetItemChecked(i, permisos.tareaPermitida(id))
            Next
        End If
    End Sub

    Private Sub eliminar_usuario()
        If lstUsuarios.SelectedIndex <> -1 Then
            Dim u As New Usuario(lstUsuarios.SelectedValue)
            ' Any answer other than No goes ahead; the lists are reloaded only after a successful
            ' delete.
            Dim dr As DialogResult = MessageBox.Show(String.Format("Desea eliminar el usuario {0})?", u.nombre_completo), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If dr <> DialogResult.No Then
                Try
                    u.delete()
                    cargar_listas()
                Catch ex As DORSANIA.Dal.Exception
                    MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            End If
        End If
    End Sub

    Private Sub editar_usuario()
        ' The item count is used as a Boolean, so any nonzero count counts as a selection.
        If lstUsuarios.SelectedItems.Count Then
            Dim selectedID As Integer = lstUsuarios.SelectedValue
            ' An existing edit form for this id is reused unless se_puede_abrir rejects it, in
            ' which case a new one is made and registered.
            Dim FormEditarUsuario As EditarUsuario = hijos.referencia(selectedID)
            If Not se_puede_abrir(FormEditarUsuario) Then
                FormEditarUsuario = New EditarUsuario(selectedID)
                hijos.registrar(FormEditarUsuario)
            End If
            FormEditarUsuario.Show()
            FormEditarUsuario.Focus()
        End If
    End Sub

    Private Sub btnTodos_Click(sender As Object, e As EventArgs) Handles btnTodos.Click
        ' Each item is saved once, below; ItemCheck would save the selected task instead.
        disparar_itemcheck = False
        ' Inverts every item one by one: with 5 tasks and 3 checked, the other 2 end up checked
        ' and each change is saved.
        For i = 0 To lstTareas.Items.Count - 1
            Dim checked = (lstTareas.GetItemCheckState(i) = CheckState.Checked)
            lstTareas.SetItemChecked(i, Not (checked))
            guardarPermiso(lstTareas.Items(i), Not (checked))
        Next
        disparar_itemcheck = True
    End Sub

    Private Sub lstTareasSelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lstTareas.SelectedIndexChanged
        If inicializado AndAlso disparar_itemcheck AndAlso lstTareas.SelectedIndex <> -1 Then
            lblDescripcion.Text = Tarea.descripcion(DirectCast(lstTareas.SelectedItem, DataRowView)(0))
        End If
    End Sub

    Private Sub LstUsuariosSelectedValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lstUsuarios.SelectedValueChanged
        If inicializado AndAlso lstUsuarios.SelectedItems.Count Then
            disparar_itemcheck = False 'mientras cargo el listado no quiero disparar el checkboxlist
            lstTareas.Enabled = True
            chequearPermitidos(lstUsuarios.SelectedValue)
            disparar_itemcheck = True
        End If
    End Sub

    ''' <summary>
    ''' ItemCheck fires before the state changes, so the new state comes from e.NewValue rather than
    ''' from the list.
    ''' </summary>
    Private Sub lstTareasItemCheck(ByVal sender As Object, ByVal e As ItemCheckEventArgs) Handles lstTareas.ItemCheck
        If inicializado AndAlso lstUsuarios.SelectedIndex <> -1 AndAlso disparar_itemcheck Then
            guardarPermiso(lstTareas.SelectedValue, e.NewValue = CheckState.Checked) ' Checked, Unchecked
        End If
    End Sub

    Private Sub LstUsuariosKeyDown(sender As Object, e As KeyEventArgs) Handles lstUsuarios.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                editar_usuario()
            Case Keys.Delete
                eliminar_usuario()
        End Select
    End Sub

    Private Sub LstUsuariosDoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles lstUsuarios.DoubleClick
        editar_usuario()
    End Sub

    Private Sub BtnCambiarPasswdClick(ByVal sender As Object, ByVal e As EventArgs) Handles btnCambiarPasswd.Click

        Using f As New CambiarPassword()
            f.ShowDialog()
        End Using

    End Sub

    Private Sub txtBuscar_TextChanged(sender As Object, e As EventArgs) Handles txtBuscar.TextChanged
        If inicializado Then
            filtrar()
        End If
    End Sub

    Private Sub chkDesactivados_CheckedChanged(sender As Object, e As EventArgs) Handles chkDesactivados.CheckedChanged
        filtrar()
    End Sub

    ''' <summary>
    ''' Clearing a non-empty search box raises TextChanged, which runs filtrar again.
    ''' </summary>
    Private Sub AdministrarUsuarios_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            txtBuscar.Clear()
            lstUsuarios.ClearSelected()
            lstTareas.ClearSelected()
            lstTareas.Enabled = False
        End If
    End Sub

    Private Sub AgregarNuevoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AgregarNuevoToolStripMenuItem.Click
        ' A new user always gets a fresh form that has not been looked up in hijos.
        Dim FormEditarUsuario As EditarUsuario = New EditarUsuario(Integer.MinValue)
        hijos.registrar(FormEditarUsuario)
        FormEditarUsuario.Show()
    End Sub

    Private Sub cbbTipo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbTipo.SelectedIndexChanged
        filtrarPermisos()
    End Sub

    Private Sub CopiarPermisosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CopiarPermisosToolStripMenuItem.Click
        If lstUsuarios.SelectedItems.Count = 0 Then
            Return
        End If
        ' The dialog's Seleccion event is handled by copiar, which copies into the user selected
        ' here.
        f_usuario = New SeleccionarUsuario("Copiar permisos de...")
        f_usuario.ShowDialog(Me)
    End Sub

    Private Sub TodosLosPermisosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TodosLosPermisosToolStripMenuItem.Click
        If lstUsuarios.SelectedItems.Count = 0 Then
            Return
        End If
        Usuario.poner_todos_los_permisos(lstUsuarios.SelectedValue)
        ' The position is saved because cargar_listas clears the selection; setting it again
        ' reselects the row by position and reloads its check marks.
        Dim i As Integer = lstUsuarios.SelectedIndex
        cargar_listas()
        lstUsuarios.SelectedIndex = i
        MessageBox.Show("El usuario seleccionado tiene ahora todos los permisos.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Private Sub SinPermisosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SinPermisosToolStripMenuItem.Click
        If lstUsuarios.SelectedItems.Count = 0 Then
            Return
        End If
        Usuario.quitar_todos_los_permisos(lstUsuarios.SelectedValue)
        Dim i As Integer = lstUsuarios.SelectedIndex
        cargar_listas()
        lstUsuarios.SelectedIndex = i
        MessageBox.Show("Se quitaron todos los permisos al usuario seleccionado.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Private Sub chkFiltrarPermitidos_CheckedChanged(sender As Object, e As EventArgs)
        filtrarPermisos()
    End Sub

    Private Sub txtFiltrarPermisos_TextChanged(sender As Object, e As EventArgs) Handles txtFiltrarPermisos.TextChanged
        filtrarPermisos()
    End Sub

    ''' <summary>
    ''' Reselects by id rather than position, so the right user is selected even when the reload
    ''' shifts rows.
    ''' </summary>
    Private Sub actualizar(ByVal id As Object) Handles hijos.Actualizar
        cargar_listas()
        lstUsuarios.SelectedValue = id
    End Sub

    Private Sub copiar(ByVal origen As Integer) Handles f_usuario.Seleccion
        Dim destino As Integer = lstUsuarios.SelectedValue
        ' Copying a user onto itself is refused before anything is written.
        If destino = origen Then
            MessageBox.Show("No se pueden copiar permisos al mismo usuario.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return
        End If
        Usuario.copiar_permisos(origen, destino)
        Dim i As Integer = lstUsuarios.SelectedIndex
        cargar_listas()
        lstUsuarios.SelectedIndex = i
        MessageBox.Show("Permisos copiados con éxito.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

End Class
End Namespace
