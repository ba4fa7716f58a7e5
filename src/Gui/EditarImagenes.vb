Namespace Gui
''' <summary>
''' The images of a product: the files {tabla}-{id}-{n}.jpg in the documents folder, numbered from 1.
''' Adding copies a .jpg in under the first free number; deleting renumbers the rest from 1.
''' </summary>
Public Class EditarImagenes
    Implements IFormHijo

    ''' <summary>
    ''' Raised after images are added or deleted, with the product's id, so the opener can refresh.
    ''' </summary>
    Public Event Actualizado As IFormHijo.ActualizadoEventHandler Implements IFormHijo.Actualizado
    Private m As Producto
    Private carpeta As String

    Public Property id As Integer Implements IFormHijo.id

    Public Sub New(ByVal producto As Producto)
        InitializeComponent()

        ' Every path that archivo builds comes from this product's tabla and id, together with
        ' carpeta.
        m = producto
        Me.id = producto.id
        carpeta = Sesion.parametros.carpeta_imagenes_documentos
        Me.Text = "Imágenes " & m.labelText
        Me.Icon = My.Resources.catalogo
        ' With no folder configured, adding and deleting are disabled and nothing is loaded, so
        ' the list stays empty.
        If String.IsNullOrEmpty(carpeta) Then
            MessageBox.Show("Para asignar imágenes debe configurar la carpeta para documentos en los Parámetros Generales.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            btnAgregar.Enabled = False
            btnEliminar.Enabled = False
        Else
            cargarImagenes()
        End If
    End Sub

    ''' <summary>
    ''' The number is taken as a string so that renumerar can build its temporary "_n" names. For
    ''' example, id 7 and numero "2" give {tabla}-7-2.jpg inside carpeta.
    ''' </summary>
    Private Function archivo(ByVal numero As String) As String
        Return Path.Combine(carpeta, String.Format("{0}-{1}-{2}.jpg", m.tabla, m.id, numero))
    End Function

    ''' <summary>
    ''' The numbers of the product's images, in order.
    ''' </summary>
    Private Function numeros() As List(Of Integer)
        Dim r As New List(Of Integer)
        Dim prefijo = String.Format("{0}-{1}-", m.tabla, m.id)
        ' The dash after the id keeps product 1 from matching the files of product 12.
        For Each f In Directory.GetFiles(carpeta, prefijo & "*.jpg")
            Dim n As Integer
            ' Only names whose suffix parses as an integer count. Temporary "_3" names and other
            ' stray files are skipped.
            If Integer.TryParse(Path.GetFileNameWithoutExtension(f).Substring(prefijo.Length), n) Then r.Add(n)
        Next
        ' The sort is numeric, so 10 follows 9.
        r.Sort()
        Return r
    End Function

    Private Shared Function leer(ByVal ruta As String) As Image
        ' Read through a copy, so the file stays free to be renamed or deleted.
        Using fs As New FileStream(ruta, FileMode.Open, FileAccess.Read)
            Using i = Image.FromStream(fs)
                ' Copying into a new Bitmap lets the stream close and leaves the file unlocked.
                Return New Bitmap(i)
            End Using
        End Using
    End Function

    Public Sub cargarImagenes()
        lstImagenes.Items.Clear()
        ImageList1.Images.Clear()
        ' A folder that has been removed or is unreachable just leaves the list empty.
        If String.IsNullOrEmpty(carpeta) OrElse Not Directory.Exists(carpeta) Then Exit Sub
        For Each n In numeros()
            Try
                ' The thumbnail key and the item's ImageKey are both the image number. Later,
                ' archivo(item.ImageKey) rebuilds the file path from it.
                ImageList1.Images.Add(n.ToString, leer(archivo(n.ToString)))
            Catch ex As System.Exception
                ' A file that is not a readable image is listed without its thumbnail.
            End Try
            lstImagenes.Items.Add(New ListViewItem(n.ToString, n.ToString))
        Next
    End Sub

    Private Sub btnAgregar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAgregar.Click
        Using dlg As New OpenFileDialog
            dlg.Title = Application.ProductName
            dlg.Filter = "Imágenes jpg (*.jpg)|*.jpg"
            dlg.Multiselect = True
            dlg.RestoreDirectory = True
            If dlg.ShowDialog <> DialogResult.OK Then Exit Sub
            For Each origen In dlg.FileNames
                ' Each file searches again from 1, so gaps are filled first. With 1, 2 and 4
                ' present, two new files become 3 and then 5.
                Dim n = 1
                While File.Exists(archivo(n.ToString))
                    n += 1
                End While
                File.Copy(origen, archivo(n.ToString), True)
            Next
        End Using
        cargarImagenes()
        RaiseEvent Actualizado(m.id)
    End Sub

    Private Sub btnVer_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnVer.Click
        For Each item As ListViewItem In lstImagenes.SelectedItems
            Dim ruta = archivo(item.ImageKey)
            If File.Exists(ruta) Then
                ' This opens the file with the program the shell associates with .jpg.
                Process.Start(ruta)
            Else
                MessageBox.Show(String.Format("No se pudo abrir la imagen {0}", ruta), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        Next
    End Sub

    Private Sub btnEliminar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnEliminar.Click
        If lstImagenes.SelectedItems.Count = 0 Then Exit Sub
        If DialogResult.No = MessageBox.Show("¿Desea eliminar las imágenes seleccionadas?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then Exit Sub

        For Each item As ListViewItem In lstImagenes.SelectedItems
            Dim ruta = archivo(item.ImageKey)
            ' A file already gone is skipped without error.
            If File.Exists(ruta) Then File.Delete(ruta)
            ' The original kept by "Añadir texto" goes with its image.
            Dim original = Path.Combine(AgregarTextoImagen.carpetaOriginales, Path.GetFileName(ruta))
            If File.Exists(original) Then File.Delete(original)
        Next
        ' Renumbering happens before reloading so the list shows 1 to n. For example, deleting 2
        ' of 1, 2, 3 turns 3 into 2.
        renumerar()
        cargarImagenes()
        RaiseEvent Actualizado(m.id)
    End Sub

    ''' <summary>
    ''' Gives the remaining images the numbers 1 to n in their order, in two passes so that no new
    ''' name clashes with a file not yet renamed; their originals follow them.
    ''' </summary>
    Private Sub renumerar()
        Dim lista = numeros()
        Dim originales = AgregarTextoImagen.carpetaOriginales
        For Each n In lista
            ' In the first pass, 2 and 3 become _2 and _3. In the second pass they become 1 and 2.
            File.Move(archivo(n.ToString), archivo("_" & n))
            Dim o = Path.Combine(originales, Path.GetFileName(archivo(n.ToString)))
            If File.Exists(o) Then File.Move(o, Path.Combine(originales, Path.GetFileName(archivo("_" & n))))
        Next
        For i = 0 To lista.Count - 1
            File.Move(archivo("_" & lista(i)), archivo((i + 1).ToString))
            Dim o = Path.Combine(originales, Path.GetFileName(archivo("_" & lista(i))))
            If File.Exists(o) Then File.Move(o, Path.Combine(originales, Path.GetFileName(archivo((i + 1).ToString))))
        Next
    End Sub

    Private Sub lstImagenes_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles lstImagenes.DoubleClick
        ' A double click behaves like the Ver button on the selected items.
        btnVer_Click(sender, e)
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCerrar.Click
        Close()
    End Sub

    ''' <summary>
    ''' This lets the parent close this child form through IFormHijo.
    ''' </summary>
    Public Sub cerrar() Implements IFormHijo.cerrar
        Close()
    End Sub
End Class
End Namespace
