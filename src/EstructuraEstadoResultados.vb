' Maps one row of public.estructura_estado_resultados, a report line with a title, an operation
' text, an order and a flag, onto an object backed by a Pg.PropAdmin. Every setter mirrors its
' value into padmin, which performs the actual insert, update, delete and load. The optional
' constructor id decides between a blank object and one filled from the database. Each database
' call runs on its own connection, opened and closed around that single operation. A shared
' function returns the report lines as a DataTable from a resource query.
Imports DORSANIA.Dal.Pg
Imports Npgsql
Imports NpgsqlTypes
Imports DORSANIA.Dal

public class EstructuraEstadoResultados
    Private padmin As Pg.PropAdmin
    Private c As NpgsqlConnection
    <Prop("costo_de_ventas", "bool", False, False, "")> _
    Public Property costo_de_ventas As Boolean
        Get
            Return _costo_de_ventas
        End Get
        Set(ByVal value As Boolean)
            padmin("costo_de_ventas") = value
            _costo_de_ventas = value
        End Set
    End Property
    Private _costo_de_ventas As Boolean
    ''' <summary>
    ''' The sequence named here is tied only to id, which insert reads back from padmin once the row
    ''' is stored.
    ''' </summary>
    <Prop("id", "int4", True, True, "estructura_reportes_contables_id_seq")> _
    Public Property id As Integer
        Get
            Return _id
        End Get
        Set(ByVal value As Integer)
            padmin("id") = value
            _id = value
        End Set
    End Property
    Private _id As Integer
    <Prop("operacion", "varchar", False, False, "")> _
    Public Property operacion As String
        Get
            Return _operacion
        End Get
        Set(ByVal value As String)
            padmin("operacion") = value
            _operacion = value
        End Set
    End Property
    Private _operacion As String
    <Prop("orden", "int4", False, False, "")> _
    Public Property orden As Integer
        Get
            Return _orden
        End Get
        Set(ByVal value As Integer)
            padmin("orden") = value
            _orden = value
        End Set
    End Property
    Private _orden As Integer
    <Prop("titulo", "varchar", False, False, "")> _
    Public Property titulo As String
        Get
            Return _titulo
        End Get
        Set(ByVal value As String)
            padmin("titulo") = value
            _titulo = value
        End Set
    End Property
    Private _titulo As String
    Sub insert()
        Try
            c.Open()
            padmin.insert(c, True)
            ' After this, id holds the database value, so a caller can reuse the object for later
            ' update or delete calls.
            Me.id = padmin("id")
        Finally
            c.Close()
        End Try
    End Sub
    Sub update()
        ' When padmin reports no pending change, the method returns before opening the connection.
        If Me.padmin.dirty = False Then
            Exit Sub
        End If
        Try
            c.Open()
            padmin.update(c)
        Finally
            c.Close()
        End Try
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
    ''' Passing nothing, or Integer.MinValue, creates an unsaved object. The edit form relies on
    ''' this to tell new records from existing ones.
    ''' </summary>
    Sub New(Optional ByVal id As Integer = Integer.MinValue)
        c = New NpgsqlConnection(ConnString.ConString)
        padmin = New Pg.PropAdmin(Me, "estructura_estado_resultados", "public")
        If id <> Integer.MinValue Then
            Try
                c.Open()
                ' id is set on padmin first, so cargar runs with the requested row's id already in
                ' place.
                Me.id = id
                padmin.cargar(c)
                Me.costo_de_ventas = Convert.ToBoolean(padmin("costo_de_ventas"))
                Me.id = Convert.ToInt32(padmin("id"))
                ' Convert.ToString returns an empty string rather than Nothing when given a null
                ' object, so operacion and titulo are never Nothing after a load.
                Me.operacion = Convert.ToString(padmin("operacion"))
                Me.orden = Convert.ToInt32(padmin("orden"))
                Me.titulo = Convert.ToString(padmin("titulo"))
                ' The load itself went through the setters, so this reset stops those writes from
                ' counting as pending changes for update.
                padmin.reset_modificado()
            Finally
                c.Close()
            End Try
        End If
    End Sub
    Public Shared Function lineas() As DataTable
        ' The resource query takes no parameters.
        Return Query.tabla(My.Resources.qry_estructura_estado_resultados, "tabla")
    End Function
End Class
