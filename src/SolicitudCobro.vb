' Maps one row of the public.solicitudes_cobros table to an object through Dal.Pg.PropAdmin, which
' is given this instance and tracks column values. Each property setter writes the value both into
' padmin under its column name and into its backing field, so padmin holds what insert and update
' send. The constructor with an id loads the row. Insert, update and delete each open the class's
' single connection and close it in a Finally block. Shared functions supply the next correlative
' number and DataTables for one sale's requests and for the receipts report.
Option Explicit On
Option Strict On
Imports Npgsql

Public Class SolicitudCobro
  ''' <summary>
  ''' One connection per instance, opened and closed around each database operation rather than kept
  ''' open between calls.
  ''' </summary>
  Private c As New NpgsqlConnection(Dal.Pg.ConnString.ConString)
  ''' <summary>
  ''' Column tracker for table solicitudes_cobros in schema public; the Dal.Prop attributes on the
  ''' properties give each column's name and type.
  ''' </summary>
  Private padmin As New Dal.Pg.PropAdmin(Me, "solicitudes_cobros", "public")

#Region "PROPIEDADES"


  <Dal.Prop("venta", "int4", False, False, "")>
  Public Property venta As Integer
    Get
      Return _venta
    End Get
    Set(value As Integer)
      padmin("venta") = value
      _venta = value
    End Set
  End Property
  Dim _venta As Integer

  <Dal.Prop("fecha_operacion", "date", False, False, "")>
  Public Property fecha_operacion As Date
    Get
      Return _fecha_operacion
    End Get
    Set(value As Date)
      padmin("fecha_operacion") = value
      _fecha_operacion = value
    End Set
  End Property
  Dim _fecha_operacion As Date

  <Dal.Prop("fecha_cobro", "date", False, False, "")>
  Public Property fecha_cobro As Date
    Get
      Return _fecha_cobro
    End Get
    Set(value As Date)
      padmin("fecha_cobro") = value
      _fecha_cobro = value
    End Set
  End Property
  Dim _fecha_cobro As Date

  <Dal.Prop("observaciones", "varchar", False, False, "")>
  Public Property observaciones As String
    Get
      Return _observaciones
    End Get
    Set(value As String)
      padmin("observaciones") = value
      _observaciones = value
    End Set
  End Property
  Dim _observaciones As String

  <Dal.Prop("usuario", "varchar", False, False, "")>
  Public Property usuario As String
    Get
      Return _usuario
    End Get
    Set(value As String)
      padmin("usuario") = value
      _usuario = value
    End Set
  End Property
  Dim _usuario As String

  <Dal.Prop("numero", "varchar", False, False, "")>
  Public Property numero As String
    Get
      Return _numero
    End Get
    Set(value As String)
      padmin("numero") = value
      _numero = value
    End Set
  End Property
  Dim _numero As String

  <Dal.Prop("direccion", "varchar", False, False, "")>
  Public Property direccion As String
    Get
      Return _direccion
    End Get
    Set(value As String)
      padmin("direccion") = value
      _direccion = value
    End Set
  End Property
  Dim _direccion As String

  <Dal.Prop("monto", "numeric", False, False, "")>
  Public Property monto As Decimal
    Get
      Return _monto
    End Get
    Set(value As Decimal)
      padmin("monto") = value
      _monto = value
    End Set
  End Property
  Dim _monto As Decimal

  <Dal.Prop("hora_cobro", "time", False, False, "")>
  Public Property hora_cobro As TimeSpan
    Get
      Return _hora_cobro
    End Get
    Set(value As TimeSpan)
      padmin("hora_cobro") = value
      _hora_cobro = value
    End Set
  End Property
  Dim _hora_cobro As TimeSpan

  ''' <summary>
  ''' This is the only property whose attribute sets both flags to True and names a sequence,
  ''' solicitudes_cobros_id_seq.
  ''' </summary>
  <Dal.Prop("id", "int4", True, True, "solicitudes_cobros_id_seq")>
  Public Property id As Integer
    Get
      Return _id
    End Get
    Set(value As Integer)
      padmin("id") = value
      _id = value
    End Set
  End Property
  Dim _id As Integer

#End Region

  Public Sub insert()

    Try
      c.Open()
      padmin.insert(c, True)
      ' Reads back the id that padmin holds after the insert and stores it through the setter,
      ' which keeps the field and padmin in step.
      id = CInt(padmin("id"))

    Finally
      c.Close()
    End Try
  End Sub

  Public Sub update()

    ' When there are no pending changes, no connection is opened at all.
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

  Sub New(Optional id As Integer = Integer.MinValue)
    If id <> Integer.MinValue Then
      Try
        c.Open()
        ' The id is set through its setter before cargar, so padmin already holds it when loading.
        Me.id = id
        padmin.cargar(c)
        venta = Convert.ToInt32(padmin("venta"))
        fecha_operacion = Convert.ToDateTime(padmin("fecha_operacion"))
        fecha_cobro = Convert.ToDateTime(padmin("fecha_cobro"))
        observaciones = Convert.ToString(padmin("observaciones"))
        usuario = Convert.ToString(padmin("usuario"))
        numero = Convert.ToString(padmin("numero"))
        direccion = Convert.ToString(padmin("direccion"))
        monto = Convert.ToDecimal(padmin("monto"))
        ' hora_cobro goes through Utilidades.nz_time rather than a Convert call like the other
        ' columns.
        hora_cobro = Utilidades.nz_time(padmin("hora_cobro"))
        Me.id = Convert.ToInt32(padmin("id"))
        ' Every assignment above passes through the setters and so through padmin;
        ' reset_modificado runs after them, once the object matches the loaded row.
        padmin.reset_modificado()
      Finally
        c.Close()
      End Try
    End If
  End Sub

  ''' <summary>
  ''' Default indexed property: True gives the new-request caption and False the numbered one, both
  ''' built from the current numero.
  ''' </summary>
  Default Public ReadOnly Property titulo(nuevo_registro As Boolean) As String
    Get
      Return If(nuevo_registro, "< nueva solicitud>: " & numero, "Solicitud No." & numero)
    End Get
  End Property

  Public Shared Function siguiente() As String

    ' Max over the varchar numero column compares values as text. With no rows the result is
    ' empty, so 0000 is handed to inc_correl instead.
    Dim max As String = Utilidades.nz_string(Dal.Pg.Query.scalar("SELECT Max(numero) FROM solicitudes_cobros"))
    If String.IsNullOrEmpty(max) Then
      max = "0000"
    End If
    Return Utilidades.inc_correl(max)
  End Function

  Public Shared Function lista(venta As Integer) As DataTable
    ' Returns the requests of one sale, with the venta value formatted into the query resource.
    Return Dal.Pg.Query.tabla(String.Format(My.Resources.qry_solicitudes_cobro, Utilidades.fix(venta, True, False)), "tabla")
  End Function

  Public Shared Function boletas(seleccion_categorias As List(Of String), del As Date, al As Date, seleccion_ids As List(Of Integer)) As DataTable
    ' Uses only the date range; the categories and ids are not used.
    Return Dal.Pg.Query.tabla(String.Format(My.Resources.qry_boletas_solicitudes_cobro, Utilidades.fix(del, True, False), Utilidades.fix(al, True, False)), "tabla")
  End Function
End Class
