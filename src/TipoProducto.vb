' Wraps one row of motor.productos_tipos with the PropAdmin pattern: setters hand each value to
' padmin's data row, the constructor loads by id when one is given, and insert, update and delete
' each open and close the object's connection around one padmin call.
Imports DORSANIA.Dal
Imports DORSANIA.Dal.Pg
Imports DORSANIA.Dal.Pg.Query

Public Class TipoProducto
    ''' <summary>
    ''' One connection per object, opened and closed inside each operation.
    ''' </summary>
    Private c As New Npgsql.NpgsqlConnection(ConnString.ConString)
    Private padmin As New Dal.Pg.PropAdmin(Me, "productos_tipos", "motor")

    <Dal.Prop("descripcion", "text")> _
    Public Property descripcion() As String
        Get         
            Return _descripcion
        End Get
        Set(ByVal Value As String)
            padmin.data_row("descripcion") = Value
            _descripcion = Value            
        End Set
    End Property
    Private _descripcion As String
    ''' <summary>
    ''' The sequence is schema-qualified because the table lives in motor, not public.
    ''' </summary>
    <Dal.Prop("id", "integer", True, True, "motor.productos_tipos_id_seq")> _
    Public Property id() As Integer
        Get         
            Return _id
        End Get
        Set(ByVal Value As Integer)
            padmin.data_row("id") = Value
            _id = Value            
        End Set
    End Property
    Private _id As Integer
    <Dal.Prop("nombre", "text")> _
    Public Property nombre() As String
        Get         
            Return _nombre
        End Get
        Set(ByVal Value As String)
            padmin.data_row("nombre") = Value
            _nombre = Value            
        End Set
    End Property
    Private _nombre As String

    Public Overloads Sub insert()
        Try
            c.Open()
            Me.padmin.insert(c, True)
            ' Reads the id back from padmin's row after the insert, so later update and delete
            ' address this record.
            Me.id = Convert.ToInt32(Me.padmin.data_row("id"))
        Finally
            c.Close()
        End Try
    End Sub

    Public Overloads Sub update()
        ' Skips the database entirely when padmin reports no change.
        If Me.padmin.dirty = True Then
            Try
                c.Open()
                Me.padmin.update(c)
            Finally
                c.Close()
            End Try
        End If
    End Sub

    Public Overloads Sub delete()
        Try
            c.Open()
            Me.padmin.delete(c)
        Finally
            c.Close()
        End Try
    End Sub

    Public Sub New(Optional ByVal id As Integer = Integer.MinValue)
        ' Integer.MinValue, the default, leaves a blank object for insert; any other id is set
        ' first and then loaded by cargar.
        If id <> Integer.MinValue Then
            Try
                c.Open()
                Me.id = id
                Me.padmin.cargar(c)
                descripcion = Convert.ToString(Me.padmin.data_row("descripcion"))
                Me.id = Convert.ToInt32(Me.padmin.data_row("id"))
                nombre = Convert.ToString(Me.padmin.data_row("nombre"))

                ' Resets change tracking after the setters rewrote the row, so a loaded object
                ' starts with nothing pending.
                padmin.reset_modificado()
            Finally
                c.Close()
            End Try
        End If
    End Sub

End Class
