' Windows form that creates a new user or edits an existing one. The constructor picks the mode
' from the id argument and fills the controls from the loaded Usuario. The change handlers copy
' each edit into m_usuario and refresh the title, but only once inicializado is set, so loading
' the controls writes nothing back. guardar checks the values held in m_usuario, then inserts or
' updates, raises OnActualizado and closes the form.
Namespace Gui
Public Partial Class EditarUsuario
	Inherits Gui.FormEdicion
	
	Private m_usuario As Usuario
		
	Public Sub New(Optional ByVal id As Integer = Integer.MinValue)
		MyBase.New()
		
		'
		' El Diseñador de Windows Forms requiere esta llamada.
		'
		InitializeComponent()
		
		' A new record is only assumed when id keeps its default of Integer.MinValue, as with a
		' call to New() with no argument.
		nuevo_registro = id = Integer.MinValue
		
		Me.id = id
		
		If nuevo_registro Then
			nuevo_registro = True
			m_usuario = New Usuario(Integer.MinValue)
			' The checkbox handler ignores changes during construction, so a new user takes its
			' flag from the checkbox's designer state here.
			m_usuario.desactivado = chkDesactivado.Checked
		Else
			m_usuario = New Usuario(id)
			With m_usuario
				' These assignments raise the TextChanged handlers, but inicializado is still
				' False, so the values are not copied back.
				txtUsuario.Text = .usuario
				txtNombre.Text = .nombre
				chkDesactivado.Checked = .desactivado
			End With
			
		End If
		
		Me.Text = m_usuario(nuevo_registro)
		
		' From here on, edits in the controls flow into m_usuario through the handlers.
		inicializado = True
	End Sub
	
	Protected Overrides Sub guardar()
		' Checks m_usuario rather than the text boxes, so it depends on the handlers having stored
		' every edit.
		If String.IsNullOrEmpty(m_usuario.usuario) Then
			MessageBox.Show("El campo 'Usuario' no puede quedar vacío.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
			txtUsuario.Focus()
			Exit Sub
		End If
		
		If String.IsNullOrEmpty(m_usuario.nombre) Then
			MessageBox.Show("El campo 'Nombre' no puede quedar vacío.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
			txtNombre.Focus()
			Exit Sub
		End If
		
		' Only rejects a confirmation typed with no password; other password cases are left to
		' insert/update, which raise the exceptions caught below.
		If (txtPasswd.TextLength = 0) And (txtConfirmar.TextLength > 0) Then
			MessageBox.Show("Por favor ingrese una contraseña.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
			txtPasswd.Focus()
			Exit Sub
		End If
		
		Try
			
			If nuevo_registro Then
				m_usuario.insert(txtPasswd.Text, txtConfirmar.Text)
				' A new user's id only exists after the insert, so it is read back here.
				id = m_usuario.id
			Else
				m_usuario.update(txtPasswd.Text, txtConfirmar.Text)
			End If
			
			Me.OnActualizado(m_usuario.id)
			Me.Close()
			
		Catch ex As DORSANIA.Usuarios.PasswordVacioException
			MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
			txtPasswd.Focus()
		Catch ex As DORSANIA.Usuarios.ConfirmacionVaciaException
			MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
			txtConfirmar.Focus()
		Catch ex As DORSANIA.Usuarios.MatchPasswordException
			MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
			txtConfirmar.Focus()
		Catch ex As Dal.LlaveDuplicadaException
			MessageBox.Show("El usuario seleccionado ya existe.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
			txtUsuario.Focus()
			txtUsuario.SelectAll()
		Catch ex As Dal.Exception
			MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
		End Try
		
	End Sub
	
	Sub ChkDesactivadoCheckedChanged(sender As Object, e As EventArgs) Handles chkDesactivado.CheckedChanged
		If Me.inicializado Then
			m_usuario.desactivado = chkDesactivado.Checked
		End If
	End Sub
	
	Sub TxtUsuarioTextChanged(sender As Object, e As EventArgs) Handles txtUsuario.TextChanged
		Dim pos As Integer
		
		If inicializado Then
			If txtUsuario.Text.Contains(" ") Then
				' pos holds the length before the spaces are removed; the caret is later placed at
				' that position.
				pos = txtUsuario.Text.Length
				' Removing the spaces changes the text, so this assignment raises TextChanged again and that
				' nested call stores the value, so this call exits without storing it.
				txtUsuario.Text = txtUsuario.Text.Replace(" ", String.Empty)
				MessageBox.Show("El usuario no puede tener espacios.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
				txtUsuario.Select(pos, 0)
				Exit Sub
			End If
				
			m_usuario.usuario = txtUsuario.Text
			Me.Text = m_usuario(nuevo_registro)
		End If
	End Sub
	
	Sub TxtNombreTextChanged(sender As Object, e As EventArgs) Handles txtNombre.TextChanged
		If inicializado Then
			m_usuario.nombre = txtNombre.Text
			Me.Text = m_usuario(nuevo_registro)
		End If
	End Sub
	
	Sub BtnGuardarClick(sender As Object, e As EventArgs) Handles btnGuardar.Click
		guardar()
	End Sub
	
End Class
End Namespace
