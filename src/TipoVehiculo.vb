''' <summary>
''' Vehicle type, stored in tipos_vehiculos. Vehiculo rows refer to it through tipo.
''' </summary>
Public Class TipoVehiculo
    ''' <summary>
    ''' The constructor binds padmin to table tipos_vehiculos before any setter can write into it.
    ''' </summary>
    Private padmin As Dal.Pg.PropAdmin
    Private c As New NpgsqlConnection(Dal.Pg.ConnString.ConString)
    Private _id As Integer
    Private _nombre As String

    <Dal.Prop("id", "int4", True, True, "tipos_vehiculos_id_seq")>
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
    ''' Integer.MinValue means there is no row to load.
    ''' </summary>
    Public Sub New(Optional ByVal id As Integer = Integer.MinValue)
        padmin = New Dal.Pg.PropAdmin(Me, "tipos_vehiculos", "public")
        If id <> Integer.MinValue Then
            Try
                c.Open()
                Me.id = id
                padmin.cargar(c)
                ' The id is assigned again from the loaded row, so field and padmin hold the value
                ' cargar read.
                Me.id = Convert.ToInt32(padmin("id"))
                Me.nombre = Convert.ToString(padmin("nombre"))
                padmin.reset_modificado()
            Finally
                c.Close()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' et takes an argument, so for a new type it shows "&lt; nuevo tipo &gt;: " followed by
    ''' whatever nombre holds so far.
    ''' </summary>
    Public ReadOnly Property et(ByVal nuevo As Boolean) As String
        Get
            If nuevo Then
                Return "< nuevo tipo >: " & nombre
            Else
                Return "Tipo " & nombre
            End If
        End Get
    End Property

    Private Function comprobar_datos() As Boolean
        ' An empty or Nothing nombre throws CampoRequeridoException instead of returning False, so
        ' insert and update never see False.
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
                ' The id is read back from padmin once the insert has run.
                id = padmin("id")
            Finally
                c.Close()
            End Try
        End If
    End Sub

    Public Sub update()
        ' comprobar_datos runs before the dirty check, so an empty nombre throws even when nothing
        ' has changed.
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
        Return String.Format(My.Resources.DeseaEliminar, "el tipo", nombre)
    End Function

    Public Shared Function desea_eliminar_varias() As String
        Return String.Format(My.Resources.DeseaEliminarVarios, "los tipos seleccionados")
    End Function

    ''' <summary>
    ''' This returns id and nombre ordered by name, the same shape as the lists in the other
    ''' classes.
    ''' </summary>
    Public Shared Function lista() As DataTable
        Return Dal.Pg.Query.tabla("SELECT id, nombre FROM tipos_vehiculos ORDER BY nombre", "tabla")
    End Function
End Class
