' Shows the income and expense lines of one bank fund over a date range, with totals, a text
' filter, a running sum of selected amounts, editing, deletion and a printable report. The
' constructor builds both grids, loads them, computes the totals and only then sets inicializado,
' so the date handlers ignore changes made during setup. Every later refresh (date change,
' deletion, child window update) repeats cargar_listas, calcular_totales and filtrar in that
' order. The filter must come last because cargar_listas replaces each grid's DataView, which
' drops any RowFilter.
Imports DORSANIA.Dal.Comun

Namespace Gui
Public Class HistorialFondoBanco
    Public WithEvents padre As Form

    ''' <summary>
    ''' Opening balance and period movement from the last calcular_totales call.
    ''' </summary>
    Private inicial As FondoBanco.Saldo
    Private movimiento As FondoBanco.Movimiento
    Dim m As FondoBanco
    ''' <summary>
    ''' Stays False until the constructor finishes, so the dtDel/dtAl ValueChanged handlers do
    ''' nothing while the pickers are first set.
    ''' </summary>
    Dim inicializado As Boolean

    Sub New(ByVal fondo As FondoBanco)
        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        crear_columnas(dgvIngresos)
        crear_columnas(dgvEgresos)

        ' Both pickers are seeded from the session range, so every history window opens on the
        ' last range the user chose.
        dtAl.Value = Sesion.rango_al
        dtDel.Value = Sesion.rango_del

        m = fondo
        Text = "Historial: " + m.nombre_completo

        cargar_listas()
        calcular_totales()

        Size = New Size(925, 650)

        inicializado = True

        Icon = My.Resources.compras
    End Sub

    ''' <summary>
    ''' Both grids get the same seven columns, and later code reads several of them by name or
    ''' position. Column 3 (monto) is summed by sumar_seleccion. The hidden id is passed to editar,
    ''' id_linea to eliminar, and anulado drives the row highlighting.
    ''' </summary>
    Private Sub crear_columnas(ByVal lista As DataGridView)
        With lista
            .AutoGenerateColumns = False
            .Columns.AddRange({New DataGridViewTextBoxColumn,
                               New DataGridViewTextBoxColumn,
                               New DataGridViewTextBoxColumn,
                               New DataGridViewTextBoxColumn,
                               New DataGridViewTextBoxColumn,
                               New DataGridViewTextBoxColumn,
                               New DataGridViewTextBoxColumn})
            .Columns(0).DataPropertyName = "documento"
            .Columns(0).HeaderText = "Documento"
            .Columns(0).Name = "documento"
            .Columns(0).Width = 80


            .Columns(1).DataPropertyName = "fecha"
            .Columns(1).HeaderText = "Fecha"
            .Columns(1).DefaultCellStyle.Format = "dd/MM/yyyy"
            .Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(1).Width = 70

            .Columns(2).DataPropertyName = "descripcion"
            .Columns(2).HeaderText = "Nombre - Concepto"
            .Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

            .Columns(3).DataPropertyName = "monto"
            .Columns(3).HeaderText = "Monto"
            .Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            ' Negative amounts show in parentheses and zero as 0.00; for example -250 displays as
            ' (250.00).
            .Columns(3).DefaultCellStyle.Format = "#,##0.00;(#,##0.00);0.00"
            .Columns(3).Width = 80

            .Columns(4).DataPropertyName = "id"
            .Columns(4).Visible = False
            .Columns(4).Name = "id"

            .Columns(5).DataPropertyName = "anulado"
            .Columns(5).Name = "anulado"
            .Columns(5).Visible = False

            .Columns(6).DataPropertyName = "id_linea"
            .Columns(6).Visible = False
            .Columns(6).Name = "id_linea"

        End With
    End Sub

    ''' <summary>
    ''' Each call builds fresh unfiltered DataViews, so filtrar has to run afterwards to reapply the
    ''' search text.
    ''' </summary>
    Private Sub cargar_listas()
        Dim view = New DataView(FondoBanco.historial_ingresos(m.id, dtDel.Value, dtAl.Value))
        With dgvIngresos
            .DataSource = view
            .ClearSelection()
        End With

        view = New DataView(FondoBanco.historial_egresos(m.id, dtDel.Value, dtAl.Value))
        With dgvEgresos
            .DataSource = view
            .ClearSelection()
        End With
    End Sub

    Private Sub calcular_totales()
        ' The opening balance is taken as of the day before the range starts, so movements on
        ' dtDel itself count only in the period movement.
        inicial = New FondoBanco.Saldo(m.id, dtDel.Value.AddDays(-1))
        movimiento = New FondoBanco.Movimiento(m.id, dtDel.Value, dtAl.Value)

        ' These counts are taken right after cargar_listas and before filtering, so they show all
        ' lines in the range, not only the filtered ones. Typing in the search box does not update
        ' them.
        LabelIngresos.Text = "Ingresos (" + dgvIngresos.RowCount.ToString("###,###,##0;-###,###,##0") + "):"
        LabelEgresos.Text = "Egresos (" + dgvEgresos.RowCount.ToString("###,###,##0;-###,###,##0") + "):"

        lblInicial.Text = inicial.real.ToString("#,##0.00;(#,##0.00);0.00")
        lblIngresos.Text = movimiento.ingresos.ToString("#,##0.00;(#,##0.00);0.00")
        lblEgresos.Text = movimiento.egresos.ToString("#,##0.00;(#,##0.00);0.00")
        ' Final balance is the opening balance plus the period's net movement: an opening balance
        ' of 1,000.00 and a net movement of -250.00 give 750.00.
        lblSaldo.Text = (inicial.real + movimiento.saldo).ToString("#,##0.00;(#,##0.00);0.00")
    End Sub

    ''' <summary>
    ''' A new EditarTransaccion is created and registered only when Utilidades.se_puede_abrir
    ''' rejects the window found for this id. Otherwise the existing window is shown and focused
    ''' again.
    ''' </summary>
    Private Sub editar(ByVal id As Integer)
        Dim win = CType(hijos.referencia(id), EditarTransaccion)
        If Not Utilidades.se_puede_abrir(win) Then
            win = New EditarTransaccion(id)
            hijos.registrar(win)
        End If
        win.Show()
        win.Focus()
    End Sub

    ''' <summary>
    ''' The status strip is cleared first and filled only for two or more selected rows with a
    ''' nonzero total, so a single row or a zero sum leaves it empty.
    ''' </summary>
    Private Sub sumar_seleccion(ByVal filas As DataGridViewSelectedRowCollection, columna As Integer)
        StatusStrip1.Items.Clear()

        If filas.Count >= 2 Then
            Dim suma As Decimal = 0
            For Each fila As DataGridViewRow In filas
                suma += CDec(fila.Cells(columna).Value)
            Next

            If suma <> 0 Then
                StatusStrip1.Items.Add("Suma Selección:")
                StatusStrip1.Items.Add(suma.ToString("#,##0.00;(#,##0.00);0.00"))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Wraps [, ], * and % in brackets so the RowFilter LIKE treats them as literal characters, and
    ''' doubles single quotes so the text cannot close the string literal. For example, 50% becomes
    ''' 50[%] and O'Hara becomes O''Hara.
    ''' </summary>
    Private Function escapar_filtro(ByVal texto As String) As String
        Dim sb As New System.Text.StringBuilder()
        For Each c As Char In texto
            If c = "["c OrElse c = "]"c OrElse c = "*"c OrElse c = "%"c Then
                sb.Append("[").Append(c).Append("]")
            ElseIf c = "'"c Then
                sb.Append("''")
            Else
                sb.Append(c)
            End If
        Next
        Return sb.ToString()
    End Function

    ''' <summary>
    ''' The grid's DataSource is assumed to be the DataView set by cargar_listas. Empty search text
    ''' gives an empty filter, which shows all rows.
    ''' </summary>
    Private Sub filtrar(lista As DataGridView)
        Dim vista As DataView = lista.DataSource
        Dim filtro As String = ""
        If Not String.IsNullOrEmpty(txtBuscar.Text) Then
            Dim texto As String = escapar_filtro(txtBuscar.Text)
            filtro = "documento like '*" & texto & "*' OR descripcion Like '*" & texto & "*'"
        End If
        vista.RowFilter = filtro
    End Sub

    ''' <summary>
    ''' After filtering, only one grid keeps a selection, so the status sum refers to a single list.
    ''' Ingresos wins when it has rows.
    ''' </summary>
    Private Sub filtrar()
        filtrar(dgvIngresos)
        filtrar(dgvEgresos)

        If dgvIngresos.RowCount > 0 Then
            dgvEgresos.ClearSelection()
        ElseIf dgvEgresos.RowCount > 0 Then
            dgvIngresos.ClearSelection()
        End If
    End Sub

    ''' <summary>
    ''' Deletion uses the hidden id_linea column, while editing uses id.
    ''' </summary>
    Private Sub eliminar(ByVal rows As DataGridViewSelectedRowCollection)
        ' A single row gets its own confirmation, and a data-layer error stops the refresh.
        If rows.Count = 1 Then
            Dim linea As New LineaFondoBanco(CInt(rows(0).Cells("id_linea").Value))

            If DialogResult.No <> MessageBox.Show(String.Format("Desea eliminar la línea seleccionada?"), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then
                Try
                    linea.delete()

                    cargar_listas()
                    calcular_totales()
                    filtrar()
                Catch ex As DORSANIA.Dal.Exception
                    MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            End If
        ElseIf DialogResult.No <> MessageBox.Show("Desea eliminar las líneas seleccionadas?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then
            ' Each line is deleted inside its own Try, so a failing line shows its error and the
            ' loop continues with the rest. The lists are reloaded once after the loop.
            For Each fila As DataGridViewRow In rows
                Try
                    Dim det As New LineaFondoBanco(CInt(fila.Cells("id_linea").Value))
                    det.delete()
                Catch ex As DORSANIA.Dal.Exception
                    MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            Next
            cargar_listas()
            calcular_totales()
            filtrar()
        End If
    End Sub

#Region "DataGridView"

    ''' <summary>
    ''' Entering one grid clears the other's selection and the status sum, so the sum always belongs
    ''' to the active list.
    ''' </summary>
    Private Sub dgvIngresos_Enter(sender As Object, e As EventArgs) Handles dgvIngresos.Enter
        dgvEgresos.ClearSelection()
        StatusStrip1.Items.Clear()
    End Sub

    Private Sub dgvEgresos_Enter(sender As Object, e As EventArgs) Handles dgvEgresos.Enter
        dgvIngresos.ClearSelection()
        StatusStrip1.Items.Clear()
    End Sub

    Private Sub HistorialFondoBanco_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        dgvIngresos.ClearSelection()
        dgvEgresos.ClearSelection()
    End Sub

    Private Sub dtDel_ValueChanged(sender As Object, e As EventArgs) Handles dtDel.ValueChanged
        If inicializado Then
            ' Moving dtDel past dtAl pushes dtAl forward, which raises dtAl_ValueChanged. That
            ' handler saves rango_al and reloads before this handler reloads again.
            If dtDel.Value > dtAl.Value Then
                dtAl.Value = dtDel.Value
            End If
            Sesion.rango_del = dtDel.Value
            cargar_listas()
            calcular_totales()
            filtrar()
        End If
    End Sub

    Private Sub dtAl_ValueChanged(sender As Object, e As EventArgs) Handles dtAl.ValueChanged
        If inicializado Then
            Sesion.rango_al = dtAl.Value
            cargar_listas()
            calcular_totales()
            filtrar()
        End If
    End Sub
#End Region

#Region "Ingresos"
    Private Sub dgvIngresos_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvIngresos.CellDoubleClick
        ' A RowIndex of -1 means the header was double-clicked, which is ignored.
        If e.RowIndex <> -1 Then
            editar(CInt(dgvIngresos.SelectedRows(0).Cells("id").Value))
        End If
    End Sub

#End Region

#Region "Egresos"
    Private Sub dgvEgresos_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvEgresos.CellDoubleClick
        If e.RowIndex <> -1 Then
            editar(CInt(dgvEgresos.SelectedRows(0).Cells("id").Value))
        End If
    End Sub
#End Region

#Region "Resaltar"
    Private Sub dgvIngresos_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles dgvIngresos.CellFormatting
        ' Voided lines (anulado True) are painted on every cell of the row.
        If CBool(dgvIngresos.Rows(e.RowIndex).Cells("anulado").Value) = True Then
            e.CellStyle.BackColor = Color.OrangeRed
            e.CellStyle.ForeColor = Color.White
        End If
    End Sub

    Private Sub dgvEgresos_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles dgvEgresos.CellFormatting
        If CBool(dgvEgresos.Rows(e.RowIndex).Cells("anulado").Value) = True Then
            e.CellStyle.BackColor = Color.OrangeRed
            e.CellStyle.ForeColor = Color.White
        End If
    End Sub
#End Region

#Region "Sumar"
    ''' <summary>
    ''' Both mouse-up and selection changes recompute the sum, using column 3 (monto).
    ''' </summary>
    Private Sub dgvEgresos_CellMouseUp(sender As Object, e As DataGridViewCellMouseEventArgs) Handles dgvEgresos.CellMouseUp
        sumar_seleccion(dgvEgresos.SelectedRows, 3)
    End Sub

    Private Sub dgvEgresos_SelectionChanged(sender As Object, e As EventArgs) Handles dgvEgresos.SelectionChanged
        sumar_seleccion(dgvEgresos.SelectedRows, 3)
    End Sub

    Private Sub dgvIngresos_CellMouseUp(sender As Object, e As DataGridViewCellMouseEventArgs) Handles dgvIngresos.CellMouseUp
        sumar_seleccion(dgvIngresos.SelectedRows, 3)
    End Sub

    Private Sub dgvIngresos_SelectionChanged(sender As Object, e As EventArgs) Handles dgvIngresos.SelectionChanged
        sumar_seleccion(dgvIngresos.SelectedRows, 3)
    End Sub

