' Adds three catalog properties to Lote; each read returns a new CatalogoArticulos,
' CatalogoServicios or CatalogoPuesto, typed as Catalogo.
Partial Public Class Lote

    Public ReadOnly Property catalogo_t_articulos AS Catalogo
        Get
            Return New CatalogoArticulos()
        End Get
    End property

    Public ReadOnly Property catalogo_t_servicios As Catalogo
        Get
            Return New CatalogoServicios()
        End Get
    End Property

    Public ReadOnly Property catalogo_t_puestos As Catalogo
        Get
            Return New CatalogoPuesto()
        End Get
    End Property

End Class
