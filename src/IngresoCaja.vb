''' <summary>
''' A cash entry (ingreso de efectivo) of the cash desk, stored in ingresos_caja. Setters write
''' through to padmin as well as to the field.
''' </summary>
Public Class IngresoCaja
    Implements IBusinessObject

    ''' <summary>
    ''' Maps the properties to ingresos_caja through their Prop attributes and holds the values that
    ''' insert, update, delete and cargar work with.
    ''' </summary>
    Private padmin As Pg.PropAdmin
    ''' <summary>
    ''' Each instance has its own connection, opened and closed around every database operation,
    ''' including the load in the constructor.
    ''' </summary>
    Private c As New NpgsqlConnection(Pg.ConnString.ConString)

    Private _id As Integer
    ''' <summary>
    ''' The key column, filled from the ingresos_caja_id_seq sequence on insert.
    ''' </summary>
    <Prop("id", "int4", True, True, "ingresos_caja_id_seq")> Public Property id() As Integer
        Get
            Return _id
        End Get
        Set(ByVal Value As Integer)
            padmin("id") = Value
            _id = Value
        End Set
    End Property
    Private _numero As String
    <Prop("numero", "varchar")> Public Property numero() As String
        Get
            Return _numero
        End Get
        Set(ByVal Value As String)
            padmin("numero") = Value
            _numero = Value
        End Set
    End Property
    Private _fecha As Date
    <Prop("fecha", "date")> Public Property fecha() As Date
        Get
            Return _fecha
        End Get
        Set(ByVal Value As Date)
            padmin("fecha") = Value
            _fecha = Value
        End Set
    End Property
    Private _monto As Decimal
    <Prop("monto", "numeric")> Public Property monto() As Decimal
        Get
            Return _monto
        End Get
        Set(ByVal Value As Decimal)
            padmin("monto") = Value
            _monto = Value
        End Set
    End Property
    Private _descripcion As String
    <Prop("descripcion", "varchar")> Public Property descripcion() As String
        Get
            Return _descripcion
        End Get
        Set(ByVal Value As String)
            padmin("descripcion") = Value
            _descripcion = Value
        End Set
    End Property
    Private _usuario As String
    <Prop("usuario", "varchar")> Public Property usuario() As String
        Get
            Return _usuario
        End Get
        Set(ByVal Value As String)
            padmin("usuario") = Value
            _usuario = Value
        End Set
    End Property

    ''' <summary>
    ''' Window title: "&lt; nuevo ingreso de caja &gt;" while new, else "Ingreso de caja No. n".
    ''' </summary>
    Public Function nombre_objeto(ByVal nuevo As Boolean) As String
        If nuevo Then
            Return "< nuevo ingreso de caja >"
        End If
        Return "Ingreso de caja No. " & numero
    End Function

    ''' <summary>
    ''' Implemented privately, so this text is reached only through IBusinessObject.descripcion.
    ''' </summary>
    Private Function descripcion_objeto() As String Implements IBusinessObject.descripcion
        Return "el ingreso de caja No." & numero
    End Function

    Public Sub insert()
        Try
            c.Open()
            ' After the insert, the id is read back from padmin and assigned through the property,
            ' so the field and padmin agree. The modified marks are then cleared so a later update
            ' only saves later changes.
            padmin.insert(c, True)
            id = CInt(padmin("id"))
            padmin.reset_modificado()
        Finally
            ' The connection is closed in Finally, so it is released even when the insert fails.
            c.Close()
        End Try
    End Sub
    Public Sub update()
        ' When nothing has changed since the load or the last insert, no connection is opened at
        ' all.
        If padmin.dirty Then
            Try
                c.Open()
                padmin.update(c)
            Finally
                c.Close()
            End Try
        End If
    End Sub
    Public Sub delete() Implements IBusinessObject.delete
        Try
            c.Open()
            padmin.delete(c)
        Finally
            c.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Integer.MinValue means no id: the object stays new and nothing is loaded.
    ''' </summary>
    Public Sub New(Optional ByVal id As Integer = Integer.MinValue)
        padmin = New Pg.PropAdmin(Me, "ingresos_caja", "public")
        If id <> Integer.MinValue Then
            Try
                c.Open()
                ' The id is set before cargar so padmin holds the key of the row to load.
                Me.id = id
                padmin.cargar(c)
                ' The loaded values go through the setters so both padmin and the fields hold
                ' them. Convert.ToString turns a NULL number or description into an empty string.
                Me.numero = Convert.ToString(padmin("numero"))
                Me.fecha = Convert.ToDateTime(padmin("fecha"))
                Me.monto = Convert.ToDecimal(padmin("monto"))
                Me.descripcion = Convert.ToString(padmin("descripcion"))
                Me.usuario = Convert.ToString(padmin("usuario"))
                ' Clearing the modified marks keeps the load itself from counting as a change, so
                ' update does nothing until a property is set again.
                padmin.reset_modificado()
            Finally
                c.Close()
            End Try
        End If
    End Sub
End Class
