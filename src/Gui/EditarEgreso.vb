' Edits one expense category name, either creating a new record or changing one loaded by id.
' Typing feeds the Egreso object and the window title, and guardar saves it, then reports the
' saved id through OnActualizado.
Namespace Gui
Public Class EditarEgreso
  Dim m_egreso As Egreso

  ''' <summary>
  ''' Integer.MinValue marks a new record; any other id loads that existing category.
  ''' </summary>
  Sub New(Optional ByVal id As Integer = Integer.MinValue)

    ' Llamada necesaria para el diseñador.
    InitializeComponent()

    ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
    nuevo_registro = (id = Integer.MinValue)
    Me.id = id
    If (nuevo_registro) Then
      m_egreso = New Egreso(Integer.MinValue)
    Else
      m_egreso = New Egreso(id)
      txtNombre.Text = m_egreso.nombre
    End If
    Me.Text = m_egreso.titulo(nuevo_registro)
    Me.Icon = My.Resources.catalogo
    ' Set last so the TextChanged raised by filling txtNombre above does not write back or retitle
    ' before the form is ready.
    inicializado = True
  End Sub
  Protected Overrides Sub guardar()
    If String.IsNullOrEmpty(m_egreso.nombre) Then
      MessageBox.Show(String.Format(My.Resources.CampoVacio, "Nombre"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
      txtNombre.Focus()
    Else
      Try
        If nuevo_registro Then
          m_egreso.insert()
          ' Keeps the generated id on the form after the insert.
          id = m_egreso.id
        Else
          m_egreso.update()
        End If
        OnActualizado(m_egreso.id)
        txtNombre.Clear()
        reset(txtNombre)
      Catch ex As Dal.Exception
        MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
      End Try

    End If
  End Sub

  Private Sub txtNombre_TextChanged(sender As Object, e As EventArgs) Handles txtNombre.TextChanged
    If (Me.inicializado) Then
      Me.m_egreso.nombre = txtNombre.Text
      Me.Text = Me.m_egreso.titulo(nuevo_registro)
    End If
  End Sub

  Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
    guardar()
  End Sub
End Class
End Namespace
