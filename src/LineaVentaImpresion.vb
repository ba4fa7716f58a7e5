' Maps a printable sale line in lineas_ventas_impresion onto an object whose setters mirror each
' value into a Dal.Pg.PropAdmin that loads and writes the row, with idRelacion holding the parent
' venta. insert and delete first load the parent Venta and throw MesCerradoException when its
' fecha_contable falls in a month MesAbierto does not permit; update and guardar make no such
' check. Shared functions return the lines of one sale, in local currency or in dollars, as a
' DataTable or a reader. Integer.MinValue marks unset ids, which tiene_hoja_trabajo and
' tiene_salida_bodega test.
Imports Npgsql
Imports System.Data

Public Class LineaVentaImpresion : Implements IHijoImportableXls
    Private padmin As Dal.Pg.PropAdmin
    ''' <summary>
    ''' Per-instance connection, opened and closed around each operation; guardar uses the
    ''' connection it is given.
    ''' </summary>
    Private c As New NpgsqlConnection(Dal.Pg.ConnString.ConString)
    Private _cantidad As Decimal
    Private _codigo As String
    Private _descripcion As String
    Private _descuento As Decimal
    Private _descuento_dolares As Decimal
    Private _hoja_trabajo As Integer
    Private _id As Integer
    Private _linea_salida_bodega As Integer
    Private _linea_venta As Integer
    Private _monto As Decimal
    Private _monto_dolares As Decimal
    Private _orden As Integer
    Private _venta As Integer

    <Dal.Prop("cantidad", "numeric", False, False, "")>
    Public Property cantidad As Decimal
        Get
            Return _cantidad
        End Get
        Set(value As Decimal)
            padmin("cantidad") = value
            _cantidad = value
        End Set
    End Property

    <Dal.Prop("codigo", "text", False, False, "")>
    Public Property codigo As String
        Get
            Return _codigo
        End Get
        Set(value As String)
            padmin("codigo") = value
            _codigo = value
        End Set
    End Property

    <Dal.Prop("descripcion", "text", False, False, "")>
    Public Property descripcion As String
        Get
            Return _descripcion
        End Get
        Set(value As String)
            padmin("descripcion") = value
            _descripcion = value
        End Set
    End Property

    <Dal.Prop("descuento", "numeric", False, False, "")>
    Public Property descuento As Decimal
        Get
            Return _descuento
        End Get
        Set(value As Decimal)
            padmin("descuento") = value
            _descuento = value
        End Set
    End Property

    <Dal.Prop("descuento_dolares", "numeric", False, False, "")>
    Public Property descuento_dolares As Decimal
        Get
            Return _descuento_dolares
        End Get
        Set(value As Decimal)
            padmin("descuento_dolares") = value
            _descuento_dolares = value
        End Set
    End Property

    <Dal.Prop("hoja_trabajo", "int4", False, False, "")>
    Public Property hoja_trabajo As Integer
        Get
            Return _hoja_trabajo
        End Get
        Set(value As Integer)
            padmin("hoja_trabajo") = value
            _hoja_trabajo = value
        End Set
    End Property

    ''' <summary>
    ''' Key column; the attribute names the sequence, and insert reads the generated value back from
    ''' PropAdmin.
    ''' </summary>
    <Dal.Prop("id", "int4", True, True, "lineas_ventas_impresion_id_seq")>
    Public Property id As Integer
        Get
            Return _id
        End Get
        Set(value As Integer)
            padmin("id") = value
            _id = value
        End Set
    End Property

    <Dal.Prop("linea_salida_bodega", "int4", False, False, "")>
    Public Property linea_salida_bodega As Integer
        Get
            Return _linea_salida_bodega
        End Get
        Set(value As Integer)
            padmin("linea_salida_bodega") = value
            _linea_salida_bodega = value
        End Set
    End Property

    <Dal.Prop("linea_venta", "int4", False, False, "")>
    Public Property linea_venta As Integer
        Get
            Return _linea_venta
        End Get
        Set(value As Integer)
            padmin("linea_venta") = value
            _linea_venta = value
        End Set
    End Property

    <Dal.Prop("monto", "numeric", False, False, "")>
    Public Property monto As Decimal
        Get
            Return _monto
        End Get
        Set(value As Decimal)
            padmin("monto") = value
            _monto = value
        End Set
    End Property

    <Dal.Prop("monto_dolares", "numeric", False, False, "")>
    Public Property monto_dolares As Decimal
        Get
            Return _monto_dolares
        End Get
        Set(value As Decimal)
            padmin("monto_dolares") = value
            _monto_dolares = value
        End Set
    End Property

    <Dal.Prop("orden", "int4", False, False, "")>
    Public Property orden As Integer
        Get
            Return _orden
        End Get
        Set(value As Integer)
            padmin("orden") = value
            _orden = value
        End Set
    End Property

    Public Sub update()
        ' Returns without opening the connection when PropAdmin has no pending changes.
        If padmin.dirty Then
            Try
                c.Open()
                padmin.update(c)
            Finally
                c.Close()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' With the default Integer.MinValue nothing is loaded. Otherwise id is set first so cargar
    ''' reads that row. Every column is copied back through the setters to keep fields and PropAdmin
    ''' equal, and the modified state is then reset.
    ''' </summary>
    Public Sub New(Optional ByVal id As Integer = Integer.MinValue)
        padmin = New Dal.Pg.PropAdmin(Me, "lineas_ventas_impresion", "public")
        If id <> Integer.MinValue Then
            Try
                c.Open()
                Me.id = id
                padmin.cargar(c)
                Me.cantidad = Convert.ToDecimal(padmin("cantidad"))
                Me.codigo = Convert.ToString(padmin("codigo"))
                Me.descripcion = Convert.ToString(padmin("descripcion"))
                Me.descuento = Convert.ToDecimal(padmin("descuento"))
                Me.descuento_dolares = Convert.ToDecimal(padmin("descuento_dolares"))
                Me.hoja_trabajo = Convert.ToInt32(padmin("hoja_trabajo"))
                Me.id = Convert.ToInt32(padmin("id"))
                Me.linea_salida_bodega = Convert.ToInt32(padmin("linea_salida_bodega"))
                Me.linea_venta = Convert.ToInt32(padmin("linea_venta"))
                Me.monto = Convert.ToDecimal(padmin("monto"))
                Me.monto_dolares = Convert.ToDecimal(padmin("monto_dolares"))
                Me.orden = Convert.ToInt32(padmin("orden"))
                Me.idRelacion = Convert.ToInt32(padmin("idRelacion"))
                padmin.reset_modificado()
            Finally
                c.Close()
            End Try
        End If
    End Sub

    <Dal.Prop("venta", "int4", False, False, "")>
    Public Property idRelacion As Integer Implements IHijoImportableXls.idRelacion
        Get
            Return _venta
        End Get
        Set(value As Integer)
            padmin("idRelacion") = value
            _venta = value
        End Set
    End Property

    ''' <summary>
    ''' Amount minus the per-unit share of the discount, rounded to two decimals with banker's
    ''' rounding. With zero quantity the discount is not applied and monto is returned. Example:
    ''' monto 100, descuento 15 and cantidad 4 give 15/4 = 3.75 and a result of 96.25. Descuento
    ''' 0.25 over cantidad 2 gives 0.125, which rounds to 0.12.
    ''' </summary>
    Public ReadOnly Property precio_unitario() As Decimal
        Get
            If cantidad = 0 Then Return monto
            Return monto - Math.Round(descuento / cantidad, 2, MidpointRounding.ToEven)
        End Get
    End Property

    ''' <summary>
    ''' Only the Integer.MinValue marker counts as no worksheet; any other value, including 0,
    ''' counts as present.
    ''' </summary>
    Public ReadOnly Property tiene_hoja_trabajo() As Boolean
        Get
            Return (hoja_trabajo > Integer.MinValue)
        End Get
    End Property

    Public ReadOnly Property tiene_salida_bodega() As Boolean
        Get
            Return (linea_salida_bodega > Integer.MinValue)
        End Get
    End Property

    Public Sub insert(Optional ByVal ignorarMes As Boolean = False)
        ' Because And does not short-circuit, the parent Venta is loaded and permitido is called
        ' even when ignorarMes is True; the flag only decides whether a closed month throws.
        If Not ignorarMes And Not MesAbierto.permitido(New Venta(idRelacion).fecha_contable) Then
            Throw New MesCerradoException
        End If
        Try
            c.Open()
            padmin.insert(c, True)
            ' On success id receives the key produced by the insert; the Finally closes the
            ' connection either way.
            id = padmin("id")
        Finally
            c.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Import path: inserts on the caller's connection without the month check that insert
    ''' performs.
    ''' </summary>
    Public Sub guardar(ByVal c As NpgsqlConnection) Implements IHijoImportableXls.guardar
        padmin.insert(c, False)
        id = padmin("id")
    End Sub

    Public Sub delete()
        ' The month check comes before any connection is opened, so a closed month leaves the row
        ' untouched.
        If Not MesAbierto.permitido(New Venta(Me.idRelacion).fecha_contable) Then
            Throw New MesCerradoException
        End If
        ' Declared outside the Try so the Catch can tell whether BeginTransaction was reached
        ' before rolling back.
        Dim t As NpgsqlTransaction = Nothing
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
    ''' Formats the stored query with the sale number passed through Utilidades.fix and returns the
    ''' rows as a DataTable named "tabla"; lineasDolares does the same with the dollar query.
    ''' </summary>
    Public Shared Function lineas(ByVal venta As Integer) As DataTable
        Dim sql As String = String.Format(My.Resources.qry_lineas_venta_impresion, Utilidades.fix(venta, False, False))
        Return Dal.Pg.Query.tabla(sql, "tabla")
    End Function

    Public Shared Function lineasDolares(ByVal venta As Integer) As DataTable
        Dim sql As String = String.Format(My.Resources.qry_lineas_venta_dolarizada_impresion, Utilidades.fix(venta, False, False))
        Return Dal.Pg.Query.tabla(sql, "tabla")
    End Function

    ''' <summary>
    ''' Picks the same two queries as lineas and lineasDolares, chosen by dolarizada, but returns
    ''' them as a data reader.
    ''' </summary>
    Public Shared Function reader_lineas(ByVal venta As Integer, ByVal dolarizada As Boolean) As NpgsqlDataReader
        If dolarizada Then
            Return Dal.Pg.Query.reader(String.Format(My.Resources.qry_lineas_venta_dolarizada_impresion, Utilidades.fix(venta, False, False)))
        Else
            Return Dal.Pg.Query.reader(String.Format(My.Resources.qry_lineas_venta_impresion, Utilidades.fix(venta, False, False)))
        End If
    End Function
End Class
