Imports System.IO

Namespace Gui
Public Class SeleccionarImagen

	Public Enum tipoImagen
		PDF
		JPG
	End Enum

	Private padre As IConImagen
	Private pathDocs As String
	Private tipo As tipoImagen

	Private archivoSeleccionado As String
	Private nuevoNombre As String

	Public Sub New(padre As IConImagen, tipo As tipoImagen)

		' This call is required by the designer.
		InitializeComponent()

		' Add any initialization after the InitializeComponent() call.
		Me.padre = padre
		Me.Text = "Imagen " + padre.labelText
		labelTexto.Text = "Seleccione una imagen"
		Me.tipo = tipo
		Me.pathDocs = Sesion.parametros.carpeta_imagenes_documentos
		If String.IsNullOrEmpty(pathDocs) Then
			MessageBox.Show("Para asignar imágenes debe configurar la carpeta para documentos en los Parámetros Generales.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
		End If
		Me.Icon = My.Resources.busqueda
	End Sub

	Protected Overrides Sub OnLoad(e As EventArgs)
		MyBase.OnLoad(e)
		If String.IsNullOrEmpty(pathDocs) Then Me.Close()
	End Sub

	Private Sub btnBuscar_Click(sender As Object, e As EventArgs) Handles btnBuscar.Click
		Using archivoBuscado As New OpenFileDialog
		archivoBuscado.Title = Application.ProductName
		archivoBuscado.InitialDirectory = Application.StartupPath

		Dim ext As String
		If tipo = tipoImagen.PDF Then
			archivoBuscado.Filter = "Documentos PDF (*.pdf)|*.pdf"
			ext = ".pdf"
		Else
			archivoBuscado.Filter = "Imágenes jpg (*.jpg)|*.jpg"
			ext = ".jpg"
		End If

		archivoBuscado.RestoreDirectory = True
		If archivoBuscado.ShowDialog = DialogResult.OK Then
			archivoSeleccionado = archivoBuscado.FileName
			txtImagen.Text = archivoSeleccionado
			' The free-name search only runs when the picked source file exists. Otherwise the
			' base name is used unchanged.
			If File.Exists(archivoSeleccionado) Then
				' Example: tabla T and id 7 give "T-7.jpg". If that name is taken in pathDocs, the
				' loop tries "T-7-1.jpg", then "T-7-2.jpg", and so on.
				nuevoNombre = $"{padre.tabla}-{padre.id}{ext}"
				Dim i = 0
				' mientras que el archivo exista en el destino, le agrega el número al final
				While File.Exists(Path.Combine(pathDocs, nuevoNombre))
					i += 1
					nuevoNombre = $"{padre.tabla}-{padre.id}-{i}{ext}"
				End While
			Else
				nuevoNombre = $"{padre.tabla}-{padre.id}{ext}"
			End If
		End If
		End Using

	End Sub
	Public Shadows Event Guardado()
	Public Event Seleccionado(archivo As String)

	Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
		' The name is fixed when browsing, and overwrite is True, so a file created there since
		' then is replaced. With no file chosen nothing is copied: the owner then removes the photo.
		If Not String.IsNullOrEmpty(archivoSeleccionado) Then
			My.Computer.FileSystem.CopyFile(archivoSeleccionado, Path.Combine(pathDocs, nuevoNombre), True)
		End If
		' Listeners receive the source path, not the copied name.
		RaiseEvent Seleccionado(archivoSeleccionado)
		RaiseEvent Guardado()
		Me.Close()
	End Sub

	Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
		Me.Close()
	End Sub
End Class
End Namespace
