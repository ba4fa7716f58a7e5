' Shows the ledger of one accounting account as two grids, debits and credits, for a date range, a
' fiscal or administrative book and an optional scenario. Changing the dates, book or scenario
' rebuilds both grids through cargar_listas and then recomputes the totals. The search box filters
' both views, and the subtotals are summed with the same filter expression. Double-click, Enter,
' F1 or F2 open the source document or its journal entry in an editor kept in one Hijos registry
' per document kind, and every registry's Actualizar event reloads the ledger. Delete removes
' documents after a permission check, and printing feeds the ledger table to a report preview.
Namespace Gui
Public Class HistorialCuentaContable
    Implements IFormHijo

    ''' <summary>
    ''' Declared to satisfy IFormHijo; no code here raises it.
    ''' </summary>
    Public Event Actualizado As IFormHijo.ActualizadoEventHandler Implements IFormHijo.Actualizado
    ''' <summary>
    ''' Public so the opener can assign its own form; when that form closes, padre_cerrado closes
    ''' this ledger too.
    ''' </summary>
    Public WithEvents padre As Form
    ''' <summary>
    ''' Registries of open editor windows, one per document kind. Each is declared WithEvents so
    ''' that its Actualizar event reaches the actualizar handler at the end of the class.
    ''' </summary>
    Private WithEvents hijos_partidas As Hijos
    Private WithEvents hijos_compras As Hijos
    Private WithEvents hijos_ventas As Hijos
    Private WithEvents hijos_notas_ventas As Hijos
    Private WithEvents hijos_polizas As Hijos
    Private WithEvents hijos_gastos As Hijos
    Private WithEvents hijos_transacciones As Hijos
    Private WithEvents hijos_retenciones As Hijos
    Private WithEvents hijos_retenciones_isr As Hijos
    Private WithEvents hijos_retenciones_isr_emitidas As Hijos
    Private WithEvents hijos_retenciones_isr_no_residentes As Hijos
    Private WithEvents hijos_compras_dolares As Hijos
    Private WithEvents hijos_boletas_sueldos As Hijos
    ''' <summary>
    ''' Values kept only for Historial_GetReportParameter: the final balance from calcular_totales,
    ''' the scenario text ("" for the placeholder) and the fiscal flag.
    ''' </summary>
    Private _saldo_final_reporte As Decimal
    Private _escenario_reporte As String
    Private _es_fiscal As Boolean
    ''' <summary>
    ''' Both texts fill cbbTipo. tipo_fiscal compares the selected item with cFiscal, so changing
    ''' either text changes which book is queried.
    ''' </summary>
    Private cFiscal As String = "Fiscal"
    Private cAdministrativo As String = "Administrativo"
    Private m_cuenta As CuentaContable
    ''' <summary>
    ''' Stays False until the constructor finishes, so the ValueChanged and SelectedIndexChanged
    ''' handlers do not reload while the constructor sets the pickers and combos.
    ''' </summary>
    Private inicializado As Boolean

    ''' <summary>
    ''' Order matters. The grid columns and combos must exist before any query, because
    ''' cargar_listas and calcular_totales read cbbTipo and cbbEscenario. m_cuenta must be set
    ''' before actualizar_titulo and cargar_listas.
    ''' </summary>
    Public Sub New(cuenta As CuentaContable, al As Date)

        InitializeComponent()
        crear_columnas(dgvDebe)
        crear_columnas(dgvHaber)
        Me.cargar_cbb()
        Me.id = cuenta.id


        ' These session values are overwritten below by the month of al; they first give
        ' ajustar_fecha a year to bound dtAl to.
        dtAl.Value = Sesion.rango_al
        dtDel.Value = Sesion.rango_del

        Me.ajustar_fecha()
        m_cuenta = cuenta
        actualizar_titulo()

        Me.hijos_compras = New Hijos(Me)
        ' Sales editors use the session-wide registry, not a new one, so a sale already opened
        ' from another window is reused here.
        Me.hijos_ventas = Sesion.hijosVentas
        Me.hijos_notas_ventas = New Hijos(Me)
        Me.hijos_polizas = New Hijos(Me)
        Me.hijos_gastos = New Hijos(Me)
        Me.hijos_transacciones = New Hijos(Me)
        Me.hijos_retenciones = New Hijos(Me)
        Me.hijos_retenciones_isr = New Hijos(Me)
        Me.hijos_retenciones_isr_emitidas = New Hijos(Me)
        Me.hijos_retenciones_isr_no_residentes = New Hijos(Me)
        Me.hijos_boletas_sueldos = New Hijos(Me)
        Me.hijos_compras_dolares = New Hijos(Me)
        Me.hijos_partidas = New Hijos(Me)

        ' establece fechas
        dtDel.Value = New Date(al.Year, al.Month, 1)
        ' dtAl is still bounded to the year of the session range. If al falls in another year the
        ' assignment throws, so the bounds are recomputed from the new dtDel and the assignment is
        ' retried.
        Try
            dtAl.Value = al
        Catch ex As ArgumentOutOfRangeException
            Me.ajustar_fecha()
            dtAl.Value = al
        End Try

        ' Load the rows before the totals, because calcular_totales reads the grid row counts and
        ' actualizar_subtotales reads the grid data sources.
        Me.cargar_listas()
        Me.calcular_totales()

        Me.Size = New Size(925, 650)
        inicializado = True

        Me.Icon = My.Resources.compras
    End Sub

