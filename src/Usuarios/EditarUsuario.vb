' Edits or creates one user account: the constructor loads or creates a Usuario object, the change
' handlers copy each control into it, and guardar validates and saves it. The inicializado flag is
' set only after the constructor fills the controls, so the handlers ignore those first
' assignments. Saving calls insert for a new record or update otherwise, passing both password
' boxes, then raises OnActualizado with the user name and closes. Each exception that guardar
' catches becomes a message box, and most also move focus to the field to correct.
Imports DORSANIA.General.Controles.Edicion
Imports DORSANIA.General.Utilidades
Imports DORSANIA.Dal
Imports DORSANIA.General.Utilidades.Seguridad

Namespace Usuarios
	Public Class EditarUsuario
		Inherits DORSANIA.General.Controles.Edicion.Form
		
		
		''' <summary>
		''' Working copy of the record. The handlers below keep it in step with the controls, and
		''' guardar reads from it rather than from the text boxes.
		''' </summary>
		Dim m_usuario As Usuario
		
		Public Sub New(Optional ByVal IDUsuario As String = "")
			' Llamada necesaria para el Diseñador.
			InitializeComponent()
			
			' An empty ID selects new-record mode; any other value loads that user into the
			' controls.
			If IDUsuario = "" Then
				nuevo_registro = True
				Me.Text = "<nuevo usuario>"
				m_usuario = New Usuario("")
				' CheckedChanged fires only on a change, so the checkbox's starting state is
				' copied here explicitly.
				m_usuario.desactivado = chkDesactivado.Checked
			Else
				nuevo_registro = False
				m_usuario = New Usuario(IDUsuario)
				With m_usuario
				txtUsuario.Text = .usuario
				txtNombre.Text = .nombre
				chkDesactivado.Checked = .desactivado
				End With
			End If
			
			' Set last so the Text and Checked assignments above, which fire the change handlers,
			' neither write back into m_usuario nor rename the window.
			inicializado = True
			
		End Sub
		
		
		Private Sub guardar()
			' The checks read the object fields filled by the TextChanged handlers. On failure
			' nothing is saved and the form stays open.
			If String.IsNullOrEmpty(m_usuario.usuario) Then
				MessageBox.Show("El campo 'Usuario' no puede quedar vacío.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
				txtUsuario.Focus
				Return
			End If
			
			If String.IsNullOrEmpty(m_usuario.nombre) Then
				MessageBox.Show("El campo 'Nombre' no puede quedar vacío.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
				txtNombre.Focus
				Return
			End If
			
			' The password and confirmation are passed without checks here. Catch clauses are
			' tried in order, so the duplicate-key case is matched before the general DAL
			' exception.
			Try
			
			If nuevo_registro Then
				m_usuario.insert(txtPasswd.Text, txtConfirmar.Text)
			Else
				m_usuario.update(txtPasswd.Text, txtConfirmar.Text)
			End If
			
			OnActualizado(m_usuario.usuario)
			
			' Reached only when the save succeeds. Any caught exception skips the notification and
			' leaves the form open.
			Me.Close
			
			Catch ex As PasswordVacioException
				MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
				txtPasswd.Focus
			Catch ex As ConfirmacionVaciaException
				MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
				txtConfirmar.Focus
			Catch ex As MatchPasswordException
				MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
				txtConfirmar.Focus
			Catch ex As DORSANIA.Dal.LlaveDuplicadaException
				MessageBox.Show("El usuario seleccionado ya existe.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
				txtUsuario.Focus
				txtUsuario.SelectAll
			Catch ex As DORSANIA.Dal.Exception
				MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
				
			End Try
		End Sub
		
		
		
		Private Sub ChkDesactivadoCheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkDesactivado.CheckedChanged
			If inicializado Then
				m_usuario.desactivado = chkDesactivado.Checked
			End If
		End Sub
		Private Sub TxtUsuarioTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUsuario.TextChanged
			If inicializado Then
				m_usuario.usuario = txtUsuario.text
				If nuevo_registro Then
					' The title follows the typed name: typing 'ana' in a new record gives 'Nuevo
					' Usuario: ana'.
					Me.Text = "Nuevo Usuario: " + txtUsuario.text
				Else
					Me.Text = "Usuario: " + txtUsuario.text
				End If
			End If
		End Sub
		Private Sub TxtNombreTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNombre.TextChanged
			If inicializado Then
				m_usuario.nombre = txtNombre.text
			End If
		End Sub
		Private Sub BtnGuardarClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGuardar.Click
			guardar()
		End Sub
		Private Sub BtnCerrarClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
			Me.Close
		End Sub
	End Class
End Namespace
