Namespace Gui
''' <summary>
''' Child forms close through cerrar; the nested delegate takes the id as Object.
''' </summary>
Public Interface IFormHijo
    Delegate Sub ActualizadoEventHandler(ByVal id As Object)
    Sub cerrar()
    ''' <summary>
    ''' Key under which Hijos keeps the child; Integer.MinValue until Hijos hands one out.
    ''' </summary>
    Property id As Integer
    ''' <summary>
    ''' Raised when the child saved something; Hijos passes it on as Actualizar.
    ''' </summary>
    Event Actualizado As ActualizadoEventHandler
End Interface

Public Interface IFormPadre
    Delegate Sub FormCerradoEventHandler()
    ''' <summary>
    ''' Raised when the parent closes; Hijos then closes every child.
    ''' </summary>
    Event FormCerrado As FormCerradoEventHandler
End Interface
End Namespace
