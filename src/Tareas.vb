''' <summary>
''' Keeps the task catalog in memory. lista is filled once, when the module is first used, from
''' tareas combined with conta.reportes rows whose id is above 0, those rows getting the tipo
''' Reportes Contables; all are ordered by tipo and nombre. lista_tipos reads distinct tipo values
''' from tareas alone on its first call and returns the same cached list afterwards, so later
''' changes to tareas are not seen. descripcion keys lista on id and returns that row's descripcion
''' through nz_string. The Tareas enum pins ids 1 to 89, leaving 74 and 75 unused.
''' </summary>
Public Module Tarea

    Public lista As DataTable = Dal.Pg.Query.tabla("WITH base AS (SELECT id, tipo, nombre, descripcion FROM tareas UNION ALL SELECT id, 'Reportes Contables' AS tipo, nombre, descripcion FROM conta.reportes WHERE id>0) SELECT * FROM BASE ORDER BY tipo, nombre", "tabla")
    Dim _tipos As List(Of String)
    Public Function lista_tipos() As List(Of String)
        If Not IsNothing(_tipos) Then Return _tipos
        _tipos = New List(Of String)
        For Each ROW As DataRow In Dal.Pg.Query.tabla("SELECT DISTINCT tipo FROM tareas ORDER BY tipo", "tabla").Rows
            _tipos.Add(ROW(0).ToString)
        Next
        Return _tipos
    End Function

    Public Function descripcion(id) As String
        Dim key(0) As DataColumn
        key(0) = lista.Columns("id")
        lista.PrimaryKey = key
        Return nz_string(lista.Rows.Find(CInt(id))("descripcion"))
    End Function
    Public Enum Tareas
        ProveedoresTarjeta = 1
        CatalogoProductos = 2
        Contactos = 3
        Ajustes = 4
        Caja = 5
        Compras = 6
        Gastos = 7
        CajaGeneral = 8
        ModificarPrecios = 9
        Nomenclatura = 10
        ParametrosGenerales = 11
        HojasTrabajo = 12
        VentasCodigoAbierto = 13
        Comisiones = 14
        NotasVentas = 15
        CuentasBancos = 16
        TransaccionesBancos = 17
        CategoriasGastos = 18
        MarcarVentasImpresas = 19
        MarcarRecibosImpresos = 20
        MotivosAjustes = 21
        EncargadosServicios = 22
        Proyectos = 23
        SalidasBodega = 24
        CategoriasServicios = 25
        PolizasContables = 26
        Contabilidad = 27
        Bodegas = 28
        MovimientosBodega = 29
        PartidasContables = 30
        ListasDePrecios = 31
        DescuentosVentas = 32
        ModificarSubtotal = 33
        RetencionesRecibidas = 34
        NotasCompras = 35
        MesesAbiertos = 36
        EstructuraEstadoResultados = 37
        ImportarDocumentos = 38
        ListaPreciosVenta = 39
        Cotizaciones = 40
        AbrirProyectos = 41
        SeriesVentas = 42
        VentasDolares = 43
        ComprasDolares = 44
        SeleccionarBodegaVentas = 45
        RecibosConsignacion = 46
        DevolucionesConsignacion = 47
        AnularVentas = 48
        MarcarMovimientoBodegaImpreso = 49
        Conteo = 50
        PlazoVentas = 51
        FechaVentas = 52
        NumeroVentas = 53
        DuplicarVentas = 54
        EliminarVentas = 55
        RetencionesEmitidas = 56
        EscenarioContabilidad = 57
        Vencimientos = 58
        FacturasEspeciales = 59
        OrdenesCompra = 60
        EditarFichaProducto = 61
        Vehiculos = 62
        MantenimientoVehiculos = 63
        RubrosProyectos = 64
        Empleados = 65
        BoletasSueldos = 66
        ImportarHojas = 67
        PrestamosTerceros = 68
        BoletasVacaciones = 69
        BoletasIGSS = 70
        ReciboPrestamoTerceros = 71
        EditarPresupuestoCotizacion = 72
        RecibosCuentaAjena = 73
        ModificarPagoVentaImpresa = 76
        LimitesDescuentoProductos = 77
        IgnorarLimitesDescuentos = 78
        DetalleImpresionVentas = 79
        PolizasPresupuesto = 80
        Sellos = 81
        SellarDocs = 82
        AbrirHojasTrabajo = 83
        CodigosProveedores = 84
        VentasEnF3 = 85
        DescuentosCantidad = 86
        ReportesContablesPersonalizados = 87
        EditarCategoriasTransacciones = 88
        CategorizarTransacciones = 89
    End Enum
End Module
