Namespace Gui
''' <summary>
''' Asks for the user and password of someone who holds a task, to authorize what the signed-in
''' user may not do. Ends with DialogResult.Yes when that user signs in on the current server and
''' database and holds the task, No when the user signs in but lacks it, and Cancel otherwise.
''' </summary>
Public Class SeleccionarUsuarioPermiso

    Private m_tarea As Tarea.Tareas

    Public Sub New(ByVal titulo As String, ByVal tarea As Tarea.Tareas)
        InitializeComponent()

        Me.Text = titulo
        Me.m_tarea = tarea
        Me.Icon = My.Resources.caja
    End Sub

    ''' <summary>
    ''' True when the user signs in with that password and holds the task.
    ''' </summary>
    Public Function autorizar(ByVal usuario As String, ByVal password As String) As Boolean
        Using cn As New Npgsql.NpgsqlConnection(Dal.Pg.ConnString.crear(Dal.Pg.ConnString.servidor, Dal.Pg.ConnString.db, usuario, password))
            Try
                cn.Open()
            Catch ex As Npgsql.PostgresException
                Throw New Dal.LoginException("Usuario o contraseña incorrectos.", 4)
            End Try
        End Using
        Return Permiso.permitido(DORSANIA.Usuario.id_por_usuario(usuario), m_tarea)
    End Function

    Private Sub btnAceptar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAceptar.Click
        If String.IsNullOrEmpty(txtUsuario.Text) Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Usuario"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtUsuario.Focus()
            Exit Sub
        End If
        Try
            If autorizar(txtUsuario.Text.Trim, txtPassword.Text) Then
                Me.DialogResult = DialogResult.Yes
            Else
                MessageBox.Show("El usuario no tiene permiso para autorizar esta operación.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Me.DialogResult = DialogResult.No
            End If
            Me.Close()
        Catch ex As Dal.LoginException
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            txtPassword.Focus()
            txtPassword.SelectAll()
        End Try
    End Sub

    Private Sub btnCancelar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancelar.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub
End Class
End Namespace
