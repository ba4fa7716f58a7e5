' Holds a set of independent Boolean auto-properties, grouped into detail, totals and action
' flags, plus three parameterless subs. Every flag starts as False, and no code here sets or reads
' any of them, so callers must assign each one.
Imports DORSANIA.Dao

Namespace Gui
    Public Class ControlVentas

        ''' <summary>
        ''' Each flag is independent; setting one never changes another.
        ''' </summary>
        Public Property detalleAccesible As Boolean
        Public Property detallePartidaAccesible As Boolean
        Public Property detalleImpresionAccesible As Boolean
        Public Property detalleAnticiposAccesible As Boolean
        Public Property detalleCotizacionesAccesible As Boolean
        Public Property detalleSolicitudesAccesible As Boolean
        Public Property detalleEntregasAccesible As Boolean
        Public Property detallePagosAccesible As Boolean

        ''' <summary>
        ''' Like the group above, these default to False until assigned.
        ''' </summary>
        Public Property totalesPartidaVisible As Boolean
        Public Property totalesImpresionVisible As Boolean
        Public Property totalesDescuentoVisible As Boolean
        Public Property totalesAnticiposVisible As Boolean

        ''' <summary>
        ''' Nothing here checks these flags before any action is run.
        ''' </summary>
        Public Property sePuedeImprimir As Boolean
        Public Property sePuedeGuardar As Boolean
        Public Property sePuedeCertificar As Boolean
        Public Property sePuedeAnular As Boolean
        Public Property sePuedeQuitarAnulada As Boolean
        Public Property sePuedeCambiarExportacion As Boolean
        Public Property sePuedeCambiarImpresa As Boolean
        Public Property sePuedeCambiarEntrega As Boolean
        Public Property sePuedeDuplicar As Boolean

        Public Property sePuedeCambiarSerie As Boolean
        Public Property sePuedeCambiarTipoDoc As Boolean
        Public Property sePuedeQuitarCliente As Boolean
        Public Property sePuedeEditarcliente As Boolean

        ''' <summary>
        ''' The body is empty, so a call leaves every flag as it was.
        ''' </summary>
        Public Sub cambiarListaPrecios()

        End Sub

        ''' <summary>
        ''' Empty body; a call has no effect.
        ''' </summary>
        Public Sub cambiarTipoDoc()

        End Sub

        ''' <summary>
        ''' Empty body; a call has no effect.
        ''' </summary>
        Public Sub cambiarSerie()

        End Sub

    End Class
End Namespace
