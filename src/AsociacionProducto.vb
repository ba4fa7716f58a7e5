''' <summary>
''' Stores one row of the asociaciones_productos table, which links a product id to an accounting
''' account id. Each column setter writes its value both to a private field and to a PropAdmin,
''' which tracks changes and runs the SQL. Because the setters use padmin, the constructor creates
''' it before anything else. Passing an id loads the row and then clears the change flags. insert,
''' update and delete each open the shared connection, hand the work to padmin and close the
''' connection in Finally; update does nothing unless padmin reports changes.
''' </summary>
Public Class AsociacionProducto
  Implements IAsociableConCuentaContable
  Private _id As Integer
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
  Default Public ReadOnly Property titulo(nuevo As Boolean) As String
    Get
      ' For an existing association the title goes through nombre, which dereferences both ref_
      ' properties; they return Nothing when an id is zero or negative, so both ids must be set.
      Return If(nuevo, "< nueva asociacion>", "Asociación: " & nombre)
    End Get
  End Property
  Private ReadOnly Property nombre As String
    Get
      Return ref_cuenta_contable.nombre_completo & " con " & ref_producto.nombre
    End Get
  End Property

  Public ReadOnly Property ref_producto As Producto
    Get
      ' Zero, the field default, and any negative id are treated as unset.
      Return If(Me.producto <= 0,
                Nothing,
                New Producto(Me.producto))
    End Get
  End Property

  Public ReadOnly Property ref_cuenta_contable As CuentaContable
    Get
      Return If(Me.cuenta_contable <= 0,
                Nothing,
                New CuentaContable(Me.cuenta_contable))
    End Get
  End Property

  Shared Function cuenta_contable_de(producto As Integer) As Integer
    Return nz_integer(Dal.Pg.Query.scalar(String.Format(My.Resources.qry_cuenta_contable_de_producto, producto)))
  End Function

  Public Sub delete() Implements IAsociableConCuentaContable.delete
    Try
      c.Open()
      padmin.delete(c)
    Finally
      c.Close()
    End Try
  End Sub


  Private _cuenta_contable As Integer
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

  Private _producto As Integer
  <Dal.Prop("producto", "int4", False, False, "")>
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
      ' The generated id is read back from padmin and passed through the setter, so the field and
      ' padmin hold the same value.
      Me.id = padmin("id")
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

  Private padmin As Dal.Pg.PropAdmin
  Private c As New Npgsql.NpgsqlConnection(Dal.Pg.ConnString.ConString)

  ''' <summary>
  ''' Integer.MinValue marks a new, unsaved object: no connection is opened and padmin starts empty.
  ''' </summary>
  Public Sub New(Optional id As Integer = Integer.MinValue)
    padmin = New Dal.Pg.PropAdmin(Me, "asociaciones_productos", "public")
    If id <> Integer.MinValue Then
      Try
        c.Open()
        ' The requested id goes into padmin before cargar runs; the loaded columns are then
        ' re-applied through the setters so the private fields match padmin.
        Me.id = id
        padmin.cargar(c)

        Me.cuenta_contable = Convert.ToInt32(padmin("cuenta_contable"))
        Me.id = Convert.ToInt32(padmin("id"))
        Me.producto = Convert.ToInt32(padmin("producto"))

        ' Clearing the modified state makes a freshly loaded object report clean, so update skips
        ' the write until some property changes.
        padmin.reset_modificado()
      Finally
        c.Close()
      End Try
    End If
  End Sub
End Class
