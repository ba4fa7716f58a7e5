' Maps a vehicle line (a name plus the id of its brand) onto an object whose setters mirror each
' value into a Dal.Pg.PropAdmin that reads and writes the lineas_vehiculos row. insert and update
' first run comprobar_datos, which can throw CampoRequeridoException for a missing name. Every
' database operation opens and closes the instance's own connection. The other members build
' captions, a full name through MarcaVehiculo, confirmation texts, and a list of all lines sorted
' by brand and name.
Imports Npgsql

Public Class LineaVehiculo
    Private padmin As Dal.Pg.PropAdmin
    Private c As New NpgsqlConnection(Dal.Pg.ConnString.ConString)
    Private _id As Integer
    Private _marca As Integer
    Private _nombre As String

    <Dal.Prop("id", "int4", True, True, "lineas_vehiculos_id_seq")>
    Public Property id As Integer
        Get
            Return _id
        End Get
        Set(value As Integer)
            padmin("id") = value
            _id = value
        End Set
    End Property

    <Dal.Prop("marca", "int4", False, False, "")>
    Public Property marca As Integer
        Get
            Return _marca
        End Get
        Set(value As Integer)
            padmin("marca") = value
            _marca = value
        End Set
    End Property

    <Dal.Prop("nombre", "varchar", False, False, "")>
    Public Property nombre As String
        Get
            Return _nombre
        End Get
        Set(value As String)
            padmin("nombre") = value
            _nombre = value
        End Set
    End Property

    Public Sub delete()
        Try
            c.Open()
            padmin.delete(c)
        Finally
            c.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Integer.MinValue leaves an empty object; any other id loads that row and copies its columns
    ''' back through the setters before resetting the modified state.
    ''' </summary>
    Public Sub New(Optional ByVal id As Integer = Integer.MinValue)
        padmin = New Dal.Pg.PropAdmin(Me, "lineas_vehiculos", "public")
        If id <> Integer.MinValue Then
            Try
                c.Open()
                Me.id = id
                padmin.cargar(c)
                Me.id = Convert.ToInt32(padmin("id"))
                Me.marca = Convert.ToInt32(padmin("marca"))
                Me.nombre = Convert.ToString(padmin("nombre"))
                padmin.reset_modificado()
            Finally
                c.Close()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Default property indexed by a flag: linea(True) gives the caption for a new record and
    ''' linea(False) the caption for an existing one.
    ''' </summary>
    Default Public ReadOnly Property titulo(ByVal nuevo As Boolean) As String
        Get
            If nuevo Then
                Return "< nueva línea >: " & nombre
            Else
                Return "Línea " & nombre
            End If
        End Get
    End Property

    Public ReadOnly Property nombre_completo() As String
        Get
            ' Loads the brand from the database on every read through ref_marca, then joins its
            ' name and this line's name, each followed by a space.
            Return "" & Utilidades.nz_string(ref_marca.nombre + " ") & Utilidades.nz_string(nombre + " ")
        End Get
    End Property

    ''' <summary>
    ''' Returns True when nombre is non-empty, and also when nombre is empty but marca is still
    ''' Integer.MinValue; only an empty name with a set brand throws. Example: nombre "" with marca
    ''' 3 throws, while nombre "" with no brand passes.
    ''' </summary>
    Private Function comprobar_datos() As Boolean
        If Not String.IsNullOrEmpty(nombre) Then
            Return True
        ElseIf marca = Integer.MinValue Then
            Return True
        Else
            Throw New CampoRequeridoException(String.Format(My.Resources.CampoVacio, "Nombre"), "nombre")
        End If
    End Function

    Public Sub insert()
        If comprobar_datos() Then
            Try
                c.Open()
                padmin.insert(c, True)
                id = padmin("id")
            Finally
                c.Close()
            End Try
        End If
    End Sub

    Public Sub update()
        ' Validation runs before the dirty check, so an invalid object throws even when nothing
        ' changed.
        If comprobar_datos() AndAlso padmin.dirty Then
            Try
                c.Open()
                padmin.update(c)
            Finally
                c.Close()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Builds a new MarcaVehiculo on each call; while marca is still Integer.MinValue, that object
    ''' is not loaded.
    ''' </summary>
    Public Function ref_marca() As MarcaVehiculo
        Return New MarcaVehiculo(marca)
    End Function

    Public Function desea_eliminar() As String
        Return String.Format(My.Resources.DeseaEliminar, "la línea", nombre)
    End Function

    Public Shared Function desea_eliminar_varias() As String
        Return String.Format(My.Resources.DeseaEliminarVarios, "las líneas seleccionados")
    End Function

    ''' <summary>
    ''' Inner join, so lines whose marca has no row in marcas_vehiculos are left out; each name is
    ''' prefixed with its brand's name.
    ''' </summary>
    Public Shared Function lista() As DataTable
        Return Dal.Pg.Query.tabla("SELECT   lineas_vehiculos.id, marcas_vehiculos.nombre || ' ' || lineas_vehiculos.nombre AS nombre " & _
                                  "FROM     lineas_vehiculos JOIN marcas_vehiculos ON lineas_vehiculos.marca = marcas_vehiculos.id " & _
                                  "ORDER BY marcas_vehiculos.nombre, lineas_vehiculos.nombre;", _
                                  "tabla")
    End Function
End Class
