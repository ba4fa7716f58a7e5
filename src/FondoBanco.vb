' Maps one row of the public.fondos_bancos table to an object and adds shared report queries over
' bank funds. Each property setter writes both its private field and the matching padmin entry, so
' padmin holds the column values that insert, update and delete send through the connection. Each
' of those methods opens and closes the connection itself. Passing an id to the constructor loads
' that row, while omitting it leaves an empty object ready for insert. The nested Saldo and
' Movimiento classes and the shared functions read balances and movements, switching to the dollar
' columns when the fund's moneda is Monedas.Dolares.
Imports System.Math
Imports Npgsql
Public Class FondoBanco
  ''' <summary>
  ''' padmin is bound to this instance and to the fondos_bancos table in schema public. The Dal.Prop
  ''' attributes on the properties below give it each column name and PostgreSQL type.
  ''' </summary>
  Dim padmin As New DORSANIA.Dal.Pg.PropAdmin(Me, "fondos_bancos", "public")
  ''' <summary>
  ''' One connection per instance. Every method that uses it opens it and closes it in a Finally
  ''' block, so it is closed again even when the database call throws.
  ''' </summary>
  Dim c As New NpgsqlConnection(Dal.Pg.ConnString.ConString)

  Private _codigo As String
  <Dal.Prop("codigo", "text", False, False, "")>
  Public Property codigo() As String
    Get
      Return _codigo
    End Get
    Set(ByVal value As String)
      padmin("codigo") = value
      _codigo = value
    End Set
  End Property

  Private _contacto As Integer
  <Dal.Prop("contacto", "int4", False, False, "")>
  Public Property contacto() As Integer
    Get
      Return _contacto
    End Get
    Set(ByVal value As Integer)
      padmin("contacto") = value
      _contacto = value
    End Set
  End Property

  Private _fecha_estimada_fin As Date
  <Dal.Prop("fecha_estimada_fin", "date", False, False, "")>
  Public Property fecha_estimada_fin() As Date
    Get
      Return _fecha_estimada_fin
    End Get
    Set(ByVal value As Date)
      padmin("fecha_estimada_fin") = value
      _fecha_estimada_fin = value
    End Set
  End Property

  Private _fecha_fin As Date
  <Dal.Prop("fecha_fin", "date", False, False, "")>
  Public Property fecha_fin() As Date
    Get
      Return _fecha_fin
    End Get
    Set(ByVal value As Date)
      padmin("fecha_fin") = value
      _fecha_fin = value
    End Set
  End Property

  Private _fecha_inicio As Date
  <Dal.Prop("fecha_inicio", "date", False, False, "")>
  Public Property fecha_inicio() As Date
    Get
      Return _fecha_inicio
    End Get
    Set(ByVal value As Date)
      padmin("fecha_inicio") = value
      _fecha_inicio = value
    End Set
  End Property

  Private _id As Integer
  ''' <summary>
  ''' The id column takes its value from the fondos_bancos_id_seq sequence, which is why insert
  ''' reads id back afterwards instead of expecting the caller to set it.
  ''' </summary>
  <Dal.Prop("id", "int4", True, True, "fondos_bancos_id_seq")>
  Public Property id() As Integer
    Get
      Return _id
    End Get
    Set(ByVal value As Integer)
      padmin("id") = value
      _id = value
    End Set
  End Property

  Private _moneda As Integer
  <Dal.Prop("moneda", "int4", False, False, "")>
  Public Property moneda() As Integer
    Get
      Return _moneda
    End Get
    Set(ByVal value As Integer)
      padmin("moneda") = value
      _moneda = value
    End Set
  End Property

  Private _nombre As String
  <Dal.Prop("nombre", "text", False, False, "")>
  Public Property nombre() As String
    Get
      Return _nombre
    End Get
    Set(ByVal value As String)
      padmin("nombre") = value
      _nombre = value
    End Set
  End Property

  Private _observaciones As String
  <Dal.Prop("observaciones", "text", False, False, "")>
  Public Property observaciones() As String
    Get
      Return _observaciones
    End Get
    Set(ByVal value As String)
      padmin("observaciones") = value
      _observaciones = value
    End Set
  End Property


  ''' <summary>
  ''' Writes the current padmin values as a new row, then copies the id padmin holds after the
  ''' insert into the id property. That setter also writes it back into padmin, so a later update or
  ''' delete targets the new row.
  ''' </summary>
  Public Sub insert()
    Try
      c.Open()
      padmin.insert(c, True)

      Me.id = CInt(padmin("id")) 'último id ingresado.

    Finally

      c.Close()

    End Try
  End Sub


  Public Sub update()
    ' Skips the database round trip entirely when padmin does not report a change.
    If Not padmin.dirty Then Return
    Try
      c.Open()
      padmin.update(c)

    Finally

      c.Close()

    End Try
  End Sub

  Public Sub delete()

    Try
      c.Open()
      padmin.delete(c)
    Finally
      c.Close()
    End Try

  End Sub

  ''' <summary>
  ''' Integer.MinValue marks "no id given": New FondoBanco() builds an empty object without touching
  ''' the database, while New FondoBanco(7) loads row 7.
  ''' </summary>
  Public Sub New(Optional ByVal id As Integer = Integer.MinValue)

    'Cargar el objeto con el id indicado.
    'De lo contrario crear registro vacío aunque se debe manejar el id.
    If id <> Integer.MinValue Then

      Try
        c.Open()
        'Aquí se debe pasar el valor del primary key:
        Me.id = id
        ' The id is assigned before cargar because that setter is what puts the key into padmin
        ' for the load to use.
        padmin.cargar(c)
        ' Each Convert call turns the loaded column value into the property's type, and each
        ' setter writes the value back into padmin as well as the field.
        codigo = Convert.ToString(padmin("codigo"))
        contacto = Convert.ToInt32(padmin("contacto"))
        fecha_estimada_fin = Convert.ToDateTime(padmin("fecha_estimada_fin"))
        fecha_fin = Convert.ToDateTime(padmin("fecha_fin"))
        fecha_inicio = Convert.ToDateTime(padmin("fecha_inicio"))
        Me.id = Convert.ToInt32(padmin("id"))
        moneda = Convert.ToInt32(padmin("moneda"))
        nombre = Convert.ToString(padmin("nombre"))
        observaciones = Convert.ToString(padmin("observaciones"))

        ' Runs after all the setters above have pushed loaded values into padmin; update checks
        ' padmin.dirty before writing anything.
        padmin.reset_modificado()

      Finally
        c.Close()
      End Try

    End If

  End Sub
  ''' <summary>
  ''' Default indexed property, so fondo(True) is the same as fondo.titulo(True). With codigo
  ''' "000123" it returns "&lt; nuevo fondo &gt;: 000123" for True and "Fondo 000123" for False.
  ''' </summary>
  Default Public ReadOnly Property titulo(ByVal nuevo_registro As Boolean) As String
    Get

      If nuevo_registro Then
        Return "< nuevo fondo >: " & codigo
      Else
        Return "Fondo " & codigo
      End If

    End Get
  End Property


  ''' <summary>
  ''' Each read builds a new Contacto from the contacto id, so every call to nombre_completo below
  ''' creates one.
  ''' </summary>
  Public ReadOnly Property ref_contacto As Contacto
    Get
      Return New Contacto(contacto)
    End Get
  End Property
  Public ReadOnly Property nombre_completo As String
    Get
      ' With codigo "000123" the result is "000123", two spaces, then the contact's
      ' nombre_completo.
      Return codigo & "  " & ref_contacto.nombre_completo
    End Get
  End Property
  Public Shared Function lista(ByVal al As Date, ByVal abiertos As Boolean) As DataTable
    ' The abiertos flag is formatted by Utilidades.fix into placeholder {0} of the
    ' qry_fondos_bancos resource. The cutoff date goes to tablaParametros as a separate argument.
    Dim sql As String = String.Format(My.Resources.qry_fondos_bancos, Utilidades.fix(abiertos, True, False))
    Return tablaParametros(sql, al)
  End Function

  Public Class Saldo

    ''' <summary>
    ''' real is filled from the query, while banco keeps its initial 0 unless a caller sets it. With
    ''' real 500 and banco 120, en_transito gives 380.
    ''' </summary>
    Public real As Decimal = 0
    Public banco As Decimal = 0
    Public ReadOnly Property en_transito As Decimal
      Get
        Return real - banco
      End Get
    End Property
    Public Sub New(ByVal idFondo As Integer, Optional ByVal al As Date = Nothing)
      ' A Date cannot be null, so Nothing here means the default Date; in that case the server's
      ' current date becomes the cutoff.
      If al = Nothing Then al = Dal.Pg.Servidor.fecha()
      Dim sql As String = "SELECT saldo FROM saldos_fondos_bancos({0}) WHERE fondo_bancos = {1}"
      ' The whole fund is loaded only to read its moneda, which chooses between the saldo and
      ' saldo_dolares columns of the same function.
      Dim fondo As New FondoBanco(idFondo)
      If fondo.moneda = Monedas.Dolares Then
        sql = "SELECT saldo_dolares FROM saldos_fondos_bancos({0}) WHERE fondo_bancos = {1}"
      End If

      Dim t As DataTable = Dal.Pg.Query.tabla(String.Format(sql, Utilidades.fix(al, True, False), Utilidades.fix(idFondo, True, False)), "tabla")
      ' When the fund has no row, real stays at 0.
      If t.Rows.Count = 0 Then Exit Sub
      Me.real = nz_decimal(t.Rows(0).Item(0))
    End Sub

  End Class

  Public Class Movimiento
    Public ingresos As Decimal = 0
    Public egresos As Decimal = 0
    Public saldo As Decimal = 0
    Public Sub New(ByVal idFondo As Integer, ByVal del As Date, ByVal al As Date)
      Dim sql As String = "SELECT ingresos, egresos, saldo FROM movimiento_fondos_bancos({0}, {1}) WHERE fondo_bancos = {2}"
      Dim fondo As New FondoBanco(idFondo)
      ' For a dollar fund the three dollar columns are selected in the same order, so the Item(0),
      ' Item(1) and Item(2) reads below still match ingresos, egresos and saldo.
      If fondo.moneda = Monedas.Dolares Then
        'caso dollares
        sql = "SELECT ingresos_dolares, egresos_dolares, saldo_dolares FROM movimiento_fondos_bancos({0}, {1}) WHERE fondo_bancos = {2}"
      End If

      Dim t As DataTable = Dal.Pg.Query.tabla(String.Format(sql, Utilidades.fix(del, True, False), Utilidades.fix(al, True, False), Utilidades.fix(idFondo, True, False)), "tabla")
      ' When there is no row, all three totals stay at 0.
      If t.Rows.Count = 0 Then Exit Sub
      Me.ingresos = nz_decimal(t.Rows(0).Item(0))
      Me.egresos = nz_decimal(t.Rows(0).Item(1))
      Me.saldo = nz_decimal(t.Rows(0).Item(2))
    End Sub

  End Class

  Public Shared Function siguiente() As String
    Dim ant As String = nz_string(Dal.Pg.Query.scalar("SELECT MAX(codigo) FROM fondos_bancos"))
    ' On an empty table MAX(codigo) is null, so the first code is "000001". Otherwise the highest
    ' existing code is passed to inc_correl.
    If String.IsNullOrEmpty(ant) Then Return "000001"
    Return inc_correl(ant)
  End Function

  Public Shared Function reporte_movimiento(ByVal id As Integer, ByVal del As Date, ByVal al As Date) As DataTable

    'Saldo inicial del movimiento hasta periodo anterior.
    Dim t As DataTable = Dal.Pg.Query.tabla(String.Format(My.Resources.qry_movimiento_fondo_bancos, Utilidades.fix(id, True, False), Utilidades.fix(del, True, False), Utilidades.fix(al, True, False)), "tabla")
    ' The opening balance is the Saldo real as of the day before del, so movements dated on del
    ' are added only once, in the loop. For example, a del on the 10th uses the balance at the
    ' 9th.
    Dim saldo As Decimal = (New Saldo(id, del.AddDays(-1))).real
    t.Columns.Add("saldo", GetType(Decimal))
    ' Builds a running balance in the order the query returns rows. Starting at 100, a row with
    ' debe 50 and haber 20 gets saldo 130, and the next row builds on 130.
    For Each r As DataRow In t.Rows
      saldo += nz_decimal(r("debe"))
      saldo -= nz_decimal(r("haber"))
      r("saldo") = saldo
    Next
    Return t
  End Function

  Public Shared Function reporte_movimiento_contacto(ByVal id As Integer, ByVal del As Date, ByVal al As Date) As DataTable
    ' The function takes the date range first and the fund id last, unlike
    ' qry_movimiento_fondo_bancos, which receives the id first.
    Return Dal.Pg.Query.tabla(String.Format("select * from movimiento_fondos_bancos_contacto({0}, {1}, {2})", Utilidades.fix(del, True, False), Utilidades.fix(al, True, False), Utilidades.fix(id, True, False)), "tabla")
  End Function

  Public Shared Function historial_ingresos(ByVal id As Integer, ByVal del As Date, ByVal al As DateTime) As DataTable

    ' The last format argument selects the direction on the same qry_historial_fondo_bancos
    ' resource: 1 here for income, -1 in historial_egresos.
    Return Dal.Pg.Query.tabla(String.Format(My.Resources.qry_historial_fondo_bancos, id, Utilidades.fix(del, True, False), Utilidades.fix(al, True, False), 1), "tabla")
  End Function


  Public Shared Function historial_egresos(ByVal id As Integer, ByVal del As Date, ByVal al As DateTime) As DataTable

    Return Dal.Pg.Query.tabla(String.Format(My.Resources.qry_historial_fondo_bancos, id, Utilidades.fix(del, True, False), Utilidades.fix(al, True, False), -1), "tabla")
  End Function


  Public Shared Function total_movimientos_ingresos(ByVal id As Integer, ByVal del As Date, ByVal al As Date) As Decimal

    ' Uses the same 1 and -1 direction switch as the historial functions, and the scalar total is
    ' passed through nz_decimal before it is returned.
    Return nz_decimal(Dal.Pg.Query.scalar(String.Format(My.Resources.qry_total_movimiento_fondos_bancos, id, Utilidades.fix(del, True, False), Utilidades.fix(al, True, False), 1)))

  End Function


  Public Shared Function total_movimientos_egresos(ByVal id As Integer, ByVal del As Date, ByVal al As Date) As Decimal

    Return nz_decimal(Dal.Pg.Query.scalar(String.Format(My.Resources.qry_total_movimiento_fondos_bancos, id, Utilidades.fix(del, True, False), Utilidades.fix(al, True, False), -1)))

  End Function

  ''' <summary>
  ''' Filters the transacciones_sin_fondo view by fecha_emision between del and al, with both ends
  ''' included.
  ''' </summary>
  Public Shared Function transaccionesSinFondo(ByVal seleccion_categorias As List(Of String), ByVal del As Date, ByVal al As Date, ByVal seleccion_ids As List(Of Integer)) As DataTable

    'Vista (tablas)
    Return Dal.Pg.Query.tabla(String.Format("SELECT * FROM transacciones_sin_fondo WHERE fecha_emision>={0} AND fecha_emision <={1}", Utilidades.fix(del, True, False), Utilidades.fix(al, True, False)), "tabla")
  End Function
  ''' <summary>
  ''' The cutoff date fills placeholder {0} and the fund id fills {1} of the resource query;
  ''' gastosPorProyecto uses the same order with its own resource.
  ''' </summary>
  Public Shared Function transaccionesPorProyecto(ByVal fondo As Integer, ByVal al As Date) As DataTable

    'Vista (tablas)
    Return Dal.Pg.Query.tabla(String.Format(My.Resources.qry_transacciones_fondo_por_proyecto, Utilidades.fix(al, True, False), Utilidades.fix(fondo, True, False)), "tabla")
  End Function
  Public Shared Function gastosPorProyecto(ByVal fondo As Integer, ByVal al As Date) As DataTable

    'Vista (tablas)
    Return Dal.Pg.Query.tabla(String.Format(My.Resources.qry_gastos_fondo_por_proyecto, Utilidades.fix(al, True, False), Utilidades.fix(fondo, True, False)), "tabla")
  End Function

End Class
