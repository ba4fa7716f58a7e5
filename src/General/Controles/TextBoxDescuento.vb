' A TextBox for a discount that may be typed either as an amount or as a fraction of a total. It
' does not validate itself. Callers call validar with the current total, and it returns True to
' signal rejection after selecting the text and warning the user. setMonto runs the same checks on
' a value supplied in code, and reset sets the discount back to zero.
Namespace General.Controles
Public Class TextBoxDescuento
    Inherits System.Windows.Forms.TextBox


    Private _formato As String = Constantes.FMoneda
    Public Property Formato() As String
        Get
            Return _formato
        End Get
        Set(ByVal value As String)
            _formato = value
        End Set
    End Property

    Private _monto As Decimal

    ''' <summary>
    ''' Passing False for leerTexto skips parsing and checks the _monto already set, as setMonto
    ''' does.
    ''' </summary>
    Function validar(ByVal total As Decimal, Optional ByVal leerTexto As Boolean = True) As Boolean
        If leerTexto Then
            ' Empty text means no discount and is accepted.
            If String.IsNullOrEmpty(Me.Text) Then
                _monto = 0D
                Me.Text = _monto.ToString(Me.Formato)
                Return False
            End If
            Try
                _monto = Decimal.Parse(limpiar_numero(Me.Text))
            Catch ex As System.ArgumentOutOfRangeException
                Me.SelectAll()
                MessageBox.Show("Por favor ingrese un monto mayor o igual a 0.",
                                Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return True
            Catch ex As System.Exception When TypeOf ex Is System.FormatException OrElse TypeOf ex Is System.OverflowException
                Me.SelectAll()
                MessageBox.Show("Por favor ingrese un monto mayor o igual a 0.",
                                Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return True
            End Try
        End If

        If _monto < 0D Then
            Me.SelectAll()
            MessageBox.Show("Por favor ingrese un monto mayor o igual a 0.",
                            Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return True
        End If

        ' Values below 1 are read as a share of total: 0.1 against 250 becomes 25.00, while 5
        ' stays an amount of 5.
        If _monto < 1D Then
            _monto = Math.Round(total * _monto, 2, MidpointRounding.ToEven)
        End If

        ' This runs after the conversion, so entries of 1 or more are compared as amounts: 300
        ' against a total of 250 is rejected.
        If _monto > total Then
            Me.SelectAll()
            MessageBox.Show("El descuento no puede ser mayor al subtotal.",
                            Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return True
        Else
            ' Only accepted values are rounded to cents and written back in Formato.
            _monto = Math.Round(_monto, 2, MidpointRounding.ToEven)
            Me.Text = _monto.ToString(Me.Formato)

            Return False
        End If
    End Function

    Public Sub reset()
        _monto = 0D
        Me.Text = _monto.ToString(Me.Formato)
    End Sub

    Public ReadOnly Property Monto() As Decimal
        Get
            Return _monto
        End Get
    End Property

    Public Sub setMonto(ByVal monto As Decimal, ByVal total As Decimal)
        Dim anterior As Decimal = _monto
        _monto = monto
        ' Checks the given amount against the total without reading the text; a rejected amount
        ' leaves the previous one in place.
        If validar(total, False) Then
            _monto = anterior
        End If

    End Sub

End Class
End Namespace
