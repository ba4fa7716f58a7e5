' Shows the transaction history of one bank account for the date range in dtDel and dtAl, with
' deposits and withdrawals in two grids bound to DataViews over the tables CuentaBancaria returns.
' Every change to the data runs the same sequence: cargar_listas rebinds the grids,
' calcular_totales recomputes the balances, and filtrar reapplies the search text to the new
' views. The fields inicial and movimiento keep the last totals, which feed both the labels and
' the Historial report parameters. Selected rows drive editing, deletion, categorising, toggling
' reconciliation and printing. Printing uses PerpetuumSoft reports whose data source is registered
' as "Datos", and a preview opens when rendering completes.
Imports PerpetuumSoft.Reporting.Components
Imports PerpetuumSoft.Reporting.DOM
Imports PerpetuumSoft.Reporting.Export.Pdf
Imports PerpetuumSoft.Reporting.Rendering

Namespace Gui
Partial Public Class HistorialCuentaBancaria

    ''' <summary>
    ''' When a form is assigned here, its FormClosed event closes this window too, through
    ''' padre_cerrado.
    ''' </summary>
    Public WithEvents padre As Form
    ''' <summary>
    ''' Held WithEvents so the picker's Seleccion event reaches categorizar. A new picker replaces
    ''' it each time the categorize menu runs.
    ''' </summary>
    Private WithEvents f_cat As SeleccionarCategoriaTransaccion
    ''' <summary>
    ''' Tracks accounting-entry windows opened from this form by id, so editarPartida can reuse
    ''' them. Its Actualizar event reloads the history.
    ''' </summary>
    Private WithEvents hijos_partidas As Hijos

    ''' <summary>
    ''' Balance at the day before dtDel, kept from the last calcular_totales.
    ''' Historial_GetReportParameter reuses it, so the report's saldo_final matches lblSaldo.
    ''' </summary>
    Private inicial As CuentaBancaria.Saldo
    Private movimiento As CuentaBancaria.Movimiento
    Private m_cuenta As CuentaBancaria
    ''' <summary>
    ''' False while the constructor sets the date pickers. This makes their ValueChanged handlers
    ''' skip reloading before m_cuenta and the columns are ready.
    ''' </summary>
    Private inicializado As Boolean
    Public Sub New(ByVal cuenta As CuentaBancaria)
        InitializeComponent()
        ' Must exist before any accounting window is registered, and its Actualizar event must be
        ' wired before that.
        hijos_partidas = New Hijos(Me)
        ' Columns must exist before cargar_listas binds data, because AutoGenerateColumns is off
        ' and only these columns are shown.
        crear_columnas(dgvIngresos)
        crear_columnas(dgvEgresos)
        ' The range comes from Sesion, so a new history window opens on the range last chosen in
        ' any history window. ValueChanged fires here but is ignored until inicializado is set.
        dtAl.Value = Sesion.rango_al
        dtDel.Value = Sesion.rango_del
        m_cuenta = cuenta
        Text = "Historial: " & m_cuenta.nombre_completo
        cargar_listas()
        calcular_totales()
        ' The accounting entry button, and with it F2, works only for users permitted the
        ' PartidasContables task.
        btnPartida.Enabled = Sesion.permitidos.tareaPermitida(Tarea.Tareas.PartidasContables)
        Size = New Size(1080, 660)
        ' Set after the first load, so only later date changes trigger a reload.
        inicializado = True
        Icon = My.Resources.compras
    End Sub

    ''' <summary>
    ''' Defines nine fixed columns bound by DataPropertyName. The rest of the form reads cells by
    ''' column name: id, anulado, tipo_documento, conciliada and nombre_categoria. sumar_seleccion
    ''' adds index 3 (monto), so reordering the AddRange list or renaming a column breaks those
    ''' lookups.
    ''' </summary>
    Private Sub crear_columnas(ByVal lista As DataGridView)
        With lista
            .AutoGenerateColumns = False
            .Columns.AddRange(
                    New DataGridViewTextBoxColumn,
                    New DataGridViewTextBoxColumn,
                    New DataGridViewTextBoxColumn,
                    New DataGridViewTextBoxColumn,
                    New DataGridViewCheckBoxColumn,
                    New DataGridViewTextBoxColumn,
                    New DataGridViewTextBoxColumn,
                    New DataGridViewTextBoxColumn,
                    New DataGridViewTextBoxColumn
                  )
            With .Columns(0)
                .DataPropertyName = "documento"
                .HeaderText = "Documento"
                .Name = "documento"
                .Width = 80
            End With
            With .Columns(1)
                .DataPropertyName = "fecha"
                .HeaderText = "Fecha"
                .DefaultCellStyle.Format = "dd/MM/yyyy"
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Width = 70
            End With
            With .Columns(2)
                .DataPropertyName = "descripcion"
                .HeaderText = "Nombre - Concepto"
                .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            End With
            With .Columns(3)
                .DataPropertyName = "monto"
                .HeaderText = "Monto"
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                ' Negatives show in parentheses and zero as 0.00; for example, -1234.5 becomes
                ' (1,234.50).
                .DefaultCellStyle.Format = "#,##0.00;(#,##0.00);0.00"
                .Width = 80
            End With
            With .Columns(4)
                .DataPropertyName = "conciliada"
                .Name = "conciliada"
                .HeaderText = "Conciliado"
                .Width = 60
            End With
            With .Columns(5)
                .DataPropertyName = "nombre_categoria"
                .Name = "nombre_categoria"
                .HeaderText = "Categoría"
                .Width = 160
            End With
            ' These hidden columns carry the transaction id, the void flag and the document type,
            ' which editing, row colouring and printing use.
            With .Columns(6)
                .DataPropertyName = "id"
                .Visible = False
                .Name = "id"
            End With
            With .Columns(7)
                .DataPropertyName = "anulado"
                .Name = "anulado"
                .Visible = False
            End With
            With .Columns(8)
                .DataPropertyName = "tipo_documento"
                .Visible = False
                .Name = "tipo_documento"
            End With
        End With
    End Sub

    ''' <summary>
    ''' Rebinds both grids to fresh DataViews for the current account and range. A new DataView has
    ''' no RowFilter, so filtrar must run afterwards to reapply the search text.
    ''' </summary>
    Private Sub cargar_listas()
        With dgvIngresos
            .DataSource = New DataView(
                          CuentaBancaria.historial_ingresos(
                          m_cuenta.id, dtDel.Value, dtAl.Value))
            ' Removes the default first-row selection, so no sum or selection menu appears until
            ' the user picks rows.
            .ClearSelection()
        End With
        With dgvEgresos
            .DataSource = New DataView(
                          CuentaBancaria.historial_egresos(
                          m_cuenta.id, dtDel.Value, dtAl.Value))
            .ClearSelection()
        End With
    End Sub

    ''' <summary>
    ''' The amounts come from CuentaBancaria.Saldo and Movimiento rather than from grid rows, so the
    ''' search filter does not affect them. The row counts in the headings come from RowCount, and
    ''' callers run this before filtrar, so the counts cover all rows in the range.
    ''' </summary>
    Private Sub calcular_totales()
        ' The opening balance is taken as of the day before the start. For example, a range
        ' starting 1 March asks for the balance at 28 February.
        inicial = New CuentaBancaria.Saldo(m_cuenta.id, dtDel.Value.AddDays(-1))
        movimiento = New CuentaBancaria.Movimiento(
            m_cuenta.id,
            dtDel.Value,
            dtAl.Value
        )

        LabelIngresos.Text = "Ingresos (" &
            dgvIngresos.RowCount.ToString("###,###,##0;-###,###,##0") &
            "):"
        LabelEgresos.Text = "Egresos (" &
            dgvEgresos.RowCount.ToString("###,###,##0;-###,###,##0") &
            "):"

        lblInicial.Text = inicial.real.ToString(
            "#,##0.00;(#,##0.00);0.00"
        )
        lblIngresos.Text = movimiento.ingresos.ToString(
            "#,##0.00;(#,##0.00);0.00"
        )
        lblEgresos.Text = movimiento.egresos.ToString(
            "#,##0.00;(#,##0.00);0.00"
        )
        ' The closing balance is the opening balance plus net movement; for example, 1,000.00
        ' opening with movimiento.saldo of -250.00 shows 750.00.
        lblSaldo.Text = (inicial.real + movimiento.saldo).ToString(
            "#,##0.00;(#,##0.00);0.00"
        )
    End Sub

    ''' <summary>
    ''' Reuses the editor registered in hijos for this id when Utilidades.se_puede_abrir accepts it.
    ''' Otherwise it creates and registers a new EditarTransaccion, then shows and focuses whichever
    ''' one it has.
    ''' </summary>
    Private Sub editar(ByVal id As Integer)
        Dim f As EditarTransaccion = hijos.referencia(id)
        If Not Utilidades.se_puede_abrir(f) Then
            f = New EditarTransaccion(id)
            hijos.registrar(f)
        End If
        f.Show()
        f.Focus()
    End Sub

    ''' <summary>
    ''' Shows in the status strip the sum of the given column over the selected rows. Nothing is
    ''' shown for fewer than two rows or when the total is exactly zero: rows of 100.00 and -40.00
    ''' show 60.00, while 50.00 and -50.00 show nothing.
    ''' </summary>
    Private Sub sumar_seleccion(
            ByVal filas As DataGridViewSelectedRowCollection,
            ByVal columna As Integer)
        ' Cleared first so an old sum disappears even when one of the early exits below applies.
        StatusStrip1.Items.Clear()
        If filas.Count < 2 Then Exit Sub
        Dim suma As Decimal = 0
        For Each fila As DataGridViewRow In filas
            suma += CDec(fila.Cells(columna).Value)
        Next
        If suma = 0 Then Exit Sub
        StatusStrip1.Items.Add("Suma Selección:")
        StatusStrip1.Items.Add(suma.ToString(
            "#,##0.00;(#,##0.00);0.00"
        ))
    End Sub

    ''' <summary>
    ''' Filters a grid's DataView to rows whose documento or descripcion contains the search text.
    ''' An empty box sets an empty RowFilter, which shows every row again. DataSource must be the
    ''' DataView set by cargar_listas.
    ''' </summary>
    Private Sub filtrar(ByVal lista As DataGridView)
        Dim w As DataView = lista.DataSource
        Dim condiciones As String = ""
        If Not String.IsNullOrEmpty(txtBuscar.Text) Then
            ' Escaping keeps the user's text literal inside the LIKE pattern, so a quote does not
            ' end the string and * or % do not act as wildcards.
            Dim texto As String = escapar_like(txtBuscar.Text)
            condiciones =
                "documento like '*" & texto & "*' " &
                "OR descripcion Like '*" & texto & "*'"
        End If
        w.RowFilter = condiciones
    End Sub

    ''' <summary>
    ''' Prepares text for a DataView LIKE literal: single quotes are doubled, and each [, ], * and %
    ''' is wrapped in brackets. For example, it's 5% becomes it''s 5[%].
    ''' </summary>
    Private Function escapar_like(ByVal texto As String) As String
        Dim resultado As New System.Text.StringBuilder()
        For Each c As Char In texto
            If c = "'"c Then
                resultado.Append("''")
            ElseIf "[]*%".IndexOf(c) >= 0 Then
                resultado.Append("[").Append(c).Append("]")
            Else
                resultado.Append(c)
            End If
        Next
        Return resultado.ToString()
    End Function

    ''' <summary>
    ''' Reapplies the search to both grids, then leaves a selection in only one of them. If deposits
    ''' has rows, the withdrawals selection is cleared; otherwise, if withdrawals has rows, the
    ''' deposits selection is cleared. With both empty, nothing changes.
    ''' </summary>
    Private Sub filtrar()
        filtrar(dgvIngresos)
        filtrar(dgvEgresos)
        If dgvIngresos.RowCount > 0 Then
            dgvEgresos.ClearSelection()
            Exit Sub
        End If
        If dgvEgresos.RowCount > 0 Then
            dgvIngresos.ClearSelection()
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' One row gets a confirmation naming the transaction's type and number; several rows get one
    ''' generic confirmation. A delete that throws DORSANIA.Dal.Exception shows its message, and in
    ''' the multi-row case the loop carries on with the remaining rows. Lists, totals and filter are
    ''' refreshed once, after deleting.
    ''' </summary>
    Private Sub eliminar(ByVal rows As DataGridViewSelectedRowCollection)
        If rows.Count = 1 Then
            Dim tran As IOperable = New Transaccion(CInt(rows(0).Cells("id").Value))
            ' Any answer other than No proceeds, which with YesNo buttons means Yes.
            If DialogResult.No <> MessageBox.Show(
                    String.Format("Desea eliminar {0} {1}?", tran.singular, tran.numero),
                    Application.ProductName,
                    MessageBoxButtons.YesNo,
                    MessageBoxIcon.Question) Then
                Try
                    tran.delete()
                    cargar_listas()
                    calcular_totales()
                    filtrar()
                Catch ex As DORSANIA.Dal.Exception
                    MessageBox.Show(
                        ex.Message,
                        Application.ProductName,
                        MessageBoxButtons.OK,
                        MessageBoxIcon.Error
                    )
                End Try
            End If
            Exit Sub
        End If
        If DialogResult.No <> MessageBox.Show(
                "Desea eliminar las líneas seleccionadas?",
                Application.ProductName,
                MessageBoxButtons.YesNo,
                MessageBoxIcon.Question) Then
            For Each row As DataGridViewRow In rows
                Try
                    Dim tran As IOperable = New Transaccion(CInt(row.Cells("id").Value))
                    tran.delete()
                Catch ex As DORSANIA.Dal.Exception
                    MessageBox.Show(
                        ex.Message,
                        Application.ProductName,
                        MessageBoxButtons.OK,
                        MessageBoxIcon.Error
                    )
                End Try
            Next
            cargar_listas()
            calcular_totales()
            filtrar()
        End If
    End Sub

    ''' <summary>
    ''' Opens the accounting entry linked to a transaction. A window already registered for the id
    ''' is reshown when se_puede_abrir accepts it. Otherwise TipoDocumento.get_documento_conta
    ''' resolves the document from the id and document type; when it returns Nothing, no window
    ''' opens and no message appears.
    ''' </summary>
    Private Sub editarPartida(ByVal id As Integer, ByVal tipodoc As Object)
        Dim f As EditarLineasPoliza = hijos_partidas.referencia(id)
        If Not Utilidades.se_puede_abrir(f) Then
            If Not IsNothing(TipoDocumento.get_documento_conta(id, tipodoc)) Then
                f = New EditarLineasPoliza(TipoDocumento.get_documento_conta(id, tipodoc))
                ' Registering the window here routes its refresh through hijos_partidas'
                ' Actualizar event to actualizar.
                hijos_partidas.registrar(f)
                f.Show()
                f.Focus()
            End If
        Else
            f.Show()
            f.Focus()
        End If
    End Sub

#Region "Eventos Formulario"

    ''' <summary>
    ''' Entering either grid clears the other grid's selection and the sum, so the status strip
    ''' reflects one list only.
    ''' </summary>
    Private Sub dgvIngresos_Enter(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles dgvIngresos.Enter
        dgvEgresos.ClearSelection()
        StatusStrip1.Items.Clear()
    End Sub

    Private Sub dgvEgresos_Enter(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles dgvEgresos.Enter
        dgvIngresos.ClearSelection()
        StatusStrip1.Items.Clear()
    End Sub

    ''' <summary>
    ''' Removes any selection present when the form loads, so it opens with no rows selected.
    ''' </summary>
    Private Sub HistorialProducto_Load(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles Me.Load
        dgvIngresos.ClearSelection()
        dgvEgresos.ClearSelection()
    End Sub

    ''' <summary>
    ''' Keeps the start no later than the end by moving dtAl forward. That assignment raises
    ''' dtAl_ValueChanged, which reloads once by itself; this handler then stores the start in
    ''' Sesion and reloads again.
    ''' </summary>
    Private Sub dtDel_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles dtDel.ValueChanged
        If Not inicializado Then Exit Sub
        If dtDel.Value > dtAl.Value Then dtAl.Value = dtDel.Value
        Sesion.rango_del = dtDel.Value
        cargar_listas()
        calcular_totales()
        filtrar()
    End Sub

    Private Sub dtAl_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles dtAl.ValueChanged
        If Not inicializado Then Exit Sub
        ' Stores the end date for the next window, then refreshes lists, totals and filter in the
        ' order the totals and counts rely on.
        Sesion.rango_al = dtAl.Value
        cargar_listas()
        calcular_totales()
        filtrar()
    End Sub

    ''' <summary>
    ''' Header double-clicks have RowIndex -1 and are ignored. The edited id comes from the first
    ''' selected row, not from the clicked cell's row.
    ''' </summary>
    Private Sub dgvIngresos_CellDoubleClick(ByVal sender As Object,
                                            ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) _
                                            Handles dgvIngresos.CellDoubleClick
        If e.RowIndex = -1 Then Exit Sub
        editar(CInt(dgvIngresos.SelectedRows(0).Cells("id").Value))
    End Sub

    Private Sub dgvEgresos_CellDoubleClick(ByVal sender As Object,
                                           ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) _
                                           Handles dgvEgresos.CellDoubleClick
        If e.RowIndex = -1 Then Exit Sub
        editar(CInt(dgvEgresos.SelectedRows(0).Cells("id").Value))
    End Sub

    ''' <summary>
    ''' Paints every cell of a voided row (hidden anulado true) as white text on orange-red.
    ''' </summary>
    Private Sub dgvIngresos_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) _
        Handles dgvIngresos.CellFormatting
        If Not CBool(dgvIngresos.Rows(e.RowIndex).Cells("anulado").Value) Then Exit Sub
        e.CellStyle.BackColor = Color.OrangeRed
        e.CellStyle.ForeColor = Color.White
    End Sub

    Private Sub dgvEgresos_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) _
        Handles dgvEgresos.CellFormatting
        ' Same colouring for withdrawals. Here the anulado value passes through nz_boolean instead
        ' of CBool.
        If Not nz_boolean(dgvEgresos.Rows(e.RowIndex).Cells("anulado").Value) Then Exit Sub
        e.CellStyle.BackColor = Color.OrangeRed
        e.CellStyle.ForeColor = Color.White
    End Sub

    ''' <summary>
    ''' Recomputes the selection sum after a mouse selection, using column 3, the monto column.
    ''' </summary>
    Private Sub dgvEgresos_CellMouseUp(
            ByVal sender As Object,
            ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) _
            Handles dgvEgresos.CellMouseUp
        sumar_seleccion(dgvEgresos.SelectedRows, 3)
    End Sub

    ''' <summary>
    ''' The Selección menu is shown while either grid has selected rows.
    ''' </summary>
    Private Sub dgvEgresos_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles dgvEgresos.SelectionChanged
        sumar_seleccion(dgvEgresos.SelectedRows, 3)
        SelecciónToolStripMenuItem.Visible =
            dgvIngresos.SelectedRows.Count > 0 Or
            dgvEgresos.SelectedRows.Count > 0
    End Sub

    Private Sub dgvIngresos_CellMouseUp(
            ByVal sender As Object,
            ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) _
            Handles dgvIngresos.CellMouseUp
        sumar_seleccion(dgvIngresos.SelectedRows, 3)
        SelecciónToolStripMenuItem.Visible =
            dgvIngresos.SelectedRows.Count > 0 Or
            dgvEgresos.SelectedRows.Count > 0
    End Sub

    Private Sub dgvIngresos_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles dgvIngresos.SelectionChanged
        sumar_seleccion(dgvIngresos.SelectedRows, 3)
    End Sub

    ''' <summary>
    ''' Only the deposits selection is summed afterwards, because the withdrawals selection was just
    ''' cleared.
    ''' </summary>
    Private Sub txtBuscar_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles txtBuscar.TextChanged
        filtrar(dgvIngresos)
        filtrar(dgvEgresos)
        dgvEgresos.ClearSelection()
        sumar_seleccion(dgvIngresos.SelectedRows, 3)
    End Sub

    ''' <summary>
    ''' F1 opens the source documents of the selected rows, and F2 opens their accounting entries
    ''' only while btnPartida is enabled. Escape clears the search box, whose TextChanged then
    ''' removes the filters.
    ''' </summary>
    Private Sub HistorialCuentaBancaria_KeyDown(sender As Object, e As KeyEventArgs) _
        Handles Me.KeyDown
        If e.KeyCode = Keys.F1 Then
            btnDoc_Click(Nothing, Nothing)
        End If
        If e.KeyCode = Keys.F2 AndAlso btnPartida.Enabled Then
            btnPartida_Click(Nothing, Nothing)
        End If
        If e.KeyCode = Keys.Escape Then
            txtBuscar.Clear()
        End If
    End Sub

    ''' <summary>
    ''' Enter and Delete do nothing while no row is selected.
    ''' </summary>
    Private Sub dgvIngresos_KeyDown(sender As Object, e As KeyEventArgs) _
        Handles dgvIngresos.KeyDown
        If dgvIngresos.SelectedRows.Count = 0 Then Exit Sub
        If e.KeyCode = Keys.Enter Then
            ' Suppressing the key stops the grid from moving to the next row, so the edited row
            ' stays selected.
            e.SuppressKeyPress = True
            editar(CInt(dgvIngresos.SelectedRows(0).Cells("id").Value))
            Exit Sub
        End If
        ' Delete acts on every selected row, through eliminar's confirmation.
        If e.KeyCode = Keys.Delete Then eliminar(dgvIngresos.SelectedRows)
    End Sub

    Private Sub dgvEgresos_KeyDown(sender As Object, e As KeyEventArgs) _
        Handles dgvEgresos.KeyDown
        If dgvEgresos.SelectedRows.Count = 0 Then Exit Sub
        If e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True
            editar(CInt(dgvEgresos.SelectedRows(0).Cells("id").Value))
            Exit Sub
        End If
        If e.KeyCode = Keys.Delete Then eliminar(dgvEgresos.SelectedRows)
    End Sub

    ''' <summary>
    ''' Picks the category kind from the grid that holds the selection: Ingresos, unless no deposit
    ''' rows are selected. The picker is modal, and its Seleccion event runs categorizar, which
    ''' applies the chosen category to the selected rows of both grids.
    ''' </summary>
    Private Sub CategorizarToolStripMenuItem_Click(sender As Object, e As EventArgs) _
        Handles CategorizarToolStripMenuItem.Click
        If dgvIngresos.SelectedRows.Count = 0 And dgvEgresos.SelectedRows.Count = 0 Then Exit Sub
        Dim tipo As String = Transaccion.CategoriaTipo.Ingresos
        If dgvIngresos.SelectedRows.Count = 0 Then
            tipo = Transaccion.CategoriaTipo.Egresos
        End If
        f_cat = New SeleccionarCategoriaTransaccion(
            String.Format("Seleccione la categorí­a de {0} deseada", tipo),
            tipo,
            Me.Icon
        )
        f_cat.ShowDialog()
    End Sub

    ''' <summary>
    ''' Flips each selected transaction's conciliada flag, so reconciled rows become unreconciled
    ''' and the reverse. The grid cell is set before the record is saved, and no reload follows.
    ''' </summary>
    Private Sub QuitarConciliadoToolStripMenuItem_Click(sender As Object, e As EventArgs) _
        Handles QuitarConciliadoToolStripMenuItem.Click
        For Each row As DataGridViewRow In dgvIngresos.SelectedRows
            Dim tran As Transaccion = New Transaccion(CInt(row.Cells("id").Value))
            tran.conciliada = Not tran.conciliada
            row.Cells("conciliada").Value = tran.conciliada
            tran.update()
        Next
        For Each row As DataGridViewRow In dgvEgresos.SelectedRows
            Dim tran As Transaccion = New Transaccion(CInt(row.Cells("id").Value))
            tran.conciliada = Not tran.conciliada
            row.Cells("conciliada").Value = tran.conciliada
            tran.update()
        Next
    End Sub

    Private Sub TransaccionesSeleccionadasToolStripMenuItem_Click(sender As Object, e As EventArgs) _
        Handles TransaccionesSeleccionadasToolStripMenuItem.Click
        imprimirSeleccion()
    End Sub

    Private Sub ImprimirToolStripMenuItem1_Click(sender As Object, e As EventArgs) _
        Handles ImprimirToolStripMenuItem1.Click
        imprimirSeleccion()
    End Sub

    ''' <summary>
    ''' Opens one editor per selected row in both grids; editar reuses any window already open for
    ''' the same id.
    ''' </summary>
    Private Sub btnDoc_Click(sender As Object, e As EventArgs) _
        Handles btnDoc.Click

        For Each fila As DataGridViewRow In dgvIngresos.SelectedRows
            editar(CInt(fila.Cells("id").Value))
        Next

        For Each fila As DataGridViewRow In dgvEgresos.SelectedRows
            editar(CInt(fila.Cells("id").Value))
        Next
    End Sub

    ''' <summary>
    ''' Opens the accounting entry of each selected row in both grids, passing the hidden document
    ''' type that get_documento_conta needs.
    ''' </summary>
    Private Sub btnPartida_Click(sender As Object, e As EventArgs) _
        Handles btnPartida.Click

        For Each fila As DataGridViewRow In dgvIngresos.SelectedRows
            editarPartida(CInt(fila.Cells("id").Value), fila.Cells("tipo_documento").Value)
        Next

        For Each fila As DataGridViewRow In dgvEgresos.SelectedRows
            editarPartida(CInt(fila.Cells("id").Value), fila.Cells("tipo_documento").Value)
        Next

    End Sub

    ''' <summary>
    ''' Report slot for printing selected transactions. imprimirSeleccion switches its
    ''' DocumentStream between the cheque format and the other format.
    ''' </summary>
    Private WithEvents ImpresionTransaccion As New InlineReportSlot
    ''' <summary>
    ''' Answer to the non-negotiable question. ImpresionTransaccion_GetReportParameter reads it
    ''' later, while the report is being prepared.
    ''' </summary>
    Private _no_negociable As Boolean = False
    ''' <summary>
    ''' Prints the selected transactions, taking ids from deposits first and then withdrawals. If
    ''' any selected withdrawal is a cheque, the user is asked whether to print it as
    ''' non-negotiable, and the account's cheque format is used for the whole batch. Otherwise the
    ''' account's other format is used.
    ''' </summary>
    Private Sub imprimirSeleccion()

        Dim ids As New List(Of Integer)
        For Each fila As DataGridViewRow In dgvIngresos.SelectedRows
            ids.Add(nz_integer(fila.Cells("id").Value))
        Next

        Dim mostrar_pregunta As Boolean = False
        For Each fila As DataGridViewRow In dgvEgresos.SelectedRows
            ids.Add(nz_integer(fila.Cells("id").Value))
            ' Once a cheque has been found, later rows only add their id.
            If mostrar_pregunta Then Continue For
            If CInt(fila.Cells("tipo_documento").Value) <> TiposDocumento.Cheque Then Continue For
            mostrar_pregunta = True
        Next

        ' Reset on every print, so an earlier Yes does not carry over to a print without cheques.
        _no_negociable = False
        If mostrar_pregunta Then
            If DialogResult.Yes = MessageBox.Show(
                "¿Imprimir como no negociable?",
                Application.ProductName,
                MessageBoxButtons.YesNo,
                MessageBoxIcon.Question
            ) Then
                _no_negociable = True
            End If
        End If

        Try
            ' The Datos source is replaced with the rows for exactly these ids. Prepare then
            ' renders the report, and RenderCompleted opens the preview.
            ReportManager1.DataSources.Clear()
            ReportManager1.DataSources.Add(
                "Datos",
                CuentaBancaria.imprimirTransacciones(ids)
            )

            ' A new CuentaBancaria is built from the id to supply the format streams.
            Dim cuenta As New CuentaBancaria(m_cuenta.id)
            If mostrar_pregunta Then
                ImpresionTransaccion.DocumentStream = cuenta.formato_cheques
            Else
                ImpresionTransaccion.DocumentStream = cuenta.formato_otros
            End If

            ReportManager1.Reports.Add(ImpresionTransaccion)
            ImpresionTransaccion.Prepare()

        Catch ex As Exception
            MessageBox.Show(
                ex.Message,
                Application.ProductName,
                MessageBoxButtons.OK,
                MessageBoxIcon.Error
            )
            ' Puts back the default cursor after a failed preparation.
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Each parameter is set in its own Try. A NullReferenceException on one is reported as that
    ''' parameter missing, and the others are still set.
    ''' </summary>
    Private Sub ImpresionTransaccion_GetReportParameter(sender As Object, e As GetReportParameterEventArgs) _
        Handles ImpresionTransaccion.GetReportParameter
        Try
            e.Parameters!no_negociable.Value = _no_negociable
        Catch ex As NullReferenceException
            MessageBox.Show(
                "Falta el parámetro: no_negociable",
                My.Application.Info.Title,
                MessageBoxButtons.OK,
                MessageBoxIcon.Information
            )
        End Try
        Try
            e.Parameters!ubicacion.Value = Sesion.empresa.ubicacion
        Catch ex As NullReferenceException
            MessageBox.Show(
                "Falta el parámetro: ubicacion",
                My.Application.Info.Title,
                MessageBoxButtons.OK,
                MessageBoxIcon.Information
            )
        End Try
        Try
            e.Parameters!imprimir_partidas_asociados_transaccion.Value = Sesion.parametros.imprimir_partidas_asociados_transaccion
        Catch ex As NullReferenceException
            MessageBox.Show(
                "Falta el parámetro: imprimir_partidas_asociados_transaccion",
                My.Application.Info.Title,
                MessageBoxButtons.OK,
                MessageBoxIcon.Information
            )
        End Try
    End Sub

    ''' <summary>
    ''' Shows the rendered transactions in a preview owned by this form. An
    ''' InvalidOperationException while creating or showing it is dropped, and no preview appears.
    ''' Unlike the other reports, no Excel export handler is attached here.
    ''' </summary>
    Private Sub ImpresionTransaccionRenderCompleted(sender As Object, e As EventArgs) _
        Handles ImpresionTransaccion.RenderCompleted
        Try
            Dim preview = New PreviewReport(ImpresionTransaccion)
            preview.Show(Me)
        Catch ex As InvalidOperationException
            Exit Sub
        End Try
    End Sub


    ''' <summary>
    ''' Prints the account movement report for the current range, or shows a notice when the table
    ''' is empty. Registering it as Datos and calling Prepare leads to Historial_GetReportParameter
    ''' and then Historial_RenderCompleted.
    ''' </summary>
    Private Sub ImprimirToolStripMenuItem_Click(sender As Object, e As EventArgs) _
        Handles ImprimirToolStripMenuItem.Click

        Dim dt As DataTable = CuentaBancaria.reporte_movimiento(
            m_cuenta.id,
            dtDel.Value,
            dtAl.Value
        )

        If dt.Rows.Count = 0 Then
            MessageBox.Show(
                "No se encontraron datos.",
                Application.ProductName,
                MessageBoxButtons.OK,
                MessageBoxIcon.Exclamation
            )
            Exit Sub
        End If

        ReportManager1.DataSources("Datos") = dt
        Historial.Prepare()
    End Sub

    Private Sub Historial_RenderCompleted(sender As Object, e As EventArgs) _
        Handles Historial.RenderCompleted
        Try
            Dim l = New PreviewReport(Historial)
            ' Redirects the viewer's Export action to exportar_excel, which exports the Datos
            ' table rather than the rendered pages.
            AddHandler l.ReportViewer.Actions("Export").Executing, AddressOf exportar_excel
            l.Show(Me)
        Catch ex As InvalidOperationException
            Exit Sub
        End Try
    End Sub

    Private Sub Historial_GetReportParameter(sender As Object, e As GetReportParameterEventArgs) _
        Handles Historial.GetReportParameter
        ' Dates are sent as dd/MM/yyyy text. saldo_final reuses inicial and movimiento from the
        ' last calcular_totales, which ran for this same range.
        e.Parameters!del.Value = dtDel.Value.ToString("dd/MM/yyyy")
        e.Parameters!al.Value = dtAl.Value.ToString("dd/MM/yyyy")
        e.Parameters!numero_cuenta.Value = m_cuenta.numero
        e.Parameters!nombre_cuenta.Value = m_cuenta.nombre
        e.Parameters!moneda.Value = m_cuenta.ref_moneda.plural
        e.Parameters!saldo_final.Value = inicial.real + movimiento.saldo
    End Sub

    ''' <summary>
    ''' Shared by the detailed and summary cash-flow reports, which take the same four parameters.
    ''' </summary>
    Private Sub FlujoDetalle_GetReportParameter(sender As Object, e As GetReportParameterEventArgs) _
        Handles FlujoDetalle.GetReportParameter, FlujoResumen.GetReportParameter
        e.Parameters!del.Value = dtDel.Value.ToString("dd/MM/yyyy")
        e.Parameters!al.Value = dtAl.Value.ToString("dd/MM/yyyy")
        e.Parameters!cuenta.Value = m_cuenta.numero
        e.Parameters!nombre.Value = m_cuenta.nombre
    End Sub

    ''' <summary>
    ''' Follows the movement report's pattern: fetch the table, stop when it has no rows, register
    ''' it as Datos, then render.
    ''' </summary>
    Private Sub ImprimirDetalleFlujoToolStripMenuItem_Click(sender As Object, e As EventArgs) _
        Handles ImprimirDetalleFlujoToolStripMenuItem.Click

        Dim dt As DataTable = CuentaBancaria.reporte_detalle_flujo(
            m_cuenta.id,
            dtDel.Value,
            dtAl.Value
        )

        If dt.Rows.Count = 0 Then
            MessageBox.Show(
                "No se encontraron datos.",
                Application.ProductName,
                MessageBoxButtons.OK,
                MessageBoxIcon.Exclamation
            )
            Exit Sub
        End If

        ReportManager1.DataSources("Datos") = dt
        FlujoDetalle.Prepare()
    End Sub

    Private Sub FlujoDetalle_RenderCompleted(sender As Object, e As EventArgs) _
        Handles FlujoDetalle.RenderCompleted
        Try
            Dim l = New PreviewReport(FlujoDetalle)
            AddHandler l.ReportViewer.Actions("Export").Executing, AddressOf exportar_excel
            l.Show(Me)
        Catch ex As InvalidOperationException
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern for the cash-flow summary; FlujoDetalle_GetReportParameter also supplies this
    ''' report's parameters.
    ''' </summary>
    Private Sub ImprimirResumenFlujoToolStripMenuItem_Click(sender As Object, e As EventArgs) _
        Handles ImprimirResumenFlujoToolStripMenuItem.Click

        Dim dt As DataTable = CuentaBancaria.reporte_resumen_flujo(
            m_cuenta.id,
            dtDel.Value,
            dtAl.Value
        )

        If dt.Rows.Count = 0 Then
            MessageBox.Show(
                "No se encontraron datos.",
                Application.ProductName,
                MessageBoxButtons.OK,
                MessageBoxIcon.Exclamation
            )
            Exit Sub
        End If

        ReportManager1.DataSources("Datos") = dt
        FlujoResumen.Prepare()
    End Sub

    Private Sub FlujoResumen_RenderCompleted(sender As Object, e As EventArgs) _
        Handles FlujoResumen.RenderCompleted
        Try
            Dim l = New PreviewReport(FlujoResumen)
            AddHandler l.ReportViewer.Actions("Export").Executing, AddressOf exportar_excel
            l.Show(Me)
        Catch ex As InvalidOperationException
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Raised through hijos_partidas. The id argument is not used; the whole history is reloaded,
    ''' totals recomputed and the search reapplied.
    ''' </summary>
    Private Sub actualizar(id As Object) _
        Handles hijos_partidas.Actualizar
        cargar_listas()
        calcular_totales()
        filtrar()
    End Sub

    ''' <summary>
    ''' Closes this history together with the form assigned to padre.
    ''' </summary>
    Private Sub padre_cerrado(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) _
        Handles padre.FormClosed
        Me.Close()
    End Sub

    ''' <summary>
    ''' Setting Handled stops the viewer's built-in export. The table currently registered as Datos,
    ''' from whichever report was prepared last, goes to Sesion.exportar_reporte.
    ''' </summary>
    Private Sub exportar_excel(sender As Object, e As PerpetuumSoft.Reporting.Windows.Forms.ExecutingEventArgs)
        e.Handled = True

        Sesion.exportar_reporte(ReportManager1.DataSources("Datos"), "Exportado")
    End Sub

    ''' <summary>
    ''' Applies the chosen category id to every selected row in both grids, saving each transaction
    ''' and writing the name into the grid without reloading. A MesCerradoException stops at the
    ''' failing row: rows saved before it keep the new category, later rows are untouched, and the
    ''' success message is skipped.
    ''' </summary>
    Private Sub categorizar(ByVal id As Integer, ByVal nombre As String) Handles f_cat.Seleccion
        Try
            For Each fila As DataGridViewRow In dgvIngresos.SelectedRows
                Dim item As Transaccion = New Transaccion(CInt(fila.Cells("id").Value))
                item.categoria = id
                item.update()
                fila.Cells("nombre_categoria").Value = nombre
            Next
            For Each fila As DataGridViewRow In dgvEgresos.SelectedRows
                Dim item As Transaccion = New Transaccion(CInt(fila.Cells("id").Value))
                item.categoria = id
                item.update()
                fila.Cells("nombre_categoria").Value = nombre
            Next
            MessageBox.Show(
                    "Categorías actualizadas con éxito.",
                    Application.ProductName,
                    MessageBoxButtons.OK,
                    MessageBoxIcon.Information
                )
        Catch ex As MesCerradoException
            MessageBox.Show(
                ex.Message,
                My.Application.Info.Title,
                MessageBoxButtons.OK,
                MessageBoxIcon.Asterisk
            )
        End Try
    End Sub

#End Region

End Class
End Namespace
