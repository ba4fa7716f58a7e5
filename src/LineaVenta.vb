''' <summary>
''' Represents one row of public.lineas_ventas and reads, inserts, updates and deletes it through a
''' Dal.Pg.PropAdmin that receives every property write alongside the backing field. Constructing it
''' with an id loads that row over the instance's own connection; without one it starts empty, ready
''' for an insert. Update, delete and two of the insert overloads refuse to write when MesAbierto
''' rejects the accounting date, taken from the parent sale found through idRelacion or supplied by
''' the caller. The parameterless insert and guardar skip that check. Shared functions return a
''' sale's lines as readers or DataTables from resource queries, in a plain or a dollar variant.
''' </summary>
Public Class LineaVenta
    Implements IHijoImportableXls

    ''' <summary>
    ''' Holds the column values that insert, update and delete send; every property setter writes
    ''' here as well as to its field, so values stay in step only when set through the properties.
    ''' </summary>
    Private padmin As Dal.Pg.PropAdmin
    ''' <summary>
    ''' Per-instance connection that the self-contained methods open and close within a single call;
    ''' the overloads that take a connection use the caller's instead.
    ''' </summary>
    Private c As New Npgsql.NpgsqlConnection(Dal.Pg.ConnString.ConString)

    ' FIELDS
    Private _cantidad As Decimal
    Private _descripcion As String
    Private _descuento As Decimal
    Private _descuento_dolares As Decimal
    Private _hoja_trabajo As Integer
    Private _id As Integer
    Private _monto As Decimal
    Private _monto_dolares As Decimal
    Private _producto As Integer
    Private _salida_bodega As Integer
    Private _venta As Integer

    ' PROPERTIES
    <Dal.Prop("cantidad", "numeric", False, False, "")>
    Public Property cantidad() As Decimal
        Get
            Return _cantidad
        End Get
        Set(ByVal value As Decimal)
            padmin.Prop("cantidad") = value
            _cantidad = value
        End Set
    End Property
    <Dal.Prop("descripcion", "varchar", False, False, "")>
    Public Property descripcion() As String
        Get
            Return _descripcion
        End Get
        Set(ByVal value As String)
            padmin.Prop("descripcion") = value
            _descripcion = value
        End Set
    End Property
    <Dal.Prop("descuento", "numeric", False, False, "")>
    Public Property descuento() As Decimal
        Get
            Return _descuento
        End Get
        Set(ByVal value As Decimal)
            padmin.Prop("descuento") = value
            _descuento = value
        End Set
    End Property
    <Dal.Prop("descuento_dolares", "numeric", False, False, "")>
    Public Property descuento_dolares() As Decimal
        Get
            Return _descuento_dolares
        End Get
        Set(ByVal value As Decimal)
            padmin.Prop("descuento_dolares") = value
            _descuento_dolares = value
        End Set
    End Property
    <Dal.Prop("hoja_trabajo", "int4", False, False, "")>
    Public Property hoja_trabajo() As Integer
        Get
            Return _hoja_trabajo
        End Get
        Set(ByVal value As Integer)
            padmin.Prop("hoja_trabajo") = value
            _hoja_trabajo = value
        End Set
    End Property
    ''' <summary>
    ''' id is the only property marked with True flags and a sequence name; after each insert the
    ''' methods read id back from padmin into this property.
    ''' </summary>
    <Dal.Prop("id", "int4", True, True, "lineas_ventas_id_seq")>
    Public Property id() As Integer
        Get
            Return _id
        End Get
        Set(ByVal value As Integer)
            padmin.Prop("id") = value
            _id = value
        End Set
    End Property
    <Dal.Prop("monto", "numeric", False, False, "")>
    Public Property monto() As Decimal
        Get
            Return _monto
        End Get
        Set(ByVal value As Decimal)
            padmin.Prop("monto") = value
            _monto = value
        End Set
    End Property
    <Dal.Prop("monto_dolares", "numeric", False, False, "")>
    Public Property monto_dolares() As Decimal
        Get
            Return _monto_dolares
        End Get
        Set(ByVal value As Decimal)
            padmin.Prop("monto_dolares") = value
            _monto_dolares = value
        End Set
    End Property
    <Dal.Prop("producto", "int4", False, False, "")>
    Public Property producto() As Integer
        Get
            Return _producto
        End Get
        Set(ByVal value As Integer)
            padmin.Prop("producto") = value
            _producto = value
        End Set
    End Property
    <Dal.Prop("salida_bodega", "int4", False, False, "")>
    Public Property salida_bodega() As Integer
        Get
            Return _salida_bodega
        End Get
        Set(ByVal value As Integer)
            padmin.Prop("salida_bodega") = value
            _salida_bodega = value
        End Set
    End Property

#Region "OVERRIDES"
    ''' <summary>
    ''' Inserts over the instance connection with no month check, then copies the id that padmin
    ''' holds after the insert into the property; the connection is closed even when the insert
    ''' throws.
    ''' </summary>
    Public Sub insert()
        Try
            c.Open()
            padmin.insert(c, True)
            id = padmin.Prop("id")
        Finally
            c.Close()
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Integer.MinValue is the sentinel for a new, unsaved line: nothing is loaded and every field
    ''' keeps its default. Any other value is set as id before cargar so the load can locate the
    ''' row.
    ''' </summary>
    Sub New(Optional id As Integer = Integer.MinValue)
        padmin = New Dal.Pg.PropAdmin(Me, "lineas_ventas", "public")

        If id <> Integer.MinValue Then
            Try
                c.Open()
                Me.id = id
                padmin.cargar(c)

                ' The loaded values go through the setters, which also write them back into
                ' padmin; reset_modificado runs only after all of them, so whatever the setters
                ' record in padmin is reset as the last step of loading.
                cantidad = Convert.ToDecimal(padmin.Prop("cantidad"))
                descripcion = Convert.ToString(padmin.Prop("descripcion"))
                descuento = Convert.ToDecimal(padmin.Prop("descuento"))
                descuento_dolares = Convert.ToDecimal(padmin.Prop("descuento_dolares"))
                hoja_trabajo = Convert.ToInt32(padmin.Prop("hoja_trabajo"))
                Me.id = Convert.ToInt32(padmin.Prop("id"))
                monto = Convert.ToDecimal(padmin.Prop("monto"))
                monto_dolares = Convert.ToDecimal(padmin.Prop("monto_dolares"))
                producto = Convert.ToInt32(padmin.Prop("producto"))
                salida_bodega = Convert.ToInt32(padmin.Prop("salida_bodega"))
                idRelacion = Convert.ToInt32(padmin.Prop("idRelacion"))
                padmin.reset_modificado()

            Finally
                c.Close()
            End Try
        End If
    End Sub

#Region "IRELACIONABLE"
    ''' <summary>
    ''' The sale id is stored in _venta and mapped to column venta, while the setter writes it into
    ''' padmin under the key idRelacion, the same key the constructor reads it from.
    ''' </summary>
    <Dal.Prop("venta", "int4", False, False, "")>
    Public Property idRelacion() As Integer Implements IHijoImportableXls.idRelacion
        Get
            Return _venta
        End Get
        Set(value As Integer)
            padmin.Prop("idRelacion") = value
            _venta = value
        End Set
    End Property
#End Region

    Public ReadOnly Property precio_unitario As Decimal
        Get
            ' Worked example: monto 10.00, descuento 1.00, cantidad 3 gives 1/3 rounded to 0.33,
            ' so 9.67. A midpoint rounds to even (0.125 becomes 0.12). A cantidad of 0 gives monto.
            If Me.cantidad = 0 Then Return monto
            Return monto - Decimal.Round(Me.descuento / Me.cantidad, 2, MidpointRounding.ToEven)
        End Get
    End Property
    ''' <summary>
    ''' True when producto is zero or negative: 0 or -5 gives True, 12 gives False.
    ''' </summary>
    Public ReadOnly Property codigo_abierto As Boolean
        Get
            Return Me.producto <= 0
        End Get
    End Property
    ''' <summary>
    ''' Only Integer.MinValue counts as no worksheet; any other value, including the 0 that a new
    ''' unloaded line starts with, gives True.
    ''' </summary>
    Public ReadOnly Property tiene_hoja_trabajo As Boolean
        Get
            Return Me.hoja_trabajo > Integer.MinValue
        End Get
    End Property
    ''' <summary>
    ''' Same rule as tiene_hoja_trabajo, applied to salida_bodega.
    ''' </summary>
    Public ReadOnly Property tiene_salida_bodega As Boolean
        Get
            Return Me.salida_bodega > Integer.MinValue
        End Get
    End Property
    ''' <summary>
    ''' Builds a new Producto from producto on every read and returns its es_compuesto.
    ''' </summary>
    Private ReadOnly Property producto_compuesto As Boolean
        Get
            Return New Producto(Me.producto).es_compuesto
        End Get
    End Property
