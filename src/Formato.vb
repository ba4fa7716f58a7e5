''' <summary>
''' Loads a stored print layout for a document type and wires it into a PerpetuumSoft ReportManager;
''' Para holds the tipodoc keys. Each prepare method reads formato, or formato_original when that is
''' null, and throws if neither exists. It then sets the slot's DocumentStream, clears and refills
''' Reports and DataSources, and registers the data as "Datos". prepararConDetalle also loads the
''' detail layout, names it as the caller gives, and registers "DatosDetalle". prepararReporte
''' instead falls back to conta.reportes by id, swaps in only its own slot, and leaves DataSources
''' untouched.
''' </summary>
Public Class Formato

    Structure Para
        Public Const Ajuste = "ajustes"
        Public Const BoletaSueldo = "boletas_sueldos"
        Public Const BoletaVacaciones = "boletas_vacaciones"
        Public Const Compra = "compras"
        Public Const Conciliacion = "conciliaciones"
        Public Const Conteo = "conteos"
        Public Const ContratoTrabajo = "contratos_trabajo"
        Public Const CorteCaja = "cortes_caja"
        Public Const Cotizacion = "cotizaciones"
        Public Const DevolucionConsignacion = "devoluciones_consignacion"
        Public Const Entrega = "entregas"
        Public Const EstadoCuenta = "estado_cuenta"
        Public Const EstadoCuentaProyectos = "estado_cuenta_proyectos"
        Public Const EstadoPrestamos = "estado_prestamos"
        Public Const EtiquetasCotizacion = "etiquetas_cotizacion"
        Public Const EtiquetasCatalogo = "etiquetas_catalogo"
        Public Const EtiquetasSerie = "etiquetas_serie"
        Public Const Gasto = "gastos"
        Public Const HojaTrabajo = "hojas_trabajo"
        Public Const LiquidacionConsignacion = "liquidaciones_consignacion"
        Public Const LiquidacionEmpleado = "liquidacion_empleado"
        Public Const MovimientoBodega = "movimientos_bodega"
        Public Const MovimientoCuenta = "movimiento_cuenta"
        Public Const MovimientoCuentaProyectos = "movimiento_cuenta_proyectos"
        Public Const MovimientoFondosContacto = "movimiento_fondos_contacto"
        Public Const MovimientoPrestamos = "movimiento_prestamos"
        Public Const Nomina = "nomina"
        Public Const NotaCredito = "notas_credito"
        Public Const OrdenCompra = "ordenes_compra"
        Public Const Poliza = "polizas"
        Public Const PolizaDiario = "polizas_diario"
        Public Const PrestamoEmpleado = "prestamo_empleado"
        Public Const PresupuestoCotizacion = "presupuestos_cotizacion"
        Public Const Proyecto = "proyectos"
        Public Const BalanceGeneralContableProyectos = "proyectos_balance_general_contable"
        Public Const BalanceSaldosProyectos = "proyectos_balance_saldos"
        Public Const EstadoResultadosProyectos = "proyectos_estado_resultados"
        Public Const MayorGeneralProyectos = "proyectos_mayor_general"
        Public Const MayorGeneralDetalladoProyectos = "proyectos_mayor_general_detallado"

        Public Const LibroDiarioProyectos = "proyectos_libro_diario"
        Public Const LibroDiarioDetalladoProyectos = "proyectos_libro_diario_detallado"
        Public Const LibroDiarioResumidoProyectos = "proyectos_libro_diario_resumido"
        Public Const LibroDiarioResumidoTipoProyectos = "proyectos_libro_diario_resumido_tipo"

        Public Const ReciboAnticipo = "recibos_anticipo"
        Public Const ReciboCaja = "recibos_caja"
        Public Const ReciboConsignacion = "recibos_consignacion"
        Public Const ReciboPrestamo = "recibos_prestamos"
        Public Const SalidaBodega = "salidas_bodega"
        Public Const SolicitudCobro = "solicitudes_cobro"
        Public Const TarjetaRegalo = "tarjetas_regalo"
    End Structure

    Public Shared Sub preparar(ByVal ReportManager As PerpetuumSoft.Reporting.Components.ReportManager, ByVal FormatoImpresion As PerpetuumSoft.Reporting.Components.InlineReportSlot, ByVal datos As DataTable, ByVal tipodoc As String)
        Dim formato As String

        formato = Utilidades.nz_string(Dal.Pg.Query.scalar(String.Format("SELECT COALESCE(formato, formato_original) FROM formatos WHERE tipodoc={0}", Utilidades.fix(tipodoc))))

        If String.IsNullOrEmpty(formato) Then
            Throw New Exception("No se encontró formato de " & tipodoc)
        End If

        FormatoImpresion.DocumentStream = formato
        ReportManager.Reports.Clear()
        ReportManager.Reports.Add(FormatoImpresion)
        ReportManager.DataSources.Clear()
        ReportManager.DataSources("Datos") = datos

    End Sub

    Public Shared Sub prepararCombinado(ByVal ReportManager As PerpetuumSoft.Reporting.Components.ReportManager, ByVal FormatoImpresion As PerpetuumSoft.Reporting.Components.InlineReportSlot, ByVal datos As DataSet, ByVal tipodoc As String)
        Dim formato As String

        formato = Utilidades.nz_string(Dal.Pg.Query.scalar(String.Format("SELECT COALESCE(formato, formato_original) FROM formatos WHERE tipodoc={0}", Utilidades.fix(tipodoc))))

        If String.IsNullOrEmpty(formato) Then
            Throw New Exception("No se encontró formato de " & tipodoc)
        End If

        FormatoImpresion.DocumentStream = formato
        ReportManager.Reports.Clear()
        ReportManager.Reports.Add(FormatoImpresion)
        ReportManager.DataSources.Clear()
        ReportManager.DataSources("Datos") = datos

    End Sub

    Public Shared Sub prepararConDetalle(ByVal ReportManager As PerpetuumSoft.Reporting.Components.ReportManager, ByVal Encabezado As PerpetuumSoft.Reporting.Components.InlineReportSlot, ByVal datosEncabezado As DataTable, ByVal Detalle As PerpetuumSoft.Reporting.Components.InlineReportSlot, ByVal datosDetalle As DataTable, nombreReporteDetalle As String, ByVal tipodoc As String)
        Dim formato As String

        formato = Utilidades.nz_string(Dal.Pg.Query.scalar(String.Format("SELECT COALESCE(formato, formato_original) FROM formatos WHERE tipodoc={0}", Utilidades.fix(tipodoc))))
        If String.IsNullOrEmpty(formato) Then
            Throw New Exception("No se encontró formato de " & tipodoc)
        End If
        Encabezado.DocumentStream = formato

        formato = Utilidades.nz_string(Dal.Pg.Query.scalar(String.Format("SELECT COALESCE(formato_detalle, formato_detalle_original) FROM formatos WHERE tipodoc={0}", Utilidades.fix(tipodoc))))
        If String.IsNullOrEmpty(formato) Then
            Throw New Exception("No se encontró formato de detalle de " & tipodoc)
        End If
        Detalle.DocumentStream = formato

        ReportManager.Reports.Clear()
        ReportManager.Reports.Add(Encabezado)

        Detalle.ReportName = nombreReporteDetalle
        ReportManager.Reports.Add(Detalle)

        ReportManager.DataSources.Clear()
        ReportManager.DataSources("Datos") = datosEncabezado
        ReportManager.DataSources("DatosDetalle") = datosDetalle

    End Sub

    Public Shared Sub prepararReporte(ByVal ReportManager As PerpetuumSoft.Reporting.Components.ReportManager, ByVal FormatoImpresion As PerpetuumSoft.Reporting.Components.InlineReportSlot, ByVal idFormato As String)
        Dim formato As String

        formato = Utilidades.nz_string(Dal.Pg.Query.scalar(String.Format("SELECT COALESCE(formato, formato_original) FROM formatos WHERE tipodoc={0}", Utilidades.fix(idFormato))))

        If String.IsNullOrEmpty(formato) Then
            formato = Utilidades.nz_string(Dal.Pg.Query.scalar(String.Format("SELECT COALESCE(formato, formato_original) FROM conta.reportes WHERE id={0}", Utilidades.fix(idFormato))))
            If String.IsNullOrEmpty(formato) Then
                Throw New Exception("No se encontró formato para " & idFormato)
            End If
        End If

        FormatoImpresion.DocumentStream = formato
        If ReportManager.Reports.Contains(FormatoImpresion) Then ReportManager.Reports.Remove(FormatoImpresion)
        ReportManager.Reports.Add(FormatoImpresion)

    End Sub

End Class
