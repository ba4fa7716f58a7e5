''' <summary>
''' Maps a tipos_anticipos_recibos row holding only a nombre and an id. Setters mirror values into
''' padmin, and each operation opens and closes the instance's connection around its call.
''' </summary>
Public Class TipoAnticipoRecibo
#Region "Modelo"
    Private padmin As New Dal.Pg.PropAdmin(Me, "tipos_anticipos_recibos", "public")
    Private c As New Npgsql.NpgsqlConnection(Dal.Pg.ConnString.ConString)
    Private _nombre As String
    Private _id As Integer
    <Dal.Prop("nombre", "varchar", False, False, "")> Public Property nombre As String
        Get
            Return _nombre
        End Get
        Set(value As String)
            padmin.Item("nombre") = value
            _nombre = value
        End Set
    End Property
    ''' <summary>
    ''' As in RubroPresupuestoProyecto, the id attribute names no sequence.
    ''' </summary>
    <Dal.Prop("id", "int4", True, False, "")> Public Property id As Integer
        Get
            Return _id
        End Get
        Set(value As Integer)
            padmin.Item("id") = value
            _id = value
        End Set
    End Property
    Public Sub insert()
        Try
            c.Open()
            ' Unlike most classes here, the id is not read back from padmin after inserting, so
            ' the property keeps whatever was set before.
            padmin.insert(c, True)
        Finally
            c.Close()
        End Try
    End Sub
    Public Sub update()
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
        ' Integer.MinValue leaves a blank, unsaved tipo.
        If id = Integer.MinValue Then Exit Sub

        Try
            c.Open()
            Me.id = id
            padmin.cargar(c)
            Me.nombre = Convert.ToString(padmin.Item("nombre"))
            Me.id = Convert.ToInt32(padmin.Item("id"))
            ' Runs last, so the loading setters leave nothing pending for update.
            padmin.reset_modificado()
        Finally
            c.Close()
        End Try
    End Sub
#End Region

End Class
