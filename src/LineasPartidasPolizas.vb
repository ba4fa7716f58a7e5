Partial Public Class LineaPartidaVenta
    Inherits BaseLineaPoliza

    ''' <summary>
    ''' Without an argument, id is Integer.MinValue, and that value goes to the base constructor
    ''' unchanged together with the table name.
    ''' </summary>
    Public Sub New(Optional ByVal id As Integer = Integer.MinValue)
        ' The table name decides where these lines are stored. The four classes differ only in
        ' this name and in the parent type.
        MyBase.New(id, "lineas_partidas_ventas")
    End Sub

    Public Overrides Function ref_padre() As IPoliza
        ' Every call builds a new parent object from padre.
        Return New Venta(Me.padre)
    End Function

End Class

Partial Public Class LineaPartidaNotaVenta
    Inherits BaseLineaPoliza

    Public Sub New(Optional ByVal id As Integer = Integer.MinValue)
        MyBase.New(id, "lineas_partidas_notas_ventas")
    End Sub

    ''' <summary>
    ''' Overriding this base member lets code that holds a BaseLineaPoliza get a NotaVenta, typed as
    ''' IPoliza, without knowing the subclass.
    ''' </summary>
    Public Overrides Function ref_padre() As IPoliza
        Return New NotaVenta(Me.padre)
    End Function

End Class

Partial Public Class LineaPartidaTransaccion
    Inherits BaseLineaPoliza

    Public Sub New(Optional ByVal id As Integer = Integer.MinValue)
        MyBase.New(id, "lineas_partidas_transacciones")
    End Sub

    Public Overrides Function ref_padre() As IPoliza
        ' A new Transaccion is built on each call, so two calls return two distinct objects even
        ' when padre is unchanged.
        Return New Transaccion(Me.padre)
    End Function

End Class

Partial Public Class LineaPartidaCompra
    Inherits BaseLineaPoliza

    Public Sub New(Optional ByVal id As Integer = Integer.MinValue)
        MyBase.New(id, "lineas_partidas_compras")
    End Sub

    Public Overrides Function ref_padre() As IPoliza
        Return New Compra(Me.padre)
    End Function

End Class

Partial Public Class LineaPartidaNotaCompra
    Inherits BaseLineaPoliza

    ''' <summary>
    ''' An explicit id replaces the Integer.MinValue default; the table name cannot be chosen by the
    ''' caller.
    ''' </summary>
    Public Sub New(Optional ByVal id As Integer = Integer.MinValue)
        MyBase.New(id, "lineas_partidas_notas_compras")
    End Sub

    Public Overrides Function ref_padre() As IPoliza
        Return New NotaCompra(Me.padre)
    End Function

End Class

Partial Public Class LineaPartidaRetencion
    Inherits BaseLineaPoliza

    Public Sub New(Optional ByVal id As Integer = Integer.MinValue)
        MyBase.New(id, "lineas_partidas_retenciones")
    End Sub

    ''' <summary>
    ''' Retencion is built from padre exactly as the sibling classes build their own parent types.
    ''' </summary>
    Public Overrides Function ref_padre() As IPoliza
        Return New Retencion(Me.padre)
    End Function

End Class
