''' <summary>
''' Represents one row of the public.ajustes table and keeps its properties in step with a
''' Dal.Pg.PropAdmin helper, since every setter writes both the backing field and padmin. Passing an
''' id to the constructor loads the row. insert, update and delete then each open the instance's own
''' connection and close it in a Finally block, while the insert overload that takes a connection
''' leaves opening and closing to the caller. The parameterless write methods throw
''' MesCerradoException when MesAbierto.permitido rejects fecha. Shared members read the next
''' number, line lists and cost reports through Dal.Pg.Query.
''' </summary>
Public Class Ajuste
    Implements IOperable

    Public Sub New(Optional ByVal id As Integer = Integer.MinValue)
        ' Integer.MinValue marks a new, unsaved adjustment: nothing is read from the database in
        ' that case and every field keeps its default.
        If id <> Integer.MinValue Then
            Try
                c.Open()
                ' The id is written into padmin before cargar, because it is the only key padmin
                ' holds when it loads the row; it is assigned again from the loaded row
                ' afterwards.
                Me.id = id
                padmin.cargar(c)
                ' Each assignment goes through a property setter that also writes back into
                ' padmin, so reset_modificado comes last, after every load-time write.
                usuario = Convert.ToString(padmin("usuario"))
                fecha = Convert.ToDateTime(padmin("fecha"))
                fecha_operacion = Convert.ToDateTime(padmin("fecha_operacion"))
                numero = Convert.ToString(padmin("numero"))
                descripcion = Convert.ToString(padmin("descripcion"))
                bodega = Convert.ToInt32(padmin("bodega"))
                motivo = Convert.ToInt32(padmin("motivo"))
                Me.id = Convert.ToInt32(padmin("id"))
                padmin.reset_modificado()
            Finally
                ' Runs even when Open or cargar throws, so the per-instance connection is not left
                ' open.
                c.Close()
            End Try
        End If
    End Sub

    Private _ref_motivo As MotivoAjuste
    Public Property ref_motivo() As MotivoAjuste
        Get
            ' Built from motivo on the first read and then cached; changing motivo later does not
            ' refresh it unless the property is first set to Nothing.
            If IsNothing(_ref_motivo) Then _ref_motivo = New MotivoAjuste(motivo)
            Return _ref_motivo
        End Get
        Set(value As MotivoAjuste)
            _ref_motivo = value
        End Set
    End Property

    ''' <summary>
    ''' Default property indexed by a flag: for numero "0005", titulo(True) gives "&lt; nuevo ajuste
    ''' &gt;: 0005" and titulo(False) gives "Ajuste 0005".
    ''' </summary>
    Default ReadOnly Property titulo(ByVal nuevo As Boolean) As String
        Get
            If nuevo Then
                Return "< nuevo ajuste >: " & numero
            Else
                Return "Ajuste " & numero
            End If
        End Get
    End Property

    ReadOnly Property tipo() As String
        Get
            Return "Ajuste"
        End Get
    End Property

    ReadOnly Property singular() As String Implements IOperable.singular
        Get
            Return "el ajuste"
        End Get
    End Property

    Private _numero As String
    <Dal.Prop("numero", "varchar", False)> _
    Public Property numero() As String Implements IOperable.numero
        Get
            Return _numero
        End Get
        Set(ByVal Value As String)
            padmin("numero") = Value
            _numero = Value
        End Set
    End Property

    Private _id As Integer
    ''' <summary>
    ''' Maps to the int4 id column and names the ajustes_id_seq sequence; after an insert the value
    ''' is read back from padmin into this property.
    ''' </summary>
    <Dal.Prop("id", "int4", True, True, "ajustes_id_seq")> _
    Public Overloads Property id() As Integer Implements IOperable.id
        Get
            Return _id
        End Get
        Set(ByVal Value As Integer)
            padmin("id") = Value
            _id = Value
        End Set
    End Property

    Private _fecha As DateTime
    <Dal.Prop("fecha", "date")> _
    Public Property fecha() As DateTime
        Get
            Return _fecha
        End Get
        Set(ByVal value As DateTime)
            padmin("fecha") = value
            _fecha = value
        End Set
    End Property

    ''' <summary>
    ''' Field initializers run before the constructor body, so c and padmin already exist when New
    ''' opens the connection and loads; each instance owns its own connection.
    ''' </summary>
    Private c As New Npgsql.NpgsqlConnection(Dal.Pg.ConnString.ConString)
    Private padmin As New Dal.Pg.PropAdmin(Me, "ajustes", "public")

    Public Sub insert()
        ' The month check uses this instance's fecha, so fecha must be set before insert is
        ' called.
        If Not MesAbierto.permitido(fecha) Then
            Throw New MesCerradoException
        End If

        Try
            c.Open()
            padmin.insert(c, True)
            ' Copied back through the setter so _id and padmin hold the same value after the
            ' insert.
            id = padmin("id")
        Finally
            c.Close()
        End Try
    End Sub

    ''' <summary>
    ''' The caller must open and close cn, and this overload runs no MesAbierto check; it passes
    ''' False where the other overload passes True.
    ''' </summary>
    Public Sub insert(ByVal cn As Npgsql.NpgsqlConnection)
        padmin.insert(cn, False)
        id = padmin("id")
    End Sub

    Public Sub update()
        If Not MesAbierto.permitido(fecha) Then
            Throw New MesCerradoException
        End If

        ' Nothing is sent when padmin reports no change, so an untouched loaded adjustment causes
        ' no round trip; the month check above still runs first and can throw.
        If padmin.dirty Then
            Try
                c.Open()
                padmin.update(c)
            Finally
                c.Close()
            End Try
        End If
    End Sub

    Public Sub delete() Implements IOperable.delete
        If Not MesAbierto.permitido(fecha) Then
            Throw New MesCerradoException
        End If

        Try
            c.Open()
            padmin.delete(c)
        Finally
            c.Close()
        End Try
    End Sub

    Public Shared Function siguiente() As String
        ' Max compares numero as text, so "0010" sorts after "0009" only while every number keeps
        ' the same width.
        Dim numero As String = Utilidades.inc_correl(Utilidades.nz_string(Dal.Pg.Query.scalar("SELECT Max(numero) FROM ajustes")))
        ' Like the other inventory documents, the first one is "0001".
        If String.IsNullOrEmpty(numero) Then Return "0001"
        Return numero
    End Function

    Public Function total_lineas() As Integer
        ' With no lines the GROUP BY produces no row at all, so scalar returns no value and
        ' nz_integer supplies the result instead of a count.
        Return Utilidades.nz_integer(Dal.Pg.Query.scalar("SELECT COUNT(id) FROM lineas_ajustes " + _
                                                         "WHERE ajuste = " & Utilidades.fix(id, True, False) & " " + _
                                                         "GROUP BY ajuste"))
    End Function

    Public Shared Function lineas(ByVal id As Integer) As DataTable
        ' Shared, so the adjustment id is passed in; Utilidades.fix formats it into placeholder
        ' {0} of the stored query.
        Return Dal.Pg.Query.tabla(String.Format(My.Resources.qry_lineas_ajuste, Utilidades.fix(id, True, False)), "tabla")
    End Function

    Public Function lineas_impresion() As DataTable
        ' Same pattern as lineas, but it uses this instance's id and a separate stored query.
        Return Dal.Pg.Query.tabla(String.Format(My.Resources.qry_lineas_impresion_ajuste, Utilidades.fix(id, True, False)), "tabla")
    End Function

    Public Shared Function reporte(ByVal seleccion_categorias As List(Of String), ByVal del As DateTime, ByVal al As DateTime, _
                                   ByVal seleccion_ids As List(Of Integer)) As DataTable
        ' Only the two dates fill placeholders {0} and {1} of the stored query.
        Return Dal.Pg.Query.tabla(String.Format(My.Resources.qry_ajustes_inventario, Utilidades.fix(del, True, False), Utilidades.fix(al, True, False)), "tabla")
    End Function

    Public Shared Function costos_ajustes(ByVal seleccion_categorias As List(Of String), ByVal del As DateTime, ByVal al As DateTime, _
                                          ByVal seleccion_ids As List(Of Integer)) As DataTable
        ' An empty seleccion_ids leaves the criterion empty, so placeholder {2} adds no motivo
        ' filter. A list holding 3 and 7 becomes an IN clause on ajustes.motivo, and a Nothing
        ' list throws on Count.
        Dim criterio_motivos As String = String.Empty
        If seleccion_ids.Count > 0 Then
            criterio_motivos = Utilidades.build_criterio(" AND ajustes.motivo IN (", seleccion_ids, ") ")
        End If

        Dim param As New ParametroGeneral

        ' The costing setting picks between two stored queries that take the same three
        ' placeholders.
        If param.costeo_ultima_compra Then
            Return Dal.Pg.Query.tabla(String.Format(My.Resources.qry_costos_ajustes_costeo_ultima_compra, Utilidades.fix(del, True, False), Utilidades.fix(al, True, False), criterio_motivos), "tabla")
        Else
            Return Dal.Pg.Query.tabla(String.Format(My.Resources.qry_costos_ajustes, Utilidades.fix(del, True, False), Utilidades.fix(al, True, False), criterio_motivos), "tabla")
        End If
    End Function

    Private _usuario As String
    <Dal.Prop("usuario", "varchar")> _
    Public Property usuario() As String
        Get
            Return _usuario
        End Get
        Set(ByVal value As String)
            padmin("usuario") = value
            _usuario = value
        End Set
    End Property

    Private _fecha_operacion As DateTime
    <Dal.Prop("fecha_operacion", "date")> _
    Public Property fecha_operacion() As DateTime
        Get
            Return _fecha_operacion
        End Get
        Set(ByVal value As DateTime)
            padmin("fecha_operacion") = value
            _fecha_operacion = value
        End Set
    End Property

    Private _descripcion As String
    <Dal.Prop("descripcion", "text")> _
    Public Property descripcion() As String
        Get
            Return _descripcion
        End Get
        Set(ByVal value As String)
            padmin("descripcion") = value
            _descripcion = value
        End Set
    End Property

    Private _bodega As Integer
    <Dal.Prop("bodega", "int4")> _
    Public Property bodega() As Integer
        Get
            Return _bodega
        End Get
        Set(ByVal value As Integer)
            padmin("bodega") = value
            _bodega = value
        End Set
    End Property

    Private _motivo As Integer
    <Dal.Prop("motivo", "int4")> _
    Public Property motivo() As Integer
        Get
            Return _motivo
        End Get
        Set(ByVal value As Integer)
            padmin("motivo") = value
            _motivo = value
        End Set
    End Property
End Class
