''' <summary>
''' Maps one row of public.lineas_conteos, a cantidad of a producto with observaciones, tied to a
''' conteo that is exposed as idRelacion rather than as a property of its own. It has the usual
''' self-managed insert, update and delete, each opening and closing the instance's connection. It
''' also implements IHijoImportableXls: guardar inserts through a connection supplied by the caller,
''' and idRelacion lets code working through the interface set the conteo column. Setters write to a
''' Dal.Pg.PropAdmin and then to a private field, and New loads a row by id through padmin.cargar.
''' </summary>
Public Class LineaConteo
    Implements IHijoImportableXls
    Private padmin As Dal.Pg.PropAdmin
    Private c As New Npgsql.NpgsqlConnection(Dal.Pg.ConnString.ConString)
    Private _cantidad As Decimal
    Private _id As Integer
    Private _observaciones As String
    Private _producto As Integer
    ''' <summary>
    ''' Backing field for idRelacion; the conteo column reaches padmin only through that property.
    ''' </summary>
    Private _conteo As Integer


    <Dal.Prop("cantidad", "numeric", False, False, "")>
    Public Property cantidad() As Decimal
        Get
            Return Me._cantidad
        End Get
        Set(ByVal value As Decimal)
            Me.padmin("cantidad") = value
            Me._cantidad = value
        End Set
    End Property

    <Dal.Prop("id", "int4", True, True, "lineas_conteos_id_seq")>
    Public Property id() As Integer
        Get
            Return Me._id
        End Get
        Set(ByVal value As Integer)
            Me.padmin("id") = value
            Me._id = value
        End Set
    End Property

    <Dal.Prop("observaciones", "text", False, False, "")>
    Public Property observaciones() As String
        Get
            Return Me._observaciones
        End Get
        Set(ByVal value As String)
            Me.padmin("observaciones") = value
            Me._observaciones = value
        End Set
    End Property

    <Dal.Prop("producto", "int4", False, False, "")>
    Public Property producto() As Integer
        Get
            Return Me._producto
        End Get
        Set(ByVal value As Integer)
            Me.padmin("producto") = value
            Me._producto = value
        End Set
    End Property

    ''' <summary>
    ''' Inserta el registro activo en la tabla LINEAS_CONTEOS
    ''' </summary>
    Public Sub insert()
        Try
            Me.c.Open()
            Me.padmin.insert(Me.c, True)
            ' Reads the key padmin holds after the insert and assigns it through the setter,
            ' converting implicitly from padmin's value.
            Me.id = Me.padmin("id")
        Finally
            Me.c.Close()
        End Try

    End Sub

    ''' <summary>
    ''' actualiza el registro activo de la tabla LINEAS_CONTEOS
    ''' </summary>
    Public Sub update()
        If Not Me.padmin.dirty Then Exit Sub

        Try
            Me.c.Open()
            Me.padmin.update(Me.c)
        Finally
            Me.c.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Borra el registro activo de la tabla LINEAS_CONTEOS
    ''' </summary>
    Public Sub delete()
        Try
            Me.c.Open()
            Me.padmin.delete(Me.c)
        Finally
            Me.c.Close()
        End Try

    End Sub

    Public Sub New(Optional ByVal id As Integer = Integer.MinValue)
        Me.padmin = New Dal.Pg.PropAdmin(Me, "lineas_conteos", "public")

        If id = Integer.MinValue Then Exit Sub

        Try
            Me.c.Open()

            Me.id = id
            ' cargar runs after the id setter on the previous line has written the key into
            ' padmin.
            Me.padmin.cargar(Me.c)

            Me.cantidad = Convert.ToDecimal(Me.padmin("cantidad"))
            ' The conteo column is loaded through idRelacion, the property it is mapped to.
            Me.idRelacion = Convert.ToInt32(Me.padmin("idRelacion"))
            Me.id = Convert.ToInt32(Me.padmin("id"))
            Me.observaciones = Convert.ToString(Me.padmin("observaciones"))
            Me.producto = Convert.ToInt32(Me.padmin("producto"))
            ' Comes after all the setters, each of which has just written into padmin; update only
            ' acts when padmin.dirty is set.
            Me.padmin.reset_modificado()
        Finally
            Me.c.Close()
        End Try

    End Sub

    ''' <summary>
    ''' The attribute maps the conteo column to this property; padmin keys it by the property
    ''' name, idRelacion.
    ''' </summary>
    <Dal.Prop("conteo", "int4", False, False, "")>
    Public Property idRelacion() As Integer Implements IHijoImportableXls.idRelacion
        Get
            Return Me._conteo
        End Get
        Set(ByVal value As Integer)
            Me.padmin("idRelacion") = value
            Me._conteo = value
        End Set
    End Property

    Public Sub guardar(ByVal cn As Npgsql.NpgsqlConnection) Implements IHijoImportableXls.guardar
        ' Uses the caller's connection without opening or closing it, so the caller controls that
        ' connection's state, whereas the class's own methods open it before every padmin call. It
        ' passes False where insert passes True.
        Me.padmin.insert(cn, False)
        ' The generated key is read back into id, just as in insert.
        Me.id = Me.padmin("id")
    End Sub

End Class
