' Discount box that the caller checks against a subtotal by calling validar(total), which returns
' True when the entry is accepted, the reverse of the other boxes' validar. Entries below 1 are
' read as a fraction of the total and all others as an amount. The result must lie between 0 and
' the total, and it is shown in the FMoneda format.
Namespace General.Controles.Edicion
Public Class TextBoxDescuento

    Inherits Controles.Edicion.TextBox
    Private _monto As Decimal

    Public Function validar(ByVal total As Decimal) As Boolean
        If String.IsNullOrEmpty(Me.Text) Then
            Me._monto = 0
            Me.Text = Me._monto.ToString(Constantes.FMoneda)
            ' Blank input counts as a zero discount and is accepted.
            Return True
        End If

        Try
            Me._monto = Decimal.Parse(Utilidades.limpiar_numero(Me.Text))
        Catch ex As ArgumentOutOfRangeException
            Me.SelectAll()
            MessageBox.Show("Por favor ingrese un monto mayor o igual a 0.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        Catch ex As System.Exception When TypeOf ex Is FormatException OrElse TypeOf ex Is OverflowException
            Me.SelectAll()
            MessageBox.Show("Por favor ingrese un monto mayor o igual a 0.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End Try

        If Me._monto < 0 Then
            Me.SelectAll()
            MessageBox.Show("Por favor ingrese un monto mayor o igual a 0.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If

        ' With a total of 200, an entry of 0.15 becomes 30.00 while 15 stays 15; an entry of
        ' exactly 1 is an amount of 1, not the whole total.
        If Me._monto < 1 Then
            Me._monto = Decimal.Round(total * Me._monto, 2, MidpointRounding.ToEven)
        End If

        If Me._monto > total Then
            Me.SelectAll()
            MessageBox.Show("El descuento no puede ser mayor al subtotal.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If

        Me.Text = Me._monto.ToString(Constantes.FMoneda)
        Return True
    End Function

    Public ReadOnly Property Monto() As Decimal
        Get
            Return Me._monto
        End Get
    End Property

    Public Sub inicializar(ByVal monto_en_quetzales As Decimal)
        Me._monto = monto_en_quetzales
        Me.Text = Me._monto.ToString(Constantes.FMoneda)
    End Sub

    ''' <summary>
    ''' Formats with Utilidades.fix, while inicializar uses FMoneda.
    ''' </summary>
    Public Sub reset()
        Me._monto = 0
        Me.Text = Utilidades.fix(Me._monto, False, False)
    End Sub
End Class
End Namespace
