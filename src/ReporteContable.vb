' Maps a row of conta.reportes, a user-defined accounting report with its layout options and text
' format, using the same padmin pattern as the other mapped classes. New reports start with two
' columns and every flag off; existing ones are loaded by id. Shared helpers list every report
' except the one whose id is EERR, return the built-in format resource, and fill the placeholders
' of a certification text from the current company's data.
Imports DORSANIA.Dal
Imports Npgsql

Public Class ReporteContable
    Dim padmin As Pg.PropAdmin
    ''' <summary>
    ''' One connection per instance, opened and closed inside each method, so an instance holds no
    ''' open connection between calls.
    ''' </summary>
    Dim c As New NpgsqlConnection(Pg.ConnString.ConString)
    Private _cantidad_columnas As Integer
    <Prop("cantidad_columnas", "integer", False, False, "")>
    Public Property cantidad_columnas As Integer
        Get
            Return _cantidad_columnas
        End Get
        Set(value As Integer)
            padmin("cantidad_columnas") = value
            _cantidad_columnas = value
        End Set
    End Property
    Private _descripcion As String
    <Prop("descripcion", "text", False, False, "")>
    Public Property descripcion As String
        Get
            Return _descripcion
        End Get
        Set(value As String)
            padmin("descripcion") = value
            _descripcion = value
        End Set
    End Property
    Private _fiscal As Boolean
    <Prop("fiscal", "boolean", False, False, "")>
    Public Property fiscal As Boolean
        Get
            Return _fiscal
        End Get
        Set(value As Boolean)
            padmin("fiscal") = value
            _fiscal = value
        End Set
    End Property
    Private _formato As String
    <Prop("formato", "text", False, False, "")>
    Public Property formato As String
        Get
            Return _formato
        End Get
        Set(value As String)
            padmin("formato") = value
            _formato = value
        End Set
    End Property
    Private _formato_original As String
    <Prop("formato_original", "text", False, False, "")>
    Public Property formato_original As String
        Get
            Return _formato_original
        End Get
        Set(value As String)
            padmin("formato_original") = value
            _formato_original = value
        End Set
    End Property
    Private _id As Integer
    <Prop("id", "integer", True, True, "conta.reportes_id_seq")>
    Public Property id As Integer
        Get
            Return _id
        End Get
        Set(value As Integer)
            padmin("id") = value
            _id = value
        End Set
    End Property
    Private _mostrar_firma_contador As Boolean
    <Prop("mostrar_firma_contador", "boolean", False, False, "")>
    Public Property mostrar_firma_contador As Boolean
        Get
            Return _mostrar_firma_contador
        End Get
        Set(value As Boolean)
            padmin("mostrar_firma_contador") = value
            _mostrar_firma_contador = value
        End Set
    End Property
    Private _nombre As String
    <Prop("nombre", "text", False, False, "")>
    Public Property nombre As String
        Get
            Return _nombre
        End Get
        Set(value As String)
            padmin("nombre") = value
            _nombre = value
        End Set
    End Property
    Private _totales_al_inicio As Boolean
    <Prop("totales_al_inicio", "boolean", False, False, "")>
    Public Property totales_al_inicio As Boolean
        Get
            Return _totales_al_inicio
        End Get
        Set(value As Boolean)
            padmin("totales_al_inicio") = value
            _totales_al_inicio = value
        End Set
    End Property
    Public Sub insert()
        Try
            c.Open()
            padmin.insert(c, True)
            id = Convert.ToInt32(padmin("id"))

        Finally
            c.Close()
        End Try
    End Sub
    Public Sub update()
        If padmin.dirty Then

            Try
                c.Open()
                padmin.update(c)

            Finally
                c.Close()
            End Try

        End If
    End Sub
    Public Sub delete()
        Try
            c.Open()
            padmin.delete(c)

        Finally
            c.Close()
        End Try

    End Sub
    Public Shared Function lista() As DataTable
        ' Excludes the row with id EERR (-1); the listed name comes from the database function
        ' descripcion_transaccion over nombre and descripcion, and rows sort by that result.
        Return Pg.Query.tabla(String.Format("SELECT id, descripcion_transaccion(nombre, descripcion) AS nombre from conta.reportes WHERE id <> {0} ORDER BY nombre", EERR), "tabla")
    End Function
    Public Const EERR        As Integer = -1
    Public Const EERR_RPT    As Integer = 140
    Public Shared Function formatoOriginal() As String
        Return My.Resources.reporte_contable_personalizado
    End Function
    Public Shared Function actualizarTextoCertificacionContable(ByVal texto As String, ByVal nombreReporte As String, ByVal fecha_al As Date) As String
        ' A Nothing text yields an empty string rather than an exception, so callers can pass an
        ' unset field directly.
        If IsNothing(texto) Then
            Return ""
        Else
            ' Each placeholder is replaced wherever it occurs, case-sensitively, and placeholders
            ' absent from the text are ignored. Dates print as a two-digit day, the word de, the
            ' full month name in the current culture, de again, and a four-digit year;
            ' {fecha_impresion} takes its date from Pg.Servidor.fecha(). Replacements run in
            ' sequence, so a substituted value that itself contains a later placeholder such as
            ' {nombre_reporte} is expanded too.
            Return texto.Replace("{nit_contador}", Sesion.empresa.contador_nit).Replace("{nombre_contador}", Sesion.empresa.contador_nombre).Replace("{razon_empresa}", Sesion.empresa.razon).Replace("{nombre_empresa}", Sesion.empresa.nombre).Replace("{fecha_al}", fecha_al.ToString("dd ""de"" MMMM ""de"" yyyy")).Replace("{fecha_impresion}", Pg.Servidor.fecha().ToString("dd ""de"" MMMM ""de"" yyyy")).Replace("{nombre_reporte}", nombreReporte)
        End If
    End Function
    Public Const INICIAL        As Integer = 1000

    Public Sub New(Optional id As Integer = Integer.MinValue)

        padmin = New Pg.PropAdmin(Me, "reportes", "conta")

        If id <> Integer.MinValue Then

            Try
                c.Open()
                Me.id = id
                ' Loads by the id just set; each column is then copied through its setter, which
                ' writes padmin again, so reset_modificado must stay last.
                padmin.cargar(c)
                Me.cantidad_columnas = Convert.ToInt32(padmin("cantidad_columnas"))
                Me.descripcion = Convert.ToString(padmin("descripcion"))
                Me.fiscal = Convert.ToBoolean(padmin("fiscal"))
                Me.formato = Convert.ToString(padmin("formato"))
                Me.formato_original = Convert.ToString(padmin("formato_original"))
                Me.id = Convert.ToInt32(padmin("id"))
                Me.mostrar_firma_contador = Convert.ToBoolean(padmin("mostrar_firma_contador"))
                Me.nombre = Convert.ToString(padmin("nombre"))
                Me.totales_al_inicio = Convert.ToBoolean(padmin("totales_al_inicio"))
                padmin.reset_modificado()

            Finally
                c.Close()
            End Try
        Else
            ' Defaults for a new report go through the setters, so they are already in padmin when
            ' insert runs.
            cantidad_columnas = 2
            totales_al_inicio = False
            fiscal = False
            mostrar_firma_contador = False
        End If
    End Sub
End Class
