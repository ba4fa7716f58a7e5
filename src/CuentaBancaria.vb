' Represents one bank account row of the cuentas_bancarias table, and holds shared queries that
' feed account lists, balance and flow reports and printed transactions. Each property setter
' writes both its backing field and the PropAdmin entry of the same column name. That keeps the
' values read in the constructor and any later edits in the one place that update, insert and
' delete send to the database. Printing always goes through datosImpresionTransaccion, which
' returns five tables linked by id_transaccion. The nested Saldo and Movimiento classes each read
' a single row of figures for one account, and reporte_movimiento takes its opening balance from
' Saldo.
Imports System.Data.SqlClient
Imports Npgsql
Imports DORSANIA.Dal.Pg
Imports Resources = DORSANIA.My.Resources

Public Class CuentaBancaria

  ''' <summary>
  ''' Holds the column values of table cuentas_bancarias in schema public by column name; the
  ''' setters write into it, and cargar, update, insert and delete work from it.
  ''' </summary>
  Dim padmin As PropAdmin
  ''' <summary>
  ''' Shared by the constructor, insert and delete, each of which opens it and closes it again in a
  ''' Finally; update uses a connection of its own.
  ''' </summary>
  Dim c As New NpgsqlConnection(Dal.Pg.ConnString.ConString)

  Private _banco As Integer
  Private _empresa As Integer
  Private _fiscal As Boolean
  Private _formato_cheques As String
  Private _formato_otros As String
  Private _id As Integer
  Private _moneda As Integer
  Private _nombre As String
  Private _numero As String
  Private _orden As Integer

  ''' <summary>
  ''' Leaving id at Integer.MinValue means a new account: nothing is read and every field keeps its
  ''' default.
  ''' </summary>
  Public Sub New(Optional ByVal id As Integer = Integer.MinValue)
    padmin = New PropAdmin(Me, "cuentas_bancarias", "public")
    If id <> Integer.MinValue Then
      Try
        c.Open()
        ' The id goes into padmin before cargar, so padmin holds the key of the row to load.
        Me.id = id
        padmin.cargar(c)
        Me.banco = Convert.ToInt32(padmin("banco"))
        Me.empresa = Convert.ToInt32(padmin("empresa"))
        Me.fiscal = Convert.ToBoolean(padmin("fiscal"))
        Me.formato_cheques = Convert.ToString(padmin("formato_cheques"))
        Me.formato_otros = Convert.ToString(padmin("formato_otros"))
        Me.id = Convert.ToInt32(padmin("id"))
        Me.moneda = Convert.ToInt32(padmin("moneda"))
        Me.nombre = Convert.ToString(padmin("nombre"))
        Me.numero = Convert.ToString(padmin("numero"))
        Me.orden = Convert.ToInt32(padmin("orden"))
        ' Comes after every setter has written into padmin, so the loaded values are not counted
        ' as edits; update writes nothing unless padmin.dirty is set.
        padmin.reset_modificado()
      Finally
        c.Close()
      End Try
    End If
  End Sub

  ''' <summary>
  ''' With bank abbreviation "BX", numero "123" and currency "USD" this gives "Cuenta No.BX 123
  ''' (USD)", or "&lt; nueva cuenta &gt;: BX 123 (USD)" when nuevo is True; each read loads a Moneda
  ''' and a Banco.
  ''' </summary>
  Public ReadOnly Property titulo(ByVal nuevo As Boolean) As String
    Get
      Dim mon As New Moneda(Me.moneda)
      Dim bco As New Banco(Me.banco)
      Dim txt = bco.abreviatura & " " & numero & " (" & mon.abreviatura & ")"
      If nuevo Then
        Return "< nueva cuenta >: " & txt
      Else
        Return "Cuenta No." & txt
      End If
    End Get
  End Property

  ''' <summary>
  ''' Builds a new Moneda from the current moneda id on each read, so it follows later changes to
  ''' moneda.
  ''' </summary>
  Public ReadOnly Property ref_moneda As Moneda
    Get
      Return New Moneda(moneda)
    End Get
  End Property

  ''' <summary>
  ''' The row update and the fiscal query share one transaction, so a Dal.Exception rolls back both
  ''' before it is rethrown; other exception types go straight to the Finally, which closes the
  ''' connection.
  ''' </summary>
  Public Sub update()
    If padmin.dirty Then
      Dim conn As New NpgsqlConnection
      conn.ConnectionString = ConnString.ConString
      Dim trans As NpgsqlTransaction = Nothing
      Dim cmd_actualizar_fiscales As NpgsqlCommand
      ' The query text is built from the current id before the connection opens.
      cmd_actualizar_fiscales = New NpgsqlCommand(String.Format(Resources.qry_cuentas_bancarias_actualizar_fiscal, fix(Me.id, True, False)), conn)
      Try
        conn.Open()
        trans = conn.BeginTransaction
        padmin.update(conn)
        ' Runs after padmin.update inside the same transaction, so it sees the row's new values.
        cmd_actualizar_fiscales.ExecuteNonQuery()
        trans.Commit()
      Catch de As Dal.Exception
        trans.Rollback()
        Throw
      Finally
        conn.Close()
      End Try
    End If
  End Sub

  ''' <summary>
  ''' Joins with two spaces, e.g. "BX  123  Principal".
  ''' </summary>
  Public ReadOnly Property nombre_completo As String
    Get
      Dim bco As New Banco(Me.banco)
      Return Join({bco.abreviatura, numero, nombre}, "  ")
    End Get
  End Property

  ''' <summary>
  ''' Adds one to the highest orden in the table, e.g. a maximum of 7 gives 8.
  ''' </summary>
  Public Shared Function siguiente_orden() As Integer
    Return nz_integer(Query.scalar("SELECT MAX(orden) FROM cuentas_bancarias")) + 1
  End Function

  ''' <summary>
  ''' Retorna un DataSet con la informacion necesaria para imprimir una trasacción con
  ''' estructura de asiento contable.
  ''' </summary>
  ''' <param name="idTransaccion">ID de la transacción.</param>
  ''' <returns>DataSet</returns>
  Public Shared Function imprimirTransacciones(ByVal idTransaccion As Integer) As DataSet
    ' Wraps the single id as "(42)", the same bracketed form the list overload builds, so both
    ' overloads hand the same kind of text to datosImpresionTransaccion.
    Return datosImpresionTransaccion(String.Format("({0})", idTransaccion))
  End Function

  ''' <summary>
  ''' Retorna un DataSet con la informacion necesaria para imprimir una trasacción con
  ''' estructura de asiento contable.
  ''' </summary>
  ''' <param name="lista_ids">Lista de Ids de las transacciones a imprimir.</param>
  ''' <returns>DataSet</returns>
  Public Shared Function imprimirTransacciones(ByVal lista_ids As List(Of Integer)) As DataSet
    ' build_criterio receives the opening and closing brackets that go around the ids.
    Return datosImpresionTransaccion(build_criterio("(", lista_ids, ")"))
  End Function

  Public Shared Function listaIntermensual(ByVal año As Integer) As DataTable
    Dim sql As String
    sql = String.Format(Resources.qry_bancos_intermensual, fix(año, True, False))
    Return Query.tabla(sql, "tabla")
  End Function

  ''' <summary>
  ''' Lists each year that has at least one transaction that is not anulado and has a fecha_emision,
  ''' newest year first.
  ''' </summary>
  Public Shared Function añosListas() As DataTable
    Dim sql As String
    sql = "SELECT DISTINCT extract(year FROM t.fecha_emision) AS periodo " +
          "FROM transacciones t " +
          "WHERE NOT anulado " +
          "AND t.fecha_emision IS NOT NULL " +
          "ORDER BY extract(year FROM t.fecha_emision) DESC"
    Return Query.tabla(sql, "tabla")
  End Function


  Public Shared Function listaInteranual(ByVal año As Integer) As DataTable
    Dim sql As String
    sql = String.Format(Resources.qry_bancos_interanual, fix(año, True, False))
    Return Query.tabla(sql, "tabla")
  End Function

  ''' <summary>
  ''' The same lista text goes in as {0} for all five resource queries. Because each DataRelation is
  ''' created with its default constraints, Relations.Add throws if a child table holds an
  ''' id_transaccion that is missing from Transacciones.
  ''' </summary>
  Private Shared Function datosImpresionTransaccion(ByVal lista As String) As DataSet

    Dim dt_transaccion As DataTable
    Dim dt_partidas As DataTable
    Dim dt_asociados As DataTable
    Dim dt_partida_asociados As DataTable
    Dim dt_fondos As DataTable

    'Ejecuto las consultas y las almaceno en los respectivos datatables
    dt_transaccion = Query.tabla(String.Format(Resources.qry_impresion_transaccion, lista), "tabla")

    'Convierto el monto total a letras
    For Each row As DataRow In dt_transaccion.Rows
      ' The query must already return a monto_letras column; the loop fills it on each row from
      ' monto and the singular and plural words.
      row("monto_letras") = spell_numero(nz_decimal(row("monto")), nz_string(row("singular")), nz_string(row("plural")))
    Next

    ' The relations below look the tables up by these names.
    dt_transaccion.TableName = "Transacciones"
    ' Making id_transaccion the primary key requires it to be unique, so duplicate ids in the
    ' result raise an error here.
    dt_transaccion.PrimaryKey = New DataColumn() {dt_transaccion.Columns("id_transaccion")}

    ' DataSet que va a albergar los datos para el reporte
    Dim data_set_asiento_contable = New DataSet("Datos")
    data_set_asiento_contable.Tables.Add(dt_transaccion)

    ' Each child table is renamed before it is added, because the relations further down refer to
    ' it by that name.
    dt_partidas = Query.tabla(String.Format(Resources.qry_impresion_transaccion_partida_transaccion, lista), "tabla")
    dt_partidas.TableName = "PartidaTransaccion"
    data_set_asiento_contable.Tables.Add(dt_partidas)

    dt_asociados = Query.tabla(String.Format(Resources.qry_impresion_transaccion_asociados, lista), "tabla")
    dt_asociados.TableName = "Asociados"
    data_set_asiento_contable.Tables.Add(dt_asociados)

    dt_partida_asociados = Query.tabla(String.Format(Resources.qry_impresion_transaccion_partida_asociados, lista), "tabla")
    dt_partida_asociados.TableName = "PartidaAsociados"
    data_set_asiento_contable.Tables.Add(dt_partida_asociados)

    dt_fondos = Query.tabla(String.Format(Resources.qry_impresion_transaccion_fondos, lista), "tabla")
    dt_fondos.TableName = "Fondos"
    data_set_asiento_contable.Tables.Add(dt_fondos)

    ' Primera Relación
    data_set_asiento_contable.Relations.Add(New DataRelation("TransaccionesPartidas", data_set_asiento_contable.Tables("Transacciones").Columns("id_transaccion"), data_set_asiento_contable.Tables("PartidaTransaccion").Columns("id_transaccion")))

    ' Segunda Relación
    data_set_asiento_contable.Relations.Add(New DataRelation("TransaccionesAsociados", data_set_asiento_contable.Tables("Transacciones").Columns("id_transaccion"), data_set_asiento_contable.Tables("Asociados").Columns("id_transaccion")))

    ' Tercera Relación
    data_set_asiento_contable.Relations.Add(New DataRelation("TransaccionesPartidasAsociados", data_set_asiento_contable.Tables("Transacciones").Columns("id_transaccion"), data_set_asiento_contable.Tables("PartidaAsociados").Columns("id_transaccion")))

    ' Cuarta Relación
    data_set_asiento_contable.Relations.Add(New DataRelation("TransaccionesFondos", data_set_asiento_contable.Tables("Transacciones").Columns("id_transaccion"), data_set_asiento_contable.Tables("Fondos").Columns("id_transaccion")))

    ' The caller gets one Transacciones parent table and four child tables, each reachable from it
    ' through its relation.
    Return data_set_asiento_contable
  End Function

  ''' <summary>
  ''' The date al is the only value placed into the qry_cuentas_bancarias template.
  ''' </summary>
  Public Shared Function lista(ByVal al As Date) As DataTable
    Dim sql As String
    sql = String.Format(Resources.qry_cuentas_bancarias, fix(al, True, False))
    Return DORSANIA.Dal.Pg.Query.tabla(sql, "tabla")
  End Function

  Public Shared Function lista_combobox() As DataTable
    Dim sql As String
    sql = sql_lista_combobox()
    Return DORSANIA.Dal.Pg.Query.tabla(sql, "tabla")
  End Function

  ''' <summary>
  ''' Each row's nombre joins orden, bank abbreviation, currency abbreviation, numero and account
  ''' name with single spaces, e.g. "3 BX USD 123 Principal". The vbTab characters sit outside the
  ''' SQL string literals, so they never reach the result. A NULL in any part makes the whole nombre
  ''' NULL under PostgreSQL's || operator.
  ''' </summary>
  Private Shared Function sql_lista_combobox() As String
    Return "SELECT   cuentas_bancarias.id, " +
           "         cuentas_bancarias.orden || ' ' || " +
           vbTab & vbTab & "  bancos.abreviatura || ' ' || " +
           vbTab & vbTab & "  monedas.abreviatura || ' ' || " +
           vbTab & vbTab & "  numero || ' ' || " +
           vbTab & vbTab & "  cuentas_bancarias.nombre AS nombre " +
           "FROM     cuentas_bancarias " +
           "         JOIN bancos " +
           "           ON cuentas_bancarias.banco = bancos.id " +
           "         JOIN monedas " +
           "           ON cuentas_bancarias.moneda = monedas.id " +
           "ORDER BY orden, numero "
  End Function

  ''' <summary>
  ''' Gives each row a running balance. It starts from Saldo.real as of the day before del, so the
  ''' figure carried in is the balance at the start of the range, and rows are taken in the order
  ''' the query returns them.
  ''' </summary>
  Public Shared Function reporte_movimiento(ByVal id As Integer, ByVal del As Date, ByVal al As Date) As DataTable
    Dim sql As String
    sql = String.Format(Resources.qry_movimiento_cuenta_bancaria, fix(id, True, False), fix(del, True, False), fix(al, True, False))
    Dim dtTransacciones As DataTable
    Dim saldo As Saldo
    Dim acum As Decimal

    dtTransacciones = Query.tabla(sql, "tabla")
    saldo = New Saldo(id, del.AddDays(-1))

    acum = saldo.real

    ' The column is added after the query, so it is never part of the SQL result.
    dtTransacciones.Columns.Add("saldo", Type.GetType("System.Decimal"))

    ' proceso débitos y créditos
    For Each dr As DataRow In dtTransacciones.Rows
      ' With an opening balance of 100, a row with debe 50 gives 150, and a next row with haber 30
      ' gives 120.
      acum += nz_decimal(dr("debe"))
      acum -= nz_decimal(dr("haber"))
      dr("saldo") = acum
    Next
    Return dtTransacciones
  End Function

  Public Shared Function reporte_detalle_flujo(ByVal id As Integer, ByVal del As Date, ByVal al As Date) As DataTable
    Dim sql As String
    ' id goes into the template as it is, while both dates pass through fix.
    sql = String.Format(Resources.qry_flujo_detalle, id, fix(del, True, False), fix(al, True, False))
    Return Query.tabla(sql, "tabla")
  End Function

  Public Shared Function reporte_resumen_flujo(ByVal id As Integer, ByVal del As Date, ByVal al As Date) As DataTable
    Dim sql As String
    sql = String.Format(Resources.qry_flujo_resumen, id, fix(del, True, False), fix(al, True, False))
    Return Query.tabla(sql, "tabla")
  End Function

  Public Shared Function historial_ingresos(ByVal id As Integer, ByVal del As Date, ByVal al As Date) As DataTable
    Dim sql As String
    'Ingreso: (1)
    sql = String.Format(Resources.qry_historial_cuenta_bancaria, id, fix(del, True, False), fix(al, True, False), 1)
    Return Query.tabla(sql, "tabla")
  End Function

  Public Shared Function historial_egresos(ByVal id As Integer, ByVal del As Date, ByVal al As Date) As DataTable
    Dim sql As String
    'Egreso: (-1)
    sql = String.Format(Resources.qry_historial_cuenta_bancaria, id, fix(del, True, False), fix(al, True, False), -1)
    Return Query.tabla(sql, "tabla")
  End Function

  ''' <summary>
  ''' Uses the same sign argument as the historial methods, 1 here and -1 for egresos, and returns a
  ''' single total.
  ''' </summary>
  Public Shared Function total_movimientos_ingresos(ByVal id As Integer, ByVal del As Date, ByVal al As Date) As Decimal
    Return nz_decimal(Query.scalar(String.Format(Resources.qry_total_movimiento_cuenta_bancaria, id, fix(del, True, False), fix(al, True, False), 1)))
  End Function

  Public Shared Function total_movimientos_egresos(ByVal id As Integer, ByVal del As Date, ByVal al As Date) As Decimal
    Return nz_decimal(Query.scalar(String.Format(Resources.qry_total_movimiento_cuenta_bancaria, id, fix(del, True, False), fix(al, True, False), -1)))
  End Function

  ''' <summary>
  ''' Lists only this account's transactions with tipo_documento 5, wrapped in a DataView so callers
  ''' can filter and sort without querying again.
  ''' </summary>
  Public Function listaCheques() As DataView
    Dim sql As String
    ' Rows are ordered by the digits of numero read as a number, so "CH-0100" sorts as 100, above
    ' "CH-099" at 99. A number with no digits leaves an empty string, which is read as NULL and
    ' sorted last.
    sql = String.Format("SELECT id, numero FROM transacciones WHERE cuenta_bancaria={0} AND tipo_documento=5 ORDER BY NULLIF(regexp_replace(numero, E'\\D','','g'), '')::INT8 DESC NULLS LAST", Me.id)
    Return New DataView(Query.tabla(sql, "tabla"))
  End Function

  ''' <summary>
  ''' The print data of this account's cheques numbered from desde to hasta, both included, compared
  ''' by their digits as listaCheques orders them.
  ''' </summary>
  Public Function chequesImpresion(ByVal desde As String, ByVal hasta As String) As DataSet
    ' Ids are collected in ascending numeric order of numero. A cheque whose numero has no digits
    ' becomes NULL and is never BETWEEN the bounds. A desde or hasta with no digits leaves an
    ' empty string, which cannot be cast to int8, so the query fails. If desde is above hasta, no
    ' rows match.
    Dim ids As New List(Of Integer)
    Using cn As New NpgsqlConnection(ConnString.ConString)
      cn.Open()
      ' desde and hasta are bound as parameters, unlike the formatted SQL elsewhere in this class.
      Dim cmd As New NpgsqlCommand("SELECT id FROM transacciones WHERE cuenta_bancaria = @cuenta AND tipo_documento = 5 " &
        "AND NULLIF(regexp_replace(numero, '\D', '', 'g'), '')::int8 BETWEEN regexp_replace(@desde, '\D', '', 'g')::int8 AND regexp_replace(@hasta, '\D', '', 'g')::int8 " &
        "ORDER BY NULLIF(regexp_replace(numero, '\D', '', 'g'), '')::int8", cn)
      cmd.Parameters.AddWithValue("cuenta", Me.id)
      cmd.Parameters.AddWithValue("desde", desde)
      cmd.Parameters.AddWithValue("hasta", hasta)
      Using r As NpgsqlDataReader = cmd.ExecuteReader()
        While r.Read()
          ids.Add(r.GetInt32(0))
        End While
      End Using
    End Using
    ' The Using block has already closed the connection before the print queries run.
    Return imprimirTransacciones(ids)
  End Function

  ''' <summary>
  ''' Every mapped property follows this pattern: the setter writes the padmin entry named in the
  ''' attribute, then the backing field.
  ''' </summary>
  <Dal.Prop("banco", "int4", False, False, "")>
  Public Property banco As Integer
    Get
      Return _banco
    End Get
    Set(ByVal value As Integer)
      padmin("banco") = value
      _banco = value
    End Set
  End Property

  <Dal.Prop("empresa", "int4", False, False, "")>
  Public Property empresa As Integer
    Get
      Return _empresa
    End Get
    Set(ByVal value As Integer)
      padmin("empresa") = value
      _empresa = value
    End Set
  End Property

  <Dal.Prop("fiscal", "bool", False, False, "")>
  Public Property fiscal As Boolean
    Get
      Return _fiscal
    End Get
    Set(ByVal value As Boolean)
      padmin("fiscal") = value
      _fiscal = value
    End Set
  End Property

  <Dal.Prop("formato_cheques", "text", False, False, "")>
  Public Property formato_cheques As String
    Get
      Return _formato_cheques
    End Get
    Set(ByVal value As String)
      padmin("formato_cheques") = value
      _formato_cheques = value
    End Set
  End Property

  <Dal.Prop("formato_otros", "text", False, False, "")>
  Public Property formato_otros As String
    Get
      Return _formato_otros
    End Get
    Set(ByVal value As String)
      padmin("formato_otros") = value
      _formato_otros = value
    End Set
  End Property

  ''' <summary>
  ''' id is the only mapped property whose attribute names a sequence, cuentas_bancarias_id_seq.
  ''' </summary>
  <Dal.Prop("id", "int4", True, True, "cuentas_bancarias_id_seq")>
  Public Property id As Integer
    Get
      Return _id
    End Get
    Set(ByVal value As Integer)
      padmin("id") = value
      _id = value
    End Set
  End Property

  <Dal.Prop("moneda", "int4", False, False, "")>
  Public Property moneda As Integer
    Get
      Return _moneda
    End Get
    Set(ByVal value As Integer)
      padmin("moneda") = value
      _moneda = value
    End Set
  End Property

  <Dal.Prop("nombre", "varchar", False, False, "")>
  Public Property nombre As String
    Get
      Return _nombre
    End Get
    Set(ByVal value As String)
      padmin("nombre") = value
      _nombre = value
    End Set
  End Property

  <Dal.Prop("numero", "varchar", False, False, "")>
  Public Property numero As String
    Get
      Return _numero
    End Get
    Set(ByVal value As String)
      padmin("numero") = value
      _numero = value
    End Set
  End Property

  <Dal.Prop("orden", "int4", False, False, "")>
  Public Property orden As Integer
    Get
      Return _orden
    End Get
    Set(ByVal value As Integer)
      padmin("orden") = value
      _orden = value
    End Set
  End Property

  ''' <summary>
  ''' After padmin.insert, the id is read back from padmin and passed through the setter, so _id and
  ''' padmin agree.
  ''' </summary>
  Public Sub insert()
    Try
      c.Open()
      padmin.insert(c, True)
      Me.id = CInt(padmin("id"))
    Finally
      c.Close()
    End Try
  End Sub

  ''' <summary>
  ''' Deletes through padmin on the shared connection c, which is closed again even if the delete
  ''' fails.
  ''' </summary>
  Public Sub delete()
    Try
      c.Open()
      padmin.delete(c)
    Finally
      c.Close()
    End Try
  End Sub

  ''' <summary>
  ''' Holds four balances of one account as of a date; each stays 0 when the query returns no row.
  ''' </summary>
  Public Class Saldo

    Public real As Decimal = 0
    Public banco As Decimal = 0
    Public documentos As Decimal = 0
    Public notas As Decimal = 0
    ''' <summary>
    ''' With real 500 and banco 420, en_transito is 80.
    ''' </summary>
    Public ReadOnly Property en_transito As Decimal
      Get
        Return real - banco
      End Get
    End Property

    ''' <summary>
    ''' The default #12:00:00 AM# equals Date.MinValue, so leaving out al means the server's date is
    ''' used. Only the first returned row is read.
    ''' </summary>
    Public Sub New(ByVal idCuenta As Integer, Optional ByVal al As Date = #12:00:00 AM#)
      Dim sql As String
      Dim dt As DataTable
      If al = Date.MinValue Then al = Servidor.fecha()
      sql = String.Format("SELECT saldo_real, saldo_banco, saldo_documentos, saldo_notas FROM saldos_cuentas_bancarias({0}) WHERE cuenta = {1}", fix(al, True, False), fix(idCuenta, True, False))
      dt = Query.tabla(sql, "tabla")
      If dt.Rows.Count <> 0 Then
        Me.real = nz_decimal(dt.Rows(0)(0))
        Me.banco = nz_decimal(dt.Rows(0)(1))
        Me.documentos = nz_decimal(dt.Rows(0)(2))
        Me.notas = nz_decimal(dt.Rows(0)(3))
      End If
    End Sub

  End Class

  ''' <summary>
  ''' Holds the ingresos, egresos and saldo of one account between del and al, read from the first
  ''' row of movimiento_cuentas_bancarias; all three stay 0 when there is no row.
  ''' </summary>
  Public Class Movimiento

    Public ingresos As Decimal = 0
    Public egresos As Decimal = 0
    Public saldo As Decimal = 0

    Public Sub New(ByVal idCuenta As Integer, ByVal del As Date, ByVal al As Date)
      Dim sql As String
      Dim dt As DataTable
      sql = String.Format("SELECT ingresos, egresos, saldo FROM movimiento_cuentas_bancarias({0}, {1}) WHERE cuenta = {2}", fix(del, True, False), fix(al, True, False), fix(idCuenta, True, False))
      dt = Query.tabla(sql, "tabla")
      If dt.Rows.Count <> 0 Then
        Me.ingresos = nz_decimal(dt.Rows(0)(0))
        Me.egresos = nz_decimal(dt.Rows(0)(1))
        Me.saldo = nz_decimal(dt.Rows(0)(2))
      End If
    End Sub

  End Class

End Class
