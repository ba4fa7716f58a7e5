' Lists the import profiles in a list box bound to a DataView, filters them live by the search
' text, and lets the user open, create, duplicate or delete them. Editor windows are opened
' through hijos, which keeps track of them, and the list refreshes when hijos raises Actualizar.
' cargar_lista binds a fresh unfiltered view, so every reload is followed by filtrar to re-apply
' the current search text.
Namespace Gui
Public Class TiposReferencia

    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        Me.Icon = My.Resources.parametros
        hijos = New Gui.Hijos(Me)

        cargar_lista()

        Me.Size = New Size(310, 423)
    End Sub
    Private Sub cargar_lista()

        ' A new DataView is built on each call, so any earlier RowFilter is lost until filtrar
        ' runs again.
        Dim dv As New DataView(PerfilImportacion.lista(PerfilImportacion.Destinos.Todos))
        With Me.lstTipos
            .BeginUpdate()
            .DisplayMember = "descripcion"
            .ValueMember = "id"
            .DataSource = dv
            .EndUpdate()
        End With

    End Sub

    Private Sub filtrar()

        Dim dv As DataView = CType(Me.lstTipos.DataSource, DataView)

        ' The search text is matched anywhere in the description, for example "abc" gives
        ' descripcion like '*abc*'.
        dv.RowFilter = "descripcion like '*" & escapar_filtro(Me.txtBuscar.Text) & "*'"

        Me.lstTipos.DataSource = dv
        ' Clearing the selection after filtering keeps Enter or Delete from acting on a row the
        ' user did not pick.
        Me.lstTipos.ClearSelected()

    End Sub

    ''' <summary>
    ''' Makes user text literal inside a quoted LIKE pattern. Wildcards and brackets are wrapped in
    ''' brackets, so "50%" becomes "50[%]", and a quote is doubled, so "d'a" becomes "d''a".
    ''' </summary>
    Private Function escapar_filtro(texto As String) As String
        Dim sb As New System.Text.StringBuilder()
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
        Return sb.ToString()
    End Function

    Private Sub editar()

        ' An editor already registered under the selected id is reused when se_puede_abrir accepts
        ' it; otherwise a new one is created and registered.
        Dim f As EditarPerfilImportacion = hijos.referencia(Me.lstTipos.SelectedValue)

        If Not se_puede_abrir(f) Then
            f = New EditarPerfilImportacion(Me.lstTipos.SelectedValue)
            hijos.registrar(f)
        End If

        f.Show()
        f.Focus()
    End Sub

    Private Sub eliminar()

        Dim perfil As New PerfilImportacion(Me.lstTipos.SelectedValue)

        If DialogResult.Yes = MessageBox.Show(String.Format("Desea eliminar el perfil '{0}'?", perfil.descripcion), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then
            Try
                perfil.delete()
                cargar_lista()
                filtrar()
            Catch ex As Exception
                MessageBox.Show("No se pudo eliminar el perfil " & perfil.descripcion & vbCrLf & ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End Try
        End If

    End Sub

    Private Sub eliminar_varios()

        If DialogResult.No = MessageBox.Show("Desea eliminar los perfiles seleccionados?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then Exit Sub

        ' Deletes one profile at a time and reads the id from the first column of each row. A
        ' failure asks whether to continue; answering No reloads the list and stops.
        For Each dv As DataRowView In Me.lstTipos.SelectedItems
            Dim perfil As New PerfilImportacion(dv.Item(0))
            Try
                perfil.delete()
            Catch ex As Exception
                If DialogResult.No = MessageBox.Show("No se puede eliminar el perfil " & perfil.descripcion & vbCrLf & ex.Message & vbCrLf & "¿Desea continuar eliminando el resto de la selección?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) Then
                    cargar_lista()
                    filtrar()
                    Exit Sub
                End If
            End Try
        Next
        cargar_lista()
        filtrar()

    End Sub

    Private Sub txtBuscar_TextChanged(sender As Object, e As EventArgs) Handles txtBuscar.TextChanged
        filtrar()
    End Sub

    Private Sub TiposReferencia_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        If e.KeyCode = Keys.Escape Then

            ' Clearing the text raises TextChanged, which re-filters the list and shows every
            ' profile again.
            Me.txtBuscar.Text = String.Empty

            With Me.txtBuscar
                .Focus()
            End With

        End If

    End Sub

    Private Sub lstTipos_KeyDown(sender As Object, e As KeyEventArgs) Handles lstTipos.KeyDown

        If Me.lstTipos.SelectedIndex <> -1 Then
            Select Case e.KeyCode
                Case Keys.Enter
                    Me.editar()
                Case Keys.Delete
                    ' Delete asks once for a single profile by name, or once for all selected
                    ' profiles.
                    If Me.lstTipos.SelectedItems.Count = 1 Then
                        Me.eliminar()
                    Else
                        Me.eliminar_varios()
                    End If
            End Select
        End If

    End Sub

    Private Sub lstTipos_DoubleClick(sender As Object, e As EventArgs) Handles lstTipos.DoubleClick
        If Me.lstTipos.SelectedIndex = -1 Then Return
        Me.editar()
    End Sub

    Private Sub btnNuevo_Click(sender As Object, e As EventArgs) Handles btnNueva.Click

        ' Integer.MinValue is passed instead of a listed id to open a blank profile.
        Dim f As New EditarPerfilImportacion(Integer.MinValue)
        hijos.registrar(f)
        f.Show()
        f.Focus()

    End Sub

    Private Sub btnDuplicar_Click(sender As Object, e As EventArgs)

        If Me.lstTipos.SelectedItems.Count = 0 Then Exit Sub

        Dim id_nuevo As Integer = PerfilImportacion.duplicar(nz_integer(Me.lstTipos.SelectedValue))
        Me.lstTipos.ClearSelected()
        Me.cargar_lista()
        ' The list is reloaded before selecting, so the duplicated profile's id is present to be
        ' selected.
        Me.lstTipos.SelectedValue = id_nuevo

    End Sub

    ''' <summary>
    ''' Runs when hijos raises Actualizar. It reloads and re-filters the list, then selects the id
    ''' it was given.
    ''' </summary>
    Public Sub actualizar(id As Object) Handles hijos.Actualizar
        cargar_lista()
        filtrar()
        Me.lstTipos.SelectedValue = id
    End Sub

End Class
End Namespace
