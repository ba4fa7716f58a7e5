' Maps a row of conta.reportes_titulos, a titled line that belongs to a report (reporte) and
' carries its position (orden), operation text, amount type and two display flags, through the
' same padmin pattern as the other mapped classes. A new line starts with both flags False and
' tipo_monto set to TipoMonto.Saldo. The shared lineas helper fills a resource query with a report
' id.
Imports DORSANIA.Dal
Imports Npgsql
Public Class ReporteTitulo
    Dim padmin As Pg.PropAdmin
    Dim c As New NpgsqlConnection(Pg.ConnString.ConString)
    Private _id As Integer
    <Prop("id", "integer", True, True, "conta.reportes_titulos_id_seq")>
    Public Property id As Integer
        Get
            Return _id
        End Get
        Set(value As Integer)
            padmin("id") = value
            _id = value
        End Set
    End Property
    Private _mostrar_sin_movimiento As Boolean
    <Prop("mostrar_sin_movimiento", "boolean", False, False, "")>
    Public Property mostrar_sin_movimiento As Boolean
        Get
            Return _mostrar_sin_movimiento
        End Get
        Set(value As Boolean)
            padmin("mostrar_sin_movimiento") = value
            _mostrar_sin_movimiento = value
        End Set
    End Property
    Private _nombre As String
    <Prop("nombre", "character varying", False, False, "")>
    Public Property nombre As String
        Get
            Return _nombre
        End Get
        Set(value As String)
            padmin("nombre") = value
            _nombre = value
        End Set
    End Property
    Private _ocultar_cuentas As Boolean
    <Prop("ocultar_cuentas", "boolean", False, False, "")>
    Public Property ocultar_cuentas As Boolean
        Get
            Return _ocultar_cuentas
        End Get
        Set(value As Boolean)
            padmin("ocultar_cuentas") = value
            _ocultar_cuentas = value
        End Set
    End Property
    Private _operacion As String
    <Prop("operacion", "character varying", False, False, "")>
    Public Property operacion As String
        Get
            Return _operacion
        End Get
        Set(value As String)
            padmin("operacion") = value
            _operacion = value
        End Set
    End Property
    Private _orden As Integer
    <Prop("orden", "integer", False, False, "")>
    Public Property orden As Integer
        Get
            Return _orden
        End Get
        Set(value As Integer)
            padmin("orden") = value
            _orden = value
        End Set
    End Property
    Private _reporte As Integer
    <Prop("reporte", "integer", False, False, "")>
    Public Property reporte As Integer
        Get
            Return _reporte
        End Get
        Set(value As Integer)
            padmin("reporte") = value
            _reporte = value
        End Set
    End Property
    ''' <summary>
    ''' Stored as text; the constructor gives new lines TipoMonto.Saldo, that is "saldo".
    ''' </summary>
    Private _tipo_monto As String
    <Prop("tipo_monto", "text", False, False, "")>
    Public Property tipo_monto As String
        Get
            Return _tipo_monto
        End Get
        Set(value As String)
            padmin("tipo_monto") = value
            _tipo_monto = value
        End Set
    End Property
    Public Sub insert()
        Try
            c.Open()
            padmin.insert(c, True)
            id = Convert.ToInt32(padmin("id"))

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
    ''' <summary>
    ''' Deletes by the current id; on an object never loaded or inserted, id is still 0.
    ''' </summary>
    Public Sub delete()
        Try
            c.Open()
            padmin.delete(c)

        Finally
            c.Close()
        End Try

    End Sub
    Public Shared Function lineas(idReporte As Integer) As DataTable
        ' Shared, so it needs no instance; the report id, escaped through Utilidades.fix, fills
        ' {0} of the resource query.
        Return DORSANIA.Dal.Pg.Query.tabla(String.Format(My.Resources.qry_estructura_reporte_contable_personalizado, Utilidades.fix(idReporte, True, False)), "tabla")
    End Function
    Public Sub New(Optional id As Integer = Integer.MinValue)

        padmin = New Pg.PropAdmin(Me, "reportes_titulos", "conta")

        If id <> Integer.MinValue Then

            Try
                c.Open()
                ' The id must reach padmin before cargar; the copies after it rewrite padmin,
                ' which is why reset_modificado closes the block.
                Me.id = id
                padmin.cargar(c)
                Me.id = Convert.ToInt32(padmin("id"))
                Me.mostrar_sin_movimiento = Convert.ToBoolean(padmin("mostrar_sin_movimiento"))
                Me.nombre = Convert.ToString(padmin("nombre"))
                Me.ocultar_cuentas = Convert.ToBoolean(padmin("ocultar_cuentas"))
                Me.operacion = Convert.ToString(padmin("operacion"))
                Me.orden = Convert.ToInt32(padmin("orden"))
                Me.reporte = Convert.ToInt32(padmin("reporte"))
                Me.tipo_monto = Convert.ToString(padmin("tipo_monto"))
                padmin.reset_modificado()

            Finally
                c.Close()
            End Try
        Else
            ' Set through the setters so padmin carries these defaults into insert; a line
            ' inserted without choosing an amount type is stored with "saldo".
            ocultar_cuentas = False
            mostrar_sin_movimiento = False
            tipo_monto = TipoMonto.Saldo
        End If

    End Sub
    ''' <summary>
    ''' Groups the lower-case text values for tipo_monto; of the three, only Saldo is used here, as
    ''' the default in New.
    ''' </summary>
    Public Structure TipoMonto
        Public Const Saldo       As String = "saldo"
        Public Const Inicial     As String = "inicial"
        Public Const Movimiento  As String = "movimiento"
    End Structure
End Class
