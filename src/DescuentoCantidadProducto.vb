' Maps one row of motor.descuentos_cantidad_productos, which links a quantity discount (descuento)
' to a product (producto), following the same PropAdmin pattern as DescuentoCantidad: setters feed
' padmin, the constructor loads by id, and insert, update and delete each wrap one PropAdmin call
' in an open and close of the instance's connection.
Imports DORSANIA.Dal
Imports Npgsql
Public Class DescuentoCantidadProducto
    Dim padmin As Pg.PropAdmin
    Dim c As New NpgsqlConnection(Pg.ConnString.ConString)
    Private _descuento As Integer
    <Prop("descuento", "integer", False, False, "")>
    Public Property descuento As Integer
        Get
            Return _descuento
        End Get
        Set(value As Integer)
            padmin("descuento") = value
            _descuento = value
        End Set
    End Property
    Private _id As Integer
    <Prop("id", "integer", True, True, "motor.descuentos_cantidad_productos_id_seq")>
    Public Property id As Integer
        Get
            Return _id
        End Get
        Set(value As Integer)
            padmin("id") = value
            _id = value
        End Set
    End Property
    Private _producto As Integer
    <Prop("producto", "integer", False, False, "")>
    Public Property producto As Integer
        Get
            Return _producto
        End Get
        Set(value As Integer)
            padmin("producto") = value
            _producto = value
        End Set
    End Property
    Public Sub insert()
        Try
            c.Open()
            padmin.insert(c, True)
            ' Reads the id assigned during the insert back through the setter, so delete can
            ' target the new link at once.
            id = Convert.ToInt32(padmin("id"))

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
    Public Sub New(Optional id As Integer = Integer.MinValue)

        padmin = New Pg.PropAdmin(Me, "descuentos_cantidad_productos", "motor")

        If id <> Integer.MinValue Then

            Try
                c.Open()
                ' The requested id goes into padmin before cargar so the load has a key; the
                ' values read back, id included, are reapplied through the setters before
                ' reset_modificado runs last.
                Me.id = id
                padmin.cargar(c)
                Me.descuento = Convert.ToInt32(padmin("descuento"))
                Me.id = Convert.ToInt32(padmin("id"))
                Me.producto = Convert.ToInt32(padmin("producto"))
                padmin.reset_modificado()

            Finally
                c.Close()
            End Try

        End If

    End Sub
End Class
