' Lists the documents a transaction is linked to (sales, receipts, purchases, payslips, loans) and
' lets the user add, edit and delete those links. inicializar binds the transaction's lines to the
' grid and shows the unassigned amount. New links arrive from the search window (F1 or clicking
' the document label) through its seleccionado/seleccionados events. Existing lines are loaded
' into the entry panel by double-click or Enter and saved by guardar. After each change the panel
' is cleared, the grid reloaded, the remaining total recomputed and actualizado raised. Most
' closes only hide the form, and the parent editor's MontoActualizado event refreshes the total.
Imports DORSANIA.Dal
Imports DORSANIA.General.Controles

Namespace Gui
Public Class EditarLineasTransacciones
    Implements IFormPadre
    ''' <summary>
    ''' Raised from FormClosed, which only runs for the close reasons that FormClosing does not
    ''' cancel.
    ''' </summary>
    Public Event FormCerrado() Implements IFormPadre.FormCerrado
    ' The editors of the linked documents opened from here.
    Private hijos As Hijos
    ''' <summary>
    ''' Raised whenever the lines are reloaded after a successful save, a delete pass or a search
    ''' selection, so listeners can refresh their own figures.
    ''' </summary>
    Public Event actualizado()
    ''' <summary>
    ''' The transaction whose lines are shown; lineas, monto and total_asociado are read from it on
    ''' every reload.
    ''' </summary>
    Public m_transaccion As Transaccion
    ''' <summary>
    ''' The line held in the entry panel; Nothing means no line is loaded, which validar rejects.
    ''' </summary>
    Private m_linea As AsociacionTransaccion
    ''' <summary>
    ''' Figures copied from the chosen document by llenar_datos; validar compares the payment
    ''' against them.
    ''' </summary>
    Public total, asociado, saldo As Decimal
    Private registrar_rowleave As Boolean
    Private total_factura As Decimal
    ''' <summary>
    ''' True when m_linea is an existing line; it makes guardar call update instead of insert and
    ''' changes the limit validar applies.
    ''' </summary>
    Private editando As Boolean
    ''' <summary>
    ''' Keeps the grid double-click and filter handlers from acting until inicializar has run.
    ''' </summary>
    Private inicializado As Boolean


    Public Sub New(ByVal transaccion As Transaccion, ByRef totalAsociado As Decimal, ByVal moneda As Moneda, ByVal _permitido_editar As Boolean, ByRef padre As EditarTransaccion)
        ' Llamada necesaria para el Diseñador.
        InitializeComponent()
        ' Set after InitializeComponent so it overrides the designer size.
        Me.Size = New Size(775, 535)
        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        inicializar(transaccion, totalAsociado, moneda, _permitido_editar, padre)
        Me.Icon = My.Resources.compras
    End Sub

    Private Sub EditarLineasTransacciones_Load(sender As Object, e As EventArgs) Handles Me.Load
        txtPago.numero = 0
    End Sub

    ''' <summary>
    ''' Declared WithEvents so the parent's MontoActualizado reaches padre_actualizado.
    ''' </summary>
    Private WithEvents _padre As EditarTransaccion
    Private formato As String
    Private es_dolares As Boolean
    Private total_asociado As Decimal
    ''' <summary>
    ''' Can be called again to reuse the form for another transaction: it resets the panel, mode and
    ''' title, re-targets an existing search window, then reloads the grid and total. totalAsociado
    ''' only seeds total_asociado, which cargar_lineas then replaces with
    ''' m_transaccion.total_asociado.
    ''' </summary>
    Public Sub inicializar(ByVal transaccion As Transaccion, ByRef totalAsociado As Decimal, ByVal moneda As Moneda, ByVal _permitido_editar As Boolean, ByRef padre As EditarTransaccion)
        m_transaccion = transaccion
        total_asociado = totalAsociado
        _padre = padre
        formato = Constantes.FMoneda
        ' Dollar transactions get their own currency pattern; the pattern is applied to the
        ' payment box here and to the two money columns when cargar_lineas rebuilds them.
        es_dolares = moneda.id = Monedas.Dolares
        If es_dolares Then
            formato = "$#,##0.00;($#,##0.00)"
        End If

        txtPago.Formato = formato
        lblSaldo.moneda = 0
        lblAsociado.moneda = 0
        lblTotal.moneda = 0
        lblFecha.fecha = Date.Today()
        editando = False
        limpiar()
        inicializado = True
        modo_agregar = True
        Me.Text = "Detalle " + transaccion(False)
        ' Direction rule shared with buscar_documentos: a positive saldo searches receivables,
        ' zero or negative searches payables. Example: saldo 150 gives PorCobrar, saldo 0 gives
        ' PorPagar.
        If Not IsNothing(f_busqueda_auxiliar) Then
            Dim tipo_asociacion As TipoAsociacion = TipoAsociacion.PorPagar
            If m_transaccion.saldo > 0 Then
                tipo_asociacion = TipoAsociacion.PorCobrar
            End If
            f_busqueda_auxiliar.inicializar(tipo_asociacion, es_dolares)
        End If

        cargar_lineas()
        actualizar_total()
    End Sub

    Private _modo_agregar As Boolean
    ''' <summary>
    ''' Only changes the label and button text; whether guardar inserts or updates is decided by
    ''' editando.
    ''' </summary>
    Private Property modo_agregar() As Boolean
        Get
            Return _modo_agregar
        End Get
        Set(ByVal value As Boolean)
            _modo_agregar = value
            If value Then
                lblEditando.Visible = False
                btnGuardar.Text = "Agregar"
            Else
                lblEditando.Visible = True
                btnGuardar.Text = "Guardar"
            End If
        End Set
    End Property
    ''' <summary>
    ''' Rebuilds the eight bound columns. Other code reads cells by these names: id, id_doc and
    ''' tipo_linea stay hidden but are needed to rebuild a document and its line, and total and
    ''' asociado drive the row colouring.
    ''' </summary>
    Private Sub crear_columnas()
        With dgvLineas
            .AutoGenerateColumns = False
            .Columns.Clear()
            .Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() _
                             {
                             New System.Windows.Forms.DataGridViewTextBoxColumn,
                             New System.Windows.Forms.DataGridViewTextBoxColumn,
                             New System.Windows.Forms.DataGridViewTextBoxColumn,
                             New System.Windows.Forms.DataGridViewTextBoxColumn,
                             New System.Windows.Forms.DataGridViewTextBoxColumn,
                             New System.Windows.Forms.DataGridViewTextBoxColumn,
                             New System.Windows.Forms.DataGridViewTextBoxColumn,
                             New System.Windows.Forms.DataGridViewTextBoxColumn
                             })

            .Columns(0).DataPropertyName = "id"
            .Columns(0).Name = "id"
            .Columns(0).Visible = False
            .Columns(1).DataPropertyName = "id_doc"
            .Columns(1).Name = "id_doc"
            .Columns(1).Visible = False
            .Columns(2).DataPropertyName = "fecha"
            .Columns(2).Name = "fecha"
            .Columns(2).HeaderText = "Fecha"
            .Columns(2).DefaultCellStyle.Format = "dd/MM/yyyy"
            .Columns(2).Width = 115
            .Columns(3).DataPropertyName = "numero"
            .Columns(3).Name = "numero"
            .Columns(3).HeaderText = "Número"
            .Columns(3).Width = 140
            .Columns(4).DataPropertyName = "nombre"
            .Columns(4).Name = "nombre"
            .Columns(4).HeaderText = "Nombre"
            .Columns(4).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .Columns(5).DataPropertyName = "total"
            .Columns(5).HeaderText = "Total"
            .Columns(5).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(5).Name = "total"
            .Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(5).DefaultCellStyle.Format = formato
            .Columns(5).Width = 115
            .Columns(6).DataPropertyName = "asociado"
            .Columns(6).HeaderText = "Esta Transacción"
            .Columns(6).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(6).Name = "asociado"
            .Columns(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(6).DefaultCellStyle.Format = formato
            .Columns(6).Width = 115
            .Columns(7).DataPropertyName = "tipo_linea"
            .Columns(7).Name = "tipo_linea"
            .Columns(7).Visible = False
        End With
    End Sub

    ''' <summary>
    ''' Builds a DataView RowFilter over numero and nombre. A single quote is doubled, and [, ], *
    ''' and % are wrapped in brackets so they match literally inside LIKE. Example: typing 50% gives
    ''' numero like '*50[%]*' OR nombre Like '*50[%]*'. Empty text clears the filter.
    ''' </summary>
    Private Sub filtrar()
        Dim filtro As String = String.Empty
        If Not String.IsNullOrEmpty(txtFiltrar.Text) Then
            Dim texto As New System.Text.StringBuilder()
            For Each ch As Char In txtFiltrar.Text
                Select Case ch
                    Case "'"c : texto.Append("''")
                    Case "["c, "]"c, "*"c, "%"c : texto.Append("[").Append(ch).Append("]")
                    Case Else : texto.Append(ch)
                End Select
            Next
            filtro = "numero like '*" & texto.ToString() & "*' OR nombre Like '*" & texto.ToString() & "*'"
        End If
        ' The grid's source is cast to DataView, so m_transaccion.lineas must be bindable as one.
        Dim dv As DataView = dgvLineas.DataSource
        dv.RowFilter = filtro
        dgvLineas.ClearSelection()
    End Sub

    Private Sub cargar_lineas()
        ' The source is detached before the columns are rebuilt, so the old binding is not kept
        ' against the new columns.
        dgvLineas.DataSource = Nothing
        crear_columnas()
        dgvLineas.DataSource = m_transaccion.lineas
        total_asociado = m_transaccion.total_asociado
    End Sub

    Private Sub actualizar_total()
        ' Shows what is still unassigned. Example: monto 1,000 with 600 already associated shows
        ' 400.
        lblGranTotal.moneda = m_transaccion.monto - total_asociado
    End Sub

    ''' <summary>
    ''' Uses the first selected row, rebuilding its document from tipo_linea and id_doc and the line
    ''' from id. The labels leave this line's own amount out of asociado and add it back to saldo.
    ''' Example: a document with total 500, asociado 300 and por_asociar 200, where this line is
    ''' 100, shows 200 associated and 300 available.
    ''' </summary>
    Private Sub editar_linea()
        If dgvLineas.SelectedRows.Count = 0 Then Exit Sub
        modo_agregar = False

        Dim documento As IAsociableConTransaccion = get_documento(CStr(dgvLineas.SelectedRows(0).Cells("tipo_linea").Value), CInt(dgvLineas.SelectedRows(0).Cells("id_doc").Value))
        llenar_datos(documento)
        m_linea = documento.linea(CInt(dgvLineas.SelectedRows(0).Cells("id").Value))
        editando = True

        txtPago.numero = m_linea.monto

        lblAsociado.moneda = documento.asociado - m_linea.monto
        lblSaldo.moneda = documento.por_asociar + m_linea.monto
        registrar_rowleave = False

        txtPago.Focus()
        txtPago.SelectAll()
        registrar_rowleave = True
    End Sub

    ''' <summary>
    ''' Returns the panel to add mode and drops m_linea, so nothing can be saved until a line is
    ''' loaded again.
    ''' </summary>
    Private Sub limpiar()

        lblDocumento.Text = "< presione F1 para asociar un documento >"
        lblFecha.fecha = Date.Now
        lblAsociado.moneda = 0
        lblTotal.moneda = 0
        txtPago.numero = 0
        lblSaldo.moneda = 0

        m_linea = Nothing
        editando = False
        modo_agregar = True

        txtPago.Focus()
        txtPago.SelectAll()
    End Sub

    ''' <summary>
    ''' Besides filling the labels, stores total, asociado and saldo for validar; these are the
    ''' document's raw figures, not adjusted for the line being edited.
    ''' </summary>
    Private Sub llenar_datos(ByVal doc As IAsociableConTransaccion)
        lblDocumento.Text = doc.titulo
        lblFecha.fecha = doc.fecha
        lblTotal.moneda = doc.total
        lblAsociado.moneda = doc.asociado
        saldo = doc.por_asociar
        lblSaldo.moneda = saldo

        total = doc.total
        asociado = doc.asociado
    End Sub

    Private Function validar() As Boolean

        If IsNothing(m_linea) Then
            MessageBox.Show(String.Format("Por favor seleccione un documento para asociar."), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            txtPago.Focus() : txtPago.SelectAll() : Return False
        ElseIf txtPago.Numero = 0 Then
            MessageBox.Show("El pago debe ser mayor que 0.00.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            txtPago.Focus() : txtPago.SelectAll() : Return False

        ElseIf Not editando Then
            If txtPago.Numero > Me.saldo Then
                MessageBox.Show(String.Format("El pago no puede ser mayor al saldo."), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txtPago.Focus() : txtPago.SelectAll() : Return False
            End If
        ElseIf txtPago.Numero > Me.total - asociado + m_linea.monto Then
            MessageBox.Show(String.Format("El pago no puede ser mayor al saldo."), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            txtPago.Focus() : txtPago.SelectAll() : Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Maps the tipo_linea text to a document class. Compra, Gasto and Factura Especial all map to
    ''' Compra. Several cases compare against the tipo of a new instance, so the cases reached
    ''' during matching construct objects. An unknown type returns Nothing.
    ''' </summary>
    Private Function get_documento(ByVal tipo As String, Optional ByVal id As Integer = Integer.MinValue) As IAsociableConTransaccion
        Select Case tipo
            Case "Venta"
                get_documento = New Venta(id)
            Case "Recibo"
                get_documento = New ReciboCaja(id)
            Case "Compra", "Gasto", "Factura Especial"
                get_documento = New Compra(id)
            Case (New CompraDolares).tipo
                get_documento = New CompraDolares(id)
            Case (New BoletaSueldo).tipo
                get_documento = New BoletaSueldo(id)
            Case (New BoletaSueldoAnticipo).tipo
                get_documento = New BoletaSueldoAnticipo(id)
            Case (New PrestamoTerceros).tipo
                get_documento = New PrestamoTerceros(id)
            Case "Recibo de Préstamo a Empleado"
                get_documento = New ReciboPrestamoTerceros(id)

            Case Else
                Return Nothing
        End Select
    End Function

    ''' <summary>
    ''' Builds a new search window only when se_puede_abrir rejects the current one, using the same
    ''' receivable/payable rule as inicializar. Results come back through the seleccionado and
    ''' seleccionados handlers.
    ''' </summary>
    Private Sub buscar_documentos()
        If Not se_puede_abrir(f_busqueda_auxiliar) Then
            If m_transaccion.saldo > 0 Then
                f_busqueda_auxiliar = New BusquedaAuxiliar(TipoAsociacion.PorCobrar, es_dolares)
            Else
                f_busqueda_auxiliar = New BusquedaAuxiliar(TipoAsociacion.PorPagar, es_dolares)
            End If

        End If
        f_busqueda_auxiliar.Show()
        f_busqueda_auxiliar.Focus()
    End Sub

    ''' <summary>
    ''' The transaction's accounting date and the document date are passed to insert and update. On
    ''' MesCerradoException the message is shown and the panel is left as it was, so the user can
    ''' correct the entry; only success clears, reloads and raises actualizado.
    ''' </summary>
    Private Sub guardar()
        If validar() Then
            m_linea.transaccion = m_transaccion.id
            If Not editando Then

                m_linea.monto = txtPago.Numero
                Try
                    m_linea.insert(m_transaccion.fecha_contable, m_linea.doc.fecha)
                Catch ex As MesCerradoException
                    MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End Try
            Else
                m_linea.monto = txtPago.Numero
                Try
                    m_linea.update(m_transaccion.fecha_contable, m_linea.doc.fecha)
                Catch ex As MesCerradoException
                    MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End Try
            End If
            limpiar()
            cargar_lineas()
            actualizar_total()
            RaiseEvent actualizado()
        End If
    End Sub

    Private Sub btnGuardar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnGuardar.Click
        guardar()
    End Sub

    ''' <summary>
    ''' Ignored until inicializar has run.
    ''' </summary>
    Private Sub dgvLineas_CellMouseDoubleClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles dgvLineas.CellMouseDoubleClick
        If inicializado Then
            editar_linea()
        End If
    End Sub

    Private Sub dgvLineas_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles dgvLineas.KeyDown
        If dgvLineas.SelectedRows.Count = 0 Then Exit Sub

        Select Case e.KeyCode
            Case Keys.Delete
                ' Each selected row is deleted on its own. A closed-month error stops the loop,
                ' but rows already deleted stay deleted, and the grid is reloaded.
                If DialogResult.No = MessageBox.Show("¿Desea eliminar las líneas seleccionadas?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then Exit Sub

                Dim doc As IAsociableConTransaccion
                ' Each selected row rebuilds its own document and line, because a selection can
                ' mix document types.
                For Each f As DataGridViewRow In dgvLineas.SelectedRows
                    doc = get_documento(CStr(f.Cells("tipo_linea").Value), CInt(f.Cells("id_doc").Value))
                    Dim linea As AsociacionTransaccion = doc.linea(CInt(f.Cells("id").Value))
                    Try
                        linea.delete(m_transaccion.fecha_contable, doc.fecha)
                    Catch ex As MesCerradoException
                        MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Exit For
                    End Try
                Next
                limpiar()
                cargar_lineas()
                actualizar_total()
                RaiseEvent actualizado()

            Case Keys.Enter
                e.SuppressKeyPress = False
                editar_linea()

        End Select
    End Sub

    ''' <summary>
    ''' Every close except one caused by the owner, an application exit or a system shutdown is
    ''' cancelled and turned into Hide. This keeps the
    ''' instance and its search window alive for reuse.
    ''' </summary>
    Private Sub EditarLineasTransacciones_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If e.CloseReason <> CloseReason.FormOwnerClosing AndAlso e.CloseReason <> CloseReason.ApplicationExitCall AndAlso e.CloseReason <> CloseReason.WindowsShutDown Then
            e.Cancel = True
        End If
        ' The search window is hidden in every case, including when the close goes ahead.
        If Not IsNothing(f_busqueda_auxiliar) Then
            f_busqueda_auxiliar.Hide()
        End If
        Me.Hide()
    End Sub

    Private Sub EditarLineasTransacciones_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            e.Handled = True
            limpiar()
        ElseIf e.KeyCode = Keys.F1 Then
            e.Handled = True
            buscar_documentos()
        End If
    End Sub

    Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click
        ' Hides directly, so FormClosing does not run and the search window stays as it is.
        Me.Hide()
    End Sub

    ''' <summary>
    ''' This runs only when the owner closes, the application exits or the system shuts down,
    ''' because every other close is cancelled.
    ''' </summary>
    Private Sub EditarLineasTransacciones_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        RaiseEvent FormCerrado()
        ' The search window is only closed here, when the form really closes.
        cerrar_si_se_puede(f_busqueda_auxiliar)
    End Sub

    ''' <summary>
    ''' Created lazily by buscar_documentos; declared WithEvents so its selection events reach
    ''' seleccionado and seleccionados.
    ''' </summary>
    Private WithEvents f_busqueda_auxiliar As BusquedaAuxiliar

    Private Sub lblDocumento_Click(sender As Object, e As EventArgs) Handles lblDocumento.Click
        buscar_documentos()
    End Sub

    ''' <summary>
    ''' A row whose document total exceeds the amount associated to this transaction is drawn in
    ''' blue, or yellow when selected; this applies to every cell of that row. Example: total 500,
    ''' asociado 300 turns blue.
    ''' </summary>
    Private Sub dgvLineas_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles dgvLineas.CellFormatting
        Dim total As Decimal = CDec(dgvLineas.Rows(e.RowIndex).Cells("total").Value)
        Dim asociado As Decimal = CDec(dgvLineas.Rows(e.RowIndex).Cells("asociado").Value)
        If total > asociado Then
            e.CellStyle.ForeColor = Color.Blue
            e.CellStyle.SelectionForeColor = Color.Yellow
        End If
    End Sub

    ''' <summary>
    ''' Keeps one editor per document id in hijos. A registered editor is reused unless it has been
    ''' disposed, in which case a new one is built and registered. An error on one row is shown and
    ''' the loop goes on to the next row.
    ''' </summary>
    Private Sub btnAbrir_Click(sender As Object, e As EventArgs) Handles btnAbrir.Click
        If IsNothing(hijos) Then hijos = New Hijos(Me)
        For Each Linea As DataGridViewRow In dgvLineas.SelectedRows
            Try
                Dim id As Integer = nz_integer(Linea.Cells("id_doc").Value)
                Dim frm As FormEdicion
                If IsNothing(hijos.referencia(id)) Then
                    frm = get_documento(CStr(Linea.Cells("tipo_linea").Value), id).editar(id)
                    hijos.registrar(frm)
                Else
                    frm = hijos.referencia(id)
                End If
                If frm.IsDisposed Then
                    frm = get_documento(CStr(Linea.Cells("tipo_linea").Value), id).editar(id)
                    hijos.registrar(frm)
                End If
                frm.Show()
                frm.Focus()
            Catch ex As Exception
                MessageBox.Show(ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End Try
        Next
    End Sub

    Private Sub btnCobrarProyectos_Click(sender As Object, e As EventArgs) Handles btnCobrarProyectos.Click
        Try
            ' Runs a database function for this transaction and then reloads the grid.
            Dal.Pg.Query.non_query(String.Format("select cobrar_contratos_proyecto({0})", fix(m_transaccion.id, True, False)))
            cargar_lineas()
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    Private Sub txtFiltrar_TextChanged(sender As Object, e As EventArgs) Handles txtFiltrar.TextChanged
        ' The filter is reapplied on every keystroke.
        If inicializado Then filtrar()
    End Sub

    Private Sub seleccionado(doc As IAsociableConTransaccion) Handles f_busqueda_auxiliar.seleccionado
        ' A single pick is handled as a one-item list, so both events share one path.
        seleccionados(New List(Of IAsociableConTransaccion) From {doc})
    End Sub

    ''' <summary>
    ''' pago starts as the transaction's unassigned amount. If it is zero, each document gets a line
    ''' for its whole amount and pago never changes. Otherwise each line reduces pago, so later
    ''' documents only get what is left. Example: pago 1,000 and a first line of 600 leaves 400 for
    ''' the next one. A closed-month error stops the loop, but earlier inserts stay and the grid is
    ''' still reloaded.
    ''' </summary>
    Private Sub seleccionados(docs As List(Of IAsociableConTransaccion)) Handles f_busqueda_auxiliar.seleccionados
        Dim pago As Decimal = m_transaccion.total_por_asociar
        Dim todo_el_total_del_documento As Boolean = pago = 0
        For Each doc In docs
            m_linea = doc.nueva_linea(pago, todo_el_total_del_documento)
            m_linea.transaccion = m_transaccion.id
            Try
                m_linea.insert(m_transaccion.fecha_contable, doc.fecha)
            Catch ex As MesCerradoException
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit For
            End Try
            If Not todo_el_total_del_documento Then pago -= m_linea.monto
        Next
        limpiar()
        cargar_lineas()
        actualizar_total()
        RaiseEvent actualizado()
    End Sub

    Private Sub padre_actualizado() Handles _padre.MontoActualizado
        ' Only monto comes from the parent here; total_asociado keeps the value from the last
        ' reload.
        actualizar_total()
    End Sub
End Class
End Namespace
