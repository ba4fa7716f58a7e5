' Edit-form contract: the id being edited, plus an Actualizado event that carries an Object id.
Namespace General.Controles
Public Interface IFormEdicion
    Property id() As Integer
    Event Actualizado(ByVal id As Object)
End Interface
End Namespace
