' Declares the stored fields of LineaEntregaVenta, one row of lineas_entregas_ventas, plus its
' loading constructor and delete; inserts and updates are in the class's other part. Each setter
' writes both padmin and its field, so padmin holds what is later written.
Imports DORSANIA.Dal.Pg
Imports DORSANIA.My.Resources
Public Class LineaEntregaVenta

#Region "Properties"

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

  <Dal.Prop("entrega", "int4", False, False, "")> Public Property entrega As Integer
  Get
    Return _entrega
  End Get
  Set(value As Integer)
    padmin("entrega") = value
    _entrega = value
  End Set
  End Property
  Dim _entrega As Integer

  <Dal.Prop("id", "int4", True, True, "lineas_entregas_ventas_id_seq")> Public Property id As Integer
  Get
    Return _id
  End Get
  Set(value As Integer)
    padmin("id") = value
    _id = value
  End Set
  End Property
  Dim _id As Integer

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

#End Region

#Region "funciones"

Public Sub delete()
  Try
    c.Open()
    padmin.delete(c)

  Finally
    c.Close()
  End Try
End Sub
#End Region

#Region "constructores"

''' <summary>
''' Integer.MinValue means a new, empty line. Otherwise id is set before cargar, the row is copied
''' in through the setters, and reset_modificado runs last so that loading is not taken as a change.
''' </summary>
Public Sub New(Optional ByVal id As Integer = Integer.MinValue)
  c = New Npgsql.NpgsqlConnection(Dal.Pg.ConnString.ConString)
  padmin = New Dal.Pg.PropAdmin(Me, "lineas_entregas_ventas", "public")

  If Not id = Integer.MinValue Then
    Try
      c.Open()

      Me.id = id
      padmin.cargar(c)
      cantidad = Convert.ToDecimal(padmin("cantidad"))
      entrega = Convert.ToInt32(padmin("entrega"))
      Me.id = Convert.ToInt32(padmin("id"))
      producto = Convert.ToInt32(padmin("producto"))
      padmin.reset_modificado()


    Finally
      c.Close()
    End Try

  End If

End Sub

#End Region
End Class
