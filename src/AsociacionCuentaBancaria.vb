''' <summary>
''' Maps one row of public.asociaciones_cuentas_bancarias, which links a bank account id to an
''' accounting account id. Each mapped setter writes both its backing field and the matching
''' PropAdmin entry, so PropAdmin holds the values it persists and can track what changed. Each
''' database call opens the instance's own Npgsql connection and closes it in Finally, so no
''' connection stays open between calls. Constructing with an id loads the row, and insert, update
''' and delete write it back.
''' </summary>
Public Class AsociacionCuentaBancaria
    Implements IAsociableConCuentaContable
    <Dal.Prop("id", "int4", True, True, "asociaciones_id_seq")>
    Public Property id As Integer
        Get
            Return _id
        End Get
        Set(value As Integer)
            padmin("id") = value
            _id = value
        End Set
    End Property
    ''' <summary>
    ''' Default indexed property: titulo(True) gives the placeholder for an unsaved record, and
    ''' titulo(False) gives the caption built from both linked accounts.
    ''' </summary>
    Default Public ReadOnly Property titulo(ByVal nuevo As Boolean) As String
        Get
            If nuevo Then
                Return "< nueva asociacion>"
            Else
                Return "Asociación: " & nombre
            End If
        End Get
    End Property
    Private ReadOnly Property nombre As String
        Get
            Return ref_cuenta_contable.nombre_completo & " con " & ref_cuenta_bancaria.nombre_completo
        End Get
    End Property
    ''' <summary>
    ''' This property and ref_cuenta_contable build a fresh object from the stored id on every read,
    ''' and an id of zero or below gives Nothing.
    ''' </summary>
    Public ReadOnly Property ref_cuenta_bancaria As CuentaBancaria
        Get
            If cuenta_bancaria <= 0 Then Return Nothing
            Return New CuentaBancaria(cuenta_bancaria)
        End Get
    End Property
    Public ReadOnly Property ref_cuenta_contable As CuentaContable
        Get
            If cuenta_contable <= 0 Then Return Nothing
            Return New CuentaContable(cuenta_contable)
        End Get
    End Property
    ''' <summary>
    ''' Looks up the accounting account linked to a bank account id through a resource query, and
    ''' nz_integer converts the scalar result to an Integer.
    ''' </summary>
    Public Shared Function cuenta_contable_de(ByVal cuenta_bancaria As Integer) As Integer
        Return nz_integer(Dal.Pg.Query.scalar(String.Format(My.Resources.qry_cuenta_contable_de_bancaria, cuenta_bancaria)))
    End Function
    Public Sub delete() Implements IAsociableConCuentaContable.delete
        Try
            c.Open()
            padmin.delete(c)
        Finally
            c.Close()
        End Try
    End Sub
    Private _id As Integer
    Private padmin As Dal.Pg.PropAdmin
    Private c As Npgsql.NpgsqlConnection
    <Dal.Prop("cuenta_bancaria", "int4", False, False, "")>
    Public Property cuenta_bancaria As Integer
        Get
            Return _cuenta_bancaria
        End Get
        Set(value As Integer)
            padmin("cuenta_bancaria") = value
            _cuenta_bancaria = value
        End Set
    End Property
    Private _cuenta_bancaria As Integer
    <Dal.Prop("cuenta_contable", "int4", False, False, "")>
    Public Property cuenta_contable As Integer
        Get
            Return _cuenta_contable
        End Get
        Set(value As Integer)
            padmin("cuenta_contable") = value
            _cuenta_contable = value
        End Set
    End Property
    Private _cuenta_contable As Integer
    Public Sub insert()
        Try
            c.Open()
            padmin.insert(c, True)
            ' The id generated on insert is read back from PropAdmin and passed through the
            ' setter, so the field matches the new row.
            Me.id = padmin("id")
        Finally
            c.Close()
        End Try
    End Sub
    Public Sub update()
        ' No round trip happens when no mapped property changed since loading or the last reset.
        If padmin.dirty Then
            Try
                c.Open()
                padmin.update(c)
            Finally
                c.Close()
            End Try
        End If
    End Sub
    Public Sub New(Optional ByVal id As Integer = Integer.MinValue)
        c = New Npgsql.NpgsqlConnection(Dal.Pg.ConnString.ConString)
        padmin = New Dal.Pg.PropAdmin(Me, "asociaciones_cuentas_bancarias", "public")
        ' Integer.MinValue marks a new, unsaved record, so nothing is loaded.
        If id <> Integer.MinValue Then
            Try
                c.Open()
                ' The id is set before cargar because cargar loads the row for the id PropAdmin
                ' holds.
                Me.id = id
                padmin.cargar(c)
                cuenta_bancaria = Convert.ToInt32(padmin("cuenta_bancaria"))
                cuenta_contable = Convert.ToInt32(padmin("cuenta_contable"))
                Me.id = Convert.ToInt32(padmin("id"))
                ' The setters above mark PropAdmin as modified, and resetting here keeps a freshly
                ' loaded object from counting as dirty.
                padmin.reset_modificado()
            Finally
                c.Close()
            End Try
        End If
    End Sub
End Class
