' Loads the first sheet of a binary Excel workbook into memory and exposes its rows and columns. A
' list of ColumnaXls links each target field name to a sheet column index (-1 for none) and to a
' default value. That list is read from, or written to, an XML file in the user's application data
' folder. valor, vacia and valorFecha read one mapped cell from a row, and validar checks the
' mapping. importar and importarLineas then save objects built by the caller inside one
' transaction, tracking a sheet row number so errors can name the failing row.
Imports System.IO
Imports System.Xml
Imports System.Xml.Serialization
Imports Excel
Imports Npgsql

' Esta clase importa los datos de un archivo Excel a ciertas tablas PsqlDataRow
''' <summary>
''' Reads the first sheet of a legacy .xls workbook and maps its columns onto target fields
''' through a list of ColumnaXls, saved to a per-user file.
''' </summary>
Public Class ImportarXls


	''' <summary>
	''' Holds the whole workbook; only Tables(0) is ever read.
	''' </summary>
	Dim datos As DataSet
	''' <summary>
	''' Path of the saved mapping file, not of the workbook.
	''' </summary>
	Dim filePath As String
	Public filas As DataRowCollection
	Public columnas As DataColumnCollection
	Public titulosPrimeraFila As Boolean
	''' <summary>
	''' Must hold a list before validar, getColumna, valor, vacia, valorFecha or setValorDefault
	''' run, since they all iterate it.
	''' </summary>
	Public mapeoColumnas As List(Of ColumnaXls) = Nothing

       Public Sub New(ByVal archivo As String,
                      ByVal titulosPrimeraFila As Boolean,
                      ByVal mapeoColumnas As List(Of ColumnaXls),
                      ByVal filePath As String)

           ' The mapping file is named after the title, the major and minor version and the
           ' filePath key; for example, title App, version 2.5 and key clientes give
           ' App-2.5-importar-excel-clientes.config. A new major or minor version therefore starts
           ' without a saved mapping.
           Dim carpeta = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData),
                                   Application.ProductName)
           Dim versionApp As Version = New Version(Application.ProductVersion)
           Me.filePath = Path.Combine(carpeta, String.Format("{0}-{1}.{2}-importar-excel-{3}.config",
                                     My.Application.Info.Title, versionApp.Major, versionApp.Minor, filePath))
		Dim stream As FileStream

		' abrir el archivo
		Try
			' FileNotFoundException derives from IOException, so a missing workbook is also
			' reported as ImportarXlsException.
			stream = File.Open(archivo, FileMode.Open, FileAccess.Read)
		Catch ex As IOException
			Throw New ImportarXlsException("No se pudo abrir el archivo." & vbCrLf & ex.Message)
		End Try

		Me.titulosPrimeraFila = titulosPrimeraFila
		' delegar
		Try
			Dim excelReader As ExcelBinaryReader = DirectCast(ExcelReaderFactory.CreateBinaryReader(stream), ExcelBinaryReader)
			' With titles on, the first row becomes the column names and is not counted in filas.
			excelReader.IsFirstRowAsColumnNames = Me.titulosPrimeraFila
			datos = excelReader.AsDataSet()
			excelReader.Close()
		Finally
			stream.Close()
		End Try
		filas = datos.Tables(0).Rows
		columnas = datos.Tables(0).Columns
		Me.mapeoColumnas = mapeoColumnas
	End Sub

	Public Function nombresColumnas() As List(Of DictionaryEntry)
		Dim resultado As New List(Of DictionaryEntry)
		' The leading "< ninguna >" entry carries -1, the same Index value the other methods treat
		' as an unmapped column.
		resultado.Add(New DictionaryEntry("< ninguna >", -1))
		Dim i As Integer = 0
		Dim alfabeto As String = "ABCDEFGHIJKLMNOPQRSTUVWXYZ"
		While i < columnas.Count
			Dim col As DataColumn = columnas.Item(i)
			If titulosPrimeraFila Then
				' escribir nombres de columnas
				resultado.Add(New DictionaryEntry(col.ColumnName, i))
			Else
				' escribir letras de columnas
				Dim letras As String = ""
				Dim n As Integer = i
				' Builds letters in bijective base 26: i=25 gives Z; i=26 gives A, then n=0 adds
				' another A, so AA; i=27 gives AB.
				Do
					letras = alfabeto.Substring(n Mod 26, 1) & letras
					n = n \ 26 - 1
				Loop While n >= 0
				resultado.Add(New DictionaryEntry("Columna " & letras, i))
			End If
			i += 1
		End While
		Return resultado
	End Function

	Public Function detectado() As String
		' Uses singular forms only for exactly one; otherwise it formats the count with
		' current-culture group separators, for example "1,500 filas, 3 columnas".
		Dim filas As String = "1 fila"
		Dim columnas As String = "1 columna"
		If Me.filas.Count <> 1 Then
			filas = String.Format("{0} filas", Me.filas.Count.ToString("###,###,##0;-###,###,##0"))
		End If
		If Me.columnas.Count <> 1 Then
			columnas = String.Format("{0} columnas", Me.columnas.Count.ToString("###,###,##0;-###,###,##0"))
		End If
		Return filas & ", " & columnas
	End Function

	Public Function getColumna(ByVal columna As String) As ColumnaXls
		' Linear search by Nombre; the first match wins, and no match throws.
		For Each col As ColumnaXls In mapeoColumnas
			If col.Nombre = columna Then
				Return col
			End If
		Next
		Throw New ImportarXlsException(String.Format("No existe la columna {0}", columna))
	End Function

	Public Function valor(ByVal columna As String, ByVal fila As System.Data.DataRow) As Object
		' obtener el mapeo
		Dim moc As ColumnaXls = getColumna(columna)

		Dim resultado As Object = Nothing

		' si no se escogió esta columna origen, retornar el valor default. Si hay celda con valor vacia tambien aplicar default
		If moc.Index > -1 Then
			resultado = fila(moc.Index)
		End If

		If resultado Is Nothing Or
		  IsDBNull(resultado) Or
		  String.IsNullOrEmpty(Utilidades.nz_string(resultado).Trim) Then
			resultado = getColumna(columna).ValorDefault
		End If

		Return resultado
	End Function

	''' <summary>
	''' Unlike valor, this ignores the default and treats whitespace text as not empty; only an
	''' unmapped column, Nothing or DBNull count as empty.
	''' </summary>
	Public Function vacia(ByVal columna As String, ByVal fila As System.Data.DataRow) As Boolean
		Dim moc As ColumnaXls = getColumna(columna)
		If moc.Index = -1 Then
			Return True
		End If
		If IsNothing(fila(moc.Index)) Or IsDBNull(fila(moc.Index)) Then
			Return True
		End If
		Return False
	End Function

	Public Function valorFecha(ByVal columna As String, ByVal fila As System.Data.DataRow, index As Integer) As DateTime
		Dim moc As ColumnaXls = getColumna(columna)
		' This is what FromOADate returns for 0, so a cell that converts to 0 is taken as having
		' no date.
		Dim fechaInvalida As DateTime = New DateTime(1899, 12, 30)
		If moc.Index = -1 Then
			' An unmapped column returns the default converted with CDate, without the
			' invalid-date check below.
			Return CDate(getColumna(columna).ValorDefault)
		Else
			Dim d As DateTime = DateTime.FromOADate(Utilidades.nz_dbl(fila(moc.Index)))
			If d = fechaInvalida Then
				d = Utilidades.nz_date(moc.ValorDefault)
			End If
			' A mapped cell still at the base date after applying the default, or at MinValue,
			' throws, using the row number the caller passed.
			If d = fechaInvalida Or d = DateTime.MinValue Then
				Throw New ImportarXlsException("Fecha inválida en la fila: " + index.ToString("###,###,##0;-###,###,##0"))
			End If
			Return d
		End If
	End Function

	Public Sub setValorDefault(ByVal columna As String, ByVal valor As Object)
		For Each moc As ColumnaXls In mapeoColumnas
			If moc.Nombre = columna Then
				' Updates only the first entry with that name.
				moc.ValorDefault = valor
				Exit Sub
			End If
		Next
		Throw New ImportarXlsException(String.Format("No existe la columna {0}", columna))
	End Sub

	''' <summary>
	''' Treats these as empty: Nothing, the default Date, an empty string and Integer.MinValue; any
	''' other type, including a numeric 0, counts as set.
	''' </summary>
	Private Function testEmpty(ByVal valor As Object) As Boolean
		If IsNothing(valor) Then
			Return True
		ElseIf valor.GetType = GetType(Date) Then
			Return CDate(valor) = Nothing
		ElseIf valor.GetType = GetType(String) Then
			Return String.IsNullOrEmpty(CStr(valor))
		ElseIf valor.GetType = GetType(Integer) Then
			Return CInt(valor) = Integer.MinValue
		Else
			Return False
		End If
	End Function

	Public Sub validar()
		If filas.Count = 0 Then
			Throw New ImportarXlsException("No hay filas para importar.")
		End If
		' validar que todas las columnas requeridas tengan valores
		For Each col As ColumnaXls In mapeoColumnas
			If col.Requerida Then
				' A required field passes if it has either a mapped column or a non-empty default.
				If testEmpty(col.ValorDefault) And col.Index = -1 Then
					Throw New ImportarXlsException(String.Format("Debe elegir una columna de origen o especificar un valor para la columna {0}", col.Nombre))
				End If
			End If
		Next
	End Sub

	Public Sub cargarMapeo(ByVal sesion As List(Of ColumnaXls))
		' Priority: a list from the session, then the saved file, then the mapping passed to the
		' constructor when no file exists.
		If Not IsNothing(sesion) Then
			' cargar desde la sesión antes que nada
			mapeoColumnas = sesion
		Else
			Dim stream As FileStream
			Try
				stream = File.OpenRead(Me.filePath)
			Catch ex As FileNotFoundException
				' no hay ningún archivo asociado a este origen todavía. Usar el por omisión
				Exit Sub
			End Try

			Dim mapeo As New XmlSerializer(GetType(List(Of ColumnaXls)))
			Try
				mapeoColumnas = DirectCast(mapeo.Deserialize(stream), List(Of ColumnaXls))
			Catch ex As InvalidOperationException
				' Malformed XML is rethrown after Finally closes the stream.
				Throw
			Finally
				stream.Close()
			End Try
		End If
	End Sub

	Public Sub guardarMapeo(ByVal sesion As List(Of ColumnaXls))

           ' Guardar siempre en el archivo
           sesion = mapeoColumnas
           ' Creates the folder on first save; FileMode.Create then overwrites any earlier
           ' mapping.
           Directory.CreateDirectory(Path.GetDirectoryName(filePath))
           Dim stream As New FileStream(filePath, FileMode.Create)
		Dim serializer As New XmlSerializer(GetType(List(Of ColumnaXls)))
		Dim writer As New XmlTextWriter(stream, System.Text.Encoding.UTF8)
		writer.Formatting = Formatting.Indented
		Try
			serializer.Serialize(writer, mapeoColumnas)
		Catch ex As IOException
			' Only IOException is shown to the user; other errors propagate after the writer is
			' closed.
			MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
			Exit Sub
		Finally
			writer.Close() ' Cierra el archivo
		End Try
	End Sub

	' Importar contacto o sus hijos
	Public Sub importarLineas(ByVal importables As List(Of IHijoImportableXls))

		'validar antes de comenzar
		validar()

		' Saves the caller's objects in list order, all in one transaction on conn.
		Dim conn As New NpgsqlConnection(Dal.Pg.ConnString.ConString)
		Dim tr As NpgsqlTransaction = Nothing
		' Starts at the sheet row of the first data row: 1, or 2 when the first row holds titles.
		' It advances after each save, so the reported row is correct only when the objects follow
		' sheet order, one per row.
		Dim index = 1
		If Me.titulosPrimeraFila Then
			index = 2
		End If
		Try
			conn.Open()
			tr = conn.BeginTransaction()

			' Importables
			For Each imp As IHijoImportableXls In importables
				imp.guardar(conn)
				index += 1
			Next
               tr.Commit()

           Catch ex As MesCerradoException
               MessageBox.Show("Error en la fila: " + index.ToString("###,###,##0;-###,###,##0") & vbCrLf & ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
               If tr IsNot Nothing Then tr.Rollback()
           Catch ex As Dal.LlaveDuplicadaException
               MessageBox.Show("Error en la fila: " + index.ToString("###,###,##0;-###,###,##0") & vbCrLf & ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
               If tr IsNot Nothing Then tr.Rollback()
           Catch ex As Exception
               MessageBox.Show("Error en la fila: " + index.ToString("###,###,##0;-###,###,##0") & vbCrLf & ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
               If tr IsNot Nothing Then tr.Rollback()
           Finally
               If tr IsNot Nothing Then tr.Dispose()
			conn.Close()
		End Try
	End Sub


	''' <summary>
	''' Save order: categories first; then, for each master, its contact reference, the master
	''' itself and its children, all in one transaction.
	''' </summary>
	Public Sub importar(ByVal importables As List(Of IImportableXls), Optional ByVal categorias As List(Of ICategoriaImportableXls) = Nothing, Optional ByVal ignorarDuplicados As Boolean = False)

		'validar antes de comenzar
		validar()

		Dim conn As New NpgsqlConnection(Dal.Pg.ConnString.ConString)
		Dim tr As NpgsqlTransaction = Nothing
		Dim index = 1
		If Me.titulosPrimeraFila Then
			index = 2
		End If
		Try
			conn.Open()
			tr = conn.BeginTransaction()

			' categorias
			If Not IsNothing(categorias) Then
				For Each cat As ICategoriaImportableXls In categorias
					cat.guardar(conn)
				Next
			End If

			' maestros
			For Each imp As IImportableXls In importables
				If imp.crearReferenciaContacto Then
					imp.referenciaContacto.guardar(conn)
					' The reference is saved first so its new id can be copied onto the master
					' before the master is saved.
					imp.idReferenciaContacto = imp.referenciaContacto.id
				End If
				imp.guardar(conn, False)
				If Not IsNothing(imp.hijos) Then
					For Each hijo As IHijoImportableXls In imp.hijos
						' imp.id is read after imp.guardar, so the children get the id of the
						' master just saved.
						hijo.idRelacion = imp.id
						hijo.guardar(conn)
					Next
				End If
				index += 1
			Next
			tr.Commit()

           Catch ex As MesCerradoException
               ' Unlike importarLineas, failures are rethrown with the row number; the uncommitted
               ' transaction is disposed in Finally.
               Throw New ImportarXlsException("Error en la fila: " + index.ToString("###,###,##0;-###,###,##0") & vbCrLf & ex.Message)
		Catch ex As Dal.LlaveDuplicadaException
			Throw New ImportarXlsException("Error en la fila: " + index.ToString("###,###,##0;-###,###,##0") & vbCrLf & ex.Message)
		Catch ex As Exception
			Throw New ImportarXlsException("Error en la fila: " + index.ToString("###,###,##0;-###,###,##0") & vbCrLf & ex.Message)
		Finally
               If tr IsNot Nothing Then tr.Dispose()
			conn.Close()
		End Try
	End Sub


End Class
