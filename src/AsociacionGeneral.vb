' Maps one row of the PostgreSQL table public.asociaciones_generales onto an object whose columns
' are all integers, each exposed both as a plain property and as a ref_ property that wraps the
' value in a CuentaContable. Every property setter writes into the shared PropAdmin (padmin) as
' well as into its backing field, so padmin always holds what was last assigned through the
' properties. The constructors load a row through padmin.cargar and copy each column back through
' those setters. insert, update and delete each open the single instance connection, hand it to
' padmin and close it again. The parameterless constructor works on the row with id 1 and inserts
' it if loading reports IdNoEncontradoException.
Imports DORSANIA.Dal

Public Class AsociacionGeneral

    ''' <summary>
    ''' One Npgsql connection per instance, created from the shared connection string but not opened
    ''' here. Every method and constructor below opens it for its own work and closes it again, in a
    ''' Finally block or in each Catch, so between calls it is expected to be closed. Any new method
    ''' that touches the database should follow the same open, delegate to padmin, close pattern,
    ''' because insert, update and delete each call c.Open on their own.
    ''' </summary>
    Dim c As New Npgsql.NpgsqlConnection(Dal.Pg.ConnString.ConString)
    ''' <summary>
    ''' The PropAdmin is bound to this instance, the table asociaciones_generales and the schema
    ''' public. Because it is a field initializer, it exists before any constructor body runs. That
    ''' matters because the constructors assign properties whose setters index into padmin straight
    ''' away.
    ''' </summary>
    Dim padmin As New Dal.Pg.PropAdmin(Me, "asociaciones_generales", "public")

    ''' <summary>
    ''' Builds a new CuentaContable on every read; nothing is cached, so callers that use it
    ''' repeatedly should keep the result. When iva_pagar holds the Integer.MinValue sentinel, that
    ''' sentinel is passed explicitly; otherwise the stored number is passed, e.g. iva_pagar = 42
    ''' gives New CuentaContable(42). An object built with New(Integer.MinValue) loads nothing, so
    ''' its fields keep the Integer default of 0 and this yields CuentaContable(0), not the sentinel
    ''' branch.
    ''' </summary>
    Public ReadOnly Property ref_iva_pagar As CuentaContable
        Get
            ' The test goes through the public iva_pagar getter, which returns the backing field
            ' unchanged. Every ref_ property below repeats this same test and construction against
            ' its own column.
            If iva_pagar = Integer.MinValue Then
                Return New CuentaContable(Integer.MinValue)
            End If

            Return New CuentaContable(iva_pagar)
        End Get
    End Property



    ''' <summary>
    ''' Follows the same pattern as ref_iva_pagar, but reads the separate iva_cobrar column.
    ''' </summary>
    Public ReadOnly Property ref_iva_cobrar As CuentaContable
        Get
            If iva_cobrar = Integer.MinValue Then
                Return New CuentaContable(Integer.MinValue)
            End If

            Return New CuentaContable(iva_cobrar)
        End Get
    End Property


    Public ReadOnly Property ref_ventas As CuentaContable
        Get
            If ventas = Integer.MinValue Then
                Return New CuentaContable(Integer.MinValue)
            End If

            Return New CuentaContable(ventas)
        End Get
    End Property


    ''' <summary>
    ''' The property name differs from its column: ref_compras reads compra_mercaderia, so a search
    ''' for a compras column or property finds nothing.
    ''' </summary>
    Public ReadOnly Property ref_compras As CuentaContable
        Get
            If compra_mercaderia = Integer.MinValue Then
                Return New CuentaContable(Integer.MinValue)
            End If

            Return New CuentaContable(compra_mercaderia)
        End Get
    End Property

    ''' <summary>
    ''' Reads the cuentas_cobrar column; ref_cuentas_pagar just below reads the separate
    ''' cuentas_pagar column.
    ''' </summary>
    Public ReadOnly Property ref_cuentas_cobrar As CuentaContable
        Get
            If cuentas_cobrar = Integer.MinValue Then
                Return New CuentaContable(Integer.MinValue)
            End If

            Return New CuentaContable(cuentas_cobrar)
        End Get
    End Property

    Public ReadOnly Property ref_cuentas_pagar As CuentaContable
        Get
            If cuentas_pagar = Integer.MinValue Then
                Return New CuentaContable(Integer.MinValue)
            End If

            Return New CuentaContable(cuentas_pagar)
        End Get
    End Property

    Public ReadOnly Property ref_caja As CuentaContable
        Get
            If caja = Integer.MinValue Then
                Return New CuentaContable(Integer.MinValue)
            End If

            Return New CuentaContable(caja)
        End Get
    End Property

    Public ReadOnly Property ref_inventario As CuentaContable
        Get
            If inventario = Integer.MinValue Then
                Return New CuentaContable(Integer.MinValue)
            End If

            Return New CuentaContable(inventario)
        End Get
    End Property

    ''' <summary>
    ''' Reads the resultados column with the same sentinel check; no other member of this class
    ''' reads or writes resultados apart from the constructors and its own setter.
    ''' </summary>
    Public ReadOnly Property ref_resultados As CuentaContable
        Get
            If resultados = Integer.MinValue Then
                Return New CuentaContable(Integer.MinValue)
            End If

            Return New CuentaContable(resultados)
        End Get
    End Property

    ''' <summary>
    ''' Three distinct columns share the aguinaldo stem: aguinaldo here, provision_aguinaldo and
    ''' provisiones_aguinaldo. Each ref_ property reads only its own column, so changing one leaves
    ''' the others untouched.
    ''' </summary>
    Public ReadOnly Property ref_aguinaldo As CuentaContable
        Get
            If aguinaldo = Integer.MinValue Then
                Return New CuentaContable(Integer.MinValue)
            End If

            Return New CuentaContable(aguinaldo)
        End Get
    End Property

    Public ReadOnly Property ref_bonificaciones As CuentaContable
        Get
            If bonificaciones = Integer.MinValue Then
                Return New CuentaContable(Integer.MinValue)
            End If

            Return New CuentaContable(bonificaciones)
        End Get
    End Property

    ''' <summary>
    ''' As with aguinaldo, bono14, provision_bono14 and provisiones_bono14 are three independent
    ''' columns with their own ref_ properties.
    ''' </summary>
    Public ReadOnly Property ref_bono14 As CuentaContable
        Get
            If bono14 = Integer.MinValue Then
                Return New CuentaContable(Integer.MinValue)
            End If

            Return New CuentaContable(bono14)
        End Get
    End Property

    Public ReadOnly Property ref_comisiones As CuentaContable
        Get
            If comisiones = Integer.MinValue Then
                Return New CuentaContable(Integer.MinValue)
            End If

            Return New CuentaContable(comisiones)
        End Get
    End Property

    Public ReadOnly Property ref_descuentos As CuentaContable
        Get
            If descuentos = Integer.MinValue Then
                Return New CuentaContable(Integer.MinValue)
            End If

            Return New CuentaContable(descuentos)
        End Get
    End Property

    Public ReadOnly Property ref_horas_dobles As CuentaContable
        Get
            If horas_dobles = Integer.MinValue Then
                Return New CuentaContable(Integer.MinValue)
            End If

            Return New CuentaContable(horas_dobles)
        End Get
    End Property

    Public ReadOnly Property ref_horas_extra As CuentaContable
        Get
            If horas_extra = Integer.MinValue Then
                Return New CuentaContable(Integer.MinValue)
            End If

            Return New CuentaContable(horas_extra)
        End Get
    End Property

    Public ReadOnly Property ref_exento As CuentaContable
        Get
            If exento = Integer.MinValue Then
                Return New CuentaContable(Integer.MinValue)
            End If

            Return New CuentaContable(exento)
        End Get
    End Property
    ''' <summary>
    ''' Reads igss; the employer-side column igss_patronal has its own property just below and is
    ''' not derived from this one.
    ''' </summary>
    Public ReadOnly Property ref_igss As CuentaContable
        Get
            If igss = Integer.MinValue Then
                Return New CuentaContable(Integer.MinValue)
            End If

            Return New CuentaContable(igss)
        End Get
    End Property

    Public ReadOnly Property ref_igss_patronal As CuentaContable
        Get
            If igss_patronal = Integer.MinValue Then
                Return New CuentaContable(Integer.MinValue)
            End If

            Return New CuentaContable(igss_patronal)
        End Get
    End Property

    Public ReadOnly Property ref_intecap As CuentaContable
        Get
            If intecap = Integer.MinValue Then
                Return New CuentaContable(Integer.MinValue)
            End If

            Return New CuentaContable(intecap)
        End Get
    End Property

    Public ReadOnly Property ref_irtra As CuentaContable
        Get
            If irtra = Integer.MinValue Then
                Return New CuentaContable(Integer.MinValue)
            End If

            Return New CuentaContable(irtra)
        End Get
    End Property

    Public ReadOnly Property ref_isr As CuentaContable
        Get
            If isr = Integer.MinValue Then
                Return New CuentaContable(Integer.MinValue)
            End If

            Return New CuentaContable(isr)
        End Get
    End Property

    Public ReadOnly Property ref_otras_retenciones As CuentaContable
        Get
            If otras_retenciones = Integer.MinValue Then
                Return New CuentaContable(Integer.MinValue)
            End If

            Return New CuentaContable(otras_retenciones)
        End Get
    End Property

    Public ReadOnly Property ref_otros_descuentos As CuentaContable
        Get
            If otros_descuentos = Integer.MinValue Then
                Return New CuentaContable(Integer.MinValue)
            End If

            Return New CuentaContable(otros_descuentos)
        End Get
    End Property

    Public ReadOnly Property ref_otros_gastos As CuentaContable
        Get
            If otros_gastos = Integer.MinValue Then
                Return New CuentaContable(Integer.MinValue)
            End If

            Return New CuentaContable(otros_gastos)
        End Get
    End Property

    Public ReadOnly Property ref_otros_ingresos As CuentaContable
        Get
            If otros_ingresos = Integer.MinValue Then
                Return New CuentaContable(Integer.MinValue)
            End If

            Return New CuentaContable(otros_ingresos)
        End Get
    End Property

    ''' <summary>
    ''' Reads pasivo_laboral. provision_pasivo_laboral is a separate column with no plural
    ''' provisiones_ counterpart, unlike the aguinaldo and bono14 groups.
    ''' </summary>
    Public ReadOnly Property ref_pasivo_laboral As CuentaContable
        Get
            If pasivo_laboral = Integer.MinValue Then
                Return New CuentaContable(Integer.MinValue)
            End If

            Return New CuentaContable(pasivo_laboral)
        End Get
    End Property

    ''' <summary>
    ''' Reads the singular provision_aguinaldo column. The plural provisiones_aguinaldo further down
    ''' is a different column and property.
    ''' </summary>
    Public ReadOnly Property ref_provision_aguinaldo As CuentaContable
        Get
            If provision_aguinaldo = Integer.MinValue Then
                Return New CuentaContable(Integer.MinValue)
            End If

            Return New CuentaContable(provision_aguinaldo)
        End Get
    End Property

    Public ReadOnly Property ref_provision_bono14 As CuentaContable
        Get
            If provision_bono14 = Integer.MinValue Then
                Return New CuentaContable(Integer.MinValue)
            End If

            Return New CuentaContable(provision_bono14)
        End Get
    End Property

    Public ReadOnly Property ref_sueldos As CuentaContable
        Get
            If sueldos = Integer.MinValue Then
                Return New CuentaContable(Integer.MinValue)
            End If

            Return New CuentaContable(sueldos)
        End Get
    End Property

    Public ReadOnly Property ref_sueldos_por_pagar As CuentaContable
        Get
            If sueldos_por_pagar = Integer.MinValue Then
                Return New CuentaContable(Integer.MinValue)
            End If

            Return New CuentaContable(sueldos_por_pagar)
        End Get
    End Property

    ''' <summary>
    ''' Reads cuotas_patronales_por_pagar, the one column whose name combines the patronal and
    ''' por_pagar stems. It is loaded and written like every other column.
    ''' </summary>
    Public ReadOnly Property ref_cuotas_patronales_por_pagar As CuentaContable
        Get
            If cuotas_patronales_por_pagar = Integer.MinValue Then
                Return New CuentaContable(Integer.MinValue)
            End If

            Return New CuentaContable(cuotas_patronales_por_pagar)
        End Get
    End Property


    ''' <summary>
    ''' Reads the plural provisiones_bono14 column, which is distinct from provision_bono14 above.
    ''' </summary>
    Public ReadOnly Property ref_provisiones_bono14 As CuentaContable
        Get
            If provisiones_bono14 = Integer.MinValue Then
                Return New CuentaContable(Integer.MinValue)
            End If

            Return New CuentaContable(provisiones_bono14)
        End Get
    End Property


    Public ReadOnly Property ref_provisiones_aguinaldo As CuentaContable
        Get
            If provisiones_aguinaldo = Integer.MinValue Then
                Return New CuentaContable(Integer.MinValue)
            End If

            Return New CuentaContable(provisiones_aguinaldo)
        End Get
    End Property

    Public ReadOnly Property ref_provision_pasivo_laboral As CuentaContable
        Get
            If provision_pasivo_laboral = Integer.MinValue Then
                Return New CuentaContable(Integer.MinValue)
            End If

            Return New CuentaContable(provision_pasivo_laboral)
        End Get
    End Property

    ''' <summary>
    ''' Opens the connection, lets padmin insert the row, then copies padmin("id") back into id.
    ''' After the call the object therefore carries whatever key padmin holds once the insert
    ''' completes, so callers must read id only after insert returns. If the insert throws, Finally
    ''' still closes c, the exception propagates and id is not reassigned.
    ''' </summary>
    Public Sub insert()
        Try
            c.Open()
            padmin.insert(c, True)
            ' Goes through the id setter, which writes the same value back into padmin and into
            ' _id. The backing field and padmin stay equal.
            id = padmin("id")
        Finally
            c.Close()
        End Try

    End Sub
    ''' <summary>
    ''' When padmin.dirty is False, the connection is never opened and nothing is sent. Only
    ''' assignments made through the property setters reach padmin; writing an underscore field
    ''' directly bypasses it entirely.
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
    ''' Unlike update, there is no dirty check: delete always opens the connection and delegates to
    ''' padmin. The instance keeps its field values and id afterwards, so the object can still be
    ''' read once the row is gone.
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
    ''' With the default Integer.MinValue, nothing is loaded and no connection is opened: every
    ''' field stays 0 and padmin receives no assignments. A call with no arguments binds to the
    ''' parameterless constructor below rather than this one, so this body runs only when an id is
    ''' passed explicitly.
    ''' </summary>
    Public Sub New(Optional id As Integer = Integer.MinValue)
        If id <> Integer.MinValue Then
            Try
                c.Open()
                ' The id is assigned before cargar. Its setter places the key into padmin while
                ' the connection is already open, before padmin loads.
                Me.id = id
                padmin.cargar(c)
                ' Each column is read from padmin by name and converted with Convert.ToInt32. A
                ' DBNull value would throw InvalidCastException, while Nothing would become 0. A
                ' throw part-way leaves the earlier fields filled and the later ones at 0. The
                ' Finally still closes the connection.
                Me.aguinaldo = Convert.ToInt32(padmin("aguinaldo"))
                Me.bonificaciones = Convert.ToInt32(padmin("bonificaciones"))
                Me.bono14 = Convert.ToInt32(padmin("bono14"))
                Me.caja = Convert.ToInt32(padmin("caja"))
                Me.comisiones = Convert.ToInt32(padmin("comisiones"))
                Me.compra_mercaderia = Convert.ToInt32(padmin("compra_mercaderia"))
                Me.cuentas_cobrar = Convert.ToInt32(padmin("cuentas_cobrar"))
                Me.cuentas_pagar = Convert.ToInt32(padmin("cuentas_pagar"))
                Me.cuotas_patronales_por_pagar = Convert.ToInt32(padmin("cuotas_patronales_por_pagar"))
                Me.descuentos = Convert.ToInt32(padmin("descuentos"))
                Me.exento = Convert.ToInt32(padmin("exento"))
                Me.horas_dobles = Convert.ToInt32(padmin("horas_dobles"))
                Me.horas_extra = Convert.ToInt32(padmin("horas_extra"))
                ' The id is overwritten with the value read from the loaded row, replacing the
                ' argument assigned before cargar.
                Me.id = Convert.ToInt32(padmin("id"))
                Me.igss = Convert.ToInt32(padmin("igss"))
                Me.igss_patronal = Convert.ToInt32(padmin("igss_patronal"))
                Me.intecap = Convert.ToInt32(padmin("intecap"))
                Me.inventario = Convert.ToInt32(padmin("inventario"))
                Me.irtra = Convert.ToInt32(padmin("irtra"))
                Me.isr = Convert.ToInt32(padmin("isr"))
                Me.iva_cobrar = Convert.ToInt32(padmin("iva_cobrar"))
                Me.iva_pagar = Convert.ToInt32(padmin("iva_pagar"))
                Me.otras_retenciones = Convert.ToInt32(padmin("otras_retenciones"))
                Me.otros_descuentos = Convert.ToInt32(padmin("otros_descuentos"))
                Me.otros_gastos = Convert.ToInt32(padmin("otros_gastos"))
                Me.otros_ingresos = Convert.ToInt32(padmin("otros_ingresos"))
                Me.pasivo_laboral = Convert.ToInt32(padmin("pasivo_laboral"))
                Me.provision_aguinaldo = Convert.ToInt32(padmin("provision_aguinaldo"))
                Me.provision_bono14 = Convert.ToInt32(padmin("provision_bono14"))
                Me.provision_pasivo_laboral = Convert.ToInt32(padmin("provision_pasivo_laboral"))
                Me.provisiones_aguinaldo = Convert.ToInt32(padmin("provisiones_aguinaldo"))
                Me.provisiones_bono14 = Convert.ToInt32(padmin("provisiones_bono14"))
                Me.resultados = Convert.ToInt32(padmin("resultados"))
                Me.sueldos = Convert.ToInt32(padmin("sueldos"))
                Me.sueldos_por_pagar = Convert.ToInt32(padmin("sueldos_por_pagar"))
                Me.ventas = Convert.ToInt32(padmin("ventas"))
                ' All the copies above go through the setters, each of which writes its value back
                ' into padmin. reset_modificado is called only after the last of them, once every
                ' column has been copied.
                padmin.reset_modificado()
            Finally
                c.Close()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Works on the row with id 1. It loads that row when it exists. When cargar raises
    ''' IdNoEncontradoException, it inserts a row instead and reads the values back from padmin. Any
    ''' other exception closes the connection and is rethrown.
    ''' </summary>
    Public Sub New()
        ' The id is set before the connection opens, so padmin already holds key 1 when cargar
        ' runs, and still holds it if the insert fallback is taken.
        Me.id = 1
        Try
            c.Open()
            padmin.cargar(c)
            Me.aguinaldo = Convert.ToInt32(padmin("aguinaldo"))
            Me.bonificaciones = Convert.ToInt32(padmin("bonificaciones"))
            Me.bono14 = Convert.ToInt32(padmin("bono14"))
            Me.caja = Convert.ToInt32(padmin("caja"))
            Me.comisiones = Convert.ToInt32(padmin("comisiones"))
            Me.compra_mercaderia = Convert.ToInt32(padmin("compra_mercaderia"))
            Me.cuentas_cobrar = Convert.ToInt32(padmin("cuentas_cobrar"))
            Me.cuentas_pagar = Convert.ToInt32(padmin("cuentas_pagar"))
            Me.cuotas_patronales_por_pagar = Convert.ToInt32(padmin("cuotas_patronales_por_pagar"))
            Me.descuentos = Convert.ToInt32(padmin("descuentos"))
            Me.horas_dobles = Convert.ToInt32(padmin("horas_dobles"))
            Me.horas_extra = Convert.ToInt32(padmin("horas_extra"))
            Me.id = Convert.ToInt32(padmin("id"))
            ' Here exento is copied after id, whereas New(id) copies it after descuentos. The
            ' order does not matter, because each statement reads and writes its own column only.
            Me.exento = Convert.ToInt32(padmin("exento"))
            Me.igss = Convert.ToInt32(padmin("igss"))
            Me.igss_patronal = Convert.ToInt32(padmin("igss_patronal"))
            Me.intecap = Convert.ToInt32(padmin("intecap"))
            Me.inventario = Convert.ToInt32(padmin("inventario"))
            Me.irtra = Convert.ToInt32(padmin("irtra"))
            Me.isr = Convert.ToInt32(padmin("isr"))
            Me.iva_cobrar = Convert.ToInt32(padmin("iva_cobrar"))
            Me.iva_pagar = Convert.ToInt32(padmin("iva_pagar"))
            Me.otras_retenciones = Convert.ToInt32(padmin("otras_retenciones"))
            Me.otros_descuentos = Convert.ToInt32(padmin("otros_descuentos"))
            Me.otros_gastos = Convert.ToInt32(padmin("otros_gastos"))
            Me.otros_ingresos = Convert.ToInt32(padmin("otros_ingresos"))
            Me.pasivo_laboral = Convert.ToInt32(padmin("pasivo_laboral"))
            Me.provision_aguinaldo = Convert.ToInt32(padmin("provision_aguinaldo"))
            Me.provision_bono14 = Convert.ToInt32(padmin("provision_bono14"))
            Me.provision_pasivo_laboral = Convert.ToInt32(padmin("provision_pasivo_laboral"))
            Me.provisiones_aguinaldo = Convert.ToInt32(padmin("provisiones_aguinaldo"))
            Me.provisiones_bono14 = Convert.ToInt32(padmin("provisiones_bono14"))
            Me.resultados = Convert.ToInt32(padmin("resultados"))
            Me.sueldos = Convert.ToInt32(padmin("sueldos"))
            Me.sueldos_por_pagar = Convert.ToInt32(padmin("sueldos_por_pagar"))
            Me.ventas = Convert.ToInt32(padmin("ventas"))
            ' On success the connection is closed explicitly rather than in a Finally block; each
            ' Catch below closes it for the failure paths.
            padmin.reset_modificado()
            ' If this Close itself throws, the general Catch below closes again and rethrows.
            c.Close()
        Catch ex As IdNoEncontradoException
            c.Close()
            ' The insert runs with padmin still holding id 1 from the start of the constructor,
            ' plus whatever else padmin held. insert then reassigns id from padmin, and the copies
            ' below read the resulting values without needing the connection.
            insert()
            Me.aguinaldo = Convert.ToInt32(padmin("aguinaldo"))
            Me.bonificaciones = Convert.ToInt32(padmin("bonificaciones"))
            Me.bono14 = Convert.ToInt32(padmin("bono14"))
            Me.caja = Convert.ToInt32(padmin("caja"))
            Me.comisiones = Convert.ToInt32(padmin("comisiones"))
            Me.compra_mercaderia = Convert.ToInt32(padmin("compra_mercaderia"))
            Me.cuentas_cobrar = Convert.ToInt32(padmin("cuentas_cobrar"))
            Me.cuentas_pagar = Convert.ToInt32(padmin("cuentas_pagar"))
            Me.cuotas_patronales_por_pagar = Convert.ToInt32(padmin("cuotas_patronales_por_pagar"))
            Me.descuentos = Convert.ToInt32(padmin("descuentos"))
            Me.horas_dobles = Convert.ToInt32(padmin("horas_dobles"))
            Me.horas_extra = Convert.ToInt32(padmin("horas_extra"))
            ' The id is reread from padmin after insert, which has already set it the same way, so
            ' this repeats the assignment through the setter.
            Me.id = Convert.ToInt32(padmin("id"))
            Me.exento = Convert.ToInt32(padmin("exento"))
            Me.igss = Convert.ToInt32(padmin("igss"))
            Me.igss_patronal = Convert.ToInt32(padmin("igss_patronal"))
            Me.intecap = Convert.ToInt32(padmin("intecap"))
            Me.inventario = Convert.ToInt32(padmin("inventario"))
            Me.irtra = Convert.ToInt32(padmin("irtra"))
            Me.isr = Convert.ToInt32(padmin("isr"))
            Me.iva_cobrar = Convert.ToInt32(padmin("iva_cobrar"))
            Me.iva_pagar = Convert.ToInt32(padmin("iva_pagar"))
            Me.otras_retenciones = Convert.ToInt32(padmin("otras_retenciones"))
            Me.otros_descuentos = Convert.ToInt32(padmin("otros_descuentos"))
            Me.otros_gastos = Convert.ToInt32(padmin("otros_gastos"))
            Me.otros_ingresos = Convert.ToInt32(padmin("otros_ingresos"))
            Me.pasivo_laboral = Convert.ToInt32(padmin("pasivo_laboral"))
            Me.provision_aguinaldo = Convert.ToInt32(padmin("provision_aguinaldo"))
            Me.provision_bono14 = Convert.ToInt32(padmin("provision_bono14"))
            Me.provision_pasivo_laboral = Convert.ToInt32(padmin("provision_pasivo_laboral"))
            Me.provisiones_aguinaldo = Convert.ToInt32(padmin("provisiones_aguinaldo"))
            Me.provisiones_bono14 = Convert.ToInt32(padmin("provisiones_bono14"))
            Me.resultados = Convert.ToInt32(padmin("resultados"))
            Me.sueldos = Convert.ToInt32(padmin("sueldos"))
            Me.sueldos_por_pagar = Convert.ToInt32(padmin("sueldos_por_pagar"))
            Me.ventas = Convert.ToInt32(padmin("ventas"))
        Catch ex As System.Exception
            c.Close()
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' The backing fields for the column properties all start at 0 until a constructor loads them.
    ''' Through the setters, each holds the same value last written into padmin under its column
    ''' name.
    ''' </summary>
    Private _aguinaldo As Integer
    Private _bonificaciones As Integer
    Private _bono14 As Integer
    Private _caja As Integer
    Private _comisiones As Integer
    Private _compra_mercaderia As Integer
    Private _cuentas_cobrar As Integer
    Private _cuentas_pagar As Integer
    Private _cuotas_patronales_por_pagar As Integer
    Private _descuentos As Integer
    Private _exento As Integer
    Private _horas_dobles As Integer
    Private _horas_extra As Integer
    Private _id As Integer
    Private _igss As Integer
    Private _igss_patronal As Integer
    Private _intecap As Integer
    Private _inventario As Integer
    Private _irtra As Integer
    Private _isr As Integer
    Private _iva_cobrar As Integer
    Private _iva_pagar As Integer
    Private _otras_retenciones As Integer
    Private _otros_descuentos As Integer
    Private _otros_gastos As Integer
    Private _otros_ingresos As Integer
    Private _pasivo_laboral As Integer
    Private _provision_aguinaldo As Integer
    Private _provision_bono14 As Integer
    Private _provision_pasivo_laboral As Integer
    Private _provisiones_aguinaldo As Integer
    Private _provisiones_bono14 As Integer
    Private _resultados As Integer
    Private _sueldos As Integer
    Private _sueldos_por_pagar As Integer
    Private _ventas As Integer

    ''' <summary>
    ''' The attribute arguments are the column name, the PostgreSQL type int4, two flags and a
    ''' sequence name. Every column property except id uses False, False and an empty sequence name.
    ''' The setter writes padmin before the backing field, so if the padmin indexer throws, the
    ''' field keeps its old value.
    ''' </summary>
    <Dal.Prop("aguinaldo", "int4", False, False, "")>
    Public Property aguinaldo As Integer
        Get
            Return _aguinaldo
        End Get
        Set(value As Integer)
            padmin("aguinaldo") = value
            _aguinaldo = value
        End Set
    End Property

    <Dal.Prop("bonificaciones", "int4", False, False, "")>
    Public Property bonificaciones As Integer
        Get
            Return _bonificaciones
        End Get
        Set(value As Integer)
            padmin("bonificaciones") = value
            _bonificaciones = value
        End Set
    End Property

    <Dal.Prop("bono14", "int4", False, False, "")>
    Public Property bono14 As Integer
        Get
            Return _bono14
        End Get
        Set(value As Integer)
            padmin("bono14") = value
            _bono14 = value
        End Set
    End Property

    <Dal.Prop("caja", "int4", False, False, "")>
    Public Property caja As Integer
        Get
            Return _caja
        End Get
        Set(value As Integer)
            padmin("caja") = value
            _caja = value
        End Set
    End Property

    <Dal.Prop("comisiones", "int4", False, False, "")>
    Public Property comisiones As Integer
        Get
            Return _comisiones
        End Get
        Set(value As Integer)
            padmin("comisiones") = value
            _comisiones = value
        End Set
    End Property

    <Dal.Prop("compra_mercaderia", "int4", False, False, "")>
    Public Property compra_mercaderia As Integer
        Get
            Return _compra_mercaderia
        End Get
        Set(value As Integer)
            padmin("compra_mercaderia") = value
            _compra_mercaderia = value
        End Set
    End Property

    <Dal.Prop("cuentas_cobrar", "int4", False, False, "")>
    Public Property cuentas_cobrar As Integer
        Get
            Return _cuentas_cobrar
        End Get
        Set(value As Integer)
            padmin("cuentas_cobrar") = value
            _cuentas_cobrar = value
        End Set
    End Property

    <Dal.Prop("cuentas_pagar", "int4", False, False, "")>
    Public Property cuentas_pagar As Integer
        Get
            Return _cuentas_pagar
        End Get
        Set(value As Integer)
            padmin("cuentas_pagar") = value
            _cuentas_pagar = value
        End Set
    End Property

    <Dal.Prop("cuotas_patronales_por_pagar", "int4", False, False, "")>
    Public Property cuotas_patronales_por_pagar As Integer
        Get
            Return _cuotas_patronales_por_pagar
        End Get
        Set(value As Integer)
            padmin("cuotas_patronales_por_pagar") = value
            _cuotas_patronales_por_pagar = value
        End Set
    End Property

    <Dal.Prop("descuentos", "int4", False, False, "")>
    Public Property descuentos As Integer
        Get
            Return _descuentos
        End Get
        Set(value As Integer)
            padmin("descuentos") = value
            _descuentos = value
        End Set
    End Property

    <Dal.Prop("exento", "int4", False, False, "")>
    Public Property exento As Integer
        Get
            Return _exento
        End Get
        Set(value As Integer)
            padmin("exento") = value
            _exento = value
        End Set
    End Property

    <Dal.Prop("horas_dobles", "int4", False, False, "")>
    Public Property horas_dobles As Integer
        Get
            Return _horas_dobles
        End Get
        Set(value As Integer)
            padmin("horas_dobles") = value
            _horas_dobles = value
        End Set
    End Property

    <Dal.Prop("horas_extra", "int4", False, False, "")>
    Public Property horas_extra As Integer
        Get
            Return _horas_extra
        End Get
        Set(value As Integer)
            padmin("horas_extra") = value
            _horas_extra = value
        End Set
    End Property

    ''' <summary>
    ''' id is the only property whose attribute sets both flags to True and names a sequence,
    ''' asociaciones_generales_id_seq. Its setter is also used by both constructors and by insert to
    ''' keep padmin and _id in step.
    ''' </summary>
    <Dal.Prop("id", "int4", True, True, "asociaciones_generales_id_seq")>
    Public Property id As Integer
        Get
            Return _id
        End Get
        Set(value As Integer)
            padmin("id") = value
            _id = value
        End Set
    End Property

    <Dal.Prop("igss", "int4", False, False, "")>
    Public Property igss As Integer
        Get
            Return _igss
        End Get
        Set(value As Integer)
            padmin("igss") = value
            _igss = value
        End Set
    End Property

    <Dal.Prop("igss_patronal", "int4", False, False, "")>
    Public Property igss_patronal As Integer
        Get
            Return _igss_patronal
        End Get
        Set(value As Integer)
            padmin("igss_patronal") = value
            _igss_patronal = value
        End Set
    End Property

    <Dal.Prop("intecap", "int4", False, False, "")>
    Public Property intecap As Integer
        Get
            Return _intecap
        End Get
        Set(value As Integer)
            padmin("intecap") = value
            _intecap = value
        End Set
    End Property

    <Dal.Prop("inventario", "int4", False, False, "")>
    Public Property inventario As Integer
        Get
            Return _inventario
        End Get
        Set(value As Integer)
            padmin("inventario") = value
            _inventario = value
        End Set
    End Property

    <Dal.Prop("irtra", "int4", False, False, "")>
    Public Property irtra As Integer
        Get
            Return _irtra
        End Get
        Set(value As Integer)
            padmin("irtra") = value
            _irtra = value
        End Set
    End Property

    <Dal.Prop("isr", "int4", False, False, "")>
    Public Property isr As Integer
        Get
            Return _isr
        End Get
        Set(value As Integer)
            padmin("isr") = value
            _isr = value
        End Set
    End Property

    ''' <summary>
    ''' iva_cobrar and iva_pagar below are independent columns; each feeds only its own ref_
    ''' property.
    ''' </summary>
    <Dal.Prop("iva_cobrar", "int4", False, False, "")>
    Public Property iva_cobrar As Integer
        Get
            Return _iva_cobrar
        End Get
        Set(value As Integer)
            padmin("iva_cobrar") = value
            _iva_cobrar = value
        End Set
    End Property

    <Dal.Prop("iva_pagar", "int4", False, False, "")>
    Public Property iva_pagar As Integer
        Get
            Return _iva_pagar
        End Get
        Set(value As Integer)
            padmin("iva_pagar") = value
            _iva_pagar = value
        End Set
    End Property

    <Dal.Prop("otras_retenciones", "int4", False, False, "")>
    Public Property otras_retenciones As Integer
        Get
            Return _otras_retenciones
        End Get
        Set(value As Integer)
            padmin("otras_retenciones") = value
            _otras_retenciones = value
        End Set
    End Property

    <Dal.Prop("otros_descuentos", "int4", False, False, "")>
    Public Property otros_descuentos As Integer
        Get
            Return _otros_descuentos
        End Get
        Set(value As Integer)
            padmin("otros_descuentos") = value
            _otros_descuentos = value
        End Set
    End Property

    <Dal.Prop("otros_gastos", "int4", False, False, "")>
    Public Property otros_gastos As Integer
        Get
            Return _otros_gastos
        End Get
        Set(value As Integer)
            padmin("otros_gastos") = value
            _otros_gastos = value
        End Set
    End Property

    <Dal.Prop("otros_ingresos", "int4", False, False, "")>
    Public Property otros_ingresos As Integer
        Get
            Return _otros_ingresos
        End Get
        Set(value As Integer)
            padmin("otros_ingresos") = value
            _otros_ingresos = value
        End Set
    End Property

    <Dal.Prop("pasivo_laboral", "int4", False, False, "")>
    Public Property pasivo_laboral As Integer
        Get
            Return _pasivo_laboral
        End Get
        Set(value As Integer)
            padmin("pasivo_laboral") = value
            _pasivo_laboral = value
        End Set
    End Property

    <Dal.Prop("provision_aguinaldo", "int4", False, False, "")>
    Public Property provision_aguinaldo As Integer
        Get
            Return _provision_aguinaldo
        End Get
        Set(value As Integer)
            padmin("provision_aguinaldo") = value
            _provision_aguinaldo = value
        End Set
    End Property

    <Dal.Prop("provision_bono14", "int4", False, False, "")>
    Public Property provision_bono14 As Integer
        Get
            Return _provision_bono14
        End Get
        Set(value As Integer)
            padmin("provision_bono14") = value
            _provision_bono14 = value
        End Set
    End Property

    <Dal.Prop("provision_pasivo_laboral", "int4", False, False, "")>
    Public Property provision_pasivo_laboral As Integer
        Get
            Return _provision_pasivo_laboral
        End Get
        Set(value As Integer)
            padmin("provision_pasivo_laboral") = value
            _provision_pasivo_laboral = value
        End Set
    End Property

    <Dal.Prop("provisiones_aguinaldo", "int4", False, False, "")>
    Public Property provisiones_aguinaldo As Integer
        Get
            Return _provisiones_aguinaldo
        End Get
        Set(value As Integer)
            padmin("provisiones_aguinaldo") = value
            _provisiones_aguinaldo = value
        End Set
    End Property

    <Dal.Prop("provisiones_bono14", "int4", False, False, "")>
    Public Property provisiones_bono14 As Integer
        Get
            Return _provisiones_bono14
        End Get
        Set(value As Integer)
            padmin("provisiones_bono14") = value
            _provisiones_bono14 = value
        End Set
    End Property

    <Dal.Prop("resultados", "int4", False, False, "")>
    Public Property resultados As Integer
        Get
            Return _resultados
        End Get
        Set(value As Integer)
            padmin("resultados") = value
            _resultados = value
        End Set
    End Property

    <Dal.Prop("sueldos", "int4", False, False, "")>
    Public Property sueldos As Integer
        Get
            Return _sueldos
        End Get
        Set(value As Integer)
            padmin("sueldos") = value
            _sueldos = value
        End Set
    End Property

    <Dal.Prop("sueldos_por_pagar", "int4", False, False, "")>
    Public Property sueldos_por_pagar As Integer
        Get
            Return _sueldos_por_pagar
        End Get
        Set(value As Integer)
            padmin("sueldos_por_pagar") = value
            _sueldos_por_pagar = value
        End Set
    End Property

    ''' <summary>
    ''' ventas is the last column property. It feeds ref_ventas and follows the same rule as the
    ''' rest: padmin first, then the backing field.
    ''' </summary>
    <Dal.Prop("ventas", "int4", False, False, "")>
    Public Property ventas As Integer
        Get
            Return _ventas
        End Get
        Set(value As Integer)
            padmin("ventas") = value
            _ventas = value
        End Set
    End Property

End Class
