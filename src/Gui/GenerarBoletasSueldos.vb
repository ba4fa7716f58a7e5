' Windows Forms screen that loads one payroll row per employee from the database function
' generar_boletas_sueldo for a chosen configuration and date range. It shows those rows in
' dgvBoletas with totals in the column headers, then writes one BoletaSueldo with its lines per
' row inside a single transaction. The nested FilaNomina holds the raw amounts from the query and
' works out every rate-based amount and the net pay each time they are read, so the grid, the
' header totals and the saved lines all use the same figures. The nomina field is read by
' crearColumnasNomina for column visibility and by actualizar to zero out disabled concepts, so it
' is loaded first. btnGenerar_Click saves the list that actualizar last built, so rows are loaded
' with Llenar before generating.
Imports Npgsql
Imports DORSANIA.Dal
Imports DORSANIA.Dal.Pg
Namespace Gui
Public Class GenerarBoletasSueldos
    ''' <summary>
    ''' Raised only after the boletas are committed and their amounts updated, so a listener sees
    ''' the new documents.
    ''' </summary>
    Event Actualizado()
    ''' <summary>
    ''' One employee's payroll row. The query fills the stored amounts and rates, and every
    ''' read-only property below works its value out again on each read. Changing an input, for
    ''' example by editing a cell bound to sueldo, therefore changes extras, igss, the provisions
    ''' and liquidoRecibir at once.
    ''' </summary>
    Private Class FilaNomina

        ''' <summary>
        ''' Position shown in the first grid column, counted from 1 in query order.
        ''' </summary>
        Public Property index As Integer
        Public Property empleado As String
        Public Property dias As Integer
        Public Property vacaciones As Integer
        Public Property ordinarias As Decimal
        Public Property extra As Decimal
        Public Property doble As Decimal
        Public Property sueldo As Decimal
        Public Property bonificacion As Decimal
        Public Property comisiones As Decimal
        Public Property bono14 As Decimal
        Public Property aguinaldo As Decimal
        Public Property otrosIngresos As Decimal
        Public Property descuentos As Decimal
        Public Property otrosDescuentos As Decimal
        Public Property isr As Decimal
        Public Property otrasRetenciones As Decimal
        Public Property otrosGastos As Decimal

        ''' <summary>
        ''' anticipos and prestamos are only subtracted in liquidoRecibir; crearBoleta writes no
        ''' line for either amount.
        ''' </summary>
        Public Property anticipos As Decimal = 0
        Public Property prestamos As Decimal = 0

        ''' <summary>
        ''' The pay period, set through the constructor; crearBoleta uses both dates for concepto
        ''' and for the boleta's dates.
        ''' </summary>
        Public periodoDesde As Date, periodoHasta As Date

        ''' <summary>
        ''' Rates applied to sueldoOrdinarioTotal. actualizar copies them from the configuration, or
        ''' sets 0 when the matching column is off. A rate of 0 makes the derived amount 0, which
        ''' also stops crearBoleta from writing its line.
        ''' </summary>
        Public tasaIGSS As Decimal, tasaIGSSPatronal As Decimal
        Public tasaIRTRA As Decimal, tasaINTECAP As Decimal
        Public tasaPasivo As Decimal
        Public tasaBono14 As Decimal, tasaAguinaldo As Decimal

        ''' <summary>
        ''' idEmpleado becomes the boleta's empleado. idAnticipo, when above 0, links the boleta to
        ''' an existing BoletaSueldoAnticipo.
        ''' </summary>
        Public idEmpleado As Integer
        Public idAnticipo As Integer

        ''' <summary>
        ''' Total hours of all three kinds; only shown in the grid.
        ''' </summary>
        Public ReadOnly Property trabajadas As Decimal
            Get
                Return ordinarias + extra + doble
            End Get
        End Property

        ''' <summary>
        ''' Hourly rate as base salary over ordinary hours, e.g. 4000 / 160 = 25. Zero ordinary
        ''' hours return 0 instead of dividing by zero, and that also makes extras and dobles 0.
        ''' </summary>
        Public ReadOnly Property sueldoPorHora As Decimal
            Get
                If ordinarias = 0 Then Return 0
                Return sueldo / ordinarias
            End Get
        End Property

        ''' <summary>
        ''' Overtime pays 1.5 times the hourly rate and is rounded to 2 decimals with banker's
        ''' rounding, e.g. 25 * 10 * 1.5 = 375.00. A raw 10.125 would become 10.12, not 10.13.
        ''' </summary>
        Public ReadOnly Property extras As Decimal
            Get
                Return Math.Round(sueldoPorHora * extra * 1.5D, 2, MidpointRounding.ToEven)
            End Get
        End Property

        ''' <summary>
        ''' Double-time hours pay twice the hourly rate, e.g. 25 * 4 * 2 = 200.00, with the same
        ''' rounding as extras.
        ''' </summary>
        Public ReadOnly Property dobles As Decimal
            Get
                Return Math.Round(sueldoPorHora * doble * 2, 2, MidpointRounding.ToEven)
            End Get
        End Property

        ''' <summary>
        ''' Base for every rate-based amount below. Bonificacion, bono14, aguinaldo and
        ''' otrosIngresos are left out, so no rate ever applies to them. Example: 4000 + 0 + 375 +
        ''' 200 = 4575.
        ''' </summary>
        Public ReadOnly Property sueldoOrdinarioTotal As Decimal
            Get
                Return sueldo + comisiones + extras + dobles
            End Get
        End Property

        ''' <summary>
        ''' Employee share, e.g. 4575 * 0.05 = 228.75 with an example rate of 0.05; a rate of 0 from
        ''' a disabled column gives 0. Each row is rounded on its own, so grid totals are sums of
        ''' rounded values.
        ''' </summary>
        Public ReadOnly Property igss As Decimal
            Get
                Return Math.Round(sueldoOrdinarioTotal * tasaIGSS, 2, MidpointRounding.ToEven)
            End Get
        End Property

        ''' <summary>
        ''' This and the amounts through provisionBono14 use the same base and rounding. crearBoleta
        ''' files them under the Gastos subtotal, and none of them reduces liquidoRecibir.
        ''' </summary>
        Public ReadOnly Property igssPatronal As Decimal
            Get
                Return Math.Round(sueldoOrdinarioTotal * tasaIGSSPatronal, 2, MidpointRounding.ToEven)
            End Get
        End Property

        Public ReadOnly Property irtra As Decimal
            Get
                Return Math.Round(sueldoOrdinarioTotal * tasaIRTRA, 2, MidpointRounding.ToEven)
            End Get
        End Property

        Public ReadOnly Property intecap As Decimal
            Get
                Return Math.Round(sueldoOrdinarioTotal * tasaINTECAP, 2, MidpointRounding.ToEven)
            End Get
        End Property

        Public ReadOnly Property pasivoLaboral As Decimal
            Get
                Return Math.Round(sueldoOrdinarioTotal * tasaPasivo, 2, MidpointRounding.ToEven)
            End Get
        End Property

        Public ReadOnly Property provisionAguinaldo As Decimal
            Get
                Return Math.Round(sueldoOrdinarioTotal * tasaAguinaldo, 2, MidpointRounding.ToEven)
            End Get
        End Property

        Public ReadOnly Property provisionBono14 As Decimal
            Get
                Return Math.Round(sueldoOrdinarioTotal * tasaBono14, 2, MidpointRounding.ToEven)
            End Get
        End Property

        ''' <summary>
        ''' Everything paid to the employee: sueldoOrdinarioTotal plus bonificacion, bono14,
        ''' aguinaldo and otrosIngresos, e.g. 4575 + 250 = 4825.
        ''' </summary>
        Public ReadOnly Property totalPercepciones As Decimal
            Get
                Return sueldo + extras + dobles + comisiones + bonificacion + bono14 + aguinaldo + otrosIngresos
            End Get
        End Property

        ''' <summary>
        ''' actualizar never assigns descuentos or otrosDescuentos from the query, so both are 0
        ''' unless set on the row some other way.
        ''' </summary>
        Public ReadOnly Property totalDeducciones As Decimal
            Get
                Return descuentos + otrosDescuentos
            End Get
        End Property

        ''' <summary>
        ''' Withholdings: the computed igss plus the isr and otrasRetenciones amounts held on the
        ''' row.
        ''' </summary>
        Public ReadOnly Property totalRetenciones As Decimal
            Get
                Return igss + isr + otrasRetenciones
            End Get
        End Property

        ''' <summary>
        ''' Net pay, continuing the example: 4825 - 0 deductions - 228.75 withholdings - 500
        ''' anticipo - 0 prestamos = 4096.25. Employer costs and otrosGastos are not subtracted.
        ''' </summary>
        Public ReadOnly Property liquidoRecibir As Decimal
            Get
                Return totalPercepciones - totalDeducciones - totalRetenciones - anticipos - prestamos
            End Get
        End Property

        ''' <summary>
        ''' Saves this row on cn as a boleta plus its lines and returns the boleta. The boleta is
        ''' inserted first because the anticipo link and every line use obj_boleta.id. numero is the
        ''' correlative the caller assigned to this row, and nomina is the configuration name added
        ''' to concepto.
        ''' </summary>
        Public Function crearBoleta(cn As NpgsqlConnection, numero As String, nomina As String) As BoletaSueldo
            ' concepto starts as the month name of periodoDesde, in the current culture, followed
            ' by its four-digit year.
            Dim concepto As String = String.Format("{0} {1}", periodoDesde.ToString("MMMM"), periodoDesde.ToString("yyyy"))
            ' A period ending on day 15 gets the first-half prefix, and one starting on day 16
            ' gets the second-half prefix; a full month gets neither. The two tests are
            ' independent, so a period from a 16th to a later 15th gets both, with the second-half
            ' prefix outermost. Example: the 1st to the 15th gives "1ra Quincena", the month, the
            ' year and the configuration name in parentheses.
            If periodoHasta.Day = 15 Then
                concepto = "1ra Quincena " + concepto
            End If
            If periodoDesde.Day = 16 Then
                concepto = "2da Quincena " + concepto
            End If
            concepto = concepto + " (" + nomina + ")"

            Dim obj_boleta As New BoletaSueldo(Integer.MinValue)
            With obj_boleta
                .usuario = ConnString.usuario
                .fecha_operacion = Now
                ' The document is dated at the end of the period for both issue and accounting,
                ' while fecha_operacion records when it was actually generated.
                .fecha_emision = periodoHasta
                .fecha_contable = .fecha_emision
                .pago_desde = periodoDesde
                .hasta = periodoHasta
                .empleado = idEmpleado
                ' Looks up the contract with pago_desde and hasta, which are already set above, so
                ' these assignments keep their order.
                .contrato = Contacto.contratoVigente(.empleado, .pago_desde, .hasta)
                .concepto = concepto

                .anulado = False
                .apertura = False
                .fiscal = True
                .impresa = False
                .numero = numero
                .tipo_documento = TiposDocumento.BoletaSueldo

                .nomina = nomina

                ' Only a positive id is copied. The check after the insert reads the boleta's own
                ' anticipo field, so the link step runs only for rows the query paired with an
                ' anticipo.
                If idAnticipo > 0 Then
                    .anticipo = idAnticipo
                End If

                .dias_trabajados = dias
                .dias_vacaciones = vacaciones
                .horas_ordinarias = ordinarias
                .horas_extra = extra
                .horas_dobles = doble

                ' Inserts on the caller's connection while btnGenerar_Click holds a transaction
                ' open on it.
                .insert(cn)
            End With

            ' Points the existing anticipo record at the new boleta. This needs obj_boleta.id, so
            ' it can only come after the insert.
            If obj_boleta.anticipo > 0 Then
                Dim relacion As New BoletaSueldoAnticipo(obj_boleta.anticipo)
                relacion.boleta_sueldo = obj_boleta.id
                relacion.update(cn)
            End If

            'Importa validar las cuotas pendientes del empleado por el crédito de anticipo(s) por sueldo ordinario y autorización de anticipos
            obj_boleta.vincular_cuotas_pendientes(cn)

            ' Subtotal keys passed to crearLinea; each one decides which block of the boleta an
            ' amount goes into.
            Dim grupoPercepciones As String = LineaBoletaSueldo.Subtotales.Percepciones
            Dim grupoRetenciones As String = LineaBoletaSueldo.Subtotales.Retenciones
            Dim grupoDeducciones As String = LineaBoletaSueldo.Subtotales.Deducciones
            Dim grupoGastos As String = LineaBoletaSueldo.Subtotales.Gastos

            'Agregar como linea en las percepciones del empleado
            crearLinea(obj_boleta.id, grupoPercepciones, LineaBoletaSueldo.Grupos.Sueldo, sueldo).insert(cn)
            ' The sueldo line above is written even when it is 0. Every other line, here and
            ' below, is written only for a positive amount, so zero or negative amounts produce no
            ' line. The hour lines carry the hour count followed by "hora(s)" as their
            ' description.
            If bonificacion > 0 Then crearLinea(obj_boleta.id, grupoPercepciones, LineaBoletaSueldo.Grupos.Bonificacion, bonificacion, "Decreto 37-2001").insert(cn)
            If comisiones > 0 Then crearLinea(obj_boleta.id, grupoPercepciones, LineaBoletaSueldo.Grupos.Comisiones, comisiones).insert(cn)
            If extras > 0 Then crearLinea(obj_boleta.id, grupoPercepciones, LineaBoletaSueldo.Grupos.HorasExtra, extras, String.Format("{0} hora(s)", extra)).insert(cn)
            If dobles > 0 Then crearLinea(obj_boleta.id, grupoPercepciones, LineaBoletaSueldo.Grupos.HorasDobles, dobles, String.Format("{0} hora(s)", doble)).insert(cn)
            If aguinaldo > 0 Then crearLinea(obj_boleta.id, grupoPercepciones, LineaBoletaSueldo.Grupos.Aguinaldo, aguinaldo).insert(cn)
            If bono14 > 0 Then crearLinea(obj_boleta.id, grupoPercepciones, LineaBoletaSueldo.Grupos.Bono14, bono14).insert(cn)
            If otrosIngresos > 0 Then crearLinea(obj_boleta.id, grupoPercepciones, LineaBoletaSueldo.Grupos.OtrosIngresos, otrosIngresos).insert(cn)


            'Descuentos del empleado
            If descuentos > 0 Then crearLinea(obj_boleta.id, grupoDeducciones, LineaBoletaSueldo.Grupos.Descuento, descuentos).insert(cn)
            ' Deductions go under Deducciones and withholdings under Retenciones, matching the
            ' groups totalDeducciones and totalRetenciones add up.
            If otrosDescuentos > 0 Then crearLinea(obj_boleta.id, grupoDeducciones, LineaBoletaSueldo.Grupos.OtrosDescuentos, otrosDescuentos).insert(cn)

            ' igss is read again from the property here, so it reflects any edit made to the row
            ' since it was loaded.
            If igss > 0 Then crearLinea(obj_boleta.id, grupoRetenciones, LineaBoletaSueldo.Grupos.IGSS, igss).insert(cn)
            If isr > 0 Then crearLinea(obj_boleta.id, grupoRetenciones, LineaBoletaSueldo.Grupos.ISR, isr).insert(cn)
            If otrasRetenciones > 0 Then crearLinea(obj_boleta.id, grupoRetenciones, LineaBoletaSueldo.Grupos.OtrasRetenciones, otrasRetenciones).insert(cn)

            'Gastos de la empresa
            If igssPatronal > 0 Then crearLinea(obj_boleta.id, grupoGastos, LineaBoletaSueldo.Grupos.IGSSPatronal, igssPatronal).insert(cn)
            ' Employer costs come from the derived properties. A tasa of 0 from a disabled column
            ' makes them 0, so they are skipped.
            If irtra > 0 Then crearLinea(obj_boleta.id, grupoGastos, LineaBoletaSueldo.Grupos.IRTRA, irtra).insert(cn)
            If intecap > 0 Then crearLinea(obj_boleta.id, grupoGastos, LineaBoletaSueldo.Grupos.INTECAP, intecap).insert(cn)
            If pasivoLaboral > 0 Then crearLinea(obj_boleta.id, grupoGastos, LineaBoletaSueldo.Grupos.PasivoLaboral, pasivoLaboral).insert(cn)
            If provisionAguinaldo > 0 Then crearLinea(obj_boleta.id, grupoGastos, LineaBoletaSueldo.Grupos.ProvisionAguinaldo, provisionAguinaldo).insert(cn)
            If provisionBono14 > 0 Then crearLinea(obj_boleta.id, grupoGastos, LineaBoletaSueldo.Grupos.ProvisionBono14, provisionBono14).insert(cn)
            If otrosGastos > 0 Then crearLinea(obj_boleta.id, grupoGastos, LineaBoletaSueldo.Grupos.OtrosGastos, otrosGastos).insert(cn)

            ' Returned so the caller can recompute each boleta's total after commit.
            Return obj_boleta
        End Function

        ''' <summary>
        ''' Builds a line but doesn't insert it; the caller does that. descripcion is only assigned
        ''' when it isn't empty, so leaving the argument out keeps the line's own default. The
        ''' amount is placed through asignarMontoPorSubtotal according to the subtotal key.
        ''' </summary>
        Private Function crearLinea(idBoleta As Integer, subtotal As String, grupo As String, monto As Decimal, Optional descripcion As String = "") As LineaBoletaSueldo
            Dim linea As New LineaBoletaSueldo(Integer.MinValue)
            With linea
                .boleta_sueldo = idBoleta

                .grupo = grupo
                If Not String.IsNullOrEmpty(descripcion) Then
                    .descripcion = descripcion
                End If

                .asignarMontoPorSubtotal(subtotal, monto)
            End With
            Return linea
        End Function

        ''' <summary>
        ''' actualizar creates each row with the form's Desde and Hasta dates, so every row of one
        ''' load shares the same period.
        ''' </summary>
        Public Sub New(desde As Date, hasta As Date)
            periodoDesde = desde
            periodoHasta = hasta
        End Sub
    End Class

    ''' <summary>
    ''' Declared WithEvents so the dialog's Actualizado event reaches nominaActualizada. It is kept
    ''' as a field so FormClosed can close the dialog.
    ''' </summary>
    Private WithEvents f_nomina As ConfigurarNomina

    ''' <summary>
    ''' Current payroll configuration. crearColumnasNomina and actualizar read it, and cargarNominas
    ''' and actualizar replace it.
    ''' </summary>
    Private nomina As ConfiguracionNomina
    ''' <summary>
    ''' Rows from the last actualizar that got past the query. They are bound to the grid through
    ''' bsource, totalled by calcularFilaTotales and saved by btnGenerar_Click. The field stays
    ''' Nothing until the first load.
    ''' </summary>
    Private lista As List(Of FilaNomina)
    ''' <summary>
    ''' Created once here; actualizar only swaps its DataSource for each new list.
    ''' </summary>
    Private bsource As BindingSource

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = My.Resources.clientes
        Me.Text = "Generar boletas de pago de sueldos"

        'Agregar filtros automáticos mes anterior
        Dim hoy As Date = Servidor.fecha()
        ' Defaults the period to the whole previous month, based on the server's date rather than
        ' the local clock. AddMonths(-1) supplies both month and year, so in January the default
        ' is December of the year before.
        txtDesde.fecha = Utilidades.primer_dia_mes(hoy.AddMonths(-1).Month, hoy.AddMonths(-1).Year)
        txtHasta.fecha = Utilidades.ultimo_dia_mes(hoy.AddMonths(-1).Month, hoy.AddMonths(-1).Year)

        ' cargarNominas runs before crearColumnasNomina because column visibility reads nomina.
        cargarNominas()
        crearColumnasNomina()

        bsource = New BindingSource
    End Sub

    ''' <summary>
    ''' Binds the combo to ConfiguracionNomina.listaCombo and sets nomina from the selection. An id
    ''' above 0 selects that configuration, for example after the dialog saves; otherwise the first
    ''' item is selected. With an empty list the selection is cleared, nomina comes from
    ''' ConfiguracionNomina.inicial(), and edit and delete are disabled because there is nothing to
    ''' act on.
    ''' </summary>
    Private Sub cargarNominas(Optional id As Integer = 0)
        Dim datos As DataTable = ConfiguracionNomina.listaCombo()
        With comboNominas
            .DataSource = datos
            .ValueMember = "id"
            .DisplayMember = "nombre"
        End With

        If datos.Rows.Count > 0 Then
            If (id > 0) Then
                comboNominas.SelectedValue = id
            Else
                comboNominas.SelectedIndex = 0
            End If

            nomina = New ConfiguracionNomina(comboNominas.SelectedValue)
            btnEditar.Enabled = True
            btnBorrar.Enabled = True
        Else
            comboNominas.SelectedIndex = -1
            nomina = ConfiguracionNomina.inicial()
            btnEditar.Enabled = False
            btnBorrar.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds all 31 grid columns. Each DataPropertyName must match a FilaNomina property name
    ''' for the column to show a value, and each Name is the key calcularFilaTotales looks up.
    ''' Visibility comes from nomina, except for index, empleado, dias, vacaciones, trabajadas,
    ''' ordinarias, anticipos, prestamos and liquidoRecibir, which are always shown.
    ''' </summary>
    Private Sub crearColumnasNomina()

        With dgvBoletas
            ' Automatic columns are turned off so binding the list doesn't add a column for every
            ' public property of FilaNomina.
            .AutoGenerateColumns = False
            ' Cleared first so repeated calls after a configuration change don't duplicate
            ' columns.
            .Columns.Clear()
            .Columns.AddRange(New DataGridViewTextBoxColumn(),
                              New DataGridViewTextBoxColumn(),
                              New DataGridViewTextBoxColumn(),
                              New DataGridViewTextBoxColumn(),
                              New DataGridViewTextBoxColumn(),
                              New DataGridViewTextBoxColumn(),
                              New DataGridViewTextBoxColumn(),
                              New DataGridViewTextBoxColumn(),
                              New DataGridViewTextBoxColumn(),
                              New DataGridViewTextBoxColumn(),
                              New DataGridViewTextBoxColumn(),
                              New DataGridViewTextBoxColumn(),
                              New DataGridViewTextBoxColumn(),
                              New DataGridViewTextBoxColumn(),
                              New DataGridViewTextBoxColumn(),
                              New DataGridViewTextBoxColumn(),
                              New DataGridViewTextBoxColumn(),
                              New DataGridViewTextBoxColumn(),
                              New DataGridViewTextBoxColumn(),
                              New DataGridViewTextBoxColumn(),
                              New DataGridViewTextBoxColumn(),
                              New DataGridViewTextBoxColumn(),
                              New DataGridViewTextBoxColumn(),
                              New DataGridViewTextBoxColumn(),
                              New DataGridViewTextBoxColumn(),
                              New DataGridViewTextBoxColumn(),
                              New DataGridViewTextBoxColumn(),
                              New DataGridViewTextBoxColumn(),
                              New DataGridViewTextBoxColumn(),
                              New DataGridViewTextBoxColumn(),
                              New DataGridViewTextBoxColumn())


            .Columns(0).Name = "index"
            .Columns(0).DataPropertyName = "index"
            .Columns(0).Width = 60
            .Columns(0).HeaderText = ""

            .Columns(1).Name = "empleado"
            .Columns(1).DataPropertyName = "empleado"
            .Columns(1).HeaderText = "Empleado"

            .Columns(2).Name = "dias"
            .Columns(2).DataPropertyName = "dias"
            .Columns(2).HeaderText = "Días Trabajados"
            .Columns(2).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(2).ValueType = GetType(Integer)
            .Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            .Columns(3).Name = "vacaciones"
            .Columns(3).DataPropertyName = "vacaciones"
            .Columns(3).HeaderText = "Días Vacaciones"
            .Columns(3).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(3).ValueType = GetType(Decimal)
            .Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            .Columns(4).Name = "trabajadas"
            .Columns(4).DataPropertyName = "trabajadas"
            .Columns(4).HeaderText = "Trabajadas"
            .Columns(4).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(4).ValueType = GetType(Decimal)
            .Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            .Columns(5).Name = "ordinarias"
            .Columns(5).DataPropertyName = "ordinarias"
            .Columns(5).HeaderText = "Ordinarias"
            .Columns(5).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(5).ValueType = GetType(Decimal)
            .Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            .Columns(6).Name = "extra"
            .Columns(6).DataPropertyName = "extra"
            .Columns(6).HeaderText = "Extra"
            .Columns(6).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(6).ValueType = GetType(Decimal)
            .Columns(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            ' The hour count and its money column (index 10) share col_horas_extra, so they show
            ' and hide together; doble and column 11 work the same way with col_horas_dobles.
            .Columns(6).Visible = nomina.col_horas_extra

            .Columns(7).Name = "doble"
            .Columns(7).DataPropertyName = "doble"
            .Columns(7).HeaderText = "Dobles"
            .Columns(7).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(7).ValueType = GetType(Decimal)
            .Columns(7).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(7).Visible = nomina.col_horas_dobles

            .Columns(8).Name = "sueldo"
            .Columns(8).DataPropertyName = "sueldo"
            .Columns(8).HeaderText = "Sueldo"
            .Columns(8).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(8).ValueType = GetType(Decimal)
            .Columns(8).DefaultCellStyle.Format = Constantes.FMoneda
            .Columns(8).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            ' Hidden columns still exist, so calcularFilaTotales can update their headers whatever
            ' their visibility.
            .Columns(8).Visible = nomina.col_sueldo

            .Columns(9).Name = "bonificacion"
            .Columns(9).DataPropertyName = "bonificacion"
            .Columns(9).HeaderText = "Bonificación"
            .Columns(9).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(9).ValueType = GetType(Decimal)
            .Columns(9).DefaultCellStyle.Format = Constantes.FMoneda
            .Columns(9).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(9).Visible = nomina.col_bonificacion

            .Columns(10).Name = "extras"
            .Columns(10).DataPropertyName = "extras"
            .Columns(10).HeaderText = "Horas Extra"
            .Columns(10).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(10).ValueType = GetType(Decimal)
            .Columns(10).DefaultCellStyle.Format = Constantes.FMoneda
            .Columns(10).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(10).Visible = nomina.col_horas_extra

            .Columns(11).Name = "dobles"
            .Columns(11).DataPropertyName = "dobles"
            .Columns(11).HeaderText = "Horas Dobles"
            .Columns(11).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(11).ValueType = GetType(Decimal)
            .Columns(11).DefaultCellStyle.Format = Constantes.FMoneda
            .Columns(11).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(11).Visible = nomina.col_horas_dobles

            .Columns(12).Name = "comisiones"
            .Columns(12).DataPropertyName = "comisiones"
            .Columns(12).HeaderText = "Comisiones"
            .Columns(12).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(12).ValueType = GetType(Decimal)
            .Columns(12).DefaultCellStyle.Format = Constantes.FMoneda
            .Columns(12).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(12).Visible = nomina.col_comisiones

            .Columns(13).Name = "bono14"
            .Columns(13).DataPropertyName = "bono14"
            .Columns(13).HeaderText = "Bono 14"
            .Columns(13).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(13).ValueType = GetType(Decimal)
            .Columns(13).DefaultCellStyle.Format = Constantes.FMoneda
            .Columns(13).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(13).Visible = nomina.col_bono14

            .Columns(14).Name = "aguinaldo"
            .Columns(14).DataPropertyName = "aguinaldo"
            .Columns(14).HeaderText = "Aguinaldo"
            .Columns(14).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(14).ValueType = GetType(Decimal)
            .Columns(14).DefaultCellStyle.Format = Constantes.FMoneda
            .Columns(14).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(14).Visible = nomina.col_aguinaldo

            .Columns(15).Name = "otrosIngresos"
            .Columns(15).DataPropertyName = "otrosIngresos"
            .Columns(15).HeaderText = "Otros Ingresos"
            .Columns(15).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(15).ValueType = GetType(Decimal)
            .Columns(15).DefaultCellStyle.Format = Constantes.FMoneda
            .Columns(15).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(15).Visible = nomina.col_otros_ingresos

            .Columns(16).Name = "descuentos"
            .Columns(16).DataPropertyName = "descuentos"
            .Columns(16).HeaderText = "Descuentos"
            .Columns(16).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(16).ValueType = GetType(Decimal)
            .Columns(16).DefaultCellStyle.Format = Constantes.FMoneda
            .Columns(16).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(16).Visible = nomina.col_descuentos

            .Columns(17).Name = "otrosDescuentos"
            .Columns(17).DataPropertyName = "otrosDescuentos"
            .Columns(17).HeaderText = "Otros Descuentos"
            .Columns(17).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(17).ValueType = GetType(Decimal)
            .Columns(17).DefaultCellStyle.Format = Constantes.FMoneda
            .Columns(17).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(17).Visible = nomina.col_otros_descuentos

            .Columns(18).Name = "igss"
            .Columns(18).DataPropertyName = "igss"
            .Columns(18).HeaderText = "IGSS"
            .Columns(18).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(18).ValueType = GetType(Decimal)
            .Columns(18).DefaultCellStyle.Format = Constantes.FMoneda
            .Columns(18).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(18).Visible = nomina.col_igss

            .Columns(19).Name = "isr"
            .Columns(19).DataPropertyName = "isr"
            .Columns(19).HeaderText = "ISR"
            .Columns(19).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(19).ValueType = GetType(Decimal)
            .Columns(19).DefaultCellStyle.Format = Constantes.FMoneda
            .Columns(19).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(19).Visible = nomina.col_isr

            .Columns(20).Name = "otrasRetenciones"
            .Columns(20).DataPropertyName = "otrasRetenciones"
            .Columns(20).HeaderText = "Otras Retenciones"
            .Columns(20).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(20).ValueType = GetType(Decimal)
            .Columns(20).DefaultCellStyle.Format = Constantes.FMoneda
            .Columns(20).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(20).Visible = nomina.col_otras_retenciones

            .Columns(21).Name = "igssPatronal"
            .Columns(21).DataPropertyName = "igssPatronal"
            .Columns(21).HeaderText = "IGSS Patronal"
            .Columns(21).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(21).ValueType = GetType(Decimal)
            .Columns(21).DefaultCellStyle.Format = Constantes.FMoneda
            .Columns(21).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(21).Visible = nomina.col_igss_patronal

            .Columns(22).Name = "irtra"
            .Columns(22).DataPropertyName = "irtra"
            .Columns(22).HeaderText = "IRTRA"
            .Columns(22).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(22).ValueType = GetType(Decimal)
            .Columns(22).DefaultCellStyle.Format = Constantes.FMoneda
            .Columns(22).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(22).Visible = nomina.col_irtra

            .Columns(23).Name = "intecap"
            .Columns(23).DataPropertyName = "intecap"
            .Columns(23).HeaderText = "INTECAP"
            .Columns(23).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(23).ValueType = GetType(Decimal)
            .Columns(23).DefaultCellStyle.Format = Constantes.FMoneda
            .Columns(23).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(23).Visible = nomina.col_intecap

            .Columns(24).Name = "pasivoLaboral"
            .Columns(24).DataPropertyName = "pasivoLaboral"
            .Columns(24).HeaderText = "Pasivo Laboral"
            .Columns(24).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(24).ValueType = GetType(Decimal)
            .Columns(24).DefaultCellStyle.Format = Constantes.FMoneda
            .Columns(24).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(24).Visible = nomina.col_pasivo_laboral

            .Columns(25).Name = "provisionBono14"
            .Columns(25).DataPropertyName = "provisionBono14"
            .Columns(25).HeaderText = "Provisión Bono 14"
            .Columns(25).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(25).ValueType = GetType(Decimal)
            .Columns(25).DefaultCellStyle.Format = Constantes.FMoneda
            .Columns(25).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(25).Visible = nomina.col_provision_bono14

            .Columns(26).Name = "provisionAguinaldo"
            .Columns(26).DataPropertyName = "provisionAguinaldo"
            .Columns(26).HeaderText = "Provisión Aguinaldo"
            .Columns(26).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(26).ValueType = GetType(Decimal)
            .Columns(26).DefaultCellStyle.Format = Constantes.FMoneda
            .Columns(26).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(26).Visible = nomina.col_provision_aguinaldo

            .Columns(27).Name = "otrosGastos"
            .Columns(27).DataPropertyName = "otrosGastos"
            .Columns(27).HeaderText = "Otros Gastos"
            .Columns(27).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(27).ValueType = GetType(Decimal)
            .Columns(27).DefaultCellStyle.Format = Constantes.FMoneda
            .Columns(27).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(27).Visible = nomina.col_otros_gastos

            .Columns(28).Name = "anticipos"
            .Columns(28).DataPropertyName = "anticipos"
            .Columns(28).HeaderText = "Anticipos"
            .Columns(28).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(28).ValueType = GetType(Decimal)
            .Columns(28).DefaultCellStyle.Format = Constantes.FMoneda
            .Columns(28).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            .Columns(29).Name = "prestamos"
            .Columns(29).DataPropertyName = "prestamos"
            .Columns(29).HeaderText = "Préstamos"
            .Columns(29).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(29).ValueType = GetType(Decimal)
            .Columns(29).DefaultCellStyle.Format = Constantes.FMoneda
            .Columns(29).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            .Columns(30).Name = "liquidoRecibir"
            .Columns(30).DataPropertyName = "liquidoRecibir"
            .Columns(30).HeaderText = "Líquido a Recibir"
            .Columns(30).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            ' The net pay header and cells are bold, using a font derived from the grid's own
            ' font.
            .Columns(30).HeaderCell.Style.Font = New Font(.Font, FontStyle.Bold)
            .Columns(30).ValueType = GetType(Decimal)
            .Columns(30).DefaultCellStyle.Format = Constantes.FMoneda
            .Columns(30).DefaultCellStyle.Font = New Font(.Font, FontStyle.Bold)
            .Columns(30).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        End With
    End Sub

    ''' <summary>
    ''' Throws CampoRequeridoException after focusing the box at fault, and callers show its
    ''' Message. Date.MinValue counts as an empty date. Hasta must be strictly after Desde, so a
    ''' single-day period is rejected.
    ''' </summary>
    Private Sub validar()
        If txtDesde.fecha = Date.MinValue Then
            txtDesde.Focus()
            Throw New CampoRequeridoException("Debe ingresar un período de pago.", "Desde")
        End If
        If txtHasta.fecha = Date.MinValue Then
            txtHasta.Focus()
            Throw New CampoRequeridoException("Debe ingresar un período de pago.", "Hasta")
        End If
        If txtHasta.fecha <= txtDesde.fecha Then
            txtHasta.Focus()
            Throw New CampoRequeridoException("Hasta debe ser después que Desde.", "Hasta")
        End If
    End Sub

    ''' <summary>
    ''' Reloads the configuration from the combo, rebuilds the columns, runs the query and rebinds
    ''' the grid. Any failure, including validation, ends in one message box. If it happens before
    ''' the query returns, lista and the grid keep their previous rows.
    ''' </summary>
    Private Sub actualizar()
        Try
            validar()
            ' Read again on each load so changes saved elsewhere apply. Edit and delete are
            ' enabled because a configuration has just been loaded.
            nomina = New ConfiguracionNomina(comboNominas.SelectedValue)
            btnEditar.Enabled = True
            btnBorrar.Enabled = True

            crearColumnasNomina()

            ' Passes the period plus the configuration flags and rates, each formatted by
            ' Utilidades.fix, and gets one row per employee sorted by nombre_empleado. Every
            ' column name read below must exist in that result.
            Using datos As NpgsqlDataReader = Pg.Query.reader(String.Format("SELECT * FROM generar_boletas_sueldo({0}, {1}, {2}, {3}, {4}, {5}, {6}, {7}, {8}, {9}, {10}, {11}, {12}) ORDER BY nombre_empleado",
                                                       Utilidades.fix(txtDesde.fecha, True, False),
                                                       Utilidades.fix(txtHasta.fecha, True, False),
                                                       Utilidades.fix(nomina.col_bonificacion, True, False),
                                                       Utilidades.fix(nomina.col_comisiones, True, False),
                                                       Utilidades.fix(nomina.col_bono14, True, False),
                                                       Utilidades.fix(nomina.col_aguinaldo, True, False),
                                                       Utilidades.fix(nomina.igss, True, False),
                                                       Utilidades.fix(nomina.igss_patronal, True, False),
                                                       Utilidades.fix(nomina.intecap, True, False),
                                                       Utilidades.fix(nomina.irtra, True, False),
                                                       Utilidades.fix(nomina.pasivo, True, False),
                                                       Utilidades.fix(nomina.provision_bono14, True, False),
                                                       Utilidades.fix(nomina.provision_aguinaldo, True, False)
                                               ))
            lista = New List(Of FilaNomina)
            ' Counter for the index column, starting at 1.
            Dim index As Integer = 1
            While datos.Read
                Dim fila As New FilaNomina(txtDesde.fecha, txtHasta.fecha)
                fila.idEmpleado = nz_integer(datos("id_empleado"))
                fila.index = index
                fila.empleado = nz_string(datos("nombre_empleado"))
                fila.dias = nz_integer(datos("dias_trabajados"))
                fila.vacaciones = nz_integer(datos("dias_vacaciones"))
                fila.ordinarias = nz_decimal(datos("ordinarias_trabajadas"))
                ' calcularValor zeroes a value whose column is off in the configuration, so hidden
                ' concepts add nothing to the totals or the saved lines. Hours are zeroed too,
                ' which makes extras and dobles 0.
                fila.extra = calcularValor(nomina.col_horas_extra, nz_decimal(datos("extras_trabajadas")))
                fila.doble = calcularValor(nomina.col_horas_dobles, nz_decimal(datos("dobles_trabajadas")))
                fila.sueldo = calcularValor(nomina.col_sueldo, nz_decimal(datos("sueldo_percibido")))
                fila.comisiones = calcularValor(nomina.col_comisiones, nz_decimal(datos("comisiones_percibido")))
                fila.bonificacion = calcularValor(nomina.col_bonificacion, nz_decimal(datos("bonificacion_percibida")))
                fila.bono14 = calcularValor(nomina.col_bono14, nz_decimal(datos("bono14_percibido")))
                fila.aguinaldo = calcularValor(nomina.col_aguinaldo, nz_decimal(datos("aguinaldo_percibido")))

                ' Rates follow the same rule: a disabled column's rate becomes 0, so its derived
                ' amount is 0.
                fila.tasaIGSS = calcularValor(nomina.col_igss, nomina.igss)
                fila.tasaIGSSPatronal = calcularValor(nomina.col_igss_patronal, nomina.igss_patronal)
                fila.tasaINTECAP = calcularValor(nomina.col_intecap, nomina.intecap)
                fila.tasaIRTRA = calcularValor(nomina.col_irtra, nomina.irtra)
                fila.tasaPasivo = calcularValor(nomina.col_pasivo_laboral, nomina.pasivo)
                fila.tasaAguinaldo = calcularValor(nomina.col_provision_aguinaldo, nomina.provision_aguinaldo)
                fila.tasaBono14 = calcularValor(nomina.col_provision_bono14, nomina.provision_bono14)

                ' Anticipo id and amounts are taken as returned, without the configuration filter,
                ' which matches their always-visible columns.
                fila.idAnticipo = nz_integer(datos("id_anticipo"))
                fila.anticipos = nz_decimal(datos("anticipos"))
                fila.prestamos = nz_decimal(datos("prestamos"))

                lista.Add(fila)
                index += 1
            End While
            End Using

            ' Totals are computed before binding; the columns they label already exist because
            ' crearColumnasNomina ran above.
            calcularFilaTotales(lista)

            dgvBoletas.SuspendLayout()
            ' The grid is detached before the list is swapped and then bound again, so it rebinds
            ' to the new rows with the current columns.
            dgvBoletas.DataSource = Nothing
            bsource.DataSource = lista
            dgvBoletas.DataSource = bsource
            dgvBoletas.ResumeLayout()

        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Returns valor when the column is enabled and 0 otherwise, e.g. (False, 4000) gives 0.
    ''' </summary>
    Private Function calcularValor(mostrarColumna As Boolean, valor As Decimal) As Decimal
        If mostrarColumna Then
            Return valor
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Sums each money amount over all rows and writes the totals into the column headers. For
    ''' example, sueldo 4000 and 3500 gives "Sueldo " followed by 7500 in FMoneda format. It does
    ''' nothing before the first load, when lista is Nothing, or before the columns exist.
    ''' </summary>
    Private Sub calcularFilaTotales(lista As List(Of FilaNomina))

        If Not IsNothing(lista) AndAlso dgvBoletas.Columns.Contains("liquidoRecibir") Then

            'Totalizar montos y descuentos
            Dim tSueldo, tBonificacion, tExtras, tDobles, tComisiones As Decimal
            Dim tBono14, tAguinaldo, tOtrosIngresos, tDescuentos As Decimal
            Dim tOtrosDesc, tIGSS, tISR, tOtrasRet, tIGSSPatronal As Decimal
            Dim tIRTRA, tINTECAP, tPasivo As Decimal
            Dim tProvBono14, tProvAguinaldo As Decimal
            Dim tOtrosGastos As Decimal
            Dim tAnticipo, tPrestamo As Decimal
            Dim tLiquido As Decimal

            tSueldo = 0
            tBonificacion = 0
            tExtras = 0
            tDobles = 0
            tComisiones = 0
            tBono14 = 0
            tAguinaldo = 0
            tOtrosIngresos = 0
            tDescuentos = 0
            tOtrosDesc = 0
            tIGSS = 0
            tISR = 0
            tOtrasRet = 0
            tIGSSPatronal = 0
            tIRTRA = 0
            tINTECAP = 0
            tPasivo = 0
            tProvBono14 = 0
            tProvAguinaldo = 0
            tOtrosGastos = 0
            tAnticipo = 0
            tPrestamo = 0
            tLiquido = 0
            ' Reads the properties on every pass, so totals recomputed after an edit pick up the
            ' new derived amounts.
            For Each fila As FilaNomina In lista
                tSueldo += fila.sueldo
                tBonificacion += fila.bonificacion
                tExtras += fila.extras
                tDobles += fila.dobles
                tComisiones += fila.comisiones
                tBono14 += fila.bono14
                tAguinaldo += fila.aguinaldo
                tOtrosIngresos += fila.otrosIngresos
                tDescuentos += fila.descuentos
                tOtrosDesc += fila.otrosDescuentos
                tIGSS += fila.igss
                tISR += fila.isr
                tOtrasRet += fila.otrasRetenciones
                tIGSSPatronal += fila.igssPatronal
                tIRTRA += fila.irtra
                tINTECAP += fila.intecap
                tPasivo += fila.pasivoLaboral
                tProvAguinaldo += fila.provisionAguinaldo
                tProvBono14 += fila.provisionBono14
                tOtrosGastos += fila.otrosGastos
                tAnticipo += fila.anticipos
                tPrestamo += fila.prestamos
                tLiquido += fila.liquidoRecibir
            Next
            dgvBoletas.Columns("sueldo").HeaderText = "Sueldo " + tSueldo.ToString(Constantes.FMoneda)
            dgvBoletas.Columns("bonificacion").HeaderText = "Bonificación " + tBonificacion.ToString(Constantes.FMoneda)
            dgvBoletas.Columns("extras").HeaderText = "Horas Extra " + tExtras.ToString(Constantes.FMoneda)
            dgvBoletas.Columns("dobles").HeaderText = "Horas Dobles " + tDobles.ToString(Constantes.FMoneda)
            dgvBoletas.Columns("comisiones").HeaderText = "Comisiones " + tComisiones.ToString(Constantes.FMoneda)
            dgvBoletas.Columns("bono14").HeaderText = "Bono 14 " + tBono14.ToString(Constantes.FMoneda)
            dgvBoletas.Columns("aguinaldo").HeaderText = "Aguinaldo " + tAguinaldo.ToString(Constantes.FMoneda)
            dgvBoletas.Columns("otrosIngresos").HeaderText = "Otros Ingresos " + tOtrosIngresos.ToString(Constantes.FMoneda)
            dgvBoletas.Columns("descuentos").HeaderText = "descuentos " + tDescuentos.ToString(Constantes.FMoneda)
            dgvBoletas.Columns("otrosDescuentos").HeaderText = "Otros Descuentos " + tOtrosDesc.ToString(Constantes.FMoneda)
            dgvBoletas.Columns("igss").HeaderText = "IGSS " + tIGSS.ToString(Constantes.FMoneda)
            dgvBoletas.Columns("isr").HeaderText = "ISR " + tISR.ToString(Constantes.FMoneda)
            dgvBoletas.Columns("otrasRetenciones").HeaderText = "Otras Retenciones " + tOtrasRet.ToString(Constantes.FMoneda)
            dgvBoletas.Columns("igssPatronal").HeaderText = "IGSS Patronal " + tIGSSPatronal.ToString(Constantes.FMoneda)
            dgvBoletas.Columns("irtra").HeaderText = "IRTRA " + tIRTRA.ToString(Constantes.FMoneda)
            dgvBoletas.Columns("intecap").HeaderText = "INTECAP " + tINTECAP.ToString(Constantes.FMoneda)
            dgvBoletas.Columns("pasivoLaboral").HeaderText = "Pasivo Laboral " + tPasivo.ToString(Constantes.FMoneda)
            dgvBoletas.Columns("provisionBono14").HeaderText = "Provisión Bono 14 " + tProvBono14.ToString(Constantes.FMoneda)
            dgvBoletas.Columns("provisionAguinaldo").HeaderText = "Provisión Aguinaldo " + tProvAguinaldo.ToString(Constantes.FMoneda)
            dgvBoletas.Columns("otrosGastos").HeaderText = "Otros Gastos " + tOtrosGastos.ToString(Constantes.FMoneda)
            dgvBoletas.Columns("anticipos").HeaderText = "Anticipos " + tAnticipo.ToString(Constantes.FMoneda)
            dgvBoletas.Columns("prestamos").HeaderText = "Préstamos " + tPrestamo.ToString(Constantes.FMoneda)
            dgvBoletas.Columns("liquidoRecibir").HeaderText = "Líquido a Recibir " + tLiquido.ToString(Constantes.FMoneda)

        End If

    End Sub

    ''' <summary>
    ''' Saves every row of lista as a boleta inside one transaction on a new connection. numero is
    ''' fetched once before the transaction and advanced with inc_correl for each row, so boletas
    ''' get consecutive numbers in list order. A failure in any insert rolls back the whole batch.
    ''' </summary>
    Private Sub btnGenerar_Click(sender As Object, e As EventArgs) Handles btnGenerar.Click
        Dim boletas As New List(Of BoletaSueldo)
        Dim numero As String = BoletaSueldo.siguiente()
        'Configuraciones
        Using cn As New NpgsqlConnection(ConnString.ConString)
            cn.Open()
            Using trans As NpgsqlTransaction = cn.BeginTransaction
                Dim confirmado As Boolean = False
                Try
                    Me.Cursor = Cursors.WaitCursor
                    ' Validation runs inside the Try, so bad dates roll back the still-empty
                    ' transaction and show the message.
                    validar()

                    Dim nombre_nomina As String = ""
                    ' An empty combo leaves nombre_nomina empty, so concepto ends with empty
                    ' parentheses.
                    If comboNominas.Items.Count > 0 Then
                        Dim nom As New ConfiguracionNomina(comboNominas.SelectedValue)
                        nombre_nomina = nom.nombre
                    End If

                    For Each fila As FilaNomina In lista
                        boletas.Add(fila.crearBoleta(cn, numero, nombre_nomina))
                        numero = Utilidades.inc_correl(numero)
                    Next

                    ' Commit happens before actualizarMonto, which is called without cn.
                    ' confirmado marks that point, so a failure after it doesn't try to roll back
                    ' a committed transaction.
                    trans.Commit()
                    confirmado = True

                    For Each bol As BoletaSueldo In boletas
                        bol.actualizarMonto()
                    Next

                    ' The count comes from lista, which equals the number of boletas created when
                    ' no exception occurred.
                    MessageBox.Show(String.Format("{0} boletas generadas con éxito.", lista.Count), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                    RaiseEvent Actualizado()
                Catch ex As Exception
                    If Not confirmado Then trans.Rollback()
                    MessageBox.Show(ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Finally
                    ' The cursor is restored whether or not generation succeeded.
                    Me.Cursor = Cursors.Default
                End Try
            End Using
            cn.Close()
        End Using
    End Sub

    ''' <summary>
    ''' Loading rows here is what fills lista for btnGenerar_Click.
    ''' </summary>
    Private Sub btnLlenar_Click(sender As Object, e As EventArgs) Handles btnLlenar.Click
        actualizar()
    End Sub

    Private Sub btnNueva_Click(sender As Object, e As EventArgs) Handles btnNueva.Click
        ' Opens the same dialog as editing, but with Integer.MinValue as the id instead of a
        ' selected one. Its Actualizado event reloads this form.
        f_nomina = New ConfigurarNomina(Integer.MinValue)
        f_nomina.ShowDialog()
    End Sub

    Private Sub btnEditar_Click(sender As Object, e As EventArgs) Handles btnEditar.Click
        f_nomina = New ConfigurarNomina(comboNominas.SelectedValue)
        f_nomina.ShowDialog()
    End Sub

    ''' <summary>
    ''' Asks for confirmation with the selected configuration's name from the bound DataRowView and
    ''' deletes it. The combo is then reloaded with no id, so the first remaining configuration, or
    ''' none, becomes current.
    ''' </summary>
    Private Sub btnBorrar_Click(sender As Object, e As EventArgs) Handles btnBorrar.Click
        Dim nom As DataRowView = comboNominas.Items(comboNominas.SelectedIndex)
        Dim nombre As String = nom("nombre").ToString
        If MessageBox.Show("¿Desea eliminar la configuración de nómina: " & nombre & "?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then Exit Sub
        Dim config As New ConfiguracionNomina(comboNominas.SelectedValue)
        config.delete()
        cargarNominas()
    End Sub

    ''' <summary>
    ''' After the dialog saves, reselects the saved id, rebuilds the columns and reloads the rows,
    ''' so visibility and rates reflect the change.
    ''' </summary>
    Private Sub nominaActualizada(id As Integer) Handles f_nomina.Actualizado
        cargarNominas(id)
        crearColumnasNomina()
        actualizar()
    End Sub

    ''' <summary>
    ''' Closes the configuration dialog together with this form through
    ''' Utilidades.cerrar_si_se_puede.
    ''' </summary>
    Private Sub GenerarBoletasSueldos_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Utilidades.cerrar_si_se_puede(f_nomina)
    End Sub

    ''' <summary>
    ''' Recomputes the header totals whenever rows are removed from the grid.
    ''' </summary>
    Private Sub dgvBoletas_RowsRemoved(sender As Object, e As DataGridViewRowsRemovedEventArgs) Handles dgvBoletas.RowsRemoved
        calcularFilaTotales(lista)
    End Sub

    ''' <summary>
    ''' Handles CellEndEdit. After a cell edit the bound row property has changed, so the totals are
    ''' recomputed from lista.
    ''' </summary>
    Private Sub dgvBoletas_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles dgvBoletas.CellEndEdit
        calcularFilaTotales(lista)
    End Sub

End Class
End Namespace
