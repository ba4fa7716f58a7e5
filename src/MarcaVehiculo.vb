' Maps a vehicle brand (marcas_vehiculos: id and name) onto an object whose setters mirror each
' value into a Dal.Pg.PropAdmin that reads and writes the row. insert and update require a
' non-empty name through comprobar_datos. Every database call opens and closes the instance's own
' connection. LineaVehiculo loads brands through this class to build its full name.
Imports Npgsql

Public Class MarcaVehiculo
    Private padmin As Dal.Pg.PropAdmin
    Private c As New NpgsqlConnection(Dal.Pg.ConnString.ConString)
    Private _id As Integer
    Private _nombre As String

    <Dal.Prop("id", "int4", True, True, "marcas_vehiculos_id_seq")>
    Public Property id As Integer
        Get
            Return _id
        End Get
        Set(value As Integer)
            padmin("id") = value
            _id = value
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
    ''' The Integer.MinValue default builds an empty brand; any other id loads that row, copies its
    ''' columns back through the setters and resets the modified state.
    ''' </summary>
    Public Sub New(Optional ByVal id As Integer = Integer.MinValue)
        padmin = New Dal.Pg.PropAdmin(Me, "marcas_vehiculos", "public")
        If id <> Integer.MinValue Then
            Try
                c.Open()
                Me.id = id
                padmin.cargar(c)
                Me.id = Convert.ToInt32(padmin("id"))
                Me.nombre = Convert.ToString(padmin("nombre"))
                padmin.reset_modificado()
            Finally
                c.Close()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Default property: marca(True) gives the caption for a new brand and marca(False) the one for
    ''' an existing brand.
    ''' </summary>
    Default Public ReadOnly Property titulo(ByVal nuevo As Boolean) As String
        Get
            If nuevo Then
                Return "< nueva marca >: " & nombre
            Else
                Return "Marca " & nombre
            End If
        End Get
    End Property

    ''' <summary>
    ''' Never returns False: either the name is non-empty, or CampoRequeridoException is thrown
    ''' naming the nombre field.
    ''' </summary>
    Private Function comprobar_datos() As Boolean
        If Not String.IsNullOrEmpty(nombre) Then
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
        ' Validation comes first, so an empty name throws even when nothing is dirty.
        If comprobar_datos() AndAlso padmin.dirty Then
            Try
                c.Open()
                padmin.update(c)
            Finally
                c.Close()
            End Try
        End If
    End Sub

    Public Function desea_eliminar() As String
        Return String.Format(My.Resources.DeseaEliminar, "la marca", nombre)
    End Function

    Public Shared Function desea_eliminar_varias() As String
        Return String.Format(My.Resources.DeseaEliminarVarios, "las marcas seleccionadas")
    End Function

    ''' <summary>
    ''' Returns all brands, id and name, sorted by name, as a DataTable named "tabla".
    ''' </summary>
    Public Shared Function lista() As DataTable
        Return Dal.Pg.Query.tabla("SELECT   id, nombre " & _
                                  "FROM     marcas_vehiculos " & _
                                  "ORDER BY nombre;", _
                                  "tabla")
    End Function
End Class
