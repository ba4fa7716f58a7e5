''' <summary>
''' Vehicle, stored in vehiculos: plate (unique), line (make and model), type, colour, doors and
''' model year. Projects refer to it through vehiculo.
''' </summary>
Public Class Vehiculo
    ''' <summary>
    ''' Holds the vehiculos column values. Each setter writes into it as well as into its field, and
    ''' insert, update, delete and the constructor all work through it.
    ''' </summary>
    Private padmin As Dal.Pg.PropAdmin
    ''' <summary>
    ''' There is one connection per vehicle, opened and closed around each database step. The
    ''' Finally blocks keep it closed even when a step throws.
    ''' </summary>
    Private c As New NpgsqlConnection(Dal.Pg.ConnString.ConString)

    Private _id As Integer
    <Dal.Prop("id", "int4", True, True, "vehiculos_id_seq")>
    Public Property id As Integer
        Get
            Return _id
        End Get
        Set(value As Integer)
            padmin("id") = value
            _id = value
        End Set
    End Property

    Private _placa As String
    <Dal.Prop("placa", "varchar", False, False, "")>
    Public Property placa As String
        Get
            Return _placa
        End Get
        Set(value As String)
            padmin("placa") = value
            _placa = value
        End Set
    End Property

    Private _linea As Integer
    <Dal.Prop("linea", "int4", False, False, "")>
    Public Property linea As Integer
        Get
            Return _linea
        End Get
        Set(value As Integer)
            padmin("linea") = value
            _linea = value
        End Set
    End Property

    Private _tipo As Integer
    <Dal.Prop("tipo", "int4", False, False, "")>
    Public Property tipo As Integer
        Get
            Return _tipo
        End Get
        Set(value As Integer)
            padmin("tipo") = value
            _tipo = value
        End Set
    End Property

    Private _color As String
    <Dal.Prop("color", "varchar", False, False, "")>
    Public Property color As String
        Get
            Return _color
        End Get
        Set(value As String)
            padmin("color") = value
            _color = value
        End Set
    End Property

    Private _puertas As Integer
    <Dal.Prop("puertas", "int4", False, False, "")>
    Public Property puertas As Integer
        Get
            Return _puertas
        End Get
        Set(value As Integer)
            padmin("puertas") = value
            _puertas = value
        End Set
    End Property

    Private _modelo As Integer
    <Dal.Prop("modelo", "int4", False, False, "")>
    Public Property modelo As Integer
        Get
            Return _modelo
        End Get
        Set(value As Integer)
            padmin("modelo") = value
            _modelo = value
        End Set
    End Property

    ''' <summary>
    ''' Make, model, year and plate, e.g. "Toyota Hilux 2020 P123ABC".
    ''' </summary>
    Public ReadOnly Property nombre_completo As String
        Get
            ' A LineaVehiculo is loaded on every read when linea is above 0. With linea 0 or less,
            ' only the year and plate are joined: modelo 2020 and placa "P1" give "2020 P1". No
            ' separator is added here between the line's name and the year.
            Return If(linea > 0, New LineaVehiculo(linea).nombre_completo, "") & modelo & " " & placa
        End Get
    End Property

    ''' <summary>
    ''' This is the default indexed property. vehiculo(True) gives the caption for an unsaved
    ''' vehicle and vehiculo(False) the caption for a loaded one; both end with plate and colour.
    ''' </summary>
    Default Public ReadOnly Property titulo(ByVal nuevo As Boolean) As String
        Get
            If nuevo Then
                Return "< nuevo vehículo >: " & placa & " " & color
            Else
                Return "Vehículo " & placa & " " & color
            End If
        End Get
    End Property

    Public Sub insert()
        Try
            c.Open()
            padmin.insert(c, True)
            ' The key is taken back from padmin after the insert, so id holds the value padmin has
            ' for the new row.
            id = padmin("id")
        Finally
            c.Close()
        End Try
    End Sub

    Public Sub update()
        ' When padmin.dirty is not set, nothing is written and no connection is opened.
        If padmin.dirty Then
            Try
                c.Open()
                padmin.update(c)
            Finally
                c.Close()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' No checks run before the delete.
    ''' </summary>
    Public Sub delete()
        Try
            c.Open()
            padmin.delete(c)
        Finally
            c.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Integer.MinValue means a new vehicle; any other id loads that row.
    ''' </summary>
    Public Sub New(Optional ByVal id As Integer = Integer.MinValue)
        padmin = New Dal.Pg.PropAdmin(Me, "vehiculos", "public")
        ' Any value other than Integer.MinValue is taken as the id of an existing row.
        If id <> Integer.MinValue Then
            Try
                c.Open()
                ' The id is set first through its setter, so padmin has the key when cargar runs.
                ' Every column is then copied back through its setter.
                Me.id = id
                padmin.cargar(c)
                Me.id = Convert.ToInt32(padmin("id"))
                placa = Convert.ToString(padmin("placa"))
                ' Convert.ToInt32 throws on DBNull, while Convert.ToString gives an empty string.
                ' So if padmin returns DBNull for linea, tipo, puertas or modelo, the constructor
                ' throws, though the Finally still closes the connection.
                linea = Convert.ToInt32(padmin("linea"))
                tipo = Convert.ToInt32(padmin("tipo"))
                color = Convert.ToString(padmin("color"))
                puertas = Convert.ToInt32(padmin("puertas"))
                modelo = Convert.ToInt32(padmin("modelo"))
                ' This comes after all the setters, which wrote into padmin. update writes only
                ' while padmin.dirty is set.
                padmin.reset_modificado()
            Finally
                c.Close()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' In PostgreSQL, || with a NULL gives NULL, so each COALESCE drops a missing part. A vehicle
    ''' with no line and no year is listed by plate alone, while brand Toyota, line Hilux, year 2020
    ''' and plate P123ABC give "Toyota Hilux 2020 P123ABC". The LEFT JOINs keep vehicles without a
    ''' line, and rows are sorted by this composed text.
    ''' </summary>
    Public Shared Function lista() As DataTable
        Return Dal.Pg.Query.tabla("SELECT   vehiculos.id, " &
                                  "         COALESCE(marcas_vehiculos.nombre || ' ' || lineas_vehiculos.nombre || ' ', '') || COALESCE(vehiculos.modelo::text || ' ', '') || vehiculos.placa AS nombre " &
                                  "FROM     vehiculos " &
                                  "LEFT JOIN lineas_vehiculos ON vehiculos.linea = lineas_vehiculos.id " &
                                  "LEFT JOIN marcas_vehiculos ON lineas_vehiculos.marca = marcas_vehiculos.id " &
                                  "ORDER BY nombre", "tabla")
    End Function
End Class
