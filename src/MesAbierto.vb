''' <summary>
''' Maps one row of public.meses_abiertos, which is a mes and annio pair, and provides shared
''' queries over that table. Setters mirror each value into PropAdmin under its column name. The
''' constructor loads a row by id unless it is given Integer.MinValue, and insert, update and delete
''' each open and close the instance's own connection. LineaNotaCompra calls permitido before each
''' of its writes to decide whether a date's month accepts changes.
''' </summary>
Public Class MesAbierto
    Private padmin As Dal.Pg.PropAdmin
    Private c As New Npgsql.NpgsqlConnection(Dal.Pg.ConnString.ConString)

    Private _annio As Integer
    <Dal.Prop("annio", "int4", False, False, "")>
    Public Property annio() As Integer
        Get
            Return _annio
        End Get
        Set(ByVal Value As Integer)
            padmin.item("annio") = Value
            _annio = Value
        End Set
    End Property

    Private _id As Integer
    <Dal.Prop("id", "int4", True, True, "meses_abiertos_id_seq")>
    Public Property id() As Integer
        Get
            Return _id
        End Get
        Set(ByVal Value As Integer)
            padmin.item("id") = Value
            _id = Value
        End Set
    End Property

    Private _mes As Integer
    <Dal.Prop("mes", "int4", False, False, "")>
    Public Property mes() As Integer
        Get
            Return _mes
        End Get
        Set(ByVal Value As Integer)
            padmin.item("mes") = Value
            _mes = Value
        End Set
    End Property

    Public Sub insert()
        Try
            c.Open()
            padmin.insert(c, True)
            id = padmin.item("id")
        Finally
            c.Close()
        End Try

    End Sub

    Public Sub update()
        ' Skips the database entirely when PropAdmin reports no change.
        If Not padmin.dirty Then Exit Sub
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

    Public Sub New(Optional ByVal id As Integer = Integer.MinValue)
        padmin = New Dal.Pg.PropAdmin(Me, "meses_abiertos", "public")
        If id <> Integer.MinValue Then
            Try
                c.Open()
                Me.id = id
                padmin.cargar(c)

                annio = Convert.ToInt32(padmin.item("annio"))
                Me.id = Convert.ToInt32(padmin.item("id"))
                mes = Convert.ToInt32(padmin.item("mes"))

                padmin.reset_modificado()

            Finally
                c.Close()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Returns the result of the qry_meses_abiertos resource query as a DataTable named tabla.
    ''' </summary>
    Public Shared Function lista() As DataTable
        Return Dal.Pg.Query.tabla(My.Resources.qry_meses_abiertos, "tabla")
    End Function

    Public Shared Function permitido(ByVal fecha As Date) As Boolean
        ' The month fills placeholder {0} and the year fills {1} of the resource query, each
        ' passed through Utilidades.fix; for example, a date in month 3 of year 2024 supplies 3
        ' and 2024.
        Dim sql As String = String.Format(My.Resources.qry_mes_abierto_permitido, Utilidades.fix(fecha.Month, True, False), Utilidades.fix(fecha.Year, True, False))
        ' The scalar answer passes through Utilidades.nz_boolean before it is returned.
        Dim salida As Boolean = Utilidades.nz_boolean(Dal.Pg.Query.scalar(sql))
        Return salida
    End Function

End Class
