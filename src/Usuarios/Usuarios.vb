' Shows a user list with a text search and a toggle for deactivated users, and shows each user's
' per-task permissions as checkboxes. Creating, editing and deleting users, changing a password
' and printing a user-permission report start from this list. The constructor binds the task list
' and the user list, applies the filter, and only then sets inicializado, so the change handlers
' ignore events raised during that setup. Selecting a user reloads the checkboxes from that user's
' allowed task ids, and each check a person makes is passed to Tarea.permitir. The edit form's
' Actualizado event reloads both lists and reselects the edited user.
Imports DORSANIA.Dal
Imports DORSANIA.Dal.Pg

Imports PerpetuumSoft.Reporting.Export.Pdf
Imports PerpetuumSoft.Reporting.View

Namespace Usuarios
Public Class Usuarios
    Inherits General.Controles.Form

    ''' <summary>
    ''' Stays False until the constructor has finished binding, so the handlers guarded by it do
    ''' nothing while binding raises its change events.
    ''' </summary>
    Private inicializado As Boolean
    ''' <summary>
    ''' Wraps the users table so that filtrar can narrow the visible rows by setting Filter, without
    ''' querying the data again.
    ''' </summary>
    Private bind As New BindingSource
    Protected WithEvents f_Usuario As General.Controles.Edicion.Form

#Region " Constructor, carga y filtro"

    Public Sub New()

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        cargar_listas()
        filtrar()
        lstUsuarios.ClearSelected()

        inicializado = True
    End Sub

    ''' <summary>
    ''' Each clause ends in " AND ", so the last five characters are cut off afterwards. For
    ''' example, the search O'Neil with the checkbox clear gives "nombre LIKE '*O''Neil*' AND
    ''' desactivado = FALSE". With no text and the box checked the filter stays empty and every row
    ''' shows.
    ''' </summary>
    Private Sub filtrar()
        Dim filter = ""
        If txtBuscar.TextLength > 0 Then
            ' Doubling each apostrophe keeps it inside the string literal instead of ending it.
            filter = "nombre LIKE '*" & txtBuscar.Text.Replace("'", "''") & "*' AND "
        End If
        If chkDesactivados.Checked Then
            filter &= ""
        Else
            filter &= "desactivado = FALSE AND "
        End If

        If Not String.IsNullOrEmpty(filter) Then
            filter = filter.Remove(filter.Length - 5, 5)
        End If

        bind.Filter = filter

        ' The selection is dropped and the permission list disabled so the checkboxes never show
        ' the grants of a user who is no longer selected.
        lstUsuarios.ClearSelected()
        lstPermisos.ClearSelected()
        lstPermisos.Enabled = False
    End Sub

    Private Sub cargar_listas()
        ' Tasks are bound before users so that cargar_tareas has the checkbox items to go through.
        With lstPermisos
            .DataSource = Tarea.lista
            .ValueMember = "id"
            .DisplayMember = "nombre"
            .SelectedIndex = -1
        End With

        bind.DataSource = Usuario.lista_tabla

        With lstUsuarios
            .DataSource = bind
            .ValueMember = "usuario"
            .DisplayMember = "nombre"
            .SelectedIndex = -1
        End With
        cargar_tareas()

        ' The selection is cleared after loading, so the user must pick someone before the
        ' checkboxes can be edited.
        lstUsuarios.ClearSelected()
        lstPermisos.Enabled = False
        lblDescripcion.Text = String.Empty
    End Sub


    Private Sub cargar_tareas()
        ' With an empty user list every box is unchecked and no permissions are looked up.
        If lstUsuarios.Items.Count = 0 Then
            For i As Integer = 0 To lstPermisos.Items.Count - 1
                lstPermisos.SetItemChecked(i, False)
            Next
            Exit Sub
        End If

        ' Ids of the tasks the selected user may perform; a task is checked exactly when its id is
        ' in this list.
        Dim permisos As List(Of Integer) = Usuario.tareas_permitidas(lstUsuarios.SelectedValue)

        For i As Integer = 0 To lstPermisos.Items.Count - 1
            Dim permiso As Tarea = lstPermisos.Items(i)
            If permisos.Contains(permiso.id) Then
                lstPermisos.SetItemChecked(i, True)
            Else
                lstPermisos.SetItemChecked(i, False)
            End If
        Next
    End Sub

    Private Sub eliminar_usuario()
        If lstUsuarios.SelectedIndex = -1 Then Exit Sub
        Dim u As New Usuario(lstUsuarios.SelectedValue.ToString)

        If MessageBox.Show(String.Format("Desea eliminar el usuario '{0}' ({1})?", u.nombre, u.usuario),
                           Application.ProductName,
                           MessageBoxButtons.YesNo,
                           MessageBoxIcon.Question) = DialogResult.No Then
            Exit Sub
        End If

        ' On a Dal.Exception the message is shown and the lists are not reloaded.
        Try
            u.delete()
            cargar_listas()
        Catch ex As Dal.Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Protected Overridable Sub editar_usuario()
        If lstUsuarios.SelectedItems.Count = 0 Then Exit Sub
        ' Assigning to the WithEvents field connects this form's Actualizado event to actualizar.
        ' Each new form replaces the previous reference, so only the latest form's event is
        ' handled.
        f_Usuario = New EditarUsuario(lstUsuarios.SelectedValue.ToString)
        f_Usuario.Show()
    End Sub

