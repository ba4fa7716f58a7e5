''' <summary>
''' Credit card provider, stored in proveedores_tarjeta. Its name is its varchar key and comision
''' is the percentage the provider charges; sales and receipts copy it when the provider is chosen.
''' </summary>
Public Class ProveedorTarjeta
    ''' <summary>
    ''' Receives every value the setters write; insert, update and delete pass it the connection c.
    ''' </summary>
    Private padmin As Dal.Pg.PropAdmin
    Private c As New NpgsqlConnection(Dal.Pg.ConnString.ConString)

    ''' <summary>
    ''' The name is the key and is not generated, so insert reads nothing back; renaming a provider
    ''' means changing its key.
    ''' </summary>
    <Dal.Prop("id", "varchar", True, False, "")>
    Public Property id As String
        Set(value As String)
            padmin("id") = value
            _id = value
        End Set
        Get
            Return _id
        End Get
    End Property
    Private _id As String

    <Dal.Prop("comision", "numeric", False, False, "")>
    Public Property comision As Decimal
        Set(value As Decimal)
            padmin("comision") = value
            _comision = value
        End Set
        Get
            Return _comision
        End Get
    End Property
    Private _comision As Decimal

    ''' <summary>
    ''' Caption for the edit window; nuevo selects the wording for a provider that has not been
    ''' saved yet.
    ''' </summary>
    Default Public ReadOnly Property titulo(nuevo As Boolean) As String
        Get
            If nuevo Then Return "< nuevo proveedor >: " & id
            Return "Proveedor " & id
        End Get
    End Property

    Public Sub insert()
        Try
            c.Open()
            padmin.insert(c, True)
        Finally
            c.Close()
        End Try
    End Sub

    Public Sub update()
        ' When nothing changed, no connection is opened.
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

    Public Shared Function lista() As DataTable
        Return Dal.Pg.Query.tabla("SELECT id FROM proveedores_tarjeta ORDER BY id", "tabla")
    End Function

    Public Shared Function lista_completa() As DataTable
        ' Same order as lista, with the commission added.
        Return Dal.Pg.Query.tabla("SELECT id, comision FROM proveedores_tarjeta ORDER BY id", "tabla")
    End Function

    ''' <summary>
    ''' An empty name means a new provider; any other name loads that row.
    ''' </summary>
    Public Sub New(Optional id As String = "")
        padmin = New Dal.Pg.PropAdmin(Me, "proveedores_tarjeta", "public")
        If Not String.IsNullOrEmpty(id) Then
            Try
                c.Open()
                Me.id = id
                padmin.cargar(c)
                ' id is taken again from the loaded row instead of being kept from the argument.
                Me.id = Convert.ToString(padmin("id"))
                Me.comision = Convert.ToDecimal(padmin("comision"))
                ' Called after all the setters so that loading by itself does not count as an edit
                ' for update's dirty check.
                padmin.reset_modificado()
            Finally
                c.Close()
            End Try
        End If
    End Sub
End Class
