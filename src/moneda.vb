' Maps a row of the monedas table to an object whose setters copy each column into a PropAdmin,
' which loads, inserts, updates and deletes through the instance's own connection. Each of these
' operations opens that connection and closes it around the call. Shared helpers convert amounts
' to and from dollars with a rate, build the quetzal and dollar currencies by loading their rows,
' and list the currencies for display.
Imports DORSANIA.Dal

Public Class Moneda

    Private _signo As String
    Private _plural As String
    Private _id As Integer
    Private _singular As String
    Private _abreviatura As String

    <Prop("signo", "bpchar")> Public Property signo As String
        Get
            Return _signo
        End Get
        Set(value As String)
            padmin("signo") = value
            _signo = value
        End Set
    End Property

    <Prop("plural", "varchar")> Public Property plural As String
        Get
            Return _plural
        End Get
        Set(value As String)
            padmin("plural") = value
            _plural = value
        End Set
    End Property

    <Prop("id", "int4", True, True, "monedas_id_seq")> Public Property id As Integer
        Get
            Return _id
        End Get
        Set(value As Integer)
            padmin("id") = value
            _id = value
        End Set
    End Property

    <Prop("singular", "varchar")> Public Property singular As String
        Get
            Return _singular
        End Get
        Set(value As String)
            padmin("singular") = value
            _singular = value
        End Set
    End Property

    <Prop("abreviatura", "varchar")> Public Property abreviatura As String
        Get
            Return _abreviatura
        End Get
        Set(value As String)
            padmin("abreviatura") = value
            _abreviatura = value
        End Set
    End Property

    Private c As New Npgsql.NpgsqlConnection(Dal.Pg.ConnString.ConString)
    Private padmin As New Dal.Pg.PropAdmin(Me, "monedas", "public")

    ''' <summary>
    ''' The connection is closed in Finally, so it does not stay open when the database call throws.
    ''' </summary>
    Public Sub insert()
        Try
            c.Open()
            padmin.insert(c, True)
            ' Copies back the id that padmin holds after inserting; the id attribute ties that
            ' column to monedas_id_seq.
            id = Me.padmin("id")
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

    ''' <summary>
    ''' With the default Integer.MinValue nothing is read. Any other id is written into padmin
    ''' before cargar, then each column passes through its setter and the modified marks are
    ''' cleared, so update finds nothing to write.
    ''' </summary>
    Public Sub New(Optional id As Integer = Integer.MinValue)
        If id <> Integer.MinValue Then
            Try
                c.Open()
                Me.id = id
                padmin.cargar(c)
                signo = Convert.ToString(padmin("signo"))
                plural = Convert.ToString(padmin("plural"))
                Me.id = Convert.ToInt32(padmin("id"))
                singular = Convert.ToString(padmin("singular"))
                abreviatura = Convert.ToString(padmin("abreviatura"))
                padmin.reset_modificado()
            Finally
                c.Close()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Divides monto by tasa and rounds half to even: aDolares(1, 8) gives 0.125, which rounds to
    ''' 0.12 rather than 0.13. A zero tasa returns 0 instead of the DivideByZeroException that
    ''' Decimal division raises.
    ''' </summary>
    Public Shared Function aDolares(monto As Decimal, tasa As Decimal, Optional decimales As Integer = 2) As Decimal
        If monto = 0 Then
            Return 0
        ElseIf tasa = 0 Then
            Return 0
        Else
            Return Math.Round((monto / tasa), decimales, MidpointRounding.ToEven)
        End If
    End Function

    ''' <summary>
    ''' Multiplies monto by tasa with the same rounding: deDolares(100, 7.75) gives 775.00.
    ''' decimales must lie from 0 to 28, as Math.Round requires for Decimal.
    ''' </summary>
    Public Shared Function deDolares(monto As Decimal, tasa As Decimal, Optional decimales As Integer = 2) As Decimal
        If monto = 0 Then
            Return 0
        ElseIf tasa = 0 Then
            Return 0
        Else
            Return Math.Round((monto * tasa), decimales, MidpointRounding.ToEven)
        End If
    End Function

    ''' <summary>
    ''' Each call builds a new Moneda and reads its row from the database again.
    ''' </summary>
    Public Shared Function Quetzales() As Moneda
        Return New Moneda(Monedas.Quetzales)
    End Function

    Public Shared Function Dolares() As Moneda
        Return New Moneda(Monedas.Dolares)
    End Function

    Public Shared Function lista() As DataTable
        ' nombre joins plural and abreviatura, so 'Dólares' and 'USD' give 'Dólares (USD)'. In
        ' PostgreSQL a NULL in either column makes nombre NULL.
        Return Dal.Pg.Query.tabla("SELECT id, plural || ' (' || abreviatura || ')' AS nombre FROM monedas ORDER BY id", "tabla")
    End Function
End Class
