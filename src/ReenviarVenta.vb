''' <summary>
''' Prompt form that shows a given text with a question icon under the application title and records
''' in Seleccionado which of four buttons closed it.
''' </summary>
Public Class ReenviarVenta

    Public Enum Respuesta
        Pendiente
        Si
        No
        TodoSi
        TodoNo
    End Enum

    ''' <summary>
    ''' Starts as Pendiente, the enum's first member, and keeps that value if the form closes
    ''' without a button click.
    ''' </summary>
    Public Seleccionado As Respuesta

    Public Sub New(ByVal texto As String)
        InitializeComponent()
        Me.Text = My.Application.Info.Title
        labelTexto.Text = texto
        Label1.Image = System.Drawing.SystemIcons.Question.ToBitmap
    End Sub

    Private Sub btnSi_Click(sender As System.Object, e As System.EventArgs) Handles btnSi.Click
        Seleccionado = Respuesta.Si
        Me.Close()
    End Sub

    Private Sub btnNo_Click(sender As System.Object, e As System.EventArgs) Handles btnNo.Click
        Seleccionado = Respuesta.No
        Me.Close()
    End Sub

    Private Sub btnTodoSi_Click(sender As System.Object, e As System.EventArgs) Handles btnTodoSi.Click
        Seleccionado = Respuesta.TodoSi
        Me.Close()
    End Sub

    Private Sub btnTodoNo_Click(sender As System.Object, e As System.EventArgs) Handles btnTodoNo.Click
        Seleccionado = Respuesta.TodoNo
        Me.Close()
    End Sub
End Class
