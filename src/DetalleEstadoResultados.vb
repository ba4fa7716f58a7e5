' Maps one row of the public.detalle_estado_resultados table onto an object whose property setters
' write each value into a Pg.PropAdmin as well as into a private backing field. The constructor
' either leaves the object empty or, given an id, loads the row through PropAdmin. insert, update
' and delete then hand that PropAdmin a connection. Each of these calls opens its own connection
' and closes it in Finally, so exceptions reach the caller with the connection already closed. Two
' shared functions return DataTables built from resource queries.
Imports DORSANIA.Dal.Pg
Imports Npgsql
Imports NpgsqlTypes
Imports DORSANIA.Dal
public class DetalleEstadoResultados
    Private padmin As Pg.PropAdmin
    Private c As NpgsqlConnection
    <Prop("cuenta_contable", "int4", False, False, "")> _
    Public Property cuenta_contable As Integer
        Get
            Return _cuenta_contable
        End Get
        Set(ByVal value As Integer)
            padmin("cuenta_contable") = value
            _cuenta_contable = value
        End Set
    End Property
    Private _cuenta_contable As Integer
    ''' <summary>
    ''' id is the only property whose attribute sets both flags to True and names a sequence, and it
    ''' is the value insert reads back after saving.
    ''' </summary>
    <Prop("id", "int4", True, True, "detalle_reportes_contables_id_seq")> _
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
    <Prop("inventario", "bool", False, False, "")> _
    Public Property inventario As Boolean
        Get
            Return _inventario
        End Get
        Set(ByVal value As Boolean)
            padmin("inventario") = value
            _inventario = value
        End Set
    End Property
    Private _inventario As Boolean
    <Prop("item_reporte", "int4", False, False, "")> _
    Public Property item_reporte As Integer
        Get
            Return _item_reporte
        End Get
        Set(ByVal value As Integer)
            padmin("item_reporte") = value
            _item_reporte = value
        End Set
    End Property
    Private _item_reporte As Integer
    Sub insert()
        Try
            c.Open()
            padmin.insert(c, True)
            ' Copying id back out of padmin leaves the object holding the stored row's id, which
            ' callers read right after insert.
            Me.id = padmin("id")
        Finally
            c.Close()
        End Try
    End Sub
    Sub update()
        ' An unchanged object skips the database call entirely, so no connection is opened.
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
    ''' Integer.MinValue stands for "no id" and leaves a blank object for a new row; any other value
    ''' loads that row.
    ''' </summary>
    Sub New(Optional ByVal id As Integer = Integer.MinValue)
        c = New NpgsqlConnection(ConnString.ConString)
        padmin = New Pg.PropAdmin(Me, "detalle_estado_resultados", "public")
        If id <> Integer.MinValue Then
            Try
                c.Open()
                ' The id is written into padmin before cargar runs, so the row to load is already
                ' set on it.
                Me.id = id
                padmin.cargar(c)
                ' Convert turns each loaded column into the property type, and each setter writes
                ' the value back into padmin.
                Me.cuenta_contable = Convert.ToInt32(padmin("cuenta_contable"))
                Me.id = Convert.ToInt32(padmin("id"))
                Me.inventario = Convert.ToBoolean(padmin("inventario"))
                Me.item_reporte = Convert.ToInt32(padmin("item_reporte"))
                ' The setters above have just written every column into padmin, so the change
                ' state is reset here; an update straight after loading then exits early.
                padmin.reset_modificado()
            Finally
                c.Close()
            End Try
        End If
    End Sub
    Public Shared Function lista(ByVal item As Integer) As DataTable
        ' The item number is passed through Utilidades.fix and then formatted into the resource
        ' query text.
        Return Query.tabla(String.Format(My.Resources.qry_detalle_estado_resultados, Utilidades.fix(item, True, False)), "tabla")
    End Function
    Public Shared Function cuentas_contables() As DataTable
        Return Query.tabla(My.Resources.qry_cuentas_contables_detalle_estado_resultados, "tabla")
    End Function
End Class
