' Edits one seal category whose only field is the id typed into txtCategoria. The constructor
' picks insert or update mode from its argument, and the text box writes each change into m and
' the window title. guardar saves m, notifies listeners and clears the box for the next entry.
Namespace Gui
Public Class EditarCategoriaSello
    Private m As CategoriaSello

    Public Sub New(Optional id As String = "")
        InitializeComponent()
        nuevo_registro = (id = "")

        If nuevo_registro Then
            m = New CategoriaSello("")
        Else
            m = New CategoriaSello(id)
            txtCategoria.Text = m.id
        End If

        Icon = My.Resources.catalogo
        Text = m.titulo(nuevo_registro)
        ' Set only after txtCategoria is filled, so the TextChanged handler ignores the value
        ' loaded from the record.
        inicializado = True

        btnGuardar.Enabled = Permiso.permitido(Tarea.Tareas.EditarFichaProducto)
    End Sub

    Protected Overrides Sub guardar()
        Try
            If nuevo_registro Then
                m.insert()
            Else
                m.update()
            End If

            OnActualizado(m.id)
            ' Clearing fires TextChanged, which also empties m.id; nuevo_registro is left
            ' unchanged, so the form stays open in the same mode.
            txtCategoria.Clear()
            reset(txtCategoria)
            Text = m.titulo(nuevo_registro)
        Catch ex As CampoRequeridoException
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtCategoria.Focus()
        Catch ex As Dal.Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub TxtCategoria_TextChanged(sender As Object, e As EventArgs) Handles txtCategoria.TextChanged
        If inicializado Then
            m.id = txtCategoria.Text
            Text = m.titulo(nuevo_registro)
        End If
    End Sub

    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        guardar()
    End Sub
End Class
End Namespace
