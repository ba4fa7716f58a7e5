''' <summary>
''' Maps one row of public.lineas_boletas_sueldos: an int4 boleta_sueldo, a grupo, a descripcion and
''' four amount columns. asignar_monto looks up which subtotal a grupo belongs to.
''' asignarMontoPorSubtotal puts the amount into the matching column and sets the other three to
''' Decimal.MinValue. monto then reads the amount back by taking the first non-negative column in a
''' fixed order. Persistence uses the setter-into-padmin pattern, plus an extra insert overload that
''' runs on a connection the caller supplies.
''' </summary>
Public Class LineaBoletaSueldo
    Dim padmin As Dal.Pg.PropAdmin
    Dim c As New Npgsql.NpgsqlConnection(Dal.Pg.ConnString.ConString)

    ''' <summary>
    ''' The four values asignarMontoPorSubtotal recognises, equal to the column names of the four
    ''' amount properties. Select Case compares them exactly, so subtotal strings read from the
    ''' database must be spelled the same way.
    ''' </summary>
    Public Structure Subtotales
        Public Shared Percepciones As String = "percepciones"
        Public Shared Deducciones As String = "deducciones"
        Public Shared Retenciones As String = "retenciones"
        Public Shared Gastos As String = "gastos"
    End Structure

    ''' <summary>
    ''' Names for the grupo value. subtotal matches the one it receives against the grupo column
    ''' with SQL equality, so accents and spaces must match the stored rows.
    ''' </summary>
    Public Structure Grupos
        Public Shared Sueldo As String = "Sueldo"
        Public Shared Bonificacion As String = "Bonificación"
        Public Shared Comisiones As String = "Comisiones"
        Public Shared HorasExtra As String = "Horas Extra"
        Public Shared HorasDobles As String = "Horas Dobles"
        Public Shared Aguinaldo As String = "Aguinaldo"
        Public Shared Bono14 As String = "Bono 14"
        Public Shared OtrosIngresos As String = "Otros ingresos"
        Public Shared Descuento As String = "Descuento"
        Public Shared OtrosDescuentos As String = "Otros descuentos"
        Public Shared IGSS As String = "IGSS"
        Public Shared ISR As String = "ISR"
        Public Shared OtrasRetenciones As String = "Otras retenciones"
        Public Shared IGSSPatronal As String = "IGSS Patronal"
        Public Shared IRTRA As String = "IRTRA"
        Public Shared INTECAP As String = "INTECAP"
        Public Shared PasivoLaboral As String = "Pasivo Laboral"
        Public Shared ProvisionAguinaldo As String = "Provisión Aguinaldo"
        Public Shared ProvisionBono14 As String = "Provisión Bono 14"
        Public Shared OtrosGastos As String = "Otros gastos"
    End Structure

    <DORSANIA.Dal.Prop("boleta_sueldo", "int4", False, False, "")>
    Public Property boleta_sueldo() As Integer
        Get
            Return _boleta_sueldo
        End Get
        Set(ByVal value As Integer)
            padmin("boleta_sueldo") = value
            _boleta_sueldo = value
        End Set
    End Property
    <DORSANIA.Dal.Prop("deducciones", "numeric", False, False, "")>
    Public Property deducciones() As Decimal
        Get
            Return _deducciones
        End Get
        Set(ByVal value As Decimal)
            padmin("deducciones") = value
            _deducciones = value
        End Set
    End Property
    <DORSANIA.Dal.Prop("descripcion", "text", False, False, "")>
    Public Property descripcion() As String
        Get
            Return _descripcion
        End Get
        Set(ByVal value As String)
            padmin("descripcion") = value
            _descripcion = value
        End Set
    End Property
    <DORSANIA.Dal.Prop("gastos", "numeric", False, False, "")>
    Public Property gastos() As Decimal
        Get
            Return _gastos
        End Get
        Set(ByVal value As Decimal)
            padmin("gastos") = value
            _gastos = value
        End Set
    End Property
    <DORSANIA.Dal.Prop("grupo", "varchar", False, False, "")>
    Public Property grupo() As String
        Get
            Return _grupo
        End Get
        Set(ByVal value As String)
            padmin("grupo") = value
            _grupo = value
        End Set
    End Property
    <DORSANIA.Dal.Prop("id", "int4", True, True, "lineas_boletas_sueldos_id_seq")>
    Public Property id() As Integer
        Get
            Return _id
        End Get
        Set(ByVal value As Integer)
            padmin("id") = value
            _id = value
        End Set
    End Property
    <DORSANIA.Dal.Prop("percepciones", "numeric", False, False, "")>
    Public Property percepciones() As Decimal
        Get
            Return _percepciones
        End Get
        Set(ByVal value As Decimal)
            padmin("percepciones") = value
            _percepciones = value
        End Set
    End Property
    <DORSANIA.Dal.Prop("retenciones", "numeric", False, False, "")>
    Public Property retenciones() As Decimal
        Get
            Return _retenciones
        End Get
        Set(ByVal value As Decimal)
            padmin("retenciones") = value
            _retenciones = value
        End Set
    End Property
    Dim _boleta_sueldo As Integer
    Dim _deducciones As Decimal
    Dim _descripcion As String
    Dim _gastos As Decimal
    Dim _grupo As String
    Dim _id As Integer
    Dim _percepciones As Decimal
    Dim _retenciones As Decimal
    Public Sub insert()
        Try
            c.Open()
            padmin.insert(c, True)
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
    Public Sub delete()
        Try
            c.Open()
            padmin.delete(c)
        Finally
            c.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Loading copies the four amount columns as stored, so monto on a loaded line depends on which
    ''' of them hold non-negative values.
    ''' </summary>
    Public Sub New(Optional ByVal id As Integer = Integer.MinValue)
        padmin = New Dal.Pg.PropAdmin(Me, "lineas_boletas_sueldos", "public")
        If id <> Integer.MinValue Then
            Try
                c.Open()
                Me.id = id
                padmin.cargar(c)
                Me.boleta_sueldo = Convert.ToInt32(padmin("boleta_sueldo"))
                Me.deducciones = Convert.ToDecimal(padmin("deducciones"))
                Me.descripcion = Convert.ToString(padmin("descripcion"))
                Me.gastos = Convert.ToDecimal(padmin("gastos"))
                Me.grupo = Convert.ToString(padmin("grupo"))
                Me.id = Convert.ToInt32(padmin("id"))
                Me.percepciones = Convert.ToDecimal(padmin("percepciones"))
                Me.retenciones = Convert.ToDecimal(padmin("retenciones"))
                padmin.reset_modificado()
            Finally
                c.Close()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Looks up the subtotal for a grupo in grupos_lineas_boletas_sueldos and passes the scalar
    ''' result through nz_string. The grupo text goes through fix before it is placed in the SQL
    ''' string.
    ''' </summary>
    Private Function subtotal(ByVal grupo As String) As String
        Return nz_string(Dal.Pg.Query.scalar(String.Format("SELECT subtotal FROM grupos_lineas_boletas_sueldos WHERE grupo={0}", fix(grupo, True, False))))
    End Function

    ''' <summary>
    ''' Costs one query per call. The amount goes to whichever subtotal the lookup returns.
    ''' </summary>
    Public Sub asignar_monto(ByVal grupo As String, ByVal monto As Decimal)
        asignarMontoPorSubtotal(subtotal(grupo), monto)
    End Sub

    Public Sub asignarMontoPorSubtotal(ByVal subtotal As String, ByVal monto As Decimal)
        ' All four amounts start at Decimal.MinValue, which monto treats as empty because it is
        ' negative, and the Select Case then overwrites at most one. These resets go through the
        ' setters, so padmin receives a value for all four columns. A subtotal matching no Case
        ' leaves all four at Decimal.MinValue, and monto then returns 0.
        percepciones = Decimal.MinValue
        deducciones = Decimal.MinValue
        retenciones = Decimal.MinValue
        gastos = Decimal.MinValue
        Select Case subtotal
            Case Subtotales.Percepciones
                Me.percepciones = monto
            Case Subtotales.Deducciones
                Me.deducciones = monto
            Case Subtotales.Retenciones
                Me.retenciones = monto
            Case Subtotales.Gastos
                Me.gastos = monto
        End Select
    End Sub

    ''' <summary>
    ''' Checks percepciones, deducciones, retenciones and gastos in that order and returns the first
    ''' that is zero or more. Example: after asignarMontoPorSubtotal("retenciones", 150), the first
    ''' two are Decimal.MinValue, so 150 is returned. A negative amount assigned this way fails
    ''' every test, so the result is 0. A row loaded with percepciones 0 and deducciones 50 also
    ''' returns 0, because 0 passes the first test.
    ''' </summary>
    Public Function monto() As Decimal
        If Me.percepciones >= 0 Then
            Return Me.percepciones
        ElseIf Me.deducciones >= 0 Then
            Return Me.deducciones
        ElseIf Me.retenciones >= 0 Then
            Return Me.retenciones
        ElseIf Me.gastos >= 0 Then
            Return Me.gastos
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Works on the caller's connection and neither opens nor closes it. It passes False to
    ''' padmin.insert and, unlike the parameterless insert, does not copy id back into the object.
    ''' </summary>
    Public Sub insert(c As Npgsql.NpgsqlConnection)
        padmin.insert(c, False)
    End Sub
End Class
