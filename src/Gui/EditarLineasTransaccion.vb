' Shows the allocation lines that tie one transaction to documents, and lets the user add, edit
' and delete them. inicializar binds the grid to m_transaccion.lineas() and shows the amount still
' unallocated. Double-click or Enter loads a row into the edit panel through editar_linea, and
' guardar then inserts or updates that line depending on editando. Documents chosen in the search
' form (F1 or a click on the document label) and clients chosen in the contacts form go to
' database functions in a single call. After every change the grid is reloaded, the total
' recomputed and actualizado raised; the parent's MontoActualizado event refreshes the total and
' buttons here in turn.
Imports DORSANIA.Dal

Namespace Gui
Public Class EditarLineasTransaccion
    Implements IFormPadre
    ''' <summary>
    ''' Raised from FormClosed, which only runs when the owner closes, since FormClosing cancels
    ''' every other close.
    ''' </summary>
    Public Event FormCerrado() Implements IFormPadre.FormCerrado
    ' The editors of the linked documents opened from here.
    Private hijos As Hijos

    ''' <summary>
    ''' Declared WithEvents so its seleccionado and seleccionados events reach the handlers below.
    ''' It is created lazily by buscar_documentos, and actualizar_botones re-initializes it only
    ''' once it exists.
    ''' </summary>
    Private WithEvents f_busqueda_auxiliar As BusquedaAsociablesConTransaccion
    ''' <summary>
    ''' Held WithEvents so the parent's MontoActualizado event reaches padre_actualizado.
    ''' </summary>
    Private WithEvents _padre As EditarTransaccion
    ''' <summary>
    ''' Raised after every successful insert, update, delete, bulk allocation, charge or undo, so
    ''' listeners can refresh their own totals.
    ''' </summary>
    Public Event actualizado()
    Public m_transaccion As Transaccion
    ''' <summary>
    ''' The line shown in the edit panel. editar_linea sets it and limpiar clears it, and validar
    ''' refuses to save while it is Nothing.
    ''' </summary>
    Private m_linea As AsociacionTransaccion
    ''' <summary>
    ''' total and por_asociar are filled from the hidden and visible cells of the row chosen in
    ''' editar_linea.
    ''' </summary>
    Public total, por_asociar, saldo As Decimal
    Private registrar_rowleave As Boolean
    Private total_factura As Decimal
    ''' <summary>
    ''' True once editar_linea has loaded a row; guardar then calls update instead of insert.
    ''' </summary>
    Private editando As Boolean
    ''' <summary>
    ''' Set at the end of inicializar, so the grid double-click and filter handlers do nothing while
    ''' the form is still being built.
    ''' </summary>
    Private inicializado As Boolean
    ''' <summary>
    ''' Currency format string used by every amount label and grid columns 5 and 6. inicializar must
    ''' set it before cargar_lineas, because crear_columnas copies it into the column styles.
    ''' </summary>
    Private formato As String
    Private es_dolares As Boolean
    Private WithEvents f_clientes As Contactos


#Region "Properties"

    ''' <summary>
    ''' Starts as a copy of the constructor argument, but cargar_lineas replaces it with
    ''' m_transaccion.total_asociado on every reload.
    ''' </summary>
    Private total_asociado As Decimal

    ''' <summary>
    ''' The setter keeps the panel consistent with the mode. Add mode hides the editing label and
    ''' labels the button "Agregar"; edit mode shows the label and labels it "Guardar".
    ''' </summary>
    Private Property modo_agregar() As Boolean
        Get
            Return _modo_agregar
        End Get
        Set(value As Boolean)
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
    Private _modo_agregar As Boolean

#End Region

    ''' <summary>
    ''' The ByRef arguments are only read here and in inicializar; nothing is written back to the
    ''' caller.
    ''' </summary>
    Public Sub New(ByVal transaccion As Transaccion, ByRef totalAsociado As Decimal, ByVal moneda As Moneda, ByVal _permitido_editar As Boolean, ByRef padre As EditarTransaccion)

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Set after InitializeComponent, so it overrides the size from the designer.
        Me.Size = New Size(775, 535)

        inicializar(transaccion, totalAsociado, moneda, _permitido_editar, padre)

        Me.Icon = My.Resources.compras

    End Sub

    Private Sub EditarLineasTransaccion_Load(sender As Object, e As EventArgs) Handles Me.Load
        txtPago.Numero = 0
    End Sub

    ''' <summary>
    ''' Can be called again to point this form at another transaction. Order matters: formato is
    ''' chosen before cargar_lineas builds the columns, and actualizar_total runs after
    ''' cargar_lineas because it reads the reloaded total_asociado.
    ''' </summary>
    Public Sub inicializar(ByVal transaccion As Transaccion, ByRef totalAsociado As Decimal, ByVal moneda As Moneda, ByVal _permitido_editar As Boolean, ByRef padre As EditarTransaccion)

        m_transaccion = transaccion
        total_asociado = totalAsociado
        Me._padre = padre
        formato = Constantes.FMoneda
        ' Decides both the display format and the dollar flag passed to the search form.
        es_dolares = (moneda.id = Monedas.Dolares)
        If es_dolares Then
            formato = "$#,##0.00;($#,##0.00)"
        End If
        txtPago.Formato = formato
        lblSaldo(formato) = 0
        lblAsociado(formato) = 0
        lblTotal(formato) = 0
        lblFecha.fecha = Date.Today

        editando = False
        inicializado = True
        modo_agregar = True

        Me.Text = "Detalle " & transaccion(False)
        actualizar_botones()
        cargar_lineas()
        actualizar_total()

    End Sub

    ''' <summary>
    ''' Builds ten text columns bound by DataPropertyName to fields of the lineas() source, with
    ''' automatic generation off so only these appear. The hidden columns carry the keys that
    ''' editar_linea, the delete handler and btnAbrir need to rebuild the document and its line.
    ''' </summary>
    Private Sub crear_columnas()
        With dgvLineas
            .AutoGenerateColumns = False
            .Columns.Clear()
            .Columns.AddRange(New DataGridViewColumn() { _
                    New DataGridViewTextBoxColumn(), _
                    New DataGridViewTextBoxColumn(), _
                    New DataGridViewTextBoxColumn(), _
                    New DataGridViewTextBoxColumn(), _
                    New DataGridViewTextBoxColumn(), _
                    New DataGridViewTextBoxColumn(), _
                    New DataGridViewTextBoxColumn(), _
                    New DataGridViewTextBoxColumn(), _
                    New DataGridViewTextBoxColumn(), _
                    New DataGridViewTextBoxColumn()})

            .Columns(0).DataPropertyName = "linea"
            .Columns(0).Name = "linea"
            .Columns(0).Visible = False

            .Columns(1).DataPropertyName = "doc"
            .Columns(1).Name = "doc"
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

            .Columns(4).DataPropertyName = "descripcion"
            .Columns(4).Name = "descripcion"
            .Columns(4).HeaderText = "Descripción"
            .Columns(4).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

            .Columns(5).DataPropertyName = "total"
            .Columns(5).HeaderText = "Total"
            .Columns(5).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(5).Name = "total"
            .Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(5).DefaultCellStyle.Format = formato
            .Columns(5).Width = 115

            .Columns(6).DataPropertyName = "esta_transaccion"
            .Columns(6).HeaderText = "Esta Transacción"
            .Columns(6).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(6).Name = "esta_transaccion"
            .Columns(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(6).DefaultCellStyle.Format = formato
            .Columns(6).Width = 115

            .Columns(7).DataPropertyName = "tipodoc_nombre"
            .Columns(7).Name = "tipodoc_nombre"
            .Columns(7).Visible = False

            .Columns(8).DataPropertyName = "tipodoc"
            .Columns(8).Name = "tipodoc"
            .Columns(8).Visible = False

            .Columns(9).DataPropertyName = "por_asociar"
            .Columns(9).Name = "por_asociar"
            .Columns(9).Visible = False

        End With
    End Sub

    ''' <summary>
    ''' Builds a DataView RowFilter that matches the typed text anywhere in numero or descripcion. A
    ''' single quote is doubled so it stays inside the string literal. *, %, [ and ] are wrapped in
    ''' brackets so they match literally. Example: typing 5%' gives numero like '*5[%]''*' OR
    ''' descripcion Like '*5[%]''*'. Empty text sets an empty filter, which shows all rows.
    ''' </summary>
    Private Sub filtrar()
        Dim Filter As String = String.Empty

        If String.IsNullOrEmpty(txtFiltrar.Text) = False Then
            Dim texto As New System.Text.StringBuilder()
            For Each caracter As Char In txtFiltrar.Text
                Select Case caracter
                    Case "'"c
                        texto.Append("''")
                    Case "*"c, "%"c, "["c, "]"c
                        texto.Append("[").Append(caracter).Append("]")
                    Case Else
                        texto.Append(caracter)
                End Select
            Next
            Filter = "numero like '*" & texto.ToString() & _
                     "*' OR descripcion Like '*" & texto.ToString() & "*'"
        End If

        ' DirectCast requires the source from lineas() to be a DataView.
        DirectCast(dgvLineas.DataSource, DataView).RowFilter = Filter
        dgvLineas.ClearSelection()
    End Sub

    ''' <summary>
    ''' The grid is unbound before crear_columnas clears and rebuilds its columns, then bound to a
    ''' fresh result so edits made in the database show up.
    ''' </summary>
    Private Sub cargar_lineas()
        dgvLineas.DataSource = Nothing
        crear_columnas()
        dgvLineas.DataSource = m_transaccion.lineas()
        total_asociado = m_transaccion.total_asociado
    End Sub

    Private Sub actualizar_total()
        ' Shows what is left to allocate. For example, monto 1000 with 650 already allocated shows
        ' 350.
        lblGranTotal(formato) = (m_transaccion.monto - total_asociado)
    End Sub

    Private Sub actualizar_botones()

        ' A transaction with no positive saldo cannot take more allocations. The search form and
        ' the charge button follow this flag.
        Dim se_puede_asociar = m_transaccion.saldo > 0

        ' Only an existing search form is refreshed with the new flag, amount and rate; none is
        ' created here.
        If Not IsNothing(f_busqueda_auxiliar) Then
            f_busqueda_auxiliar.inicializar(se_puede_asociar, es_dolares, m_transaccion.monto, m_transaccion.tasa_dolares)
        End If

        btnCobrarProyectos.Enabled = se_puede_asociar
        btnDeshacerCobros.Enabled = True

    End Sub

    ''' <summary>
    ''' Works only on the first selected row. It rebuilds the document from the hidden doc, tipodoc
    ''' and tipodoc_nombre cells and fetches its line by the hidden line id. The allocated label is
    ''' total minus por_asociar. The balance label adds back what this transaction already holds,
    ''' because that amount is the one being edited. Example: total 1000, por_asociar 300,
    ''' esta_transaccion 200 gives allocated 700 and balance 500.
    ''' </summary>
    Private Sub editar_linea()

        If dgvLineas.SelectedRows.Count = 0 Then Exit Sub

        modo_agregar = False
        Dim dataGridRow As DataGridViewRow = dgvLineas.SelectedRows(0)

        Dim documento_asociable As IAsociableConTransaccion = TipoDocumento.get_documento_asociable_transaccion( _
                        dataGridRow.Cells("doc").Value, _
                        dataGridRow.Cells("tipodoc").Value, _
                        dataGridRow.Cells("tipodoc_nombre").Value)
        total = nz_decimal(dataGridRow.Cells("total").Value)
        por_asociar = nz_decimal(dataGridRow.Cells("por_asociar").Value)
        Dim esta_transaccion As Decimal = nz_decimal(dataGridRow.Cells("esta_transaccion").Value)
        m_linea = documento_asociable.linea(CInt(dataGridRow.Cells("linea").Value))

        lblDocumento.Text = dataGridRow.Cells("tipodoc_nombre").Value.ToString
        lblFecha.fecha = nz_date(dataGridRow.Cells("fecha").Value)
        lblTotal(formato) = nz_decimal(dataGridRow.Cells("total").Value)
        lblAsociado(formato) = (total - por_asociar)
        lblSaldo(formato) = (por_asociar + esta_transaccion)

        editando = True

        txtPago.Numero = esta_transaccion
        registrar_rowleave = False
        txtPago.Focus()
        txtPago.SelectAll()
        registrar_rowleave = True

    End Sub

    ''' <summary>
    ''' Returns the panel to add mode with no document selected and the amount box focused.
    ''' </summary>
    Private Sub limpiar()
        lblDocumento.Text = "< presione F1 para asociar un documento >"
        lblFecha.fecha = Date.Now
        lblAsociado(formato) = 0
        lblTotal(formato) = 0
        lblSaldo(formato) = 0
        txtPago.Numero = 0
        m_linea = Nothing
        editando = False
        modo_agregar = True
        txtPago.Focus()
        txtPago.SelectAll()
    End Sub

    ''' <summary>
    ''' Blocks saving when no line is loaded or the amount is zero. Each failure shows a message and
    ''' puts the focus back on the amount.
    ''' </summary>
    Private Function validar() As Boolean
        If IsNothing(m_linea) Then
            MessageBox.Show(String.Format("Por favor seleccione un documento para asociar."), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtPago.Focus()
            txtPago.SelectAll()
            Return False
        End If

        If txtPago.Numero = 0 Then
            MessageBox.Show("El pago debe ser mayor que 0.00.", Application.ProductName,
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtPago.Focus()
            txtPago.SelectAll()
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' When se_puede_abrir reports that the stored form cannot be reused, a new one is built with
    ''' the current balance flag, dollar flag, amount and rate. Either way the form is shown and
    ''' brought forward.
    ''' </summary>
    Private Sub buscar_documentos()
        If Not se_puede_abrir(f_busqueda_auxiliar) Then
            f_busqueda_auxiliar = New BusquedaAsociablesConTransaccion(m_transaccion.saldo > 0, es_dolares, m_transaccion.monto, m_transaccion.tasa_dolares)
        End If
        f_busqueda_auxiliar.Show()
        f_busqueda_auxiliar.Focus()
    End Sub

    ''' <summary>
    ''' Stamps the line with this transaction's id, then inserts or updates it with the accounting
    ''' date and the document date. A MesCerradoException shows its message and returns before
    ''' limpiar, so the user's input stays on screen. Only success resets the panel, reloads the
    ''' grid, recomputes the total and raises actualizado.
    ''' </summary>
    Private Sub guardar()

        If validar() = False Then Exit Sub

        m_linea.transaccion = m_transaccion.id

        If editando = False Then
            m_linea.monto = txtPago.Numero
            Try
                m_linea.insert(m_transaccion.fecha_contable, m_linea.doc.fecha)
            Catch ex As MesCerradoException
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return
            End Try
        Else
            m_linea.monto = txtPago.Numero
            Try
                m_linea.update(m_transaccion.fecha_contable, m_linea.doc.fecha)
            Catch ex As MesCerradoException
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return
            End Try
        End If

        limpiar()
        cargar_lineas()
        actualizar_total()
        RaiseEvent actualizado()
    End Sub

    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        guardar()
    End Sub

    Private Sub dgvLineas_CellMouseDoubleClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles dgvLineas.CellMouseDoubleClick
        ' Ignored until inicializar has run.
        If inicializado Then editar_linea()
    End Sub

    Private Sub dgvLineas_KeyDown(sender As Object, e As KeyEventArgs) Handles dgvLineas.KeyDown
        If dgvLineas.SelectedRows.Count = 0 Then Exit Sub

        Select Case e.KeyCode
            Case Keys.Enter
                e.SuppressKeyPress = False
                editar_linea()

            Case Keys.Delete

                If DialogResult.No = MessageBox.Show("¿Desea eliminar las líneas seleccionadas?", _
                    Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then Exit Sub

                ' Each selected row is rebuilt into its document and line and deleted one by one,
                ' using the transaction's accounting date and the document's date.
                For Each renglon As DataGridViewRow In dgvLineas.SelectedRows
                    Dim documento_asociable As IAsociableConTransaccion = TipoDocumento.get_documento_asociable_transaccion( _
                            renglon.Cells("doc").Value, _
                            renglon.Cells("tipodoc").Value, _
                            renglon.Cells("tipodoc_nombre").Value)
                    Dim linea = documento_asociable.linea(CInt(renglon.Cells("linea").Value))

                    Try
                        linea.delete(m_transaccion.fecha_contable, documento_asociable.fecha)
                    Catch ex As MesCerradoException
                        MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        ' Rows already deleted stay deleted, and the remaining rows are skipped
                        ' before the reload and the actualizado event below.
                        Exit For
                    End Try
                Next

                ' Reached both after a full pass and after the Exit For above.
                limpiar()
                cargar_lineas()
                actualizar_total()
                RaiseEvent actualizado()

        End Select

    End Sub

    Private Sub EditarLineasTransaccion_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Any close other than the owner closing is cancelled, so the form is hidden and kept for
        ' reuse. The search form is hidden along with it.
        If Not e.CloseReason = CloseReason.FormOwnerClosing Then e.Cancel = True

        If Not IsNothing(f_busqueda_auxiliar) Then f_busqueda_auxiliar.Hide()

        Me.Hide()
    End Sub

    ''' <summary>
    ''' Escape clears the edit panel and F1 opens the document search. Both are marked handled so no
    ''' other control acts on them.
    ''' </summary>
    Private Sub EditarLineasTransaccion_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            e.Handled = True
            limpiar()
            Return
        End If

        If e.KeyCode = Keys.F1 Then
            e.Handled = True
            buscar_documentos()
        End If

    End Sub

    Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Runs only on a real close, when the owner is closing. It notifies listeners and closes the
    ''' search form with it.
    ''' </summary>
    Private Sub EditarLineasTransaccion_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        RaiseEvent FormCerrado()
        cerrar_si_se_puede(f_busqueda_auxiliar)
    End Sub

    Private Sub lblDocumento_Click(sender As Object, e As EventArgs) Handles lblDocumento.Click
        buscar_documentos()
    End Sub

    ''' <summary>
    ''' Runs for every cell, so the whole row turns blue, with yellow text when selected, whenever
    ''' this transaction covers less than the document total. Example: total 500 and
    ''' esta_transaccion 300 gives blue; 500 and 500 keeps the default colors.
    ''' </summary>
    Private Sub dgvLineas_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles dgvLineas.CellFormatting
        Dim pagar As Decimal = CDec(dgvLineas.Rows(e.RowIndex).Cells("total").Value)
        Dim pagado As Decimal = CDec(dgvLineas.Rows(e.RowIndex).Cells("esta_transaccion").Value)
        If pagado < pagar Then
            e.CellStyle.ForeColor = Color.Blue
            e.CellStyle.SelectionForeColor = Color.Yellow
        End If
    End Sub

    ''' <summary>
    ''' Opens an editor for each selected document, reusing the one hijos has stored for that doc
    ''' id. An editor that was closed and disposed is replaced by a new one, which is registered
    ''' again. An error on one row shows a message and the loop moves on to the next row.
    ''' </summary>
    Private Sub btnAbrir_Click(sender As Object, e As EventArgs) Handles btnAbrir.Click
        If IsNothing(hijos) Then
            hijos = New Hijos(Me)
        End If

        For Each renglon As DataGridViewRow In dgvLineas.SelectedRows

            Try
                Dim doc As Integer = nz_integer(renglon.Cells("doc").Value)

                Dim edicion As FormEdicion
                If IsNothing(hijos.referencia(doc)) Then
                    edicion = TipoDocumento.get_documento_asociable_transaccion(renglon.Cells("doc").Value, renglon.Cells("tipodoc").Value, renglon.Cells("tipodoc_nombre").Value).editar(doc)
                    hijos.registrar(edicion)
                Else
                    edicion = hijos.referencia(doc)
                End If

                If edicion.IsDisposed Then
                    edicion = TipoDocumento.get_documento_asociable_transaccion(renglon.Cells("doc").Value, renglon.Cells("tipodoc").Value, renglon.Cells("tipodoc_nombre").Value).editar(doc)
                    hijos.registrar(edicion)
                End If

                edicion.Show()

                edicion.Focus()

            Catch ex As Exception
                MessageBox.Show(ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End Try
        Next

    End Sub

    ''' <summary>
    ''' The contacts form is built for clients; its Actualizado event reaches clienteSeleccionado,
    ''' which charges that client against this transaction.
    ''' </summary>
    Private Sub btnCobrarProyectos_Click(sender As Object, e As EventArgs) Handles btnCobrarProyectos.Click
        If Not se_puede_abrir(f_clientes) Then
            f_clientes = New Contactos(True, Contactos.tipoContacto.Clientes)
        End If
        f_clientes.Show()
    End Sub

    Private Sub txtFiltrar_TextChanged(sender As Object, e As EventArgs) Handles txtFiltrar.TextChanged
        If inicializado Then
            filtrar()
        End If
    End Sub

    ''' <summary>
    ''' Returns without asking when the grid is empty or the transaction has no project lines;
    ''' otherwise it continues only after the user confirms.
    ''' </summary>
    Private Sub btnDeshacerCobros_Click(sender As Object, e As EventArgs) Handles btnDeshacerCobros.Click

        If dgvLineas.Rows.Count = 0 OrElse
           m_transaccion.cantidad_lineas_proyectos = 0 OrElse
           DialogResult.No = MessageBox.Show(
            "Esto eliminará las ventas y los recibos de caja y sus " &
            "asociaciones con proyectos y no es reversible. " &
            "¿Desea continuar?",
            My.Application.Info.Title,
            MessageBoxButtons.YesNo,
            MessageBoxIcon.Question
        ) Then Exit Sub

        ' One database function removes every project-related allocation of this transaction, then
        ' the form reloads and notifies listeners.
        Pg.Query.non_query(
            String.Format("select eliminar_asociados_proyectos_transaccion({0})",
                          fix(m_transaccion.id)
                          )
        )

        cargar_lineas()
        actualizar_total()

        RaiseEvent actualizado()


    End Sub

    ''' <summary>
    ''' Nothing from the contacts form means no client was chosen. The client id is sent as an array
    ''' literal, so id 42 becomes '{42}'. A database error is shown and the grid is left as it was.
    ''' </summary>
    Private Sub clienteSeleccionado(id As Object) Handles f_clientes.Actualizado
        If Not IsNothing(id) Then
            Try
                Pg.Query.non_query(String.Format("select cobrar_contratos_clientes({0}, {1})",
                                                 fix(m_transaccion.id),
                                                 String.Format("'{{{0}}}'", nz_integer(id))
                                                )
                )
                cargar_lineas()
                actualizar_total()
                RaiseEvent actualizado()
            Catch ex As Exception
                MessageBox.Show(ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' A single pick is wrapped in a one-entry dictionary, so single and multiple selection share
    ''' one path.
    ''' </summary>
    Private Sub seleccionado(doc As IAsociableConTransaccion, porAsociar As Decimal) Handles f_busqueda_auxiliar.seleccionado
        seleccionados(New Dictionary(Of IAsociableConTransaccion, Decimal) From {{doc, porAsociar}})
    End Sub

    ''' <summary>
    ''' Each pair becomes a composite literal cast to asociable_transaccion: the document id, its
    ''' tipodoc or a typed NULL::integer when it has none, its type name and the amount to allocate.
    ''' For example, document 15 with no tipodoc gives (15,NULL::integer, …)::asociable_transaccion.
    ''' All entries go to asociar_con_transaccion in one ARRAY, then the panel is cleared and
    ''' reloaded.
    ''' </summary>
    Private Sub seleccionados(docs As Dictionary(Of IAsociableConTransaccion, Decimal)) Handles f_busqueda_auxiliar.seleccionados

        Dim asociables As New List(Of String)
        For Each par In docs
            Dim doc = par.Key
            Dim porAsociar = par.Value
            Dim s = "(" & doc.id & ","
            If IsNothing(doc.tipodoc) Then
                s &= "NULL::integer"
            Else
                s &= doc.tipodoc.ToString
            End If
            s &= ", " & fix(doc.tipodoc_nombre) & ", " & fix(porAsociar) & ")::asociable_transaccion"
            asociables.Add(s)
        Next

        Pg.Query.tabla(String.Format("select * from asociar_con_transaccion({0}, {1})",
                                    fix(m_transaccion.id),
                                    "ARRAY[" & String.Join(", ", asociables) & "]"
                                    ), "tabla")
        limpiar()
        cargar_lineas()
        actualizar_total()
        RaiseEvent actualizado()
    End Sub

    ''' <summary>
    ''' When the parent's amount changes, both the remaining total and the balance-driven buttons
    ''' and search form are refreshed.
    ''' </summary>
    Private Sub padre_actualizado() Handles _padre.MontoActualizado
        actualizar_total()
        actualizar_botones()
    End Sub

End Class
End Namespace
