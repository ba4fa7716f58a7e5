' Maps one row of devoluciones_ventas (cantidad, monto, producto, venta) onto properties whose
' setters keep padmin in step. insert and update first check MesAbierto.permitido for the sale's
' accounting date and throw MesCerradoException if it fails. They then write inside a transaction
' that rolls back on error. The overloads that take a connection leave opening it and any
' transaction to the caller.
Imports DORSANIA.Dal.Pg
Imports DORSANIA.Dal
Imports DORSANIA.My.Resources


Public Class DevolucionVenta

#Region "properties"

Private padmin As Dal.Pg.PropAdmin
Private c As Npgsql.NpgsqlConnection

<Dal.Prop("cantidad", "numeric", False, False, "")> Public Property cantidad As Decimal
Get
  Return _cantidad
End Get
Set(value As Decimal)
  padmin("cantidad") = value
  _cantidad = value
End Set
End Property
Dim _cantidad As Decimal


<Dal.Prop("id", "int4", True, True, "devoluciones_ventas_id_seq")> Public Property id As Integer
Get
  Return _id
End Get
Set(value As Integer)
  padmin("id") = value
  _id = value
End Set
End Property
Dim _id As Integer


<Dal.Prop("monto", "numeric", False, False, "")> Public Property monto As Decimal
Get
  Return _monto
End Get
Set(value As Decimal)
  padmin("monto") = value
  _monto = value
End Set
End Property
Dim _monto As Decimal


<Dal.Prop("producto", "int4", False, False, "")> Public Property producto As Integer
Get
  Return _producto
End Get
Set(value As Integer)
  padmin("producto") = value
  _producto = value
End Set
End Property
Dim _producto As Integer


<Dal.Prop("venta", "int4", False, False, "")> Public Property venta As Integer
Get
  Return _venta
End Get
Set(value As Integer)
  padmin("venta") = value
  _venta = value
End Set
End Property
Dim _venta As Integer


#End Region

#Region "constructores"

''' <summary>
''' Integer.MinValue, the default, leaves an empty object with no row loaded; any other id is
''' loaded, and padmin's modified state is reset after the copies.
''' </summary>
Public Sub New(Optional ByVal id As Integer = Integer.MinValue)
  c = New Npgsql.NpgsqlConnection(Dal.Pg.ConnString.ConString)
  padmin = New Dal.Pg.PropAdmin(Me, "devoluciones_ventas", "public")

  If Not id = Integer.MinValue Then
    Try
      c.Open()

      Me.id = id
      padmin.cargar(c)
      cantidad = Convert.ToDecimal(padmin("cantidad"))
      Me.id = Convert.ToInt32(padmin("id"))
      monto = Convert.ToDecimal(padmin("monto"))
      producto = Convert.ToInt32(padmin("producto"))
      venta = Convert.ToInt32(padmin("venta"))
      padmin.reset_modificado()


    Finally
      c.Close()
    End Try

  End If

End Sub

#End Region

#Region "funciones"

Public Sub insert()
  ' The check builds a whole Venta from venta only to read its fecha_contable, so venta must be
  ' set before inserting.
  If Not MesAbierto.permitido(New Venta(venta).fecha_contable) Then
    Throw New MesCerradoException
  End If

  Dim tran As Npgsql.NpgsqlTransaction = Nothing
  Try
    c.Open()
    tran = c.BeginTransaction()
    padmin.insert(c, False)
    id = padmin("id")
    tran.Commit()

  Catch ex As Exception
    ' tran is Nothing if Open or BeginTransaction failed, so rollback is tried only once a
    ' transaction exists; the exception is then rethrown.
    If tran IsNot Nothing Then tran.Rollback()
    Throw ex
  Finally
    c.Close()
  End Try
End Sub

''' <summary>
''' The caller supplies the open connection and the accounting date; the overload below takes only
''' the connection and runs no date check.
''' </summary>
Public Sub insert(ByVal c As Npgsql.NpgsqlConnection, ByVal fecha_contable As Date)
  If Not MesAbierto.permitido(fecha_contable) Then
    Throw New MesCerradoException
  End If
  padmin.insert(c, False)
  Me.id = padmin("id")

End Sub

Public Sub insert(ByVal c As Npgsql.NpgsqlConnection)
  padmin.insert(c, False)
  Me.id = padmin("id")

End Sub

Public Sub update()
  ' A clean record returns at once, without the month check or opening a connection.
  If (padmin.dirty) Then

    If Not MesAbierto.permitido(New Venta(venta).fecha_contable) Then
      Throw New MesCerradoException
    End If

    Dim tran As Npgsql.NpgsqlTransaction = Nothing
    Try
      c.Open()
      tran = c.BeginTransaction()
      padmin.update(c)
      tran.Commit()


    Catch ex As Exception
      If tran IsNot Nothing Then tran.Rollback()
      Throw ex
    Finally
      c.Close()
    End Try
  End If

End Sub

Public Sub delete()
  Dim tran As Npgsql.NpgsqlTransaction = Nothing

  Try
    c.Open()
    tran = c.BeginTransaction()
    padmin.delete(c)
    tran.Commit()


  Catch ex As Exception
    If tran IsNot Nothing Then tran.Rollback()
    Throw ex
  Finally
    c.Close()
  End Try
End Sub

''' <summary>
''' Returns the INSERT statement that padmin builds, without executing it.
''' </summary>
Public Function sql_insert() As String
  Return padmin.sql_insert(True, False)

End Function

Public Shared Function lista(ByVal venta As Integer) As DataTable
  ' lista and reader_lineas both put the venta id into qry_lineas_devoluciones, one returning a
  ' DataTable named tabla and the other a reader.
  Return Query.tabla(String.Format(qry_lineas_devoluciones, fix(venta, True, False)), "tabla")
End Function

Public Shared Function reader_lineas(ByVal venta As Integer) As Npgsql.NpgsqlDataReader
  Return Query.reader(String.Format(qry_lineas_devoluciones, fix(venta, True, False)))
End Function

#End Region

End Class
