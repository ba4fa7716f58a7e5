''' <summary>
''' Printing line of a contract, stored in public.contratos_impresion and tied to its contract
''' through the contrato column. The sale generated from the contract copies these lines.
''' </summary>
Public Class ContratoImpresion
    ''' <summary>
    ''' Built over Me for contratos_impresion in schema public; each setter also records its value
    ''' here, and dirty decides whether update touches the database.
    ''' </summary>
    Private padmin As Dal.Pg.PropAdmin
    Private c As New NpgsqlConnection(Dal.Pg.ConnString.ConString)

    ''' <summary>
    ''' Every setter writes padmin first and then the field, so both hold the same value.
    ''' </summary>
    Private _cantidad As Decimal
    <Dal.Prop("cantidad", "numeric", False, False, "")>
    Public Property cantidad() As Decimal
        Set(value As Decimal)
            padmin("cantidad") = value
            _cantidad = value
        End Set
        Get
            Return _cantidad
        End Get
    End Property
    Private _codigo As String
    <Dal.Prop("codigo", "varchar", False, False, "")>
    Public Property codigo() As String
        Set(value As String)
            padmin("codigo") = value
            _codigo = value
        End Set
        Get
            Return _codigo
        End Get
    End Property
    Private _contrato As Integer
    <Dal.Prop("contrato", "int4", False, False, "")>
    Public Property contrato() As Integer
        Set(value As Integer)
            padmin("contrato") = value
            _contrato = value
        End Set
        Get
            Return _contrato
        End Get
    End Property
    Private _descripcion As String
    <Dal.Prop("descripcion", "text", False, False, "")>
    Public Property descripcion() As String
        Set(value As String)
            padmin("descripcion") = value
            _descripcion = value
        End Set
        Get
            Return _descripcion
        End Get
    End Property
    Private _id As Integer
    <Dal.Prop("id", "int4", True, True, "contratos_impresion_id_seq")>
    Public Property id() As Integer
        Set(value As Integer)
            padmin("id") = value
            _id = value
        End Set
        Get
            Return _id
        End Get
    End Property
    Private _monto As Decimal
    <Dal.Prop("monto", "numeric", False, False, "")>
    Public Property monto() As Decimal
        Set(value As Decimal)
            padmin("monto") = value
            _monto = value
        End Set
        Get
            Return _monto
        End Get
    End Property
    Private _monto_descontado As Decimal
    <Dal.Prop("monto_descontado", "numeric", False, False, "")>
    Public Property monto_descontado() As Decimal
        Set(value As Decimal)
            padmin("monto_descontado") = value
            _monto_descontado = value
        End Set
        Get
            Return _monto_descontado
        End Get
    End Property

    Public Sub insert()
        Try
            c.Open()
            padmin.insert(c, True)
            ' Copies the key from padmin into the property after the insert, so a new line carries
            ' its stored id; until then id is 0.
            id = padmin("id")
        Finally
            c.Close()
        End Try
    End Sub
    Public Sub update()
        ' An unchanged object opens no connection.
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
            ' The connection is closed even if the delete throws; the exception still reaches the
            ' caller.
            padmin.delete(c)
        Finally
            c.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Integer.MinValue means a new line; any other id loads that row.
    ''' </summary>
    Sub New(Optional id As Integer = Integer.MinValue)
        padmin = New Dal.Pg.PropAdmin(Me, "contratos_impresion", "public")
        If id <> Integer.MinValue Then
            Try
                c.Open()
                ' The key is set before cargar, and the assignments below copy the loaded columns
                ' into the properties.
                Me.id = id
                padmin.cargar(c)
                ' Convert.ToDecimal and Convert.ToInt32 throw on DBNull, so cantidad, contrato,
                ' monto and monto_descontado must be non-NULL to load; codigo and descripcion come
                ' back as empty strings when NULL.
                cantidad = Convert.ToDecimal(padmin("cantidad"))
                codigo = Convert.ToString(padmin("codigo"))
                contrato = Convert.ToInt32(padmin("contrato"))
                descripcion = Convert.ToString(padmin("descripcion"))
                Me.id = Convert.ToInt32(padmin("id"))
                monto = Convert.ToDecimal(padmin("monto"))
                monto_descontado = Convert.ToDecimal(padmin("monto_descontado"))
                ' Each setter above marked its column as modified; clearing that makes a
                ' just-loaded line not dirty, so update skips it until something changes.
                padmin.reset_modificado()
            Finally
                c.Close()
            End Try
        End If
    End Sub
End Class
