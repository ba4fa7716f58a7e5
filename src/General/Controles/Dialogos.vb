Imports System.Windows.Forms
Namespace General.Controles
Public Module Dialogos
	''' <summary>
	''' Only existing folders can be picked, since the new-folder button is hidden. Returns an empty
	''' string on cancel.
	''' </summary>
	Public Function get_folder() As String
		Dim d As FolderBrowserDialog = New FolderBrowserDialog
		d.ShowNewFolderButton = False
		d.Description = "Por favor seleccione una carpeta..."

		If d.ShowDialog = Windows.Forms.DialogResult.OK Then
			Return d.SelectedPath
		Else
			Return String.Empty
		End If
	End Function
	''' <summary>
  ''' Abre el cuadro de diálogo de <see>SaveFileDialog</see> con el filtro de archivos de Excel o separados por comas y verifica si ya existe
  ''' un archivo con el mismo nombre para borrarlo
  ''' </summary>
  ''' <param name="titulo">El título del cuadro de diálogo</param>
  ''' <returns>Solo si el usuario presione OK, retorna la ruta del archivo, una cadena vacía si no</returns>
  Public Function xlsx_o_csv(ByVal titulo As String, Optional ByVal nombreArchivo As String = "") As String
    Dim d As SaveFileDialog = New SaveFileDialog
    d.Title = titulo
    d.Filter = "Archivos de Excel (*.xlsx)|*.xlsx|Archivos Separados por Comas (*.csv)|*.csv"
    d.FilterIndex = 1
    d.AddExtension = True
		d.FileName = nombreArchivo

		If d.ShowDialog = Windows.Forms.DialogResult.OK Then
			Dim ruta As String = d.FileName

      ' Any existing file is deleted as soon as the user confirms, before the caller writes
      ' anything. If the caller then fails, the old file is already gone. The dialog's default
      ' overwrite prompt has already asked the user.
      If Dir(ruta).Length > 0 Then
        Kill(ruta)
      End If

      Return ruta
    Else
      Return String.Empty
    End If
  End Function
	''' <summary>
  ''' Abre el cuadro de diálogo de <see>SaveFileDialog</see> con el filtro "Archivos de Excel (*.xls)" y verifica si ya existe
  ''' un archivo con el mismo nombre para borrarlo
  ''' </summary>
  ''' <param name="titulo">El título del cuadro de diálogo</param>
  ''' <returns>Solo si el usuario presione OK, retorna la ruta del archivo, una cadena vacía si no</returns>
  Public Function xls(ByVal titulo As String, Optional ByVal nombreArchivo As String = "") As String
    Dim d As SaveFileDialog = New SaveFileDialog
    d.DefaultExt = "xls"
    d.Title = titulo
    d.Filter = "Archivos de Excel (*.xls)|*.xls"
		d.FileName = nombreArchivo

		' Same pattern as the other save dialogs: an existing file at the chosen path is deleted
		' here, and cancel returns an empty string.
		If d.ShowDialog = Windows.Forms.DialogResult.OK Then
			Dim ruta As String = d.FileName

      If Dir(ruta).Length > 0 Then
        Kill(ruta)
      End If

      Return ruta
    Else
      Return String.Empty
    End If
  End Function
  ''' <summary>
  ''' Abre el cuadro de diálogo de <see>SaveFileDialog</see> con el filtro "Archivos separados por comas" y verifica si ya existe
  ''' un archivo con el mismo nombre para borrarlo
  ''' </summary>
  ''' <param name="titulo">El título del cuadro de diálogo</param>
  ''' <returns>Solo si el usuario presione OK, retorna la ruta del archivo, una cadena vacía si no</returns>
  Public Function get_csv(ByVal titulo As String) As String
		Dim d As SaveFileDialog = New SaveFileDialog
    d.DefaultExt = "csv"
    d.Title = titulo
    d.Filter = "Archivos CSV (*.csv)|*.csv"


    If d.ShowDialog = Windows.Forms.DialogResult.OK Then
      Dim ruta As String = d.FileName

      If Dir(ruta).Length > 0 Then
        Kill(ruta)
      End If

      Return ruta
    Else
      Return String.Empty
    End If
	End Function
	Public Function get_xlsx(ByVal titulo As String) As String
    Dim d As SaveFileDialog = New SaveFileDialog
    d.DefaultExt = "xlsx"
    d.Title = titulo
    d.Filter = "Archivos Excel 2007-365 (*.xlsx)|*.xlsx"


    If d.ShowDialog = Windows.Forms.DialogResult.OK Then
      Dim ruta As String = d.FileName

      If Dir(ruta).Length > 0 Then
        Kill(ruta)
      End If

      Return ruta
    Else
      Return String.Empty
    End If
  End Function
	Public Function get_xls(ByVal titulo As String) As String
    Dim d As SaveFileDialog = New SaveFileDialog
    d.DefaultExt = "xls"
    d.Title = titulo
    d.Filter = "Archivos Excel 97-2003 (*.xls)|*.xls"


    If d.ShowDialog = Windows.Forms.DialogResult.OK Then
      Dim ruta As String = d.FileName

      If Dir(ruta).Length > 0 Then
        Kill(ruta)
      End If

      Return ruta
    Else
      Return String.Empty
    End If
  End Function
	''' <summary>
  ''' Abre el cuadro de diálogo de <see>SaveFileDialog</see> con el filtro "Archivos de Texto" y verifica si ya existe
  ''' un archivo con el mismo nombre para borrarlo
  ''' </summary>
  ''' <param name="titulo">El título del cuadro de diálogo</param>
  ''' <returns>Solo si el usuario presione OK, retorna la ruta del archivo, una cadena vacía si no</returns>
  Public Function get_texto(ByVal titulo As String) As String
    Dim d As SaveFileDialog = New SaveFileDialog
    d.DefaultExt = "txt"
    d.Title = titulo
    d.Filter = "Archivos de Texto (*.txt)|*.txt"


		If d.ShowDialog = Windows.Forms.DialogResult.OK Then
			Dim ruta As String = d.FileName

      If Dir(ruta).Length > 0 Then
        Kill(ruta)
      End If

      Return ruta
    Else
      Return String.Empty
    End If
  End Function
	Public Function get_exportar(ByVal titulo As String) As String
		Dim d As SaveFileDialog = New SaveFileDialog
		d.DefaultExt = "q3"
		d.Title = titulo
		d.Filter = "Archivos de Exportación (*.q3)|*.q3"

		If d.ShowDialog = DialogResult.OK Then
			Dim ruta As String = d.FileName

			If Dir(ruta).Length > 0 Then
				Kill(ruta)
			End If

			Return ruta
		Else
			Return String.Empty
		End If

	End Function
	''' <summary>
	''' The open dialogs only return a path. Nothing is deleted, and cancel returns an empty string.
	''' </summary>
	Public Function openxls(ByVal Titulo As String) As String
		Dim o As OpenFileDialog = New OpenFileDialog
		o.DefaultExt = "xls"
		o.Title = Titulo
		o.Filter = "Archivos de Excel 97-2003 (*.xls)|*.xls"

		If o.ShowDialog = DialogResult.OK Then
			openxls = o.FileName
		Else
			openxls = String.Empty
		End If
	End Function
	Public Function openxlsx(ByVal Titulo As String) As String
		Dim o As OpenFileDialog = New OpenFileDialog
		o.DefaultExt = "xlsx"
		o.Title = Titulo
		o.Filter = "Archivos de Excel 2007-365 (*.xlsx)|*.xlsx"

		If o.ShowDialog = DialogResult.OK Then
			openxlsx = o.FileName
		Else
			openxlsx = String.Empty
		End If
	End Function
	Public Function opencsv(ByVal Titulo As String) As String
		Dim o As OpenFileDialog = New OpenFileDialog
		o.DefaultExt = "csv"
		o.Title = Titulo
		o.Filter = "Archivos de texto delimitado (*.csv)|*.csv"

		If o.ShowDialog = DialogResult.OK Then
			opencsv = o.FileName
		Else
			opencsv = String.Empty
		End If
	End Function
	Public Function open_exportar(ByVal Titulo As String) As String
		Dim o As OpenFileDialog = New OpenFileDialog
		o.DefaultExt = "q3"
		o.Title = Titulo
		o.Filter = "Archivos de Exportación (*.q3)|*.q3"

		If o.ShowDialog = DialogResult.OK Then
			open_exportar = o.FileName
		Else
			open_exportar = String.Empty
		End If
	End Function
End Module
End Namespace
