''' <summary>
''' What the program keeps for the signed-in session: the user's allowed tasks, the parameters row,
''' the active company, the currencies, the choices remembered between windows (ranges, last series,
''' seller and warehouse, Excel mappings) and the helpers the windows share for exporting, images
''' and fixed lists. Gui.MenuInicial's constructor loads it (recargarPermisos, recargarParametros,
''' asignar_empresa_default); EmpresaActual changes the company.
''' </summary>
Public Module Sesion

    Public Enum ImportarExcelTipo
        Ventas
        DetalleVentas
        FacturasEspeciales
        LineasCompras
        LineasConteo
        LineasCotizacion
        LineasPoliza
        LineasReciboConsignacion
        Productos
    End Enum

#Region "Usuario, permisos, parámetros y empresa"
    Private _permitidos As Permiso
    Private _parametros As ParametroGeneral
    Private _empresa As Empresa

    ''' <summary>
    ''' The tasks of the signed-in user, loaded once; recargarPermisos loads them again.
    ''' </summary>
    Public Function permitidos() As Permiso
        If IsNothing(_permitidos) Then recargarPermisos()
        Return _permitidos
    End Function

    Public Sub recargarPermisos()
        _permitidos = New Permiso(True)
    End Sub

    ''' <summary>
    ''' The single parametros row, loaded once; recargarParametros reads it again after a save.
    ''' </summary>
    Public ReadOnly Property parametros As ParametroGeneral
        Get
            If IsNothing(_parametros) Then recargarParametros()
            Return _parametros
        End Get
    End Property

    Public Sub recargarParametros()
        _parametros = New ParametroGeneral()
    End Sub

    ''' <summary>
    ''' The active company: the default one (asignar_empresa_default) until EmpresaActual sets
    ''' another.
    ''' </summary>
    Public Property empresa As Empresa
        Get
            If IsNothing(_empresa) Then asignar_empresa_default()
            Return _empresa
        End Get
        Set(value As Empresa)
            _empresa = value
        End Set
    End Property

    ''' <summary>
    ''' The default company is the first in the configured order.
    ''' </summary>
    Public Sub asignar_empresa_default()
        _empresa = New DORSANIA.Empresa(Utilidades.nz_integer(Dal.Pg.Query.scalar("SELECT id FROM empresas ORDER BY orden, id LIMIT 1")))
    End Sub

    ''' <summary>
    ''' The usuarios row of the signed-in user.
    ''' </summary>
    Public ReadOnly Property usuario As Usuario
        Get
            Return DORSANIA.Usuario.actual()
        End Get
    End Property

    ''' <summary>
    ''' The VAT rate of the parameters, as a fraction (0.12).
    ''' </summary>
    Public ReadOnly Property iva As Decimal
        Get
            Return parametros.tasa_iva
        End Get
    End Property

    ''' <summary>
    ''' True when the parameters name a certifier and its address.
    ''' </summary>
    Public ReadOnly Property certificadorConfigurado As Boolean
        Get
            Return Not String.IsNullOrEmpty(parametros.certificador) AndAlso Not String.IsNullOrEmpty(parametros.fel_url)
        End Get
    End Property

    ''' <summary>
    ''' The sale windows open in this session, so another window can find the one of a sale.
    ''' </summary>
    Public hijosVentas As Gui.Hijos
#End Region

