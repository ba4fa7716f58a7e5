' Maps one row of the public encargados_servicios table to an object and offers shared queries
' that list those rows. Each mapped property setter writes both a private field and the matching
' entry in a Dal.Pg.PropAdmin keyed by column name. The constructor's load, insert, update and
' delete all go through that PropAdmin. Instance operations open and close the object's own
' connection, except the insert overload that takes a caller's connection.
Imports Npgsql
Imports DORSANIA.Dal

Public Class EncargadoServicio

    'lo utilizo especificamente para obtener nombre encargado de servicio
    ReadOnly Property titulo() As String
        Get
            ' Builds a new Contacto from the contacto id on every read of the property, so the
            ' text always follows the current contacto value.
            Dim c As New Contacto(contacto)
            Return "Encargado de Servicio: " & c.nombre_persona
        End Get
    End Property

    ''' <summary>
    ''' Each Prop attribute names the column and its PostgreSQL type. The setter keeps padmin and
    ''' the backing field equal, and every mapped property below repeats that pattern.
    ''' </summary>
    <Prop("contacto", "int4", False)>
    Public Property contacto() As Integer
        Get
            Return _contacto
        End Get
        Set(value As Integer)
            padmin("contacto") = value
            _contacto = value
        End Set
    End Property
    <Prop("desactivado", "bool", False)>
    Public Property desactivado() As Boolean
        Get
            Return _desactivado
        End Get
        Set(value As Boolean)
            padmin("desactivado") = value
            _desactivado = value
        End Set
    End Property
    <Prop("dobles", "int4", False)>
    Public Property dobles() As Integer
        Get
            Return _dobles
        End Get
        Set(value As Integer)
            padmin("dobles") = value
            _dobles = value
        End Set
    End Property
    <Prop("extras", "int4", False)>
    Public Property extras() As Integer
        Get
            Return _extras
        End Get
        Set(value As Integer)
            padmin("extras") = value
            _extras = value
        End Set
    End Property
    ''' <summary>
    ''' Unlike the other columns, id carries two extra flags and the name of its sequence in the
    ''' Prop attribute.
    ''' </summary>
    <Prop("id", "int4", True, True, "encargados_servicios_id_seq")>
    Public Property id() As Integer
        Get
            Return _id
        End Get
        Set(value As Integer)
            padmin("id") = value
            _id = value
        End Set
    End Property
    <Prop("orden", "int4", False)>
    Public Property orden() As Integer
        Get
            Return _orden
        End Get
        Set(value As Integer)
            padmin("orden") = value
            _orden = value
        End Set
    End Property
    <Prop("ordinarias", "int4", False)>
    Public Property ordinarias() As Integer
        Get
            Return _ordinarias
        End Get
        Set(value As Integer)
            padmin("ordinarias") = value
            _ordinarias = value
        End Set
    End Property

    ''' <summary>
    ''' Inserts on a connection the caller owns and leaves it open, so the row can be part of the
    ''' caller's work. Afterwards id is read back from padmin so the property matches the stored
    ''' key.
    ''' </summary>
    Sub insert(cn As NpgsqlConnection)
        padmin.insert(cn, False)
        id = CInt(padmin("id"))
    End Sub
    Function ref_contacto() As Contacto
        Return New Contacto(contacto)
    End Function
    ''' <summary>
    ''' MAX(orden) is NULL on an empty table. The value goes through nz_integer before the +1, so a
    ''' highest orden of 7 gives 8.
    ''' </summary>
    Shared Function siguiente_orden() As Integer
        Return nz_integer(Dal.Pg.Query.scalar("SELECT MAX(orden) FROM encargados_servicios")) + 1
    End Function
    Shared Function lista() As DataTable
        Return Dal.Pg.Query.tabla(My.Resources.qry_encargados_servicios, "tabla")
    End Function
    Shared Function lista_activos() As DataTable
        Return Dal.Pg.Query.tabla(My.Resources.qry_encargados_servicios_activos, "tabla")
    End Function

    ''' <summary>
    ''' Rows are sorted by orden, and the display name is built by the database function
    ''' nombre_cliente.
    ''' </summary>
    Shared Function lista_combo() As DataTable
        Return Dal.Pg.Query.tabla("SELECT es.id, nombre_cliente(contactos.nombres, contactos.apellidos, NULL) AS nombre FROM encargados_servicios es JOIN contactos ON es.contacto=contactos.id ORDER BY orden", "tabla")
    End Function
    ''' <summary>
    ''' The first SELECT adds a blank choice with id 0, equal to NO_ASIGNADO. DISTINCT collapses an
    ''' encargado linked to several codigos of the same tipo into one row, and orden is selected so
    ''' the union can be sorted by it. tipoReferencia goes through fix before being placed in the
    ''' SQL.
    ''' </summary>
    Shared Function lista_combo(tipoReferencia As Integer) As DataTable
        Return Dal.Pg.Query.tabla(String.Format("SELECT 0 as id, '' AS nombre, 0 as orden UNION ALL SELECT DISTINCT es.id, nombre_cliente(contactos.nombres, contactos.apellidos, NULL) AS nombre, orden FROM encargados_servicios es JOIN referencias.codigos rc on es.id=rc.encargado JOIN contactos ON es.contacto=contactos.id WHERE rc.tipo={0} ORDER BY orden", fix(tipoReferencia, True, False)), "tabla")
    End Function

    ''' <summary>
    ''' Opens the object's own connection and closes it in Finally even if the insert throws. id is
    ''' then copied back from padmin.
    ''' </summary>
    Sub insert()
        Try
            c.Open()
            padmin.insert(c, True)
            id = CInt(padmin("id"))
        Finally
            c.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Skips the database round trip entirely when padmin reports no changes.
    ''' </summary>
    Sub update()
        If padmin.dirty Then
            Try
                c.Open()
                padmin.update(c)
            Finally
                c.Close()
            End Try
        End If
    End Sub
    Sub delete()
        Try
            c.Open()
            padmin.delete(c)
        Finally
            c.Close()
        End Try
    End Sub
    ''' <summary>
    ''' padmin tracks the column values for this object. c is a connection per object, opened only
    ''' for the length of each operation.
    ''' </summary>
    Dim padmin As Dal.Pg.PropAdmin
    Dim c As New NpgsqlConnection(Dal.Pg.ConnString.ConString)
    Dim _contacto As Integer
    Dim _desactivado As Boolean
    Dim _dobles As Integer
    Dim _extras As Integer
    Dim _id As Integer
    Dim _orden As Integer
    Dim _ordinarias As Integer

    ''' <summary>
    ''' Integer.MinValue marks a new, unsaved record and skips loading. Any other value is the id of
    ''' the row to load.
    ''' </summary>
    Sub New(Optional id As Integer = Integer.MinValue)

        padmin = New Dal.Pg.PropAdmin(Me, "encargados_servicios", "public")

        If id <> Integer.MinValue Then
            Try
                c.Open()

                ' Set before cargar so padmin holds the key when the load runs; it is set again
                ' from the loaded row below.
                Me.id = id
                padmin.cargar(c)

                ' Copies the loaded values through the setters, which also write them back into
                ' padmin.
                contacto = Convert.ToInt32(padmin("contacto"))
                desactivado = Convert.ToBoolean(padmin("desactivado"))
                dobles = Convert.ToInt32(padmin("dobles"))
                extras = Convert.ToInt32(padmin("extras"))
                Me.id = Convert.ToInt32(padmin("id"))
                orden = Convert.ToInt32(padmin("orden"))
                ordinarias = Convert.ToInt32(padmin("ordinarias"))

                ' Runs after the copies so those setter writes aren't left recorded as
                ' modifications.
                padmin.reset_modificado()

            Finally
                c.Close()
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Equals the id 0 given to the blank row in lista_combo(tipoReferencia).
    ''' </summary>
    Public Const NO_ASIGNADO = 0

End Class
