' Holds one named payroll configuration row of configuracion_nomina: Boolean col_ flags, decimal
' rates, a print format and a name. Each setter mirrors its value into padmin. The constructor
' loads a row by id, and insert, update and delete write through the instance's own connection,
' opening and closing it on each call. Unlike BoletaSueldoAnticipo, these writes have no
' closed-month check. Shared helpers give a preset new configuration, the print format for a
' configuration name, and the id and name list for a combo box.
Imports DORSANIA.Dal
Imports DORSANIA.Dal.Pg

Public Class ConfiguracionNomina

    ''' <summary>
    ''' Column store for configuracion_nomina. It is created in the constructor before anything is
    ''' set, because every setter writes into it.
    ''' </summary>
    Private padmin As PropAdmin
    ''' <summary>
    ''' Each instance has its own connection, opened and closed around each insert, update, delete
    ''' or load.
    ''' </summary>
    Private c As New Npgsql.NpgsqlConnection(ConnString.ConString)


    ''' <summary>
    ''' Returns an unsaved configuration, with id left at 0 because New gets no id. Every col_ flag
    ''' except col_sueldo is switched on, and the rates are preset. The object initializer runs
    ''' after New, so padmin already exists and each value set here is also written into it.
    ''' </summary>
    Public Shared Function inicial() As ConfiguracionNomina
        Return New ConfiguracionNomina With {
            .col_bonificacion = True,
            .col_comisiones = True,
            .col_horas_extra = True,
            .col_horas_dobles = True,
            .col_bono14 = True,
            .col_aguinaldo = True,
            .col_otros_ingresos = True,
            .col_descuentos = True,
            .col_otros_descuentos = True,
            .col_igss = True,
            .col_isr = True,
            .col_otras_retenciones = True,
            .col_igss_patronal = True,
            .col_irtra = True,
            .col_intecap = True,
            .col_provision_bono14 = True,
            .col_provision_aguinaldo = True,
            .col_pasivo_laboral = True,
            .col_otros_gastos = True,
            .igss = nz_decimal("0.0483"),
            .irtra = nz_decimal("0.0100"),
            .intecap = nz_decimal("0.0100"),
            .igss_patronal = nz_decimal("0.1067"),
            .pasivo = nz_decimal("0.0833"),
            .provision_aguinaldo = nz_decimal("0.0833"),
            .provision_bono14 = nz_decimal("0.0833")
        }
    End Function


    ''' <summary>
    ''' Looks up the print format for a configuration name. The union lists the configuration's own
    ''' format first, skipping rows where it is NULL, then the formato_original registered for
    ''' tipodoc "nomina". The string returned is whatever Query.scalar takes from those rows, passed
    ''' through nz_string.
    ''' </summary>
    Public Shared Function formatoImpresion(ByVal nombre As String) As String
        ' Both the name and "nomina" pass through fix before they are placed in the SQL text.
        Return nz_string(Query.scalar(String.Format("SELECT formato FROM configuracion_nomina WHERE nombre = {0} AND formato IS NOT NULL UNION ALL SELECT formato_original FROM formatos WHERE tipodoc={1}", fix(nombre, True, False), fix("nomina", True, False))))
    End Function


    ''' <summary>
    ''' Returns the id and nombre of every configuration, sorted by name, in a table named "tabla".
    ''' </summary>
    Public Shared Function listaCombo() As DataTable
        Return Query.tabla("SELECT id, nombre FROM configuracion_nomina ORDER BY nombre", "tabla")
    End Function


    ''' <summary>
    ''' Like every col_ flag, this is a bool column loaded with Convert.ToBoolean in the
    ''' constructor, and inicial switches it on.
    ''' </summary>
    <Prop("col_aguinaldo", "bool", False, False, "")>
    Public Property col_aguinaldo As Boolean
        Get
            Return _col_aguinaldo
        End Get
        Set(value As Boolean)
            padmin("col_aguinaldo") = value
            _col_aguinaldo = value
        End Set
    End Property
    Private _col_aguinaldo As Boolean


    <Prop("col_bonificacion", "bool", False, False, "")>
    Public Property col_bonificacion As Boolean
        Get
            Return _col_bonificacion
        End Get
        Set(value As Boolean)
            padmin("col_bonificacion") = value
            _col_bonificacion = value
        End Set
    End Property
    Private _col_bonificacion As Boolean


    <Prop("col_bono14", "bool", False, False, "")>
    Public Property col_bono14 As Boolean
        Get
            Return _col_bono14
        End Get
        Set(value As Boolean)
            padmin("col_bono14") = value
            _col_bono14 = value
        End Set
    End Property
    Private _col_bono14 As Boolean


    ''' <summary>
    ''' The flags and the decimal rates are stored separately; nothing in this class ties a flag to
    ''' its rate.
    ''' </summary>
    <Prop("col_comisiones", "bool", False, False, "")>
    Public Property col_comisiones As Boolean
        Get
            Return _col_comisiones
        End Get
        Set(value As Boolean)
            padmin("col_comisiones") = value
            _col_comisiones = value
        End Set
    End Property
    Private _col_comisiones As Boolean


    <Prop("col_descuentos", "bool", False, False, "")>
    Public Property col_descuentos As Boolean
        Get
            Return _col_descuentos
        End Get
        Set(value As Boolean)
            padmin("col_descuentos") = value
            _col_descuentos = value
        End Set
    End Property
    Private _col_descuentos As Boolean


    <Prop("col_horas_dobles", "bool", False, False, "")>
    Public Property col_horas_dobles As Boolean
        Get
            Return _col_horas_dobles
        End Get
        Set(value As Boolean)
            padmin("col_horas_dobles") = value
            _col_horas_dobles = value
        End Set
    End Property
    Private _col_horas_dobles As Boolean


    <Prop("col_horas_extra", "bool", False, False, "")>
    Public Property col_horas_extra As Boolean
        Get
            Return _col_horas_extra
        End Get
        Set(value As Boolean)
            padmin("col_horas_extra") = value
            _col_horas_extra = value
        End Set
    End Property
    Private _col_horas_extra As Boolean


    ''' <summary>
    ''' col_igss and the igss rate are independent properties. Turning the flag off leaves the rate
    ''' stored as it was.
    ''' </summary>
    <Prop("col_igss", "bool", False, False, "")>
    Public Property col_igss As Boolean
        Get
            Return _col_igss
        End Get
        Set(value As Boolean)
            padmin("col_igss") = value
            _col_igss = value
        End Set
    End Property
    Private _col_igss As Boolean


    <Prop("col_igss_patronal", "bool", False, False, "")>
    Public Property col_igss_patronal As Boolean
        Get
            Return _col_igss_patronal
        End Get
        Set(value As Boolean)
            padmin("col_igss_patronal") = value
            _col_igss_patronal = value
        End Set
    End Property
    Private _col_igss_patronal As Boolean


    <Prop("col_intecap", "bool", False, False, "")>
    Public Property col_intecap As Boolean
        Get
            Return _col_intecap
        End Get
        Set(value As Boolean)
            padmin("col_intecap") = value
            _col_intecap = value
        End Set
    End Property
    Private _col_intecap As Boolean


    <Prop("col_irtra", "bool", False, False, "")>
    Public Property col_irtra As Boolean
        Get
            Return _col_irtra
        End Get
        Set(value As Boolean)
            padmin("col_irtra") = value
            _col_irtra = value
        End Set
    End Property
    Private _col_irtra As Boolean


    <Prop("col_isr", "bool", False, False, "")>
    Public Property col_isr As Boolean
        Get
            Return _col_isr
        End Get
        Set(value As Boolean)
            padmin("col_isr") = value
            _col_isr = value
        End Set
    End Property
    Private _col_isr As Boolean


    <Prop("col_otras_retenciones", "bool", False, False, "")>
    Public Property col_otras_retenciones As Boolean
        Get
            Return _col_otras_retenciones
        End Get
        Set(value As Boolean)
            padmin("col_otras_retenciones") = value
            _col_otras_retenciones = value
        End Set
    End Property
    Private _col_otras_retenciones As Boolean


    <Prop("col_otros_descuentos", "bool", False, False, "")>
    Public Property col_otros_descuentos As Boolean
        Get
            Return _col_otros_descuentos
        End Get
        Set(value As Boolean)
            padmin("col_otros_descuentos") = value
            _col_otros_descuentos = value
        End Set
    End Property
    Private _col_otros_descuentos As Boolean


    <Prop("col_otros_gastos", "bool", False, False, "")>
    Public Property col_otros_gastos As Boolean
        Get
            Return _col_otros_gastos
        End Get
        Set(value As Boolean)
            padmin("col_otros_gastos") = value
            _col_otros_gastos = value
        End Set
    End Property
    Private _col_otros_gastos As Boolean


    <Prop("col_otros_ingresos", "bool", False, False, "")>
    Public Property col_otros_ingresos As Boolean
        Get
            Return _col_otros_ingresos
        End Get
        Set(value As Boolean)
            padmin("col_otros_ingresos") = value
            _col_otros_ingresos = value
        End Set
    End Property
    Private _col_otros_ingresos As Boolean


    <Prop("col_pasivo_laboral", "bool", False, False, "")>
    Public Property col_pasivo_laboral As Boolean
        Get
            Return _col_pasivo_laboral
        End Get
        Set(value As Boolean)
            padmin("col_pasivo_laboral") = value
            _col_pasivo_laboral = value
        End Set
    End Property
    Private _col_pasivo_laboral As Boolean


    <Prop("col_provision_aguinaldo", "bool", False, False, "")>
    Public Property col_provision_aguinaldo As Boolean
        Get
            Return _col_provision_aguinaldo
        End Get
        Set(value As Boolean)
            padmin("col_provision_aguinaldo") = value
            _col_provision_aguinaldo = value
        End Set
    End Property
    Private _col_provision_aguinaldo As Boolean


    <Prop("col_provision_bono14", "bool", False, False, "")>
    Public Property col_provision_bono14 As Boolean
        Get
            Return _col_provision_bono14
        End Get
        Set(value As Boolean)
            padmin("col_provision_bono14") = value
            _col_provision_bono14 = value
        End Set
    End Property
    Private _col_provision_bono14 As Boolean


    ''' <summary>
    ''' The only flag inicial does not set, so a preset configuration starts with it False.
    ''' </summary>
    <Prop("col_sueldo", "bool", False, False, "")>
    Public Property col_sueldo As Boolean
        Get
            Return _col_sueldo
        End Get
        Set(value As Boolean)
            padmin("col_sueldo") = value
            _col_sueldo = value
        End Set
    End Property
    Private _col_sueldo As Boolean


    ''' <summary>
    ''' Text column that formatoImpresion reads when it is not NULL. Without it, formatoImpresion
    ''' falls through to the original "nomina" format.
    ''' </summary>
    <Prop("formato", "text", False, False, "")>
    Public Property formato As String
        Get
            Return _formato
        End Get
        Set(value As String)
            padmin("formato") = value
            _formato = value
        End Set
    End Property
    Private _formato As String


    ''' <summary>
    ''' The only property naming a sequence, configuracion_nomina_id_seq. insert reads the assigned
    ''' value back through padmin("id").
    ''' </summary>
    <Prop("id", "int4", True, True, "configuracion_nomina_id_seq")>
    Public Property id As Integer
        Get
            Return _id
        End Get
        Set(value As Integer)
            padmin("id") = value
            _id = value
        End Set
    End Property
    Private _id As Integer


    ''' <summary>
    ''' inicial presets this rate to 0.0483. The constructor reads it with Convert.ToDecimal.
    ''' </summary>
    <Prop("igss", "numeric", False, False, "")>
    Public Property igss As Decimal
        Get
            Return _igss
        End Get
        Set(value As Decimal)
            padmin("igss") = value
            _igss = value
        End Set
    End Property
    Private _igss As Decimal


    ''' <summary>
    ''' inicial presets this rate to 0.1067.
    ''' </summary>
    <Prop("igss_patronal", "numeric", False, False, "")>
    Public Property igss_patronal As Decimal
        Get
            Return _igss_patronal
        End Get
        Set(value As Decimal)
            padmin("igss_patronal") = value
            _igss_patronal = value
        End Set
    End Property
    Private _igss_patronal As Decimal


    ''' <summary>
    ''' inicial presets this to 0.0100, the same value as irtra.
    ''' </summary>
    <Prop("intecap", "numeric", False, False, "")>
    Public Property intecap As Decimal
        Get
            Return _intecap
        End Get
        Set(value As Decimal)
            padmin("intecap") = value
            _intecap = value
        End Set
    End Property
    Private _intecap As Decimal


    <Prop("irtra", "numeric", False, False, "")>
    Public Property irtra As Decimal
        Get
            Return _irtra
        End Get
        Set(value As Decimal)
            padmin("irtra") = value
            _irtra = value
        End Set
    End Property
    Private _irtra As Decimal


    ''' <summary>
    ''' Matched by formatoImpresion and used to sort listaCombo.
    ''' </summary>
    <Prop("nombre", "varchar", False, False, "")>
    Public Property nombre As String
        Get
            Return _nombre
        End Get
        Set(value As String)
            padmin("nombre") = value
            _nombre = value
        End Set
    End Property
    Private _nombre As String


    ''' <summary>
    ''' inicial presets this to 0.0833, the same value as both provision rates below.
    ''' </summary>
    <Prop("pasivo", "numeric", False, False, "")>
    Public Property pasivo As Decimal
        Get
            Return _pasivo
        End Get
        Set(value As Decimal)
            padmin("pasivo") = value
            _pasivo = value
        End Set
    End Property
    Private _pasivo As Decimal


    ''' <summary>
    ''' Numeric column, preset by inicial to 0.0833.
    ''' </summary>
    <Prop("provision_aguinaldo", "numeric", False, False, "")>
    Public Property provision_aguinaldo As Decimal
        Get
            Return _provision_aguinaldo
        End Get
        Set(value As Decimal)
            padmin("provision_aguinaldo") = value
            _provision_aguinaldo = value
        End Set
    End Property
    Private _provision_aguinaldo As Decimal


    ''' <summary>
    ''' Numeric column, preset by inicial to 0.0833.
    ''' </summary>
    <Prop("provision_bono14", "numeric", False, False, "")>
    Public Property provision_bono14 As Decimal
        Get
            Return _provision_bono14
        End Get
        Set(value As Decimal)
            padmin("provision_bono14") = value
            _provision_bono14 = value
        End Set
    End Property
    Private _provision_bono14 As Decimal


    ''' <summary>
    ''' Writes a new row and reads the assigned id back, which also stores it in padmin. The
    ''' connection is closed again even if the insert throws.
    ''' </summary>
    Public Sub insert()
        Try
            c.Open()
            padmin.insert(c, True)
            id = padmin("id")
        Finally
            c.Close()
        End Try
    End Sub


    Public Sub update()
        ' Skipped entirely when no property changed since loading or since the last reset.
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
    ''' Deletes the row that padmin identifies, with no precondition checked here.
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
    ''' Integer.MinValue, the default, gives an unloaded configuration; inicial builds on that case.
    ''' </summary>
    Public Sub New(Optional ByVal id As Integer = Integer.MinValue)
        padmin = New PropAdmin(Me, "configuracion_nomina", "public")
        If id <> Integer.MinValue Then
            Try
                c.Open()
                ' id must be in padmin before cargar so that the right row loads.
                Me.id = id
                padmin.cargar(c)
                ' Copies each loaded column into its field through the setters, which write the
                ' value back into padmin as well.
                Me.col_aguinaldo = Convert.ToBoolean(padmin("col_aguinaldo"))
                Me.col_bonificacion = Convert.ToBoolean(padmin("col_bonificacion"))
                Me.col_bono14 = Convert.ToBoolean(padmin("col_bono14"))
                Me.col_comisiones = Convert.ToBoolean(padmin("col_comisiones"))
                Me.col_descuentos = Convert.ToBoolean(padmin("col_descuentos"))
                Me.col_horas_dobles = Convert.ToBoolean(padmin("col_horas_dobles"))
                Me.col_horas_extra = Convert.ToBoolean(padmin("col_horas_extra"))
                Me.col_igss = Convert.ToBoolean(padmin("col_igss"))
                Me.col_igss_patronal = Convert.ToBoolean(padmin("col_igss_patronal"))
                Me.col_intecap = Convert.ToBoolean(padmin("col_intecap"))
                Me.col_irtra = Convert.ToBoolean(padmin("col_irtra"))
                Me.col_isr = Convert.ToBoolean(padmin("col_isr"))
                Me.col_otras_retenciones = Convert.ToBoolean(padmin("col_otras_retenciones"))
                Me.col_otros_descuentos = Convert.ToBoolean(padmin("col_otros_descuentos"))
                Me.col_otros_gastos = Convert.ToBoolean(padmin("col_otros_gastos"))
                Me.col_otros_ingresos = Convert.ToBoolean(padmin("col_otros_ingresos"))
                Me.col_pasivo_laboral = Convert.ToBoolean(padmin("col_pasivo_laboral"))
                Me.col_provision_aguinaldo = Convert.ToBoolean(padmin("col_provision_aguinaldo"))
                Me.col_provision_bono14 = Convert.ToBoolean(padmin("col_provision_bono14"))
                Me.col_sueldo = Convert.ToBoolean(padmin("col_sueldo"))
                Me.formato = Convert.ToString(padmin("formato"))
                Me.id = Convert.ToInt32(padmin("id"))
                Me.igss = Convert.ToDecimal(padmin("igss"))
                Me.igss_patronal = Convert.ToDecimal(padmin("igss_patronal"))
                Me.intecap = Convert.ToDecimal(padmin("intecap"))
                Me.irtra = Convert.ToDecimal(padmin("irtra"))
                Me.nombre = Convert.ToString(padmin("nombre"))
                Me.pasivo = Convert.ToDecimal(padmin("pasivo"))
                Me.provision_aguinaldo = Convert.ToDecimal(padmin("provision_aguinaldo"))
                Me.provision_bono14 = Convert.ToDecimal(padmin("provision_bono14"))
                ' Clears the modified state the copying above produced, so a configuration that
                ' was just loaded is not rewritten by update.
                padmin.reset_modificado()
            Finally
                c.Close()
            End Try
        End If
    End Sub
End Class
