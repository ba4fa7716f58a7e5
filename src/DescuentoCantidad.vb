' Maps one row of motor.descuentos_cantidad, a quantity discount with a date range, to an object
' whose property setters also write each value into a Pg.PropAdmin that performs the load, insert,
' update and delete. The constructor either leaves a blank object or, given an id, loads that row
' and copies its columns into the properties. insert, update and delete each open the instance's
' own connection around a single PropAdmin call. Shared helpers list discounts filtered by the
' state a database function reports, and an instance helper lists the products linked to this
' discount.
Imports DORSANIA.Dal
Imports Npgsql
Public Class DescuentoCantidad
    ''' <summary>
    ''' Every setter writes into it, so New builds it before any property is touched.
    ''' </summary>
    Dim padmin As Pg.PropAdmin
    ''' <summary>
    ''' The field initializer runs before the constructor body, so the connection already exists
    ''' when New loads a row; each data method opens and closes it within its own call.
    ''' </summary>
    Dim c As New NpgsqlConnection(Pg.ConnString.ConString)
    Private _descripcion As String
    <Prop("descripcion", "text", False, False, "")>
    Public Property descripcion As String
        Get
            Return _descripcion
        End Get
        Set(value As String)
            padmin("descripcion") = value
            _descripcion = value
        End Set
    End Property
    Private _fecha_fin As Date
    <Prop("fecha_fin", "date", False, False, "")>
    Public Property fecha_fin As Date
        Get
            Return _fecha_fin
        End Get
        Set(value As Date)
            padmin("fecha_fin") = value
            _fecha_fin = value
        End Set
    End Property
    Private _fecha_inicio As Date
    <Prop("fecha_inicio", "date", False, False, "")>
    Public Property fecha_inicio As Date
        Get
            Return _fecha_inicio
        End Get
        Set(value As Date)
            padmin("fecha_inicio") = value
            _fecha_inicio = value
        End Set
    End Property
    Private _id As Integer
    <Prop("id", "integer", True, True, "motor.descuentos_cantidad_id_seq")>
    Public Property id As Integer
        Get
            Return _id
        End Get
        Set(value As Integer)
            padmin("id") = value
            _id = value
        End Set
    End Property
    Private _incluye As Decimal
    <Prop("incluye", "numeric", False, False, "")>
    Public Property incluye As Decimal
        Get
            Return _incluye
        End Get
        Set(value As Decimal)
            padmin("incluye") = value
            _incluye = value
        End Set
    End Property
    Private _monto_descuento As Decimal
    <Prop("monto_descuento", "numeric", False, False, "")>
    Public Property monto_descuento As Decimal
        Get
            Return _monto_descuento
        End Get
        Set(value As Decimal)
            padmin("monto_descuento") = value
            _monto_descuento = value
        End Set
    End Property
    Private _por_cada As Decimal
    <Prop("por_cada", "numeric", False, False, "")>
    Public Property por_cada As Decimal
        Get
            Return _por_cada
        End Get
        Set(value As Decimal)
            padmin("por_cada") = value
            _por_cada = value
        End Set
    End Property
    Private _porcentaje_descuento As Decimal
    <Prop("porcentaje_descuento", "numeric", False, False, "")>
    Public Property porcentaje_descuento As Decimal
        Get
            Return _porcentaje_descuento
        End Get
        Set(value As Decimal)
            padmin("porcentaje_descuento") = value
            _porcentaje_descuento = value
        End Set
    End Property
    Private _redondeo As Integer
    <Prop("redondeo", "integer", False, False, "")>
    Public Property redondeo As Integer
        Get
            Return _redondeo
        End Get
        Set(value As Integer)
            padmin("redondeo") = value
            _redondeo = value
        End Set
    End Property
    Public Sub insert()
        Try
            c.Open()
            padmin.insert(c, True)
            ' After the insert padmin holds the row's id; assigning it through the setter keeps
            ' _id and padmin in step, so a later update or delete targets the new row.
            id = Convert.ToInt32(padmin("id"))

        Finally
            ' Finally closes the connection whether or not the PropAdmin call throws, so the same
            ' instance can open it again on its next call.
            c.Close()
        End Try
    End Sub
    Public Sub update()
        ' Skips the database entirely when padmin reports nothing modified.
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
    ''' Integer.MinValue marks a new, unsaved discount: nothing is read and every property keeps its
    ''' default, with id at 0.
    ''' </summary>
    Public Sub New(Optional id As Integer = Integer.MinValue)

        padmin = New Pg.PropAdmin(Me, "descuentos_cantidad", "motor")

        If id <> Integer.MinValue Then

            Try
                c.Open()
                ' The id goes into padmin before cargar because it is the one value set on padmin
                ' at this point for the load to locate the row.
                Me.id = id
                padmin.cargar(c)
                Me.descripcion = Convert.ToString(padmin("descripcion"))
                Me.fecha_fin = Convert.ToDateTime(padmin("fecha_fin"))
                Me.fecha_inicio = Convert.ToDateTime(padmin("fecha_inicio"))
                Me.id = Convert.ToInt32(padmin("id"))
                Me.incluye = Convert.ToDecimal(padmin("incluye"))
                Me.monto_descuento = Convert.ToDecimal(padmin("monto_descuento"))
                Me.por_cada = Convert.ToDecimal(padmin("por_cada"))
                Me.porcentaje_descuento = Convert.ToDecimal(padmin("porcentaje_descuento"))
                Me.redondeo = Convert.ToInt32(padmin("redondeo"))
                ' Comes after every copy, since each setter above wrote into padmin again and
                ' update acts only when padmin reports dirty.
                padmin.reset_modificado()

            Finally
                c.Close()
            End Try

        End If

    End Sub
    ''' <summary>
    ''' Default indexer taking a Boolean, so obj(True) gives a heading for a new record: with
    ''' descripcion "Mayoreo" it returns "&lt; nuevo descuento por cantidad &gt;: Mayoreo", and
    ''' obj(False) returns "Descuento por Cantidad: Mayoreo".
    ''' </summary>
    Default Public ReadOnly Property titulo(ByVal nuevo As Boolean) As String
        Get
            If nuevo = True Then
                Return "< nuevo descuento por cantidad >: " & descripcion
            Else
                Return "Descuento por Cantidad: " & descripcion
            End If
        End Get
    End Property
    Public Const TODOS           As String = "< todos >"
    Public Const VENCIDOS        As String = "Vencido"
    Public Const VIGENTES        As String = "Vigente"
    Public Const POR_INICIAR     As String = "Por Iniciar"
    Public Shared Function FiltroEstado() As String()
        Return New String() {DescuentoCantidad.VIGENTES, DescuentoCantidad.POR_INICIAR, DescuentoCantidad.VENCIDOS, DescuentoCantidad.TODOS}
    End Function
    Public Shared Function listaDescuentos(ByVal estado As String) As DataTable
        Dim filtro As String = ""
        If estado <> DescuentoCantidad.TODOS Then
            filtro = String.Format("WHERE motor.estado_descuento_cantidad(now()::date, fecha_inicio, fecha_fin)={0} ", Utilidades.fix(estado, True, False))
        End If

        ' The same function call fills the estado column, so a filtered list shows exactly the
        ' state it was filtered on; rows sort by description, then by start date.
        Return Pg.Query.tabla(String.Format("SELECT id, descripcion as nombre, fecha_inicio, fecha_fin, motor.estado_descuento_cantidad(now()::date, fecha_inicio, fecha_fin) as estado, por_cada, incluye, porcentaje_descuento, monto_descuento FROM motor.descuentos_cantidad {0} ORDER BY descripcion, fecha_inicio", filtro), "tabla")


    End Function

    Public Function listaProductos() As DataTable
        ' Uses this object's id, so before insert (id 0) it asks for links with descuento = 0;
        ' dcp.id is the link row's own id, which DescuentoCantidadProducto's constructor accepts.
        Return Pg.Query.tabla(String.Format("SELECT dcp.id, p.id AS producto, p.categoria, p.codigo, p.nombre FROM motor.descuentos_cantidad_productos dcp join productos p on dcp.producto=p.id where dcp.descuento={0} order by p.categoria, p.codigo", Utilidades.fix(id, True, False)), "tabla")
    End Function
End Class
