' Date box that, when the user leaves the field, parses its text with Date.Parse under the current
' culture and rewrites it through Utilidades.fix. An entry that cannot be parsed shows a message
' and cancels Validating. The Fecha setter writes the text directly, without validation.
Namespace General.Controles.Edicion
Public Class TextBoxFecha
    Inherits TextBox

    Private _fecha As Date

    Protected Overrides Sub OnValidating(ByVal e As System.ComponentModel.CancelEventArgs)
        MyBase.OnValidating(e)
        e.Cancel = Me.validar()
    End Sub

    Private Function validar() As Boolean
        ' Blank means no date: Date.MinValue is stored and the text is left unchanged.
        If Me.TextLength = 0 Then
            Me._fecha = Date.MinValue
            Return False
        End If

        Try
            Me._fecha = Date.Parse(Me.Text)
            Me.Text = Utilidades.fix(Me._fecha, False, False)
        Catch ex As FormatException
            Me.SelectAll()
            MessageBox.Show("Por favor ingrese una fecha válida, p.ej.: '19/12/06'", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return True
        Catch ex As ArgumentNullException

            ' cuando el textbox es una fecha en blanco
            Me._fecha = Date.MinValue
            Return False
        End Try

        Return False
    End Function

    Public Property Fecha() As Date
        Get
            Return Me._fecha
        End Get
        Set(ByVal value As Date)
            Me._fecha = value
            Me.Text = Utilidades.fix(Me._fecha, False, False)
        End Set
    End Property

End Class
End Namespace
