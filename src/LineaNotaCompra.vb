''' <summary>
''' Maps one row of public.lineas_notas_compras, which is a monto line belonging to a nota_compra
''' and carrying a compra number. Each write first loads the parent NotaCompra and throws
''' MesCerradoException when MesAbierto.permitido rejects its fecha_contable. Only after that check
''' does it open the instance's connection, start a transaction, change the line and call
''' NotaCompra.actualizar_monto on that same connection before committing. Any exception inside the
''' Try rolls back a transaction that was started, and the connection is closed in Finally.
''' </summary>
Public Class LineaNotaCompra
    Private padmin As Dal.Pg.PropAdmin
    Private c As New Npgsql.NpgsqlConnection(Dal.Pg.ConnString.ConString)

    Private _compra As Integer
    <Dal.Prop("compra", "int4", False, False, "")>
    Public Property compra() As Integer
        Get
            Return _compra
        End Get
        Set(ByVal Value As Integer)
            padmin.item("compra") = Value
            _compra = Value
        End Set
    End Property

    Private _monto As Decimal
    <Dal.Prop("monto", "numeric", False, False, "")>
    Public Property monto() As Decimal
        Get
            Return _monto
        End Get
        Set(ByVal Value As Decimal)
            padmin.item("monto") = Value
            _monto = Value
        End Set
    End Property

    Private _nota_compra As Integer
    <Dal.Prop("nota_compra", "int4", False, False, "")>
    Public Property nota_compra() As Integer
        Get
            Return _nota_compra
        End Get
        Set(ByVal Value As Integer)
            padmin.item("nota_compra") = Value
            _nota_compra = Value
        End Set
    End Property

    Private _id As Integer
    <Dal.Prop("id", "int4", True, True, "lineas_notas_compras_id_seq")>
    Public Property id() As Integer
        Get
            Return _id
        End Get
        Set(ByVal Value As Integer)
            padmin.item("id") = Value
            _id = Value
        End Set
    End Property


    Public Sub New(Optional ByVal id As Integer = Integer.MinValue)
        padmin = New Dal.Pg.PropAdmin(Me, "lineas_notas_compras", "public")
        If id <> Integer.MinValue Then
            Try
                c.Open()
                Me.id = id
                padmin.cargar(c)

                compra = Convert.ToInt32(padmin.item("compra"))
                monto = Convert.ToDecimal(padmin.item("monto"))
                nota_compra = Convert.ToInt32(padmin.item("nota_compra"))
                Me.id = Convert.ToInt32(padmin.item("id"))

                padmin.reset_modificado()

            Finally
                c.Close()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Builds a new NotaCompra from nota_compra on every read and returns its titulo_detalle.
    ''' </summary>
    Default Public ReadOnly Property titulo(ByVal nuevo As Boolean) As String
        Get
            Dim _nota As New NotaCompra(nota_compra)
            Return _nota.titulo_detalle
        End Get
    End Property

    Public Sub insert()

        Dim _nota As New NotaCompra(nota_compra)
        ' The month check runs before this instance's connection is opened, so a closed month
        ' stops the insert before any transaction begins.
        If Not MesAbierto.permitido(_nota.fecha_contable) Then
            Throw New MesCerradoException
        End If

        ' Starts as Nothing so the Catch can tell whether BeginTransaction was reached; if Open
        ' fails, there is no transaction to roll back.
        Dim t As Npgsql.NpgsqlTransaction = Nothing

        Try
            c.Open()
            t = c.BeginTransaction
            padmin.insert(c, False)
            Me.id = padmin.item("id")
            ' Runs after the line is written and on the same connection inside the transaction, so
            ' the note's recalculated monto and the new line commit or roll back together.
            NotaCompra.actualizar_monto(nota_compra, c)
            t.Commit()
        Catch ex As Exception
            If t IsNot Nothing Then t.Rollback()
            Throw ex
        Finally
            c.Close()
        End Try
    End Sub

    Public Sub update()
        ' The dirty check comes first, so an unchanged line neither loads its note nor checks the
        ' month.
        If Not padmin.dirty Then Exit Sub

        Dim _nota As New NotaCompra(nota_compra)
        If Not MesAbierto.permitido(_nota.fecha_contable) Then
            Throw New MesCerradoException
        End If

        Dim t As Npgsql.NpgsqlTransaction = Nothing

        Try
            c.Open()
            t = c.BeginTransaction
            padmin.update(c)
            ' Recalculates the note's total inside the same transaction, so a failed recalculation
            ' also undoes the line change.
            NotaCompra.actualizar_monto(nota_compra, c)
            t.Commit()
        Catch ex As Exception
            If t IsNot Nothing Then t.Rollback()
            Throw ex
        Finally
            c.Close()
        End Try
    End Sub

    Public Sub delete()
        Dim _nota As New NotaCompra(nota_compra)
        If Not MesAbierto.permitido(_nota.fecha_contable) Then
            Throw New MesCerradoException
        End If

        Dim t As Npgsql.NpgsqlTransaction = Nothing

        Try
            c.Open()
            t = c.BeginTransaction
            padmin.delete(c)
            ' nota_compra still holds the parent's id after the row is deleted, so the total is
            ' recalculated for the note that the line left.
            NotaCompra.actualizar_monto(nota_compra, c)
            t.Commit()
        Catch ex As Exception
            If t IsNot Nothing Then t.Rollback()
            Throw ex
        Finally
            c.Close()
        End Try
    End Sub

End Class
