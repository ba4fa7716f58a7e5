' Edits one import-profile action: the constructor starts a new AccionPerfilImportacion for the
' given profile or loads one by id into the controls, then sets inicializado. From then on, the
' change handlers copy control values into the model, and guardar validates the model, inserts or
' updates it, and raises OnActualizado with its id.
Imports DORSANIA.Dal
Namespace Gui
Public Class EditarPerfilAccion
    Private m As AccionPerfilImportacion

    Public Sub New(perfil As PerfilImportacion, Optional id As Integer = Integer.MinValue)

        ' Llamada necesaria para diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        Me.id = id
        ' Integer.MinValue means no record yet; any other id loads an existing action.
        nuevo_registro = id = Integer.MinValue

        If nuevo_registro Then
            m = New AccionPerfilImportacion(Integer.MinValue)
            m.perfil = perfil.id
            m.orden = txtOrden.Numero
        Else
            m = New AccionPerfilImportacion(id)
            txtDescripcion.Text = m.descripcion
            txtOrden.Numero = m.orden
            ' The model keeps LF line breaks, but the text box needs CRLF to show separate lines.
            txtComando.Text = m.comando.Replace(vbLf, vbCrLf)
        End If

        Text = m(nuevo_registro)

        Icon = My.Resources.catalogo
        ' The TextChanged handlers ignore the events raised while the constructor fills the
        ' controls, until this flag is set.
        inicializado = True
    End Sub

    Protected Overrides Sub guardar()
        If String.IsNullOrEmpty(m.descripcion) Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Nombre"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            txtDescripcion.Focus()
            Exit Sub
        End If

        Try
            If nuevo_registro Then
                m.insert()
                Me.id = m.id
            Else
                m.update()
            End If
            OnActualizado(m.id)
            reset(txtComando)
        Catch ex As Dal.Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    Private Sub txtDescripcion_TextChanged(sender As Object, e As EventArgs) Handles txtDescripcion.TextChanged
        If inicializado Then
            m.descripcion = txtDescripcion.Text
            Text = m(nuevo_registro)
        End If
    End Sub

    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        guardar()
    End Sub

    Private Sub txtComando_TextChanged(sender As Object, e As EventArgs) Handles txtComando.TextChanged
        If inicializado Then
            ' Line breaks go back to LF and surrounding whitespace is trimmed before the command
            ' reaches the model.
            m.comando = txtComando.Text.Replace(vbCrLf, vbLf).Trim
        End If
    End Sub

    Private Sub txtOrden_Validated(sender As Object, e As EventArgs) Handles txtOrden.Validated
        ' The order reaches the model only when the control is validated, not on each keystroke.
        If inicializado Then m.orden = txtOrden.Numero
    End Sub

    Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click
        cerrar()
    End Sub

End Class
End Namespace
