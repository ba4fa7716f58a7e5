' Maps a row of the relaciones table, which links a padre id to a hijo id at a given nivel, to an
' object persisted through PropAdmin on its own connection. A three-argument constructor builds an
' unsaved link. A second insert overload writes it on a caller's connection and reads the new id
' back.
Imports DORSANIA.Dal

Public Class Relacion

    Private _hijo As Integer
    Private _nivel As Integer
    Private _id As Integer
    Private _padre As Integer

    '#!#TABLA relaciones
    '#!#PROPIEDADES
    <Prop("hijo", "int4")> Public Property hijo As Integer 'Identificador único del hijo (int4)
        Get
            Return _hijo
        End Get
        Set(value As Integer)
            padmin("hijo") = value
            _hijo = value
        End Set
    End Property

    <Prop("nivel", "int4")> Public Property nivel As Integer 'nivel (int4)
        Get
            Return _nivel
        End Get
        Set(value As Integer)
            padmin("nivel") = value
            _nivel = value
        End Set
    End Property

    <Prop("id", "int4", True, True, "relaciones_id_seq")> Public Property id As Integer 'ID de la relación (int4)
        Get
            Return _id
        End Get
        Set(value As Integer)
            padmin("id") = value
            _id = value
        End Set
    End Property

    <Prop("padre", "int4")> Public Property padre As Integer 'Identificador único del padre (int4)
        Get
            Return _padre
        End Get
        Set(value As Integer)
            padmin("padre") = value
            _padre = value
        End Set
    End Property
    '#!#FIN_PROPIEDADES

    Private c As New Npgsql.NpgsqlConnection(Dal.Pg.ConnString.ConString)
    Private padmin As New Dal.Pg.PropAdmin(Me, "relaciones", "public")

    ''' <summary>
    ''' Opens and closes this instance's connection. Unlike insert(c), it does not copy the
    ''' generated id back into the id property.
    ''' </summary>
    Public Sub insert()
        Try
            c.Open()
            padmin.insert(c, True)
        Finally
            c.Close()
        End Try
    End Sub

    Public Sub update()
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

    ''' <summary>
    ''' The default Integer.MinValue leaves an empty object. Any other id loads that row through the
    ''' setters, then the modified marks are cleared so update writes only later changes.
    ''' </summary>
    Public Sub New(Optional id As Integer = Integer.MinValue)
        If id <> Integer.MinValue Then
            Try
                c.Open()
                Me.id = id
                padmin.cargar(c)
                hijo = Convert.ToInt32(padmin("hijo"))
                nivel = Convert.ToInt32(padmin("nivel"))
                Me.id = Convert.ToInt32(padmin("id"))
                padre = Convert.ToInt32(padmin("padre"))
                padmin.reset_modificado()
            Finally
                c.Close()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Sets the three columns through their setters so padmin holds them for insert. id stays at
    ''' its default unless insert(c) reads it back.
    ''' </summary>
    Public Sub New(padre As Integer, hijo As Integer, nivel As Integer)
        Me.padre = padre
        Me.hijo = hijo
        Me.nivel = nivel
    End Sub

    ''' <summary>
    ''' The caller must pass an open connection and close it afterwards; nothing here opens or
    ''' closes it.
    ''' </summary>
    Public Sub insert(c As Npgsql.NpgsqlConnection)
        padmin.insert(c, False)
        id = Me.padmin("id")
    End Sub


End Class
