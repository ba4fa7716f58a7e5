' Loads one document's sale totals as a single row from the database function totales_venta and
' shows them in either of two currencies. The row holds three groups: detail lines, printed lines
' and advances. Each group keeps a base amount and a dollar amount side by side. The dolares flag,
' given at construction, picks which of the two most properties return. a_pagar, se_puede_imprimir
' and the mismatch check are computed from those selected figures.
Imports DORSANIA.Dal.Pg

Public Class TotalVenta
    Public detalle_lineas As Integer = 0
    ''' <summary>
    ''' These private amounts are reachable only through the properties below; just
    ''' detalle_total_dolares and detalle_total_quetzales expose a fixed currency.
    ''' </summary>
    Dim _detalle_subtotal As Decimal = 0
    Dim _detalle_descuento As Decimal = 0
    Dim _detalle_total As Decimal = 0
    Dim _detalle_subtotal_dolares As Decimal = 0
    Dim _detalle_descuento_dolares As Decimal = 0
    Dim _detalle_total_dolares As Decimal = 0


    Public impresion_lineas As Integer = 0
    Dim _impresion_subtotal As Decimal = 0
    Dim _impresion_descuento As Decimal = 0
    Dim _impresion_total As Decimal = 0
    Dim _impresion_subtotal_dolares As Decimal = 0
    Dim _impresion_descuento_dolares As Decimal = 0
    Dim _impresion_total_dolares As Decimal = 0

    Public anticipos_lineas As Integer = 0
    Dim _anticipos_total As Decimal = 0
    Dim _anticipos_total_dolares As Decimal = 0

    ''' <summary>
    ''' Public and writable after construction, so changing it switches every currency-dependent
    ''' property and a_pagar without reloading.
    ''' </summary>
    Public dolares As Boolean

    Sub New(documento As Integer, dolares As Boolean)
        Me.dolares = dolares
        ' Columns are read by name, so the function must return every column listed below; a
        ' missing name makes Item throw.
        Dim tabla As DataTable = Query.tabla($"SELECT * FROM totales_venta({fix(documento, True, False)})", "tabla")
        ' When no row comes back, every count and amount stays 0, so se_puede_imprimir is False
        ' and a_pagar is 0.
        If tabla.Rows.Count = 0 Then
            Return
        End If
        With tabla.Rows(0)

            'anticipos
            anticipos_lineas = nz_integer(.Item("anticipos_lineas"))
            _anticipos_total = nz_decimal(.Item("anticipos_total"))
            _anticipos_total_dolares = nz_decimal(.Item("anticipos_total_dolares"))

            'detalle
            detalle_lineas = nz_integer(.Item("detalle_lineas"))
            _detalle_subtotal = nz_decimal(.Item("detalle_subtotal"))
            _detalle_descuento = nz_decimal(.Item("detalle_descuento"))
            _detalle_total = nz_decimal(.Item("detalle_total"))
            _detalle_subtotal_dolares = nz_decimal(.Item("detalle_subtotal_dolares"))
            _detalle_descuento_dolares = nz_decimal(.Item("detalle_descuento_dolares"))
            _detalle_total_dolares = nz_decimal(.Item("detalle_total_dolares"))



            impresion_lineas = nz_integer(.Item("impresion_lineas"))
            _impresion_subtotal = nz_decimal(.Item("impresion_subtotal"))
            _impresion_descuento = nz_decimal(.Item("impresion_descuento"))
            _impresion_total = nz_decimal(.Item("impresion_total"))
            _impresion_subtotal_dolares = nz_decimal(.Item("impresion_subtotal_dolares"))
            _impresion_descuento_dolares = nz_decimal(.Item("impresion_descuento_dolares"))
            _impresion_total_dolares = nz_decimal(.Item("impresion_total_dolares"))
        End With
    End Sub
    ''' <summary>
    ''' This property and the next ignore the dolares flag and always return the same stored field.
    ''' </summary>
    ReadOnly Property detalle_total_dolares As Decimal
        Get
            Return _detalle_total_dolares
        End Get
    End Property
    ReadOnly Property detalle_total_quetzales As Decimal
        Get
            Return _detalle_total
        End Get
    End Property

    ''' <summary>
    ''' This property and those below return the dollar field when dolares is True and the base
    ''' field otherwise.
    ''' </summary>
    ReadOnly Property anticipos_total As Decimal
        Get
            If dolares Then
                Return _anticipos_total_dolares
            Else
                Return _anticipos_total
            End If
        End Get
    End Property

    ReadOnly Property detalle_subtotal As Decimal
        Get
            If dolares Then
                Return _detalle_subtotal_dolares
            Else
                Return _detalle_subtotal
            End If
        End Get
    End Property
    ReadOnly Property detalle_descuento As Decimal
        Get
            If dolares Then
                Return _detalle_descuento_dolares
            Else
                Return _detalle_descuento
            End If
        End Get
    End Property
    ReadOnly Property detalle_total As Decimal
        Get
            If dolares Then
                Return _detalle_total_dolares
            Else
                Return _detalle_total
            End If
        End Get
    End Property

    ReadOnly Property impresion_subtotal As Decimal
        Get
            If dolares Then
                Return _impresion_subtotal_dolares
            Else
                Return _impresion_subtotal
            End If
        End Get
    End Property
    ReadOnly Property impresion_descuento As Decimal
        Get
            If dolares Then
                Return _impresion_descuento_dolares
            Else
                Return _impresion_descuento
            End If
        End Get
    End Property
    ReadOnly Property impresion_total As Decimal
        Get
            If dolares Then
                Return _impresion_total_dolares
            Else
                Return _impresion_total
            End If
        End Get
    End Property

    ''' <summary>
    ''' Both operands follow the same flag, so they share a currency. For example, a detail total of
    ''' 500 with advances of 120 gives 380, and advances above the total give a negative amount.
    ''' </summary>
    ReadOnly Property a_pagar As Decimal
        Get
            Return detalle_total - anticipos_total
        End Get
    End Property

    ReadOnly Property se_puede_imprimir As Boolean
        Get
            ' Only line counts matter here, so lines that total zero still allow printing.
            If detalle_lineas > 0 Then
                Return True
            ElseIf impresion_lineas > 0 Then
                Return True
            End If
            Return False
        End Get
    End Property

    ReadOnly Property no_cuadra_detalle_con_impresion As Boolean
        Get
            ' With no printed lines there is nothing to compare, so no mismatch is reported even
            ' when the detail total is non-zero. Otherwise both totals in the selected currency
            ' must match exactly, so 500 against 499.99 counts as a mismatch.
            If impresion_lineas = 0 Then
                Return False
            End If
            Return detalle_total <> impresion_total
        End Get
    End Property
End Class
