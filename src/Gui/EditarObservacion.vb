' Edits the notes of a cash cut in a dialog. On load the cut's notes fill the text box, and each
' later edit is copied straight into the same cut object. Accepting calls the cut's update, which
' closes the form only if it succeeds.
Imports DORSANIA.General
Imports DORSANIA.General.Protocolo
Namespace Gui
Public Class EditarObservacion
    Dim m_corte As CorteCaja

    Public Sub New(ByRef corte As CorteCaja)

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        Icon = My.Resources.caja
        m_corte = corte
    End Sub


    Private Sub EditarObservacion_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        txtObservaciones.Text = m_corte.notas
        Dim usr = Usuario.actual
        Text = "Observaciones corte del " + m_corte.fecha.ToString("dd/MM/yyyy") + ", " + usr.nombre
        ' Set after the box is filled, so TextChanged writes to the cut only for edits made once
        ' loading is done.
        inicializado = True
    End Sub

    Protected Overrides Sub guardar()
        Try
            m_corte.update()
            Me.Close()
        Catch ex As Exception
            ' On failure the form stays open, and the cut still holds the edited notes.
            MessageBox.Show(ex.Message, Windows.Forms.Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub txtObservaciones_Enter(sender As Object, e As EventArgs) Handles txtObservaciones.Enter
        ' Puts the caret at the end without selecting anything, so typing adds to the notes
        ' instead of replacing them.
        txtObservaciones.SelectionLength = 0
        txtObservaciones.SelectionStart = txtObservaciones.TextLength
    End Sub

    Private Sub txtObservaciones_TextChanged(sender As Object, e As EventArgs) Handles txtObservaciones.TextChanged
        If inicializado Then
            m_corte.notas = txtObservaciones.Text
        End If
    End Sub

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        guardar()
    End Sub

End Class
End Namespace
