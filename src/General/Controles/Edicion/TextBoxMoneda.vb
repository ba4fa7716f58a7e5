Namespace General.Controles.Edicion
''' <summary>
''' Amount box. It validates inside OnValidating and sets e.Cancel directly.
''' </summary>
Public Class TextBoxMoneda
    Inherits TextBox

    ''' <summary>
    ''' Holds the last amount accepted by parsing; it is 0 for a blank box, and a failed parse
    ''' leaves the previous value in place.
    ''' </summary>
    Private _monto As Decimal

    Protected Overrides Sub OnValidating(ByVal e As System.ComponentModel.CancelEventArgs)
        ' The base call raises the Validating event for outside handlers before this control runs
        ' its own check.
        MyBase.OnValidating(e)

        ' A blank box means 0 and is accepted.
        If String.IsNullOrEmpty(Me.Text) Then
            Me._monto = 0
            Me.Text = Utilidades.fix(Me._monto, False, False)
            Exit Sub
        End If

        Try
            ' Decimal.Parse reads the cleaned text with the current culture's number format.
            Me._monto = Decimal.Parse(Utilidades.limpiar_numero(Me.Text))
        Catch ex As ArgumentOutOfRangeException
            ' Selecting all the text and cancelling keeps focus here so the user can retype.
            Me.SelectAll()
            e.Cancel = True
            MessageBox.Show("Por favor ingrese un monto mayor o igual a 0", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        Catch ex As System.Exception When TypeOf ex Is FormatException OrElse TypeOf ex Is OverflowException
            Me.SelectAll()
            e.Cancel = True
            MessageBox.Show("Por favor ingrese un monto mayor o igual a 0", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End Try

        ' A negative amount has already been stored in _monto, and this branch does not exit
        ' early.
        If Me._monto < 0 Then
            Me.SelectAll()
            e.Cancel = True
            MessageBox.Show("Por favor ingrese un monto mayor o igual a 0", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If

        ' Runs on every non-blank path that parsed, including after e.Cancel was set above.
        Me.Text = Utilidades.fix(Me._monto, False, False)
    End Sub

    ''' <summary>
    ''' May return a negative amount that validation rejected.
    ''' </summary>
    Public ReadOnly Property Monto() As Decimal
        Get
            Return Me._monto
        End Get
    End Property

End Class
End Namespace
