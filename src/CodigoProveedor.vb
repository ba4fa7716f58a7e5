' Represents one row of productos_codigos_proveedores: a code tied by integer ids to a Producto
' and to a supplier Contacto. Setters store each value in both a field and a Dal.Pg.PropAdmin.
' That PropAdmin does the loading, insert, update and delete over the instance's own Npgsql
' connection, which is opened and closed per call. Passing an id to the constructor loads the row.
' Insert reads the new id back from padmin, and update writes only when padmin reports changes.
Imports Npgsql

Public Class CodigoProveedor

    Private padmin As Dal.Pg.PropAdmin
    Private c As NpgsqlConnection = New NpgsqlConnection(Dal.Pg.ConnString.ConString)

    Private _codigo As String
    <Dal.Prop("codigo", "varchar", False, False, "")>
    Public Shadows Property codigo() As String
        Get
            Return _codigo
        End Get
        Set(ByVal Value As String)
            padmin.item("codigo") = Value
            _codigo = Value
        End Set
    End Property

    Private _id As Integer
    <Dal.Prop("id", "int4", True, True, "productos_codigos_proveedores_id_seq")>
    Public Shadows Property id() As Integer
        Get
            Return _id
        End Get
        Set(ByVal Value As Integer)
            padmin.item("id") = Value
            _id = Value
        End Set
    End Property

    Default ReadOnly Property titulo(ByVal nuevo As Boolean) As String
        Get
            If nuevo = True Then
                Return "< nuevo código de proveedor >: " & codigo
            Else
                ' Each read builds a new Contacto through ref_proveedor, so every title of a saved
                ' record costs one Contacto construction.
                Return String.Format("Código de Proveedor: {0} - {1}", ref_proveedor.nombre_completo, codigo)
            End If
        End Get
    End Property

    Private _producto As Integer
    <Dal.Prop("producto", "int4", False, False, "")>
    Public Shadows Property producto() As Integer
        Get
            Return _producto
        End Get
        Set(ByVal Value As Integer)
            padmin.item("producto") = Value
            _producto = Value
        End Set
    End Property

    ''' <summary>
    ''' Nothing is cached here. Each call constructs a fresh object from the current producto id,
    ''' and ref_proveedor does the same for proveedor.
    ''' </summary>
    Public Function ref_producto() As Producto
        Return New Producto(producto)
    End Function

    Private _proveedor As Integer
    <Dal.Prop("proveedor", "int4", False, False, "")>
    Public Shadows Property proveedor() As Integer
        Get
            Return _proveedor
        End Get
        Set(ByVal Value As Integer)
            padmin.item("proveedor") = Value
            _proveedor = Value
        End Set
    End Property

    Public Function ref_proveedor() As Contacto
        Return New Contacto(proveedor)
    End Function

    Public Shared Function lista(Optional ByVal idProveedor As Integer = 0) As DataTable

        ' Zero or a negative id, including the default, fills the resource query's placeholder
        ' with an empty string. The result then covers every supplier.
        If idProveedor <= 0 Then
            Return Dal.Pg.Query.tabla(String.Format(My.Resources.Resources.qry_lista_codigos_proveedores, ""), "tabla")
        Else
            ' A positive id fills the placeholder with a WHERE on contactos.id. For example,
            ' lista(7) restricts the rows to contact 7.
            Return Dal.Pg.Query.tabla(String.Format(My.Resources.Resources.qry_lista_codigos_proveedores, "WHERE contactos.id = " & Utilidades.fix(idProveedor)), "tabla")
        End If

    End Function

    Public Shadows Sub insert()
        Try
            c.Open()
            padmin.insert(c, True)

            'Tomar inmediatamente su ID.
            id = padmin.item("id")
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

    '''<summary>Construye una copia nueva. Si no se especifica el ID, se devuelve
    '''un objeto sin datos. De lo contrario se devuelve una referencia a un objeto
    '''existente en el Dbase.</summary>
    Public Sub New(Optional ByVal id As Integer = Integer.MinValue)
        '* Inicializar padmin SIEMPRE.
        padmin = New Dal.Pg.PropAdmin(Me, "productos_codigos_proveedores", "public")

        ' Integer.MinValue is the only value that means a new, empty object. An id of 0 or any
        ' negative id still goes through the load.
        If id <> Integer.MinValue Then
            '* Cargar objeto existente. * 
            Try
                'Cargar los datos a memoria.
                c.Open()
                ' The id is set before cargar, which receives only the connection. The row it
                ' loads is therefore identified through what padmin already holds.
                Me.id = id
                padmin.cargar(c)

                ' Loaded values are copied out of padmin through the setters, which also write
                ' them straight back into padmin.
                codigo = Convert.ToString(padmin.item("codigo"))
                Me.id = Convert.ToInt32(padmin.item("id"))
                producto = Convert.ToInt32(padmin.item("producto"))
                proveedor = Convert.ToInt32(padmin.item("proveedor"))

                ' This runs last, after every setter write above, so the loaded values themselves
                ' do not count as pending changes when update checks padmin.dirty.
                padmin.reset_modificado()
            Finally
                c.Close()
            End Try
        End If

    End Sub

End Class
