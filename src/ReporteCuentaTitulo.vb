' Maps a row of conta.reportes_cuentas_titulos, which ties an accounting account (cuenta_contable)
' to a titulo id, with the usual padmin-based load, insert, update and delete. Two shared helpers
' run SQL kept in the project's resources. One lists the detail for a given item; the other lists
' accounts, optionally hiding those already used.
Imports DORSANIA.Dal
Imports Npgsql

Public Class ReporteCuentaTitulo
    Dim padmin As Pg.PropAdmin
    Dim c As New NpgsqlConnection(Pg.ConnString.ConString)
    Private _cuenta_contable As Integer
    <Prop("cuenta_contable", "int4", False, False, "")>
    Public Property cuenta_contable As Integer
        Get
            Return _cuenta_contable
        End Get
        Set(value As Integer)
            padmin("cuenta_contable") = value
            _cuenta_contable = value
        End Set
    End Property
    Private _id As Integer
    <Prop("id", "int4", True, True, "reportes_cuentas_titulos_id_seq")>
    Public Property id As Integer
        Get
            Return _id
        End Get
        Set(value As Integer)
            padmin("id") = value
            _id = value
        End Set
    End Property
    Private _titulo As Integer
    <Prop("titulo", "int4", False, False, "")>
    Public Property titulo As Integer
        Get
            Return _titulo
        End Get
        Set(value As Integer)
            padmin("titulo") = value
            _titulo = value
        End Set
    End Property
    Public Sub insert()
        Try
            c.Open()
            padmin.insert(c, True)
            id = CInt(padmin("id"))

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
    Public Sub New(Optional id As Integer = Integer.MinValue)

        padmin = New Pg.PropAdmin(Me, "reportes_cuentas_titulos", "conta")

        If id <> Integer.MinValue Then

            Try
                c.Open()
                Me.id = id
                ' The id is placed in padmin before cargar so the load knows which row to fetch,
                ' and reset_modificado follows all the copies.
                padmin.cargar(c)
                Me.cuenta_contable = Convert.ToInt32(padmin("cuenta_contable"))
                Me.id = Convert.ToInt32(padmin("id"))
                Me.titulo = Convert.ToInt32(padmin("titulo"))
                padmin.reset_modificado()

            Finally
                c.Close()
            End Try

        End If

    End Sub
    Public Shared Function lista(item As Integer) As DataTable
        ' The resource query receives the item, escaped through Utilidades.fix, as its {0}.
        Return Pg.Query.tabla(String.Format(My.Resources.qry_detalle_reporte_contable_personalizado, Utilidades.fix(item, True, False)), "tabla")
    End Function
    Public Shared Function cuentas_contables(ByVal idReporte As Integer, ByVal balance As Boolean, ByVal ocultarYaUtilizadas As Boolean) As DataTable
        ' Three cases, each filling the resource's {0} with the escaped balance flag and {1} with
        ' a condition. Hiding used accounts for a new report (idReporte Integer.MinValue) leaves
        ' {1} empty. Hiding them for a saved report, say id 7, passes "WHERE
        ' conta.reportes_titulos.reporte = 7". Not hiding switches to the _todas query with {1}
        ' empty.
        If ocultarYaUtilizadas = True Then
            If idReporte = Integer.MinValue Then
                Return Pg.Query.tabla(String.Format(My.Resources.qry_cuentas_contables_reporte, Utilidades.fix(balance, True, False), ""), "tabla")
            Else
                Dim condicion As String = String.Format("WHERE conta.reportes_titulos.reporte = {0}", idReporte)
                Return Pg.Query.tabla(String.Format(My.Resources.qry_cuentas_contables_reporte, Utilidades.fix(balance, True, False), condicion), "tabla")
            End If
        Else
            Return Pg.Query.tabla(String.Format(My.Resources.qry_cuentas_contables_reporte_todas, Utilidades.fix(balance, True, False), ""), "tabla")
        End If
    End Function
End Class
