Namespace Gui
''' <summary>
''' Child forms close through cerrar; the nested delegate takes the id as Object.
''' </summary>
Public Interface IFormHijo
    Delegate Sub ActualizadoEventHandler(ByVal id As Object)
    Sub cerrar()
End Interface

Public Interface IFormPadre
    Delegate Sub FormCerradoEventHandler()
End Interface
End Namespace
