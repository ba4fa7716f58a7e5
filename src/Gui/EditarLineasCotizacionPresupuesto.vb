Namespace Gui
''' <summary>
''' Budget lines of a quotation (lineas_cotizaciones_presupuesto).
''' </summary>
Public Class EditarLineasCotizacionPresupuesto
    Private m As Cotizacion
    Private permitido_editar As Boolean

    Public Sub New(ByVal cotizacion As Cotizacion, ByVal permitido As Boolean)
        ' This call is required by the designer.
        InitializeComponent()
        m = cotizacion
        permitido_editar = permitido
        Icon = My.Resources.caja
    End Sub
End Class
End Namespace
