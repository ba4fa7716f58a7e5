Public Class LimitesDescuentoProductos

    ''' <summary>
    ''' The default is the same value as TIPO_PORCENTAJE.
    ''' </summary>
    Public Const TIPO_DEFAULT As String = "porcentaje"
    Public Const TIPO_PORCENTAJE As String = "porcentaje"
    Public Const TIPO_MONTO As String = "monto"

    Public Const A_TODOS As String = "< todos >"
    Public Const A_PRODUCTO As String = "Producto"
    Public Const A_CATALOGO As String = "Catálogo"
    Public Const A_CATEGORIA As String = "Categoría"

    ''' <summary>
    ''' Constante de monto sin límite.
    ''' </summary>
    Public Const DESACTIVADO As Decimal = -1

    Public Shared Function listaAplicaA() As String()
        Return New String() {A_TODOS, A_CATALOGO, A_CATEGORIA, A_PRODUCTO}
    End Function

    Public Shared Function lista() As DataTable
        Return Dal.Pg.Query.tabla("SELECT * FROM limites_descuento_productos ORDER BY tipo, nombre", "tabla")
    End Function

    ''' <summary>
    ''' Lanza una exepcion si el producto excede cualquiera de los limites.
    ''' </summary>
    ''' <param name="indexLinea">Numero de linea en la que se agregó el producto. Usado como referencia.</param>
    Public Shared Function validar(idProducto As Integer, cantidad As Decimal, descuento As Decimal, monto As Decimal, indexLinea As Integer) As Boolean
        Try
            ' The database function validar_limite_descuento makes the decision.
            Return Utilidades.nz_boolean(Dal.Pg.Query.scalar(String.Format("SELECT validar_limite_descuento({0}, {1}, {2}, {3})", Utilidades.fix(idProducto), Utilidades.fix(cantidad), Utilidades.fix(descuento), Utilidades.fix(monto))))
        Catch ex As Exception
            ' Any database error ends up here, and so does any other failure. The "Q3001: " prefix
            ' (Npgsql's) is stripped and the product code and name are prepended. indexLinea is passed
            ' along so the caller can point at the line. If loading the Producto fails, that error
            ' is thrown instead.
            Dim prod As Producto = New Producto(idProducto)
            Throw New LimiteDescuentoException(prod.codigo & " " & prod.nombre & vbNewLine & vbNewLine & ex.Message.Replace("Q3001: ", ""), indexLinea)
        End Try
    End Function

End Class
