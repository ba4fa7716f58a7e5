' Keeps a registry of child forms keyed by integer id, giving an id to any child that has none. It
' relays each child's Actualizado event outward as Actualizar, and closes and forgets every child
' when the parent form raises FormCerrado.
Namespace Gui
Public Class Hijos
    Public Delegate Sub ActualizarEventHandler(ByVal id As Object)
    Private WithEvents _padre As IFormPadre
    Private _hijos As New Dictionary(Of Integer, IFormHijo)
    Public Event Actualizar As ActualizarEventHandler
    ''' <summary>
    ''' Integer.MinValue marks an unassigned id, so the first assigned id is MinValue + 1, then
    ''' MinValue + 2, and so on.
    ''' </summary>
    Dim ultimo_id As Integer = Integer.MinValue
    Public Sub New(ByRef padre As IFormPadre)
        _padre = padre
    End Sub
    Public Sub registrar(ByVal hijo As IFormHijo)
        If hijo.id = Integer.MinValue Then
            ultimo_id += 1
            hijo.id = ultimo_id
        End If
        ' Detaching from any previous entry under this id, and from this child itself, before
        ' attaching keeps a re-registered child from calling hijo_actualizado twice.
        If _hijos.ContainsKey(hijo.id) Then
            RemoveHandler _hijos(hijo.id).Actualizado, AddressOf hijo_actualizado
        End If
        RemoveHandler hijo.Actualizado, AddressOf hijo_actualizado
        AddHandler hijo.Actualizado, AddressOf hijo_actualizado
        If _hijos.ContainsKey(hijo.id) Then
            _hijos(hijo.id) = hijo
        Else
            _hijos.Add(hijo.id, hijo)
        End If
    End Sub

    Public Function referencia(ByVal id As Integer) As IFormHijo
        If _hijos.ContainsKey(id) Then
            referencia = _hijos(id)
        Else
            referencia = Nothing
        End If
    End Function

    Private Sub hijo_actualizado(ByVal id As Object)
        RaiseEvent Actualizar(id)
    End Sub

    Private Sub cerrar_todos() Handles _padre.FormCerrado
        For Each hijo As IFormHijo In _hijos.Values
            hijo.cerrar()
        Next
        _hijos.Clear()
    End Sub
    Public Function cuenta() As Integer
        Return _hijos.Count
    End Function

    Public Function lista() As Dictionary(Of Integer, IFormHijo).ValueCollection
        Return _hijos.Values
    End Function
End Class
End Namespace
