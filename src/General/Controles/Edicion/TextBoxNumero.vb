' Whole-number box with a lower bound Minimo, which defaults to 0. When the user leaves the field
' it parses the cleaned text with Integer.Parse and rewrites it through Utilidades.fix. Values
' below Minimo are rejected with a message and by cancelling Validating, which keeps focus in the
' box. The Numero setter applies the same bound.
Namespace General.Controles.Edicion
Public Class TextBoxNumero
    Inherits TextBox

    Private _numero As Integer
    Private _minimo As Integer = 0

    Public Property Numero() As Integer
        Get
            Return Me._numero
        End Get
        Set(ByVal value As Integer)
            ' A value below Minimo is not stored: the message is shown, and both the old value and
            ' the text stay unchanged.
            If value < Me.Minimo Then
                Me.SelectAll()
                MessageBox.Show("Por favor ingrese un número mayor o igual a " & Me.Minimo.ToString, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                Me._numero = value
                Me.Text = Utilidades.fix(Me._numero, False, False)
            End If
        End Set
    End Property

    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Always)> _
    Public Property Minimo() As Integer
        Get
            Return Me._minimo
        End Get
        Set(ByVal value As Integer)
            Me._minimo = value
        End Set
    End Property

    Protected Overrides Sub OnValidating(ByVal e As System.ComponentModel.CancelEventArgs)
        MyBase.OnValidating(e)
        e.Cancel = Me.validar()
    End Sub

    Private Function validar() As Boolean
        ' Blank input becomes Minimo and is accepted.
        If Me.TextLength = 0 Then
            Me._numero = Me.Minimo
            Me.Text = Utilidades.fix(Me._numero, False, False)
            Return False
        End If

        Try
            ' A decimal such as "2.5" fails with FormatException and is rejected. An
            ' OverflowException for values outside Integer range is rejected the same way.
            Me._numero = Integer.Parse(Utilidades.limpiar_numero(Me.Text))
            Me.Text = Utilidades.fix(Me._numero, False, False)
        Catch ex As System.Exception When TypeOf ex Is FormatException OrElse TypeOf ex Is OverflowException

            Me.SelectAll()
            MessageBox.Show("Por favor ingrese un número mayor o igual a " & Me.Minimo.ToString, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return True

        End Try

        ' By the time a value is rejected here, the text has already been rewritten and _numero
        ' already holds the low value; with Minimo 1, an entry of 0 is refused.
        If Me._numero < Me.Minimo Then
            Me.SelectAll()
            MessageBox.Show("Por favor ingrese un número mayor o igual a " & Me.Minimo.ToString, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return True
        End If

        Return False
    End Function

End Class
End Namespace
