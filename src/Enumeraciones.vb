''' <summary>
''' Enumerations with fixed integer values. In TiposDocumento, Ninguno sits at 0 and the implicit
''' members count up from it: FacturaVenta is 1 through BoletaSueldo at 24, then HojaTrabajo jumps
''' to 29 and FacturaElectronica is 90. Inserting a member into that implicit run renumbers every
''' member after it. Reportes, Monedas, OrigenesVentas and TipoAsociacion set explicit numbers,
''' while Pago counts from 0.
''' </summary>
Public Enum TiposDocumento
    ReciboCaja = -2
    EntregaVenta = -1
    Ninguno
    FacturaVenta
    ReciboVenta
    ReciboCompra
    FacturaCompra
    Cheque
    Deposito
    DebitoBanco
    CreditoBanco
    NotaCreditoVenta
    Poliza
    RetencionIvaRecibida
    NotaCreditoCompra
    NotaDebitoCompra
    PolizaImportacion
    Cotizacion
    RetencionIsrRecibida
    RetencionIsrEmitida
    VentaDolares
    CompraDolares
    RetencionISRNoResidentes
    FacturaEspecial
    RetencionIvaEmitida
    OrdenCompra
    BoletaSueldo
    HojaTrabajo = 29
    FYDUCA = 30
    DTO2989 = 31

    FacturaElectronica = 90
End Enum
Public Enum Monedas
    Quetzales = 1
    Dolares = 2
End Enum
Public Enum Pago
    Efectivo
    Tarjeta
    Cheque
    Dolares
End Enum
Public Enum Reportes
    Nomina = 227
    BalanceGeneral = 131
    BalanceGeneralFiscal = 139
    IvaCompras = 135
    InventarioConteo = 106
    InventarioConteoSinCeros = 236
    ListadoPrecios = 39
    ValorInventario = 107
    ClientesMesCumple = 216
End Enum
Public Enum OrigenesVentas
    Mostrador = 1
    Telefono
    Internet
End Enum

Namespace Gui
Public Enum TipoAsociacion
    PorPagar = 1
    PorCobrar = 2
End Enum
End Namespace
