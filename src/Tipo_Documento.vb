''' <summary>
''' The document codes under the names Operacion's own get_documento reads them. Each name stands
''' for the TiposDocumento value of the document its case builds.
''' </summary>
Public Enum Tipo_Documento
    ''' <summary>
    ''' Each member takes its numeric value from the TiposDocumento member on its right. A cast
    ''' therefore converts between the two enums, and a changed TiposDocumento value changes this
    ''' one too.
    ''' </summary>
    VentaAbierto = TiposDocumento.FacturaVenta
    VentaCerrado = TiposDocumento.ReciboVenta
    ''' <summary>
    ''' The name does not match its value here: Sales_Invoices holds ReciboCompra. Go by the
    ''' right-hand side when matching codes.
    ''' </summary>
    Sales_Invoices = TiposDocumento.ReciboCompra
    Facturas = TiposDocumento.FacturaCompra
    Egresos = TiposDocumento.Cheque
    Ingresos = TiposDocumento.Deposito
    Notas_de_Credito = TiposDocumento.DebitoBanco
    Notas_de_Debito = TiposDocumento.CreditoBanco
    NotaVenta = TiposDocumento.NotaCreditoVenta
    Poliza = TiposDocumento.Poliza
    Retenciones = TiposDocumento.RetencionIvaRecibida
    Compras = TiposDocumento.NotaCreditoCompra
    Notas_de_abono = TiposDocumento.NotaDebitoCompra
    Constancia_de_Exportacion_Facturas = TiposDocumento.PolizaImportacion
    Cotizacion = TiposDocumento.Cotizacion
    Retencion_de_Exportaciones_Pre_Impresa = TiposDocumento.RetencionIsrRecibida
    Retencion_de_Exportaciones_Computarizadas = TiposDocumento.RetencionIsrEmitida
    Registro_de_Compras_en_Dolares = TiposDocumento.CompraDolares
    Retenciones_y_pagos = TiposDocumento.RetencionISRNoResidentes
    Facturas_Especiales = TiposDocumento.FacturaEspecial
    Retenciones_de_Sales = TiposDocumento.RetencionIvaEmitida
    Orden_de_Compra = TiposDocumento.OrdenCompra
    Boleta_de_Pago_de_Sueldo = TiposDocumento.BoletaSueldo
    Recibos_de_Consignacion = TiposDocumento.FYDUCA
    ''' <summary>
    ''' If two members ever shared one value, ToString could return either name.
    ''' </summary>
    Entrega_de_Ventas = TiposDocumento.DTO2989
End Enum
