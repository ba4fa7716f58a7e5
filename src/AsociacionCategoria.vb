''' <summary>
''' Links a categoria code to a cuenta_contable id as one row of public.asociaciones_categorias,
''' tracked by a Dal.Pg.PropAdmin that every setter updates along with the backing field. The
''' constructor loads a row when given an id, and insert, update and delete each open the instance's
''' connection and close it in a Finally block. The ref_ properties build the linked objects on
''' demand, and the shared cuenta_contable_de looks up the account for a category code.
''' </summary>
Public Class AsociacionCategoria
    Implements IAsociableConCuentaContable

    Public Sub New(Optional ByVal id As Integer = Integer.MinValue)
        If id <> Integer.MinValue Then
            Try
                c.Open()
                ' id goes into padmin before cargar; the setters used after it also write into
                ' padmin, which is why reset_modificado is called last.
                Me.id = id
                padmin.cargar(c)
                categoria = Convert.ToString(padmin("categoria"))
                cuenta_contable = Convert.ToInt32(padmin("cuenta_contable"))
                Me.id = Convert.ToInt32(padmin("id"))
                padmin.reset_modificado()
            Finally
                c.Close()
            End Try
        End If
    End Sub

    Private _id As Integer
    <Dal.Prop("id", "int4", True, True, "asociaciones_id_seq")> _
    Public Overloads Property id() As Integer
        Get
            Return _id
        End Get
        Set(ByVal Value As Integer)
            padmin("id") = Value
            _id = Value
        End Set
    End Property

    Default ReadOnly Property titulo(ByVal nuevo As Boolean) As String
        Get
            If nuevo Then
                Return "< nueva asociacion>"
            Else
                ' nombre dereferences both ref_ properties. These return Nothing when categoria is
                ' empty or cuenta_contable is not positive, so titulo(False) throws for an
                ' association missing either value.
                Return "Asociación: " & nombre
            End If
        End Get
    End Property

    Private ReadOnly Property nombre() As String
        Get
            Return ref_cuenta_contable.nombre_completo & " con " & ref_categoria.id
        End Get
    End Property

    ReadOnly Property ref_categoria() As Categoria
        Get
            ' A new Categoria is built on every read and nothing is cached; an empty or Nothing
            ' code yields Nothing.
            If String.IsNullOrEmpty(categoria) Then Return Nothing
            Return New Categoria(categoria)
        End Get
    End Property

    ReadOnly Property ref_cuenta_contable() As CuentaContable
        Get
            ' Zero and negative ids are treated as "no account" and yield Nothing.
            If cuenta_contable <= 0 Then Return Nothing
            Return New CuentaContable(cuenta_contable)
        End Get
    End Property

    Public Shared Function cuenta_contable_de(categoria As String) As Integer
        ' The category code is quoted by Utilidades.fix into the stored query; when no row
        ' matches, nz_integer decides the returned value.
        Return Utilidades.nz_integer( _
            Dal.Pg.Query.scalar(String.Format( _
                My.Resources.qry_cuenta_contable_de_categoria, Utilidades.fix(categoria, True, False))))
    End Function

    Private c As New Npgsql.NpgsqlConnection(Dal.Pg.ConnString.ConString)
    Private padmin As New Dal.Pg.PropAdmin(Me, "asociaciones_categorias", "public")

    Public Sub delete() Implements IAsociableConCuentaContable.delete
        Try
            c.Open()
            padmin.delete(c)
        Finally
            c.Close()
        End Try
    End Sub

    Private _categoria As String
    <Dal.Prop("categoria", "varchar")> _
    Public Property categoria() As String
        Get
            Return _categoria
        End Get
        Set(ByVal Value As String)
            padmin("categoria") = Value
            _categoria = Value
        End Set
    End Property

    Private _cuenta_contable As Integer
    <Dal.Prop("cuenta_contable", "int4")> _
    Public Property cuenta_contable() As Integer
        Get
            Return _cuenta_contable
        End Get
        Set(ByVal value As Integer)
            padmin("cuenta_contable") = value
            _cuenta_contable = value
        End Set
    End Property

    Public Sub insert()
        Try
            c.Open()
            padmin.insert(c, True)
            ' Copied back through the setter so _id and padmin agree once the row exists.
            id = padmin("id")
        Finally
            c.Close()
        End Try
    End Sub

    Public Sub update()
        ' Skips the database round trip when padmin reports no change.
        If padmin.dirty Then
            Try
                c.Open()
                padmin.update(c)
            Finally
                c.Close()
            End Try
        End If
    End Sub
End Class