#Region "INSERCIÓN"
    ''' <param name="ignorarMes">Parametro que permite insertar en meses cerrados</param>
    Public Sub insert(Optional ByVal ignorarMes As Boolean = False)
        ' Unless ignorarMes is True, the parent sale is built from idRelacion to get its
        ' fecha_contable, and a closed month throws MesCerradoException before any connection
        ' opens. The insert itself runs without a transaction.
        If Not ignorarMes And Not MesAbierto.permitido(New Venta(idRelacion).fecha_contable) Then
            Throw New MesCerradoException
        End If
        Try
            c.Open()
            padmin.insert(c, True)
            id = padmin.Prop("id")
        Finally
            c.Close()
        End Try
    End Sub
    ''' <summary>
    ''' For callers that already hold an open connection and know the accounting date, so no Venta
    ''' is built here. The connection is neither opened nor closed, and False is passed to
    ''' padmin.insert where the self-contained inserts pass True.
    ''' </summary>
    Public Sub insert(c As Npgsql.NpgsqlConnection, fecha_contable As Date)
        If Not MesAbierto.permitido(fecha_contable) Then
            Throw New MesCerradoException
        End If
        padmin.insert(c, False)
        id = padmin.Prop("id")
    End Sub
    ''' <param name="c">La conexión se maneja fuera de la transacción</param>
    Public Sub guardar(ByVal c As Npgsql.NpgsqlConnection) Implements IHijoImportableXls.guardar
        ' Import path for IHijoImportableXls: there is no month check and no connection handling,
        ' so the caller controls the connection and any transaction. The new id is copied back as
        ' in the other inserts.
        padmin.insert(c, False)
        Me.id = padmin.Prop("id")
    End Sub
#End Region

    Public Sub update()
        ' The month check runs before the connection opens. The update then runs inside a
        ' transaction that is rolled back on failure before the error is rethrown. t stays Nothing
        ' if Open or BeginTransaction fails, hence the guard before Rollback.
        If Not MesAbierto.permitido(New Venta(idRelacion).fecha_contable) Then
            Throw New MesCerradoException
        End If
        Dim t As Npgsql.NpgsqlTransaction = Nothing
        Try
            c.Open()
            t = c.BeginTransaction
            padmin.update(c)
            t.Commit()
        Catch ex As Exception
            If t IsNot Nothing Then t.Rollback()
            Throw ex
        Finally
            c.Close()
        End Try
    End Sub

    Public Sub delete()
        ' Same month check and transaction pattern as update, applied to a delete.
        If Not MesAbierto.permitido(New Venta(idRelacion).fecha_contable) Then
            Throw New MesCerradoException
        End If
        Dim t As Npgsql.NpgsqlTransaction = Nothing
        Try
            c.Open()
            t = c.BeginTransaction
            padmin.delete(c)
            t.Commit()
        Catch ex As Exception
            If t IsNot Nothing Then t.Rollback()
            Throw ex
        Finally
            c.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Returns the insert statement text from padmin without executing it.
    ''' </summary>
    Public Function sql_insert() As String
        Return padmin.sql_insert(True, False)
    End Function

    ''' <summary>
    ''' The sale id, passed through Utilidades.fix, fills the format placeholder of the chosen
    ''' resource query; dolarizada True selects the dollar variant.
    ''' </summary>
    Public Shared Function reader_lineas(venta As Integer, dolarizada As Boolean) As Npgsql.NpgsqlDataReader
        If dolarizada Then
            Return Dal.Pg.Query.reader(String.Format(My.Resources.qry_lineas_venta_dolarizada, Utilidades.fix(venta, False, False)))
        Else
            Return Dal.Pg.Query.reader(String.Format(My.Resources.qry_lineas_venta, Utilidades.fix(venta, False, False)))
        End If
    End Function
    ''' <summary>
    ''' Runs the same plain query as reader_lineas with dolarizada False, but loads the result into
    ''' a DataTable named tabla.
    ''' </summary>
    Public Shared Function lineas(venta As Integer) As DataTable
        Return Dal.Pg.Query.tabla(String.Format(My.Resources.qry_lineas_venta, Utilidades.fix(venta, False, False)), "tabla")
    End Function
    ''' <summary>
    ''' Dollar counterpart of lineas, using the same query as reader_lineas with dolarizada True.
    ''' </summary>
    Public Shared Function lineasDolares(venta As Integer) As DataTable
        Return Dal.Pg.Query.tabla(String.Format(My.Resources.qry_lineas_venta_dolarizada, Utilidades.fix(venta, False, False)), "tabla")
    End Function
    ''' <summary>
    ''' The print queries pass True as the second argument to Utilidades.fix, where the line queries
    ''' pass False.
    ''' </summary>
    Public Shared Function impresion_reader(venta As Integer, dolarizada As Boolean) As Npgsql.NpgsqlDataReader
        If dolarizada Then
            Return Dal.Pg.Query.reader(String.Format(My.Resources.qry_lineas_impresion_venta_dolarizada, Utilidades.fix(venta, True, False)))
        Else
            Return Dal.Pg.Query.reader(String.Format(My.Resources.qry_lineas_impresion_venta, Utilidades.fix(venta, True, False)))
        End If
    End Function
    Public Shared Function impresion(ByVal venta As Integer, ByVal dolarizada As Boolean) As DataTable
        If dolarizada Then
            Return Dal.Pg.Query.tabla(String.Format(My.Resources.qry_lineas_impresion_venta_dolarizada, Utilidades.fix(venta, True, False)), "tabla")
        Else
            Return Dal.Pg.Query.tabla(String.Format(My.Resources.qry_lineas_impresion_venta, Utilidades.fix(venta, True, False)), "tabla")
        End If

    End Function
    ''' <summary>
    ''' With no connection it uses Dal.Pg.Query.reader. Otherwise it runs on the caller's
    ''' connection, which must already be open, and the returned reader occupies that connection
    ''' until it is closed.
    ''' </summary>
    Public Shared Function lista_productos(ByVal venta As Integer, Optional c As Npgsql.NpgsqlConnection = Nothing) As Npgsql.NpgsqlDataReader
        Dim sql As String
        sql = String.Format(My.Resources.qry_productos_lineas_ventas, Utilidades.fix(venta, True, False))
        If IsNothing(c) Then
            lista_productos = Dal.Pg.Query.reader(sql)
        Else
            lista_productos = (New Npgsql.NpgsqlCommand(sql, c)).ExecuteReader
        End If
    End Function
End Class
