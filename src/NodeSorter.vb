''' <summary>
''' Orders TreeView nodes by their codigo string with String.CompareTo, so codes compare as text,
''' not as numbers. Both arguments must be Node instances, because DirectCast throws for anything
''' else.
''' </summary>
Public Class NodeSorter
    Implements System.Collections.IComparer
    Public Function Compare(ByVal x As Object, _
       ByVal y As Object) As Integer Implements _
       System.Collections.IComparer.Compare

        Dim node_x As Node = DirectCast(x, Node)
        Dim node_y As Node = DirectCast(y, Node)

        Return node_x.codigo.CompareTo(node_y.codigo)
    End Function
End Class
