''' <summary>
''' Maps a rubros_presupuestos_proyecto row holding a name and an income flag. Setters mirror values
''' into padmin. insert, update, delete and the loading constructor each open the instance's
''' connection for one call and close it in Finally.
''' </summary>
Public Class RubroPresupuestoProyecto
    Private padmin As New Dal.Pg.PropAdmin(Me, "rubros_presupuestos_proyecto", "public")
    Private c As New Npgsql.NpgsqlConnection(Dal.Pg.ConnString.ConString)
    Private _nombre As String
    Private _es_ingreso As Boolean
    Private _id As Integer
    <Dal.Prop("nombre", "varchar", False, False, "")>Public Property nombre As String
        Get
            Return _nombre
        End Get
        Set
            padmin.Item("nombre") = Value
            _nombre = Value
        End Set
    End Property
    <Dal.Prop("es_ingreso", "bool", False, False, "")>Public Property es_ingreso As Boolean
        Get
            Return _es_ingreso
        End Get
        Set
            padmin.Item("es_ingreso") = Value
            _es_ingreso = Value
        End Set
    End Property
    ''' <summary>
    ''' Unlike the sequence-backed id properties in the other classes, this attribute names no
    ''' sequence and passes False as its fourth argument.
    ''' </summary>
    <Dal.Prop("id", "int4", True, False, "")>Public Property id As Integer
        Get
            Return _id
        End Get
        Set
            padmin.Item("id") = Value
            _id = Value
        End Set
    End Property
    Public Sub insert()
        Try
            c.Open()
            padmin.insert(c, True)
            ' Copies the key padmin holds after the insert back into the property.
            Me.id=padmin.Item("id")
        Finally
            c.Close()
        End Try
    End Sub
    Public Sub update()
        ' No query runs when nothing has changed.
        If Not padmin.dirty Then Exit Sub
        Try
            c.Open()
            padmin.update(c)
        Finally
            c.Close()
        End Try
    End Sub
    Public Sub delete()
        Try
            c.Open()
            padmin.delete(c)
        Finally
            c.Close()
        End Try
    End Sub
    Sub New(Optional id As Integer = Integer.MinValue)
        ' Integer.MinValue yields an empty, unsaved rubro.
        If id = Integer.MinValue Then Exit Sub
        Try
            c.Open()
            Me.id = id
            padmin.cargar(c)
            nombre = Convert.ToString(padmin.Item("nombre"))
            es_ingreso = Convert.ToBoolean(padmin.Item("es_ingreso"))
            Me.id = Convert.ToInt32(padmin.Item("id"))
            ' The loading setters above also wrote padmin; this clears that so update sees no
            ' change.
            padmin.reset_modificado()
        Finally
            c.Close()
        End Try
    End Sub
End Class
