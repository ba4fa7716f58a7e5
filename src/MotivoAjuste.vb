''' <summary>
''' Loads, inserts, updates and deletes one row of public.motivos_ajustes through a Dal.Pg.PropAdmin
''' that every property setter also writes to. Passing an id to the constructor loads that row and
''' then calls reset_modificado; omitting the id leaves an empty instance for insert. Each write
''' method opens and closes the instance's own connection without a transaction, and update does
''' nothing unless padmin.dirty is True. Shared functions return lists of reasons as DataTables from
''' resource queries.
''' </summary>
Public Class MotivoAjuste
    Private padmin As Dal.Pg.PropAdmin
    Private c As New Npgsql.NpgsqlConnection(Dal.Pg.ConnString.ConString)

    '' COSTOS PARA SALDOS
    Public Const NEGATIVO As Integer = 1
    Public Const POSITIVO As Integer = 2

    ' FIELDS
    Private _nombre As String
    Private _saldo As Integer
    Private _afecta_costo As Boolean
    Private _id As Integer

    ' PROPERTIES
    <Dal.Prop("nombre", "varchar", False, False, "")>
    Public Property nombre() As String
        Get
            Return _nombre
        End Get
        Set(ByVal value As String)
            padmin.Prop("nombre") = value
            _nombre = value
        End Set
    End Property
    <Dal.Prop("saldo", "int4", False, False, "")>
    Public Property saldo() As Integer
        Get
            Return _saldo
        End Get
        Set(ByVal value As Integer)
            padmin.Prop("saldo") = value
            _saldo = value
        End Set
    End Property
    <Dal.Prop("afecta_costo", "bool", False, False, "")>
    Public Property afecta_costo() As Boolean
        Get
            Return _afecta_costo
        End Get
        Set(ByVal value As Boolean)
            padmin.Prop("afecta_costo") = value
            _afecta_costo = value
        End Set
    End Property
    <Dal.Prop("id", "int4", True, True, "motivos_ajustes_id_seq")>
    Public Property id() As Integer
        Get
            Return _id
        End Get
        Set(ByVal value As Integer)
            padmin.Prop("id") = value
            _id = value
        End Set
    End Property

#Region "OVERRIDES"
    Public Sub insert()
        Try
            c.Open()
            padmin.insert(c, True)
            id = padmin.Prop("id")
        Finally
            c.Close()
        End Try
    End Sub
    Public Sub update()
        ' When padmin.dirty is False, this skips both opening the connection and the update.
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
#End Region

    Sub New(Optional id As Integer = Integer.MinValue)
        padmin = New Dal.Pg.PropAdmin(Me, "motivos_ajustes", "public")

        ' Integer.MinValue marks a new reason. Any other id is set first so cargar can load that
        ' row; the setters then store the loaded values, and reset_modificado runs last.
        If id <> Integer.MinValue Then
            Try
                c.Open()
                Me.id = id
                padmin.cargar(c)

                nombre = Convert.ToString(padmin.Prop("nombre"))
                saldo = Convert.ToInt32(padmin.Prop("saldo"))
                afecta_costo = Convert.ToBoolean(padmin.Prop("afecta_costo"))
                Me.id = Convert.ToInt32(padmin.Prop("id"))
                padmin.reset_modificado()

            Finally
                c.Close()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Default indexed property, so motivo(True) reads it: True gives "&lt; nuevo motivo &gt;: "
    ''' followed by nombre, False gives "Motivo " followed by nombre.
    ''' </summary>
    Default Public ReadOnly Property titulo(ByVal nuevo As Boolean) As String
        Get
            If nuevo Then
                Return "< nuevo motivo >: " & nombre
            Else
                Return "Motivo " & nombre
            End If
        End Get
    End Property

    ''' <summary>
    ''' lista and lista_completa differ only in the resource query they run; both return a DataTable
    ''' named tabla.
    ''' </summary>
    Public Shared Function lista() As DataTable
        Return Dal.Pg.Query.tabla(My.Resources.qry_motivos_ajustes, "tabla")
    End Function

    Public Shared Function lista_completa() As DataTable
        Return Dal.Pg.Query.tabla(My.Resources.qry_motivos_ajustes_todos, "tabla")
    End Function

End Class
