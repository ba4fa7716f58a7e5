''' <summary>
''' Stores an absence slip in boletas_ausencias; the three constants name the tipo values for
''' vacation and the two IGSS cases. Every column setter mirrors its value into a PropAdmin, which
''' tracks changes and performs the load, insert, update and delete. insert, the parameterless
''' update and delete first check MesAbierto.permitido against fecha_emision and throw
''' MesCerradoException when it fails. The overload of update that takes a connection skips that
''' check, the dirty test and the open and close. Shared functions work out the next slip number for
''' a tipo and return DataTables for printing a slip and for the vacation status report.
''' </summary>
Public Class BoletaAusencia
  Implements IOperable
  Public Const Vacaciones As String = "Vacaciones",
    SuspensionIgss As String = "Suspensión IGSS",
    LicenciaIgss As String = "Licencia IGSS"
  Private _fecha_emision As Date
  <Dal.Prop("fecha_emision", "date", False, False, "")>
  Public Property fecha_emision As Date
    Get
      Return _fecha_emision
    End Get
    Set(value As Date)
      padmin("fecha_emision") = value
      _fecha_emision = value
    End Set
  End Property
  Default Public ReadOnly Property titulo(nuevo As Boolean) As String
    Get
      ' Example: with tipo "Vacaciones" and numero "0005" this gives "< nueva boleta de vacaciones
      ' >: 0005" when new, otherwise "Boleta de Vacaciones: 0005". A Nothing tipo throws on
      ' ToLower.
      Return If(nuevo,
          String.Format("< nueva boleta de {0} >: {1}", Me.tipo.ToLower, Me.numero),
          String.Format("Boleta de {0}: {1}", Me.tipo, Me.numero))
    End Get
  End Property

  Private _cantidad As Decimal
  <Dal.Prop("cantidad", "numeric", False, False, "")>
  Public Property cantidad As Decimal
    Get
      Return _cantidad
    End Get
    Set(value As Decimal)
      padmin("cantidad") = value
      _cantidad = value
    End Set
  End Property

  Private _descripcion As String
  <Dal.Prop("descripcion", "text", False, False, "")>
  Public Property descripcion As String
    Get
      Return _descripcion
    End Get
    Set(value As String)
      padmin("descripcion") = value
      _descripcion = value
    End Set
  End Property

  Private _desde As Date
  <Dal.Prop("desde", "date", False, False, "")>
  Public Property desde As Date
    Get
      Return _desde
    End Get
    Set(value As Date)
      padmin("desde") = value
      _desde = value
    End Set
  End Property

  Private _empleado As Integer
  <Dal.Prop("empleado", "int4", False, False, "")>
  Public Property empleado As Integer
    Get
      Return _empleado
    End Get
    Set(value As Integer)
      padmin("empleado") = value
      _empleado = value
    End Set
  End Property

  Private _fecha_operacion As Date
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

  Public ReadOnly Property ref_empleado As Contacto
    Get
      ' Only Integer.MinValue counts as no employee here. The field defaults to 0, so unless
      ' empleado was set, a Contacto is built for id 0.
      Return If(Me.empleado = Integer.MinValue,
                Nothing,
                New Contacto(Me.empleado))
    End Get
  End Property
  Private _hasta As Date
  <Dal.Prop("hasta", "date", False, False, "")>
  Public Property hasta As Date
    Get
      Return _hasta
    End Get
    Set(value As Date)
      padmin("hasta") = value
      _hasta = value
    End Set
  End Property

  Public ReadOnly Property singular As String Implements IOperable.singular
    Get
      Return "la boleta de " & Me.tipo.ToLower
    End Get
  End Property
  Private ReadOnly Property nombre_documento As String
    Get
      Return "Boleta de " & Me.tipo
    End Get
  End Property
  Public Sub insert()
    ' The month check runs before the connection opens, so a closed month is rejected without
    ' touching the database.
    If Not MesAbierto.permitido(Me.fecha_emision) Then
      Throw New MesCerradoException
    End If

    Try
      c.Open()
      padmin.insert(c, True)
      Me.id = padmin("id")
    Finally
      c.Close()
    End Try
  End Sub

  Public Sub update()
    ' The dirty test comes before the month check, so an unchanged slip in a closed month never
    ' throws.
    If padmin.dirty Then
      If Not MesAbierto.permitido(Me.fecha_emision) Then
        Throw New MesCerradoException
      End If

      Try
        c.Open()
        padmin.update(c)
      Finally
        c.Close()
      End Try
    End If
  End Sub

  Public Sub update(c As Npgsql.NpgsqlConnection)
    ' Uses the caller's connection exactly as given. It does not open or close it, test dirty or
    ' check the month.
    padmin.update(c)
  End Sub

  Public Sub delete() Implements IOperable.delete
    ' The check uses the fecha_emision currently held, which for a loaded slip is the stored value
    ' unless it was changed.
    If Not MesAbierto.permitido(Me.fecha_emision) Then
      Throw New MesCerradoException
    End If

    Try
      c.Open()
      padmin.delete(c)
    Finally
      c.Close()
    End Try
  End Sub

  Shared Function siguiente(tipo As String) As String
    ' MAX over a varchar column compares text, so numbers order correctly only while they share a
    ' width, as with the zero-padded "0001" form; tipo is embedded through fix.
    Dim maximo As String = nz_string(Dal.Pg.Query.scalar(
                                     String.Format("SELECT MAX(numero) FROM boletas_ausencias WHERE tipo={0}", fix(tipo, True, False))))
    ' With no slips of this tipo, MAX yields no value and the sequence starts at "0001". Otherwise
    ' the largest existing number is handed to inc_correl.
    If String.IsNullOrEmpty(maximo) Then
      Return "0001"
    Else
      Return inc_correl(maximo)
    End If
  End Function

  Private _serie As String
  <Dal.Prop("serie", "varchar", False, False, "")>
  Public Property serie As String
    Get
      Return _serie
    End Get
    Set(value As String)
      padmin("serie") = value
      _serie = value
    End Set
  End Property
  Public Function impresion() As DataTable
    ' empresas is listed without a join condition, so the result holds one row per empresas row,
    ' each combined with this slip and its employee's name and dpi.
    Return Dal.Pg.Query.tabla(String.Format("SELECT empresas.nombre AS empresa, boletas_ausencias.*, " &
                                            "nombre_cliente(contactos.nombres, contactos.apellidos, NULL) AS nombre_empleado, " &
                                            "contactos.dpi AS dpi_empleado FROM empresas, boletas_ausencias JOIN contactos ON boletas_ausencias.empleado=contactos.id WHERE boletas_ausencias.id={0}", Me.id), "tabla")
  End Function

  Public Shared Function reporteVacaciones(seleccion_categorias As List(Of String),
                                           del As Date,
                                           al As Date,
                                           seleccion_ids As List(Of Integer)) As DataTable
    ' The two dates are formatted with fix and placed into positions {0} and {1} of the resource
    ' query.
    Return Dal.Pg.Query.tabla(String.Format(My.Resources.qry_estado_vacaciones, fix(del, True, False), fix(al, True, False)), "tabla")
  End Function


  Private _tipo As String
  <Dal.Prop("tipo", "varchar", False, False, "")>
  Public Property tipo As String
    Get
      Return _tipo
    End Get
    Set(value As String)
      padmin("tipo") = value
      _tipo = value
    End Set
  End Property

  Private _usuario As String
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

  Private padmin As Dal.Pg.PropAdmin
  Private c As New Npgsql.NpgsqlConnection(Dal.Pg.ConnString.ConString)

  ''' <summary>
  ''' Integer.MinValue means a new slip: padmin is created, since every setter needs it, but nothing
  ''' is loaded.
  ''' </summary>
  Public Sub New(Optional id As Integer = Integer.MinValue)
    padmin = New Dal.Pg.PropAdmin(Me, "boletas_ausencias", "public")
    If id <> Integer.MinValue Then
      Try
        c.Open()
        ' The id is set in padmin before cargar, and each loaded column is then copied back
        ' through its setter so the fields and padmin agree.
        Me.id = id
        padmin.cargar(c)

        Me.cantidad = Convert.ToDecimal(padmin("cantidad"))
        Me.descripcion = Convert.ToString(padmin("descripcion"))
        Me.desde = Convert.ToDateTime(padmin("desde"))
        Me.empleado = Convert.ToInt32(padmin("empleado"))
        Me.fecha_emision = Convert.ToDateTime(padmin("fecha_emision"))
        Me.fecha_operacion = Convert.ToDateTime(padmin("fecha_operacion"))
        Me.hasta = Convert.ToDateTime(padmin("hasta"))
        Me.id = Convert.ToInt32(padmin("id"))
        Me.numero = Convert.ToString(padmin("numero"))
        Me.serie = Convert.ToString(padmin("serie"))
        Me.tipo = Convert.ToString(padmin("tipo"))
        Me.usuario = Convert.ToString(padmin("usuario"))

        ' Resetting after the setters prevents the load itself from marking the slip dirty.
        padmin.reset_modificado()
      Finally
        c.Close()
      End Try
    End If
  End Sub

  Private _id As Integer
  <Dal.Prop("id", "int4", True, True, "boletas_ausencias_id_seq")>
  Public Property id As Integer Implements IOperable.id
    Get
      Return _id
    End Get
    Set(value As Integer)
      padmin("id") = value
      _id = value
    End Set
  End Property
  Private _numero As String
  <Dal.Prop("numero", "varchar", True, False)>
  Public Property numero As String Implements IOperable.numero
    Get
      Return _numero
    End Get
    Set(value As String)
      padmin("numero") = value
      _numero = value
    End Set
  End Property
End Class
