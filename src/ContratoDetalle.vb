' Maps one row of public.contratos_detalle onto an object; every property setter writes the value
' into padmin under its column name and into its backing field. Passing an id to the constructor
' loads that row. insert, update and delete each open the instance's connection c, delegate to
' padmin and close c in a Finally block, so a failing statement still releases it. Callers drive
' the whole lifecycle: construct, set properties and insert, or load, change and update.
Imports Npgsql
Public Class ContratoDetalle
    Private padmin As Dal.Pg.PropAdmin
    Private c As New NpgsqlConnection(Dal.Pg.ConnString.ConString)

    Private _cantidad As Decimal
    <Dal.Prop("cantidad", "numeric", False, False, "")> _
    Public Property cantidad() As Decimal
        Set(value As Decimal)
            padmin("cantidad") = value
            _cantidad = value
        End Set
        Get
            cantidad = _cantidad
        End Get
    End Property
    Private _contrato As Integer
    <Dal.Prop("contrato", "int4", False, False, "")> _
    Public Property contrato() As Integer
        Set(value As Integer)
            padmin("contrato") = value
            _contrato = value
        End Set
        Get
            contrato = _contrato
        End Get
    End Property
    Private _descripcion As String
    <Dal.Prop("descripcion", "text", False, False, "")> _
    Public Property descripcion() As String
        Set(value As String)
            padmin("descripcion") = value
            _descripcion = value
        End Set
        Get
            descripcion = _descripcion
        End Get
    End Property
    Private _id As Integer
    <Dal.Prop("id", "int4", True, True, "contratos_detalle_id_seq")> _
    Public Property id() As Integer
        Set(value As Integer)
            padmin("id") = value
            _id = value
        End Set
        Get
            id = _id
        End Get
    End Property
    Private _monto As Decimal
    <Dal.Prop("monto", "numeric", False, False, "")> _
    Public Property monto() As Decimal
        Set(value As Decimal)
            padmin("monto") = value
            _monto = value
        End Set
        Get
            monto = _monto
        End Get
    End Property
    Private _monto_descontado As Decimal
    <Dal.Prop("monto_descontado", "numeric", False, False, "")> _
    Public Property monto_descontado() As Decimal
        Set(value As Decimal)
            padmin("monto_descontado") = value
            _monto_descontado = value
        End Set
        Get
            monto_descontado = _monto_descontado
        End Get
    End Property
    Private _producto As Integer
    <Dal.Prop("producto", "int4", False, False, "")> _
    Public Property producto() As Integer
        Set(value As Integer)
            padmin("producto") = value
            _producto = value
        End Set
        Get
            producto = _producto
        End Get
    End Property

    Public Sub insert()
        Try
            c.Open()
            padmin.insert(c, True)
            ' Until this line runs, a new instance's id is whatever was set on it, 0 by default,
            ' because _id is never written otherwise.
            id = padmin("id")
        Finally
            c.Close()
        End Try
    End Sub
    Public Sub update()
        ' When padmin is not dirty, no connection is opened at all.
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
    Sub New(Optional id As Integer = Integer.MinValue)
        padmin = New Dal.Pg.PropAdmin(Me, "contratos_detalle", "public")
        If id <> Integer.MinValue Then
            Try
                c.Open()
                ' The id goes into padmin before cargar, so padmin already holds the key when it
                ' runs. The columns are then read back in the same alphabetical order as the
                ' property declarations.
                Me.id = id
                padmin.cargar(c)
                cantidad = Convert.ToDecimal(padmin("cantidad"))
                contrato = Convert.ToInt32(padmin("contrato"))
                ' Convert.ToString turns DBNull.Value into an empty string, whereas
                ' Convert.ToDecimal and Convert.ToInt32 throw on it, so only the text column
                ' tolerates a NULL here.
                descripcion = Convert.ToString(padmin("descripcion"))
                Me.id = Convert.ToInt32(padmin("id"))
                monto = Convert.ToDecimal(padmin("monto"))
                monto_descontado = Convert.ToDecimal(padmin("monto_descontado"))
                producto = Convert.ToInt32(padmin("producto"))
                ' This is kept last, after all the setters, so every write made while loading
                ' comes before it.
                padmin.reset_modificado()
            Finally
                c.Close()
            End Try
        End If
    End Sub
End Class
