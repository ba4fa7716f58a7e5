' Adds the write paths of LineaEntregaVenta, which branch on whether the line's producto is
' compuesto. A plain product is inserted alone, while a compuesto one is inserted together with
' its insumos rows in one transaction. Updates delete the existing insumos rows first and
' re-create them only for a compuesto product. Shared helpers return an entrega's lines from
' resource queries.
Imports DORSANIA.Dal.Pg
Imports DORSANIA.My.Resources

Partial Public Class LineaEntregaVenta

#Region "properties"

Private ReadOnly Property producto_compuesto As Boolean
Get
  ' Builds a Producto on every read, so each insert or update loads the product once to choose its
  ' path.
  Return New Producto(producto).es_compuesto
End Get
End Property

#End Region

#Region "funciones"

Public Sub insert()
  If Not producto_compuesto Then
    insert_normal()
  Else
    insert_compuesto()
  End If
End Sub

''' <summary>
''' Runs on the caller's connection and always re-creates insumos, whatever the product type;
''' opening the connection and any transaction are left to the caller.
''' </summary>
Public Sub insert(ByVal c As Npgsql.NpgsqlConnection)
  padmin.insert(c, False)
  Me.id = padmin("id")

  insertar_insumos(c)

End Sub

Private Sub insert_normal()
  Try
    c.Open()

    padmin.insert(c, True)
    id = padmin("id")

  Finally
    c.Close()
  End Try
End Sub

Private Sub insert_compuesto()
  Dim tran As Npgsql.NpgsqlTransaction = Nothing
  Try
    c.Open()
    tran = c.BeginTransaction()
    padmin.insert(c, False)
    id = padmin("id")
    insertar_insumos(c)

    tran.Commit()

  Catch ex As Exception
    If tran IsNot Nothing Then tran.Rollback()
    Throw 

  Finally
    c.Close()
  End Try
End Sub

Private Sub insertar_insumos(ByVal c As Npgsql.NpgsqlConnection)
  ' Constraints are deferred so the insumos rows can be written before checks run at commit; in
  ' PostgreSQL this lasts only for the current transaction, such as the one in insert_compuesto.
  Dim cmd As New Npgsql.NpgsqlCommand("SET CONSTRAINTS ALL DEFERRED", c)
  cmd.ExecuteNonQuery()
  ' The resource query gets the new line id in {0} and producto in {1}, so id must already be set
  ' by the insert.
  cmd.CommandText = String.Format(qry_insumos_lineas_entregas_ventas, Me.id, producto)
  cmd.ExecuteNonQuery()
End Sub

Public Sub update()
  If Not producto_compuesto Then
    update_normal()
  Else
    update_compuesto()
  End If
End Sub

Private Sub update_normal()
  Dim tran As Npgsql.NpgsqlTransaction = Nothing
  Try
    c.Open()
    tran = c.BeginTransaction()
    ' Even a plain product's line has its insumos rows deleted, inside the same transaction as the
    ' row update.
    eliminar_insumos(c)
    padmin.update(c)
    tran.Commit()


  Catch ex As Exception
    If tran IsNot Nothing Then tran.Rollback()
    Throw ex
  Finally
    c.Close()
  End Try
End Sub

Private Sub update_compuesto()
  Dim tran As Npgsql.NpgsqlTransaction = Nothing
  Try
    c.Open()
    tran = c.BeginTransaction()
    eliminar_insumos(c)
    padmin.update(c)
    insertar_insumos(c)
    tran.Commit()


  Catch ex As Exception
    If tran IsNot Nothing Then tran.Rollback()
    Throw ex
  Finally
    c.Close()
  End Try
End Sub

Private Sub eliminar_insumos(ByVal c As Npgsql.NpgsqlConnection)

  Dim qry As String = "DELETE FROM insumos_lineas_entregas_ventas WHERE linea={0}"
  qry = String.Format(qry, fix(id, False, False))

  Dim cmd As New Npgsql.NpgsqlCommand(qry, c)
  cmd.ExecuteNonQuery()

End Sub

Public Function sql_insert() As String
  Return padmin.sql_insert(True, False)

End Function
#End Region

#Region "shared"

Public Shared Function lineas_entrega(ByVal id_entrega As Object) As DataTable
  Dim dt As DataTable
  dt = Query.tabla(String.Format(qry_lineas_entrega, fix(id_entrega, True, False)), "tabla")
  Return dt
End Function

Public Shared Function reader_lineas_entrega(ByVal id_entrega As Object) As Npgsql.NpgsqlDataReader
  Return Query.reader(String.Format(qry_lineas_entrega, fix(id_entrega, True, False)))
End Function

Public Shared Function lista(ByVal id_entrega As Object) As DataTable
  Dim dt As DataTable
  dt = Query.tabla(String.Format(qry_impresion_entrega, fix(CInt(id_entrega), True, False)), "tabla")
  Return dt
End Function

#End Region

End Class
