' Shows the signed-in user's tasks in a list and hands the chosen one to cargar_tarea, which does
' nothing here, so a derived form supplies the action. The constructor titles the window from the
' entry assembly's product attribute and reloads the session permissions before it asks
' Usuario.tareas for the list.
Imports System.Reflection

Namespace Usuarios
Public Class MenuInicial
    Inherits General.Controles.Form

    Private f_passwd As CambiarPassword

    Sub New()
        InitializeComponent()
        ' The user name comes from the shared connection settings that the login form filled.
        lblUsuario.Text = " ::  " & Dal.Pg.ConnString.usuario

        Dim attributes() As Object = Assembly.GetEntryAssembly.GetCustomAttributes(True)

        For Each attr As Object In attributes
            If TypeOf attr Is AssemblyProductAttribute Then
                NombreAplicacion = CType(attr, AssemblyProductAttribute).Product
                Text = NombreAplicacion
                Exit For
            End If
        Next

        Sesion.recargarPermisos()

        cargar_lista()
        If lstTareas.Items.Count > 0 Then
            ' Selecting the first task lets Enter act at once without a click.
            lstTareas.Items(0).Selected = True
        End If
    End Sub

    Private NombreAplicacion As String

    Private Sub cargar_lista()
        ' Each item keeps its Tarea in Tag, so the key and activate handlers can read the task's
        ' form value back from the selection.
        For Each r As Tarea In Usuario.tareas(Dal.Pg.ConnString.usuario)
            Dim l As New ListViewItem(r.nombre)
            l.ToolTipText = r.descripcion
            l.Tag = r
            lstTareas.Items.Add(l)
        Next
    End Sub

    ''' <summary>
    ''' Receives the form value of the chosen task. It is empty here, so nothing happens unless a
    ''' subclass overrides it.
    ''' </summary>
    Protected Overridable Sub cargar_tarea(Nombre As String)
    End Sub

    Private Sub LstTareas_KeyDown(sender As Object, e As KeyEventArgs) Handles lstTareas.KeyDown
        ' With nothing selected, Enter is ignored, since there is no item to read.
        If lstTareas.SelectedItems.Count = 0 Then Return

        If e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True
            cargar_tarea(CType(lstTareas.SelectedItems(0).Tag, Tarea).form)
        End If
    End Sub

    Private Sub BtnCambiarPasswdClick(sender As Object, e As EventArgs) Handles btnCambiarPasswd.Click
        ' Using disposes the modal dialog once it closes.
        Using f As New CambiarPassword
            f.ShowDialog()
        End Using
    End Sub

    Private Sub lstTareas_ItemActivate(sender As Object, e As EventArgs) Handles lstTareas.ItemActivate
        If lstTareas.SelectedItems.Count = 0 Then Return
        cargar_tarea(CType(lstTareas.SelectedItems(0).Tag, Tarea).form)
    End Sub
End Class
End Namespace
