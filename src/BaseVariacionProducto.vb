''' <summary>
''' Maps one row of motor.productos_base_variaciones onto an object and writes it back through a
''' Dal.Pg.PropAdmin. Each property setter writes both its backing field and the padmin entry of the
''' same name, so the two stay in step. The constructor either leaves a blank object or loads a row
''' by id. insert, update and delete each open the single connection the object owns and close it in
''' Finally, so no connection stays open between calls.
''' </summary>
Public Class BaseVariacionProducto
    Private padmin As Dal.Pg.PropAdmin
    Private c As Npgsql.NpgsqlConnection
    <Dal.Prop("codigo", "text", False, False, "")>
    Public Property codigo As String
        Get
            Return Me._codigo
        End Get
        Set(ByVal value As String)
            Me.padmin.Item("codigo") = value
            Me._codigo = value
        End Set
    End Property
    <Dal.Prop("descripcion", "text", False, False, "")>
    Public Property descripcion As String
        Get
            Return Me._descripcion
        End Get
        Set(ByVal value As String)
            Me.padmin.Item("descripcion") = value
            Me._descripcion = value
        End Set
    End Property
    <Dal.Prop("id", "integer", True, True, "motor.productos_base_variaciones_id_seq")>
    Public Property id As Integer
        Get
            Return Me._id
        End Get
        Set(ByVal value As Integer)
            Me.padmin.Item("id") = value
            Me._id = value
        End Set
    End Property
    <Dal.Prop("nombre", "text", False, False, "")>
    Public Property nombre As String
        Get
            Return Me._nombre
        End Get
        Set(ByVal value As String)
            Me.padmin.Item("nombre") = value
            Me._nombre = value
        End Set
    End Property
    Private _codigo As String
    Private _descripcion As String
    Private _id As Integer
    Private _nombre As String

    Public Sub insert()
        ' VB treats a Nothing string as equal to String.Empty, so an unset codigo or nombre fails
        ' here too. Both checks run before Open, so a rejected insert never touches the database.
        If codigo = String.Empty Then Throw New CampoRequeridoException("Falta el campo código", "codigo")
        If nombre = String.Empty Then Throw New CampoRequeridoException("Falta el campo nomre", "nombre")
        Try
            c.Open()
            padmin.insert(c, True)
            ' The key is read back from padmin after the insert and passed through the setter, so
            ' the property and padmin agree on the stored id.
            Me.id = Convert.ToInt32(padmin("id"))
        Finally
            c.Close()
        End Try
    End Sub

    Public Sub update()
        ' When padmin reports nothing dirty, both the validation and the write are skipped, so
        ' update on an unchanged object does nothing, even if a required field is empty.
        If padmin.dirty Then
            If codigo = String.Empty Then Throw New CampoRequeridoException("Falta el campo código", "codigo")
            If nombre = String.Empty Then Throw New CampoRequeridoException("Falta el campo nomre", "nombre")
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
    ''' <summary>
    ''' Int32.MinValue means no row to load. In that case id is never assigned and stays 0, the
    ''' Integer default, until insert sets it.
    ''' </summary>
    Public Sub New(Optional ByVal id As Int32 = Int32.MinValue)
        Me.c = New Npgsql.NpgsqlConnection(Dal.Pg.ConnString.ConString)
        Me.padmin = New Dal.Pg.PropAdmin(Me, "productos_base_variaciones", "motor")
        If id <> Int32.MinValue Then
            Try
                Me.c.Open()
                ' id is set before cargar so that padmin holds the key of the row to load.
                Me.id = id
                Me.padmin.cargar(Me.c)

                ' Convert.ToString turns Nothing or DBNull into an empty string, so a missing text
                ' value loads as empty.
                Me.codigo = Convert.ToString(Me.padmin("codigo"))
                Me.descripcion = Convert.ToString(Me.padmin("descripcion"))
                Me.id = Convert.ToInt32(Me.padmin("id"))
                Me.nombre = Convert.ToString(Me.padmin("nombre"))
                ' This runs last, after every setter above has also written into padmin.
                Me.padmin.reset_modificado()

            Finally
                Me.c.Close()
            End Try
        End If
    End Sub
End Class
