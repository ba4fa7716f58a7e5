' Shows one day's cash-register activity and compares the amounts the cashier counted against the
' totals the system holds for each payment method. On load the form builds the grid columns, picks
' the user filter by permission, loads the counted closing into m_corte and starts a background
' worker that fetches every document of the date. When the worker completes, the resulting
' DataView is bound, filtered in memory by user, text and type, and the totals and differences are
' recomputed. Edit and delete actions branch on the hidden "tipo" column to per-type editor forms
' kept in Hijos registries, and each registry's Actualizar event reloads the list. The
' inicializado flag keeps event handlers idle while code fills controls. Printing builds DataSets
' for a closing report and for a batch invoice report.
Namespace Gui
Public Class Caja

#Region "Properties"
    ''' <summary>
    ''' Counted amounts for the selected date and user. cargar_corte replaces it whenever the date
    ''' or the user changes. The TextChanged handlers copy typed values into it, and the Validated
    ''' handlers save it unless the all-users view is active.
    ''' </summary>
    Private m_corte As CorteCaja
    ''' <summary>
    ''' False while Load or cargar_corte fill controls from code, so the TextChanged and
    ''' SelectedIndexChanged handlers neither write the formatted text back into m_corte nor
    ''' refilter a list that is not yet bound.
    ''' </summary>
    Private inicializado As Boolean
    ''' <summary>
    ''' Filled by the worker in DoWork and only bound to the grid later, in RunWorkerCompleted,
    ''' which runs on the UI thread.
    ''' </summary>
    Private dv As DataView

    ''' <summary>
    ''' Value of cbbUsuario that means all users. Comparing SelectedValue with it skips the user
    ''' clause in filtrar, makes the counted boxes read-only, disables quick observations and skips
    ''' saving m_corte, so a user code equal to this string would be treated as the all-users view.
    ''' </summary>
    Const TODOS As String = "%"
    ''' <summary>
    ''' Taken from the session in Load rather than created here, so sale editors registered outside
    ''' this form are found by the same id lookups. Its Actualizar event, like those of the three
    ''' registries below, is handled by lista_actualizada.
    ''' </summary>
    Private WithEvents hijos_ventas As Hijos
    ''' <summary>
    ''' These three registries are created per form in Load with this form as owner; each maps a
    ''' document id to its open editor so a second edit request reuses that window.
    ''' </summary>
    Private WithEvents hijos_ingresos As Hijos
    Private WithEvents hijos_egresos As Hijos
    Private WithEvents hijos_recibos As Hijos
    ''' <summary>
    ''' Single-instance child forms, reused while se_puede_abrir accepts them and closed together
    ''' with this form in Caja_FormClosed.
    ''' </summary>
    Private WithEvents f_observacion As EditarObservacion
    Private WithEvents f_pos As Pos

    ''' <summary>
    ''' These strings must equal the values of the list's "tipo" column, because every dispatch
    ''' (edit, delete, row colors, toggling printed, batch print) compares against them. c_venta
    ''' also names the foreign key column of the batch-print Detalle table.
    ''' </summary>
    Const c_ingreso As String = "ingreso"
    Const c_salida As String = "salida"
    Const c_venta As String = "venta"
    Const c_recibo As String = "recibo"
    ''' <summary>
    ''' Used by dgvLista_CellFormatting: cash-in rows get green text and cash-out rows get red text.
    ''' </summary>
    Private FORECOLOR_INGRESO As Color = Color.Green
    Private FORECOLOR_SALIDA As Color = Color.Red

    Private BACKCOLOR_NO_IMPRESA As Color = SystemColors.Window
    Private SELBACKCOLOR_NO_IMPRESA As Color = SystemColors.Highlight
    ''' <summary>
    ''' Background and selection colors for sales and receipts whose printed flag is set; a voided
    ''' sale gets an OrangeRed background afterwards, which replaces this one.
    ''' </summary>
    Private BACKCOLOR_IMPRESA As Color = Color.LightBlue
    Private SELBACKCOLOR_IMPRESA As Color = Color.Orange

    ' Variables para impresón
    Private usuario_actual As String
    ''' <summary>
    ''' Slot for the closing report. ImprimirCorte creates a new instance on each print, and because
    ''' the field is WithEvents, the GetReportParameter and RenderCompleted handlers move to the new
    ''' instance automatically.
    ''' </summary>
    Private WithEvents Impresion As New PerpetuumSoft.Reporting.Components.InlineReportSlot

#End Region

#Region " Form "
    ''' <summary>
    ''' The order of steps matters: columns exist before any binding, the user list is loaded before
    ''' its SelectedValue is set, the user is chosen before cargar_corte reads it, and the data load
    ''' is started last. The list itself arrives asynchronously, so totals are first computed in
    ''' RunWorkerCompleted.
    ''' </summary>
    Private Sub Caja_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        ' Referencia a ventas hijas
        Me.hijos_ventas = DORSANIA.Sesion.hijosVentas

        ' Crear instancias de los hijos
        Me.hijos_egresos = New Hijos(Me)
        Me.hijos_ingresos = New Hijos(Me)
        Me.hijos_recibos = New Hijos(Me)

        ' Lista
        Me.dgvLista.AutoGenerateColumns = False
        ' AutoGenerateColumns is off, so these columns are the only ones shown; each one is bound
        ' to the DataView by DataPropertyName once the worker finishes.
        Me.crear_columnas()

        'Formato
        Me.Size = New Drawing.Size(860, 560)
        Me.Icon = My.Resources.caja
        'Moneda
        Me.txtRealDolares.formato = "$#,##0.00;($#,##0.00)"

        ' Cargar fecha y valores iniciales
        Me.dtFecha.Value = DORSANIA.Dal.Pg.Servidor.fecha
        Dim usuario_sesion As Usuario = Usuario.actual()

        '===Actualizar título
        Me.actualizar_titulo()

        ' Dar acceso a ciertas tareas dentro del punto de venta
        Me.MarcarQuitarImpresaToolStripMenuItem.Visible = Permiso.permitido(Tarea.Tareas.MarcarVentasImpresas)
        Me.MarcarQuitarImpresoToolStripMenuItem.Visible = Permiso.permitido(Tarea.Tareas.MarcarRecibosImpresos)

        ' Permitir ver de todos los usuarios
        Me.cargar_usuarios()
        ' With CajaGeneral permission the user combo is shown and starts on all users. Without it
        ' the combo is hidden and fixed to the session user, so every system total, filter and
        ' saved closing applies to that user alone.
        Dim ver_todos As Boolean = Permiso.permitido(Tarea.Tareas.CajaGeneral)
        If Not ver_todos Then
            'si el usuario no tiene permisos para ver de todos, entonces ver solo lo suyo
            Me.cbbUsuario.SelectedValue = usuario_sesion.usuario
        Else
            ' Si tiene permisos para ver todo, empezar mostrando de todos
            Me.cbbUsuario.SelectedValue = TODOS

            ' Si tiene acceso a todos no querrá agregar rápido
            Me.AgregarToolStripMenuItem.Enabled = False
        End If

        ' The user combo and its label are visible only for users who can view every user's
        ' activity.
        Me.cbbUsuario.Visible = ver_todos
        Me.lblUsuario.Visible = ver_todos

        ' cargar
        Me.cargar_corte()
        ' Starts the background load with id 0, so no row is selected when the load completes.
        Me.cargar_lista()
        ' Selects the first type option. The list is not bound yet, so filtrar returns at once;
        ' RunWorkerCompleted filters again once the data arrive.
        Me.cbbTipo.SelectedIndex = 0

        ' From here on the change handlers react to user edits.
        Me.inicializado = True
    End Sub

    ''' <summary>
    ''' Crear las columnas de forma dinámica
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub crear_columnas()
        ' Shared width, in pixels, of the six money columns.
        Const ancho_moneda As Integer = 90
        ' Fourteen text columns, indices 0 to 13. Other methods read some cells by index (0 for
        ' id, 3 for total, 9 for impresa) and others by Name, so inserting or reordering columns
        ' here breaks those readers.
        With Me.dgvLista
            ' Crear
            .Columns.AddRange(New DataGridViewColumn() {New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn})

            ' id
            .Columns(0).DataPropertyName = "id"
            .Columns(0).Visible = False
            ' tener el campo id que identifica registro no visible ni en caja ni al imprimir las columnas
            .Columns(0).Name = "id"

            ' numero
            .Columns(1).HeaderText = "Número"
            ' numero is also the sort key that RunWorkerCompleted applies to the DataView.
            .Columns(1).DataPropertyName = "numero"
            .Columns(1).Width = 200

            ' nombre
            .Columns(2).HeaderText = "Nombre"
            .Columns(2).DataPropertyName = "nombre"
            ' Fill gives the name column whatever width the fixed-width columns leave.
            .Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

            ' total
            .Columns(3).HeaderText = "Total"
            ' The column has a Name, but calcular_totales reads the total through index 3.
            .Columns(3).Name = "total"
            .Columns(3).DataPropertyName = "total"
            .Columns(3).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            ' Three format sections: positive, negative in parentheses, and zero. For example,
            ' -12.5 displays as (12.50) and 0 displays as 0.00.
            .Columns(3).DefaultCellStyle.Format = "#,##0.00;(#,##0.00);0.00"
            .Columns(3).Width = ancho_moneda

            ' efectivo
            .Columns(4).HeaderText = "Efectivo"
            .Columns(4).DataPropertyName = "efectivo"
            .Columns(4).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(4).DefaultCellStyle.Format = FMonedaVacio
            .Columns(4).Width = ancho_moneda

            ' dólares
            .Columns(5).HeaderText = "Dólares"
            .Columns(5).DataPropertyName = "dolares"
            .Columns(5).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            ' The third section shows zero dollars as a dash: 0 displays as "-", 1234.5 as
            ' $1,234.50 and -3 as ($3.00).
            .Columns(5).DefaultCellStyle.Format = "$#,##0.00;($#,##0.00);-"
            .Columns(5).Width = ancho_moneda

            ' tarjeta
            .Columns(6).HeaderText = "Tarjeta"
            .Columns(6).DataPropertyName = "tarjeta"
            .Columns(6).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(6).DefaultCellStyle.Format = FMonedaVacio
            .Columns(6).Width = ancho_moneda

            ' cheques
            .Columns(7).HeaderText = "Cheques"
            .Columns(7).DataPropertyName = "cheques"
            .Columns(7).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(7).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(7).DefaultCellStyle.Format = FMonedaVacio
            .Columns(7).Width = ancho_moneda

            ' tipo
            .Columns(8).DataPropertyName = "tipo"
            ' Hidden but named, so that code can read Cells("tipo") regardless of the column's
            ' position.
            .Columns(8).Visible = False
            .Columns(8).Name = "tipo"

            ' impresa
            .Columns(9).DataPropertyName = "impresa"
            ' The impresa column has no Name, so every reader reaches it as Cells(9).
            .Columns(9).Visible = False

            ' usuario
            .Columns(10).DataPropertyName = "usuario"
            .Columns(10).Visible = False

            ' anulado
            .Columns(11).DataPropertyName = "anulado"
            ' Named so that calcular_totales and CellFormatting can read Cells("anulado").
            .Columns(11).Visible = False
            .Columns(11).Name = "anulado"

            ' es_electrónica
            .Columns(12).DataPropertyName = "es_electronica"
            .Columns(12).Visible = False
            .Columns(12).Name = "es_electronica"

            ' es_dolarizada
            .Columns(13).DataPropertyName = "es_dolarizada"
            .Columns(13).Visible = False
            .Columns(13).Name = "es_dolarizada"

        End With
    End Sub

    ''' <summary>
    ''' Cargar y presentar corte en la IU
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub cargar_corte()
        ' Turning the guard off keeps the TextChanged handlers from writing the text set below
        ' into the new m_corte while it is being shown.
        Me.inicializado = False

        ' Crear instancia
        Me.m_corte = New CorteCaja(Me.dtFecha.Value, Me.cbbUsuario.SelectedValue)
        Me.txtRealEfectivo.Text = Me.m_corte.efectivo.ToString(FMoneda)
        Me.txtRealTarjeta.Text = Me.m_corte.tarjeta.ToString(FMoneda)
        Me.txtRealCheques.Text = Me.m_corte.cheque.ToString(FMoneda)
        ' The dollar box uses a literal dollar format with negatives in parentheses, while the
        ' other three boxes use FMoneda.
        Me.txtRealDolares.Text = Me.m_corte.dolares.ToString("$#,##0.00;($#,##0.00)")
        ' In the all-users view the counted amounts cannot be typed, because the Validated
        ' handlers never save that closing.
        Me.txtRealEfectivo.ReadOnly = (CStr(Me.cbbUsuario.SelectedValue) = TODOS)
        Me.txtRealTarjeta.ReadOnly = (CStr(Me.cbbUsuario.SelectedValue) = TODOS)
        Me.txtRealCheques.ReadOnly = (CStr(Me.cbbUsuario.SelectedValue) = TODOS)
        Me.txtRealDolares.ReadOnly = (CStr(Me.cbbUsuario.SelectedValue) = TODOS)

        ' Sets the guard to True unconditionally, whatever its value was before the call.
        Me.inicializado = True
    End Sub

    ''' <summary>
    ''' The combo's value is the user code used by the queries and by the "usuario" clause of
    ''' filtrar, while the name is displayed and also sets the list order.
    ''' </summary>
    Private Sub cargar_usuarios()
        ' The DataView wraps the user table so that sorting by name leaves the table's own order
        ' untouched.
        Dim dvUsuarios As New DataView(Usuario.lista_todos)
        dvUsuarios.Sort = "nombre"
        With Me.cbbUsuario
            .DataSource = dvUsuarios
            .ValueMember = "usuario"
            .DisplayMember = "nombre"
        End With
    End Sub

    ''' <summary>
    ''' Cargar localmente la lista de documentos emitidos en una fecha específica
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub cargar_lista(Optional ByVal id As Integer = 0)
        ' Only one load runs at a time. A reload requested while the worker is busy is dropped,
        ' together with the id it was asked to select.
        If Me.BackgroundWorker1.IsBusy Then
            Exit Sub
        End If

        ' This placeholder stays in the status label until filtrar replaces it with the visible
        ' row count.
        Me.ToolStripCuenta.Text = "...cargando datos"
        ' The user combo stays disabled until RunWorkerCompleted, so the user cannot filter a list
        ' that is still being replaced.
        Me.cbbUsuario.Enabled = False
        ' The id travels as the worker argument, comes back in e.Result and selects its row after
        ' binding; 0 selects nothing.
        Me.BackgroundWorker1.RunWorkerAsync(id)
    End Sub

    ''' <summary>
    ''' Produces three kinds of figure: system totals per payment method from Venta queries, a
    ''' signed sum over the visible grid rows for lblVentas, and counted-minus-system differences.
    ''' For example, counted cash 1,000 against system cash 950 gives +50, shown as a surplus.
    ''' </summary>
    Private Sub calcular_totales()
        'cargar el sistema
        Dim sistema_efectivo As Decimal = Venta.total_efectivo(Me.dtFecha.Value, Me.cbbUsuario.SelectedValue)
        Dim sistema_tarjeta As Decimal = Venta.total_tarjeta(Me.dtFecha.Value, Me.cbbUsuario.SelectedValue)
        Dim sistema_cheque As Decimal = Venta.total_cheque(Me.dtFecha.Value, Me.cbbUsuario.SelectedValue)
        Dim sistema_dolares As Decimal = Venta.total_pago_dolares(Me.dtFecha.Value, Me.cbbUsuario.SelectedValue)

        ' cargar labels
        Me.lblEfectivo.moneda = sistema_efectivo
        Me.lblTarjeta.moneda = sistema_tarjeta
        Me.lblCheques.moneda = sistema_cheque
        Me.lblDolares.moneda_dolares = sistema_dolares

        '' totales
        Dim totals As Decimal
        totals = 0
        ' dgvLista.Rows holds only the rows that pass the current RowFilter. Cash-outs are
        ' subtracted even when voided, and other rows are added only when not voided. For example,
        ' sale 100 + cash-in 20 - cash-out 30 with a voided sale of 50 gives 90.
        For Each r As DataGridViewRow In Me.dgvLista.Rows
            If CStr(r.Cells("tipo").Value) = Caja.c_salida Then
                ' restar las salidas
                totals -= CType(r.Cells(3).Value, Decimal)
            Else
                ' Sumar las ventas y los ingresos si no han sido anulados
                If Not CBool(r.Cells("anulado").Value) Then
                    totals += CType(r.Cells(3).Value, Decimal)
                End If
            End If
        Next
        ' The sum is shown in the primary-currency format even when dollar rows are visible.
        Me.lblVentas.Text = totals.ToString(Constantes.FMoneda)

        ' calcular diferencia
        Dim dif_efectivo As Decimal = sistema_efectivo
        Dim dif_tarjeta As Decimal = sistema_tarjeta
        Dim dif_cheque As Decimal = sistema_cheque
        Dim dif_dolares As Decimal = sistema_dolares

        ' efectivo
        dif_efectivo = Me.m_corte.efectivo - sistema_efectivo
        lblDiferenciaEfectivo.moneda = dif_efectivo

        ' tarjeta
        dif_tarjeta = Me.m_corte.tarjeta - sistema_tarjeta
        lblDiferenciaTarjeta.moneda = dif_tarjeta

        'cheque
        dif_cheque = Me.m_corte.cheque - sistema_cheque
        Me.lblDiferenciaCheques.moneda = dif_cheque

        'dólares
        dif_dolares = Me.m_corte.dolares - sistema_dolares
        lblDiferenciaDolares.moneda_dolares = dif_dolares

        ' cuadre general en quetzales
        Dim total_diferencia As Decimal = dif_efectivo + dif_tarjeta + dif_cheque
        lblCuadre.Text = Me.formato_diferencia(total_diferencia, DORSANIA.Sesion.MonedaPrimaria.plural, True)

        'cuadre general dolres
        Me.lblCuadreDolares.Text = Me.formato_diferencia(dif_dolares, "Dólares", True, "$#,##0.00;($#,##0.00)")

    End Sub

    ''' <summary>
    ''' Filtrar de acuerod a parámetros indicados en la lista de ventas
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub filtrar()
        ' Returns early during setup and before the first load has bound a DataView.
        If Not Me.inicializado Then Exit Sub
        If IsNothing(Me.dgvLista.DataSource) Then Exit Sub

        ' Each clause below is appended with a trailing " AND ", and the last one is cut off after
        ' the Select.
        Dim filter As String = System.String.Empty

        ' NOTA: Por alguna extraña razón el filtro solo convive con un campo del tipo String y n campos boolean
        ' sin embargo, no acepta la expresión total = x o efectivo = y, o tarjeta = 0.00. Las expresiones funcionales
        ' son monto > y y tipo = 'venta'; no se evalúa día y monto con un mismo filtro salgo por el camino más largo.
        Dim dvLista As DataView = CType(Me.dgvLista.DataSource, DataView)

        ' filtrar por usuario
        Dim usuario_filtro As String = Me.cbbUsuario.SelectedValue
        ' Single quotes are doubled so the user code stays one string literal, e.g. O'Brien
        ' becomes 'O''Brien'. The all-users value adds no clause.
        If usuario_filtro <> TODOS Then filter = "usuario ='" + usuario_filtro.Replace("'", "''") + "' AND "

        ' filtrar por texto en número o nombre
        If Not String.IsNullOrEmpty(Me.txtBuscar.Text) Then
            ' Brackets around [, ], * and % make them literal inside LIKE patterns, then quotes
            ' are doubled. For example, 50% becomes 50[%], giving the pattern '*50[%]*', which
            ' matches "50%" anywhere in numero or nombre.
            Dim texto As String = System.Text.RegularExpressions.Regex.Replace(Me.txtBuscar.Text, "[\[\]\*%]", "[$0]").Replace("'", "''")
            filter &= "(numero like '*" + texto + "*' OR nombre Like '*" + texto + "*') AND "
        End If

        ' filtrar por tipo
        With cbbTipo
            ' Any item not listed here, such as a catch-all first option, adds no clause.
            Select Case CStr(.SelectedItem)
                Case "Efectivo"
                    filter &= "(efectivo > 0) AND "
                Case "Tarjeta"
                    filter &= "(tarjeta > 0) AND "
                Case "Cheque"
                    filter &= "(cheques > 0) AND "
                Case "Dólares"
                    filter &= "(dolares > 0) AND "
                Case "Ingresos y Salidas de Caja"
                    filter &= "(tipo = 'ingreso' OR tipo = 'salida') AND "
                Case "Impresas"
                    filter &= "(impresa = True) AND "
                Case "No Impresas"
                    filter &= "(impresa = False) AND "
                Case "Recibo"
                    filter &= "(tipo = 'recibo') AND "
            End Select
        End With

        'revisar que no ubiera dejado de una vez el AND colgado
        If filter.Length > 0 Then filter = filter.Remove(filter.Length - 5, 5)
        ' Applying the filter changes the visible rows. Clearing the selection blanks the payment
        ' detail label through SelectionChanged, and the status shows the new row count.
        dvLista.RowFilter = filter
        Me.dgvLista.ClearSelection()
        Me.ToolStripCuenta.Text = dvLista.Count.ToString
    End Sub


    ''' <summary>
    ''' Marcar o desmarcar como impreso el documento indicado
    ''' </summary>
    ''' <param name="id">ID del documento a marcar</param>
    ''' <param name="tipo">Tipo de documento</param>
    ''' <remarks></remarks>
    Private Sub marcar_quitar_impresa(ByVal id As Integer, ByVal tipo As String)
        ' se puede imprimir más de una
        Select Case tipo
            ' Each document is loaded fresh by id and its stored flag is inverted, so the toggle
            ' follows the database state rather than the grid cell. A failed save shows its
            ' message and the caller moves on to the next row; any other tipo is ignored.
            Case Caja.c_venta
                ' The False argument to update is passed exactly as the sale's other callers in
                ' this form would need it; the receipt's update takes none.
                Dim v As Venta = New Venta(id)
                v.impresa = Not v.impresa
                Try
                    v.update(False)
                Catch ex As Exception
                    MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            Case Caja.c_recibo
                Dim recibo As New ReciboCaja(id)
                recibo.impresa = Not recibo.impresa
                Try
                    recibo.update()
                Catch ex As Exception
                    MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
        End Select
    End Sub

    ''' <summary>
    ''' Formatear El texto de la columna de diferencia de método de pago
    ''' </summary>
    ''' <param name="valor">Valor a formatear</param>
    ''' <param name="moneda">Moneda considerada</param>
    ''' <param name="cuadre_general">Se está evaluando el cuadre general</param>
    ''' <param name="formato_numero">Formato que se desea dejar</param>
    ''' <returns>Cadena de texto formateada</returns>
    ''' <remarks></remarks>
    Private Function formato_diferencia(ByVal valor As Decimal, ByVal moneda As String, Optional ByVal cuadre_general As Boolean = False, Optional ByVal formato_numero As String = "") As String
        'monto cuadra igual
        Dim texto As String
        ' Shows a difference in one of two styles. The general style writes "Sobran:" or "Faltan:"
        ' with the absolute value; the per-method style writes a sign. Zero gives "Cuadrado " plus
        ' the currency text and ignores the format. For example, (-25.5, True,
        ' "$#,##0.00;($#,##0.00)") gives "Faltan:  $25.50", while (-25.5, False, same format)
        ' gives "($25.50)".
        If valor > 0 Then
            If cuadre_general Then
                texto = "Sobran:  " + valor.ToString(formato_numero)
            Else
                texto = "+" + valor.ToString(formato_numero)
            End If
            Return texto
        ElseIf valor < 0 Then
            If cuadre_general Then
                ' Multiplying by -1 makes "Faltan" show the size of the shortage rather than a
                ' negative number.
                texto = "Faltan:  " + (-1D * valor).ToString(formato_numero)
            Else
                texto = valor.ToString(formato_numero)
            End If
            Return texto
        Else 'diferencia = 0
            ' Callers that pass an empty currency get "Cuadrado " with a trailing space.
            Return "Cuadrado " + moneda
        End If
    End Function

    ''' <summary>
    ''' The company name appears only when more than one company exists. The title is refreshed when
    ''' the company form raises Actualizado.
    ''' </summary>
    Private Sub actualizar_titulo()
        If DORSANIA.Empresa.unica Then
            Me.Text = "Caja de " + Usuario.actual.nombre + " :: " + DORSANIA.Dal.Pg.ConnString.db
        Else
            Me.Text = "Caja de " + Usuario.actual.nombre + " - " + DORSANIA.Sesion.empresa.nombre + " :: " + DORSANIA.Dal.Pg.ConnString.db
        End If
    End Sub

#End Region

#Region " Editar "

    ''' <summary>
    ''' Editar una venta
    ''' </summary>
    ''' <param name="id"></param>
    ''' <remarks></remarks>
    Private Sub editar_venta(ByVal id As Integer)
        ' The sale is loaded only to read es_dolarizada. Dollarized sales always open in
        ' EditarVentaOperacion. Otherwise the type of the editor already registered for this id
        ' decides, and a sale with no registered EditarVenta falls to the EditarVentaOperacion
        ' branch.
        Dim ven As Venta = New Venta(id)
        ' When se_puede_abrir returns False for the registered reference, a new editor is created
        ' and registered under the id, so the next edit of the same sale reuses it.
        If ven.es_dolarizada Then
            Dim v As EditarVentaOperacion = Me.hijos_ventas.referencia(id)
            If Not se_puede_abrir(v) Then
                v = New EditarVentaOperacion(id, True)
                Me.hijos_ventas.registrar(v)
            End If
            v.Show()
            v.Focus()
        Else
            ' TypeOf on a missing reference is False, so this branch runs only when an EditarVenta
            ' is already registered for the id.
            If TypeOf Me.hijos_ventas.referencia(id) Is EditarVenta Then
                Dim v As EditarVenta = Me.hijos_ventas.referencia(id)
                If Not se_puede_abrir(v) Then
                    v = New EditarVenta(dtFecha.Value, id)
                    Me.hijos_ventas.registrar(v)
                End If
                v.Show()
                v.Focus()
            Else
                ' New sale editors here get no date, unlike EditarVenta, which receives the form's
                ' date.
                Dim v As EditarVentaOperacion = Me.hijos_ventas.referencia(id)
                If Not se_puede_abrir(v) Then
                    v = New EditarVentaOperacion(id, True)
                    Me.hijos_ventas.registrar(v)
                End If
                v.Show()
                v.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Editar un recibo de caja
    ''' </summary>
    ''' <param name="id">id</param>
    ''' <remarks></remarks>
    Private Sub editar_recibo(ByVal id As Integer)
        ' Reuses a registered receipt editor for the id, or creates and registers one, then brings
        ' it to the front.
        Dim rec As EditarReciboCaja = Me.hijos_recibos.referencia(id)
        If Not se_puede_abrir(rec) Then
            rec = New EditarReciboCaja(id)
            Me.hijos_recibos.registrar(rec)
        End If
        rec.Show()
        rec.Focus()
    End Sub

    ''' <summary>
    ''' Editar un ingreso de caja
    ''' </summary>
    ''' <param name="id"></param>
    ''' <remarks></remarks>
    Private Sub editar_ingreso(ByVal id As Integer)
        ' Cash-in editors receive the form's date together with the id.
        Dim i As EditarIngresoCaja = Me.hijos_ingresos.referencia(id)
        If Not se_puede_abrir(i) Then
            i = New EditarIngresoCaja(Me.dtFecha.Value, id)
            Me.hijos_ingresos.registrar(i)
        End If
        i.Show()
        i.Focus()
    End Sub

    ''' <summary>
    ''' Editar un egreso de caja (salida de efectivo)
    ''' </summary>
    ''' <param name="id"></param>
    ''' <remarks></remarks>
    Private Sub editar_salida(ByVal id As Integer)
        ' Cash-out editors are registered in hijos_egresos, whose Actualizar event reloads the
        ' list.
        Dim s As EditarSalidaCaja = Me.hijos_egresos.referencia(id)
        If Not se_puede_abrir(s) Then
            s = New EditarSalidaCaja(Me.dtFecha.Value, id)
            Me.hijos_egresos.registrar(s)
        End If
        s.Show()
        s.Focus()
    End Sub

#End Region

#Region " Eliminar "
    ''' <summary>
    ''' Eliminar una ventas existente
    ''' </summary>
    ''' <param name="id">id de la venta a eliminar</param>
    ''' <remarks></remarks>
    Private Sub eliminar_venta(ByVal id As Integer)
        ' Eliminar definitivamente una venta de la base de datos. Requiere permisos especiales
        Dim vta As New Venta(id)
        ' A printed sale is refused before any confirmation is asked; the printed flag comes from
        ' the freshly loaded sale, not from the grid.
        If vta.impresa Then
            MessageBox.Show(String.Format("No se puede eliminar {0} porque ya fue impresa.", vta.descripcion), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        ElseIf DialogResult.Yes = MessageBox.Show(String.Format(My.Resources.DeseaEliminar, "la venta No.", vta.numero), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then
            Try
                ' After deleting, the list is reloaded and any editor still open for that sale is
                ' closed, so it cannot keep showing a deleted document. The editor type is found
                ' with the same branching as in editar_venta.
                vta.delete()
                Me.cargar_lista()
                If vta.es_dolarizada Then
                    Dim v As EditarVentaOperacion = Me.hijos_ventas.referencia(vta.id)
                    If Not IsNothing(v) Then v.Close()
                ElseIf TypeOf Me.hijos_ventas.referencia(vta.id) Is EditarVenta Then
                    Dim v As EditarVenta = Me.hijos_ventas.referencia(vta.id)
                    If Not IsNothing(v) Then v.Close()
                Else
                    Dim v As EditarVentaOperacion = Me.hijos_ventas.referencia(vta.id)
                    If Not IsNothing(v) Then v.Close()
                End If
            Catch ex As Exception
                ' Every exception from the delete, the reload or the closing is shown here, so the
                ' caller's MesCerradoException handler only sees exceptions raised outside this
                ' Try.
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Eliminar un recibo de caja registrado previamente en db
    ''' </summary>
    ''' <param name="id"></param>
    ''' <remarks></remarks>
    Private Sub eliminar_recibo(ByVal id As Integer)
        ' Same printed rule as for sales: a printed receipt is refused without asking for
        ' confirmation.
        Dim rec As New ReciboCaja(id)
        If rec.impresa Then
            MessageBox.Show(String.Format("No se puede eliminar {0} porque ya fue impresa.", rec.descripcion), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        ElseIf DialogResult.Yes = MessageBox.Show(String.Format(My.Resources.DeseaEliminar, "el recibo No.", rec.numero), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then
            Try
                rec.delete()
                Me.cargar_lista()
                Dim f As EditarReciboCaja = Me.hijos_recibos.referencia(rec.id)
                If Not IsNothing(f) Then f.Close()
            Catch ex As Exception
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Eliminar un ingreso de caja
    ''' </summary>
    ''' <param name="id"></param>
    ''' <remarks></remarks>
    Private Sub eliminar_ingreso(ByVal id As Integer)
        ' Cash-ins and cash-outs have no printed check; after confirmation, any of them can be
        ' deleted.
        Dim i As New IngresoCaja(id)
        If DialogResult.Yes = MessageBox.Show(String.Format(My.Resources.DeseaEliminar, "el ingreso de caja No.", i.numero), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then
            Try
                i.delete()
                Me.cargar_lista()
                Dim f As EditarIngresoCaja = Me.hijos_ingresos.referencia(i.id)
                If Not IsNothing(f) Then f.Close()
            Catch ex As Exception
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Eliminar un egreso de caja (salida de efectivo)
    ''' </summary>
    ''' <param name="id"></param>
    ''' <remarks></remarks>
    Private Sub eliminar_salida(ByVal id As Integer)
        ' After the delete, the open cash-out editor for this id, if any, is closed.
        Dim s As New SalidaCaja(id)
        If DialogResult.Yes = MessageBox.Show(String.Format(My.Resources.DeseaEliminar, "la salida de caja No.", s.numero), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then
            Try
                s.delete()
                Me.cargar_lista()
                Dim f As EditarSalidaCaja = Me.hijos_egresos.referencia(s.id)
                If Not IsNothing(f) Then f.Close()
            Catch ex As Exception
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Eliminar varios documentos que esten seleccionados a la vez
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub eliminar_multiples()
        ' Proguntar si está seguro de querer eliminarlas a todas
        If DialogResult.No = MessageBox.Show("Desea eliminar las líneas seleccionadas?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then Exit Sub

        ' One confirmation covers the whole selection; each row is then turned into its business
        ' object by tipo and deleted on its own.
        For Each dr As DataGridViewRow In Me.dgvLista.SelectedRows
            Dim d As IBusinessObject = Nothing
            Dim id As Integer = CInt(dr.Cells(0).Value)
            ' The printed flag comes from grid column 9 and is cleared for cash-ins and cash-outs,
            ' so only sales and receipts can be refused as printed.
            Dim imprimida As Boolean = CBool(dr.Cells(9).Value)
            Dim eliminar As Boolean = True

            ' The rows are still bound to the old DataView, because the single reload happens
            ' after the loop.
            Select Case CStr(dr.Cells("tipo").Value)
                Case Caja.c_venta
                    d = New Venta(id)
                Case Caja.c_ingreso
                    d = New IngresoCaja(id)
                    imprimida = False
                Case Caja.c_salida
                    d = New SalidaCaja(id)
                    imprimida = False
                Case Caja.c_recibo
                    d = New ReciboCaja(id)
            End Select

            'revisar si se cumplen los requisitos
            If imprimida Then
                ' A printed document is reported and skipped, and the loop continues with the next
                ' row.
                MessageBox.Show(String.Format("No se pudo eliminar {0} porque ya fue impresa.", d.descripcion), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                eliminar = False
            End If

            'eliminar
            If eliminar Then
                Try
                    ' Only DORSANIA.Dal.Exception is caught per document. Any other exception
                    ' leaves the loop, so the remaining rows and the final cargar_lista are
                    ' skipped.
                    d.delete()
                Catch ex As DORSANIA.Dal.Exception
                    MessageBox.Show(String.Format("No se pudo eliminar {0}.", d.descripcion), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End Try
            End If
        Next

        ' One reload after all the deletions, instead of one per document.
        Me.cargar_lista()
    End Sub
#End Region

#Region " Eventos IU "
    ''' <summary>
    ''' Form-level keys: F3 opens or reuses the product search, Escape clears the search text and
    ''' refilters, F7 opens the company picker when more than one company exists, Alt+C closes the
    ''' form. A key already handled elsewhere is ignored.
    ''' </summary>
    Protected Overrides Sub Form_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.Handled Then Exit Sub
        ' The search form is kept in a field and reused while se_puede_abrir accepts it.
        If e.KeyCode = Keys.F3 Then
            If Not se_puede_abrir(Me.f_busqueda) Then
                Me.f_busqueda = New BusquedaProductos(False, True, False, 0)
            End If
            Me.f_busqueda.Show()
            Me.f_busqueda.Focus()
            e.Handled = True
            e.SuppressKeyPress = True
        ElseIf e.KeyCode = Keys.Escape Then
            ' Suppressing the key press keeps Escape from also reaching the focused control.
            e.SuppressKeyPress = True
            Me.txtBuscar.Clear()
            Me.filtrar()
            Me.txtBuscar.Focus()
        ElseIf e.KeyCode = Keys.F7 Then
            ' With a single company there is nothing to switch, so F7 does nothing.
            If DORSANIA.Empresa.unica Then Exit Sub
            If Not se_puede_abrir(Me.f_empresa) Then
                Me.f_empresa = New EmpresaActual
            End If
            Me.f_empresa.Show()
            Me.f_empresa.Focus()
            e.Handled = True
            e.SuppressKeyPress = True
        ElseIf e.KeyCode = Keys.C AndAlso e.Alt Then
            ' Alt+C closes the form, which in turn closes its observation and POS children.
            Me.Close()
        End If

        ' Enter is marked handled whatever branch ran above.
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Only the two single-instance children are closed here; editors in the Hijos registries are
    ''' left as they are.
    ''' </summary>
    Private Sub Caja_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Cerrar formularios hijos abiertos
        If Not IsNothing(Me.f_observacion) Then Me.f_observacion.Close()
        If Not IsNothing(Me.f_pos) Then Me.f_pos.Close()
    End Sub


    ''' <summary>
    ''' With several rows selected only Delete acts, as a bulk delete, and Enter is ignored. With
    ''' one row, Delete or Enter goes to the handler for that row's tipo.
    ''' </summary>
    Private Sub dgvLista_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvLista.KeyDown
        ' No selection means no target, so keys are ignored.
        If Me.dgvLista.SelectedRows.Count = 0 Then Exit Sub

        ' Borrado de muchas líneas a la vez
        If Me.dgvLista.SelectedRows.Count > 1 Then
            Try
                If e.KeyCode = Keys.Delete Then
                    Me.eliminar_multiples()
                End If
            Catch ex As MesCerradoException
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End Try
            Exit Sub
        End If

        ' ....Ya estamos en una sola fila...
        Dim id As Integer = CInt(Me.dgvLista.SelectedRows(0).Cells(0).Value)
        ' A MesCerradoException is shown as a warning-style message instead of propagating out of
        ' the key handler.
        Select Case CStr(Me.dgvLista.SelectedRows(0).Cells("tipo").Value)
            Case Caja.c_venta
                If e.KeyCode = Keys.Delete Then
                    Try
                        Me.eliminar_venta(id)
                    Catch ex As MesCerradoException
                        MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End Try
                ElseIf e.KeyCode = Keys.Enter Then
                    ' Suppressing the key press keeps the grid from moving to the next row when
                    ' Enter opens the editor.
                    e.SuppressKeyPress = True
                    Me.editar_venta(id)
                End If
            Case Caja.c_recibo
                If e.KeyCode = Keys.Delete Then
                    Try
                        Me.eliminar_recibo(id)
                    Catch ex As MesCerradoException
                        MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End Try
                ElseIf e.KeyCode = Keys.Enter Then
                    e.SuppressKeyPress = True
                    Me.editar_recibo(id)
                End If
            Case Caja.c_ingreso
                If e.KeyCode = Keys.Delete Then
                    Try
                        Me.eliminar_ingreso(id)
                    Catch ex As MesCerradoException
                        MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End Try
                ElseIf e.KeyCode = Keys.Enter Then
                    e.SuppressKeyPress = True
                    Me.editar_ingreso(id)
                End If
            Case Caja.c_salida
                If e.KeyCode = Keys.Delete Then
                    Try
                        Me.eliminar_salida(id)
                    Catch ex As MesCerradoException
                        MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End Try
                ElseIf e.KeyCode = Keys.Enter Then
                    e.SuppressKeyPress = True
                    Me.editar_salida(id)
                End If
        End Select
    End Sub

    ''' <summary>
    ''' A double click on a header (row index -1) is ignored.
    ''' </summary>
    Private Sub dgvLista_CellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvLista.CellDoubleClick
        If Not e.RowIndex = -1 Then

            ' The document comes from the first selected row rather than from e.RowIndex.
            Dim id As Integer = CInt(Me.dgvLista.SelectedRows(0).Cells(0).Value)
            Select Case CStr(Me.dgvLista.SelectedRows(0).Cells("tipo").Value)
                Case Caja.c_venta
                    Me.editar_venta(id)
                Case Caja.c_ingreso
                    Me.editar_ingreso(id)
                Case Caja.c_salida
                    Me.editar_salida(id)
                Case Caja.c_recibo
                    Me.editar_recibo(id)
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Every new document editor in this form receives Integer.MinValue as its id. Registering it
    ''' lets its Actualizar event reload this list.
    ''' </summary>
    Private Sub AgregarNuevaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AgregarNuevaToolStripMenuItem.Click
        ' Pedir esta fecha para nueva
        Dim v As New EditarVenta(dtFecha.Value, Integer.MinValue)
        Me.hijos_ventas.registrar(v)
        v.Show()
    End Sub

    ''' <summary>
    ''' The dollar sale editor receives no date, unlike the regular sale editor above.
    ''' </summary>
    Private Sub AgregarNuevaEnDólaresToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AgregarNuevaEnDólaresToolStripMenuItem.Click
        Dim v As New EditarVentaOperacion(Integer.MinValue, True)
        Me.hijos_ventas.registrar(v)
        v.Show()
    End Sub

    ''' <summary>
    ''' The list reload runs asynchronously, while the closing and the totals are refreshed at once;
    ''' calcular_totales runs again when the worker completes with the new date's rows.
    ''' </summary>
    Private Sub dtFecha_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtFecha.ValueChanged
        If Not Me.inicializado Then Exit Sub
        Me.cargar_lista()
        Me.cargar_corte()
        Me.calcular_totales()
    End Sub

    ''' <summary>
    ''' Copies the typed amount into m_corte on every keystroke. The guard keeps values set by
    ''' cargar_corte from being copied back.
    ''' </summary>
    Private Sub txtRealEfectivo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtRealEfectivo.TextChanged
        If Not Me.inicializado Then Exit Sub
        Me.m_corte.efectivo = txtRealEfectivo.Monto
    End Sub

    ''' <summary>
    ''' Saves the closing only for a single user and recomputes the differences in both cases. The
    ''' tarjeta, cheque and dollar handlers below follow the same pattern.
    ''' </summary>
    Private Sub txtRealEfectivo_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtRealEfectivo.Validated
        If CStr(Me.cbbUsuario.SelectedValue) <> TODOS Then Me.m_corte.update()
        Me.calcular_totales()
    End Sub
    Private Sub txtRealTarjeta_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtRealTarjeta.TextChanged
        If Not Me.inicializado Then Exit Sub
        Me.m_corte.tarjeta = txtRealTarjeta.Monto
    End Sub

    Private Sub txtRealTarjeta_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtRealTarjeta.Validated
        If CStr(Me.cbbUsuario.SelectedValue) <> TODOS Then Me.m_corte.update()
        Me.calcular_totales()
    End Sub
    Private Sub txtRealCheques_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtRealCheques.TextChanged
        If Not Me.inicializado Then Exit Sub
        Me.m_corte.cheque = txtRealCheques.Monto
    End Sub

    Private Sub txtRealCheques_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtRealCheques.Validated
        If CStr(Me.cbbUsuario.SelectedValue) <> TODOS Then Me.m_corte.update()
        Me.calcular_totales()
    End Sub

    Private Sub txtRealDolares_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtRealDolares.TextChanged
        If Not Me.inicializado Then Exit Sub
        Me.m_corte.dolares = txtRealDolares.Monto
    End Sub
    Private Sub txtRealDolares_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtRealDolares.Validated
        If CStr(Me.cbbUsuario.SelectedValue) <> TODOS Then Me.m_corte.update()
        Me.calcular_totales()
    End Sub

    Private Sub IngresoDeEfectivoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IngresoDeEfectivoToolStripMenuItem.Click
        Dim i As New EditarIngresoCaja(dtFecha.Value, Integer.MinValue)
        Me.hijos_ingresos.registrar(i)
        i.Show()
    End Sub
    Private Sub SalidaDeEfectivoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SalidaDeEfectivoToolStripMenuItem.Click
        Dim s As New EditarSalidaCaja(dtFecha.Value, Integer.MinValue)
        Me.hijos_egresos.registrar(s)
        s.Show()
    End Sub

    ''' <summary>
    ''' Runs for every cell that is painted, so colors follow the hidden tipo and impresa values of
    ''' each row.
    ''' </summary>
    Private Sub dgvLista_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles dgvLista.CellFormatting
        ' Cash-ins and cash-outs only change the text color. Sales and receipts get the printed
        ' background, and a voided sale then replaces it with OrangeRed and white text.
        Select Case CStr(Me.dgvLista.Rows(e.RowIndex).Cells("tipo").Value)
            Case c_ingreso
                e.CellStyle.ForeColor = Me.FORECOLOR_INGRESO
            Case c_salida
                e.CellStyle.ForeColor = Me.FORECOLOR_SALIDA
            Case c_venta
                If CBool(Me.dgvLista.Rows(e.RowIndex).Cells(9).Value) Then
                    e.CellStyle.BackColor = Me.BACKCOLOR_IMPRESA
                    e.CellStyle.SelectionBackColor = Me.SELBACKCOLOR_IMPRESA
                End If
                If CBool(Me.dgvLista.Rows(e.RowIndex).Cells("anulado").Value) Then
                    e.CellStyle.BackColor = Color.OrangeRed
                    e.CellStyle.ForeColor = Color.White
                End If
            Case c_recibo
                If CBool(Me.dgvLista.Rows(e.RowIndex).Cells(9).Value) Then
                    e.CellStyle.BackColor = Me.BACKCOLOR_IMPRESA
                    e.CellStyle.SelectionBackColor = Me.SELBACKCOLOR_IMPRESA
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Only sale rows in the selection are toggled, each one independently, so a mix of printed and
    ''' unprinted sales swaps states. The first selected id is then reselected after the reload.
    ''' </summary>
    Private Sub MarcarQuitarImpresaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MarcarQuitarImpresaToolStripMenuItem.Click
        Dim id As Integer
        If Not Me.dgvLista.SelectedRows.Count = 0 Then
            id = CInt(Me.dgvLista.SelectedRows(0).Cells(0).Value)
            For Each r As DataGridViewRow In Me.dgvLista.SelectedRows
                If CStr(r.Cells("tipo").Value) = Caja.c_venta Then
                    marcar_quitar_impresa(CInt(r.Cells(0).Value), Caja.c_venta)
                End If
            Next
            ' Passes the first selected row's id, which may belong to a row of a type that was not
            ' toggled.
            Me.lista_actualizada(id)
        End If
    End Sub

    ''' <summary>
    ''' The list already holds every user's documents for the date, so a user change only refilters,
    ''' loads that user's closing and recomputes totals, without a new query.
    ''' </summary>
    Private Sub cbbUsuario_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbbUsuario.SelectedIndexChanged
        If Not Me.inicializado Then Exit Sub
        ' Quick observations are disabled in the all-users view because that closing is never
        ' saved.
        If Me.cbbUsuario.SelectedValue.Equals(TODOS) Then
            Me.AgregarToolStripMenuItem.Enabled = False
        Else
            Me.AgregarToolStripMenuItem.Enabled = True
        End If
        Me.filtrar()
        Me.cargar_corte()
        Me.calcular_totales()
    End Sub

#Region "Background Worker"
    ''' <summary>
    ''' Runs on the worker thread. Only the date is passed to lista_caja, which is why user
    ''' filtering is done later in filtrar.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        ' The result is kept in a field rather than returned, and e.Result carries the id to
        ' select.
        Me.dv = New DataView(Venta.lista_caja(Me.dtFecha.Value))
        e.Result = e.Argument
    End Sub

    ''' <summary>
    ''' Runs on the UI thread after the query. It binds the new view, sorts it, re-enables the user
    ''' combo, filters, recomputes totals and finally reselects the requested id.
    ''' </summary>
    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        Me.dgvLista.DataSource = Me.dv
        ' Sorting by numero after binding sets the grid's row order.
        Me.dv.Sort = "numero"
        Me.cbbUsuario.Enabled = True
        Me.dgvLista.ClearSelection()
        Me.filtrar()
        Me.calcular_totales()

        'buscar si tiene que seleccionarse una
        If CInt(e.Result) > 0 Then
            ' Selects the matching row and makes it the current cell, which scrolls it into view.
            For Each r As DataGridViewRow In Me.dgvLista.Rows
                If CInt(r.Cells(0).Value) = CInt(e.Result) Then
                    r.Selected = True
                    Me.dgvLista.CurrentCell = r.Cells(1)
                End If
            Next
        End If

        ' Resets the cursor to the default.
        Me.Cursor = Cursors.Default
    End Sub

#End Region

    ''' <summary>
    ''' Filters on each keystroke once the form is initialized.
    ''' </summary>
    Private Sub txtBuscar_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBuscar.TextChanged
        If Not Me.inicializado Then Exit Sub
        Me.filtrar()
    End Sub

    ''' <summary>
    ''' The totals are recomputed too, because lblVentas sums only the rows that remain visible.
    ''' </summary>
    Private Sub cbbTipo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbbTipo.SelectedIndexChanged
        If Not Me.inicializado Then Exit Sub
        Me.filtrar()
        Me.calcular_totales()
    End Sub

    ''' <summary>
    ''' Leaving the grid clears the selection, which also blanks the payment detail label through
    ''' SelectionChanged.
    ''' </summary>
    Private Sub dgvLista_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvLista.Leave
        Me.dgvLista.ClearSelection()
    End Sub

    ''' <summary>
    ''' Agregar recibo de caja
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub AgregarNuevoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AgregarNuevoToolStripMenuItem.Click
        ' New receipts receive only the Integer.MinValue id.
        Dim r As New EditarReciboCaja(Integer.MinValue)
        Me.hijos_recibos.registrar(r)
        r.Show()
    End Sub


    ''' <summary>
    ''' Marcar o desmarcar como impresos todos los documentos seleccionados
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub MarcarQuitarImpresoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MarcarQuitarImpresoToolStripMenuItem.Click
        ' Same toggle as for sales, applied to receipt rows only; the first selected id is
        ' reselected after the reload.
        Dim id As Integer

        If Not Me.dgvLista.SelectedRows.Count = 0 Then
            id = CInt(Me.dgvLista.SelectedRows(0).Cells(0).Value)
            For Each r As DataGridViewRow In Me.dgvLista.SelectedRows
                If CStr(r.Cells("tipo").Value) = Caja.c_recibo Then
                    Me.marcar_quitar_impresa(CInt(r.Cells(0).Value), Caja.c_recibo)
                End If
            Next
            Me.lista_actualizada(id)
        End If
    End Sub

    ''' <summary>
    ''' The observation form edits the current m_corte. If cargar_corte later replaces m_corte, an
    ''' already open form keeps the object it was created with.
    ''' </summary>
    Private Sub AgregarToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AgregarToolStripMenuItem.Click
        If Not se_puede_abrir(Me.f_observacion) Then
            Me.f_observacion = New EditarObservacion(Me.m_corte)
        End If
        Me.f_observacion.Show()
        Me.f_observacion.Focus()
    End Sub

    ''' <summary>
    ''' Shows cheque and card details for a single selected sale or receipt. Each new selection
    ''' loads the document by id.
    ''' </summary>
    Private Sub dgvLista_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvLista.SelectionChanged
        ' Zero or several selected rows blank the label.
        If Me.dgvLista.SelectedRows.Count = 0 OrElse Me.dgvLista.SelectedRows.Count > 1 Then
            Me.lblDetallePago.Text = String.Empty
            Exit Sub
        End If

        Dim detalle_pago As String = String.Empty
        Select Case CStr(Me.dgvLista.SelectedRows(0).Cells("tipo").Value)
            Case Caja.c_venta
                ' Sale details put each label on its own line and prefix the card details with the
                ' card provider; a blank line separates cheque and card.
                Dim vta = New Venta(CInt(Me.dgvLista.SelectedRows(0).Cells(0).Value))
                If Not String.IsNullOrEmpty(vta.detalle_cheque) Then
                    detalle_pago &= "Cheque: " + ControlChars.NewLine + vta.detalle_cheque
                End If
                If Not String.IsNullOrEmpty(vta.detalle_tarjeta) Then
                    If Not String.IsNullOrEmpty(detalle_pago) Then detalle_pago &= ControlChars.NewLine + ControlChars.NewLine
                    detalle_pago &= "Tarjeta: " + ControlChars.NewLine + vta.proveedor_tarjeta + " " + vta.detalle_tarjeta
                End If
            Case Caja.c_recibo
                ' Receipt details keep each label on the same line as its value.
                Dim recibo = New ReciboCaja(CInt(Me.dgvLista.SelectedRows(0).Cells(0).Value))
                If Not String.IsNullOrEmpty(recibo.detalle_cheque) Then
                    detalle_pago &= "Cheque: " + recibo.detalle_cheque
                End If
                If Not String.IsNullOrEmpty(recibo.detalle_tarjeta) Then
                    If Not String.IsNullOrEmpty(detalle_pago) Then detalle_pago &= ControlChars.NewLine + ControlChars.NewLine
                    detalle_pago &= "Tarjeta: " + recibo.detalle_tarjeta
                End If
            Case Else
                detalle_pago = String.Empty
        End Select
        Me.lblDetallePago.Text = detalle_pago
    End Sub

    ''' <summary>
    ''' The POS form is reused while se_puede_abrir accepts it, and Show is skipped when the
    ''' instance is already disposed.
    ''' </summary>
    Private Sub PuntoDeVentaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PuntoDeVentaToolStripMenuItem.Click
        If Not se_puede_abrir(Me.f_pos) Then
            Me.f_pos = New Pos
        End If
        ' The POS form's actualizado event reloads this list through pos_actualizado.
        If Not Me.f_pos.IsDisposed Then
            Me.f_pos.Show()
        End If
    End Sub
#End Region

#Region " Hijos "
    ''' <summary>
    ''' Handles Actualizar from all four registries. cargar_lista starts an asynchronous reload that
    ''' reselects the id when it completes; the loop below runs at once, against the rows bound
    ''' before that reload.
    ''' </summary>
    Private Sub lista_actualizada(ByVal id As Object) Handles hijos_ventas.Actualizar, hijos_ingresos.Actualizar, hijos_egresos.Actualizar, hijos_recibos.Actualizar
        Me.cargar_lista(CInt(id))

        For Each r As DataGridViewRow In Me.dgvLista.Rows
            ' Equals on boxed values matches only when both have the same type, so an Integer 5
            ' does not equal a Long 5.
            If r.Cells(0).Value.Equals(id) Then
                r.Selected = True
                Me.dgvLista.CurrentCell = r.Cells(1)
            End If
        Next
    End Sub
#End Region

#Region " Empresa "
    ''' <summary>
    ''' Company changes from the F7 form only refresh the title.
    ''' </summary>
    Private Sub cambio_empresa() Handles f_empresa.Actualizado
        Me.actualizar_titulo()
    End Sub
#End Region

#Region " POS "
    ''' <summary>
    ''' Any POS update triggers a full reload without selecting a row.
    ''' </summary>
    Private Sub pos_actualizado() Handles f_pos.actualizado
        Me.cargar_lista()
    End Sub
#End Region

#Region " Impresión "
    ''' <summary>
    ''' Builds a DataSet with two tables: Resumen, a single row holding system, counted and
    ''' difference values per payment method, and Corte, the per-document detail from the database.
    ''' It then prepares the cortes_caja report; the preview opens later, in
    ''' CorteCajaRenderCompleted.
    ''' </summary>
    Private Sub ImprimirCorteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImprimirCorteToolStripMenuItem.Click
        ' datatable con valores del cierre
        Dim tDecimal As Type = Type.GetType("System.Decimal")
        Dim tString As Type = Type.GetType("System.String")
        ' Difference columns are strings because they hold the text of formato_diferencia, not
        ' numbers.
        Dim cuadre As New DataTable("Resumen")
        With cuadre.Columns
            .Add("EfvoSistema", tDecimal)
            .Add("EfvoReal", tDecimal)
            .Add("EfvoDiferencia", tString)
            .Add("TarjetaSistema", tDecimal)
            .Add("TarjetaReal", tDecimal)
            .Add("TarjetaDiferencia", tString)
            .Add("ChequesSistema", tDecimal)
            .Add("ChequesReal", tDecimal)
            .Add("ChequesDiferencia", tString)
            .Add("DolaresSistema", tDecimal)
            .Add("DolaresReal", tDecimal)
            .Add("DolaresDiferencia", tString)
            .Add("TotalDiferencia", tString)
        End With

        ' indexar
        Dim efectivo_sistema As Decimal = Venta.total_efectivo(Me.dtFecha.Value, Me.cbbUsuario.SelectedValue)
        Dim tarjeta_sistema As Decimal = Venta.total_tarjeta(Me.dtFecha.Value, Me.cbbUsuario.SelectedValue)
        Dim cheques_sistema As Decimal = Venta.total_cheque(Me.dtFecha.Value, Me.cbbUsuario.SelectedValue)
        Dim dolares_sistema As Decimal = Venta.total_pago_dolares(Me.dtFecha.Value, Me.cbbUsuario.SelectedValue)

        'calcular diferencia
        Dim efectivo_diferencia As String = Me.formato_diferencia(Me.m_corte.efectivo - efectivo_sistema, "", True)
        Dim tarjeta_diferencia As String = Me.formato_diferencia(Me.m_corte.tarjeta - tarjeta_sistema, "", True)
        Dim cheques_diferencia As String = Me.formato_diferencia(Me.m_corte.cheque - cheques_sistema, "", True)
        Dim dolares_diferencia As String = Me.formato_diferencia(Me.m_corte.dolares - dolares_sistema, "Dólares", True, "$#,##0.00;($#,##0.00)")

        'calcular cuadre
        Dim dif_cuadre As Decimal = (Me.m_corte.efectivo - efectivo_sistema) + (Me.m_corte.tarjeta - tarjeta_sistema) + (Me.m_corte.cheque - cheques_sistema)
        Dim total_diferencia As String = Me.formato_diferencia(dif_cuadre, DORSANIA.Sesion.MonedaPrimaria.plural, True)

        ' Agregar datos
        cuadre.Rows.Add(efectivo_sistema, Me.m_corte.efectivo, efectivo_diferencia, tarjeta_sistema, Me.m_corte.tarjeta, tarjeta_diferencia, cheques_sistema, Me.m_corte.cheque, cheques_diferencia, dolares_sistema, Me.m_corte.dolares, dolares_diferencia, total_diferencia)

        ' Datset del dato del corte
        Dim corte As New DataSet
        corte.Tables.Add(cuadre)

        ' Cargar corte
        Dim tCorte As DataTable
        ' The all-users view prints the general closing; otherwise the selected user's closing.
        If CStr(Me.cbbUsuario.SelectedValue) = TODOS Then
            ' Kept in a field because the Usuario parameter is only read later, in
            ' CorteCajaGetReportParameter.
            Me.usuario_actual = " General"
            ' The result of Venta.corte_general for the date is passed to Query.tabla, which
            ' returns the table.
            tCorte = DORSANIA.Dal.Pg.Query.tabla(Venta.corte_general(Me.dtFecha.Value), "tabla")
        Else
            Dim usuario_sesion As Usuario = Usuario.actual
            ' The title names the user selected in the combo, the same user the data come
            ' from.
            Me.usuario_actual = " de " + Me.cbbUsuario.Text
            tCorte = DORSANIA.Dal.Pg.Query.tabla(Venta.corte_usuario(Me.dtFecha.Value, Me.cbbUsuario.SelectedValue.ToString), "tabla")
        End If
        ' The table is renamed so that the DataSet holds one table named Resumen and one named
        ' Corte.
        tCorte.TableName = "Corte"
        corte.Tables.Add(tCorte)

        ' Mostrar
        Try
            ' Crear instancia
            Me.Impresion = New PerpetuumSoft.Reporting.Components.InlineReportSlot
            ' prepararCombinado wires the report manager, the slot, the DataSet and the template
            ' name together before Prepare runs.
            Formato.prepararCombinado(Me.ReportManager1, Me.Impresion, corte, "cortes_caja")

            ' Generar
            Me.Impresion.Prepare()
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' The report asks for its parameters while rendering: the long date, the user caption built in
    ''' the print handler, and the closing's notes.
    ''' </summary>
    Private Sub CorteCajaGetReportParameter(ByVal sender As Object, ByVal e As PerpetuumSoft.Reporting.Components.GetReportParameterEventArgs) Handles Impresion.GetReportParameter
        e.Parameters("Fecha").Value = Me.dtFecha.Value.ToLongDateString
        e.Parameters("Usuario").Value = Me.usuario_actual
        ' Notes come from m_corte, the closing of the date and user currently shown.
        e.Parameters("Comentario").Value = "Observaciones: " + ControlChars.NewLine + Me.m_corte.notas
    End Sub

    ''' <summary>
    ''' Opens a maximized preview owned by this form, with export, open, refresh, save and designer
    ''' hidden, in single-page view; an exception while opening is swallowed.
    ''' </summary>
    Private Sub CorteCajaRenderCompleted(ByVal sender As Object, ByVal e As System.EventArgs) Handles Impresion.RenderCompleted
        Try
            Dim f As New PerpetuumSoft.Reporting.View.PreviewForm(Me.Impresion)
            f.Icon = My.Resources.caja
            With f.ReportViewer
                .ShowExport = False
                .ShowOpen = False
                .ShowRefresh = False
                .ShowSave = False
                .ShowDesigner = False
                ' Switches the viewer to single-page mode before the form is shown.
                .Actions("SinglePage").ExecuteAction()
            End With
            f.WindowState = FormWindowState.Maximized
            f.Show(Me)
        Catch ex As Exception
            ' Do nothing
        End Try
    End Sub

#Region " Impresión "
    ' PRIVATE Y PROTECTED =================================================
    Private WithEvents ImpresionFactura As PerpetuumSoft.Reporting.Components.FileReportSlot
    ''' <summary>
    ''' The batch invoice template is looked up in the "formatos" folder under the application's
    ''' startup path.
    ''' </summary>
    Private Const ARCHIVO_IMPRESION As String = "impresion_factura_batch.rst"

    ' CONOCIDAS =======================================
    Private MAX_LINEAS As Integer
    ''' <summary>
    ''' Rebuilt by crear_esquema_tablas on each batch print and published to the report manager as
    ''' the "Datos" source.
    ''' </summary>
    Private datos As DataSet
    ' =================================================

#End Region

#Region "  Impresion Batch "

    ''' <summary>
    ''' Disparar la impresión de los resultados
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ImprimirSelecciónToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImprimirSelecciónToolStripMenuItem.Click
        ' cargar el template
        If Not Me.cargar_template() Then Exit Sub

        'Cargar datos
        Me.cargar_datos_impresion()

        ' procesar impresión
        If IsNothing(Me.ImpresionFactura) Then Exit Sub
        ' Runs only after the template has loaded and the data are filled; the preview opens when
        ' the report raises RenderCompleted.
        Try
            Me.ImpresionFactura.Prepare()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Ya tenemos el archivo, proceder a mostrar el reporte
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ImpresionFacturaRenderCompleted(ByVal sender As Object, ByVal e As System.EventArgs) Handles ImpresionFactura.RenderCompleted
        ' Mostrar Form
        Try
            ' The preview has no owner-set options and is shown non-modally; an
            ' InvalidOperationException while opening it is ignored.
            Dim f As New PerpetuumSoft.Reporting.View.PreviewForm(Me.ImpresionFactura)
            f.Show(Me)
        Catch ex As InvalidOperationException
            ' Do Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Quitar el template actual y cargar el seleccionado en el ComboBox FORMATOS
    ''' </summary>
    ''' <returns>Boolean: True si carga satisfactorimante el template</returns>
    ''' <remarks></remarks>
    Private Function cargar_template() As Boolean
        ' Quitar los elementos del ReportManager
        Me.ReportManager1.Reports.Clear()

        ' Crear el reporte
        Me.ImpresionFactura = New PerpetuumSoft.Reporting.Components.FileReportSlot
        Me.ImpresionFactura.FilePath = IO.Path.Combine(Application.StartupPath, "formatos", ARCHIVO_IMPRESION)

        ' When the file is missing, the slot is created but never added, and the False result
        ' makes the caller stop.
        If Not New IO.FileInfo(Me.ImpresionFactura.FilePath).Exists Then
            ' Revisar que exista fisicamente el archivo
            MessageBox.Show(String.Format("No se puede mostrar el reporte porque no se encontró el archivo '{0}'.", Me.ImpresionFactura.FilePath), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        Else
            ' Agregar
            Me.ReportManager1.Reports.Add(Me.ImpresionFactura)
            Return True
        End If

    End Function

    ''' <summary>
    ''' Refills the batch-print DataSet from the selected rows. Only sale rows are printed;
    ''' receipts, cash-ins and cash-outs in the selection are skipped. Each sale adds one header row
    ''' and its detail lines.
    ''' </summary>
    Private Sub cargar_datos_impresion()
        ' Esquema de tablas definido con autoincrement = False
        ' para evitar cambios en la estructura del DT, también
        ' se puede definir para cada consulta con ordinales

        ' Cabecera
        Me.crear_esquema_tablas()
        ' Clearing the data sources drops the previous print's data before "Datos" is registered
        ' again.
        ReportManager1.DataSources.Clear()

        ' Por cada registro seleccionado -------------------------------
        For Each r As DataGridViewRow In Me.dgvLista.SelectedRows
            ' Rows are read in selection order, so the header rows follow that order.
            Select Case CStr(r.Cells("tipo").Value)
                Case Caja.c_venta
                    'Cabecera
                    Dim v As New Venta(CInt(r.Cells("id").Value))
                    ' The header row must be added before its lines, because the foreign key
                    ' rejects detail rows whose invoice id is missing. total_descuento holds the
                    ' negated sum of discounts and returns; for example 10 and 5 give -15.
                    ' total_letras is the text spell_numero returns for the total.
                    Me.datos.Tables("Facturas").Rows.Add(
                                    v.id,
                                    v.numero,
                                    v.nombre,
                                    v.direccion,
                                    v.nit,
                                    v.fecha_emision,
                                    -(v.total_descuento + v.total_devoluciones),
                                    v.total,
                                    spell_numero(v.total, "QUETZAL", "QUETZALES"),
                                    v.concepto,
                                    v.anulado)

                    ' Detalle
                    Dim lv As Npgsql.NpgsqlDataReader = LineaVenta.impresion_reader(v.id, v.es_dolarizada)
                    ' A sale without lines still gets its header row.
                    If lv.HasRows Then
                        ' Formatos del detalle
                        Dim colProducto As Integer = 2
                        Dim colNombre As Integer = 3
                        Dim colCantidad As Integer = 1
                        Dim colPrecio As Integer = 4
                        Dim colDescuento As Integer = 5
                        Dim colSubtotal As Integer = 6
                        Dim colIDFactura As Integer = 7

                        While lv.Read
                            With lv
                                Me.datos.Tables("Detalle").Rows.Add(
                                                .GetString(colProducto),
                                                .GetString(colNombre),
                                                .GetDecimal(colCantidad),
                                                .GetDecimal(colPrecio),
                                                .GetDecimal(colDescuento),
                                                .GetDecimal(colSubtotal),
                                                .GetInt32(colIDFactura))
                            End With
                        End While
                    End If
                    ' The reader is closed whether or not it returned rows.
                    lv.Close()
            End Select
        Next

        ' The name "Datos" is the key under which the report manager publishes the DataSet to the
        ' report.
        ReportManager1.DataSources("Datos") = Me.datos

    End Sub

    ''' <summary>
    ''' Crear la base de datos auxiliar con un esquema de tablas y relaciones
    ''' que soporte todos los reportes
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub crear_esquema_tablas()
        ' Struct
        ' Cabecera: creadas con autoincrement = False;
        '           con pKeys y relaciones

        ' Creación de tipos de datos para mayor eficiencia
        Dim tString As Type = Type.GetType("System.String")
        Dim tDecimal As Type = Type.GetType("System.Decimal")
        Dim tInt32 As Type = Type.GetType("System.Int32")
        Dim tBoolean As Type = Type.GetType("System.Boolean")

        ' ------------------------------------------------------
        ' DataTable de Cabecera
        ' ------------------------------------------------------
        Me.datos = New DataSet("Datos")
        Dim Cabecera As New DataTable("Facturas")

        ' Columnas de la tabla
        With Cabecera.Columns
            ' The column order must match the positional Rows.Add in cargar_datos_impresion.
            .Add("id", tInt32)
            .Add("numero", tString)
            .Add("nombre_factura", tString)
            .Add("direccion_factura", tString)
            .Add("nit", tString)
            .Add("fecha", Type.GetType("System.DateTime"))
            .Add("total_descuento", tDecimal)
            .Add("total", tDecimal)
            .Add("total_letras", tString)
            .Add("observaciones", tString)
            .Add("anulado", tBoolean)
        End With

        ' Definir el DataTable
        Me.datos.Tables.Add(Cabecera)
        ' ------------------------------------------------------


        ' ------------------------------------------------------
        ' DataTable de Detalle
        ' ------------------------------------------------------
        Dim Detalle As New DataTable("Detalle")

        ' Columnas de la tabla
        With Detalle.Columns
            .Add("producto", tString)
            .Add("nombre", tString)
            .Add("cantidad", tDecimal)
            .Add("precio", tDecimal)
            .Add("descuento", tDecimal)
            .Add("subtotal", tDecimal)
            ' The foreign key column is named with c_venta and holds the invoice id read from
            ' reader column 7.
            .Add(c_venta, tInt32)
        End With

        ' Definir el DataTable
        Me.datos.Tables.Add(Detalle)
        ' ------------------------------------------------------


        ' ------------------------------------------------------
        ' Crear las relaciones para usar solo una fuente
        ' ------------------------------------------------------
        ' MASTER = [TABLA BASE] // Facturas
        ' DETALLE = [SE RELACIONA A LA BASE] // Detalle
        Dim Master As DataTable = Me.datos.Tables("Facturas")           ' Cabecera de Facturas
        Dim Detail As DataTable = Me.datos.Tables("Detalle")           ' Detalle de Facturas

        ' Establecer la relación
        Master.Constraints.Add("pkey", Master.Columns("id"), True)
        ' The constraint requires every detail row's venta value to exist as a Facturas id; a line
        ' whose id differs from its header is rejected.
        Detail.Constraints.Add("fkey", Master.Columns("id"), Detail.Columns(Caja.c_venta))
        Dim rFacturaDetalle As DataRelation
        ' The relation lets the report walk from each invoice header to its lines through a single
        ' data source.
        rFacturaDetalle = New DataRelation("FacturaDetalle", Master.Columns("id"), Detail.Columns(Caja.c_venta), True)
        Me.datos.Relations.Add(rFacturaDetalle)
        ' ---------------------------------------------------------
    End Sub

#End Region

#End Region

End Class
End Namespace
