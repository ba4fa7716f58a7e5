' Maps one row of lineas_cheques, an amount of a cheque applied to a compra, with setters that
' keep padmin in step, plus shared queries over the table. insert, update and delete each open the
' private connection c and close it in Finally; update writes only when padmin is dirty. The
' shared functions list a cheque's lines joined to their purchase and sum what has been paid
' toward one purchase.
Imports DORSANIA.Dal.Pg

Public Class LineaCheque

#Region "Properties"
  Private padmin As Dal.Pg.PropAdmin
  Private c As Npgsql.NpgsqlConnection

  <Dal.Prop("compra", "int4", False, False, "")> Public Property compra As Integer
  Get
    Return _compra
  End Get
  Set(value As Integer)
    padmin("compra") = value
    _compra = value
  End Set
  End Property
  Dim _compra As Integer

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

  <Dal.Prop("id", "int4", True, True, "lineas_cheques_id_seq")> Public Property id As Integer
  Get
    Return _id
  End Get
  Set(value As Integer)
    padmin("id") = value
    _id = value
  End Set
  End Property
  Dim _id As Integer

  <Dal.Prop("cheque", "int4", False, False, "")> Public Property cheque As Integer
  Get
    Return _cheque
  End Get
  Set(value As Integer)
    padmin("cheque") = value
    _cheque = value
  End Set
  End Property
  Dim _cheque As Integer
#End Region

#Region "funciones"

  Public Sub insert()
    Try
      c.Open()

      padmin.insert(c, True)
      ' The id that padmin holds after the insert is copied back, so this object refers to the new
      ' row.
      id = padmin("id")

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
#End Region

#Region "shared"
  Public Shared Function lineas_cheques(ByVal cheque As Integer) As DataTable
    Dim dt As DataTable
    dt = Query.tabla(sql_lineas_cheques(cheque), "tabla")
    Return dt
  End Function

  Private Shared Function sql_lineas_cheques(ByVal cheque As Integer) As String
    Dim qry As String
    ' LEFT JOIN keeps lines whose compra matches no purchase, with id_compra, compra and nombre
    ' NULL; lines come out in id order.
    qry = "SELECT " & vbTab & "lineas_cheques.id AS id,   " & _
          vbTab & vbTab & vbTab & "compras.id AS id_compra,   " & _
          vbTab & vbTab & vbTab & "compras.numero AS compra,   " & _
          vbTab & vbTab & vbTab & "compras.nombre_factura AS nombre,  " & _
          vbTab & vbTab & vbTab & "cheque AS cheque,   " & _
          vbTab & vbTab & vbTab & "lineas_cheques.monto AS monto  " & _
        "FROM lineas_cheques  " & _
        "LEFT JOIN compras   " & _
        "ON compras.id = lineas_cheques.compra  " & _
        "WHERE lineas_cheques.cheque = {0}  " & _
        "ORDER BY lineas_cheques.id  "

    ' cheque is an Integer, so formatting it straight into {0} gives a plain number such as 42.
    qry = String.Format(qry, cheque)

    Return qry
  End Function

  Public Shared Function pagado(ByVal compra As Integer) As Decimal
   Return nz_decimal(Query.scalar(sql_pagado(compra)))
  End Function

  Private Shared Function sql_pagado(ByVal compra As Integer) As String
    Dim qry As String
    ' Example: lines of 100 and 50 for compra 7 give 150; with no lines, SUM returns NULL, which
    ' pagado passes through nz_decimal.
    qry = "SELECT SUM(total.monto)  " & _
          "FROM   (SELECT monto  " & _
          "        FROM   lineas_cheques  " & _
          "        WHERE  compra = {0}) AS total "

    qry = String.Format(qry,compra)

    Return qry
  End Function
#End Region

#Region "constructores"
  ''' <summary>
  ''' Without an id the object starts empty. With one, id is set first so cargar reads that row; the
  ''' values are then copied through the setters, and the modified state is reset last.
  ''' </summary>
  Public Sub New(Optional ByVal id As Integer = Integer.MinValue)
    c = New Npgsql.NpgsqlConnection(ConnString.ConString)
    padmin = New Dal.Pg.PropAdmin(Me, "lineas_cheques", "public")

    If Not id = Integer.MinValue Then

      Try
        c.Open()

        Me.id = id
        padmin.cargar(c)
        compra = Convert.ToInt32(padmin("compra"))
        monto = Convert.ToDecimal(padmin("monto"))
        Me.id = Convert.ToInt32(padmin("id"))
        cheque = Convert.ToInt32(padmin("cheque"))
        padmin.reset_modificado()


      Finally
        c.Close()
      End Try

    End If
  End Sub
#End Region

End Class
