Imports Npgsql
Imports DORSANIA.Dal
Imports DORSANIA.Dal.Pg

''' <summary>
''' Esta clase funciona como un enlace entre compras y transacciones bancarias, se usa para indicar los depositos que pertenecen a cada compra,
''' en esta tabla solo deberían de ir los depositos que pertenecen a las compras en casos en los que los proveedores de 
''' combustible aceptan varios pagos para algunas facturas, así que con esta tabla facilitamos el proceso.
''' 
''' </summary>
Public Class TransaccionCompraDolares
    Inherits [AsociacionTransaccion]


    Dim _compra As Integer
    <Prop("id", "int4", True, True, "transacciones_compras_dolares_id_seq")>
    Public Property id As Integer
        Get
            Return _id
        End Get
        Set(value As Integer)
            padmin("id") = value
            _id = value
        End Set
    End Property
    Public Overrides Function doc() As IAsociableConTransaccion
        Return New CompraDolares(compra)
    End Function
    <Prop("compra", "int4", False, False, "")>
    Public Property compra As Integer
        Set(value As Integer)
            padmin("compra") = value
            _compra = value
        End Set
        Get
            Return _compra
        End Get
    End Property


    ''' <summary>
    ''' Integer.MinValue means a new link that is not yet saved. Nothing is loaded and the
    ''' connection is never opened.
    ''' </summary>
    Sub New(Optional id As Integer = Integer.MinValue)
        c = New NpgsqlConnection(ConnString.ConString)
        padmin = New PropAdmin(Me, "transacciones_compras_dolares", "public")
        If id = Integer.MinValue Then
            Return
        End If
        Try
            c.Open()
            ' The id goes into padmin before cargar runs.
            Me.id = id
            padmin.cargar(c)
            Me.transaccion = Convert.ToInt32(padmin("transaccion"))
            Me.id = Convert.ToInt32(padmin("id"))
            Me.compra = Convert.ToInt32(padmin("compra"))
            Me.monto = Convert.ToDecimal(padmin("monto"))
            ' Clears the modified marks left by the setters above, so a freshly loaded object
            ' reads as unchanged.
            padmin.reset_modificado()
        Finally
            ' The connection is closed even when the load throws.
            c.Close()
        End Try
    End Sub
End Class
