Namespace Gui
''' <summary>
''' Writes the code, name and price of each product onto its images in the documents folder. The
''' image as it was before is kept under the same name in the originales subfolder, so the text is
''' always written on the original, and "Quitar texto" can copy it back.
''' </summary>
Public Class AgregarTextoImagen

    Public Event Actualizado()
    Private productos As List(Of Producto)
    Private carpeta As String

    ''' <summary>
    ''' Where the images are kept as they were before any text was written on them.
    ''' </summary>
    Public Shared ReadOnly Property carpetaOriginales As String
        Get
            Return Path.Combine(Sesion.parametros.carpeta_imagenes_documentos, "originales")
        End Get
    End Property

    Public Sub New(ByVal productos As List(Of Producto))
        InitializeComponent()

        Me.productos = productos
        Me.Icon = My.Resources.catalogo
        Me.Text = String.Format("Añadir texto a las imágenes de {0} productos", productos.Count)
        carpeta = Sesion.parametros.carpeta_imagenes_documentos
        If String.IsNullOrEmpty(carpeta) Then
            MessageBox.Show("Para asignar imágenes debe configurar la carpeta para documentos en los Parámetros Generales.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Me.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' The lines written on the image of a product, in the order of the checked boxes.
    ''' </summary>
    Public Function texto(ByVal p As Producto) As String
        Dim lineas As New List(Of String)
        If chkCodigo.Checked Then lineas.Add(p.codigo)
        If chkNombre.Checked Then lineas.Add(p.nombre)
        If chkPrecio.Checked Then lineas.Add(p.precio.ToString(Constantes.FMoneda))
        Return String.Join(vbCrLf, lineas)
    End Function

    ''' <summary>
    ''' Writes the text of each product on all its images and returns how many images it wrote.
    ''' </summary>
    Public Function aplicar() As Integer
        Dim cuenta = 0
        Directory.CreateDirectory(carpetaOriginales)
        For Each p In productos
            Dim t = texto(p)
            For Each imagen In Directory.GetFiles(carpeta, String.Format("{0}-{1}-*.jpg", p.tabla, p.id))
                Dim original = Path.Combine(carpetaOriginales, Path.GetFileName(imagen))
                If Not File.Exists(original) Then File.Copy(imagen, original)

                Dim bmp As Bitmap
                Using fs As New FileStream(original, FileMode.Open, FileAccess.Read)
                    Using i = Image.FromStream(fs)
                        bmp = New Bitmap(i)
                    End Using
                End Using
                Using bmp
                    Using g = Graphics.FromImage(bmp)
                        Using f As New Font("Arial", Math.Max(8.0F, bmp.Height / 20.0F), FontStyle.Bold, GraphicsUnit.Pixel)
                            Dim medida = g.MeasureString(t, f, bmp.Width)
                            Dim y = If(rbArriba.Checked, 0.0F, bmp.Height - medida.Height)
                            Using fondo As New SolidBrush(Color.FromArgb(160, Color.White))
                                g.FillRectangle(fondo, 0, y, bmp.Width, medida.Height)
                            End Using
                            g.DrawString(t, f, Brushes.Black, New RectangleF(0, y, bmp.Width, medida.Height))
                        End Using
                    End Using
                    bmp.Save(imagen, Imaging.ImageFormat.Jpeg)
                End Using
                cuenta += 1
            Next
        Next
        Return cuenta
    End Function

    Private Sub btnAceptar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAceptar.Click
        If Not (chkCodigo.Checked Or chkNombre.Checked Or chkPrecio.Checked) Then
            MessageBox.Show("Seleccione el texto que desea añadir.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        Me.Cursor = Cursors.WaitCursor
        Dim cuenta = aplicar()
        Me.Cursor = Cursors.Default
        MessageBox.Show(String.Format("Se añadió el texto a {0} imágenes.", cuenta), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        RaiseEvent Actualizado()
        Me.Close()
    End Sub

    Private Sub btnCancelar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancelar.Click
        Me.Close()
    End Sub
End Class
End Namespace
