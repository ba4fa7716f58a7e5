' Tree node for an account that keeps its id, code, name and parent id alongside the label shown
' in a TreeView.
Imports System.Windows.Forms

Public Class Node
    Inherits TreeNode

    Public padre As Integer
    Public cuenta As Integer
    Public codigo As String
    Public nombre As String

    Public Sub New(ByVal cuenta As Integer, ByVal codigo As String, ByVal nombre As String, ByVal padre As Integer)
        Me.cuenta = cuenta
        Me.codigo = codigo
        Me.nombre = nombre
        ' Example: codigo "1.1" and nombre "Caja" display as "1.1 Caja".
        Me.Text = codigo & " " & nombre
        ' Name takes the account id converted to a string, so the node can be looked up by key
        ' using that id.
        Me.Name = cuenta
        Me.padre = padre
    End Sub
End Class
