' A Windows form for creating or editing one EstructuraEstadoResultados header. The text boxes
' push their values into that object as the user edits, and guardar inserts or updates it.
' Database errors are shown as warnings, with focus moved to the field that needs attention.
Namespace Gui
Public Class EditarEncabezadoEstadoResultados
    Inherits FormEdicion
    Private m_encabezado As EstructuraEstadoResultados
    Sub New(Optional ByVal id As Integer = Integer.MinValue)
        MyBase.New()
        ' Llamada necesaria para el diseñador
        InitializeComponent()

        ' The constructor's default Integer.MinValue id means a new record, matching the sentinel
        ' used by EstructuraEstadoResultados.
        nuevo_registro = (id = Integer.MinValue)

        If nuevo_registro Then
            m_encabezado = New EstructuraEstadoResultados
        Else
            m_encabezado = New EstructuraEstadoResultados(id)
            ' Cargar datos generales

            txtNombre.Text = m_encabezado.titulo
            txtCalculo.Text = m_encabezado.operacion
            txtOrden.Numero = m_encabezado.orden
        End If
        Me.Icon = My.Resources.catalogo
        Me.Text = "Encabezado Estado de Resultados"
        ' Filling the text boxes above raises their change events. The handlers ignore those
        ' events until this flag is set, so loading never writes values back into m_encabezado.
        inicializado = True
    End Sub
    Protected Overrides Sub guardar()
        Try
            If nuevo_registro Then
                m_encabezado.insert()
            Else
                m_encabezado.update()
            End If
            ' After an insert, m_encabezado.id already holds the new database id, so listeners and
            ' Me.id receive the stored row's id.
            Me.OnActualizado(m_encabezado.id)
            Me.reset(txtOrden)
            Me.id = m_encabezado.id

        Catch ex As CampoRequeridoException
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            txtNombre.Focus()

        Catch ex As Dal.LlaveDuplicadaException
            ' A duplicate key is reported as a clash on the order value, and focus moves to
            ' txtOrden.
            MessageBox.Show("El orden elegido ya existe.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            txtOrden.Focus()

        Catch ex As Dal.Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)

        End Try
    End Sub

    Private Sub txtNombre_TextChanged(sender As Object, e As EventArgs) Handles txtNombre.TextChanged
        ' Returns early during construction, so only user edits reach the object.
        If Not Me.inicializado Then Exit Sub
        m_encabezado.titulo = txtNombre.Text

    End Sub

    Private Sub txtCalculo_TextChanged(sender As Object, e As EventArgs) Handles txtCalculo.TextChanged
        If Not Me.inicializado Then Exit Sub
        Dim operacion As String
        operacion = txtCalculo.Text
        ' Every space is removed before storing, so "A + B" is saved as "A+B".
        operacion = operacion.Replace(" ", "")
        m_encabezado.operacion = operacion
    End Sub

    Private Sub txtOrden_Validated(sender As Object, e As EventArgs) Handles txtOrden.Validated
        If Not Me.inicializado Then Exit Sub
        ' The order is copied only once the field passes validation, not on every keystroke.
        m_encabezado.orden = txtOrden.Numero

    End Sub

    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        Me.guardar()
    End Sub
End Class
End Namespace
