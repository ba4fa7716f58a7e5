Namespace Gui
''' <summary>
''' The electronic credit note (DTE): the same editor as the pre-printed note, EditarNotaVenta.
''' </summary>
Public Class EditarNotaVentaDTE
    Inherits EditarNotaVenta

    Public Sub New(Optional ByVal id As Integer = Integer.MinValue)
        MyBase.New(id)
    End Sub
End Class
End Namespace