#End Region

    Private Sub LstPermisosSelectedValueChanged(sender As Object, e As EventArgs) Handles lstPermisos.SelectedValueChanged
        If inicializado AndAlso lstPermisos.SelectedIndex <> -1 Then
            lblDescripcion.Text = DirectCast(lstPermisos.SelectedItem, Tarea).descripcion
        End If
    End Sub

    ''' <summary>
    ''' False while cargar_tareas sets checks from code, so those changes are not written back as
    ''' grants. It also stays False until the first user is selected.
    ''' </summary>
    Private disparar_itemcheck As Boolean
    Private Sub LstUsuariosSelectedValueChanged(sender As Object, e As EventArgs) Handles lstUsuarios.SelectedValueChanged
        If inicializado AndAlso lstUsuarios.SelectedItems.Count <> 0 Then
            disparar_itemcheck = False
            lstPermisos.Enabled = True
            cargar_tareas()
            disparar_itemcheck = True
        End If
    End Sub

    Private Sub LstPermisosItemCheck(sender As Object, e As ItemCheckEventArgs) Handles lstPermisos.ItemCheck
        If inicializado AndAlso lstUsuarios.SelectedIndex <> -1 AndAlso disparar_itemcheck Then

            Dim tarea As Tarea = CType(lstPermisos.SelectedItem, Tarea)
            ' ItemCheck fires before the check state changes, so e.NewValue holds the state being
            ' set.
            If e.NewValue = CheckState.Checked Then
                tarea.permitir(lstUsuarios.SelectedValue, True)
            Else
                tarea.permitir(lstUsuarios.SelectedValue, False)
            End If

        End If
    End Sub
 
    Private Sub BtnNuevoClick(sender As Object, e As EventArgs) Handles btnNuevo.Click
        f_Usuario = New EditarUsuario("")
        f_Usuario.Show()
    End Sub

    Private Sub LstUsuariosKeyDown(sender As Object, e As KeyEventArgs) Handles lstUsuarios.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                editar_usuario()
            Case Keys.Delete
                eliminar_usuario()
        End Select
    End Sub

    Private Sub LstUsuariosDoubleClick(sender As Object, e As EventArgs) Handles lstUsuarios.DoubleClick
        editar_usuario()
    End Sub

    Private Sub BtnCambiarPasswdClick(sender As Object, e As EventArgs) Handles btnCambiarPasswd.Click
        Using f As New CambiarPassword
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

    Private Sub Usuarios_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            ' Clearing the text raises TextChanged, which applies the filter again.
            txtBuscar.Clear()
            lstUsuarios.ClearSelected()
            lstPermisos.ClearSelected()
            lstPermisos.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' After the reload, the id from the event reselects the saved user. If the current filter
    ''' hides that user, nothing is selected.
    ''' </summary>
    Private Sub actualizar(id As Object) Handles f_Usuario.Actualizado
        cargar_listas()
        lstUsuarios.SelectedValue = id
    End Sub

    Private Sub ListaConPermisosToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListaConPermisosToolStripMenuItem.Click
        ' Prepare renders the report, and RenderCompleted then opens the preview.
        ReportManager1.DataSources("Datos") = Query.tabla(sql_usuarios_permisos(), "tabla")
        ListaPermisos.Prepare()
    End Sub

    Private Shared Function sql_usuarios_permisos() As String
        ' The LEFT JOINs keep permission rows whose user or task has no match, with an empty name
        ' in that column.
        Return "SELECT   usuarios.nombre AS usuario, " &
               "         tareas.nombre   AS permiso " &
               "FROM     permisos " &
               "         LEFT JOIN usuarios " &
               "           ON permisos.usuario = usuarios.usuario " &
               "         LEFT JOIN tareas " &
               "           ON permisos.tarea = tareas.id " &
               "ORDER BY usuarios.nombre; "
    End Function

    Private Sub ListaPermisos_RenderCompleted(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListaPermisos.RenderCompleted
        Try
            Dim prev As New PreviewForm(ListaPermisos)
            ' Open, save, export, refresh and designer are hidden, so the preview can only be
            ' viewed. It opens in single-page mode, maximized and owned by this form.
            With prev.ReportViewer
                .ShowExport = False
                .ShowOpen = False
                .ShowRefresh = False
                .ShowSave = False
                .ShowDesigner = False
                .Actions("SinglePage").ExecuteAction()
            End With
            prev.WindowState = FormWindowState.Maximized
            prev.Show(Me)
        Catch ex As InvalidOperationException
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Sub

    Private Sub ListaPermisos_GetReportParameter(ByVal sender As System.Object, ByVal e As PerpetuumSoft.Reporting.Components.GetReportParameterEventArgs) Handles ListaPermisos.GetReportParameter

    End Sub
End Class
End Namespace
