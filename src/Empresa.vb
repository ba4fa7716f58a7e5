''' <summary>
''' Holds one row of public.empresas, a wide record of naming, tax, representative and igss_
''' prefixed columns, and also offers shared queries over the whole table. As in the other row
''' classes, every setter stores the value in a Dal.Pg.PropAdmin under the property's name and then
''' in a private field. New loads a row by id through padmin.cargar, and insert, update and delete
''' wrap one padmin call in an open and close of the instance's own connection. The shared functions
''' go through Dal.Pg.Query instead and never touch that connection. The orden column drives both
''' the listing order and the next value returned by siguiente_orden.
''' </summary>
Public Class Empresa
    Private padmin As Dal.Pg.PropAdmin
    ''' <summary>
    ''' Created for each instance during construction, before the body of New runs, which is why New
    ''' can open it straight away; the shared functions below do not use it.
    ''' </summary>
    Private c As New Npgsql.NpgsqlConnection(Dal.Pg.ConnString.ConString)
    Private _contador_nit As String
    Private _contador_nombre As String
    Private _direccion_fiscal As String
    Private _dpi_representante As String
    Private _establecimiento As Integer
    Private _estado_representante As String
    Private _folio_nombramiento As String
    Private _id As Integer
    Private _igss_actividad_economica As String
    ''' <summary>
    ''' Boolean and Integer fields cannot hold NULL, so on a blank instance they start at False and
    ''' 0. If padmin returns DBNull for such a column during a load, Convert.ToBoolean or
    ''' Convert.ToInt32 throws instead of falling back to these defaults.
    ''' </summary>
    Private _igss_afiliados_con_ivs As Boolean
    Private _igss_departamento As Integer
    Private _igss_direccion_centro As String
    Private _igss_email_contacto As String
    Private _igss_email_patrono As String
    Private _igss_fax_contacto As String
    Private _igss_municipio As Integer
    Private _igss_nombre_centro As String
    Private _igss_nombre_contacto As String
    Private _igss_periodo_planilla As String
    Private _igss_planilla_sin_movimiento As Boolean
    Private _igss_telefono_contacto As String
    Private _igss_version As String
    Private _libro_nombramiento As String
    Private _municipo_dpi_representante As Integer
    ''' <summary>
    ''' Kept as a non-nullable Date, so a blank instance starts at the Date type's default value.
    ''' </summary>
    Private _nacimiento_representante As Date
    Private _nacionalidad_representante As String
    Private _nit As String
    ''' <summary>
    ''' This value feeds titulo, and the nombre column is the display text that lista_combo returns.
    ''' </summary>
    Private _nombre As String
    Private _numero_nombramiento As String
    Private _orden As Integer
    Private _patronal As String
    Private _personeria_rdon As String
    Private _razon As String
    Private _representante As String
    Private _sexo_representante As String
    Private _ubicacion As String

    ''' <summary>
    ''' The attribute supplies the column name and its PostgreSQL type, while the setter keys padmin
    ''' by the property name. Here the two are the same string, so renaming the property also means
    ''' changing the padmin key in the setter and in New.
    ''' </summary>
    <Dal.Prop("contador_nit", "text", False, False, "")>
    Public Property contador_nit() As String
        Get
            Return Me._contador_nit
        End Get
        Set(ByVal value As String)
            ' If the padmin assignment throws, the field below keeps its old value, since padmin
            ' is always written first.
            Me.padmin("contador_nit") = value
            Me._contador_nit = value
        End Set
    End Property

    <Dal.Prop("contador_nombre", "text", False, False, "")>
    Public Property contador_nombre() As String
        Get
            Return Me._contador_nombre
        End Get
        Set(ByVal value As String)
            Me.padmin("contador_nombre") = value
            Me._contador_nombre = value
        End Set
    End Property

    <Dal.Prop("direccion_fiscal", "text", False, False, "")>
    Public Property direccion_fiscal() As String
        Get
            Return Me._direccion_fiscal
        End Get
        Set(ByVal value As String)
            Me.padmin("direccion_fiscal") = value
            Me._direccion_fiscal = value
        End Set
    End Property

    ''' <summary>
    ''' Both character varying and text columns map to String; the type string in the attribute is
    ''' the only place where the difference shows.
    ''' </summary>
    <Dal.Prop("dpi_representante", "character varying", False, False, "")>
    Public Property dpi_representante() As String
        Get
            Return Me._dpi_representante
        End Get
        Set(ByVal value As String)
            Me.padmin("dpi_representante") = value
            Me._dpi_representante = value
        End Set
    End Property

    ''' <summary>
    ''' Columns marked integer here map to Integer; the int4 used in the other row classes names the
    ''' same PostgreSQL type.
    ''' </summary>
    <Dal.Prop("establecimiento", "integer", False, False, "")>
    Public Property establecimiento() As Integer
        Get
            Return Me._establecimiento
        End Get
        Set(ByVal value As Integer)
            Me.padmin("establecimiento") = value
            Me._establecimiento = value
        End Set
    End Property

    <Dal.Prop("estado_representante", "character varying", False, False, "")>
    Public Property estado_representante() As String
        Get
            Return Me._estado_representante
        End Get
        Set(ByVal value As String)
            Me.padmin("estado_representante") = value
            Me._estado_representante = value
        End Set
    End Property

    <Dal.Prop("folio_nombramiento", "text", False, False, "")>
    Public Property folio_nombramiento() As String
        Get
            Return Me._folio_nombramiento
        End Get
        Set(ByVal value As String)
            Me.padmin("folio_nombramiento") = value
            Me._folio_nombramiento = value
        End Set
    End Property

    ''' <summary>
    ''' id is the only property whose attribute passes True for both flags and names a sequence,
    ''' empresas_id_seq, and it is the value read back after insert.
    ''' </summary>
    <Dal.Prop("id", "integer", True, True, "empresas_id_seq")>
    Public Property id() As Integer
        Get
            Return Me._id
        End Get
        Set(ByVal value As Integer)
            Me.padmin("id") = value
            Me._id = value
        End Set
    End Property

    <Dal.Prop("igss_actividad_economica", "text", False, False, "")>
    Public Property igss_actividad_economica() As String
        Get
            Return Me._igss_actividad_economica
        End Get
        Set(ByVal value As String)
            Me.padmin("igss_actividad_economica") = value
            Me._igss_actividad_economica = value
        End Set
    End Property

    <Dal.Prop("igss_afiliados_con_ivs", "boolean", False, False, "")>
    Public Property igss_afiliados_con_ivs() As Boolean
        Get
            Return Me._igss_afiliados_con_ivs
        End Get
        Set(ByVal value As Boolean)
            Me.padmin("igss_afiliados_con_ivs") = value
            Me._igss_afiliados_con_ivs = value
        End Set
    End Property

    <Dal.Prop("igss_departamento", "integer", False, False, "")>
    Public Property igss_departamento() As Integer
        Get
            Return Me._igss_departamento
        End Get
        Set(ByVal value As Integer)
            Me.padmin("igss_departamento") = value
            Me._igss_departamento = value
        End Set
    End Property

    <Dal.Prop("igss_direccion_centro", "text", False, False, "")>
    Public Property igss_direccion_centro() As String
        Get
            Return Me._igss_direccion_centro
        End Get
        Set(ByVal value As String)
            Me.padmin("igss_direccion_centro") = value
            Me._igss_direccion_centro = value
        End Set
    End Property

    <Dal.Prop("igss_email_contacto", "text", False, False, "")>
    Public Property igss_email_contacto() As String
        Get
            Return Me._igss_email_contacto
        End Get
        Set(ByVal value As String)
            Me.padmin("igss_email_contacto") = value
            Me._igss_email_contacto = value
        End Set
    End Property

    <Dal.Prop("igss_email_patrono", "text", False, False, "")>
    Public Property igss_email_patrono() As String
        Get
            Return Me._igss_email_patrono
        End Get
        Set(ByVal value As String)
            Me.padmin("igss_email_patrono") = value
            Me._igss_email_patrono = value
        End Set
    End Property

    <Dal.Prop("igss_fax_contacto", "text", False, False, "")>
    Public Property igss_fax_contacto() As String
        Get
            Return Me._igss_fax_contacto
        End Get
        Set(ByVal value As String)
            Me.padmin("igss_fax_contacto") = value
            Me._igss_fax_contacto = value
        End Set
    End Property

    <Dal.Prop("igss_municipio", "integer", False, False, "")>
    Public Property igss_municipio() As Integer
        Get
            Return Me._igss_municipio
        End Get
        Set(ByVal value As Integer)
            Me.padmin("igss_municipio") = value
            Me._igss_municipio = value
        End Set
    End Property

    <Dal.Prop("igss_nombre_centro", "text", False, False, "")>
    Public Property igss_nombre_centro() As String
        Get
            Return Me._igss_nombre_centro
        End Get
        Set(ByVal value As String)
            Me.padmin("igss_nombre_centro") = value
            Me._igss_nombre_centro = value
        End Set
    End Property

    <Dal.Prop("igss_nombre_contacto", "text", False, False, "")>
    Public Property igss_nombre_contacto() As String
        Get
            Return Me._igss_nombre_contacto
        End Get
        Set(ByVal value As String)
            Me.padmin("igss_nombre_contacto") = value
            Me._igss_nombre_contacto = value
        End Set
    End Property

    <Dal.Prop("igss_periodo_planilla", "text", False, False, "")>
    Public Property igss_periodo_planilla() As String
        Get
            Return Me._igss_periodo_planilla
        End Get
        Set(ByVal value As String)
            Me.padmin("igss_periodo_planilla") = value
            Me._igss_periodo_planilla = value
        End Set
    End Property

    <Dal.Prop("igss_planilla_sin_movimiento", "boolean", False, False, "")>
    Public Property igss_planilla_sin_movimiento() As Boolean
        Get
            Return Me._igss_planilla_sin_movimiento
        End Get
        Set(ByVal value As Boolean)
            Me.padmin("igss_planilla_sin_movimiento") = value
            Me._igss_planilla_sin_movimiento = value
        End Set
    End Property

    <Dal.Prop("igss_telefono_contacto", "text", False, False, "")>
    Public Property igss_telefono_contacto() As String
        Get
            Return Me._igss_telefono_contacto
        End Get
        Set(ByVal value As String)
            Me.padmin("igss_telefono_contacto") = value
            Me._igss_telefono_contacto = value
        End Set
    End Property

    <Dal.Prop("igss_version", "text", False, False, "")>
    Public Property igss_version() As String
        Get
            Return Me._igss_version
        End Get
        Set(ByVal value As String)
            Me.padmin("igss_version") = value
            Me._igss_version = value
        End Set
    End Property

    <Dal.Prop("libro_nombramiento", "text", False, False, "")>
    Public Property libro_nombramiento() As String
        Get
            Return Me._libro_nombramiento
        End Get
        Set(ByVal value As String)
            Me.padmin("libro_nombramiento") = value
            Me._libro_nombramiento = value
        End Set
    End Property

    ''' <summary>
    ''' The spelling municipo appears in the property name, in the padmin key strings and in the
    ''' column name, and these are kept identical, so a rename has to cover all of them.
    ''' </summary>
    <Dal.Prop("municipo_dpi_representante", "integer", False, False, "")>
    Public Property municipo_dpi_representante() As Integer
        Get
            Return Me._municipo_dpi_representante
        End Get
        Set(ByVal value As Integer)
            Me.padmin("municipo_dpi_representante") = value
            Me._municipo_dpi_representante = value
        End Set
    End Property

    ''' <summary>
    ''' Mapped to a date column; the constructor reads it with Convert.ToDateTime, which throws if
    ''' padmin returns DBNull for a row where the column is NULL.
    ''' </summary>
    <Dal.Prop("nacimiento_representante", "date", False, False, "")>
    Public Property nacimiento_representante() As Date
        Get
            Return Me._nacimiento_representante
        End Get
        Set(ByVal value As Date)
            Me.padmin("nacimiento_representante") = value
            Me._nacimiento_representante = value
        End Set
    End Property

    <Dal.Prop("nacionalidad_representante", "character varying", False, False, "")>
    Public Property nacionalidad_representante() As String
        Get
            Return Me._nacionalidad_representante
        End Get
        Set(ByVal value As String)
            Me.padmin("nacionalidad_representante") = value
            Me._nacionalidad_representante = value
        End Set
    End Property

    <Dal.Prop("nit", "character varying", False, False, "")>
    Public Property nit() As String
        Get
            Return Me._nit
        End Get
        Set(ByVal value As String)
            Me.padmin("nit") = value
            Me._nit = value
        End Set
    End Property

    <Dal.Prop("nombre", "character varying", False, False, "")>
    Public Property nombre() As String
        Get
            Return Me._nombre
        End Get
        Set(ByVal value As String)
            Me.padmin("nombre") = value
            Me._nombre = value
        End Set
    End Property

    <Dal.Prop("numero_nombramiento", "text", False, False, "")>
    Public Property numero_nombramiento() As String
        Get
            Return Me._numero_nombramiento
        End Get
        Set(ByVal value As String)
            Me.padmin("numero_nombramiento") = value
            Me._numero_nombramiento = value
        End Set
    End Property

    ''' <summary>
    ''' orden sorts both lista and lista_combo, and siguiente_orden derives the next value from its
    ''' maximum; nothing in this class keeps it unique.
    ''' </summary>
    <Dal.Prop("orden", "integer", False, False, "")>
    Public Property orden() As Integer
        Get
            Return Me._orden
        End Get
        Set(ByVal value As Integer)
            Me.padmin("orden") = value
            Me._orden = value
        End Set
    End Property

    <Dal.Prop("patronal", "character varying", False, False, "")>
    Public Property patronal() As String
        Get
            Return Me._patronal
        End Get
        Set(ByVal value As String)
            Me.padmin("patronal") = value
            Me._patronal = value
        End Set
    End Property

    <Dal.Prop("personeria_rdon", "text", False, False, "")>
    Public Property personeria_rdon() As String
        Get
            Return Me._personeria_rdon
        End Get
        Set(ByVal value As String)
            Me.padmin("personeria_rdon") = value
            Me._personeria_rdon = value
        End Set
    End Property

    <Dal.Prop("razon", "character varying", False, False, "")>
    Public Property razon() As String
        Get
            Return Me._razon
        End Get
        Set(ByVal value As String)
            Me.padmin("razon") = value
            Me._razon = value
        End Set
    End Property

    <Dal.Prop("representante", "character varying", False, False, "")>
    Public Property representante() As String
        Get
            Return Me._representante
        End Get
        Set(ByVal value As String)
            Me.padmin("representante") = value
            Me._representante = value
        End Set
    End Property

    <Dal.Prop("sexo_representante", "character varying", False, False, "")>
    Public Property sexo_representante() As String
        Get
            Return Me._sexo_representante
        End Get
        Set(ByVal value As String)
            Me.padmin("sexo_representante") = value
            Me._sexo_representante = value
        End Set
    End Property

    <Dal.Prop("ubicacion", "character varying", False, False, "")>
    Public Property ubicacion() As String
        Get
            Return Me._ubicacion
        End Get
        Set(ByVal value As String)
            Me.padmin("ubicacion") = value
            Me._ubicacion = value
        End Set
    End Property

    ''' <summary>
    ''' Inserta el registro activo en la tabla EMPRESAS
    ''' </summary>
    Public Sub insert()
        Try
            Me.c.Open()
            Me.padmin.insert(Me.c, True)
            ' Unlike the smaller row classes, the key is read back with an explicit
            ' Convert.ToInt32 before going through the id setter, so the assigned value is an
            ' Integer whatever type padmin returns.
            Me.id = Convert.ToInt32(Me.padmin("id"))
        Finally
            Me.c.Close()
        End Try

    End Sub

    ''' <summary>
    ''' actualiza el registro activo de la tabla EMPRESAS
    ''' </summary>
    Public Sub update()
        ' Skips the connection entirely when padmin.dirty is False, so an unchanged record causes
        ' no database work.
        If Not Me.padmin.dirty Then Exit Sub

        Try
            Me.c.Open()
            Me.padmin.update(Me.c)
        Finally
            Me.c.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Borra el registro activo de la tabla EMPRESAS
    ''' </summary>
    Public Sub delete()
        Try
            Me.c.Open()
            ' Runs against the state padmin holds for this instance, and the Finally closes the
            ' connection even if the delete throws.
            Me.padmin.delete(Me.c)
        Finally
            Me.c.Close()
        End Try

    End Sub

    Public Sub New(Optional ByVal id As Integer = Integer.MinValue)
        Me.padmin = New Dal.Pg.PropAdmin(Me, "empresas", "public")

        ' Integer.MinValue is the sentinel default, so New() with no argument returns an empty
        ' instance and opens no connection.
        If id = Integer.MinValue Then Exit Sub

        ' The Try starts only after the sentinel check, so the Finally closes a connection that
        ' Open was at least attempted on; closing a connection whose Open failed is harmless in
        ' ADO.NET.
        Try
            Me.c.Open()

            ' The key is assigned through the setter, which places it in padmin, before cargar is
            ' called on the open connection.
            Me.id = id
            Me.padmin.cargar(Me.c)

            ' Each column is copied out of padmin through its property setter, which also writes
            ' the value back into padmin. The order is alphabetical by column, and no assignment
            ' depends on another.
            Me.contador_nit = Convert.ToString(Me.padmin("contador_nit"))
            Me.contador_nombre = Convert.ToString(Me.padmin("contador_nombre"))
            Me.direccion_fiscal = Convert.ToString(Me.padmin("direccion_fiscal"))
            Me.dpi_representante = Convert.ToString(Me.padmin("dpi_representante"))
            ' For Integer, Boolean and Date columns, a DBNull value from padmin makes the Convert
            ' call throw; the load then stops and the Finally still closes the connection.
            Me.establecimiento = Convert.ToInt32(Me.padmin("establecimiento"))
            Me.estado_representante = Convert.ToString(Me.padmin("estado_representante"))
            Me.folio_nombramiento = Convert.ToString(Me.padmin("folio_nombramiento"))
            ' id is set again from the loaded value, so the field reflects what cargar put in
            ' padmin rather than only the constructor argument.
            Me.id = Convert.ToInt32(Me.padmin("id"))
            Me.igss_actividad_economica = Convert.ToString(Me.padmin("igss_actividad_economica"))
            Me.igss_afiliados_con_ivs = Convert.ToBoolean(Me.padmin("igss_afiliados_con_ivs"))
            Me.igss_departamento = Convert.ToInt32(Me.padmin("igss_departamento"))
            Me.igss_direccion_centro = Convert.ToString(Me.padmin("igss_direccion_centro"))
            Me.igss_email_contacto = Convert.ToString(Me.padmin("igss_email_contacto"))
            Me.igss_email_patrono = Convert.ToString(Me.padmin("igss_email_patrono"))
            Me.igss_fax_contacto = Convert.ToString(Me.padmin("igss_fax_contacto"))
            Me.igss_municipio = Convert.ToInt32(Me.padmin("igss_municipio"))
            Me.igss_nombre_centro = Convert.ToString(Me.padmin("igss_nombre_centro"))
            Me.igss_nombre_contacto = Convert.ToString(Me.padmin("igss_nombre_contacto"))
            Me.igss_periodo_planilla = Convert.ToString(Me.padmin("igss_periodo_planilla"))
            Me.igss_planilla_sin_movimiento = Convert.ToBoolean(Me.padmin("igss_planilla_sin_movimiento"))
            Me.igss_telefono_contacto = Convert.ToString(Me.padmin("igss_telefono_contacto"))
            Me.igss_version = Convert.ToString(Me.padmin("igss_version"))
            Me.libro_nombramiento = Convert.ToString(Me.padmin("libro_nombramiento"))
            Me.municipo_dpi_representante = Convert.ToInt32(Me.padmin("municipo_dpi_representante"))
            Me.nacimiento_representante = Convert.ToDateTime(Me.padmin("nacimiento_representante"))
            Me.nacionalidad_representante = Convert.ToString(Me.padmin("nacionalidad_representante"))
            Me.nit = Convert.ToString(Me.padmin("nit"))
            Me.nombre = Convert.ToString(Me.padmin("nombre"))
            Me.numero_nombramiento = Convert.ToString(Me.padmin("numero_nombramiento"))
            Me.orden = Convert.ToInt32(Me.padmin("orden"))
            Me.patronal = Convert.ToString(Me.padmin("patronal"))
            Me.personeria_rdon = Convert.ToString(Me.padmin("personeria_rdon"))
            Me.razon = Convert.ToString(Me.padmin("razon"))
            Me.representante = Convert.ToString(Me.padmin("representante"))
            Me.sexo_representante = Convert.ToString(Me.padmin("sexo_representante"))
            Me.ubicacion = Convert.ToString(Me.padmin("ubicacion"))
            ' Runs after the last setter, because each setter above has just written into padmin;
            ' update only acts when padmin.dirty is set.
            Me.padmin.reset_modificado()
        Finally
            Me.c.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Devuelve titulo para ser utilizado en pantallas de detalle
    ''' </summary>
    Default Public ReadOnly Property titulo(ByVal nuevo_registro As Boolean) As String
        Get
            ' A default property indexed by a Boolean, so empresa(True) and empresa.titulo(True)
            ' return the same text. With nuevo_registro True the result is "< nueva empresa >: "
            ' followed by nombre; otherwise it is "Empresa: " followed by nombre. A Nothing nombre
            ' leaves just the prefix, since & concatenation treats Nothing as no text.
            If nuevo_registro Then
                Return "< nueva empresa >: " & Me.nombre
            Else
                Return "Empresa: " & Me.nombre
            End If
        End Get
    End Property

    ''' <summary>
    ''' Devuelve la tabla necesaria para trabajar con los combos en el sistema
    ''' </summary>
    Public Shared Function lista_combo() As DataTable
        ' Returns only id and nombre, ordered by orden, for use in combos. It runs through
        ' Dal.Pg.Query rather than an instance connection, so no Empresa object is needed.
        Return Dal.Pg.Query.tabla("SELECT id, nombre FROM empresas ORDER BY orden", "tabla")
    End Function

    ''' <summary>
    ''' Devuelve la tabla necesaria para desplegar en un grid
    ''' </summary>
    Public Shared Function lista() As DataTable
        ' Uses the same ordering as lista_combo, adding orden, razon and nit for the grid columns.
        Return Dal.Pg.Query.tabla("SELECT id, orden, nombre, razon, nit FROM empresas ORDER BY orden", "tabla")
    End Function

    Public Shared Function siguiente_orden() As Integer
        ' MAX(orden) is NULL on an empty table, so the result in that case depends on what
        ' Utilidades.nz_integer returns for it. With existing orden values 1, 4 and 7, the result
        ' is 7 + 1 = 8. Two callers that read it before either one inserts get the same number.
        Return Utilidades.nz_integer(Dal.Pg.Query.scalar("SELECT MAX(orden) FROM empresas")) + 1
    End Function


    ''' <summary>
    ''' Determina si hay una sola empresa registrada
    ''' </summary>
    Public Shared Function unica() As Boolean
        ' True only when COUNT(id) is exactly 1: an empty table gives 0 and two or more rows give
        ' a larger count, and both cases return False.
        Return Utilidades.nz_integer(Dal.Pg.Query.scalar("SELECT COUNT(id) FROM empresas")) = 1
    End Function

End Class
