Namespace Gui
''' <summary>
''' The electronic credit note (DTE, NCRE): the editor of the pre-printed note, EditarNotaVenta, on
''' the electronic credit-note series; printing it certifies it first.
''' </summary>
Public Class EditarNotaVentaDTE
    Inherits EditarNotaVenta

    Public Sub New(Optional ByVal id As Integer = Integer.MinValue)
        MyBase.New(id)
        electronica = True
    End Sub
End Class
End Namespace
