' Declares, within the partial form class, one account-search form reference for each accounting
' role, all marked WithEvents so their events can be handled through Handles clauses.
Imports System.Windows.Forms
Imports Q3.Interfaces
Imports Q3.Controladores.Contactos
Imports Q3.Controladores.Asociaciones_generales
Imports Q3.Controladores.Ventas
Imports Q3.Controladores.Configuracion
Imports Q3.Controladores.Bancos
Imports Q3.Controladores.Inventarios

Namespace Gui
Partial Public Class AsociacionesGenerales
    Inherits FormEdicion

#Region "Cuentas contables"
    ''' <summary>
    ''' Each of these ten fields is Nothing until assigned; because of WithEvents, assigning an
    ''' instance moves any Handles-bound handlers from the previous instance to the new one.
    ''' </summary>
    Private WithEvents f_iva_cobrar As BusquedaCuentasContables
    Private WithEvents f_iva_pagar As BusquedaCuentasContables
    Private WithEvents f_ventas As BusquedaCuentasContables
    Private WithEvents f_compras As BusquedaCuentasContables
    Private WithEvents f_cuentas_cobrar As BusquedaCuentasContables
    Private WithEvents f_cuentas_pagar As BusquedaCuentasContables
    Private WithEvents f_caja As BusquedaCuentasContables
    Private WithEvents f_exento As BusquedaCuentasContables
    Private WithEvents f_inventario As BusquedaCuentasContables
    Private WithEvents f_resultados As BusquedaCuentasContables
#End Region

End Class
End Namespace
