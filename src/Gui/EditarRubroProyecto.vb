' A form that creates or edits one RubroProyecto through a name box and a type list. An exception
' type carries a message and a control to focus. The constructor loads or creates the record, then
' sets inicializado so that only later control events copy edits into it. Saving checks the name,
' then inserts or updates.
Namespace Gui
Public Class ValidacionException
    Inherits Exception

    Public control As System.Windows.Forms.Control

    Public Sub New(ByVal mensaje As String, Optional ByVal focus As System.Windows.Forms.Control = Nothing)
        MyBase.New(mensaje)
        control = focus
    End Sub
End Class
Public Class EditarRubroProyecto
    Inherits FormEdicion

    Private m As RubroProyecto

    ''' <summary>
    ''' Integer.MinValue marks a new record; any other id loads that existing record.
    ''' </summary>
    Sub New(Optional id As Integer = Integer.MinValue)
        InitializeComponent()
        Me.id = id
        nuevo_registro = (id = Integer.MinValue)

        cbbTipo.Items.AddRange(RubroProyecto.Tipos.lista().ToArray())

        If nuevo_registro Then
            m = New RubroProyecto()
            ' This fires SelectedIndexChanged while inicializado is still False, so the handler
            ' skips it and the type is copied here.
            cbbTipo.SelectedIndex = 0
            m.tipo = cbbTipo.SelectedItem.ToString()
        Else
            m = New RubroProyecto(id)
            txtNombre.Text = m.nombre
            cbbTipo.SelectedItem = m.tipo
        End If

        Me.Text = m(nuevo_registro)
        Icon = My.Resources.catalogo
        ' Set last so the handlers ignore the control changes made above.
        inicializado = True
    End Sub

    Protected Overrides Sub guardar()
        ' m.nombre is kept in step with the textbox by txtNombre_TextChanged.
        If String.IsNullOrEmpty(m.nombre) Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Nombre"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtNombre.Focus()
            Return
        End If

        Try
            If nuevo_registro Then
                m.insert()
                id = m.id
            Else
                m.update()
            End If

            ' nuevo_registro is never cleared, so each later save on this form inserts another
            ' record.
            OnActualizado(m.id)
            txtNombre.Clear()
            reset(txtNombre)
        Catch ex As Dal.Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub txtNombre_TextChanged(sender As Object, e As EventArgs) Handles txtNombre.TextChanged
        If inicializado Then
            m.nombre = txtNombre.Text
            Me.Text = m(nuevo_registro)
        End If
    End Sub

    Private Sub cbbTipo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbTipo.SelectedIndexChanged
        If inicializado Then m.tipo = cbbTipo.SelectedItem.ToString()
    End Sub

    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        guardar()
    End Sub
End Class
End Namespace
