''' <summary>
''' Maps one row of the public.horarios_contrato_trabajo table to an object. The row holds an int4
''' contrato and the id key. For each of seven day prefixes, lunes to domingo, it also holds an
''' inicio time, a fin time and a numeric horas_descanso value. Every setter writes its value into
''' the shared Dal.Pg.PropAdmin under the column name from its Prop attribute, then into its backing
''' field, so padmin and the fields hold the same values. New either leaves a blank object or calls
''' padmin.cargar for a given id and copies the loaded columns back through the setters. Callers
''' then change properties through the setters and call insert, update or delete, each of which
''' opens and closes the instance's own connection around one padmin call.
''' </summary>
Public Class HorarioContratoTrabajo
    ''' <summary>
    ''' Assigned on the first line of New. Every setter indexes into it, so it must exist before any
    ''' property is set.
    ''' </summary>
    Dim padmin As Dal.Pg.PropAdmin
    ''' <summary>
    ''' One connection per instance, built from the shared connection string when the object is
    ''' created. Each database method opens it and closes it in a Finally, so it is not held open
    ''' between calls.
    ''' </summary>
    Dim c As New Npgsql.NpgsqlConnection(Dal.Pg.ConnString.ConString)

    ''' <summary>
    ''' The Prop attribute carries the column name and its PostgreSQL type. The setter uses the same
    ''' name as its padmin key, so renaming one without the other makes them refer to different
    ''' columns.
    ''' </summary>
    <DORSANIA.Dal.Prop("contrato", "int4", False, False, "")>
    Public Property contrato() As Integer
        Get
            Return _contrato
        End Get
        Set(ByVal value As Integer)
            ' padmin is written before the field. If the padmin write throws, _contrato keeps its
            ' old value.
            padmin("contrato") = value
            _contrato = value
        End Set
    End Property
    ''' <summary>
    ''' A time column is exposed as a TimeSpan. The same inicio/fin/horas_descanso triple repeats
    ''' for every day prefix below.
    ''' </summary>
    <DORSANIA.Dal.Prop("domingo_fin", "time", False, False, "")>
    Public Property domingo_fin() As TimeSpan
        Get
            Return _domingo_fin
        End Get
        Set(ByVal value As TimeSpan)
            padmin("domingo_fin") = value
            _domingo_fin = value
        End Set
    End Property
    ''' <summary>
    ''' A numeric column is held as a Decimal.
    ''' </summary>
    <DORSANIA.Dal.Prop("domingo_horas_descanso", "numeric", False, False, "")>
    Public Property domingo_horas_descanso() As Decimal
        Get
            Return _domingo_horas_descanso
        End Get
        Set(ByVal value As Decimal)
            padmin("domingo_horas_descanso") = value
            _domingo_horas_descanso = value
        End Set
    End Property
    <DORSANIA.Dal.Prop("domingo_inicio", "time", False, False, "")>
    Public Property domingo_inicio() As TimeSpan
        Get
            Return _domingo_inicio
        End Get
        Set(ByVal value As TimeSpan)
            padmin("domingo_inicio") = value
            _domingo_inicio = value
        End Set
    End Property
    ''' <summary>
    ''' Of all the attributes here, only id has both flags set to True and names a sequence. insert
    ''' reads the key back from padmin afterwards rather than setting it here.
    ''' </summary>
    <DORSANIA.Dal.Prop("id", "int4", True, True, "horarios_contrato_trabajo_id_seq")>
    Public Property id() As Integer
        Get
            Return _id
        End Get
        Set(ByVal value As Integer)
            padmin("id") = value
            _id = value
        End Set
    End Property
    <DORSANIA.Dal.Prop("jueves_fin", "time", False, False, "")>
    Public Property jueves_fin() As TimeSpan
        Get
            Return _jueves_fin
        End Get
        Set(ByVal value As TimeSpan)
            padmin("jueves_fin") = value
            _jueves_fin = value
        End Set
    End Property
    <DORSANIA.Dal.Prop("jueves_horas_descanso", "numeric", False, False, "")>
    Public Property jueves_horas_descanso() As Decimal
        Get
            Return _jueves_horas_descanso
        End Get
        Set(ByVal value As Decimal)
            padmin("jueves_horas_descanso") = value
            _jueves_horas_descanso = value
        End Set
    End Property
    <DORSANIA.Dal.Prop("jueves_inicio", "time", False, False, "")>
    Public Property jueves_inicio() As TimeSpan
        Get
            Return _jueves_inicio
        End Get
        Set(ByVal value As TimeSpan)
            padmin("jueves_inicio") = value
            _jueves_inicio = value
        End Set
    End Property
    <DORSANIA.Dal.Prop("lunes_fin", "time", False, False, "")>
    Public Property lunes_fin() As TimeSpan
        Get
            Return _lunes_fin
        End Get
        Set(ByVal value As TimeSpan)
            padmin("lunes_fin") = value
            _lunes_fin = value
        End Set
    End Property
    <DORSANIA.Dal.Prop("lunes_horas_descanso", "numeric", False, False, "")>
    Public Property lunes_horas_descanso() As Decimal
        Get
            Return _lunes_horas_descanso
        End Get
        Set(ByVal value As Decimal)
            padmin("lunes_horas_descanso") = value
            _lunes_horas_descanso = value
        End Set
    End Property
    <DORSANIA.Dal.Prop("lunes_inicio", "time", False, False, "")>
    Public Property lunes_inicio() As TimeSpan
        Get
            Return _lunes_inicio
        End Get
        Set(ByVal value As TimeSpan)
            padmin("lunes_inicio") = value
            _lunes_inicio = value
        End Set
    End Property
    <DORSANIA.Dal.Prop("martes_fin", "time", False, False, "")>
    Public Property martes_fin() As TimeSpan
        Get
            Return _martes_fin
        End Get
        Set(ByVal value As TimeSpan)
            padmin("martes_fin") = value
            _martes_fin = value
        End Set
    End Property
    <DORSANIA.Dal.Prop("martes_horas_descanso", "numeric", False, False, "")>
    Public Property martes_horas_descanso() As Decimal
        Get
            Return _martes_horas_descanso
        End Get
        Set(ByVal value As Decimal)
            padmin("martes_horas_descanso") = value
            _martes_horas_descanso = value
        End Set
    End Property
    <DORSANIA.Dal.Prop("martes_inicio", "time", False, False, "")>
    Public Property martes_inicio() As TimeSpan
        Get
            Return _martes_inicio
        End Get
        Set(ByVal value As TimeSpan)
            padmin("martes_inicio") = value
            _martes_inicio = value
        End Set
    End Property
    <DORSANIA.Dal.Prop("miercoles_fin", "time", False, False, "")>
    Public Property miercoles_fin() As TimeSpan
        Get
            Return _miercoles_fin
        End Get
        Set(ByVal value As TimeSpan)
            padmin("miercoles_fin") = value
            _miercoles_fin = value
        End Set
    End Property
    <DORSANIA.Dal.Prop("miercoles_horas_descanso", "numeric", False, False, "")>
    Public Property miercoles_horas_descanso() As Decimal
        Get
            Return _miercoles_horas_descanso
        End Get
        Set(ByVal value As Decimal)
            padmin("miercoles_horas_descanso") = value
            _miercoles_horas_descanso = value
        End Set
    End Property
    <DORSANIA.Dal.Prop("miercoles_inicio", "time", False, False, "")>
    Public Property miercoles_inicio() As TimeSpan
        Get
            Return _miercoles_inicio
        End Get
        Set(ByVal value As TimeSpan)
            padmin("miercoles_inicio") = value
            _miercoles_inicio = value
        End Set
    End Property
    <DORSANIA.Dal.Prop("sabado_fin", "time", False, False, "")>
    Public Property sabado_fin() As TimeSpan
        Get
            Return _sabado_fin
        End Get
        Set(ByVal value As TimeSpan)
            padmin("sabado_fin") = value
            _sabado_fin = value
        End Set
    End Property
    <DORSANIA.Dal.Prop("sabado_horas_descanso", "numeric", False, False, "")>
    Public Property sabado_horas_descanso() As Decimal
        Get
            Return _sabado_horas_descanso
        End Get
        Set(ByVal value As Decimal)
            padmin("sabado_horas_descanso") = value
            _sabado_horas_descanso = value
        End Set
    End Property
    <DORSANIA.Dal.Prop("sabado_inicio", "time", False, False, "")>
    Public Property sabado_inicio() As TimeSpan
        Get
            Return _sabado_inicio
        End Get
        Set(ByVal value As TimeSpan)
            padmin("sabado_inicio") = value
            _sabado_inicio = value
        End Set
    End Property
    <DORSANIA.Dal.Prop("viernes_fin", "time", False, False, "")>
    Public Property viernes_fin() As TimeSpan
        Get
            Return _viernes_fin
        End Get
        Set(ByVal value As TimeSpan)
            padmin("viernes_fin") = value
            _viernes_fin = value
        End Set
    End Property
    <DORSANIA.Dal.Prop("viernes_horas_descanso", "numeric", False, False, "")>
    Public Property viernes_horas_descanso() As Decimal
        Get
            Return _viernes_horas_descanso
        End Get
        Set(ByVal value As Decimal)
            padmin("viernes_horas_descanso") = value
            _viernes_horas_descanso = value
        End Set
    End Property
    <DORSANIA.Dal.Prop("viernes_inicio", "time", False, False, "")>
    Public Property viernes_inicio() As TimeSpan
        Get
            Return _viernes_inicio
        End Get
        Set(ByVal value As TimeSpan)
            padmin("viernes_inicio") = value
            _viernes_inicio = value
        End Set
    End Property
    ''' <summary>
    ''' Backing fields returned by the getters. In this class they are written only by the setters,
    ''' after padmin, so assigning one directly would leave padmin with a different value.
    ''' </summary>
    Dim _contrato As Integer
    Dim _domingo_fin As TimeSpan
    Dim _domingo_horas_descanso As Decimal
    Dim _domingo_inicio As TimeSpan
    Dim _id As Integer
    Dim _jueves_fin As TimeSpan
    Dim _jueves_horas_descanso As Decimal
    Dim _jueves_inicio As TimeSpan
    Dim _lunes_fin As TimeSpan
    Dim _lunes_horas_descanso As Decimal
    Dim _lunes_inicio As TimeSpan
    Dim _martes_fin As TimeSpan
    Dim _martes_horas_descanso As Decimal
    Dim _martes_inicio As TimeSpan
    Dim _miercoles_fin As TimeSpan
    Dim _miercoles_horas_descanso As Decimal
    Dim _miercoles_inicio As TimeSpan
    Dim _sabado_fin As TimeSpan
    Dim _sabado_horas_descanso As Decimal
    Dim _sabado_inicio As TimeSpan
    Dim _viernes_fin As TimeSpan
    Dim _viernes_horas_descanso As Decimal
    Dim _viernes_inicio As TimeSpan
    ''' <summary>
    ''' Opens the connection, calls padmin.insert with True, then copies padmin's id back through
    ''' the id setter. The connection is closed in Finally even if the insert throws, and the
    ''' exception still reaches the caller.
    ''' </summary>
    Public Sub insert()
        Try
            c.Open()
            padmin.insert(c, True)
            ' padmin returns an Object here, and it is converted to Integer implicitly on
            ' assignment.
            Me.id = padmin("id")
        Finally
            c.Close()
        End Try
    End Sub
    ''' <summary>
    ''' When padmin.dirty is False this returns without opening the connection, so calling update on
    ''' an unchanged object costs no round trip.
    ''' </summary>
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
    ''' <summary>
    ''' Unlike update, this does not check padmin.dirty. The object keeps its field values after the
    ''' call.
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
    ''' Integer.MinValue means no id: New() builds an empty object for insert, while New(5) loads
    ''' the row with id 5. A row whose id is Integer.MinValue cannot be loaded through this
    ''' constructor.
    ''' </summary>
    Public Sub New(Optional ByVal id As Integer = Integer.MinValue)
        ' Table and schema names that padmin uses for every statement this instance issues.
        padmin = New Dal.Pg.PropAdmin(Me, "horarios_contrato_trabajo", "public")
        If id <> Integer.MinValue Then
            Try
                c.Open()
                ' The requested id goes through the setter before cargar, so padmin already holds
                ' it when cargar runs.
                Me.id = id
                padmin.cargar(c)
                Me.contrato = Convert.ToInt32(padmin("contrato"))
                ' Time columns pass through nz_time, while numeric ones pass through
                ' Convert.ToDecimal. Each assignment uses the setter, so the value lands both in
                ' padmin and in the field.
                Me.domingo_fin = nz_time(padmin("domingo_fin"))
                Me.domingo_horas_descanso = Convert.ToDecimal(padmin("domingo_horas_descanso"))
                Me.domingo_inicio = nz_time(padmin("domingo_inicio"))
                ' id is assigned a second time, now from the value padmin holds after cargar.
                Me.id = Convert.ToInt32(padmin("id"))
                Me.jueves_fin = nz_time(padmin("jueves_fin"))
                Me.jueves_horas_descanso = Convert.ToDecimal(padmin("jueves_horas_descanso"))
                Me.jueves_inicio = nz_time(padmin("jueves_inicio"))
                Me.lunes_fin = nz_time(padmin("lunes_fin"))
                Me.lunes_horas_descanso = Convert.ToDecimal(padmin("lunes_horas_descanso"))
                Me.lunes_inicio = nz_time(padmin("lunes_inicio"))
                Me.martes_fin = nz_time(padmin("martes_fin"))
                Me.martes_horas_descanso = Convert.ToDecimal(padmin("martes_horas_descanso"))
                Me.martes_inicio = nz_time(padmin("martes_inicio"))
                Me.miercoles_fin = nz_time(padmin("miercoles_fin"))
                Me.miercoles_horas_descanso = Convert.ToDecimal(padmin("miercoles_horas_descanso"))
                Me.miercoles_inicio = nz_time(padmin("miercoles_inicio"))
                Me.sabado_fin = nz_time(padmin("sabado_fin"))
                Me.sabado_horas_descanso = Convert.ToDecimal(padmin("sabado_horas_descanso"))
                Me.sabado_inicio = nz_time(padmin("sabado_inicio"))
                Me.viernes_fin = nz_time(padmin("viernes_fin"))
                Me.viernes_horas_descanso = Convert.ToDecimal(padmin("viernes_horas_descanso"))
                Me.viernes_inicio = nz_time(padmin("viernes_inicio"))
                ' Runs only after every setter has written its loaded value into padmin. Moving it
                ' earlier would put those writes after the reset.
                padmin.reset_modificado()
            Finally
                c.Close()
            End Try
        End If
    End Sub
End Class
