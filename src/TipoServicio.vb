' Maps one row of the tipos_servicio table to an object, using the same pattern as TipoDocumento.
' New loads the row when given an id other than Integer.MinValue, each property setter records its
' value in a PropAdmin, and insert, update and delete open the instance's own Npgsql connection
' only for the call and close it in a Finally.
Imports DORSANIA.Dal
Imports DORSANIA.Dal.Pg
Public Class TipoServicio
#Region " Variables generales para esta clase"
    Private padmin As PropAdmin
    Private c As Npgsql.NpgsqlConnection = New Npgsql.NpgsqlConnection(ConnString.ConString)
    Private _nombre As String
    Private _id As Integer
    Private _orden As Integer
#End Region
#Region " Propiedades "
    <Prop("nombre", "varchar", False, False, "")> Public Property nombre() As String
        Get
            Return _nombre
        End Get
        Set(ByVal value As String)
            padmin("nombre") = value
            _nombre = value
        End Set
    End Property

    <Prop("id", "int4", True, True, "tipos_servicios_id_seq")> Public Property id() As Integer
        Get
            Return _id
        End Get
        Set(ByVal value As Integer)
            padmin("id") = value
            _id = value
        End Set
    End Property

    <Prop("orden", "int4", False, False, "")> Public Property orden() As Integer
        Get
            Return _orden
        End Get
        Set(ByVal value As Integer)
            padmin("orden") = value
            _orden = value
        End Set
    End Property

#End Region

#Region "Metodos Persistencia"
    Public Sub insert()
        Try
            c.Open()
            padmin.insert(c, True)
            ' Copies the key PropAdmin holds after the insert back into id, whose property names
            ' tipos_servicios_id_seq as its sequence.
            id = padmin("id")
        Finally
            c.Close()
        End Try
    End Sub

    Public Sub update()
        If padmin.dirty = True Then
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

    Public Sub New(Optional ByVal id As Integer = Integer.MinValue)
        padmin = New PropAdmin(Me, "tipos_servicio", "public")
        If id <> Integer.MinValue Then
            Try
                c.Open()
                Me.id = id
                padmin.cargar(c)
                nombre = Convert.ToString(padmin("nombre"))
                Me.id = Convert.ToInt32(padmin("id"))
                orden = Convert.ToInt32(padmin("orden"))
                ' The loading assignments above marked every column modified; clearing the flags
                ' keeps update from writing an unchanged row.
                padmin.reset_modificado()
            Finally
                c.Close()
            End Try
        End If
    End Sub
#End Region
End Class
