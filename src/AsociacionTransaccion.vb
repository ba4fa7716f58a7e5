''' <summary>
''' Base of the rows that link a bank transaction to a document it pays or collects
''' (transacciones_compras, transacciones_ventas, ...). Each subclass builds padmin and c over its
''' own table, declares its id and document column, and returns the document through doc.
''' </summary>
Public MustInherit Class AsociacionTransaccion
    Protected padmin As Dal.Pg.PropAdmin
    Protected c As Npgsql.NpgsqlConnection
    Protected _id As Integer

    Private _monto As Decimal
    Private _transaccion As Integer

    <Dal.Prop("monto", "numeric", False, False, "")>
    Public Property monto() As Decimal
        Get
            Return _monto
        End Get
        Set(ByVal value As Decimal)
            padmin("monto") = value
            _monto = value
        End Set
    End Property

    <Dal.Prop("transaccion", "int4", False, False, "")>
    Public Property transaccion() As Integer
        Get
            Return _transaccion
        End Get
        Set(ByVal value As Integer)
            padmin("transaccion") = value
            _transaccion = value
        End Set
    End Property

    ''' <summary>
    ''' The document on the other side of the link.
    ''' </summary>
    Public MustOverride Function doc() As IAsociableConTransaccion

    ''' <summary>
    ''' A link changes both the transaction and the document, so both months must be open.
    ''' </summary>
    Private Sub validar_meses(ByVal fechaTransaccion As Date, ByVal fechaDoc As Date)
        If Not MesAbierto.permitido(fechaTransaccion) OrElse Not MesAbierto.permitido(fechaDoc) Then
            Throw New MesCerradoException
        End If
    End Sub

    Public Sub insert(ByVal fechaTransaccion As Date, ByVal fechaDoc As Date)
        validar_meses(fechaTransaccion, fechaDoc)
        Try
            c.Open()
            padmin.insert(c, True)
            _id = CInt(padmin("id"))
        Finally
            c.Close()
        End Try
    End Sub

    Public Sub update(ByVal fechaTransaccion As Date, ByVal fechaDoc As Date)
        If padmin.dirty Then
            validar_meses(fechaTransaccion, fechaDoc)
            Try
                c.Open()
                padmin.update(c)
            Finally
                c.Close()
            End Try
        End If
    End Sub

    Public Sub delete(ByVal fechaTransaccion As Date, ByVal fechaDoc As Date)
        validar_meses(fechaTransaccion, fechaDoc)
        Try
            c.Open()
            padmin.delete(c)
        Finally
            c.Close()
        End Try
    End Sub
End Class
