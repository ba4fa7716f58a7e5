' Contract for an editable category list. It provides a DataTable whose value and display columns
' are named by value_member and display_member, plus insert, update, delete by an untyped id, an
' edit form, and texts for delete prompts, title and new button.
Imports DORSANIA.Dal
Imports System.ComponentModel
Imports Npgsql

Public Interface ICategoria
    Function lista() As DataTable
    ReadOnly Property value_member() As String
    ReadOnly Property display_member() As String
    Sub insert()
    Sub update()
    Sub delete(ByVal id)
    Function form_edicion(Optional ByVal id = Nothing) As General.Controles.Edicion.Form
    ReadOnly Property desea_eliminar() As String
    ReadOnly Property desea_eliminar_varias() As String
    ReadOnly Property titulo() As String
    ReadOnly Property boton_nuevo() As String
End Interface
