''' <summary>
''' A warehouse of the bodegas table. Stock, counts, adjustments, transfers, exits, sales and
''' purchases point to it by id, so a warehouse in use can't be deleted (LlaveForaneaException).
''' </summary>
Public Class Bodega
    Private padmin As Dal.Pg.PropAdmin
    Private c As New NpgsqlConnection(Dal.Pg.ConnString.ConString)

    Private _id As Integer
    Private _nombre As String

    <Dal.Prop("id", "int4", True, True, "bodegas_id_seq")>
    Public Property id() As Integer
        Get
            Return _id
        End Get
        Set(ByVal value As Integer)
            padmin("id") = value
            _id = value
        End Set
    End Property

    <Dal.Prop("nombre", "varchar", False, False, "")>
    Public Property nombre() As String
        Get
            Return _nombre
        End Get
        Set(ByVal value As String)
            padmin("nombre") = value
            _nombre = value
        End Set
    End Property

    Default Public ReadOnly Property titulo(ByVal nuevo As Boolean) As String
        Get
            If nuevo Then
                Return "< nueva bodega >: " & nombre
            Else
                Return "Bodega " & nombre
            End If
        End Get
    End Property

    ''' <summary>
    ''' Integer.MinValue builds an empty unsaved warehouse; any other id loads that row.
    ''' </summary>
    Public Sub New(Optional ByVal id As Integer = Integer.MinValue)
        padmin = New Dal.Pg.PropAdmin(Me, "bodegas", "public")
        If id <> Integer.MinValue Then
            Try
                c.Open()
                Me.id = id
                padmin.cargar(c)
                nombre = Convert.ToString(padmin("nombre"))
                padmin.reset_modificado()
            Finally
                c.Close()
            End Try
        End If
    End Sub

    Public Sub insert()
        Try
            c.Open()
            padmin.insert(c, True)
            id = padmin("id")
            padmin.reset_modificado()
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

    Public Shared Function lista() As DataTable
        Return Dal.Pg.Query.tabla("SELECT id, nombre FROM bodegas ORDER BY nombre", "tabla")
    End Function

    Public Shared Function lista_mantenimiento() As DataTable
        Return lista()
    End Function

    Public Shared Function listaPorId() As DataTable
        Return Dal.Pg.Query.tabla("SELECT id, nombre FROM bodegas ORDER BY id", "tabla")
    End Function

    ''' <summary>
    ''' The warehouses with a first row of id -1 named textoTodas, which stands for any warehouse.
    ''' </summary>
    Public Shared Function listaBusqueda(ByVal textoTodas As String) As DataTable
        Dim t = lista()
        Dim r = t.NewRow()
        r("id") = -1
        r("nombre") = textoTodas
        t.Rows.InsertAt(r, 0)
        Return t
    End Function

    Public Shared Function listaDisponibles() As List(Of Bodega)
        Dim r As New List(Of Bodega)
        For Each row As DataRow In listaPorId().Rows
            Dim b As New Bodega()
            b.id = CInt(row("id"))
            b.nombre = row("nombre").ToString
            r.Add(b)
        Next
        Return r
    End Function

    ''' <summary>
    ''' The warehouses that received consignment goods from the supplier up to al, the end of the
    ''' settlement period.
    ''' </summary>
    Public Shared Function listaConsignacionProveedor(ByVal idProveedor As Integer, ByVal del As Date, ByVal al As Date) As DataTable
        Return tablaParametros("SELECT id, nombre FROM bodegas WHERE id IN " &
                               "(SELECT bodega FROM consignacion_recibos WHERE contacto = @p0 AND fecha_operacion <= @p1) " &
                               "ORDER BY nombre", idProveedor, al.Date)
    End Function

    Public Shared Function cantidad() As Integer
        Return nz_integer(Dal.Pg.Query.scalar("SELECT count(*)::int FROM bodegas"))
    End Function
End Class
