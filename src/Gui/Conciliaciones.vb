' Shows a bank account's unreconciled movements up to a chosen date, with filters for text and
' transaction type, and marks selected rows as reconciled. The constructor builds the grid
' columns, loads the list, sets the date, computes balances and loads the type combo. The
' inicializado flag keeps the change handlers from filtering until that setup is done. Every
' reload swaps in a new DataView without a filter, so filtrar must follow it. Printing builds a
' report of documents in transit, fills its parameters from the account and its balance, and opens
' a preview whose Export action is redirected.
Imports PerpetuumSoft.Reporting.Components
Imports PerpetuumSoft.Reporting.Windows.Forms

Namespace Gui
Public Class Conciliaciones
#Region "Variables"
    ''' <summary>
    ''' Account built from the id passed to the constructor; every query and balance here pairs its
    ''' id with dtFecha.Value.
    ''' </summary>
    Private m_cuenta As CuentaBancaria
#End Region
#Region "Constructor"
    Public Sub New(cuenta As Integer)

        ' Llamada necesaria para el diseñador.
        InitializeComponent()
        Me.FormBorderStyle = Windows.Forms.FormBorderStyle.Sizable
        Me.MaximizeBox = True
        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        Me.id = cuenta
        m_cuenta = New CuentaBancaria(cuenta)
        ' Columns must exist before the data is bound, because AutoGenerateColumns is off and each
        ' column binds through DataPropertyName.
        crear_columnas()
        cargar_lista()
        ' The end of last month (in January, of December of the year before). Changing the date
        ' raises dtFecha_ValueChanged, which reloads the list, title and totals for that date.
        ' The explicit calls below cover the case where the value does not change.
        dtFecha.Value = Utilidades.ultimo_dia_mes(Date.Today.AddMonths(-1).Month, Date.Today.AddMonths(-1).Year)
        calcular_totales()
        actualizar_titulo()
        ' The combo is loaded before filtrar, which reads its SelectedValue.
        cargar_tipos()
        filtrar()
        Me.Size = New Size(730, 560)
        Me.Icon = My.Resources.compras
        ' This is set last so the TextChanged, SelectedIndexChanged and ValueChanged handlers do
        ' not filter during setup.
        Me.inicializado = True
    End Sub
