''' <summary>
''' A payment term (vencimientos): dias is both the key and the number of days to the due date.
''' Setters write through to padmin as well as to the field.
''' </summary>
Public Class Vencimiento
    Private padmin As Pg.PropAdmin
    Private c As New NpgsqlConnection(Pg.ConnString.ConString)

    Private _dias As Integer
    <Prop("dias", "int4", True)> Public Property dias() As Integer
        Get
            Return _dias
        End Get
        Set(ByVal Value As Integer)
            padmin("dias") = Value
            _dias = Value
        End Set
    End Property
    Private _nombre As String
    <Prop("nombre", "varchar")> Public Property nombre() As String
        Get
            Return _nombre
        End Get
        Set(ByVal Value As String)
            padmin("nombre") = Value
            _nombre = Value
        End Set
    End Property

    ''' <summary>
    ''' Window title: "&lt; nuevo vencimiento &gt;" while new, else "Vencimiento: nombre".
    ''' </summary>
    Default Public ReadOnly Property titulo(ByVal nuevo As Boolean) As String
        Get
            If nuevo Then
                Return "< nuevo vencimiento >"
            End If
            Return "Vencimiento: " & nombre
        End Get
    End Property

    Public Sub insert()
        Try
            c.Open()
            padmin.insert(c, True)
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

    ''' <summary>
    ''' Columns dias and nombre, by days.
    ''' </summary>
    Public Shared Function lista() As DataTable
        Return Pg.Query.tabla("SELECT dias, nombre FROM vencimientos ORDER BY dias", "tabla")
    End Function
    ''' <summary>
    ''' Column 0 is the id (dias), column 1 the name shown.
    ''' </summary>
    Public Shared Function listaCombo() As DataTable
        Return Pg.Query.tabla("SELECT dias AS id, nombre FROM vencimientos ORDER BY dias", "tabla")
    End Function
    Public Shared Function existe(ByVal dias As Integer) As Boolean
        Using co As New NpgsqlCommand("SELECT count(*) FROM vencimientos WHERE dias = @dias", New NpgsqlConnection(Pg.ConnString.ConString))
            co.Parameters.AddWithValue("dias", dias)
            Try
                co.Connection.Open()
                Return CLng(co.ExecuteScalar()) > 0
            Finally
                co.Connection.Close()
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Integer.MinValue leaves the term new; any other value loads the term with those days.
    ''' </summary>
    Public Sub New(Optional ByVal dias As Integer = Integer.MinValue)
        padmin = New Pg.PropAdmin(Me, "vencimientos", "public")
        If dias <> Integer.MinValue Then
            Try
                c.Open()
                Me.dias = dias
                padmin.cargar(c)
                Me.nombre = Convert.ToString(padmin("nombre"))
                padmin.reset_modificado()
            Finally
                c.Close()
            End Try
        End If
    End Sub
End Class