#Region "Monedas"
    Public ReadOnly Property quetzales As Moneda
        Get
            Return Moneda.Quetzales()
        End Get
    End Property

    Public ReadOnly Property dolares As Moneda
        Get
            Return Moneda.Dolares()
        End Get
    End Property

    ''' <summary>
    ''' The currency amounts are written in when no other is given: quetzales.
    ''' </summary>
    Public ReadOnly Property MonedaPrimaria As Moneda
        Get
            Return quetzales
        End Get
    End Property
#End Region

#Region "Elecciones recordadas"
    Public rango_del As Date = New Date(Today.Year, Today.Month, 1)
    Public rango_al As Date = Today
    Public fecha_al As Date = Today
    Public ultimaSerieVenta As Integer
    Public ultimoVendedor As Integer = Vendedor.Ninguno
    Public ultimaBodega As Integer

    Private _importaciones As New Dictionary(Of ImportarExcelTipo, List(Of ColumnaXls))
    ''' <summary>
    ''' The column mapping last used for an Excel import of this kind; Nothing until one is kept,
    ''' and then the import reads its mapping file.
    ''' </summary>
    Public Property ultimaImportacionExcel(tipo As ImportarExcelTipo) As List(Of ColumnaXls)
        Get
            If _importaciones.ContainsKey(tipo) Then Return _importaciones(tipo)
            Return Nothing
        End Get
        Set(value As List(Of ColumnaXls))
            _importaciones(tipo) = value
        End Set
    End Property
#End Region

#Region "Exportar"
    ''' <summary>
    ''' Asks for a file and writes the report's data there: Excel (.xlsx) or comma separated (.csv).
    ''' datos is what the report was given: a DataTable, a DataView or a DataSet (its first table).
    ''' </summary>
    Public Sub exportar_reporte(datos As Object, nombre As String)
        Dim tabla As DataTable
        If TypeOf datos Is DataView Then
            tabla = DirectCast(datos, DataView).ToTable()
        ElseIf TypeOf datos Is DataSet Then
            tabla = DirectCast(datos, DataSet).Tables(0)
        Else
            tabla = DirectCast(datos, DataTable)
        End If
        Dim archivo As String = General.Controles.Dialogos.xlsx_o_csv("Exportar...", nombre)
        If String.IsNullOrEmpty(archivo) Then Exit Sub
        If archivo.EndsWith(".csv", StringComparison.OrdinalIgnoreCase) Then
            Dim texto As New ExportarTexto(archivo, tabla, True, ",")
            texto.exportar()
        Else
            Dim excel As New ExportarExcel(archivo, tabla, True)
            excel.exportarXlsx()
        End If
    End Sub
#End Region

#Region "Imágenes de documentos"
    ''' <summary>
    ''' The image of a document in the documents folder: tabla-id.pdf or tabla-id.jpg, or an empty
    ''' string when there is none.
    ''' </summary>
    Public Function archivoImagen(documento As IConImagen) As String
        Dim carpeta As String = parametros.carpeta_imagenes_documentos
        If String.IsNullOrEmpty(carpeta) Then Return String.Empty
        For Each ext As String In {".pdf", ".jpg"}
            Dim archivo As String = Path.Combine(carpeta, String.Format("{0}-{1}{2}", documento.tabla, documento.id, ext))
            If File.Exists(archivo) Then Return archivo
        Next
        Return String.Empty
    End Function

    ''' <summary>
    ''' Opens the document's image with its program; FileNotFoundException when it has none.
    ''' </summary>
    Public Sub verImagen(documento As IConImagen)
        Dim archivo As String = archivoImagen(documento)
        If String.IsNullOrEmpty(archivo) Then
            Throw New FileNotFoundException("El documento no tiene imagen.", String.Format("{0}-{1}", documento.tabla, documento.id))
        End If
        Process.Start(New ProcessStartInfo With {.FileName = archivo, .UseShellExecute = True})
    End Sub

    ''' <summary>
    ''' Shows the window that picks an image for the document, reusing the open one.
    ''' </summary>
    Public Sub buscarImagen(ByRef f_imagen As Gui.SeleccionarImagen, documento As IConImagen, tipo As Gui.SeleccionarImagen.tipoImagen)
        If Not Utilidades.se_puede_abrir(f_imagen) Then f_imagen = New Gui.SeleccionarImagen(documento, tipo)
        f_imagen.Show()
        f_imagen.Focus()
    End Sub

    ''' <summary>
    ''' The files of the documents folder that match patron, or of its originales subfolder (the
    ''' images as they were before text was added).
    ''' </summary>
    Public Function listarImagenes(patron As String, Optional originales As Boolean = False) As List(Of String)
        Dim carpeta As String = parametros.carpeta_imagenes_documentos
        If originales Then carpeta = Path.Combine(carpeta, "originales")
        If Not Directory.Exists(carpeta) Then Return New List(Of String)
        Return Directory.GetFiles(carpeta, patron).ToList()
    End Function
#End Region

#Region "Textos y listas"
    ''' <summary>
    ''' The caption a label shows.
    ''' </summary>
    Public Function labelText(etiqueta As Label) As String
        Return etiqueta.Text
    End Function

    ''' <summary>
    ''' The layout a document type ships with (formatos.formato_original).
    ''' </summary>
    Public Function formatoOriginal(tipodoc As String) As String
        Using c As New NpgsqlConnection(Dal.Pg.ConnString.ConString)
            Using co As New NpgsqlCommand("SELECT formato_original FROM formatos WHERE tipodoc=@tipodoc", c)
                co.Parameters.AddWithValue("tipodoc", tipodoc)
                c.Open()
                Return Utilidades.nz_string(co.ExecuteScalar())
            End Using
        End Using
    End Function

    ''' <summary>
    ''' The document types a search can be narrowed to, after "&lt; todos &gt;".
    ''' </summary>
    Public ReadOnly Property nombresDocumentos As String()
        Get
            Dim nombres As New List(Of String) From {"< todos >"}
            For Each fila As DataRow In Dal.Pg.Query.tabla("SELECT nombre FROM tipos_busqueda ORDER BY orden", "tabla").Rows
                nombres.Add(Utilidades.nz_string(fila("nombre")))
            Next
            Return nombres.ToArray()
        End Get
    End Property

    ''' <summary>
    ''' The document types of bank transactions: cheque, deposit, debit and credit.
    ''' </summary>
    Public Function lista_tipos_transacciones() As DataTable
        Return Dal.Pg.Query.tabla(String.Format("SELECT id, nombre FROM tipos_documento WHERE id IN ({0},{1},{2},{3}) ORDER BY orden",
                                                CInt(TiposDocumento.Cheque), CInt(TiposDocumento.Deposito), CInt(TiposDocumento.DebitoBanco), CInt(TiposDocumento.CreditoBanco)), "tabla")
    End Function

    ''' <summary>
    ''' The ISR regimes a company can be under (parametros.regimen_isr).
    ''' </summary>
    Public ReadOnly Property regimenesIsr As DataTable
        Get
            Return lista(GetType(Integer), {1, "Sobre las utilidades de actividades lucrativas"},
                         {2, "Opcional simplificado sobre ingresos de actividades lucrativas"})
        End Get
    End Property

    ''' <summary>
    ''' The VAT affiliations of the tax office (parametros.afiliacion_iva).
    ''' </summary>
    Public ReadOnly Property afiliacionesIVA As DataTable
        Get
            Return lista(GetType(String), {Fel.AfiliacionIVA.General, "General"},
                         {Fel.AfiliacionIVA.PequenoContribuyente, "Pequeño contribuyente"})
        End Get
    End Property

    ''' <summary>
    ''' The legal forms of the non-profit companies that issue donation receipts (RDON), as
    ''' empresas.personeria_rdon.
    ''' </summary>
    Public ReadOnly Property personeriasRdon As DataTable
        Get
            Return lista(GetType(String), {"", "(ninguna)"}, {"ASOCIACION", "Asociación"}, {"FUNDACION", "Fundación"},
                         {"ONG", "Organización no gubernamental"}, {"IGLESIA", "Iglesia"})
        End Get
    End Property

    Private Function lista(tipo As Type, ParamArray filas As Object()()) As DataTable
        Dim t As New DataTable("tabla")
        t.Columns.Add("id", tipo)
        t.Columns.Add("nombre", GetType(String))
        For Each fila As Object() In filas
            t.Rows.Add(fila)
        Next
        Return t
    End Function
#End Region

End Module