#End Region
#Region "Funciones y procedimientos"
    Private Sub crear_columnas()
        With dgvLista
            .AutoGenerateColumns = False
            ' Columns are reached by position below, so the order of these six matters; the Name
            ' given to "id" is what conciliar_seleccion reads with Cells("id").
            .Columns.AddRange({New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn})
            With .Columns(0)
                .DataPropertyName = "fecha"
                .HeaderText = "Fecha"
                .DefaultCellStyle.Format = "dd/MM/yyyy"
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Width = 70
            End With
            With .Columns(1)
                .DataPropertyName = "documento"
                .HeaderText = "Documento"
                .Name = "documento"
                .Width = 80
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
                ' Positive 1234.5 shows as 1,234.50, negative -1234.5 as (1,234.50), and zero as
                ' 0.00.
                .DefaultCellStyle.Format = "#,##0.00;(#,##0.00);0.00"
                .Width = 80
            End With
            With .Columns(4)
                .DataPropertyName = "id"
                .Visible = False
                .Name = "id"
            End With
            With .Columns(5)
                .DataPropertyName = "tipo"
                .Name = "tipo"
                .Visible = False
            End With
        End With
    End Sub

    Private Sub cargar_lista()
        ' A fresh DataView on each call drops any earlier RowFilter; ClearSelection leaves no row
        ' preselected.
        Dim dv As New DataView(Transaccion.lista_conciliacion(m_cuenta.id, dtFecha.Value))
        With dgvLista
            .DataSource = dv
            .ClearSelection()
        End With
    End Sub

    Private Sub cargar_tipos()
        Dim tipos As DataTable = Sesion.lista_tipos_transacciones()
        ' The extra row's name is the value filtrar treats as "no type filter".
        tipos.Rows.Add(0, "< todos >")
        Dim dv As New DataView(tipos)
        dv.Sort = "nombre"
        cbbTipo.DataSource = dv
        ' With nombre as ValueMember, SelectedValue is the type name string, which filtrar puts in
        ' the tipo condition. SelectedIndex 0 picks whichever row sorts first by nombre.
        cbbTipo.ValueMember = "nombre"
        cbbTipo.DisplayMember = "nombre"
        cbbTipo.SelectedIndex = 0
    End Sub

    Private Sub filtrar()
        Dim dv = CType(dgvLista.DataSource, DataView)
        Dim texto As String = ""
        If Not String.IsNullOrEmpty(txtBuscar.Text) Then
            Dim buscado As New System.Text.StringBuilder
            For Each ch As Char In txtBuscar.Text
                ' The LIKE wildcards and brackets are wrapped in brackets so they match literally,
                ' and a quote is doubled. For example "50%" becomes 50[%], giving (documento like
                ' '*50[%]*' OR descripcion like '*50[%]*').
                If "*%[]".IndexOf(ch) >= 0 Then
                    buscado.Append("[").Append(ch).Append("]")
                ElseIf ch = "'"c Then
                    buscado.Append("''")
                Else
                    buscado.Append(ch)
                End If
            Next
            texto = String.Format("(documento like '*{0}*' OR descripcion like '*{0}*')", buscado.ToString())
        End If
        If CStr(cbbTipo.SelectedValue) <> "< todos >" Then
            ' Text and type conditions are joined with AND, so a row must match both.
            If texto.Length > 0 Then texto &= " AND "
            texto &= "tipo = " & Utilidades.fix(CStr(cbbTipo.SelectedValue), True, False)
        End If
        ' An empty string clears the filter and shows every row.
        dv.RowFilter = texto
    End Sub

    Private Sub actualizar_titulo()
        Me.Text = String.Format("Conciliación {0} al {1}", m_cuenta.nombre_completo, dtFecha.Value.ToString("dd/MM/yyyy"))
    End Sub

    Private Sub calcular_totales()
        ' Balances are computed for the account at the chosen date and shown with two decimals in
        ' the three labels.
        Dim saldo As New CuentaBancaria.Saldo(m_cuenta.id, dtFecha.Value)
        lblReal.decimales(2) = saldo.real
        lblTransito.decimales(2) = saldo.en_transito
        lblBanco.decimales(2) = saldo.banco
        StatusStrip1.Items.Clear()
        ' A non-zero RowCount converts to True, so an empty list leaves the status strip blank.
        ' The count is of the rows visible at this moment.
        If dgvLista.RowCount Then StatusStrip1.Items.Add("Documentos en la lista: " & dgvLista.RowCount.ToString)
    End Sub

    Private Sub conciliar_seleccion()
        If dgvLista.SelectedRows.Count = 0 Then Exit Sub
        For Each dr As DataGridViewRow In dgvLista.SelectedRows
            ' The hidden id column gives the transaction to load and reconcile.
            Dim id As Integer = dr.Cells("id").Value
            Dim tr As New Transaccion(id)
            tr.conciliar(True, False)
        Next
        ' After reconciling, the list and totals are reloaded and the filter applied again to the
        ' new view; the account id is then passed to OnActualizado.
        cargar_lista()
        calcular_totales()
        ' Clearing may raise TextChanged, but when the box is already empty it does not, so
        ' filtrar is also called explicitly.
        txtBuscar.Clear()
        filtrar()
        OnActualizado(Me.id)
    End Sub
