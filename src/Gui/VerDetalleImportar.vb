' Lists imported records as a tree: each agregar call adds a root node keyed by codigo, one child
' per list item labelled through reflection, and under each child the item's writable properties.
Imports DORSANIA.General.Dal
Namespace Gui
Public Class VerDetalleImportar
    Public Sub New()
        InitializeComponent()
        Me.Icon = My.Resources.compras
    End Sub
    Function prop(obj As Object, PropName As String)
        Dim t = obj.GetType()

        Dim p = t.GetProperty(PropName)
        p.GetIndexParameters()
        Return p.GetValue(obj, System.Reflection.BindingFlags.GetProperty, Nothing, Nothing, Nothing)
    End Function
    Public Sub agregar(codigo As String, nombre As String, lista As List(Of Object), propId As String, propNombre As String)
        Me.treeVista.Nodes.Add(codigo, nombre)
        ' The root is fetched back by its key, so with a repeated codigo the first matching root
        ' node is returned.
        Dim padre = Me.treeVista.Nodes.Item(codigo)
        For Each pd In lista
            Dim nodo = padre.Nodes.Add(prop(pd, propId).ToString, prop(pd, propNombre).ToString)
            llenar_propiedades(nodo, pd)
        Next
        padre.Expand()
    End Sub
    ''' <summary>
    ''' Only properties with a setter are shown, each as "Name: value", the value passed through
    ''' nz_string.
    ''' </summary>
    Private Sub llenar_propiedades(parent As TreeNode, objeto As Object)
        For Each p In objeto.GetType.GetProperties
            If p.CanWrite Then
                parent.Nodes.Add(p.Name, p.Name & ": " & Utilidades.nz_string(p.GetValue(objeto, Nothing)))
            End If
        Next
    End Sub
    Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub
End Class
End Namespace
