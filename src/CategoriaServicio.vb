' Keeps one row of categorias_servicios, linking a service product (servicio) to a display
' position (orden), and mirrors the linked Producto's desactivado flag onto the category. Each
' mapped property setter writes its value into the PropAdmin padmin as well as into its backing
' field. insert, update, delete and the loading constructor all go through padmin on the
' instance's own connection. The parameterless insert and update first push desactivado to the
' Producto and then write the category row after BeginTransaction. The shared functions return
' lists from embedded queries and the next order number.
Imports Npgsql
Imports DORSANIA.Dal
Imports DORSANIA.Dal.Pg

Public Class CategoriaServicio

    ''' <summary>
    ''' Not marked with Prop, so it is not written to categorias_servicios; its value is read from,
    ''' and saved to, the Producto referenced by servicio.
    ''' </summary>
    Private _desactivado As Boolean
    Public Property desactivado() As Boolean
        Get
            Return _desactivado
        End Get
        Set(ByVal Value As Boolean)
            _desactivado = Value
        End Set
    End Property

#Region "accessor"

    Private c As New NpgsqlConnection(ConString)
    Private padmin As New PropAdmin(Me, "categorias_servicios", "public")

    Public ReadOnly Property titulo() As String
        Get
            ' Builds a new Producto through ref_producto on every read.
            Return "Categoría de Servicio: " & Me.ref_producto.nombre
        End Get
    End Property

    'servicio --------------------------
    Private _servicio As Integer
    <Prop("servicio", "int4", False, False, "")> _
    Public Property servicio() As Integer
        Get
            Return _servicio
        End Get
        Set(ByVal Value As Integer)
            padmin("servicio") = Value
            _servicio = Value
        End Set
    End Property

    'orden --------------------------
    Private _orden As Integer
    <Prop("orden", "int4", False, False, "")> _
    Public Property orden() As Integer
        Get
            Return _orden
        End Get
        Set(ByVal Value As Integer)
            padmin("orden") = Value
            _orden = Value
        End Set
    End Property

    'id --------------------------
    Private _id As Integer
    <Prop("id", "int4", True, True, "categorias_servicios_id_seq")> _
    Public Property id() As Integer
        Get
            Return _id
        End Get
        Set(ByVal Value As Integer)
            padmin("id") = Value
            _id = Value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Inserts only the category row on a connection owned by the caller, leaving the product
    ''' untouched and opening no transaction; the new id is then read back from padmin.
    ''' </summary>
    Public Overloads Sub insert(ByVal cn As NpgsqlConnection)
        padmin.insert(cn, False)
        Me.id = CInt(padmin("id"))
    End Sub

    Public Overloads Sub insert()

        Dim tr As NpgsqlTransaction = Nothing

        Try

            c.Open()
            tr = c.BeginTransaction

            ' The product flag is saved before the category row, both after BeginTransaction on c.
            Dim prod As Producto = ref_producto()
            prod.desactivado = Me.desactivado
            prod.update()

            padmin.insert(c, False)

            tr.Commit()
            ' id is copied from padmin only after the commit succeeds.
            Me.id = CInt(padmin("id"))

        Catch ex As LlaveDuplicadaException
            tr.Rollback()
            Throw
        Finally
            c.Close()
        End Try

    End Sub

    Public Overloads Sub update()
        If padmin.dirty Then
            Dim tr As NpgsqlTransaction = Nothing
            Try

                c.Open()
                tr = c.BeginTransaction

                Dim prod As Producto = ref_producto()
                prod.desactivado = Me.desactivado
                prod.update()

                padmin.update(c)
                tr.Commit()

            Catch ex As LlaveDuplicadaException
                tr.Rollback()
                Throw
            Finally
                c.Close()
            End Try
        End If
    End Sub

    Public Overloads Function ref_producto() As Producto
        ' Returns a new Producto for the current servicio on each call, so servicio must be set
        ' before calling.
        Return New Producto(Me.servicio)
    End Function

    Public Shared Function siguiente_orden() As Integer
        ' MAX is NULL while the table is empty; the result passes through nz_integer before one is
        ' added.
        Return nz_integer(Query.scalar("SELECT MAX(orden) FROM categorias_servicios")) + 1
    End Function

    Public Shared Function lista() As DataTable
        Return Query.tabla(My.Resources.qry_categorias_servicios, "tabla")
    End Function

    Public Shared Function lista_activos() As DataTable
        Return Query.tabla(My.Resources.qry_categorias_servicios_activos, "tabla")
    End Function

    Public Shared Function lista_productos() As DataTable
        Return Query.tabla(My.Resources.qry_lista_productos_categorias_servicio, "tabla")
    End Function

    Public Shared Function lista_presupuesto() As DataTable
        Return Query.tabla(My.Resources.qry_lista_presupuesto_categorias_servicio, "tabla")
    End Function

    Public Sub delete()
        Try
            c.Open()
            padmin.delete(c)
        Finally
            c.Close()
        End Try
    End Sub

    Public Sub New(Optional ByVal id As Integer = Integer.MinValue)
        If id <> Integer.MinValue Then
            Try
                Me.c.Open()
                'mandamos a cargar la categoria
                Me.id = id
                padmin.cargar(c)
                'asignamos sus valores a las variables
                Me.servicio = Convert.ToInt32(padmin("servicio"))
                Me.desactivado = ref_producto().desactivado
                Me.orden = Convert.ToInt32(padmin("orden"))
                Me.id = Convert.ToInt32(padmin("id"))
                ' Runs after every setter above has written into padmin, so the loaded values
                ' become the starting state.
                padmin.reset_modificado()
            Finally
                Me.c.Close()
            End Try

        End If
    End Sub

End Class
