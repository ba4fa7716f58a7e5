''' <summary>
''' Represents one row of public.consignacion_lineas_devoluciones, a cantidad of a producto tied to
''' a devolucion by its integer key. Each setter passes the value to a Dal.Pg.PropAdmin before
''' storing it in a private field. New loads a row by id through padmin.cargar, and insert, update
''' and delete each open the object's own connection, make one padmin call and close it in Finally.
''' </summary>
Public Class LineaDevolucionConsignacion
    Private padmin As Dal.Pg.PropAdmin
    Private c As New Npgsql.NpgsqlConnection(Dal.Pg.ConnString.ConString)
    Private _cantidad As Decimal
    Private _devolucion As Integer
    Private _id As Integer
    Private _producto As Integer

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

    <Dal.Prop("devolucion", "int4", False, False, "")>
    Public Property devolucion() As Integer
        Get
            Return Me._devolucion
        End Get
        Set(ByVal value As Integer)
            Me.padmin("devolucion") = value
            Me._devolucion = value
        End Set
    End Property

    ''' <summary>
    ''' The table and sequence names put consignacion first while the class name puts it last; the
    ''' strings in this attribute and in New are the ones padmin receives.
    ''' </summary>
    <Dal.Prop("id", "int4", True, True, "consignacion_lineas_devoluciones_id_seq")>
    Public Property id() As Integer
        Get
            Return Me._id
        End Get
        Set(ByVal value As Integer)
            Me.padmin("id") = value
            Me._id = value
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
    ''' Inserta el registro activo en la tabla CONSIGNACION_LINEAS_DEVOLUCIONES
    ''' </summary>
    Public Sub insert()
        Try
            Me.c.Open()
            Me.padmin.insert(Me.c, True)
            ' The key padmin holds after the insert is assigned through the setter with an
            ' implicit conversion, so the field and padmin agree on it.
            Me.id = Me.padmin("id")
        Finally
            Me.c.Close()
        End Try

    End Sub

    ''' <summary>
    ''' actualiza el registro activo de la tabla CONSIGNACION_LINEAS_DEVOLUCIONES
    ''' </summary>
    Public Sub update()
        ' No connection is opened when padmin.dirty is False.
        If Not Me.padmin.dirty Then Exit Sub

        Try
            Me.c.Open()
            Me.padmin.update(Me.c)
        Finally
            Me.c.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Borra el registro activo de la tabla CONSIGNACION_LINEAS_DEVOLUCIONES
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
        Me.padmin = New Dal.Pg.PropAdmin(Me, "consignacion_lineas_devoluciones", "public")

        ' With the default Integer.MinValue nothing is loaded, and the fields keep 0 until they
        ' are set.
        If id = Integer.MinValue Then Exit Sub

        Try
            Me.c.Open()

            Me.id = id
            Me.padmin.cargar(Me.c)

            Me.cantidad = Convert.ToDecimal(Me.padmin("cantidad"))
            Me.devolucion = Convert.ToInt32(Me.padmin("devolucion"))
            Me.id = Convert.ToInt32(Me.padmin("id"))
            Me.producto = Convert.ToInt32(Me.padmin("producto"))
            ' Placed after the four setters, each of which has just written into padmin.
            Me.padmin.reset_modificado()
        Finally
            Me.c.Close()
        End Try

    End Sub

End Class
