' Maps one row of referencias.unidades_hojas, which holds a unidad id and a hoja_trabajo id, onto
' an object whose setters write into both padmin and a backing field. Constructing it with an id
' loads the row; constructing it without one gives a blank instance for insert. insert, update and
' delete each open and close the instance's own connection, releasing it in Finally even when the
' statement fails.
Imports Npgsql
Public Class UnidadHoja

    Private padmin As Dal.Pg.PropAdmin
    Private c As New NpgsqlConnection(Dal.Pg.ConnString.ConString)

    Private _hoja_trabajo As Integer
    <Dal.Prop("hoja_trabajo", "integer", False, False, "")> _
    Public Property hoja_trabajo() As Integer
        Set(value As Integer)
            padmin("hoja_trabajo") = value
            _hoja_trabajo = value
        End Set
        Get
            hoja_trabajo = _hoja_trabajo
        End Get
    End Property
    Private _id As Integer
    <Dal.Prop("id", "integer", True, True, "referencias.unidades_hojas_id_seq")> _
    Public Property id() As Integer
        Set(value As Integer)
            padmin("id") = value
            _id = value
        End Set
        Get
            id = _id
        End Get
    End Property
    Private _unidad As Integer
    <Dal.Prop("unidad", "integer", False, False, "")> _
    Public Property unidad() As Integer
        Set(value As Integer)
            padmin("unidad") = value
            _unidad = value
        End Set
        Get
            unidad = _unidad
        End Get
    End Property

    Public Sub insert()
        Try
            c.Open()
            padmin.insert(c, True)
            ' The id is only known after the insert, so it is read back from padmin, converted to
            ' Int32 and pushed through the setter.
            id = Convert.ToInt32(padmin("id"))
        Finally
            c.Close()
        End Try
    End Sub
    Public Sub update()
        ' When padmin is not dirty, the method returns without opening c.
        If padmin.dirty Then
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
    Sub New(Optional id As Integer = Integer.MinValue)
        padmin = New Dal.Pg.PropAdmin(Me, "unidades_hojas", "referencias")
        If id <> Integer.MinValue Then
            Try
                c.Open()
                ' The key is set first so padmin holds it when cargar runs; the loaded id then
                ' overwrites it.
                Me.id = id
                padmin.cargar(c)
                hoja_trabajo = Convert.ToInt32(padmin("hoja_trabajo"))
                Me.id = Convert.ToInt32(padmin("id"))
                unidad = Convert.ToInt32(padmin("unidad"))
                ' This runs after all the setters, so every write made while loading comes before
                ' it.
                padmin.reset_modificado()
            Finally
                c.Close()
            End Try
        End If
    End Sub

End Class
