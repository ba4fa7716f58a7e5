' Form for creating or editing a CategoriaGrupo record whose only edited field is its id, typed in
' txtCategoria. The constructor picks insert or update mode, each text change copies the text into
' the record and retitles the window, and guardar writes the record, reports its id through
' OnActualizado, then clears the box.
Imports DORSANIA.Dal
Imports DORSANIA.General.Controles.Edicion

Namespace Gui
Public Class EditarCategoriaGrupo
    Inherits FormEdicion

    Private m_categoria As CategoriaGrupo

    Public Sub New(Optional id As String = "")
        InitializeComponent()

        ' No id, as in New() or New(""), means insert mode.
        nuevo_registro = (id = "")
        If nuevo_registro Then
            m_categoria = New CategoriaGrupo("")
        Else
            m_categoria = New CategoriaGrupo(id)
            txtCategoria.Text = m_categoria.id
        End If

        Me.Icon = My.Resources.catalogo
        Me.Text = m_categoria(nuevo_registro)
        inicializado = True
        Me.btnGuardar.Enabled = Permiso.permitido(Tarea.Tareas.EditarFichaProducto)
    End Sub

    Protected Overrides Sub guardar()
        Try
            If nuevo_registro Then
                m_categoria.insert()
            Else
                m_categoria.update()
            End If
            MyBase.OnActualizado(m_categoria.id)
            ' Clearing raises TextChanged, which now sets m_categoria.id to the empty text.
            txtCategoria.Clear()
            reset(txtCategoria)
            Me.Text = m_categoria(nuevo_registro)
        Catch ex As CampoRequeridoException
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ' Returns focus to the box so the missing value can be entered.
            txtCategoria.Focus()
        Catch ex As Dal.Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub TxtCategoria_TextChanged(sender As Object, e As EventArgs) Handles txtCategoria.TextChanged
        If inicializado Then
            m_categoria.id = txtCategoria.Text
            Me.Text = m_categoria(nuevo_registro)
        End If
    End Sub

    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        guardar()
    End Sub
End Class

End Namespace