#Region "ITipoLista"
    Public Property id As Integer Implements IFormHijo.id


    ''' <summary>
    ''' Builds the same eight columns on either grid. The Name values id, monto, anulado, modulo and
    ''' tipodoc are the keys used by every Cells("...") lookup in this class. Cells are matched to
    ''' the data by DataPropertyName because AutoGenerateColumns is off.
    ''' </summary>
    Private Sub crear_columnas(ByVal lista As DataGridView)
        With lista
            .AutoGenerateColumns = False
            .Columns.AddRange(New DataGridViewColumn() {New DataGridViewTextBoxColumn(),
                                                        New DataGridViewTextBoxColumn(),
                                                         New DataGridViewTextBoxColumn(),
                                                        New DataGridViewTextBoxColumn(),
                                                        New DataGridViewTextBoxColumn(),
                                                        New DataGridViewTextBoxColumn(),
                                                        New DataGridViewTextBoxColumn(),
                                                         New DataGridViewTextBoxColumn()})

            .Columns(0).DataPropertyName = "id"
            .Columns(0).Name = "id"
            .Columns(0).Visible = False

            .Columns(1).DataPropertyName = "fecha"
            .Columns(1).HeaderText = "Fecha"
            .Columns(1).DefaultCellStyle.Format = "dd/MM/yyyy"
            .Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(1).Width = 70

            .Columns(2).DataPropertyName = "numero"
            .Columns(2).HeaderText = "Número"
            .Columns(2).Width = 80

            .Columns(3).DataPropertyName = "descripcion"
            .Columns(3).HeaderText = "Descripción"
            .Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

            .Columns(4).DataPropertyName = "monto"
            .Columns(4).HeaderText = "Monto"
            .Columns(4).Name = "monto"
            .Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            ' Negative amounts show in parentheses and zero as 0.00; for example -1234.5 shows as
            ' (1,234.50).
            .Columns(4).DefaultCellStyle.Format = "#,##0.00;(#,##0.00);0.00"
            .Columns(4).Width = 80

            .Columns(5).DataPropertyName = "anulado"
            .Columns(5).Name = "anulado"
            .Columns(5).Visible = False

            .Columns(6).DataPropertyName = "modulo"
            .Columns(6).Name = "modulo"
            .Columns(6).Visible = False

            .Columns(7).DataPropertyName = "tipodoc"
            .Columns(7).Name = "tipodoc"
            .Columns(7).Visible = False
        End With
    End Sub

    ''' <summary>
    ''' Each call replaces the grid's DataSource with a new DataView, which drops any RowFilter
    ''' already set. That is why callers that must keep the search text call filtrar afterwards. The
    ''' scenario combo text is passed as shown, placeholder included.
    ''' </summary>
    Private Sub cargar_listas()
        Dim vista As DataView = New DataView(CuentaContable.mayor_debe(m_cuenta.id, dtDel.Value, dtAl.Value, tipo_fiscal, cbbEscenario.SelectedItem.ToString))
        With dgvDebe
            .DataSource = vista
            .ClearSelection()
        End With

        vista = New DataView(CuentaContable.mayor_haber(m_cuenta.id, dtDel.Value, dtAl.Value, tipo_fiscal, cbbEscenario.SelectedItem.ToString))
        With dgvHaber
            .DataSource = vista
            .ClearSelection()
        End With
    End Sub

    ''' <summary>
    ''' Reads the opening balance at dtDel and the period debit and credit totals from the database.
    ''' It then asks CuentaContable.saldo_final for the closing balance, which is also stored for
    ''' the report.
    ''' </summary>
    Private Sub calcular_totales()
        Dim inicial As Decimal = m_cuenta.saldo_inicial(dtDel.Value, tipo_fiscal, cbbEscenario.SelectedItem.ToString)
        Dim debe As Decimal = CuentaContable.total_debe(m_cuenta.id, dtDel.Value, dtAl.Value, tipo_fiscal, cbbEscenario.SelectedItem.ToString)
        Dim haber As Decimal = CuentaContable.total_haber(m_cuenta.id, dtDel.Value, dtAl.Value, tipo_fiscal, cbbEscenario.SelectedItem.ToString)

        ' RowCount counts only the rows that pass the RowFilter active at this moment, so the
        ' count depends on whether filtrar ran before this call. For example, 1234 rows shows
        ' "Debe (1,234):".
        LabelIngresos.Text = "Debe (" & dgvDebe.RowCount.ToString("###,###,##0;-###,###,##0") & "):"
        LabelEgresos.Text = "Haber (" & dgvHaber.RowCount.ToString("###,###,##0;-###,###,##0") & "):"

        lblInicial.decimales(2) = inicial
        lblDebe.decimales(2) = debe
        lblHaber.decimales(2) = haber

        Me._saldo_final_reporte = CuentaContable.saldo_final(m_cuenta.saldo, inicial, debe, haber)

        lblSaldo.decimales(2) = Me._saldo_final_reporte

        actualizar_subtotales()
    End Sub

    ''' <summary>
    ''' Sums monto over each grid's underlying DataTable with the same expression that filtrar puts
    ''' on the views, so the subtotals match the visible rows. An empty search gives an empty
    ''' filter, and Compute then sums every row.
    ''' </summary>
    Private Sub actualizar_subtotales()
        Dim filtro As String = "" ' filtro para el método .Compute
        If Not String.IsNullOrEmpty(txtBuscar.Text) Then
            ' Escapes the text for a DataTable LIKE expression: a quote is doubled, and [, * and %
            ' are wrapped in brackets so they match literally.
            Dim texto As String = txtBuscar.Text.Replace("'", "''").Replace("[", "[[]").Replace("*", "[*]").Replace("%", "[%]")
            filtro = "numero like '*" & texto & "*' OR descripcion Like '*" & texto & "*'"
        End If
        ' When no row matches, Compute returns DBNull, which is passed through nz_decimal before
        ' use.
        Dim total_debe As Decimal = nz_decimal(CType(dgvDebe.DataSource, DataView).Table.Compute("SUM(monto)", filtro))
        lblSubtotalDebe.Text = "Total Debe: Q" & total_debe.ToString("#,##0.00;(#,##0.00);0.00")

        Dim total_haber As Decimal = nz_decimal(CType(dgvHaber.DataSource, DataView).Table.Compute("SUM(monto)", filtro))
        lblSubtotalHaber.Text = "Total Haber: Q" & total_haber.ToString("#,##0.00;(#,##0.00);0.00")

        Dim saldo As Decimal = 0
        ' The balance follows the account's nature. With debits of 1,000 and credits of 250, a
        ' debit account shows 750.00 and a credit account shows (750.00).
        If m_cuenta.es_debe Then
            saldo = total_debe - total_haber
        Else
            saldo = total_haber - total_debe
        End If
        lblSaldoSubtotal.Text = "Saldo: Q" & saldo.ToString("#,##0.00;(#,##0.00);0.00")
    End Sub

    ''' <summary>
    ''' Adds monto over the given selected rows. With zero or one row selected it shows 0.00 instead
    ''' of the single amount. For example, three rows of 100, 200 and 50.5 show Q350.50.
    ''' </summary>
    Private Sub sumar_seleccion(filas As DataGridViewSelectedRowCollection)
        Dim suma As Decimal = 0
        If filas.Count <= 1 Then
            ' no se selecciono ninguna celda.. o quizás solo 1
            lblTotalSeleccion.Text = "Suma Selección: Q" & suma.ToString("#,##0.00;(#,##0.00);0.00")
            Exit Sub
        End If

        ' suma la seleccion
        For Each f As DataGridViewRow In filas
            suma += CDec(f.Cells("monto").Value)
        Next

        ' muestra el resultado
        lblTotalSeleccion.Text = "Suma Selección: Q" & suma.ToString("#,##0.00;(#,##0.00);0.00")
    End Sub

    ''' <summary>
    ''' Sets only the view's RowFilter; the subtotals are left to the caller.
    ''' </summary>
    Private Sub filtrar(ByVal lista As DataGridView)
        Dim vista As DataView = CType(lista.DataSource, DataView)
        Dim filtro As String = ""
        If Not String.IsNullOrEmpty(txtBuscar.Text) Then
            Dim texto As String = txtBuscar.Text.Replace("'", "''").Replace("[", "[[]").Replace("*", "[*]").Replace("%", "[%]")
            filtro = "numero like '*" & texto & "*' OR descripcion Like '*" & texto & "*'"
        End If
        vista.RowFilter = filtro
    End Sub

    ''' <summary>
    ''' After filtering, the selection is cleared from the credit grid when the debit grid has rows,
    ''' or from the debit grid otherwise, so that at most one grid keeps a selection.
    ''' </summary>
    Private Sub filtrar()
        filtrar(dgvDebe)
        filtrar(dgvHaber)
        actualizar_subtotales()
        ' selecciona
        If dgvDebe.RowCount > 0 Then
            dgvHaber.ClearSelection()
        ElseIf dgvHaber.RowCount > 0 Then
            dgvDebe.ClearSelection()
        End If
    End Sub

    ''' <summary>
    ''' Maps a row's tipodoc to the IOperable class that loads and deletes that document by id. An
    ''' unlisted type returns Nothing.
    ''' </summary>
    Private Function get_documento(id As Object, tipo As Object) As IOperable
        Dim documento As IOperable
        Dim _id As Integer = CInt(id)
        Select Case CInt(tipo)
            Case TiposDocumento.ReciboCompra, TiposDocumento.FacturaCompra, TiposDocumento.PolizaImportacion, TiposDocumento.FacturaEspecial
                documento = New Compra(_id)
            Case TiposDocumento.NotaCreditoVenta
                documento = New NotaVenta(_id)
            Case TiposDocumento.FacturaVenta, TiposDocumento.ReciboVenta, TiposDocumento.VentaDolares, TiposDocumento.FYDUCA, TiposDocumento.DTO2989
                documento = New Venta(_id)
            Case TiposDocumento.Cheque, TiposDocumento.Deposito, TiposDocumento.DebitoBanco, TiposDocumento.CreditoBanco
                documento = New Transaccion(_id)
            Case TiposDocumento.Poliza
                documento = New Poliza(_id)
            Case TiposDocumento.RetencionIvaRecibida, TiposDocumento.RetencionIsrRecibida, TiposDocumento.RetencionIsrEmitida, TiposDocumento.RetencionISRNoResidentes, TiposDocumento.RetencionIvaEmitida
                documento = New Retencion(_id)
            Case TiposDocumento.NotaCreditoCompra, TiposDocumento.NotaDebitoCompra
                documento = New NotaCompra(_id)
            Case TiposDocumento.CompraDolares
                documento = New CompraDolares(_id)
            Case TiposDocumento.BoletaSueldo
                documento = New BoletaSueldo(_id)
            Case Else
                documento = Nothing
        End Select
        Return documento
    End Function

    ''' <summary>
    ''' Decides whether the current user holds the task that governs this document type. Types with
    ''' no case, such as FacturaEspecial, FYDUCA or DTO2989, return False, so they can never be
    ''' deleted from here.
    ''' </summary>
    Private Function permitido(tipo As Object, id As Object) As Boolean
        Select Case CInt(tipo)
            Case TiposDocumento.ReciboCompra, TiposDocumento.FacturaCompra, TiposDocumento.PolizaImportacion
                ' averigua si es compra o gasto
                Dim fac As New Compra(CInt(id))
                If fac.es_compra Then
                    Return Sesion.permitidos().tareaPermitida(Tarea.Tareas.Compras)
                Else
                    Return Sesion.permitidos().tareaPermitida(Tarea.Tareas.Gastos)
                End If
            Case TiposDocumento.NotaCreditoVenta
                Return Sesion.permitidos().tareaPermitida(Tarea.Tareas.NotasVentas)
            Case TiposDocumento.Cheque, TiposDocumento.Deposito, TiposDocumento.DebitoBanco, TiposDocumento.CreditoBanco
                ' Bank documents pass with either of the two bank tasks.
                Return Sesion.permitidos().tareaPermitida(Tarea.Tareas.TransaccionesBancos) OrElse Sesion.permitidos().tareaPermitida(Tarea.Tareas.CuentasBancos)
            Case TiposDocumento.Poliza
                Return Sesion.permitidos().tareaPermitida(Tarea.Tareas.PolizasContables)
            Case TiposDocumento.FacturaVenta, TiposDocumento.ReciboVenta
                Return Sesion.permitidos().tareaPermitida(Tarea.Tareas.Caja) OrElse Sesion.permitidos().tareaPermitida(Tarea.Tareas.CajaGeneral)
            Case TiposDocumento.RetencionIvaRecibida, TiposDocumento.RetencionIsrRecibida, TiposDocumento.RetencionISRNoResidentes
                Return Sesion.permitidos().tareaPermitida(Tarea.Tareas.RetencionesRecibidas)
            Case TiposDocumento.RetencionIsrEmitida, TiposDocumento.RetencionIvaEmitida
                Return Sesion.permitidos().tareaPermitida(Tarea.Tareas.RetencionesEmitidas)
            Case TiposDocumento.CompraDolares
                Return Sesion.permitidos().tareaPermitida(Tarea.Tareas.ComprasDolares)
            Case TiposDocumento.VentaDolares
                Return Sesion.permitidos().tareaPermitida(Tarea.Tareas.VentasDolares)
            Case TiposDocumento.BoletaSueldo
                Return Sesion.permitidos().tareaPermitida(Tarea.Tareas.BoletasSueldos)
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' Deletes a single document. It checks permission, then asks the user to confirm. On success
    ''' it reloads the lists, reapplies the search with filtrar, and then recomputes the totals. If
    ''' the data layer refuses, its message is shown and the grids stay as they were.
    ''' </summary>
    Private Sub eliminar_uno(tipo As Object, id As Object)
        Dim documento As IOperable = get_documento(id, tipo)
        Dim msg As String

        ' revisa si tiene permiso de borrar este documento
        If Not permitido(tipo, id) Then
            MessageBox.Show("No tiene permitido eliminar el documento.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        msg = String.Format("Desea eliminar {0} {1}?", documento.singular, documento.numero)
        If DialogResult.No = MessageBox.Show(msg, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then
            Exit Sub
        End If
        Try
            documento.delete()
            cargar_listas()
            filtrar()
            calcular_totales()
        Catch ex As Dal.Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Asks for confirmation once for the whole selection. Each row is then checked and deleted on
    ''' its own: a row that is not permitted, or whose delete fails, is reported and skipped, and
    ''' the loop goes on. The grids are rebuilt once, after the last row.
    ''' </summary>
    Private Sub eliminar_varios(lista As DataGridView)
        Dim msg As String

        msg = "Desea eliminar las líneas seleccionadas?"

        If DialogResult.No = MessageBox.Show(msg, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then
            Exit Sub
        End If

        For Each fila As DataGridViewRow In lista.SelectedRows
            Dim documento As IOperable = get_documento(fila.Cells("id").Value, fila.Cells("tipodoc").Value)
            ' Permission is checked against the id of the loaded document, not the raw cell value.
            If Not permitido(fila.Cells("tipodoc").Value, documento.id) Then
                ' revisa si tiene permiso de borrar este documento
                MessageBox.Show(String.Format("No tiene permitido eliminar {0} {1}.", documento.singular, documento.numero), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Continue For
            End If
            Try
                documento.delete()
            Catch ex As Dal.Exception
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        Next

        Me.cargar_listas()
        Me.filtrar()
        Me.calcular_totales()
    End Sub

    Private Sub cerrar() Implements IFormHijo.cerrar
        Me.Close()
    End Sub
#End Region

    ''' <summary>
    ''' Called from the constructor, where cbbTipo is still at index 0 (administrative), so the
    ''' title starts without "(fiscal)".
    ''' </summary>
    Private Sub actualizar_titulo()
        If Me.tipo_fiscal Then
            Me.Text = "Mayor (fiscal): " & m_cuenta.nombre_completo
        Else
            Me.Text = "Mayor: " & m_cuenta.nombre_completo
        End If
    End Sub

    Private Function tipo_fiscal() As Boolean
        Return CStr(cbbTipo.SelectedItem) = cFiscal
    End Function

    ''' <summary>
    ''' Administrativo is added first so that index 0 selects it. The scenario placeholder text must
    ''' match the literal compared in cbbEscenario_SelectedIndexChanged.
    ''' </summary>
    Private Sub cargar_cbb()
        '' carga la combobox de tipos
        With Me.cbbTipo
            .Items.Add(cAdministrativo)
            .Items.Add(cFiscal)
            .SelectedIndex = 0
        End With

        ''carga cbbescanarios
        With cbbEscenario
            .Items.Clear()
            .Items.Add("< sin escenario >")
            .Items.AddRange(ReportesContables.listaEscenariosFiltro.ToArray)
            .SelectedIndex = 0
        End With
    End Sub

    ''' <summary>
    ''' Bounds dtAl to the calendar year of dtDel. DateTimePicker throws if MinDate would exceed
    ''' MaxDate. So when the new year lies after the current maximum, MaxDate is raised first;
    ''' otherwise MinDate is set first, which never passes the current maximum.
    ''' </summary>
    Private Sub ajustar_fecha()
        Dim minimo As New Date(dtDel.Value.Year, 1, 1)
        Dim maximo As New Date(dtDel.Value.Year, 12, 31)
        If minimo > Me.dtAl.MaxDate Then
            Me.dtAl.MaxDate = maximo
            Me.dtAl.MinDate = minimo
        Else
            Me.dtAl.MinDate = minimo
            Me.dtAl.MaxDate = maximo
        End If
        Sesion.rango_al = dtAl.Value
    End Sub

    ''' <summary>
    ''' Opens the journal-entry editor for a row. A registered editor is reused when se_puede_abrir
    ''' allows it. Otherwise the accounting document is looked up by id and tipodoc; when none
    ''' exists, nothing opens.
    ''' </summary>
    Private Sub editarPartida(id As Integer, tipodoc As Object)
        Dim frm As EditarLineasPoliza = hijos_partidas.referencia(id)
        If Utilidades.se_puede_abrir(frm) Then
            frm.Show()
            frm.Focus()
            Exit Sub
        End If

        If Not IsNothing(TipoDocumento.get_documento_conta(id, tipodoc)) Then
            frm = New EditarLineasPoliza(TipoDocumento.get_documento_conta(id, tipodoc))
            hijos_partidas.registrar(frm)
            frm.Show()
            frm.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Sends the row to the editor that matches its type. Any tipodoc without a case here, such as
    ''' NotaCreditoCompra or VentaDolares, opens nothing.
    ''' </summary>
    Private Sub editar_documento(tipo As Object, id As Object)
        Select Case CInt(tipo)
            Case TiposDocumento.FacturaVenta, TiposDocumento.ReciboVenta
                editar_venta(CInt(id))
            Case TiposDocumento.ReciboCompra, TiposDocumento.FacturaCompra, TiposDocumento.PolizaImportacion
                editar_compra(CInt(id))
            Case TiposDocumento.NotaCreditoVenta
                editar_nota_venta(CInt(id))
            Case TiposDocumento.Cheque, TiposDocumento.Deposito, TiposDocumento.DebitoBanco, TiposDocumento.CreditoBanco
                editar_transaccion(CInt(id))
            Case TiposDocumento.Poliza
                editar_poliza(CInt(id))
            Case TiposDocumento.RetencionIvaRecibida
                editar_retencion(CInt(id))
            Case TiposDocumento.RetencionIsrRecibida
                editar_retencion_isr(CInt(id))
            Case TiposDocumento.RetencionIsrEmitida
                editar_retencion_isr_emitida(CInt(id))
            Case TiposDocumento.RetencionISRNoResidentes
                editar_retencion_isr_no_residentes(CInt(id))
            Case TiposDocumento.CompraDolares
                editar_compra_dolares(CInt(id))
            Case TiposDocumento.BoletaSueldo
                editar_boleta_sueldo(CInt(id))
        End Select
    End Sub

    ''' <summary>
    ''' The shared sales registry may hold either an EditarVenta or an EditarVentaOperacion for the
    ''' same id. An open EditarVenta is reused. Otherwise, and in every other case that cannot be
    ''' reused, an EditarVentaOperacion is opened and registered.
    ''' </summary>
    Private Sub editar_venta(id As Integer)
        If TypeOf hijos_ventas.referencia(id) Is EditarVenta Then
            Dim frm As EditarVenta = hijos_ventas.referencia(id)
            If Not Utilidades.se_puede_abrir(frm) Then
                Dim frmOperacion As EditarVentaOperacion = New EditarVentaOperacion(id, False)
                hijos_ventas.registrar(frmOperacion)
                frmOperacion.Show()
                frmOperacion.Focus()
            Else
                frm.Show()
                frm.Focus()
            End If
        Else
            Dim frm As EditarVentaOperacion = hijos_ventas.referencia(id)
            If Not Utilidades.se_puede_abrir(frm) Then
                frm = New EditarVentaOperacion(id, False)
                hijos_ventas.registrar(frm)
            End If
            frm.Show()
            frm.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as the other editors. Check the task, reuse the registered window for the id if
    ''' it can still be shown, else create and register a new one so that its Actualizar event
    ''' refreshes this ledger.
    ''' </summary>
    Private Sub editar_transaccion(id As Integer)
        If Not Sesion.permitidos().tareaPermitida(Tarea.Tareas.TransaccionesBancos) Then
            MessageBox.Show("No tiene acceso a ver/modificar transacciones bancarias.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        Dim frm As EditarTransaccion = hijos_transacciones.referencia(id)
        If Not Utilidades.se_puede_abrir(frm) Then
            frm = New EditarTransaccion(id)
            hijos_transacciones.registrar(frm)
        End If
        frm.Show()
        frm.Focus()
    End Sub

    ''' <summary>
    ''' A purchase document is loaded to tell a purchase from an expense. Each kind has its own
    ''' task, editor and registry.
    ''' </summary>
    Private Sub editar_compra(id As Integer)
        Dim compra As New Compra(id)
        If compra.es_compra Then
            ' permiso
            If Not Sesion.permitidos().tareaPermitida(Tarea.Tareas.Compras) Then
                MessageBox.Show("No tiene acceso a ver/modificar compras.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If
            'abre ventana
            Dim frm As EditarCompra = hijos_compras.referencia(id)
            If Not Utilidades.se_puede_abrir(frm) Then
                frm = New EditarCompra(id)
                hijos_compras.registrar(frm)
            End If
            frm.Show()
            frm.Focus()
        Else ' es un gasto
            ' permiso
            If Not Sesion.permitidos().tareaPermitida(Tarea.Tareas.Gastos) Then
                MessageBox.Show("No tiene acceso a ver/modificar gastos.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If
            ' muestra una copia
            Dim frm As EditarGasto = hijos_gastos.referencia(id)
            If Not Utilidades.se_puede_abrir(frm) Then
                frm = New EditarGasto(id)
                hijos_gastos.registrar(frm)
            End If
            frm.Show()
            frm.Focus()
        End If

    End Sub

    Private Sub editar_nota_venta(id As Integer)
        ' permiso
        If Not Sesion.permitidos().tareaPermitida(Tarea.Tareas.NotasVentas) Then
            MessageBox.Show("No tiene acceso a ver/modificar notas de crédito.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        ' abre el editor
        Dim frm As EditarNotaVenta = hijos_notas_ventas.referencia(id)
        If Not Utilidades.se_puede_abrir(frm) Then
            frm = New EditarNotaVenta(id)
            hijos_notas_ventas.registrar(frm)
        End If
        frm.Show()
        frm.Focus()
    End Sub

    Private Sub editar_poliza(id As Integer)
        ' permiso
        If Not Sesion.permitidos().tareaPermitida(Tarea.Tareas.PolizasContables) Then
            MessageBox.Show("No tiene acceso a ver/modificar pólizas contables.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        ' abre el editor
        Dim frm As EditarPoliza = hijos_polizas.referencia(id)
        If Not Utilidades.se_puede_abrir(frm) Then
            frm = New EditarPoliza(id)
            hijos_polizas.registrar(frm)
        End If
        frm.Show()
        frm.Focus()
    End Sub

    ''' <summary>
    ''' Received and emitted VAT retentions both arrive here from RetencionIvaRecibida rows, so the
    ''' stored tipo_documento decides which task is checked.
    ''' </summary>
    Private Sub editar_retencion(id As Integer)
        Dim ret As New Retencion(id)
        Dim permiso As Boolean = False
        ' A retention whose tipo_documento is RetencionIvaEmitida needs the emitted-retentions
        ' task; any other needs the received one.
        If ret.tipo_documento = TiposDocumento.RetencionIvaEmitida Then
            permiso = Sesion.permitidos().tareaPermitida(Tarea.Tareas.RetencionesEmitidas)
        Else
            permiso = Sesion.permitidos().tareaPermitida(Tarea.Tareas.RetencionesRecibidas)
        End If
        If Not permiso Then
            MessageBox.Show("No tiene acceso a ver/modificar retenciones.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        Dim frm As EditarRetencion = hijos_retenciones.referencia(id)
        If Not Utilidades.se_puede_abrir(frm) Then
            frm = New EditarRetencion(id, False)
            hijos_retenciones.registrar(frm)
        End If
        frm.Show()
        frm.Focus()
    End Sub

    Private Sub editar_retencion_isr(id As Integer)
        ' revisa el permiso
        If Not Sesion.permitidos().tareaPermitida(Tarea.Tareas.RetencionesRecibidas) Then
            MessageBox.Show("No tiene acceso a ver/modificar retenciones.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        Dim frm As EditarRetencionIsr = hijos_retenciones_isr.referencia(id)
        If Not Utilidades.se_puede_abrir(frm) Then
            frm = New EditarRetencionIsr(id)
            hijos_retenciones_isr.registrar(frm)
        End If
        frm.Show()
        frm.Focus()
    End Sub

    Private Sub editar_retencion_isr_emitida(id As Integer)
        ' revisa el permiso
        If Not Sesion.permitidos().tareaPermitida(Tarea.Tareas.RetencionesEmitidas) Then
            MessageBox.Show("No tiene acceso a ver/modificar retenciones.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        Dim frm As EditarRetencionIsrEmitida = hijos_retenciones_isr_emitidas.referencia(id)
        If Not Utilidades.se_puede_abrir(frm) Then
            frm = New EditarRetencionIsrEmitida(id)
            hijos_retenciones_isr_emitidas.registrar(frm)
        End If
        frm.Show()
        frm.Focus()
    End Sub

    Private Sub editar_retencion_isr_no_residentes(id As Integer)
        ' revisa el permiso
        If Not Sesion.permitidos().tareaPermitida(Tarea.Tareas.RetencionesRecibidas) Then
            MessageBox.Show("No tiene acceso a ver/modificar retenciones.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        Dim frm As EditarRetencionIsrNoResidentes = hijos_retenciones_isr_no_residentes.referencia(id)
        If Not Utilidades.se_puede_abrir(frm) Then
            frm = New EditarRetencionIsrNoResidentes(id)
            hijos_retenciones_isr_no_residentes.registrar(frm)
        End If
        frm.Show()
        frm.Focus()
    End Sub

    Private Sub editar_compra_dolares(id As Integer)
        ' revisa el permiso
        If Not Sesion.permitidos().tareaPermitida(Tarea.Tareas.ComprasDolares) Then
            MessageBox.Show("No tiene acceso a ver/modificar compras en dólares.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        Dim frm As EditarCompraDolares = hijos_compras_dolares.referencia(id)
        If Not Utilidades.se_puede_abrir(frm) Then
            frm = New EditarCompraDolares(id)
            hijos_compras_dolares.registrar(frm)
        End If
        frm.Show()
        frm.Focus()
    End Sub

    Private Sub editar_boleta_sueldo(id As Integer)
        ' revisa el permiso
        If Not Permiso.permitido(Tarea.Tareas.BoletasSueldos) Then
            MessageBox.Show("No tiene acceso a ver/modificar boletas de sueldo.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        Dim frm As EditarBoletaSueldo = hijos_boletas_sueldos.referencia(id)
        If Not Utilidades.se_puede_abrir(frm) Then
            frm = New EditarBoletaSueldo(id)
            hijos_boletas_sueldos.registrar(frm)
        End If
        frm.Show()
        frm.Focus()
    End Sub

    ' selecciona solo una lista en las sif del Enter
    Private Sub dgvDebe_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvDebe.Enter
        dgvHaber.ClearSelection()
    End Sub
    Private Sub dgvHaber_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvHaber.Enter
        dgvDebe.ClearSelection()
    End Sub
    ' seleccion en load
    Private Sub HistorialCuentaContable_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        dgvDebe.ClearSelection()
        dgvHaber.ClearSelection()
    End Sub


    ''' <summary>
    ''' Runs after construction only. The year bounds of dtAl are moved to match, and dtAl is pushed
    ''' forward when it would fall before dtDel. That push fires dtAl_ValueChanged, which reloads on
    ''' its own before this handler reloads again.
    ''' </summary>
    Private Sub dtDel_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtDel.ValueChanged
        If inicializado Then
            Me.ajustar_fecha()
            If dtDel.Value > dtAl.Value Then
                dtAl.Value = dtDel.Value
            End If
            Sesion.rango_del = dtDel.Value
            cargar_listas()
            calcular_totales()
            filtrar()
        End If
    End Sub

    ''' <summary>
    ''' Stores the new end date in the session, then rebuilds the lists, totals and filter.
    ''' </summary>
    Private Sub dtAl_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtAl.ValueChanged
        If inicializado Then
            Sesion.rango_al = dtAl.Value
            cargar_listas()
            calcular_totales()
            filtrar()
        End If
    End Sub
    ''' <summary>
    ''' Stores the scenario for the report, with the placeholder turned into an empty string. The
    ''' queries themselves receive the combo text directly inside cargar_listas and
    ''' calcular_totales.
    ''' </summary>
    Private Sub cbbEscenario_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbEscenario.SelectedIndexChanged
        If Me.inicializado Then
            _escenario_reporte = Me.cbbEscenario.SelectedItem.ToString
            If Me._escenario_reporte = "< sin escenario >" Then
                Me._escenario_reporte = String.Empty
            Else
                Me._escenario_reporte = Me._escenario_reporte
            End If
            '' recarga las listas
            cargar_listas()
            calcular_totales()
        End If
    End Sub
    Private Sub dgvDebe_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvDebe.CellDoubleClick
        ' A double-click on the header row gives RowIndex -1 and is ignored. Otherwise the first
        ' selected row is opened.
        If dgvDebe.SelectedRows.Count < 1 OrElse e.RowIndex = -1 Then
            Exit Sub
        End If

        ' edita
        editar_documento(dgvDebe.SelectedRows(0).Cells("tipodoc").Value, dgvDebe.SelectedRows(0).Cells("id").Value)
    End Sub

    Private Sub dgvHaber_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvHaber.CellDoubleClick
        If dgvHaber.SelectedRows.Count < 1 OrElse e.RowIndex = -1 Then
            Exit Sub
        End If

        ' edita
        editar_documento(dgvHaber.SelectedRows(0).Cells("tipodoc").Value, dgvHaber.SelectedRows(0).Cells("id").Value)
    End Sub

    ''' <summary>
    ''' Queries the ledger report table on its own, with the same filters as the grids. An empty
    ''' result stops here. Otherwise the table is bound as the "Datos" source and Prepare starts
    ''' rendering; RenderCompleted then opens the preview, and GetReportParameter supplies the
    ''' header values.
    ''' </summary>
    Private Sub ImprimirToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImprimirToolStripMenuItem.Click
        ' muestra el prerendering
        Dim tbl As DataTable = CuentaContable.reporte_mayor(m_cuenta.id, dtDel.Value, dtAl.Value, tipo_fiscal, cbbEscenario.SelectedItem.ToString)
        If tbl.Rows.Count = 0 Then
            MessageBox.Show("No se encontraron datos.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        Me.ReportManager1.DataSources("Datos") = tbl
        Me.Historial.Prepare()
    End Sub

    ''' <summary>
    ''' Builds the preview window once rendering ends. If it throws InvalidOperationException, the
    ''' preview is not shown and no message appears.
    ''' </summary>
    Private Sub Historial_RenderCompleted(ByVal sender As Object, ByVal e As System.EventArgs) Handles Historial.RenderCompleted
        'crea el Previewer
        Try
            Dim frm As New PreviewReport(Me.Historial)

            ' hace que exporte a excel directo
            AddHandler frm.ReportViewer.Actions.Item("Export").Executing, AddressOf exportar_excel

            frm.Show(Me)
        Catch ex As InvalidOperationException

        End Try

    End Sub

    Private Sub Historial_GetReportParameter(ByVal sender As Object, ByVal e As PerpetuumSoft.Reporting.Components.GetReportParameterEventArgs) Handles Historial.GetReportParameter
        ' parametros
        e.Parameters("del").Value = dtDel.Value.ToString("dd/MM/yyyy")
        e.Parameters("al").Value = dtAl.Value.ToString("dd/MM/yyyy")
        e.Parameters("numero_cuenta").Value = m_cuenta.codigo
        e.Parameters("nombre_cuenta").Value = m_cuenta.nombre
        ' _es_fiscal is set only when cbbTipo changes after construction, so until then it stays
        ' False, which matches the initial administrative selection.
        e.Parameters("fiscal").Value = Me._es_fiscal
        e.Parameters("escenario").Value = Me._escenario_reporte
        e.Parameters("saldo_final").Value = Me._saldo_final_reporte

    End Sub

    Private Sub dgvDebe_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles dgvDebe.CellFormatting
        ' Voided documents (anulado True) are painted orange-red with white text.
        If CBool(dgvDebe.Rows(e.RowIndex).Cells("anulado").Value) Then
            e.CellStyle.BackColor = Color.OrangeRed
            e.CellStyle.ForeColor = Color.White
        End If
    End Sub

    Private Sub dgvHaber_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles dgvHaber.CellFormatting
        If CBool(dgvHaber.Rows(e.RowIndex).Cells("anulado").Value) Then
            e.CellStyle.BackColor = Color.OrangeRed
            e.CellStyle.ForeColor = Color.White
        End If
    End Sub

    ''' <summary>
    ''' Both mouse-up and selection changes recompute the selection sum, so the label follows both
    ''' dragging and keyboard selection.
    ''' </summary>
    Private Sub dgvHaber_CellMouseUp(ByVal sender As Object, ByVal e As DataGridViewCellMouseEventArgs) Handles dgvHaber.CellMouseUp
        sumar_seleccion(dgvHaber.SelectedRows)
    End Sub
    Private Sub dgvHaber_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles dgvHaber.SelectionChanged
        sumar_seleccion(dgvHaber.SelectedRows)
    End Sub

    Private Sub dgvDebe_CellMouseUp(ByVal sender As Object, ByVal e As DataGridViewCellMouseEventArgs) Handles dgvDebe.CellMouseUp
        sumar_seleccion(dgvDebe.SelectedRows)
    End Sub
    Private Sub dgvDebe_SelectionChanged(sender As Object, e As EventArgs) Handles dgvDebe.SelectionChanged
        sumar_seleccion(dgvDebe.SelectedRows)
    End Sub
    ''' <summary>
    ''' Refilters both views and clears the credit grid's selection. The selection sum and subtotals
    ''' are then recomputed from the debit grid's remaining selection.
    ''' </summary>
    Private Sub txtBuscar_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBuscar.TextChanged
        filtrar(dgvDebe)
        filtrar(dgvHaber)

        dgvHaber.ClearSelection()
        sumar_seleccion(dgvDebe.SelectedRows)
        actualizar_subtotales()
    End Sub

    ''' <summary>
    ''' F1 opens the source documents of the selected rows, F2 opens their journal entries, and
    ''' Escape clears the search, which refilters through txtBuscar_TextChanged.
    ''' </summary>
    Private Sub HistorialCuentaContable_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F1 Then
            ' atajo abre el documento contable de la partida 
            btnDoc_Click(Nothing, Nothing)
        End If

        If e.KeyCode = Keys.F2 Then
            '' atajo abre la partida
            btnPartida_Click(Nothing, Nothing)
        End If

        If e.KeyCode = Keys.Escape Then
            txtBuscar.Clear()
        End If
    End Sub
    Private Sub dgvDebe_KeyDown(sender As Object, e As KeyEventArgs) Handles dgvDebe.KeyDown
        If Me.dgvDebe.SelectedRows.Count = 0 Then Exit Sub 'si no hay lineas seleccionadas regresa

        If e.KeyCode = Keys.Enter Then

            ' Suppressing the key press keeps the grid from moving to the next row before the
            ' selected document opens.
            e.SuppressKeyPress = True
            Me.editar_documento(Me.dgvDebe.SelectedRows(0).Cells("tipodoc").Value, Me.dgvDebe.SelectedRows(0).Cells("id").Value)
        ElseIf e.KeyCode = Keys.Delete Then
            ' borra
            If Me.dgvDebe.SelectedRows.Count = 1 Then
                ' borra solo 1
                eliminar_uno(Me.dgvDebe.SelectedRows(0).Cells("tipodoc").Value, Me.dgvDebe.SelectedRows(0).Cells("id").Value)
            Else
                ' borra varios
                eliminar_varios(dgvDebe)
            End If
        End If
    End Sub

    Private Sub dgvHaber_KeyDown(sender As Object, e As KeyEventArgs) Handles dgvHaber.KeyDown
        ''verifica si hay algo seleccionado en la lista
        If dgvHaber.SelectedRows.Count = 0 Then Exit Sub 'si no hay lineas seleccionadas regresa

        'verica si la tecla es  enter o delete
        If e.KeyCode = Keys.Enter Then
            ' abrir el elemento seleccionado
            e.SuppressKeyPress = True
            Me.editar_documento(Me.dgvHaber.SelectedRows(0).Cells("tipodoc").Value, Me.dgvHaber.SelectedRows(0).Cells("id").Value)
        ElseIf e.KeyCode = Keys.Delete Then
            ' borra
            If Me.dgvHaber.SelectedRows.Count = 1 Then
                ' borra solo 1
                eliminar_uno(Me.dgvHaber.SelectedRows(0).Cells("tipodoc").Value, Me.dgvHaber.SelectedRows(0).Cells("id").Value)
            Else
                ' borra varios
                eliminar_varios(dgvHaber)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reloads the lists and totals from the newly chosen book and records the fiscal flag for the
    ''' report. The search filter is not reapplied here.
    ''' </summary>
    Private Sub cbbTipo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbbTipo.SelectedIndexChanged
        If Me.inicializado Then
            cargar_listas()
            calcular_totales()
            _es_fiscal = tipo_fiscal()
        End If
    End Sub

    ''' <summary>
    ''' Opens an editor for every selected row in both grids, so a multi-row selection can open
    ''' several windows.
    ''' </summary>
    Private Sub btnDoc_Click(sender As Object, e As EventArgs) Handles btnDoc.Click
        If dgvDebe.SelectedRows.Count = 0 And dgvHaber.SelectedRows.Count = 0 Then Exit Sub
        For Each row As DataGridViewRow In dgvDebe.SelectedRows
            editar_documento(row.Cells("tipodoc").Value, row.Cells("id").Value)
        Next

        For Each row As DataGridViewRow In dgvHaber.SelectedRows
            editar_documento(row.Cells("tipodoc").Value, row.Cells("id").Value)
        Next

    End Sub

    ''' <summary>
    ''' Same as btnDoc_Click, but opens the journal entry of each selected row.
    ''' </summary>
    Private Sub btnPartida_Click(sender As Object, e As EventArgs) Handles btnPartida.Click

        If dgvDebe.SelectedRows.Count = 0 And dgvHaber.SelectedRows.Count = 0 Then Exit Sub
        For Each row As DataGridViewRow In dgvDebe.SelectedRows
            editarPartida(CInt(row.Cells("id").Value), row.Cells("tipodoc").Value)
        Next

        For Each row As DataGridViewRow In dgvHaber.SelectedRows
            editarPartida(CInt(row.Cells("id").Value), row.Cells("tipodoc").Value)
        Next
    End Sub

    ' manejo hijos
    Private Sub actualizar(ByVal id As Object) Handles hijos_partidas.Actualizar, hijos_compras.Actualizar, hijos_ventas.Actualizar, hijos_notas_ventas.Actualizar, hijos_polizas.Actualizar, hijos_gastos.Actualizar, hijos_transacciones.Actualizar, hijos_retenciones.Actualizar, hijos_retenciones_isr.Actualizar, hijos_retenciones_isr_emitidas.Actualizar, hijos_retenciones_isr_no_residentes.Actualizar, hijos_compras_dolares.Actualizar, hijos_boletas_sueldos.Actualizar
        Me.cargar_listas()
        Me.filtrar()
        Me.calcular_totales()
    End Sub

    Private Sub padre_cerrado(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles padre.FormClosed
        Me.Close()
    End Sub

#Region "reportes"
    ''' <summary>
    ''' Setting Handled stops the viewer's own export. The report's data table is then exported
    ''' through the session helper under the name "Historial".
    ''' </summary>
    Private Sub exportar_excel(ByVal sender As Object, ByVal e As PerpetuumSoft.Reporting.Windows.Forms.ExecutingEventArgs)
        e.Handled = True
        Sesion.exportar_reporte(ReportManager1.DataSources("Datos"), "Historial")
    End Sub
#End Region

End Class
End Namespace