#End Region

    ''' <summary>
    ''' Unlike filtrar(), this always clears the egresos selection and recomputes the sum from the
    ''' ingresos selection.
    ''' </summary>
    Private Sub txtBuscar_TextChanged(sender As Object, e As EventArgs) Handles txtBuscar.TextChanged
        filtrar(dgvIngresos)
        filtrar(dgvEgresos)

        dgvEgresos.ClearSelection()
        sumar_seleccion(dgvIngresos.SelectedRows, 3)
    End Sub

    Private Sub HistorialFondoBanco_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Clearing the text raises txtBuscar_TextChanged, which removes the filter.
        If e.KeyCode = Keys.Escape Then
            txtBuscar.Clear()
        End If
    End Sub

    Private Sub dgvIngresos_KeyDown(sender As Object, e As KeyEventArgs) Handles dgvIngresos.KeyDown
        If dgvIngresos.SelectedRows.Count = 0 Then Return

        If e.KeyCode = Keys.Enter Then
            ' SuppressKeyPress keeps the grid from handling Enter itself (moving to the next row)
            ' before the editor opens.
            e.SuppressKeyPress = True
            editar(CInt(dgvIngresos.SelectedRows(0).Cells("id").Value))
        ElseIf e.KeyCode = Keys.Delete Then
            ' All selected rows are passed, so eliminar picks the single-line or multi-line
            ' confirmation.
            eliminar(dgvIngresos.SelectedRows)
        End If
    End Sub

    Private Sub dgvEgresos_KeyDown(sender As Object, e As KeyEventArgs) Handles dgvEgresos.KeyDown
        If dgvEgresos.SelectedRows.Count = 0 Then Return

        If e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True
            editar(CInt(dgvEgresos.SelectedRows(0).Cells("id").Value))
        ElseIf e.KeyCode = Keys.Delete Then
            eliminar(dgvEgresos.SelectedRows)
        End If
    End Sub

    Private Sub ImprimirToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ImprimirToolStripMenuItem.Click
        ' When no data is found, a message is shown and nothing is prepared. Otherwise the table
        ' is bound as "Datos" and Prepare starts rendering. The preview opens in
        ' Historial_RenderCompleted.
        Dim dt As DataTable = FondoBanco.reporte_movimiento(m.id, dtDel.Value, dtAl.Value)
        If dt.Rows.Count = 0 Then
            MessageBox.Show("No se encontraron datos.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return
        End If

        ReportManager1.DataSources("Datos") = dt
        Historial.Prepare()
    End Sub

    Private Sub Historial_RenderCompleted(sender As Object, e As EventArgs) Handles Historial.RenderCompleted
        Try
            Dim informe As New PreviewReport(Historial)
            ' The preview's Export action is routed to exportar_excel, replacing the viewer's own
            ' export.
            AddHandler informe.ReportViewer.Actions("Export").Executing, AddressOf exportar_excel
            informe.Show(Me)

        Catch ex As InvalidOperationException
        End Try
    End Sub

    Private Sub Historial_GetReportParameter(sender As Object, e As PerpetuumSoft.Reporting.Components.GetReportParameterEventArgs) Handles Historial.GetReportParameter
        ' Range dates are passed as dd/MM/yyyy text, along with the fund's code, name, contact and
        ' plural currency name.
        e.Parameters("del").Value = dtDel.Value.ToString("dd/MM/yyyy")
        e.Parameters("al").Value = dtAl.Value.ToString("dd/MM/yyyy")
        e.Parameters("codigo").Value = m.codigo
        e.Parameters("nombre").Value = m.nombre
        e.Parameters("nombre_contacto").Value = m.ref_contacto.nombre_completo
        e.Parameters("moneda").Value = New Moneda(m.moneda).plural
    End Sub

    ''' <summary>
    ''' Raised by child windows after a change. The id argument is not used, and the whole window is
    ''' reloaded.
    ''' </summary>
    Private Sub actualizar(id As Object) Handles hijos.Actualizar
        cargar_listas()
        calcular_totales()
        filtrar()
    End Sub

    ''' <summary>
    ''' Assigning padre subscribes this handler, so this window closes together with that form.
    ''' </summary>
    Private Sub padre_cerrado(sender As Object, e As FormClosedEventArgs) Handles padre.FormClosed
        Me.Close()
    End Sub


    Private Sub exportar_excel(sender As Object, e As PerpetuumSoft.Reporting.Windows.Forms.ExecutingEventArgs)
        ' Marking the event handled stops the viewer's default export. The same "Datos" table
        ' bound for printing is exported through Sesion.exportar_reporte.
        e.Handled = True
        Sesion.exportar_reporte(ReportManager1.DataSources("Datos"), "Exportado")
    End Sub
End Class
End Namespace
