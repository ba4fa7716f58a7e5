' Shows the chart of accounts in a grid as one of twelve accounting views (balances, balance
' sheet, income statement, each as a single date, month by month, by quarter or across years). It
' can filter the rows by text, open an account's ledger history and print or export the current
' view. comboFiltro picks the view; actualizar_filtros builds the grid columns and loads a
' DataView from CuentaContable, using either the dtFecha date or a year from comboFechas. The
' chosen dates are also written into Sesion. The same DataView is the data source for the printed
' reports. Event handlers stay idle until the constructor sets inicializado, so setting up the
' controls does not trigger loads.
Namespace Gui
Public Class CuentasContables
    Implements IFormPadre

    ''' <summary>
    ''' Declared WithEvents so that its Actualizado event can reload the grid through
    ''' actualizar_cat.
    ''' </summary>
    Private WithEvents f_nomen As Nomenclatura
    ''' <summary>
    ''' Keeps track of the ledger-history windows this form opens, so that ver_historial can reuse
    ''' one by account id instead of opening duplicates.
    ''' </summary>
    Private WithEvents hijos_mayor As Hijos

    ''' <summary>
    ''' Stays False during the constructor. Every change handler checks it, so the combo and date
    ''' settings made there do not fire loads before the form is ready.
    ''' </summary>
    Private inicializado As Boolean

    'reportes contables
    Dim f_asociar As Asociaciones
    ''' <summary>
    ''' The child report windows are kept in fields so each menu item can bring back an open one and
    ''' FormClosed can close them.
    ''' </summary>
    Private f_estado As EditarReporteContablePersonalizado
    Private f_reportes As ListaReportesContablesPersonalizados
    ''' <summary>
    ''' Set by the print handler and read later by the GetReportParameter handlers as the report's
    ''' "fechas" text.
    ''' </summary>
    Dim parametro_reporte As String
    ''' <summary>
    ''' The newest year of an across-years report. It is passed as the "desde" parameter only to
    ''' saldoInteranual.
    ''' </summary>
    Dim parametro_reporte_desde As Integer
    ''' <summary>
    ''' The escenario name sent to the reports. The placeholder "&lt; sin escenario &gt;" is turned
    ''' into an empty string here, while the grid queries receive the placeholder text itself.
    ''' </summary>
    Dim escenarioSeleccionado As String
    ''' <summary>
    ''' Fills the combos, applies the menu permissions and copies Sesion.rango_al into dtFecha. Only
    ''' after that does it mark the form as initialised. The actual data load waits for the Load
    ''' event.
    ''' </summary>
    Sub New()
        InitializeComponent()

        hijos_mayor = New Hijos(Me)
        Me.Size = New Size(875, 575)

        ' Setting SelectedIndex inside cargar_filtros raises SelectedIndexChanged, which is
        ' ignored here because inicializado is still False.
        cargar_filtros()

        Me.Icon = My.Resources.catalogo

        'permisos
        Me.NomenclaturaToolStripMenuItem.Enabled = Permiso.permitido(Tarea.Tareas.Nomenclatura)
        Me.EstructuraEstadoDeResultadosToolStripMenuItem.Enabled = Permiso.permitido(Tarea.Tareas.EstructuraEstadoResultados)
        Me.PersonalizadosToolStripMenuItem.Enabled = Permiso.permitido(Tarea.Tareas.ReportesContablesPersonalizados)

        ' This raises dtFecha.ValueChanged, which returns early because inicializado is not yet
        ' set.
        Me.dtFecha.Value = Sesion.rango_al
        inicializado = True
    End Sub

    ''' <summary>
    ''' The first grid load happens here, when the form is loaded, rather than in the constructor.
    ''' </summary>
    Private Sub CuentasContables_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        actualizar_filtros()
    End Sub

    ''' <summary>
    ''' The DictionaryEntry keys 0 to 11 are the case numbers used by every Select Case in this form
    ''' (actualizar_filtros, dtFecha_ValueChanged, comboFechas_SelectedIndexChanged, printing).
    ''' Reordering or renumbering an entry here means updating all of them.
    ''' </summary>
    Private Sub cargar_filtros()
        With comboFiltro
            .ValueMember = "Key"
            .DisplayMember = "Value"

            .Items.Add(New DictionaryEntry(0, "Saldos"))
            .Items.Add(New DictionaryEntry(1, "Saldos intermensuales"))
            .Items.Add(New DictionaryEntry(2, "Movimiento intermensual"))
            .Items.Add(New DictionaryEntry(3, "Saldos interanuales"))
            .Items.Add(New DictionaryEntry(4, "Balance general"))
            .Items.Add(New DictionaryEntry(5, "Balance general intermensual"))
            .Items.Add(New DictionaryEntry(6, "Balance general trimestral"))
            .Items.Add(New DictionaryEntry(7, "Balance general interanual"))
            .Items.Add(New DictionaryEntry(8, "Estado de resultados"))
            .Items.Add(New DictionaryEntry(9, "Estado de resultados intermensual"))
            .Items.Add(New DictionaryEntry(10, "Estado de resultados trimestral"))
            .Items.Add(New DictionaryEntry(11, "Estado de resultados interanual"))

            ' Saldos, key 0, is the default view.
            .SelectedIndex = 0
        End With

        cargarEscenarios()
    End Sub

    ''' <summary>
    ''' Rebuilds the escenario list with the placeholder first, then the names from
    ''' ReportesContables.listaEscenariosFiltro, and selects the placeholder.
    ''' </summary>
    Private Sub cargarEscenarios()
        With cbbEscenario
            .Items.Clear()
            ' This literal is compared in cbbEscenario_SelectedIndexChanged. Its text is also what
            ' the grid queries receive when no escenario is chosen.
            .Items.Add("< sin escenario >")
            .Items.AddRange(ReportesContables.listaEscenariosFiltro.ToArray())
            .SelectedIndex = 0
        End With
    End Sub
    ''' <summary>
    ''' Rebuilds the grid for the view selected in comboFiltro. Single-date views (keys 0, 4, 8)
    ''' show dtFecha. All others show comboFechas, which is refilled with the years that have
    ''' activity. Each case creates the matching columns, loads the DataView and either fills or
    ''' clears the total labels. Only keys 0 and 4 show totals.
    ''' </summary>
    Private Sub actualizar_filtros()
        ' Columns and data source are cleared first, so a view with fewer columns never shows
        ' leftovers from the previous one.
        Me.dgvLista.Columns.Clear()
        Me.dgvLista.DataSource = Nothing

        ' The wait cursor and the suspended layout cover the whole database load and the column
        ' rebuild. Both are restored at the end of the method.
        Cursor = Cursors.WaitCursor
        Me.dgvLista.SuspendLayout()

        Dim pareja As DictionaryEntry = comboFiltro.SelectedItem
        Select Case CInt(pareja.Key)
            Case 0 'saldos
                Me.dtFecha.Visible = True
                Me.comboFechas.Visible = False

                crear_columnas_mes()
                cargar_lista_mes()
                actualizar_totales_mes()
            Case 1 ' Saldos Intermensuales
                Me.dtFecha.Visible = False
                Me.comboFechas.Visible = True

                ' Refilling the year combo sets its SelectedIndex. With inicializado already True,
                ' that raises comboFechas_SelectedIndexChanged, which loads the list once. The
                ' calls that follow then build the columns and load it again.
                combo_periodos_con_movimiento()
                crear_columnas_intermensual()

                cargar_lista_intermensual()
                limpiar_totales_mes()
            Case 2 'movimiento intermensual
                Me.dtFecha.Visible = False
                Me.comboFechas.Visible = True

                combo_periodos_con_movimiento()
                crear_columnas_intermensual()

                cargar_lista_movimiento_intermensual()
                limpiar_totales_mes()
            Case 3 ' Saldos Interanuales

                ' The across-years views create no columns here. Their headers depend on the
                ' chosen year, so cargar_lista_interanual builds them after reading comboFechas.
                dtFecha.Visible = False
                comboFechas.Visible = True

                combo_periodos_con_movimiento()
                cargar_lista_interanual()
                limpiar_totales_mes()
            Case 4 'balance general
                Me.dtFecha.Visible = True
                Me.comboFechas.Visible = False

                crear_columnas_mes_saldo()
                cargar_lista_mes_balance_general()
                actualizar_totales_mes_balance_general()
            Case 5 'balance intermensual
                Me.dtFecha.Visible = False
                Me.comboFechas.Visible = True

                combo_periodos_con_movimiento()
                crear_columnas_intermensual()

                cargar_lista_balance_general_intermensual()
                limpiar_totales_mes()
            Case 6 'balance trimestral
                Me.dtFecha.Visible = False
                Me.comboFechas.Visible = True

                combo_periodos_con_movimiento()
                crear_columnas_trimestral()

                cargar_lista_balance_general_trimestral()
                limpiar_totales_mes()
            Case 7 'balance interanual
                Me.dtFecha.Visible = False
                Me.comboFechas.Visible = True

                combo_periodos_con_movimiento()
                cargar_lista_balance_general_interanual()
                limpiar_totales_mes()
            Case 8 'resultados mes
                Me.dtFecha.Visible = True
                Me.comboFechas.Visible = False

                crear_columnas_mes_saldo()
                cargar_lista_mes_estado_resultados()
                limpiar_totales_mes()
            Case 9 'resultados intermensual
                Me.dtFecha.Visible = False
                Me.comboFechas.Visible = True

                combo_periodos_con_movimiento()
                ' Income-statement views get an extra "total" column before the months. The
                ' balance views do not.
                crear_columnas_intermensual(columnaTotal:=True)
                cargar_lista_estado_resultados_intermensual()
                limpiar_totales_mes()
            Case 10 'resultados trimestral
                Me.dtFecha.Visible = False
                Me.comboFechas.Visible = True

                combo_periodos_con_movimiento()
                crear_columnas_trimestral(columnaTotal:=True)
                cargar_lista_estado_resultados_trimestral()
                limpiar_totales_mes()
            Case 11 'resultados interanual
                Me.dtFecha.Visible = False
                Me.comboFechas.Visible = True

                combo_periodos_con_movimiento()
                cargar_lista_estado_resultados_interanual()
                limpiar_totales_mes()
        End Select

        Me.dgvLista.ResumeLayout()
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Derives the Sesion range from dtFecha. A date on the 1st of a month gives a start one month
    ''' earlier on the same day. Any other day gives the 1st of its own month. For example, the 17th
    ''' gives the 1st of that month up to the 17th.
    ''' </summary>
    Private Sub actualizarFechasPorFechaAl()
        Sesion.rango_al = dtFecha.Value

        If Sesion.rango_al.Day = 1 Then
            Sesion.rango_del = dtFecha.Value.AddMonths(-1)
        Else
            Sesion.rango_del = New Date(dtFecha.Value.Year, dtFecha.Value.Month, 1)
        End If
        ' fecha_al follows rango_al in both date helpers, so other windows see the same cut-off
        ' date.
        Sesion.fecha_al = Sesion.rango_al
    End Sub

    ''' <summary>
    ''' Sets the Sesion range to the whole calendar year chosen in comboFechas. If there are no
    ''' years with activity, it falls back to the current calendar year.
    ''' </summary>
    Private Sub actualizarFechasPorAño()
        If comboFechas.Items.Count = 0 Then
            Sesion.rango_del = New Date(Date.Today.Year, 1, 1)
            Sesion.rango_al = New Date(Date.Today.Year, 12, 31)
            Exit Sub
        End If

        ' The DictionaryEntry key is the year as an Integer, and the display value is the same
        ' year as text (see combo_periodos_con_movimiento).
        Dim pareja As DictionaryEntry = comboFechas.SelectedItem
        Dim año As Integer = pareja.Key
        Sesion.rango_del = New Date(año, 1, 1)
        Sesion.rango_al = New Date(año, 12, 31)

        Sesion.fecha_al = Sesion.rango_al

    End Sub

    ''' <summary>
    ''' Columns for the Saldos view: hidden id, code, name, debit and credit. Hidden nivel and
    ''' tiene_escenario columns stay bound, so their values remain readable from each row. The Name
    ''' values are what other code looks up, for example Cells("codigo") and Cells("id") in
    ''' ver_historial.
    ''' </summary>
    Private Sub crear_columnas_mes()
        With Me.dgvLista
            .Columns.Clear()

            ' Seven columns, indexed 0 to 6 below. The count must match the index assignments that
            ' follow.
            .Columns.AddRange(New DataGridViewColumn() {New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn})

            .Columns(0).DataPropertyName = "id"
            .Columns(0).Visible = False
            .Columns(0).Name = "id"

            .Columns(1).HeaderText = "Código"
            .Columns(1).DataPropertyName = "codigo"
            .Columns(1).Name = "codigo"
            .Columns(1).Width = 100

            .Columns(2).HeaderText = "Nombre"
            .Columns(2).DataPropertyName = "nombre"
            .Columns(2).Name = "nombre"
            .Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

            .Columns(3).HeaderText = "Debe"
            .Columns(3).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(3).DataPropertyName = "debe"
            .Columns(3).Name = "debe"
            .Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            ' Three-section format: positives as 1,234.50, negatives in parentheses such as
            ' (1,234.50), and zero as 0.00. Every amount in this form uses it.
            .Columns(3).DefaultCellStyle.Format = "#,##0.00;(#,##0.00);0.00"
            .Columns(3).Width = 100

            .Columns(4).HeaderText = "Haber"
            .Columns(4).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(4).DataPropertyName = "haber"
            .Columns(4).Name = "haber"
            .Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(4).DefaultCellStyle.Format = "#,##0.00;(#,##0.00);0.00"
            .Columns(4).Width = 100

            .Columns(5).DataPropertyName = "nivel"
            .Columns(5).Visible = False

            ' Kept bound but hidden, so the flag travels with each row of the DataView.
            .Columns(6).DataPropertyName = "tiene_escenario"
            .Columns(6).Name = "tiene_escenario"
            .Columns(6).Visible = False
        End With
    End Sub
    ''' <summary>
    ''' Updates Sesion dates from dtFecha, then binds the balances at that date for the selected
    ''' escenario. ClearSelection leaves no row highlighted after loading.
    ''' </summary>
    Private Sub cargar_lista_mes()


        actualizarFechasPorFechaAl()


        ' The False argument is passed the same way in every CuentaContable query in this form.
        Dim vista As New DataView(CuentaContable.lista_con_saldos(dtFecha.Value, False, cbbEscenario.SelectedItem.ToString))
        With Me.dgvLista
            .DataSource = vista
            .ClearSelection()
        End With
    End Sub
    ''' <summary>
    ''' Puts debit and credit grand totals for the same date and escenario in the footer labels.
    ''' Diferencia is debit minus credit. For example, 1,500.00 and 1,200.00 give 300.00, and the
    ''' reverse gives (300.00).
    ''' </summary>
    Private Sub actualizar_totales_mes()
        Dim total_debe As Decimal
        Dim total_haber As Decimal

        total_debe = CuentaContable.gran_total_debe(dtFecha.Value, False, cbbEscenario.SelectedItem.ToString)
        total_haber = CuentaContable.gran_total_haber(dtFecha.Value, False, cbbEscenario.SelectedItem.ToString)

        Me.labelDebeTexto.Text = "Total Debe:"
        Me.lblTotalDebe.Text = total_debe.ToString("#,##0.00;(#,##0.00);0.00")

        Me.labelHaberTexto.Text = "Total Haber:"
        Me.lblTotalHaber.Text = total_haber.ToString("#,##0.00;(#,##0.00);0.00")

        Me.labelDiferenciaTexto.Text = "Diferencia:"
        Me.lblDiferencia.Text = (total_debe - total_haber).ToString("#,##0.00;(#,##0.00);0.00")
    End Sub

    ''' <summary>
    ''' Blanks both caption and value labels, so views without totals show an empty footer instead
    ''' of stale figures.
    ''' </summary>
    Private Sub limpiar_totales_mes()

        Me.labelDebeTexto.Text = ""
        Me.lblTotalDebe.Text = ""

        Me.labelHaberTexto.Text = ""
        Me.lblTotalHaber.Text = ""

        Me.lblDiferencia.Text = ""
        Me.labelDiferenciaTexto.Text = ""

    End Sub
    ''' <summary>
    ''' Columns for single-balance views (balance sheet and income statement at a date): hidden id,
    ''' code, name, one "saldo" amount and a hidden nivel.
    ''' </summary>
    Private Sub crear_columnas_mes_saldo()
        With Me.dgvLista
            .Columns.Clear()

            ' Turning off auto-generation keeps the DataTable from adding its own columns beside
            ' the ones defined here.
            .AutoGenerateColumns = False

            .Columns.AddRange(New DataGridViewColumn() {New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn})

            .Columns(0).DataPropertyName = "id"
            .Columns(0).Visible = False
            .Columns(0).Name = "id"

            .Columns(1).HeaderText = "Código"
            .Columns(1).DataPropertyName = "codigo"
            .Columns(1).Name = "codigo"
            .Columns(1).Width = 100

            .Columns(2).HeaderText = "Nombre"
            .Columns(2).DataPropertyName = "nombre"
            .Columns(2).Name = "nombre"
            .Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

            .Columns(3).HeaderText = "Saldo"
            .Columns(3).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(3).DataPropertyName = "saldo"
            .Columns(3).Name = "saldo"
            .Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(3).DefaultCellStyle.Format = "#,##0.00;(#,##0.00);0.00"
            .Columns(3).Width = 100

            .Columns(4).DataPropertyName = "nivel"
            .Columns(4).Visible = False

        End With
    End Sub

    ''' <summary>
    ''' Binds the balance sheet as of the dtFecha date, after refreshing the Sesion range from that
    ''' date.
    ''' </summary>
    Private Sub cargar_lista_mes_balance_general()


        actualizarFechasPorFechaAl()


        Dim vista As New DataView(CuentaContable.balance_general(dtFecha.Value, False, cbbEscenario.SelectedItem.ToString))
        With Me.dgvLista
            .DataSource = vista
            .ClearSelection()
        End With
    End Sub


    ''' <summary>
    ''' Reuses the debit and credit labels for assets versus liabilities plus equity. The Diferencia
    ''' is assets minus that sum, so 0.00 means the balance sheet balances.
    ''' </summary>
    Private Sub actualizar_totales_mes_balance_general()
        Dim total_activo As Decimal
        Dim total_pasivo_y_patrimonio As Decimal

        total_activo = CuentaContable.gran_total_activo(dtFecha.Value, False, cbbEscenario.SelectedItem.ToString)
        total_pasivo_y_patrimonio = CuentaContable.gran_total_pasivo_y_patrimonio(dtFecha.Value, False, cbbEscenario.SelectedItem.ToString)

        Me.labelDebeTexto.Text = "Total Activo:"
        Me.lblTotalDebe.Text = total_activo.ToString("#,##0.00;(#,##0.00);0.00")

        Me.labelHaberTexto.Text = "Total Pasivo y Patrimonio:"
        Me.lblTotalHaber.Text = total_pasivo_y_patrimonio.ToString("#,##0.00;(#,##0.00);0.00")

        Me.labelDiferenciaTexto.Text = "Diferencia:"
        Me.lblDiferencia.Text = (total_activo - total_pasivo_y_patrimonio).ToString("#,##0.00;(#,##0.00);0.00")
    End Sub

    ''' <summary>
    ''' Binds the income statement at the dtFecha date. Its footer totals are cleared by the
    ''' callers.
    ''' </summary>
    Private Sub cargar_lista_mes_estado_resultados()


        actualizarFechasPorFechaAl()


        Dim vista As New DataView(CuentaContable.estado_resultados(dtFecha.Value, False, cbbEscenario.SelectedItem.ToString))
        With Me.dgvLista
            .DataSource = vista
            .ClearSelection()
        End With
    End Sub


    ''' <summary>
    ''' Month-by-month columns. The first three are id, code and name; with columnaTotal a "total"
    ''' column sits at index 3. Twelve month columns follow, bound to saldo1 to saldo12.
    ''' </summary>
    Private Sub crear_columnas_intermensual(Optional columnaTotal As Boolean = False)
        With Me.dgvLista
            .Columns.Clear()

            .AutoGenerateColumns = False

            ' Fifteen columns: three fixed plus twelve months. The extra total column makes
            ' sixteen. Month indices run from 3 to 14, or from 4 to 15 with the total column.
            .Columns.AddRange(New DataGridViewColumn() {New DataGridViewTextBoxColumn,
                        New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn,
                        New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn,
                        New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn,
                        New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn,
                        New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn})
            If columnaTotal Then
                .Columns.Add(New DataGridViewTextBoxColumn)
            End If
            .Columns(0).DataPropertyName = "id"
            .Columns(0).Visible = False
            .Columns(0).Name = "id"

            .Columns(1).HeaderText = "Código"
            .Columns(1).DataPropertyName = "codigo"
            .Columns(1).Name = "codigo"
            .Columns(1).Width = 100

            .Columns(2).HeaderText = "Nombre"
            .Columns(2).DataPropertyName = "nombre"
            .Columns(2).Name = "nombre"
            .Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .Columns(2).MinimumWidth = 150

            ' The total column takes index 3, which is why the month loop below starts one column
            ' later.
            If columnaTotal Then
                .Columns(3).HeaderText = "Total"
                .Columns(3).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns(3).DataPropertyName = "total"
                .Columns(3).Name = "total"
                .Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns(3).DefaultCellStyle.Format = "#,##0.00;(#,##0.00);0.00"
                .Columns(3).Width = 80
            End If

            'creación de columnas
            Dim meses As New Dictionary(Of Integer, String)
            meses.Add(1, "Enero")
            meses.Add(2, "Febrero")
            meses.Add(3, "Marzo")
            meses.Add(4, "Abril")
            meses.Add(5, "Mayo")
            meses.Add(6, "Junio")
            meses.Add(7, "Julio")
            meses.Add(8, "Agosto")
            meses.Add(9, "Septiembre")
            meses.Add(10, "Octubre")
            meses.Add(11, "Noviembre")
            meses.Add(12, "Diciembre")

            Dim i As Integer = 3
            If columnaTotal Then
                i += 1
            End If
            For Each mes As KeyValuePair(Of Integer, String) In meses
                .Columns(i).HeaderText = mes.Value
                .Columns(i).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                ' The month number becomes the column name. January binds to "saldo1" and December
                ' to "saldo12", so the query results must use these field names.
                .Columns(i).DataPropertyName = "saldo" & mes.Key
                .Columns(i).Name = "saldo" & mes.Key
                .Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns(i).DefaultCellStyle.Format = "#,##0.00;(#,##0.00);0.00"
                .Columns(i).Width = 80

                i += 1
            Next
        End With
    End Sub
    ''' <summary>
    ''' Month-by-month balances for the year in comboFechas. The Sesion range is set to that whole
    ''' year first.
    ''' </summary>
    Private Sub cargar_lista_intermensual()


        actualizarFechasPorAño()


        ' This runs only when comboFechas has a selection. The views that call it refill the combo
        ' beforehand.
        Dim pareja As DictionaryEntry = comboFechas.SelectedItem
        Dim año As Integer = pareja.Key
        Dim vista As New DataView(CuentaContable.saldos_intermensuales(año, False, cbbEscenario.SelectedItem.ToString))
        With Me.dgvLista
            .DataSource = vista
            .ClearSelection()
        End With
    End Sub
    Private Sub cargar_lista_balance_general_intermensual()


        actualizarFechasPorAño()


        Dim pareja As DictionaryEntry = comboFechas.SelectedItem
        Dim año As Integer = pareja.Key
        Dim vista As New DataView(CuentaContable.balance_general_intermensual(año, False, cbbEscenario.SelectedItem.ToString))
        With Me.dgvLista
            .DataSource = vista
            .ClearSelection()
        End With
    End Sub


    Private Sub cargar_lista_estado_resultados_intermensual()


        actualizarFechasPorAño()


        Dim pareja As DictionaryEntry = comboFechas.SelectedItem
        Dim año As Integer = pareja.Key
        Dim vista As New DataView(CuentaContable.estado_resultados_intermensual(año, False, cbbEscenario.SelectedItem.ToString))
        With Me.dgvLista
            .DataSource = vista
            .ClearSelection()
        End With
    End Sub

    Private Sub cargar_lista_movimiento_intermensual()


        actualizarFechasPorAño()


        Dim pareja As DictionaryEntry = comboFechas.SelectedItem
        Dim año As Integer = pareja.Key
        Dim vista As New DataView(CuentaContable.movimiento_intermensual(año, False, cbbEscenario.SelectedItem.ToString))
        With Me.dgvLista
            .DataSource = vista
            .ClearSelection()
        End With
    End Sub

    ''' <summary>
    ''' Quarter columns: id, code, name, an optional "total" and four quarters bound to saldo1 to
    ''' saldo4. Seven columns, or eight with the total.
    ''' </summary>
    Private Sub crear_columnas_trimestral(Optional columnaTotal As Boolean = False)
        With dgvLista
            .Columns.Clear()
            .AutoGenerateColumns = False

            .Columns.AddRange(New DataGridViewColumn() {New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn,
                        New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn,
                        New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn})
            If columnaTotal Then
                .Columns.Add(New DataGridViewTextBoxColumn)
            End If
            .Columns(0).DataPropertyName = "id"
            .Columns(0).Visible = False
            .Columns(0).Name = "id"

            .Columns(1).HeaderText = "Código"
            .Columns(1).DataPropertyName = "codigo"
            .Columns(1).Name = "codigo"
            .Columns(1).Width = 100

            .Columns(2).HeaderText = "Nombre"
            .Columns(2).DataPropertyName = "nombre"
            .Columns(2).Name = "nombre"
            .Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

            ' i tracks the next free column, so the quarter columns shift by one when the total
            ' column comes first.
            Dim i As Integer = 3
            If columnaTotal Then
                .Columns(i).HeaderText = "Total"
                .Columns(i).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns(i).DataPropertyName = "total"
                .Columns(i).Name = "total"
                .Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns(i).DefaultCellStyle.Format = "#,##0.00;(#,##0.00);0.00"
                .Columns(i).Width = 100

                i += 1
            End If
            .Columns(i).HeaderText = "Ene - Mar"
            .Columns(i).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(i).DataPropertyName = "saldo1"
            .Columns(i).Name = "saldo1"
            .Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(i).DefaultCellStyle.Format = "#,##0.00;(#,##0.00);0.00"
            .Columns(i).Width = 100

            i += 1
            .Columns(i).HeaderText = "Abr - Jun"
            .Columns(i).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(i).DataPropertyName = "saldo2"
            .Columns(i).Name = "saldo2"
            .Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(i).DefaultCellStyle.Format = "#,##0.00;(#,##0.00);0.00"
            .Columns(i).Width = 100


            i += 1
            .Columns(i).HeaderText = "Jul - Sep"
            .Columns(i).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(i).DataPropertyName = "saldo3"
            .Columns(i).Name = "saldo3"
            .Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(i).DefaultCellStyle.Format = "#,##0.00;(#,##0.00);0.00"
            .Columns(i).Width = 100


            i += 1
            .Columns(i).HeaderText = "Oct - Dic"
            .Columns(i).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(i).DataPropertyName = "saldo4"
            .Columns(i).Name = "saldo4"
            .Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(i).DefaultCellStyle.Format = "#,##0.00;(#,##0.00);0.00"
            .Columns(i).Width = 100

        End With
    End Sub

    Private Sub cargar_lista_balance_general_trimestral()

        actualizarFechasPorAño()


        Dim pareja As DictionaryEntry = comboFechas.SelectedItem
        Dim año As Integer = pareja.Key
        Dim vista As New DataView(CuentaContable.balance_general_trimestral(año, False, cbbEscenario.SelectedItem.ToString))
        With Me.dgvLista
            .DataSource = vista
            .ClearSelection()
        End With
    End Sub


    Private Sub cargar_lista_estado_resultados_trimestral()

        actualizarFechasPorAño()


        Dim pareja As DictionaryEntry = comboFechas.SelectedItem
        Dim año As Integer = pareja.Key
        Dim vista As New DataView(CuentaContable.estado_resultados_trimestral(año, False, cbbEscenario.SelectedItem.ToString))
        With Me.dgvLista
            .DataSource = vista
            .ClearSelection()
        End With
    End Sub

    ''' <summary>
    ''' Across-years columns for the year inicial and the ten years before it, newest first. The
    ''' Total column is optional as in the monthly layout. Fourteen columns are made, plus one more
    ''' with the total.
    ''' </summary>
    Private Sub crear_columnas_interanual(inicial As Integer, Optional columnaTotal As Boolean = False)
        With Me.dgvLista
            .AutoGenerateColumns = False

            .Columns.Clear()
            .Columns.AddRange(New DataGridViewColumn() {New DataGridViewTextBoxColumn,
                        New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn,
                        New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn,
                        New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn,
                        New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn,
                        New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn})

            If columnaTotal Then
                .Columns.Add(New DataGridViewTextBoxColumn)
            End If
            .Columns(0).DataPropertyName = "id"
            .Columns(0).Visible = False
            .Columns(0).Name = "id"

            .Columns(1).HeaderText = "Código"
            .Columns(1).DataPropertyName = "codigo"
            .Columns(1).Name = "codigo"
            .Columns(1).Width = 100

            .Columns(2).HeaderText = "Nombre"
            .Columns(2).DataPropertyName = "nombre"
            .Columns(2).Name = "nombre"
            .Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .Columns(2).MinimumWidth = 150

            If columnaTotal Then
                .Columns(3).HeaderText = "Total"
                .Columns(3).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns(3).DataPropertyName = "total"
                .Columns(3).Name = "total"
                .Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns(3).DefaultCellStyle.Format = "#,##0.00;(#,##0.00);0.00"
                .Columns(3).Width = 80
            End If

            'creación de columnas
            Dim i As Integer = 3
            If columnaTotal Then
                i += 1
            End If
            ' For a chosen year N, the headers read N, N-1 … N-10, bound to saldo1 (year N)
            ' through saldo11 (year N-10).
            Dim año As Integer
            Dim indice As Integer = 1
            ' Eleven passes, 0 to 10, one per year. This matches the eleven year columns above and
            ' the range printed as "del N-10 al N".
            For a = 0 To 10
                año = inicial - a
                .Columns(i).HeaderText = año.ToString()
                .Columns(i).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns(i).DataPropertyName = "saldo" & indice
                .Columns(i).Name = "saldo" & indice
                .Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns(i).DefaultCellStyle.Format = "#,##0.00;(#,##0.00);0.00"
                .Columns(i).Width = 80

                i += 1
                indice += 1
            Next

        End With
    End Sub

    ''' <summary>
    ''' Columns are rebuilt on every load because their year headers depend on the selected year.
    ''' The same pattern holds for the other two across-years loaders.
    ''' </summary>
    Private Sub cargar_lista_interanual()


        actualizarFechasPorAño()


        Dim pareja As DictionaryEntry = comboFechas.SelectedItem
        Dim año As Integer = pareja.Key
        crear_columnas_interanual(año)
        Dim vista As New DataView(CuentaContable.saldos_interanuales(año, False, cbbEscenario.SelectedItem.ToString))
        With Me.dgvLista
            .DataSource = vista
            .ClearSelection()
        End With
    End Sub
    Private Sub cargar_lista_balance_general_interanual()


        actualizarFechasPorAño()


        Dim pareja As DictionaryEntry = comboFechas.SelectedItem
        Dim año As Integer = pareja.Key
        crear_columnas_interanual(año)
        Dim vista As New DataView(CuentaContable.balance_general_interanual(año, False, cbbEscenario.SelectedItem.ToString))
        With Me.dgvLista
            .DataSource = vista
            .ClearSelection()
        End With
    End Sub

    Private Sub cargar_lista_estado_resultados_interanual()


        actualizarFechasPorAño()


        Dim pareja As DictionaryEntry = comboFechas.SelectedItem
        Dim año As Integer = pareja.Key
        ' Only the income-statement variant of the across-years views adds a total column.
        crear_columnas_interanual(año, columnaTotal:=True)
        Dim vista As New DataView(CuentaContable.estado_resultados_interanual(año, False, cbbEscenario.SelectedItem.ToString))
        With Me.dgvLista
            .DataSource = vista
            .ClearSelection()
        End With
    End Sub
    ''' <summary>
    ''' Refills comboFechas with one entry per row of CuentaContable.periodos_con_movimiento, using
    ''' the first field as the year. The first entry is selected when any exist.
    ''' </summary>
    Private Sub combo_periodos_con_movimiento()
        'alimentar con años de la organización
        With comboFechas
            .Items.Clear()

            .ValueMember = "Key"
            .DisplayMember = "Value"

            For Each fila As DataRow In CuentaContable.periodos_con_movimiento.Rows
                ' The year is stored both as the Integer key read by the loaders and as the text
                ' shown to the user.
                comboFechas.Items.Add(New DictionaryEntry(CInt(fila(0)), CStr(fila(0))))
            Next

            ' With no rows the combo stays unselected. actualizarFechasPorAño then falls back to
            ' the current year.
            If comboFechas.Items.Count > 0 Then .SelectedIndex = 0
        End With

    End Sub

    ''' <summary>
    ''' Applies the search box to the bound DataView as a RowFilter on code or name. It runs after
    ''' every reload because a fresh DataView starts unfiltered.
    ''' </summary>
    Private Sub filtrar()
        Dim vista As DataView = Me.dgvLista.DataSource
        Dim filtro As String = ""
        ' An empty search clears RowFilter, so all rows show again.
        If Not String.IsNullOrEmpty(txtBuscar.Text) Then
            ' Single quotes are doubled and the characters [, ], * and % are wrapped in brackets.
            ' That way DataView LIKE treats them as literal text inside the quoted pattern.
            Dim texto As String = Regex.Replace(txtBuscar.Text.Replace("'", "''"), "[\[\]\*%]", "[$0]")
            filtro = "codigo like '*" + texto + "*' OR nombre Like '*" + texto + "*'"
        End If
        ' Setting RowFilter filters the view in place; the grid updates without rebinding.
        vista.RowFilter = filtro

    End Sub

    ''' <summary>
    ''' Opens the ledger-history window for the selected account, or shows the one already open for
    ''' that account id.
    ''' </summary>
    Private Sub ver_historial()
        If Me.dgvLista.SelectedRows.Count = 0 Then Return
        ' Rows with an empty code are skipped and open no history.
        If String.IsNullOrEmpty(Me.dgvLista.SelectedRows(0).Cells("codigo").Value.ToString) Then Return

        Dim id_cuenta As Integer = dgvLista.SelectedRows(0).Cells("id").Value
        Dim cuenta As New DORSANIA.CuentaContable(id_cuenta)

        ' hijos_mayor is asked for a window already registered under this account id.
        Dim f_historial As HistorialCuentaContable = hijos_mayor.referencia(id_cuenta)
        ' When se_puede_abrir returns False, a new history window is built at Sesion.rango_al and
        ' registered. It then gets the same escenario selection as this form.
        If Not Utilidades.se_puede_abrir(f_historial) Then
            f_historial = New HistorialCuentaContable(cuenta, DORSANIA.Sesion.rango_al)
            hijos_mayor.registrar(f_historial)
            f_historial.cbbEscenario.SelectedItem = cbbEscenario.SelectedItem
        End If
        f_historial.Show()
        f_historial.Focus()
    End Sub

    Private Sub txtBuscar_TextChanged(sender As Object, e As EventArgs) Handles txtBuscar.TextChanged
        If inicializado Then filtrar()

    End Sub

    Private Sub dgvLista_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvLista.CellDoubleClick
        Dim indice As Integer = e.RowIndex
    End Sub

    ''' <summary>
    ''' Shift+Enter on the grid opens the selected account's history.
    ''' </summary>
    Private Sub dgvLista_KeyDown(sender As Object, e As KeyEventArgs) Handles dgvLista.KeyDown
        If Me.dgvLista.SelectedRows.Count = 0 Then Return

        If e.Shift And e.KeyCode = Keys.Enter Then
            ' Suppressing the key stops the grid from also handling Enter as a move to the next
            ' row.
            e.SuppressKeyPress = True
            ver_historial()
        End If
    End Sub

    Private Sub VerMayorToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VerMayorToolStripMenuItem.Click
        ver_historial()
    End Sub


    ''' <summary>
    ''' Reuses the open Nomenclatura window when se_puede_abrir allows it; otherwise a new one is
    ''' created. Its Actualizado event is wired through the WithEvents field.
    ''' </summary>
    Private Sub NomenclaturaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NomenclaturaToolStripMenuItem.Click
        If Not Utilidades.se_puede_abrir(f_nomen) Then f_nomen = New Nomenclatura
        f_nomen.Show()
        f_nomen.Focus()
    End Sub

    ''' <summary>
    ''' A date change reloads only the single-date views (keys 0, 4 and 8). Other views hide dtFecha
    ''' and ignore this event.
    ''' </summary>
    Private Sub dtFecha_ValueChanged(sender As Object, e As EventArgs) Handles dtFecha.ValueChanged
        If Not inicializado Then Return

        actualizarFechasPorFechaAl()


        Dim pareja As DictionaryEntry = comboFiltro.SelectedItem
        Select Case CInt(pareja.Key)
            Case 0
                cargar_lista_mes()
                ' The search filter is applied again because the reload replaced the DataView.
                filtrar()
                actualizar_totales_mes()
            Case 4
                cargar_lista_mes_balance_general()
                filtrar()
                actualizar_totales_mes_balance_general()
            Case 8
                cargar_lista_mes_estado_resultados()
                filtrar()
                limpiar_totales_mes()

        End Select

    End Sub


    ''' <summary>
    ''' Closes the child windows this form opened through cerrar_si_se_puede. History windows
    ''' tracked by hijos_mayor are not handled here.
    ''' </summary>
    Private Sub CuentasContables_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        Utilidades.cerrar_si_se_puede(f_nomen)
        Utilidades.cerrar_si_se_puede(f_asociar)
        Utilidades.cerrar_si_se_puede(f_estado)
        Utilidades.cerrar_si_se_puede(f_reportes)
    End Sub

    ''' <summary>
    ''' Changing the escenario reloads the whole current view with actualizar_filtros. It then
    ''' stores the name used as the report parameter.
    ''' </summary>
    Private Sub cbbEscenario_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbEscenario.SelectedIndexChanged
        If Not inicializado Then
            Exit Sub
        End If
        ' Reloading before reading the selection means the grid queries use the combo text
        ' directly, placeholder included.
        actualizar_filtros()
        filtrar()
        escenarioSeleccionado = cbbEscenario.SelectedItem.ToString

        If escenarioSeleccionado = "< sin escenario >" Then
            escenarioSeleccionado = String.Empty
        End If
    End Sub

    Private Sub AsociacionesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AsociacionesToolStripMenuItem.Click
        If Not Utilidades.se_puede_abrir(f_asociar) Then f_asociar = New Asociaciones
        f_asociar.Show()
        f_asociar.Focus()
    End Sub

#Region "Reportes Contables"
    ''' <summary>
    ''' Opens the report-structure editor, reusing the open one when se_puede_abrir allows.
    ''' </summary>
    Private Sub EstructuraEstadoDeResultadosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EstructuraEstadoDeResultadosToolStripMenuItem.Click
        If Not Utilidades.se_puede_abrir(f_estado) Then f_estado = New EditarReporteContablePersonalizado(-1)
        f_estado.Show()
        f_estado.Focus()
    End Sub

    Private Sub PersonalizadosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PersonalizadosToolStripMenuItem.Click
        If Not Utilidades.se_puede_abrir(f_reportes) Then f_reportes = New ListaReportesContablesPersonalizados
        f_reportes.Show()
        f_reportes.Focus()
    End Sub
    ''' <summary>
    ''' Switching views rebuilds columns and data through actualizar_filtros, then applies the
    ''' current search text to the new DataView.
    ''' </summary>
    Private Sub comboFiltro_SelectedIndexChanged(sender As Object, e As EventArgs) Handles comboFiltro.SelectedIndexChanged
        If Not inicializado Then Exit Sub
        actualizar_filtros()
        filtrar()
    End Sub
    ''' <summary>
    ''' A year change reloads only the year-based views. The columns from actualizar_filtros stay,
    ''' except for the across-years loaders, which rebuild them for the new year.
    ''' </summary>
    Private Sub comboFechas_SelectedIndexChanged(sender As Object, e As EventArgs) Handles comboFechas.SelectedIndexChanged
        If inicializado Then
            Cursor = Cursors.WaitCursor
            ' The view key comes from comboFiltro; comboFechas only supplies the year each loader
            ' reads.
            Dim pareja As DictionaryEntry = comboFiltro.SelectedItem

            Select Case CInt(pareja.Key)
                Case 1 'saldos intermensuales
                    cargar_lista_intermensual()
                Case 2 'movimiento intermensual
                    cargar_lista_movimiento_intermensual()
                Case 3 'Saldos Interanuales
                    cargar_lista_interanual()
                Case 5 'balance general intermensual
                    cargar_lista_balance_general_intermensual()
                Case 6 'balance general trimestral
                    cargar_lista_balance_general_trimestral()
                Case 7 'balance general interanual
                    cargar_lista_balance_general_interanual()
                Case 9 'resultados intermensual
                    cargar_lista_estado_resultados_intermensual()
                Case 10 'resultados trimestral
                    cargar_lista_estado_resultados_trimestral()
                Case 11 'resultados interanual
                    cargar_lista_estado_resultados_interanual()
            End Select
            filtrar()
            Cursor = Cursors.Default
        End If
    End Sub

