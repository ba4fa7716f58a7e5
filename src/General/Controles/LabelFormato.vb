' A label that displays values through write-only properties. Each setter formats its value and
' overwrites Text, so the number or date is not kept and only the formatted text remains.
Namespace General.Controles
<System.ComponentModel.DesignTimeVisible(False)>
Public Class LabelFormato
    Inherits Label

    ''' <summary>
    ''' Uses the shared currency format; the overload with a parameter below takes any format string
    ''' instead.
    ''' </summary>
    Public WriteOnly Property moneda As Decimal
        Set(value As Decimal)
            Me.Text = value.ToString(DORSANIA.Constantes.FMoneda)
        End Set
    End Property

    Public WriteOnly Property moneda(formato As String) As Decimal
        Set(value As Decimal)
            Me.Text = value.ToString(formato)
        End Set
    End Property

    ''' <summary>
    ''' lbl(formato) = valor writes valor in that format, like moneda(formato).
    ''' </summary>
    Default Public WriteOnly Property Item(formato As String) As Decimal
        Set(value As Decimal)
            Me.Text = value.ToString(formato)
        End Set
    End Property

    Public WriteOnly Property moneda_vacio As Decimal
        Set(value As Decimal)
            ' Same as moneda but uses the FMonedaVacio format from Constantes.
            Me.Text = value.ToString(DORSANIA.Constantes.FMonedaVacio)
        End Set
    End Property

    Public WriteOnly Property moneda_dolares As Decimal
        Set(value As Decimal)
            ' Negative values appear in parentheses. For example, -1234.5 becomes ($1,234.50)
            ' where the culture groups digits with commas.
            Me.Text = value.ToString("$#,##0.00;($#,##0.00)")
        End Set
    End Property

    Public WriteOnly Property fecha As Date
        Set(value As Date)
            ' Always puts the day first, whatever the culture's date order.
            Me.Text = value.ToString("dd/MM/yyyy")
        End Set
    End Property

    Public WriteOnly Property hora As Date
        Set(value As Date)
            ' Uses a 24-hour clock, so 3 PM shows as 15:00.
            Me.Text = value.ToString("HH:mm")
        End Set
    End Property

    Public WriteOnly Property hora_segundos As Date
        Set(value As Date)
            Me.Text = value.ToString("HH:mm:ss")
        End Set
    End Property

    Public WriteOnly Property numero As Integer
        Set(value As Integer)
            ' The final 0 makes zero show as "0". A value of -1234567 shows as -1,234,567.
            Me.Text = value.ToString("###,###,##0;-###,###,##0")
        End Set
    End Property

    Public WriteOnly Property porcentaje(Optional decimales As Integer = 3) As Decimal
        Set(Value As Decimal)
            ' The number of decimals defaults to 3 and is passed to Constantes.FPorcentaje to
            ' build the format.
            Me.Text = Value.ToString(DORSANIA.Constantes.FPorcentaje(decimales))
        End Set
    End Property

    Public WriteOnly Property decimales(Optional digitos As Integer = 3) As Decimal
        Set(Value As Decimal)
            ' Works like porcentaje, but builds the format with FDecimales using the given number
            ' of digits.
            Me.Text = Value.ToString(DORSANIA.Constantes.FDecimales(digitos))
        End Set
    End Property

End Class
End Namespace
