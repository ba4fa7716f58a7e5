' Percentage box: the user types 0 to 100, and the control stores a fraction from 0 to 1 in Valor,
' shown with the FPorcentaje format for Decimales places (default 3). Validation, run when the
' user leaves the field, divides the parsed entry by 100 and rejects anything outside 0 to 1 by
' cancelling Validating. The Valor setter takes the fraction directly and applies the same bounds.
Namespace General.Controles.Edicion
Public Class TextBoxPorcentaje
    Inherits TextBox

    Private _valor As Decimal = 0
    Private _decimales As Integer = 3

    Protected Overrides Sub OnValidating(ByVal e As System.ComponentModel.CancelEventArgs)
        MyBase.OnValidating(e)
        e.Cancel = Me.validar()
    End Sub

    '''<summary>Valida el monto del control</summary>
    Private Function validar() As Boolean
        ' verificar si el monto está blanco
        If Me.TextLength = 0 Then
            ' Blank input means 0 percent and is accepted.
            Me._valor = 0
            MyBase.Text = Me._valor.ToString(Constantes.FPorcentaje(Me.Decimales))
            Return False
        End If

        Try
            ' Typing 12.5 stores 0.125.
            Me._valor = Decimal.Parse(Utilidades.limpiar_numero(MyBase.Text)) / 100
            MyBase.Text = Me._valor.ToString(Constantes.FPorcentaje(Me.Decimales))
        Catch ex As ArgumentOutOfRangeException
            Me.SelectAll()
            MessageBox.Show("Por favor ingrese un monto entre 0 y 100.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return True
        Catch ex As System.Exception When TypeOf ex Is FormatException OrElse TypeOf ex Is OverflowException
            Me.SelectAll()
            MessageBox.Show("Por favor ingrese un monto entre 0 y 100.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return True
        End Try

        ' Both bounds are inclusive: 100 gives 1 and passes, 100.1 gives 1.001 and fails, and -5
        ' gives -0.05 and fails. The text has already been reformatted when a value is rejected.
        If Me._valor < 0 Then
            Me.SelectAll()
            MessageBox.Show("Por favor ingrese un monto entre 0 y 100.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return True
        ElseIf Me._valor > 1 Then
            Me.SelectAll()
            MessageBox.Show("Por favor ingrese un monto entre 0 y 100.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return True
        End If

        Return False
    End Function

    Public Property Valor() As Decimal
        Get
            Return Me._valor
        End Get
        Set(ByVal value As Decimal)
            ' Expects a fraction, not a typed percentage: 0.25 is accepted, while 25 is refused
            ' with a message and the old value stays in place.
            If value < 0 Then
                Me.SelectAll()
                MessageBox.Show("Por favor ingrese un monto mayor o igual a 0", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ElseIf value > 1 Then
                Me.SelectAll()
                MessageBox.Show("Por favor ingrese un monto entre 0 y 100.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                Me._valor = value
                MyBase.Text = Me._valor.ToString(Constantes.FPorcentaje(Me.Decimales))
            End If
        End Set
    End Property

    Public Property Decimales() As Integer
        Get
            Return Me._decimales
        End Get
        Set(ByVal value As Integer)
            Me._decimales = value
        End Set
    End Property

End Class
End Namespace