#End Region

#Region "Impresion"
    ''' <summary>
    ''' Prints the rows currently bound to the grid, including any search filter, through one of
    ''' five report components. It builds the "fechas" text that the GetReportParameter handlers
    ''' pass to the report.
    ''' </summary>
    Private Sub ImprimirToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ImprimirToolStripMenuItem.Click
        Dim datos As DataView = dgvLista.DataSource
        ' An empty view shows a warning and prints nothing.
        If datos.Count = 0 Then
            MessageBox.Show("No se encontraron datos.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        ' The grid's DataView is registered as the "Datos" source. exportar_excel reads the same
        ' entry later.
        ReportManager1.DataSources("Datos") = datos

        Dim pareja As DictionaryEntry = comboFiltro.SelectedItem
        ' The display text of the selected view starts the report title, for example "Balance
        ' general al " followed by the dtFecha date.
        Dim reporte As String = pareja.Value.ToString

        pareja = comboFiltro.SelectedItem

        Select Case CInt(pareja.Key)
            Case 0 'saldos al fecha actual
                parametro_reporte = reporte & " al " & dtFecha.Value.ToString("dd/MM/yyyy")
                aLaFecha.Prepare()
            ' The month-by-month views (keys 1, 2, 5 and 9) share the saldoIntermensual layout,
            ' titled with the year only.
            Case 1, 2, 5, 9
                'saldos o movimientos intermensuales
                pareja = comboFechas.SelectedItem
                parametro_reporte = reporte & " del " & pareja.Key.ToString
                saldoIntermensual.Prepare()
            Case 3, 7, 11 'saldos interanuales, balance interanual y resultados interanual
                pareja = comboFechas.SelectedItem
                Dim desde As Integer = pareja.Key
                ' For a chosen year N the title reads "del N-10 al N", matching the eleven year
                ' columns.
                parametro_reporte = reporte & " del " & (desde - 10).ToString & " al " & desde.ToString
                parametro_reporte_desde = desde
                saldoInteranual.Prepare()
            Case 4 'balance general 
                parametro_reporte = reporte & " al " & dtFecha.Value.ToString("dd/MM/yyyy")
                balanceFecha.Prepare()
            ' The quarterly views share saldoTrimestral, titled with the year.
            Case 6, 10
                pareja = comboFechas.SelectedItem
                parametro_reporte = reporte & " del " & pareja.Key.ToString
                saldoTrimestral.Prepare()
            ' The income statement at a date uses the balanceFecha layout, like the balance sheet.
            Case 8 'resultados
                parametro_reporte = reporte & " al " & dtFecha.Value.ToString("dd/MM/yyyy")
                balanceFecha.Prepare()
        End Select


    End Sub

    ''' <summary>
    ''' When a report finishes rendering, a preview window is opened with this form as its owner.
    ''' Its Export action is sent to exportar_excel. The other four RenderCompleted handlers do the
    ''' same for their own components.
    ''' </summary>
    Private Sub aLaFecha_RenderCompleted(sender As Object, e As EventArgs) Handles aLaFecha.RenderCompleted
        Try
            Dim dialog As New PreviewReport(aLaFecha)
            ' The handler is attached to the preview's "Export" action, so exporting goes through
            ' exportar_excel rather than the viewer's own export.
            AddHandler dialog.ReportViewer.Actions("Export").Executing, AddressOf exportar_excel
            dialog.Show(Me)
        Catch ex As InvalidOperationException

        End Try
    End Sub

    Private Sub balanceFecha_RenderCompleted(sender As Object, e As EventArgs) Handles balanceFecha.RenderCompleted
        Try
            Dim dialog As New PreviewReport(balanceFecha)
            AddHandler dialog.ReportViewer.Actions("Export").Executing, AddressOf exportar_excel
            dialog.Show(Me)
        Catch ex As InvalidOperationException

        End Try
    End Sub

    Private Sub saldoIntermensual_RenderCompleted(sender As Object, e As EventArgs) Handles saldoIntermensual.RenderCompleted
        Try
            Dim dialog As New PreviewReport(saldoIntermensual)
            AddHandler dialog.ReportViewer.Actions("Export").Executing, AddressOf exportar_excel
            dialog.Show(Me)
        Catch ex As InvalidOperationException

        End Try
    End Sub

    Private Sub saldoTrimestral_RenderCompleted(sender As Object, e As EventArgs) Handles saldoTrimestral.RenderCompleted
        Try
            Dim dialog As New PreviewReport(saldoTrimestral)
            AddHandler dialog.ReportViewer.Actions("Export").Executing, AddressOf exportar_excel
            dialog.Show(Me)
        Catch ex As InvalidOperationException

        End Try
    End Sub

    Private Sub saldoInteranual_RenderCompleted(sender As Object, e As EventArgs) Handles saldoInteranual.RenderCompleted
        Try
            Dim dialog As New PreviewReport(saldoInteranual)
            AddHandler dialog.ReportViewer.Actions("Export").Executing, AddressOf exportar_excel
            dialog.Show(Me)
        Catch ex As InvalidOperationException

        End Try
    End Sub


    ''' <summary>
    ''' Supplies the title text and the escenario to the four date, monthly and quarterly reports.
    ''' Both values come from fields set before Prepare was called.
    ''' </summary>
    Private Sub saldoIntermensual_GetReportParameter(sender As Object, e As PerpetuumSoft.Reporting.Components.GetReportParameterEventArgs) Handles aLaFecha.GetReportParameter, saldoIntermensual.GetReportParameter, balanceFecha.GetReportParameter, saldoTrimestral.GetReportParameter
        e.Parameters.Item("fechas").Value = parametro_reporte
        e.Parameters("escenario").Value = escenarioSeleccionado
    End Sub

    ''' <summary>
    ''' The across-years report also receives "desde", the newest year, besides the title and the
    ''' escenario.
    ''' </summary>
    Private Sub saldoInteranual_GetReportParameter(sender As Object, e As PerpetuumSoft.Reporting.Components.GetReportParameterEventArgs) Handles saldoInteranual.GetReportParameter
        e.Parameters.Item("fechas").Value = parametro_reporte
        e.Parameters.Item("desde").Value = parametro_reporte_desde
        e.Parameters("escenario").Value = escenarioSeleccionado
    End Sub

#End Region
    ''' <summary>
    ''' After the Nomenclatura window reports a change, the current view is reloaded so new or
    ''' edited accounts appear.
    ''' </summary>
    Private Sub actualizar_cat() Handles f_nomen.Actualizado
        actualizar_filtros()
    End Sub

    ''' <summary>
    ''' Replaces the preview's export with Sesion.exportar_reporte on the same "Datos" DataView that
    ''' was printed, under the title "Saldos Contables".
    ''' </summary>
    Private Sub exportar_excel(sender As Object, e As PerpetuumSoft.Reporting.Windows.Forms.ExecutingEventArgs)
        ' Marking the action handled stops the report viewer from running its own export as well.
        e.Handled = True
        Sesion.exportar_reporte(ReportManager1.DataSources("Datos"), "Saldos Contables")
    End Sub

End Class
End Namespace