#End Region
#Region "Eventos"
    Private Sub Conciliaciones_Load(sender As Object, e As EventArgs) Handles Me.Load
        dgvLista.ClearSelection()
    End Sub

    Private Sub txtBuscar_TextChanged(sender As Object, e As EventArgs) Handles txtBuscar.TextChanged
        If inicializado Then
            filtrar()
        End If
    End Sub

    Private Sub dgvLista_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dgvLista.CellDoubleClick
        ' RowIndex -1 is the header row, so a double click there reconciles nothing.
        If e.RowIndex = -1 Then Exit Sub
        conciliar_seleccion()
    End Sub

    Private Sub dtFecha_ValueChanged(sender As Object, e As EventArgs) Handles dtFecha.ValueChanged
        cargar_lista()
        actualizar_titulo()
        calcular_totales()
        ' The new DataView has no RowFilter, so the type and text chosen are applied again.
        If inicializado Then filtrar()
    End Sub

    Private Sub Conciliaciones_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Enter reconciles the selected rows and Alt+C closes the form.
        If e.KeyCode = Keys.Enter Then
            conciliar_seleccion()
        ElseIf e.KeyCode = Keys.C And e.Alt = True Then
            Me.Close()
        End If
    End Sub

    Private Sub ConciliarToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConciliarToolStripMenuItem.Click
        conciliar_seleccion()
    End Sub

    Private Sub cbbTipo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbTipo.SelectedIndexChanged
        If inicializado Then
            filtrar()
        End If
    End Sub

    Private Sub ImprimirToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ImprimirToolStripMenuItem.Click
        ver_reporte()
    End Sub

#End Region
#Region "Impresión"
    ''' <summary>
    ''' Declared WithEvents so its GetReportParameter and RenderCompleted events reach the handlers
    ''' below.
    ''' </summary>
    Private WithEvents Impresion As New InlineReportSlot
    Private Sub ver_reporte()
        Me.Cursor = Cursors.WaitCursor
        Try
            ' The report reads documents in transit for the account and date, not the filtered
            ' grid rows.
            Formato.preparar(ReportManager1, Impresion, Transaccion.documentos_en_transito(m_cuenta.id, dtFecha.Value), "conciliaciones")
            ' The preview is opened from RenderCompleted, not here.
            Impresion.Prepare()
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Me.Cursor = Cursors.Default
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub Impresion_GetReportParameter(sender As Object, e As GetReportParameterEventArgs) Handles Impresion.GetReportParameter
        e.Parameters.Item("al").Value = dtFecha.Value.ToString("dd/MM/yyyy")
        e.Parameters.Item("numero_cuenta").Value = m_cuenta.numero
        e.Parameters.Item("nombre_cuenta").Value = m_cuenta.nombre
        ' Balances are recomputed for the date. For example banco 1000, documentos -200 and notas
        ' 50 give saldo_conciliado_documentos 800 and saldo_conciliado_notas 850.
        Dim saldo As New CuentaBancaria.Saldo(m_cuenta.id, dtFecha.Value)
        e.Parameters.Item("saldo_real").Value = saldo.real
        e.Parameters.Item("saldo_banco").Value = saldo.banco
        e.Parameters.Item("saldo_conciliado_documentos").Value = saldo.banco + saldo.documentos
        e.Parameters.Item("saldo_conciliado_notas").Value = saldo.banco + saldo.documentos + saldo.notas
    End Sub

    Private Sub Impresion_RenderCompleted(sender As Object, e As EventArgs) Handles Impresion.RenderCompleted
        Dim RV As New PreviewReport(Impresion)
        RV.Icon = My.Resources.reportes
        ' The Export action is handed to exportar_excel in place of the viewer's own export.
        AddHandler RV.ReportViewer.Actions.Item("Export").Executing, AddressOf exportar_excel
        RV.Show(Me)
    End Sub

    Private Sub exportar_excel(ByVal sender As Object, ByVal e As ExecutingEventArgs)
        ' Handled stops the viewer's default export; the "Datos" data source is exported through
        ' Sesion instead.
        e.Handled = True
        Sesion.exportar_reporte(ReportManager1.DataSources.Item("Datos"), "Conciliado")
    End Sub
#End Region
End Class
End Namespace
