' Time box that, when the user leaves the field, passes its text through Utilidades.limpiar_hora,
' parses it with TimeSpan.Parse and rewrites it with Formato. TimeSpan.MinValue stands for no time
' and is shown as blank, both here and in the Hora setter. validar is public, so callers can run
' it directly and treat a True result as a rejection.
Namespace General.Controles.Edicion
Public Class TextBoxHora
    Inherits TextBox

    Private _hora As TimeSpan
    ''' <summary>
    ''' TimeSpan custom formats need the colon escaped. hh is only the hours component, so one day
    ''' and two hours shows as 02:00.
    ''' </summary>
    Private _Formato As String = "hh\:mm"

    Protected Overrides Sub OnValidating(ByVal e As System.ComponentModel.CancelEventArgs)
        MyBase.OnValidating(e)
        e.Cancel = Me.validar()
    End Sub

    Public Function validar() As Boolean
        If Me.TextLength = 0 Then
            Me._hora = TimeSpan.MinValue
            Me.Text = String.Empty
            Return False
        End If

        Try
            Me.Text = Utilidades.limpiar_hora(Me.Text)
            Me._hora = TimeSpan.Parse(Me.Text)
            Me.Text = Me._hora.ToString(Me.Formato)
        Catch ex As System.Exception When TypeOf ex Is FormatException OrElse TypeOf ex Is OverflowException
            Me.SelectAll()
            MessageBox.Show("Por favor ingrese una hora válida, p.ej.: '8:30'", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return True
        Catch ex As ArgumentNullException
            ' cuando el textbox es una fecha en blanco
            Me._hora = TimeSpan.MinValue
            Return False
        End Try

        Return False
    End Function


    Public Property Hora() As TimeSpan
        Get
            Return Me._hora
        End Get
        Set(ByVal value As TimeSpan)
            Me._hora = value
            ' Sets the text directly without running validar; TimeSpan.MinValue shows blank.
            If Me._hora = TimeSpan.MinValue Then
                Me.Text = String.Empty
            Else
                Me.Text = Me._hora.ToString(Me.Formato)
            End If
        End Set
    End Property

    Public Property Formato() As String
        Get
            Return Me._Formato
        End Get
        Set(ByVal value As String)
            Me._Formato = value
        End Set
    End Property


End Class
End Namespace
