Imports DORSANIA.Dal
Imports DORSANIA.Gui

''' <summary>
''' asociarCuota takes a list of cuota ids at once; quitarCuota removes one.
''' </summary>
Public Interface IPagoPrestamoTerceros
    ReadOnly Property ref_contacto() As Contacto
    Function cuotasPagadas() As DataTable
    Sub quitarCuota(ByVal idCuota As Integer)
    Sub asociarCuota(ByVal lista As List(Of Integer))
End Interface
