' Tracks the edit forms opened from one parent form, keyed by an integer id, and relays each
' child's Actualizado notification as this class's Actualizar event. A child is hooked up when it
' is registered and gets an id if it has none. Closing a child unhooks it and drops its entry.
' Closing the parent closes every registered child and empties the registry.
Imports DORSANIA.General.Controles.Edicion

Namespace General.Controles
Public Class Hijos
    Private WithEvents _padre As Form

    Private lista_hijos As New Dictionary(Of Integer, IFormEdicion)
    Public Event Actualizar(id As Object)
    ''' <summary>
    ''' Integer.MinValue doubles as the "no id yet" marker, so the first id handed out is MinValue +
    ''' 1.
    ''' </summary>
    Private ultimo_id As Integer = Integer.MinValue

    Public Sub New(ByRef padre As Form)
        _padre = padre
    End Sub

    Public Sub registrar(hijo As IFormEdicion)
        ' Example: the first unnumbered child gets MinValue + 1 and the next one gets MinValue +
        ' 2.
        If hijo.id = Integer.MinValue Then
            ultimo_id += 1
            hijo.id = ultimo_id
        End If

        ' When an id is registered again, the form already stored under it is unhooked first, so
        ' the same form is never hooked twice and a replaced form stops raising events here.
        If lista_hijos.ContainsKey(hijo.id) Then
            desvincular(lista_hijos.Item(hijo.id))
        End If

        AddHandler hijo.Actualizado, AddressOf hijo_actualizado
        Dim formulario As System.Windows.Forms.Form = TryCast(hijo, System.Windows.Forms.Form)
        If formulario IsNot Nothing Then AddHandler formulario.FormClosed, AddressOf hijo_cerrado

        If lista_hijos.ContainsKey(hijo.id) Then
            lista_hijos.Item(hijo.id) = hijo
        Else
            lista_hijos.Add(hijo.id, hijo)
        End If

    End Sub

    Public Function referencia(id As Integer) As IFormEdicion
        If Me.lista_hijos.ContainsKey(id) Then
            Return Me.lista_hijos.Item(id)
        Else
            Return Nothing
        End If
    End Function

    Private Sub hijo_actualizado(ByVal id As Object)
        RaiseEvent Actualizar(id)
    End Sub

    Private Sub hijo_cerrado(sender As Object, e As FormClosedEventArgs)
        Dim hijo As IFormEdicion = TryCast(sender, IFormEdicion)
        If hijo Is Nothing Then Return
        desvincular(hijo)
        ' The entry is removed only if it still maps to this same form instance.
        If lista_hijos.ContainsKey(hijo.id) AndAlso lista_hijos.Item(hijo.id) Is hijo Then
            lista_hijos.Remove(hijo.id)
        End If
    End Sub

    Private Sub desvincular(hijo As IFormEdicion)
        RemoveHandler hijo.Actualizado, AddressOf hijo_actualizado
        Dim formulario As System.Windows.Forms.Form = TryCast(hijo, System.Windows.Forms.Form)
        If formulario IsNot Nothing Then RemoveHandler formulario.FormClosed, AddressOf hijo_cerrado
    End Sub

    Private Sub cerrar_todos(sender As Object, e As FormClosedEventArgs) Handles _padre.FormClosed

        ' The values are copied first because closing a child runs hijo_cerrado, which removes it
        ' from the dictionary during the loop.
        For Each f As DORSANIA.General.Controles.Edicion.Form In New List(Of IFormEdicion)(lista_hijos.Values)
            f.Close()
        Next

        lista_hijos.Clear()
    End Sub

    Public Function cuenta() As Integer
        Return lista_hijos.Count
    End Function
End Class
End Namespace
