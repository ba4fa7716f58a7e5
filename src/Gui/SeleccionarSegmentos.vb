Namespace Gui
''' <summary>
''' Segment picker: the category picker over the contact segments, the "no assigned" one included.
''' </summary>
Public Class SeleccionarSegmentos
    Inherits SeleccionarCategorias

    Public Sub New(headerText As String, Optional opcionTodas As Boolean = True)
        MyBase.New(headerText, opcionTodas, Segmento.listaSeleccion)
    End Sub
End Class
End Namespace
