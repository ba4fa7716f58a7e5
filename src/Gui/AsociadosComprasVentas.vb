' Shows the documents linked to one current-account document and its accounting entries in two
' grids, with totals, a shared text filter and opening of a linked document for editing. The
' constructor defines the columns, binds each grid to a DataView over `documento.listaDocs` and
' `documento.listaPartidas`, and then computes the totals. `filtrar` later sets the RowFilter of
' those same DataViews. A double-click goes through `editarDocumento`, which keeps one `Hijos`
' registry per document type in `forms` so it can look up a form already registered for a document
' before creating one.
Imports PerpetuumSoft.Reporting.Data
Imports DORSANIA.Interfaces

Namespace Gui
Public Class AsociadosComprasVentas
    Implements IFormHijo
    ''' <summary>
    ''' Set to True only as the last step of the constructor; `filtrar` does nothing until then, so
    ''' a TextChanged raised during `InitializeComponent` never reaches a DataSource that is not yet
    ''' a DataView.
    ''' </summary>
    Private inicializado As Boolean
    Public Event Actualizado As IFormHijo.ActualizadoEventHandler Implements IFormHijo.Actualizado
    Public Event Cerrado()
    ''' <summary>
    ''' One `Hijos` per document type, created on first use in `editarDocumento` with this form
    ''' passed to it.
    ''' </summary>
    Private forms As Dictionary(Of TiposDocumento, Hijos)
    Private documento As ICuentaCorriente
    Private frmPadre As FormEdicion
    ''' <summary>
    ''' Integer.MinValue (the constructor default) means no account is highlighted, and
    ''' `dgvPartidas_CellFormatting` returns at once.
    ''' </summary>
    Private cuentaContable As Integer
    Public Sub New(doc As ICuentaCorriente, Optional frmPadre As FormEdicion = Nothing, Optional cuentaContable As Integer = Integer.MinValue)
        InitializeComponent()
        Me.documento = doc
        Me.id = doc.id
        Me.dgvLista.AutoGenerateColumns = False
        Me.frmPadre = frmPadre
        Me.cuentaContable = cuentaContable
        Me.forms = New Dictionary(Of TiposDocumento, Hijos)
        ' Columns must exist before binding because AutoGenerateColumns is off; `cargar_lista`
        ' then binds the data and fills the totals.
        crear_columnas()
        cargar_lista()
        Me.labelLiquidado.Text = doc.labelLiquidado
        Me.Text = "Documentos Asociados " & doc.labelNumero
        ' Without the PartidasContables task, the entries group and the control at cell (0,1) are
        ' hidden, and the control at (0,0) spans both rows to take the freed space. The
        ' selection-total labels are hidden too, while the entries grid is still bound and its
        ' totals still computed.
        If Not Sesion.permitidos().tareaPermitida(Tarea.Tareas.PartidasContables) Then
            Me.grPartidas.Visible = False
            Me.tlpListas.GetControlFromPosition(0, 1).Visible = False
            Me.tlpListas.SetRowSpan(Me.tlpListas.GetControlFromPosition(0, 0), 2)
            Me.labelDebeSel.Visible = False
            Me.labelDebeSelNombre.Visible = False
            Me.labelHaberSel.Visible = False
            Me.labelHaberSelNombre.Visible = False
            Me.labelSaldoSelNombre.Visible = False
            Me.labelSaldoSel.Visible = False
        End If
        Me.Icon = My.Resources.Resources.compras
        inicializado = True
    End Sub
    Private Sub crear_columnas()
        With Me.dgvLista
            .AutoGenerateColumns = False
            ' Eight columns. Their Name values are the keys later read by `calcularTotales` and
            ' `editarDocumento`, and their DataPropertyName values must match the fields used in
            ' the filter expressions.
            .Columns.AddRange(New DataGridViewColumn() {New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn})

            .Columns(0).DataPropertyName = "id"
            .Columns(0).Name = "id"
            .Columns(0).Visible = False

            .Columns(1).DataPropertyName = "fecha"
            .Columns(1).Name = "fecha"
            .Columns(1).HeaderText = "Fecha"
            .Columns(1).DefaultCellStyle.Format = "dd/MM/yyyy"
            .Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(1).Width = 70

            .Columns(2).DataPropertyName = "numero"
            .Columns(2).Name = "numero"
            .Columns(2).HeaderText = "Número"
            .Columns(2).Width = 180

            .Columns(3).DataPropertyName = "descripcion"
            .Columns(3).Name = "descripcion"
            .Columns(3).HeaderText = "Descripción"
            .Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

            .Columns(4).DataPropertyName = "monto"
            .Columns(4).HeaderText = "Documento"
            .Columns(4).Name = "monto"
            .Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            ' Three format sections for positive, negative and zero: 1234.5 shows as 1,234.50,
            ' -1234.5 as (1,234.50) and 0 as 0.00.
            .Columns(4).DefaultCellStyle.Format = "#,##0.00;(#,##0.00);0.00"
            .Columns(4).Width = 80

            .Columns(5).DataPropertyName = "pago"
            .Columns(5).HeaderText = "Monto"
            .Columns(5).Name = "pago"
            .Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(5).DefaultCellStyle.Format = "#,##0.00;(#,##0.00);0.00"
            .Columns(5).Width = 80

            .Columns(6).DataPropertyName = "modulo"
            .Columns(6).Name = "modulo"
            .Columns(6).Visible = False

            ' Hidden, but `editarDocumento` reads this cell to choose the editor type.
            .Columns(7).DataPropertyName = "tipodoc"
            .Columns(7).Name = "tipodoc"
            .Columns(7).Visible = False
        End With

        With Me.dgvPartidas
            .AutoGenerateColumns = False
            .Columns.AddRange(New DataGridViewColumn() {New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn})

            .Columns(0).DataPropertyName = "id"
            .Columns(0).Name = "id"
            .Columns(0).Visible = False

            .Columns(1).DataPropertyName = "numero"
            .Columns(1).Name = "numero"
            .Columns(1).HeaderText = "Número"
            .Columns(1).Width = 180

            .Columns(2).DataPropertyName = "codigo"
            .Columns(2).Name = "codigo"
            .Columns(2).HeaderText = "Código"
            .Columns(2).Width = 140

            .Columns(3).DataPropertyName = "nombre"
            .Columns(3).Name = "nombre"
            .Columns(3).HeaderText = "Nombre"
            .Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

            .Columns(4).DataPropertyName = "debe"
            .Columns(4).Name = "debe"
            .Columns(4).HeaderText = "Debe"
            .Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(4).DefaultCellStyle.Format = Constantes.FMonedaVacio
            .Columns(4).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(4).Width = 120

            .Columns(5).DataPropertyName = "haber"
            .Columns(5).Name = "haber"
            .Columns(5).HeaderText = "Haber"
            .Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(5).DefaultCellStyle.Format = Constantes.FMonedaVacio
            .Columns(5).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(5).Width = 120

            ' Hidden key read by `dgvPartidas_CellFormatting` to highlight rows of
            ' `cuentaContable`.
            .Columns(6).DataPropertyName = "id_cuenta"
            .Columns(6).Name = "id_cuenta"
            .Columns(6).Visible = False
        End With
    End Sub
    Private Sub cargar_lista()
        With Me.dgvLista
            ' `filtrar` casts DataSource back to DataView, so both grids must stay bound to
            ' DataView objects.
            .DataSource = New DataView(documento.listaDocs)
            .ClearSelection()
        End With

        With Me.dgvPartidas
            .DataSource = New DataView(documento.listaPartidas)
            .ClearSelection()
        End With

        ' Totals are computed only here; `filtrar` does not call this again, so the labels keep
        ' the values from load time.
        calcularTotales()
    End Sub
    Private Sub calcularTotales()
        Dim total_doc As Decimal             'Suma de la columna monto
        Dim total_pagado As Decimal         'Suma de la columna pago
        total_doc = 0
        total_pagado = 0
        ' Sums every grid row, each cell passed through `nz_decimal`. The pending balance is
        ' documents minus paid: 1,000 in documents and 400 paid gives 600.
        For Each row As DataGridViewRow In Me.dgvLista.Rows
            total_doc += nz_decimal(row.Cells("monto").Value)
            total_pagado += nz_decimal(row.Cells("pago").Value)
        Next
        Me.labelPagado.Text = total_pagado.ToString(Constantes.FMoneda)
        Me.labelSaldo.Text = (total_doc - total_pagado).ToString(Constantes.FMoneda)
        Me.labelCantidad.Text = Me.dgvLista.Rows.Count.ToString()

        Dim totalDebePartida As Decimal             'Suma de la columna debe
        Dim totalHaberPartida As Decimal         'Suma de la columna haber
        totalDebePartida = 0
        totalHaberPartida = 0
        ' The entries balance runs the other way, haber minus debe: debe 250 and haber 100 gives
        ' -150.
        For Each row As DataGridViewRow In Me.dgvPartidas.Rows
            totalDebePartida += nz_decimal(row.Cells("debe").Value)
            totalHaberPartida += nz_decimal(row.Cells("haber").Value)
        Next
        Me.labelDebe.Text = totalDebePartida.ToString(Constantes.FMoneda)
        Me.labelHaber.Text = totalHaberPartida.ToString(Constantes.FMoneda)
        Me.labelSaldoPartidas.Text = (totalHaberPartida - totalDebePartida).ToString(Constantes.FMoneda)

    End Sub
    ''' <summary>
    ''' Escapes text for a DataView LIKE expression. A quote is doubled so it stays inside the
    ''' string literal, and `[`, `]`, `*` and `%` are wrapped in brackets so they match literally:
    ''' "50%" becomes "50[%]" and "O'Neil" becomes "O''Neil".
    ''' </summary>
    Private Function escaparFiltro(texto As String) As String
        Dim sb As New System.Text.StringBuilder()
        For Each ch As Char In texto
            Select Case ch
                Case "'"c : sb.Append("''")
                Case "["c, "]"c, "*"c, "%"c : sb.Append("[").Append(ch).Append("]")
                Case Else : sb.Append(ch)
            End Select
        Next
        Return sb.ToString()
    End Function
    Private Sub filtrar()
        If Me.inicializado Then
            Dim busqueda As String = escaparFiltro(Me.txtBuscar.Text)
            Dim remesasFiltro As String = ""
            ' An empty box sets RowFilter to "", which shows all rows. Typing abc gives "numero
            ' Like '*abc*' OR descripcion Like '*abc*'", a contains-match on either column.
            If Not String.IsNullOrEmpty(Me.txtBuscar.Text) Then
                remesasFiltro = String.Format("numero Like '*{0}*' OR descripcion Like '*{0}*'", busqueda)
            End If
            CType(Me.dgvLista.DataSource, DataView).RowFilter = remesasFiltro

            Dim partidasFiltro As String = ""
            If Not String.IsNullOrEmpty(Me.txtBuscar.Text) Then
                ' The same escaped text is matched against the entries grid on numero, codigo or
                ' nombre, so one box filters both lists.
                partidasFiltro = String.Format("numero Like '*{0}*' OR codigo Like '*{0}*' OR nombre Like '*{0}*'", busqueda)
            End If
            CType(Me.dgvPartidas.DataSource, DataView).RowFilter = partidasFiltro
        End If
    End Sub
    Private Sub editarDocumento()
        ' Uses only the first selected row; the double-click handler ensures at least one row is
        ' selected.
        Dim tipo_doc As Object = Me.dgvLista.SelectedRows(0).Cells("tipodoc").Value
        Dim id_doc As Object = Me.dgvLista.SelectedRows(0).Cells("id").Value

        ' If the row is the document this form was opened for and a parent form was given, that
        ' parent is focused instead of opening a second editor.
        If CInt(id_doc) = Me.documento.id And Not IsNothing(Me.frmPadre) Then
            Me.frmPadre.Focus()
            Exit Sub
        End If

        ' A tipodoc of 0 is treated as ReciboCaja, both for the permission check and for choosing
        ' the registry.
        If CInt(tipo_doc) = 0 Then tipo_doc = TiposDocumento.ReciboCaja
        If Not TipoDocumento.permitido(tipo_doc, id_doc) Then
            MessageBox.Show("No tiene permiso de editar el documento seleccionado.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        Dim tipo As TiposDocumento = CType(CInt(tipo_doc), TiposDocumento)
        If Not Me.forms.ContainsKey(tipo) Then
            Me.forms(tipo) = New Hijos(Me)
        End If

        ' The form that `referencia` returns for this id is reused when `se_puede_abrir` accepts
        ' it. Otherwise `TipoDocumento.editar` creates a new one, which is registered in the same
        ' `Hijos` so the next double-click can find it.
        Dim frm As FormEdicion = Me.forms(tipo).referencia(CInt(id_doc))
        If Not se_puede_abrir(frm) Then
            frm = TipoDocumento.editar(tipo_doc, id_doc)
            Me.forms(tipo).registrar(frm)
        End If
        frm.Show()
        frm.Focus()
    End Sub
    Private Sub txtBuscar_TextChanged(sender As Object, e As EventArgs) Handles txtBuscar.TextChanged
        filtrar()
    End Sub
    Public Sub cerrar() Implements IFormHijo.cerrar
        Me.Close()
    End Sub
    Private Sub AsociadosComprasVentas_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        ' Raised on every close, whether it comes from `cerrar` or from the user.
        RaiseEvent Cerrado()
    End Sub

    Private Sub dgvLista_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvLista.CellDoubleClick
        ' RowIndex -1 is a double-click on the column header, which has no document to open.
        If Me.dgvLista.SelectedRows.Count < 1 OrElse e.RowIndex = -1 Then Exit Sub
        editarDocumento()
    End Sub
    Private Sub dgvPartidas_SelectionChanged(sender As Object, e As EventArgs) Handles dgvPartidas.SelectionChanged
        Dim totalDebe As Decimal = 0
        Dim totalHaber As Decimal = 0
        ' Sums only the selected entries, with the same haber-minus-debe balance: debe 80 and
        ' haber 30 shows (50.00).
        For Each row As DataGridViewRow In Me.dgvPartidas.SelectedRows
            totalDebe += nz_decimal(row.Cells("debe").Value)
            totalHaber += nz_decimal(row.Cells("haber").Value)
        Next
        Me.labelDebeSel.Text = totalDebe.ToString("#,##0.00;(#,##0.00);0.00")
        Me.labelHaberSel.Text = totalHaber.ToString("#,##0.00;(#,##0.00);0.00")
        Me.labelSaldoSel.Text = (totalHaber - totalDebe).ToString("#,##0.00;(#,##0.00);0.00")
    End Sub

    Private Sub dgvPartidas_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles dgvPartidas.CellFormatting
        If cuentaContable = Integer.MinValue Then Exit Sub
        ' Guards the row index before reading a cell, so indexes outside the grid's rows are
        ' ignored.
        If e.RowIndex < 0 OrElse e.RowIndex >= dgvPartidas.Rows.Count Then Exit Sub

        Dim id_cuenta As Integer = nz_integer(dgvPartidas.Rows(e.RowIndex).Cells("id_cuenta").Value)
        ' Only the back colour of rows whose `id_cuenta` equals `cuentaContable` changes; the
        ' value goes through `nz_integer` first.
        If id_cuenta = cuentaContable Then e.CellStyle.BackColor = Color.AliceBlue
    End Sub

    ''' <summary>
    ''' Set from `doc.id` in the constructor and exposed through IFormHijo.
    ''' </summary>
    Public Property id As Integer Implements IFormHijo.id
End Class
End Namespace
