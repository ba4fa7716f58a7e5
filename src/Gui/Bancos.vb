' Lists either bank accounts or bank funds (open or closed) in one grid, with a balance view, a
' month-by-month view and a year-by-year flow view, text and currency filters, per-currency totals
' in the status strip, deletion, report printing and upload or download of per-account print
' formats. Three combos drive the form: comboTipo picks accounts or funds, comboVista picks the
' view and comboMoneda picks the currency. Each change rebuilds the grid columns with a
' crear_columnas_* method, reloads the data with cargar_lista and then reapplies filtrar, which
' also refreshes the status strip. Row identity comes from the hidden id column at index 0, and
' report parameters read other cells by column name, so the column names are shared between the
' column builders and the handlers. Reports follow one sequence: a dialog supplies the dates, the
' table goes into ReportManager1's "Datos" source, a slot is prepared, and its RenderCompleted
' handler opens a preview whose Export runs exportar_excel.
Imports DORSANIA.Dal
Imports DORSANIA.Dal.Pg
Imports System.IO

Namespace Gui
Public Class Bancos

    ''' <summary>
    ''' A single bank list window shared by the form; it is reopened only when se_puede_abrir
    ''' rejects the previous instance, and it is closed together with this form.
    ''' </summary>
    Private WithEvents f_bancos As ListaBancos
    ''' <summary>
    ''' Stays False until the constructor finishes. Until then the combo, text-box and status-strip
    ''' code that runs while combos are filled and bound returns early.
    ''' </summary>
    Dim inicializado As Boolean

    ''' <summary>
    ''' Recreated for each range report. Because the field is WithEvents, assigning a new dialog
    ''' hooks its Seleccion event to obtener_rango_reporte, and that handler is the only place
    ''' del_reporte and al_reporte are set.
    ''' </summary>
    Private WithEvents f_rango As SeleccionarRango
    ''' <summary>
    ''' Date dialog for the two project reports; only its dialog result is checked here.
    ''' </summary>
    Private WithEvents f_al As SeleccionarFecha
    ''' <summary>
    ''' Range bounds shared by the movement reports and the associated-documents report; their
    ''' GetReportParameter handlers print them as dd/MM/yyyy text.
    ''' </summary>
    Private del_reporte As Date
    Private al_reporte As Date

    ''' <summary>
    ''' Each Hijos tracker keeps one open window per id through referencia and registrar and raises
    ''' Actualizar, which actualizar_hijo handles. Conciliation windows and fund editors are tracked
    ''' apart from account editors.
    ''' </summary>
    Private WithEvents hijos_conciliaciones As Hijos
    Private WithEvents hijos_fondos As Hijos
    Private WithEvents f_categorias As CategoriasTransacciones

    ''' <summary>
    ''' Order matters here: the combos must hold an index before cambiarTipo and cargar_lista read
    ''' them, and inicializado must still be False so the index changes made while filling them
    ''' reload nothing.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me.InitializeComponent()

        Me.Size = New System.Drawing.Size(1080, 660)
        Me.hijos_conciliaciones = New Hijos(Me)
        Me.hijos_fondos = New Hijos(Me)

        Me.cargarCbbs()
        Me.cambiarTipo(Me.verCuentas)

        Me.crear_columnas_cuentas()
        Me.cargar_años()
        Me.cargar_lista()
        ' The year combo is only used by the flow views, and the form opens in the balance view.
        Me.comboFechas.Enabled = False

        Me.Icon = My.Resources.compras
        ' From here on, combo and text changes reload and filter the list. The status strip stays
        ' empty until the first filtrar call after this point, because actualizar_status_strip
        ' ignores calls made during construction.
        Me.inicializado = True
    End Sub

    ''' <summary>
    ''' Index 0 of comboTipo is accounts; indices 1 and 2 are open and closed funds (see
    ''' cargarCbbs). Any other value, including -1, means fund mode.
    ''' </summary>
    Private ReadOnly Property verCuentas As Boolean
        Get
            Return Me.comboTipo.SelectedIndex = 0
        End Get
    End Property

    ''' <summary>
    ''' comboVista indices: 0 is balances, 1 is the monthly flow and 2 is the yearly flow. With no
    ''' selection all three view properties are False.
    ''' </summary>
    Private ReadOnly Property verSaldos As Boolean
        Get
            Return Me.comboVista.SelectedIndex = 0
        End Get
    End Property

    Private ReadOnly Property verSaldosIntermensuales As Boolean
        Get
            Return Me.comboVista.SelectedIndex = 1
        End Get
    End Property

    Private ReadOnly Property verSaldosInteranuales As Boolean
        Get
            Return Me.comboVista.SelectedIndex = 2
        End Get
    End Property
    ''' <summary>
    ''' comboMoneda indices: 0 is all currencies, 1 is quetzales and 2 is dollars. filtrar maps 1
    ''' and 2 to the abbreviations held by Sesion.
    ''' </summary>
    Private ReadOnly Property verAmbasMonedas As Boolean
        Get
            Return Me.comboMoneda.SelectedIndex = 0
        End Get
    End Property
    Private ReadOnly Property verQuetzales As Boolean
        Get
            Return Me.comboMoneda.SelectedIndex = 1
        End Get
    End Property
    Private ReadOnly Property verDolares As Boolean
        Get
            Return Me.comboMoneda.SelectedIndex = 2
        End Get
    End Property

    ''' <summary>
    ''' Switches titles, menus and the two format groups between account and fund mode; it neither
    ''' reloads data nor rebuilds columns. In fund mode it leaves the history and conciliation items
    ''' untouched, and comboVista_SelectedIndexChanged disables them.
    ''' </summary>
    Private Sub cambiarTipo(cuentas As Boolean)
        Me.dgvLista.CurrentCell = Nothing
        If cuentas Then
            Me.Text = "Cuentas Bancarias"
            Me.grFormatos.Enabled = True
            Me.grFormatos2.Enabled = True
            Me.VerHistorialToolStripMenuItem.Enabled = Me.verSaldos
            Me.ConciliarToolStripMenuItem.Enabled = Me.verSaldos
            Me.CuentasToolStripMenuItem.Visible = True
            Me.FondosToolStripMenuItem.Visible = False
            Me.ChequesToolStripMenuItem.Enabled = True
            Me.DocumentosAsociadosToolStripMenuItem.Enabled = True
        Else
            Me.Text = "Fondos de Bancos"
            Me.grFormatos.Enabled = False
            Me.grFormatos2.Enabled = False
            Me.CuentasToolStripMenuItem.Visible = False
            Me.FondosToolStripMenuItem.Visible = True
            Me.ChequesToolStripMenuItem.Enabled = False
            Me.DocumentosAsociadosToolStripMenuItem.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Binds the year combo to CuentaBancaria.añosListas. The "periodo" field is both the displayed
    ''' text and the SelectedValue, which cargar_lista and comboFechas_SelectedIndexChanged pass on
    ''' as the year. Assigning DataSource can itself raise the combo's SelectedIndexChanged.
    ''' </summary>
    Private Sub cargar_años()
        With Me.comboFechas
            .DataSource = CuentaBancaria.añosListas()
            .AutoCompleteSource = AutoCompleteSource.ListItems
            .DisplayMember = "periodo"
            .ValueMember = "periodo"
        End With
    End Sub

    ''' <summary>
    ''' Balance-view columns for accounts, bound by DataPropertyName. Report parameters read the
    ''' names "numero", "nombre" and "moneda". actualizarBotones and the format buttons read and
    ''' write the two tiene_formato_* check boxes, and the status totals sum the saldo and
    ''' saldo_banco fields.
    ''' </summary>
    Private Sub crear_columnas_cuentas()
        With Me.dgvLista
            Dim cols = .Columns
            cols.Clear()

            ' Without this, the grid would add a column for every field of the bound table next to
            ' the ones built here.
            .AutoGenerateColumns = False
            ' id, tipo, cuenta, moneda, saldo, disponible
            cols.AddRange(New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn,
                New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn,
                New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn,
                New DataGridViewCheckBoxColumn, New DataGridViewCheckBoxColumn)

            ' Column 0 must stay the hidden id, because editar, the delete methods and
            ' actualizar_hijo read Cells(0) as the record id.
            .Columns(0).DataPropertyName = "id" : .Columns(0).Visible = False : .Columns(0).Name = "id"
            .Columns(1).HeaderText = "Orden" : .Columns(1).DataPropertyName = "orden"
            .Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter : .Columns(1).Width = 50
            .Columns(2).HeaderText = "Banco" : .Columns(2).DataPropertyName = "abreviatura" : .Columns(2).Width = 50
            .Columns(3).HeaderText = "Número" : .Columns(3).DataPropertyName = "numero" : .Columns(3).Name = "numero"
            .Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill : .Columns(3).FillWeight = 30
            .Columns(4).HeaderText = "Nombre" : .Columns(4).DataPropertyName = "nombre" : .Columns(4).Name = "nombre"
            .Columns(4).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill : .Columns(4).FillWeight = 70
            .Columns(5).HeaderText = "Moneda" : .Columns(5).DataPropertyName = "moneda" : .Columns(5).Name = "moneda"
            .Columns(5).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter : .Columns(5).Width = 50
            .Columns(6).HeaderText = "Saldo Real" : .Columns(6).DataPropertyName = "saldo" : .Columns(6).Name = "saldo"
            .Columns(6).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            ' This is a three-part format for positive, negative and zero values: 1234.5 shows
            ' 1,234.50, -1234.5 shows (1,234.50) and 0 shows 0.00.
            .Columns(6).DefaultCellStyle.Format = "#,##0.00;(#,##0.00);0.00" : .Columns(6).Width = 100
            .Columns(7).HeaderText = "Saldo Banco" : .Columns(7).DataPropertyName = "saldo_banco" : .Columns(7).Name = "saldo_banco"
            .Columns(7).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(7).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(7).DefaultCellStyle.Format = "#,##0.00;(#,##0.00);0.00" : .Columns(7).Width = 100
            .Columns(8).DataPropertyName = "banco" : .Columns(8).Visible = False
            .Columns(9).DataPropertyName = "tiene_formato_cheques" : .Columns(9).HeaderText = "Formato Cheques" : .Columns(9).Name = "tiene_formato_cheques"
            .Columns(9).Width = 60
            .Columns(10).DataPropertyName = "tiene_formato_otros" : .Columns(10).HeaderText = "Formato Otros" : .Columns(10).Name = "tiene_formato_otros"
            .Columns(10).Width = 60

        End With
    End Sub
    ''' <summary>
    ''' Fund columns. The fund report parameters read "codigo", "nombre", "contacto" and "moneda" by
    ''' name, and filtrar searches the same fields. There are no tiene_formato_* columns here, and
    ''' actualizarBotones never reads them in fund mode.
    ''' </summary>
    Private Sub crear_columnas_fondos()
        With Me.dgvLista
            Dim cols = .Columns
            cols.Clear()

            .AutoGenerateColumns = False
            ' id, codigo, nombre, contacto, moneda, ingresos, egresos, saldo
            cols.AddRange(New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn,
                New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn,
                New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn)

            .Columns(0).DataPropertyName = "id" : .Columns(0).Visible = False : .Columns(0).Name = "id"
            .Columns(1).HeaderText = "Código" : .Columns(1).DataPropertyName = "codigo" : .Columns(1).Name = "codigo"
            .Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill : .Columns(1).FillWeight = 20
            .Columns(2).HeaderText = "Nombre" : .Columns(2).DataPropertyName = "nombre" : .Columns(2).Name = "nombre"
            .Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill : .Columns(2).FillWeight = 40
            .Columns(3).HeaderText = "Contacto" : .Columns(3).DataPropertyName = "contacto" : .Columns(3).Name = "contacto"
            .Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill : .Columns(3).FillWeight = 40
            .Columns(4).HeaderText = "Moneda" : .Columns(4).DataPropertyName = "moneda" : .Columns(4).Name = "moneda"
            .Columns(4).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter : .Columns(4).Width = 50
            .Columns(5).HeaderText = "Ingresos" : .Columns(5).DataPropertyName = "ingresos" : .Columns(5).Name = "ingresos"
            .Columns(5).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(5).DefaultCellStyle.Format = "#,##0.00;(#,##0.00);0.00" : .Columns(5).Width = 100
            .Columns(6).HeaderText = "Egresos" : .Columns(6).DataPropertyName = "egresos" : .Columns(6).Name = "egresos"
            .Columns(6).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(6).DefaultCellStyle.Format = "#,##0.00;(#,##0.00);0.00" : .Columns(6).Width = 100
            .Columns(7).HeaderText = "Saldo" : .Columns(7).DataPropertyName = "saldo" : .Columns(7).Name = "saldo"
            .Columns(7).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(7).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(7).DefaultCellStyle.Format = "#,##0.00;(#,##0.00);0.00" : .Columns(7).Width = 100
        End With
    End Sub
    ''' <summary>
    ''' Monthly flow view. It has five fixed columns (id, tipo, nombre, moneda, total) followed by
    ''' one column per month, bound to saldo1 through saldo12, where the suffix is the month number.
    ''' calcular_totales uses tipo to decide whether each row's total is added or subtracted.
    ''' </summary>
    Private Sub crear_columnas_intermensual()
        With Me.dgvLista
            Dim cols = .Columns
            cols.Clear()

            .AutoGenerateColumns = False
            cols.AddRange(New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn,
                New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn)

            .Columns(0).DataPropertyName = "id" : .Columns(0).Visible = False : .Columns(0).Name = "id"
            .Columns(1).HeaderText = "Tipo" : .Columns(1).DataPropertyName = "tipo" : .Columns(1).Name = "tipo"
            .Columns(1).Width = 80
            .Columns(2).HeaderText = "Nombre" : .Columns(2).DataPropertyName = "nombre" : .Columns(2).Name = "nombre"
            .Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .Columns(3).HeaderText = "Moneda" : .Columns(3).DataPropertyName = "moneda" : .Columns(3).Name = "moneda"
            .Columns(3).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(3).Width = 50
            .Columns(4).HeaderText = "Total" : .Columns(4).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(4).DataPropertyName = "total" : .Columns(4).Name = "total"
            .Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(4).DefaultCellStyle.Format = "#,##0.00;(#,##0.00);0.00" : .Columns(4).Width = 80

            Dim meses As New Dictionary(Of Integer, String) From {
                {1, "Enero"}, {2, "Febrero"}, {3, "Marzo"}, {4, "Abril"}, {5, "Mayo"}, {6, "Junio"}, {7, "Julio"},
                {8, "Agosto"}, {9, "Septiembre"}, {10, "Octubre"}, {11, "Noviembre"}, {12, "Diciembre"}}
            ' i starts at the current column count, which is 5, so each month column is addressed
            ' right after it is added.
            Dim i As Integer = Me.dgvLista.ColumnCount
            For Each mes In meses
                Me.dgvLista.Columns.Add(New DataGridViewTextBoxColumn)
                .Columns(i).HeaderText = mes.Value
                .Columns(i).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns(i).DataPropertyName = "saldo" & mes.Key
                .Columns(i).Name = "saldo" & mes.Key
                .Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns(i).DefaultCellStyle.Format = "#,##0.00;(#,##0.00);0.00" : .Columns(i).Width = 80
                i += 1
            Next
        End With
    End Sub
    ''' <summary>
    ''' Yearly flow view. It has the same fixed columns plus eleven year columns bound to saldo1
    ''' through saldo11, with headers counting down from inicial. With inicial = Y, saldo1 is headed
    ''' Y, saldo2 is headed Y-1 and saldo11 is headed Y-10. comboFechas_SelectedIndexChanged
    ''' rebuilds these columns so the headers follow the chosen year.
    ''' </summary>
    Private Sub crear_columnas_interanual(inicial As Object)
        With Me.dgvLista
            .AutoGenerateColumns = False
            .Columns.Clear()

            .Columns.AddRange(New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn,
                New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn)
            .Columns(0).DataPropertyName = "id" : .Columns(0).Visible = False : .Columns(0).Name = "id"
            .Columns(1).HeaderText = "Tipo" : .Columns(1).DataPropertyName = "tipo" : .Columns(1).Name = "tipo"
            .Columns(1).Width = 80
            .Columns(2).HeaderText = "Nombre" : .Columns(2).DataPropertyName = "nombre" : .Columns(2).Name = "nombre"
            .Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .Columns(3).HeaderText = "Moneda" : .Columns(3).DataPropertyName = "moneda" : .Columns(3).Name = "moneda"
            .Columns(3).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter : .Columns(3).Width = 50
            .Columns(4).HeaderText = "Total" : .Columns(4).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(4).DataPropertyName = "total" : .Columns(4).Name = "total"
            .Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(4).DefaultCellStyle.Format = "#,##0.00;(#,##0.00);0.00" : .Columns(4).Width = 80

            ' l indexes the grid column being added, i is the offset subtracted from the year and
            ' j is the suffix of the bound field. The loop runs for i = 0 to 10.
            Dim l As Integer = Me.dgvLista.ColumnCount
            Dim i As Integer = 0
            Dim j As Integer = 1
            While i < 11
                Me.dgvLista.Columns.Add(New DataGridViewTextBoxColumn)
                .Columns(l).HeaderText = (nz_integer(inicial) - i).ToString
                .Columns(l).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns(l).DataPropertyName = "saldo" & j
                .Columns(l).Name = "saldo" & j
                .Columns(l).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns(l).DefaultCellStyle.Format = "#,##0.00;(#,##0.00);0.00" : .Columns(l).Width = 80
                l += 1
                i += 1
                j += 1
            End While
        End With
    End Sub
    ''' <summary>
    ''' Replaces the grid's data with a fresh, unfiltered DataView. In account mode it loads today's
    ''' balances or the flow for the year in comboFechas. In fund mode it ignores the view and asks
    ''' FondoBanco.lista for open funds when comboTipo is 1 and closed funds otherwise. The new view
    ''' carries no RowFilter, so callers run filtrar afterwards to restore the search and currency
    ''' filters.
    ''' </summary>
    Private Sub cargar_lista()
        Dim dt As DataView = Nothing
        If Me.verCuentas Then
            If Me.verSaldos Then
                dt = New DataView(CuentaBancaria.lista(Date.Now))
            End If
            If Me.verSaldosIntermensuales Then
                dt = New DataView(CuentaBancaria.listaIntermensual(nz_integer(Me.comboFechas.SelectedValue)))
            End If
            If Me.verSaldosInteranuales Then
                dt = New DataView(CuentaBancaria.listaInteranual(nz_integer(Me.comboFechas.SelectedValue)))
            End If
        Else
            dt = New DataView(FondoBanco.lista(Date.Now, Me.comboTipo.SelectedIndex = 1))
        End If

        With Me.dgvLista
            .DataSource = dt
            .ClearSelection()
            If Me.dgvLista.Rows.Count > 1 Then .Rows(0).Selected = True
        End With
    End Sub
    ''' <summary>
    ''' The order of the items defines the indices tested by the ver* properties and by
    ''' cargar_lista, so inserting or reordering items changes behaviour.
    ''' </summary>
    Private Sub cargarCbbs()
        With Me.comboTipo
            .Items.Add("Cuentas Bancarias")
            .Items.Add("Fondos abiertos")
            .Items.Add("Fondos cerrados")
            .SelectedIndex = 0
        End With

        With Me.comboVista
            .Items.Add("Saldos")
            .Items.Add("Flujo intermensual")
            .Items.Add("Flujo interanual")
            .SelectedIndex = 0
        End With

        With Me.comboMoneda
            .Items.Add("Todo")
            .Items.Add("Quetzales")
            .Items.Add("Dólares")
            .SelectedIndex = 0
        End With
    End Sub
    ''' <summary>
    ''' Builds the DataView RowFilter from the search text and the currency combo. It then refreshes
    ''' the status strip, because counts and totals are taken from the filtered view.
    ''' </summary>
    Private Sub filtrar()
        Dim dv As DataView = Me.dgvLista.DataSource

        Dim filtro_general As String = ""
        If Not String.IsNullOrEmpty(Me.txtBuscar.Text) Then
            ' Escapes the text for DataView expression syntax. A quote is doubled so it stays
            ' inside the string literal, and [, * and % are wrapped in brackets so LIKE matches
            ' them literally; typing 5% gives the pattern '*5[%]*'.
            Dim texto As String = Me.txtBuscar.Text.Replace("'", "''").Replace("[", "[[]").Replace("*", "[*]").Replace("%", "[%]")
            If Me.verCuentas Then
                filtro_general = String.Format("numero like '*{0}*' OR nombre Like '*{0}*' ", texto)
                ' The flow grids show no account number, so in those views only nombre is
                ' searched.
                If Me.verSaldosInteranuales Or Me.verSaldosIntermensuales Then
                    filtro_general = String.Format("nombre Like '*{0}*' ", texto)
                End If
            Else
                ' Funds are matched on code, contact or name.
                filtro_general = String.Format("codigo like '*{0}*' OR contacto Like '*{0}*' OR nombre Like '*{0}*' ", texto)
            End If
        End If

        ' The currency test compares the moneda field with the abbreviation of Sesion's quetzal or
        ' dollar currency. When a text clause exists, it is wrapped in parentheses before AND is
        ' added, so its ORs don't bind to the currency test.
        Dim filtro_moneda As String = ""
        If Not Me.verAmbasMonedas Then
            If Me.verQuetzales Then filtro_moneda = Sesion.quetzales.abreviatura
            If Me.verDolares Then filtro_moneda = Sesion.dolares.abreviatura
            If String.IsNullOrEmpty(filtro_general) Then
                filtro_general = String.Format("moneda='{1}'", filtro_general, filtro_moneda)
            Else
                filtro_general = String.Format("({0}) AND moneda='{1}'", filtro_general, filtro_moneda)
            End If
        End If
        ' An empty string removes any filter, so with no search text and all currencies selected
        ' every loaded row is shown.
        dv.RowFilter = filtro_general
        Me.actualizar_status_strip()
    End Sub
    ''' <summary>
    ''' Rebuilds the status strip from the visible rows. The account balance view shows the row
    ''' count plus real and bank totals, the flow views show only the signed total, and fund mode
    ''' shows the count plus the balance total.
    ''' </summary>
    Private Sub actualizar_status_strip()
        If Me.inicializado Then
            Me.StatusStrip1.Items.Clear()

            Dim dv As DataView = Me.dgvLista.DataSource
            If Me.verCuentas Then
                If Me.verSaldos Then
                    Me.StatusStrip1.Items.Add("Cuentas en la lista: " & dv.Count.ToString("###,###,##0;-###,###,##0"))
                    Me.calcular_totales("saldo", "Real", dv)
                    Me.calcular_totales("saldo_banco", "Banco", dv)
                Else
                    Me.calcular_totales("total", "Total", dv)
                End If
            Else
                Me.StatusStrip1.Items.Add("Fondos en la lista: " & dv.Count.ToString("###,###,##0;-###,###,##0"))
                Me.calcular_totales("saldo", "Saldo", dv)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Adds a "Total &lt;label&gt;:" item, then one item per currency found in the view, each
    ''' holding the sum of nombre_columna for that currency. An empty view leaves only the label,
    ''' with no amounts.
    ''' </summary>
    Private Sub calcular_totales(nombre_columna As String, label As String, ByRef dv As DataView)
        Me.StatusStrip1.Items.Add("Total " & label & ": ")
        Dim totales As Dictionary(Of String, Decimal)
        If Not dv.Count = 0 Then
            totales = New Dictionary(Of String, Decimal)

            For Each row As DataRowView In dv
                Dim moneda As String = row("moneda")
                Dim total As Decimal = row(nombre_columna)
                Dim tipo As String = Transaccion.CategoriaTipo.Ingresos
                ' Only the account flow views use the row's tipo: Ingresos rows add and Egresos
                ' rows subtract. In every other view each row counts as Ingresos. For example, an
                ' Ingresos row of 500 and an Egresos row of 200 in one currency give 300.00, and a
                ' lone Egresos row of 200 shows (200.00). A row whose tipo matches neither value
                ' contributes nothing.
                If Me.verCuentas And Not Me.verSaldos Then
                    tipo = row("tipo")
                End If
                If Not totales.ContainsKey(moneda) Then
                    If tipo = Transaccion.CategoriaTipo.Ingresos Then _
                        totales(moneda) = total

                    If tipo = Transaccion.CategoriaTipo.Egresos Then _
                        totales(moneda) = -total
                Else
                    If tipo = Transaccion.CategoriaTipo.Ingresos Then _
                        totales(moneda) += total
                    If tipo = Transaccion.CategoriaTipo.Egresos Then _
                        totales(moneda) -= total

                End If
            Next

            For Each moneda In totales.Keys
                Me.StatusStrip1.Items.Add(moneda & " " & totales(moneda).ToString("#,##0.00;(#,##0.00);0.00"))
            Next
        End If
    End Sub
    ''' <summary>
    ''' Opens the editor for the first selected row. It reuses the window already registered under
    ''' that id while se_puede_abrir accepts it, so one id never gets two editors. Accounts and
    ''' funds use separate trackers, so equal ids in the two modes don't collide.
    ''' </summary>
    Private Sub editar()
        If Me.dgvLista.SelectedRows.Count <> 0 Then
            Dim id As Integer = Me.dgvLista.SelectedRows(0).Cells(0).Value
            If Me.verCuentas Then
                Dim f As EditarCuentaBancaria = Me.hijos.referencia(id)
                If Not se_puede_abrir(f) Then
                    f = New EditarCuentaBancaria(id)
                    Me.hijos.registrar(f)
                End If
                f.Show() : f.Focus()
            Else
                Dim f As EditarFondoBanco = Me.hijos_fondos.referencia(id)
                If Not se_puede_abrir(f) Then
                    f = New EditarFondoBanco(id)
                    Me.hijos_fondos.registrar(f)
                End If
                f.Show() : f.Focus()
            End If
        End If
    End Sub
    ''' <summary>
    ''' The account is loaded before the prompt so the prompt can show its full name. After a
    ''' successful delete the list is reloaded and refiltered, and any editor still open for that id
    ''' is closed. Any exception is reported in a warning box.
    ''' </summary>
    Private Sub eliminarCuenta()
        Dim bc As New CuentaBancaria(Me.dgvLista.SelectedRows(0).Cells(0).Value)
        If DialogResult.Yes = MessageBox.Show(String.Format("Desea eliminar la cuenta: " & vbNewLine &
            "{0}?", bc.nombre_completo),
            Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then
            Try
                bc.delete()
                Me.cargar_lista()
                Me.filtrar()
                Dim f As EditarCuentaBancaria = Me.hijos.referencia(bc.id)
                If Not IsNothing(f) Then f.Close()
            Catch ex As Exception
                MessageBox.Show("No se pudo eliminar la cuenta: " & vbNewLine &
                                bc.nombre_completo & vbNewLine & ex.Message,
                                Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Any answer other than No proceeds. Rows are deleted one at a time, and only Dal.Exception is
    ''' caught; for each failure the user chooses whether to continue. The reload waits until the
    ''' loop ends or the user stops, so the SelectedRows collection being walked isn't replaced by
    ''' cargar_lista partway through.
    ''' </summary>
    Private Sub eliminarVariasCuentas()
        If Not DialogResult.No = MessageBox.Show("Desea eliminar las cuentas seleccionadas?",
            Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then
            For Each row As DataGridViewRow In Me.dgvLista.SelectedRows
                Dim id As Integer = row.Cells(0).Value
                Dim bc As New CuentaBancaria(id)
                Try
                    bc.delete()
                    Dim f As EditarCuentaBancaria = Me.hijos.referencia(bc.id)
                    If Not IsNothing(f) Then f.Close()
                Catch ex As Dal.Exception
                    If DialogResult.No = MessageBox.Show("No se puede eliminar la cuenta " & vbNewLine &
                        bc.nombre_completo & vbNewLine & ex.Message & vbNewLine &
                        "¿Desea continuar eliminando el resto de la selección?",
                        Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) Then
                        Me.cargar_lista()
                        Me.filtrar()
                        Return
                    End If
                End Try
            Next
            Me.cargar_lista()
            Me.filtrar()
        End If
    End Sub

    ''' <summary>
    ''' Same flow as eliminarCuenta, but for a fund and its editor in hijos_fondos.
    ''' </summary>
    Private Sub eliminarFondo()
        Dim fb As New FondoBanco(Me.dgvLista.SelectedRows(0).Cells(0).Value)
        If DialogResult.Yes = MessageBox.Show(String.Format("Desea eliminar el fondo: " & vbNewLine & "{0}?", fb.nombre_completo),
            Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then
            Try
                fb.delete()
                Me.cargar_lista()
                Me.filtrar()
                Dim f As EditarFondoBanco = Me.hijos_fondos.referencia(fb.id)
                If Not IsNothing(f) Then f.Close()
            Catch ex As Exception
                MessageBox.Show("No se pudo eliminar el fondo: " & vbNewLine &
                                fb.nombre_completo & vbNewLine & ex.Message,
                                Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Same flow as eliminarVariasCuentas, but for funds. Only Dal.Exception is caught per row, and
    ''' the reload waits until the loop ends.
    ''' </summary>
    Private Sub eliminarVariosFondos()
        If Not DialogResult.No = MessageBox.Show("Desea eliminar los fondos seleccionados?",
            Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then
            For Each row As DataGridViewRow In Me.dgvLista.SelectedRows
                Dim id As Integer = row.Cells(0).Value
                Dim fb As New FondoBanco(id)
                Try
                    fb.delete()
                    Dim f As EditarFondoBanco = Me.hijos_fondos.referencia(fb.id)
                    If Not IsNothing(f) Then f.Close()
                Catch ex As Dal.Exception
                    If DialogResult.No = MessageBox.Show("No se puede eliminar el fondo " & vbNewLine &
                        fb.nombre_completo & vbNewLine & ex.Message & vbNewLine &
                        "¿Desea continuar eliminando el resto de la selección?",
                        Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) Then
                        Me.cargar_lista()
                        Me.filtrar()
                        Return
                    End If
                End Try
            Next
            Me.cargar_lista()
            Me.filtrar()
        End If
    End Sub
    ''' <summary>
    ''' Opens a new, untracked history window on every call, with this form as padre. The menu item
    ''' and Shift+Enter reach it only in the account balance view.
    ''' </summary>
    Private Sub ver_historial()
        If Me.dgvLista.SelectedRows.Count <> 0 Then
            Dim f As New HistorialCuentaBancaria(New CuentaBancaria(Me.dgvLista.SelectedRows(0).Cells("id").Value))
            f.padre = Me
            f.Show()
        End If
    End Sub
    ''' <summary>
    ''' Keeps one conciliation window per account id through hijos_conciliaciones; that window's
    ''' Actualizar event reloads this list through actualizar_hijo.
    ''' </summary>
    Private Sub ver_conciliacion()
        If Me.dgvLista.SelectedRows.Count <> 0 Then
            Dim id As Integer = Me.dgvLista.SelectedRows(0).Cells(0).Value
            Dim f As Conciliaciones = Me.hijos_conciliaciones.referencia(id)
            If Not se_puede_abrir(f) Then
                f = New Conciliaciones(id)
                Me.hijos_conciliaciones.registrar(f)
            End If
            f.Show() : f.Focus()
        End If
    End Sub
    Private Sub ver_historial_fondo()
        If Me.dgvLista.SelectedRows.Count <> 0 Then
            Dim f As New HistorialFondoBanco(New FondoBanco(Me.dgvLista.SelectedRows(0).Cells("id").Value))
            f.padre = Me
            f.Show()
        End If
    End Sub
    ''' <summary>
    ''' Builds the movement report for the first selected account or fund. Any dialog result other
    ''' than Cancel proceeds, using the dates last delivered through Seleccion. The preview opens
    ''' later in Movimiento_RenderCompleted, and the parameter handlers read the selected row when
    ''' the report asks for parameters, not when this method ran.
    ''' </summary>
    Private Sub imprimir_movimiento()
        Me.f_rango = New SeleccionarRango("Movimiento de Cuenta", True)
        If Not Me.f_rango.ShowDialog() = DialogResult.Cancel Then
            Dim id As Integer = Me.dgvLista.SelectedRows(0).Cells(0).Value
            Dim dt As DataTable = Nothing
            If Me.verCuentas Then
                dt = CuentaBancaria.reporte_movimiento(id, Me.del_reporte, Me.al_reporte)
            Else
                dt = FondoBanco.reporte_movimiento(id, Me.del_reporte, Me.al_reporte)
            End If
            If dt.Rows.Count = 0 Then
                MessageBox.Show("No se encontraron datos.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return
            End If
            Me.ReportManager1.DataSources("Datos") = dt
            If Me.verCuentas Then
                Me.Movimientos.Prepare()
            Else
                Me.MovimientosFondo.Prepare()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Prints the flow view from the grid's own DataView, with its current RowFilter, instead of
    ''' querying again. An empty filtered view shows a warning. The printed year comes from
    ''' filtroAño.
    ''' </summary>
    Private Sub imprimir_flujo()
        Dim dt As DataView = Me.dgvLista.DataSource
        If dt.Count = 0 Then
            MessageBox.Show("No se encontraron datos.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return
        End If
        Me.ReportManager1.DataSources("Datos") = dt
        If Me.verSaldosIntermensuales Then
            Me.FlujoIntermensual.Prepare()
        End If
        If Me.verSaldosInteranuales Then
            Me.FlujoInteranual.Prepare()
        End If
    End Sub
    ''' <summary>
    ''' The format buttons depend on the selected account's tiene_formato_* flags, so they are
    ''' recomputed on every selection change.
    ''' </summary>
    Private Sub dgvLista_SelectionChanged(sender As Object, e As EventArgs) Handles dgvLista.SelectionChanged
        Me.actualizarBotones()
    End Sub

    ''' <summary>
    ''' Ignored while the constructor fills the form.
    ''' </summary>
    Private Sub txtBuscar_TextChanged(sender As Object, e As EventArgs) Handles txtBuscar.TextChanged
        If Me.inicializado Then Me.filtrar()
    End Sub
    Private Sub EditarToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EditarToolStripMenuItem.Click
        If Not se_puede_abrir(Me.f_bancos) Then
            Me.f_bancos = New ListaBancos
        End If
        Me.f_bancos.Show() : Me.f_bancos.Focus()
    End Sub
    ''' <summary>
    ''' The new account editor receives Int32.MinValue as its id. It is registered so that its
    ''' Actualizar event refreshes this list.
    ''' </summary>
    Private Sub AgregarNuevaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AgregarNuevaToolStripMenuItem.Click
        Dim f As New EditarCuentaBancaria(Int32.MinValue)
        Me.hijos.registrar(f)
        f.Show()
    End Sub
    ''' <summary>
    ''' Same as for accounts, but registered in hijos_fondos.
    ''' </summary>
    Private Sub AgregarNuevoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AgregarNuevoToolStripMenuItem.Click
        Dim f As New EditarFondoBanco(Int32.MinValue)
        Me.hijos_fondos.registrar(f)
        f.Show()
    End Sub
    ''' <summary>
    ''' Switching between accounts and funds resets the view to balances and calls the view handler
    ''' directly. Setting SelectedIndex to the value it already has raises no event, yet the columns
    ''' must still be rebuilt for the new mode. After that, the list is loaded and filtered.
    ''' </summary>
    Private Sub comboTipo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles comboTipo.SelectedIndexChanged
        If Me.inicializado Then
            Dim tipo = Me.comboTipo.SelectedIndex = 0
            Me.cambiarTipo(tipo)
            Me.comboVista.SelectedIndex = 0

            Me.comboVista_SelectedIndexChanged(Nothing, Nothing)
            Me.cargar_lista()
            Me.filtrar()
        End If
    End Sub

    ''' <summary>
    ''' When the typed text of the type combo is erased, the selection is cleared to -1 and the
    ''' filter is reapplied.
    ''' </summary>
    Private Sub comboTipo_TextUpdate(sender As Object, e As EventArgs) Handles comboTipo.TextUpdate
        If Me.inicializado Then
            If String.IsNullOrEmpty(Me.comboTipo.Text) Then
                Me.comboTipo.SelectedIndex = -1
                Me.filtrar()
            End If
        End If
    End Sub
    ''' <summary>
    ''' A double-click on the header row (RowIndex -1) is ignored.
    ''' </summary>
    Private Sub dgvLista_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvLista.CellDoubleClick
        If e.RowIndex <> -1 Then
            Me.editar()
        End If
    End Sub
    ''' <summary>
    ''' Delete chooses single or bulk deletion from the selection count, and SuppressKeyPress stops
    ''' the grid from also handling the key. Enter opens the editor. Both keys need at least one
    ''' selected row.
    ''' </summary>
    Private Sub dgvLista_KeyDown(sender As Object, e As KeyEventArgs) Handles dgvLista.KeyDown
        If Me.dgvLista.SelectedRows.Count <> 0 Then
            If e.KeyCode = Keys.Delete Then
                e.SuppressKeyPress = True
                If Me.dgvLista.SelectedRows.Count = 1 Then
                    If Me.verCuentas Then
                        Me.eliminarCuenta()
                    Else
                        Me.eliminarFondo()
                    End If
                Else
                    If Me.verCuentas Then
                        Me.eliminarVariasCuentas()
                    Else
                        Me.eliminarVariosFondos()
                    End If
                End If
            ElseIf e.KeyCode = Keys.Enter Then
                Me.editar()
            End If
        End If
    End Sub
    Private Sub VerHistorialToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VerHistorialToolStripMenuItem.Click
        Me.ver_historial()
    End Sub
    ''' <summary>
    ''' Routes to the movement report in the balance view and to the flow report in either flow
    ''' view. A selected row is required even for the flow reports, which print the whole filtered
    ''' view.
    ''' </summary>
    Private Sub ImprimirMovimientoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ImprimirMovimientoToolStripMenuItem.Click
        If Me.dgvLista.SelectedRows.Count <> 0 Then
            If Me.verSaldos Then
                Me.imprimir_movimiento()
            End If
            If Me.verSaldosIntermensuales Then
                Me.imprimir_flujo()
            End If
            If Me.verSaldosInteranuales Then
                Me.imprimir_flujo()
            End If
        End If
    End Sub
    ''' <summary>
    ''' One handler serves four slots. The sender is the slot that finished rendering, and its
    ''' viewer's Export runs exportar_excel instead.
    ''' </summary>
    Private Sub Movimiento_RenderCompleted(ByVal sender As Object, ByVal e As EventArgs) _
      Handles FlujoIntermensual.RenderCompleted, FlujoInteranual.RenderCompleted, Movimientos.RenderCompleted, MovimientosFondo.RenderCompleted
        ' An InvalidOperationException while creating or showing the preview is swallowed, so no
        ' window and no message appear.
        Try
            Dim f As New PreviewReport(DirectCast(sender, PerpetuumSoft.Reporting.Components.IReportSource))
            AddHandler f.ReportViewer.Actions("Export").Executing, AddressOf exportar_excel
            f.Show(Me)
        Catch ex As InvalidOperationException
        End Try
    End Sub
    ''' <summary>
    ''' Called when the account movement report renders. It supplies the dates as dd/MM/yyyy text,
    ''' plus the number, name and currency read by column name from the selected row, so those names
    ''' must exist in crear_columnas_cuentas.
    ''' </summary>
    Private Sub Movimientos_GetReportParameter(sender As Object, e As PerpetuumSoft.Reporting.Components.GetReportParameterEventArgs) Handles Movimientos.GetReportParameter
        e.Parameters("del").Value = Me.del_reporte.ToString("dd/MM/yyyy")
        e.Parameters("al").Value = Me.al_reporte.ToString("dd/MM/yyyy")
        e.Parameters("numero_cuenta").Value = CStr(Me.dgvLista.SelectedRows(0).Cells("numero").Value)
        e.Parameters("nombre_cuenta").Value = CStr(Me.dgvLista.SelectedRows(0).Cells("nombre").Value)
        e.Parameters("moneda").Value = CStr(Me.dgvLista.SelectedRows(0).Cells("moneda").Value)
    End Sub
    ''' <summary>
    ''' The last year chosen in comboFechas, kept as text. Unbinding the year list does not clear
    ''' it, so it keeps the previous year until a new value is selected.
    ''' </summary>
    Private filtroAño As String

    Private Sub FlujoIntermensual_GetReportParameter(sender As Object, e As PerpetuumSoft.Reporting.Components.GetReportParameterEventArgs) Handles FlujoIntermensual.GetReportParameter
        e.Parameters("fechas").Value = "Año " & Me.filtroAño
    End Sub
    Private Sub FlujoInteranual_GetReportParameter(sender As Object, e As PerpetuumSoft.Reporting.Components.GetReportParameterEventArgs) Handles FlujoInteranual.GetReportParameter
        e.Parameters("fechas").Value = "Año " & Me.filtroAño
        ' desde is the year as a number, the same value that heads the first year column in the
        ' yearly view.
        e.Parameters("desde").Value = CInt(Me.filtroAño)
    End Sub
    ''' <summary>
    ''' Fund movement parameters: the same dates, plus code, name, currency and contact read by
    ''' column name, all of which exist only in the fund columns.
    ''' </summary>
    Private Sub MovimientosFondo_GetReportParameter(sender As Object, e As PerpetuumSoft.Reporting.Components.GetReportParameterEventArgs) Handles MovimientosFondo.GetReportParameter
        e.Parameters("del").Value = Me.del_reporte.ToString("dd/MM/yyyy")
        e.Parameters("al").Value = Me.al_reporte.ToString("dd/MM/yyyy")
        e.Parameters("codigo").Value = CStr(Me.dgvLista.SelectedRows(0).Cells("codigo").Value)
        e.Parameters("nombre").Value = CStr(Me.dgvLista.SelectedRows(0).Cells("nombre").Value)
        e.Parameters("moneda").Value = CStr(Me.dgvLista.SelectedRows(0).Cells("moneda").Value)
        e.Parameters("nombre_contacto").Value = CStr(Me.dgvLista.SelectedRows(0).Cells("contacto").Value)
    End Sub
    ''' <summary>
    ''' Closes the shared bank-list and category windows together with this form.
    ''' </summary>
    Private Sub Bancos_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        cerrar_si_se_puede(Me.f_bancos)
        cerrar_si_se_puede(Me.f_categorias)
    End Sub
    Private Sub Bancos_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Ctrl+Shift+Enter is tested first because the Shift+Enter test also matches it. In fund
        ' mode the first test fails, so Ctrl+Shift+Enter falls through and opens the fund history.
        ' Shift+Enter in an account flow view does nothing. F5 reloads the data.
        If e.KeyCode = Keys.Enter And e.Shift And e.Control And Me.verCuentas Then
            e.Handled = True
            Me.ver_conciliacion()
        ElseIf e.KeyCode = Keys.Enter And e.Shift Then
            e.Handled = True
            If Me.verCuentas Then
                If Me.verSaldos Then _
                    Me.ver_historial()
            Else
                Me.ver_historial_fondo()
            End If
        ElseIf e.KeyCode = Keys.F5 Then
            Me.cargar_lista()
        End If
    End Sub
    Private Sub ConciliarToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConciliarToolStripMenuItem.Click
        Me.ver_conciliacion()
    End Sub

    ''' <summary>
    ''' Handles two menu items. The reload is followed by filtrar so the current search and currency
    ''' stay applied.
    ''' </summary>
    Private Sub RefrescarListaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RefrescarListaToolStripMenuItem.Click, ToolStripMenuItem1.Click
        Me.cargar_lista()
        Me.filtrar()
    End Sub
    ''' <summary>
    ''' Unlike the movement report, this passes every selected account id, with the chosen range, to
    ''' Transaccion.reporte_asociados. The menu item is enabled only in account mode.
    ''' </summary>
    Private Sub DocumentosAsociadosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DocumentosAsociadosToolStripMenuItem.Click
        If Me.dgvLista.SelectedRows.Count <> 0 Then
            Me.f_rango = New SeleccionarRango("Documentos Asociados", True)
            If Not Me.f_rango.ShowDialog() = DialogResult.Cancel Then
                Dim cuentas As New List(Of Integer)
                For Each row As DataGridViewRow In Me.dgvLista.SelectedRows
                    cuentas.Add(nz_integer(row.Cells(0).Value))
                Next
                Dim dt As DataTable = Transaccion.reporte_asociados(cuentas, Me.del_reporte, Me.al_reporte)
                If dt.Rows.Count = 0 Then
                    MessageBox.Show("No se encontraron datos.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Return
                End If
                Me.ReportManager1.DataSources("Datos") = dt
                Me.Asociados.Prepare()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Previews the Asociados slot itself rather than the sender, and hooks Export to
    ''' exportar_excel like the other previews.
    ''' </summary>
    Private Sub Asociados_RenderCompleted(sender As Object, e As EventArgs) Handles Asociados.RenderCompleted
        Try
            Dim f As New PreviewReport(Me.Asociados)
            AddHandler f.ReportViewer.Actions("Export").Executing, AddressOf exportar_excel
            f.Show(Me)
        Catch ex As InvalidOperationException
        End Try
    End Sub
    Private Sub Asociados_GetReportParameter(sender As Object, e As PerpetuumSoft.Reporting.Components.GetReportParameterEventArgs) Handles Asociados.GetReportParameter
        e.Parameters("del").Value = Me.del_reporte.ToString("dd/MM/yyyy")
        e.Parameters("al").Value = Me.al_reporte.ToString("dd/MM/yyyy")
    End Sub

    ''' <summary>
    ''' Opens the cheque-printing selector for the first selected account. cambiarTipo enables this
    ''' item only in account mode.
    ''' </summary>
    Private Sub ChequesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ChequesToolStripMenuItem.Click
        If Me.dgvLista.SelectedRows.Count <> 0 Then
            Dim f As New SeleccionarChequesImprimir("Imprimir Cheques", New CuentaBancaria(Me.dgvLista.SelectedRows(0).Cells("id").Value))
            f.Show()
        End If
    End Sub

    Private Sub FondosVerHistorialToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FondosVerHistorialToolStripMenuItem.Click
        Me.ver_historial_fondo()
    End Sub
    ''' <summary>
    ''' Does nothing without a selected fund row. The cutoff date is read from Sesion.fecha_al once
    ''' the dialog closes.
    ''' </summary>
    Private Sub ReporteDeGastosPorProyectoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ReporteDeGastosPorProyectoToolStripMenuItem.Click
        If Me.dgvLista.SelectedRows.Count <> 0 Then
            Me.f_al = New SeleccionarFecha("Gastos por proyecto")
            If Not Me.f_al.ShowDialog = DialogResult.Cancel Then
                ' preparar datos para el reporte
                Dim dt As DataTable = FondoBanco.gastosPorProyecto(Me.dgvLista.SelectedRows(0).Cells("id").Value, Sesion.fecha_al)
                ' The query takes the selected fund's id and that cutoff date. An empty result
                ' shows a warning and prepares nothing.
                If dt.Rows.Count = 0 Then
                    MessageBox.Show("No se encontraron datos.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Return
                End If
                Me.ReportManager1.DataSources("Datos") = dt
                Me.GastosPorProyecto.Prepare()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same flow as the expenses-by-project report, but using FondoBanco.transaccionesPorProyecto
    ''' and its own slot. Both reports share Fondos_GetReportParameter and Fondos_RenderCompleted.
    ''' </summary>
    Private Sub ReporteDeTransaccionesPorProyectoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ReporteDeTransaccionesPorProyectoToolStripMenuItem.Click
        If Me.dgvLista.SelectedRows.Count <> 0 Then
            Me.f_al = New SeleccionarFecha("Transacciones por proyecto")
            If Not Me.f_al.ShowDialog = DialogResult.Cancel Then
                ' preparar datos para el reporte
                Dim dt As DataTable = FondoBanco.transaccionesPorProyecto(Me.dgvLista.SelectedRows(0).Cells("id").Value, Sesion.fecha_al)
                If dt.Rows.Count = 0 Then
                    MessageBox.Show("No se encontraron datos.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Return
                End If
                Me.ReportManager1.DataSources("Datos") = dt
                Me.TransaccionesPorProyecto.Prepare()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Shared by both project reports. It supplies the cutoff from Sesion.fecha_al and the fund's
    ''' code, name and contact, read by column name from the selected row.
    ''' </summary>
    Private Sub Fondos_GetReportParameter(sender As Object, e As PerpetuumSoft.Reporting.Components.GetReportParameterEventArgs) _
        Handles GastosPorProyecto.GetReportParameter, TransaccionesPorProyecto.GetReportParameter
        e.Parameters("al").Value = Sesion.fecha_al.ToString("dd/MM/yyyy")
        e.Parameters("codigo").Value = CStr(Me.dgvLista.SelectedRows(0).Cells("codigo").Value)
        e.Parameters("nombre").Value = CStr(Me.dgvLista.SelectedRows(0).Cells("nombre").Value)
        e.Parameters("nombre_contacto").Value = CStr(Me.dgvLista.SelectedRows(0).Cells("contacto").Value)
    End Sub
    ''' <summary>
    ''' Casts the sender to InlineReportSlot and previews it. The export hook is the same as in the
    ''' other previews.
    ''' </summary>
    Private Sub Fondos_RenderCompleted(sender As Object, e As EventArgs) Handles GastosPorProyecto.RenderCompleted, TransaccionesPorProyecto.RenderCompleted
        Try
            Dim rep As PerpetuumSoft.Reporting.Components.InlineReportSlot = DirectCast(sender, PerpetuumSoft.Reporting.Components.InlineReportSlot)
            Dim f As New PreviewReport(rep)
            AddHandler f.ReportViewer.Actions("Export").Executing, AddressOf exportar_excel
            f.Show(Me)
        Catch ex As InvalidOperationException
        End Try
    End Sub

    ''' <summary>
    ''' A single categories window is shared and reopened only when se_puede_abrir rejects the
    ''' previous one.
    ''' </summary>
    Private Sub EditarListaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EditarListaToolStripMenuItem.Click
        If Not se_puede_abrir(Me.f_categorias) Then
            Me.f_categorias = New CategoriasTransacciones()
        End If
        Me.f_categorias.Show() : Me.f_categorias.Focus()
    End Sub

    ''' <summary>
    ''' Rebuilds the columns for the new view. The year combo is unbound first. For balances it
    ''' stays disabled; for the flow views it is rebound and set to its first year, which can raise
    ''' comboFechas_SelectedIndexChanged, where the flow data is loaded. History and conciliation
    ''' are offered only for account balances.
    ''' </summary>
    Private Sub comboVista_SelectedIndexChanged(sender As Object, e As EventArgs) Handles comboVista.SelectedIndexChanged
        If Me.inicializado Then
            Me.comboFechas.DataSource = Nothing
            If Me.verSaldos Then
                Me.comboFechas.Enabled = False
                If Me.verCuentas Then
                    crear_columnas_cuentas()
                Else
                    crear_columnas_fondos()
                End If
            Else
                Me.comboFechas.Enabled = True
                Me.cargar_años()
                Me.comboFechas.SelectedIndex = 0
                If Me.verSaldosIntermensuales Then _
                    Me.crear_columnas_intermensual()
                If Me.verSaldosInteranuales Then _
                    Me.crear_columnas_interanual(nz_integer(Me.comboFechas.SelectedValue))
            End If
            If Me.verCuentas Then
                Me.VerHistorialToolStripMenuItem.Enabled = Me.verSaldos
                Me.ConciliarToolStripMenuItem.Enabled = Me.verSaldos
            Else
                Me.VerHistorialToolStripMenuItem.Enabled = False
                Me.ConciliarToolStripMenuItem.Enabled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' SelectedValue is Nothing while the combo is unbound, and then filtroAño keeps its previous
    ''' value. In the yearly view the columns are rebuilt first, so their headers count down from
    ''' the chosen year, and then that year's data is loaded and filtered.
    ''' </summary>
    Private Sub comboFechas_SelectedIndexChanged(sender As Object, e As EventArgs) Handles comboFechas.SelectedIndexChanged
        If Me.inicializado Then
            If Not IsNothing(Me.comboFechas.SelectedValue) Then
                Me.filtroAño = Me.comboFechas.SelectedValue.ToString
            End If
            If Me.verSaldosInteranuales Then
                Me.crear_columnas_interanual(CInt(Me.filtroAño))
            End If
            Me.cargar_lista()
            Me.filtrar()
            Me.actualizar_status_strip()
        End If
    End Sub
    ''' <summary>
    ''' Reloads the data and then refilters; filtrar applies the currency choice as part of the
    ''' RowFilter.
    ''' </summary>
    Private Sub comboMoneda_SelectedIndexChanged(sender As Object, e As EventArgs) Handles comboMoneda.SelectedIndexChanged
        If Me.inicializado Then
            Me.cargar_lista()
            Me.filtrar()
            Me.actualizar_status_strip()
        End If
    End Sub
    ''' <summary>
    ''' Raised by any of the three trackers with the id of the changed record. After the reload and
    ''' refilter, the row with that id is selected and made current. CurrentCell uses column 1
    ''' because a hidden cell such as the id cannot be current. Equals compares boxed values, so an
    ''' Integer id doesn't match a Long one, and a row hidden by the filter is not found.
    ''' </summary>
    Private Sub actualizar_hijo(id As Object) Handles hijos_fondos.Actualizar, hijos_conciliaciones.Actualizar, hijos.Actualizar
        Me.cargar_lista()
        Me.filtrar()

        For Each row As DataGridViewRow In Me.dgvLista.Rows
            If row.Cells(0).Value.Equals(id) Then
                row.Selected = True
                Me.dgvLista.CurrentCell = row.Cells(1)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Marks the viewer's Export action as handled so the viewer's own export doesn't run. It then
    ''' exports the current "Datos" source, which holds the data of the last report this form
    ''' prepared.
    ''' </summary>
    Private Sub exportar_excel(sender As Object, e As PerpetuumSoft.Reporting.Windows.Forms.ExecutingEventArgs)
        e.Handled = True
        Sesion.exportar_reporte(Me.ReportManager1.DataSources("Datos"), "Exportado")
    End Sub
    ''' <summary>
    ''' Receives the range chosen in SeleccionarRango and stores it for the range reports and their
    ''' parameters.
    ''' </summary>
    Private Sub obtener_rango_reporte(del As Date, al As Date) Handles f_rango.Seleccion
        Me.del_reporte = del
        Me.al_reporte = al
    End Sub

    ''' <summary>
    ''' In fund mode or with no selection, all eight format buttons are off. With an account
    ''' selected, upload and original-download are always on, while download and remove need that
    ''' format to exist. For example, cheques True and otros False enables btnBajar and btnQuitar
    ''' but not btnBajarOtros or btnQuitarOtros. The flow grids lack the tiene_formato_* columns;
    ''' the resulting ArgumentException is caught and both flags stay False.
    ''' </summary>
    Private Sub actualizarBotones()
        If Not Me.verCuentas Then
            Me.btnSubir.Enabled = False
            Me.btnBajar.Enabled = False
            Me.btnQuitar.Enabled = False
            Me.btnOriginal.Enabled = False

            Me.btnSubirOtros.Enabled = False
            Me.btnBajarOtros.Enabled = False
            Me.btnQuitarOtros.Enabled = False
            Me.btnOriginalOtros.Enabled = False
        ElseIf Me.dgvLista.SelectedRows.Count = 0 Then
            Me.btnSubir.Enabled = False
            Me.btnBajar.Enabled = False
            Me.btnQuitar.Enabled = False
            Me.btnOriginal.Enabled = False

            Me.btnSubirOtros.Enabled = False
            Me.btnBajarOtros.Enabled = False
            Me.btnQuitarOtros.Enabled = False
            Me.btnOriginalOtros.Enabled = False
        Else

            Dim tr_ch As Boolean = False
            Dim tr_ot As Boolean = False
            Try
                tr_ch = Me.dgvLista.SelectedRows(0).Cells("tiene_formato_cheques").Value
                tr_ot = Me.dgvLista.SelectedRows(0).Cells("tiene_formato_otros").Value
            Catch ex As ArgumentException
            End Try
            Me.btnSubir.Enabled = True
            Me.btnBajar.Enabled = tr_ch
            Me.btnOriginal.Enabled = True
            Me.btnQuitar.Enabled = tr_ch

            Me.btnSubirOtros.Enabled = True
            Me.btnBajarOtros.Enabled = tr_ot
            Me.btnOriginalOtros.Enabled = True
            Me.btnQuitarOtros.Enabled = tr_ot
        End If
    End Sub

    ''' <summary>
    ''' Stores the whole text of the file as the account's cheque format, or its 'otros' format, and
    ''' saves it. The grid check box is set directly so the buttons update without reloading the
    ''' list.
    ''' </summary>
    Private Sub subirArchivo(archivo As String, Optional otros As Boolean = False)
        Dim selRow As DataGridViewRow = Me.dgvLista.SelectedRows(0)
        Dim formato = IO.File.ReadAllText(archivo)
        Dim cb As New CuentaBancaria(nz_integer(selRow.Cells("id").Value))
        If Not otros Then
            cb.formato_cheques = formato
            selRow.Cells("tiene_formato_cheques").Value = True
        Else
            cb.formato_otros = formato
            selRow.Cells("tiene_formato_otros").Value = True
        End If
        cb.update()
        Me.actualizarBotones()
    End Sub
    ''' <summary>
    ''' Loads the account again and writes the stored format to the file, so the file gets what is
    ''' saved in the database, not what the grid shows.
    ''' </summary>
    Private Sub bajarArchivo(archivo As String, Optional otros As Boolean = False)
        Dim selRow As DataGridViewRow = Me.dgvLista.SelectedRows(0)
        Dim formato As String
        Dim cb As New CuentaBancaria(nz_integer(selRow.Cells("id").Value))

        If Not otros Then
            formato = cb.formato_cheques
        Else
            formato = cb.formato_otros
        End If
        IO.File.WriteAllText(archivo, formato)
        MessageBox.Show("Formato guardado con éxito.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub
    ''' <summary>
    ''' When otros is set, the "transacciones" row of the formatos table is read; otherwise the
    ''' "cheques" row is read. Only these two fixed words reach the query, and nz_string is applied
    ''' to the scalar before it is written.
    ''' </summary>
    Private Sub bajarArchivoOriginal(archivo As String, Optional otros As Boolean = False)
        Dim selRow As DataGridViewRow = Me.dgvLista.SelectedRows(0)
        Dim tipo As String = "cheques"
        If otros Then tipo = "transacciones"
        IO.File.WriteAllText(archivo, nz_string(Dal.Pg.Query.scalar(String.Format("SELECT formato_original FROM formatos WHERE tipodoc='{0}'", tipo))))
        MessageBox.Show("Formato guardado con éxito.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub
    ''' <summary>
    ''' Shared by both upload buttons. The sender's Name picks the format, so renaming btnSubirOtros
    ''' would send its uploads to the cheque format.
    ''' </summary>
    Private Sub btnSubir_Click(sender As Object, e As EventArgs) Handles btnSubir.Click, btnSubirOtros.Click
        Dim archivo As New OpenFileDialog
        archivo.Title = Application.ProductName
        archivo.InitialDirectory = Application.StartupPath
        archivo.Filter = "Formatos de impresión Q3 (*.rst)|*.rst"
        archivo.RestoreDirectory = True
        If archivo.ShowDialog = DialogResult.OK Then
            Me.subirArchivo(archivo.FileName, CType(sender, Button).Name = "btnSubirOtros")
        End If
    End Sub
    Private Sub btnBajar_Click(sender As Object, e As EventArgs) Handles btnBajar.Click, btnBajarOtros.Click
        Dim archivo As New SaveFileDialog
        archivo.Title = Application.ProductName
        archivo.InitialDirectory = Application.StartupPath
        archivo.Filter = "Formatos de impresión Q3 (*.rst)|*.rst"
        archivo.RestoreDirectory = True
        Dim selRow = Me.dgvLista.SelectedRows(0)
        ' The suggested name is built from the account number and name and lowercased, and
        ' characters invalid in file names become underscores. Number 12-3 with name Caja/Chica
        ' gives "formato cheques cuenta 12-3 caja_chica.rst".
        archivo.FileName = String.Format("formato cheques cuenta {0} {1}.rst", selRow.Cells("numero").Value.ToString, selRow.Cells("nombre").Value.ToString).ToLower
        archivo.FileName = String.Join("_", archivo.FileName.Split(Path.GetInvalidFileNameChars))
        ' Cancel or an empty name does nothing; otherwise the sender's Name selects the format, as
        ' in btnSubir_Click.
        If Not archivo.ShowDialog(Me) = DialogResult.Cancel AndAlso Not String.IsNullOrEmpty(archivo.FileName) Then
            Me.bajarArchivo(archivo.FileName, CType(sender, Button).Name = "btnBajarOtros")
        End If
    End Sub
    ''' <summary>
    ''' Here the test is against the cheque button's name, so any other sender clears the 'otros'
    ''' format. The format is replaced with an empty string and saved, and the grid flag is cleared
    ''' so download and remove turn off.
    ''' </summary>
    Private Sub btnQuitar_Click(sender As Object, e As EventArgs) Handles btnQuitar.Click, btnQuitarOtros.Click
        Dim mensaje As String = "¿Desea borrar el formato? No se podrá recuperar después. Baje antes el formato a un archivo para guardar una copia."
        If Not DialogResult.No = MessageBox.Show(mensaje, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) Then
            Dim selRow As DataGridViewRow = Me.dgvLista.SelectedRows(0)
            Dim cb As New CuentaBancaria(nz_integer(selRow.Cells("id").Value))
            If CType(sender, Button).Name = "btnQuitar" Then
                cb.formato_cheques = ""
                selRow.Cells("tiene_formato_cheques").Value = False
            Else
                cb.formato_otros = ""
                selRow.Cells("tiene_formato_otros").Value = False
            End If
            cb.update()
            Me.actualizarBotones()
        End If
    End Sub
    ''' <summary>
    ''' Saves the stored original template. The sender's Name chooses between the transacciones and
    ''' cheques rows.
    ''' </summary>
    Private Sub btnOriginal_Click(sender As Object, e As EventArgs) Handles btnOriginal.Click, btnOriginalOtros.Click
        Dim archivo As New SaveFileDialog
        archivo.Title = Application.ProductName
        archivo.InitialDirectory = Application.StartupPath
        archivo.Filter = "Formatos de impresión Q3 (*.rst)|*.rst"
        archivo.RestoreDirectory = True
        archivo.FileName = "formato original cheques.rst"
        If Not archivo.ShowDialog(Me) = DialogResult.Cancel AndAlso Not String.IsNullOrEmpty(archivo.FileName) Then
            Me.bajarArchivoOriginal(archivo.FileName, CType(sender, Button).Name = "btnOriginalOtros")
        End If
    End Sub

End Class

End Namespace
