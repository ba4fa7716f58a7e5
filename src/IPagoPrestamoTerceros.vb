' Contract tracking cuotas against a Contacto up to a hasta date. It lists paid cuotas, attaches a
' list of ids and removes one by id. Its titulo is the default indexed property, keyed by a nuevo
' flag.
Imports DORSANIA.Dal
Imports DORSANIA.Gui

Public Interface IPagoPrestamoTerceros
    ReadOnly Property ref_contacto() As Contacto
    ReadOnly Property hasta() As Date
    Default ReadOnly Property titulo(ByVal nuevo As Boolean) As String
    Function cuotasPagadas() As DataTable
    Sub quitarCuota(ByVal idCuota As Integer)
    Sub asociarCuota(ByVal lista As List(Of Integer))
End Interface
