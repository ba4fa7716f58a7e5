' A form that lists the documents linked to one project within a date range, and filters the grid
' locally by document type and by text typed into the search box. The date range is read from and
' written back to Sesion. Loading always runs in the same order: the list is loaded into a fresh
' DataView, then the type combo is filled, then the filter is applied to that view. Date changes
' repeat the whole sequence, while type and search changes only reapply the filter. Editing reuses
' cached editor forms per document type, deleting goes through TipoDocumento and reloads the list,
' and printing sends the current filtered view to a report.
Imports DORSANIA.Dal

Namespace Gui
Public Class HistorialProyecto
    Implements IFormHijo
    Public WithEvents padre As Form
    Public Event Actualizado(ByVal obj As Object) Implements IFormHijo.Actualizado
    ''' <summary>
    ''' Type value last chosen in the combo, sent to the report as its "tipo" parameter; set in
    ''' cargar_cbbs and again after each type change once the form is initialised.
    ''' </summary>
    Private tipo_seleccionado As String
    ''' <summary>
    ''' Editor caches keyed by the numeric document type, used when the row's tipo_documento is
    ''' non-zero.
    ''' </summary>
    Private formsHijos As Dictionary(Of TiposDocumento, Hijos)
    ''' <summary>
    ''' Editor caches keyed by the type name, used for rows whose tipo_documento is zero or empty.
    ''' </summary>
    Private formsHijosNombre As Dictionary(Of String, Hijos)
    Private m As Proyecto
    ''' <summary>
    ''' Stays False until Load finishes, so the combo and date handlers do nothing while values are
    ''' first set; before that, filtrar would cast a DataSource that is still unset.
    ''' </summary>
    Private inicializado As Boolean
    Public Property id As Integer Implements IFormHijo.id
    Public Sub New(ByVal p As Proyecto)

        'Esta llamada es exigida por el Diseñador de Windows Forms.
        InitializeComponent()
        ' Columns must exist before any data is bound, because AutoGenerateColumns is turned off
        ' and only these nine columns appear.
        crear_columnas(dgvLista)

        formsHijos = New Dictionary(Of TiposDocumento, Hijos)
        formsHijosNombre = New Dictionary(Of String, Hijos)
        ' Setting these values fires the date handlers, but inicializado is still False, so no
        ' reload or range swap happens yet.
        dtAl.Value = Sesion.rango_al
        dtDel.Value = Sesion.rango_del
        m = p

        Me.Text = "Historial: " & m.nombre_completo
        id = m.id
        Me.Size = New Size(890, 650)
        Me.Icon = My.Resources.compras

    End Sub
    ''' <summary>
    ''' cargar_lista must run before filtrar, which casts the grid's DataSource to a DataView, and
    ''' cargar_cbbs must run before it too, because the filter reads the combo's SelectedValue.
    ''' </summary>
    Private Sub HistorialProyecto_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        cargar_lista()
        cargar_cbbs()
        filtrar()
        dgvLista.ClearSelection()
        Me.inicializado = True
    End Sub
    Public Sub cerrar() Implements IFormHijo.cerrar
        Me.Close()
    End Sub
    Private Sub crear_columnas(ByVal lista As DataGridView)
        With lista
            .AutoGenerateColumns = False
            .Columns.AddRange(
                New DataGridViewTextBoxColumn,
                New DataGridViewTextBoxColumn,
                New DataGridViewTextBoxColumn,
                New DataGridViewTextBoxColumn,
                New DataGridViewTextBoxColumn,
                New DataGridViewTextBoxColumn,
                New DataGridViewTextBoxColumn,
                New DataGridViewTextBoxColumn,
                New DataGridViewTextBoxColumn
            )

            ' Edit, delete and the totals read cells by the Name values set here, not by the bound
            ' property, so "monto" reads monto_documento.
            .Columns(0).DataPropertyName = "id_documento"
            .Columns(0).Visible = False
            .Columns(0).Name = "id"

            .Columns(1).DataPropertyName = "fecha"
            .Columns(1).HeaderText = "Fecha"
            .Columns(1).DefaultCellStyle.Format = "dd/MM/yyyy"
            .Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(1).Width = 70

            .Columns(2).DataPropertyName = "tipo"
            .Columns(2).Name = "tipo"
            .Columns(2).HeaderText = "Documento"
            .Columns(2).Width = 180

            .Columns(3).DataPropertyName = "serie"
            .Columns(3).HeaderText = "Serie"
            .Columns(3).Name = "serie"
            .Columns(3).MinimumWidth = 80
            ' Serie and número split the spare width equally, each never narrower than 80 pixels.
            .Columns(3).FillWeight = 0.5
            .Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

            .Columns(4).DataPropertyName = "numero"
            .Columns(4).HeaderText = "Número"
            .Columns(4).Name = "numero"
            .Columns(4).MinimumWidth = 80
            .Columns(4).FillWeight = 0.5
            .Columns(4).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill


            .Columns(5).DataPropertyName = "rubro"
            .Columns(5).HeaderText = "Rubro"
            .Columns(5).Name = "rubro"
            .Columns(5).Width = 120

            .Columns(6).DataPropertyName = "monto_documento"
            .Columns(6).HeaderText = "Monto"
            .Columns(6).Name = "monto"
            .Columns(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            ' Positive, negative and zero sections, so -1234.5 shows as (1,234.50) and zero as
            ' 0.00.
            .Columns(6).DefaultCellStyle.Format = "#,##0.00;(#,##0.00);0.00"
            .Columns(6).Width = 80

            .Columns(7).DataPropertyName = "asignado_proyecto"
            .Columns(7).HeaderText = "Asignado"
            .Columns(7).Name = "asignado"
            .Columns(7).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(7).DefaultCellStyle.Format = "#,##0.00;(#,##0.00);0.00"
            .Columns(7).Width = 80

            .Columns(8).DataPropertyName = "tipo_documento"
            .Columns(8).Name = "tipo_documento"
            .Columns(8).Visible = False

        End With
    End Sub
    Private Sub cargar_lista()
        Dim lista As DataView
        ' The query gets the project id, the date range and whether the user may see
        ' BoletasSueldos. A new DataView replaces the old one and drops its RowFilter, so every
        ' caller runs filtrar afterwards.
        lista = New DataView(Proyecto.documentos_asociados(m.id, dtDel.Value, dtAl.Value, Sesion.permitidos.tareaPermitida(Tarea.Tareas.BoletasSueldos)))
        With dgvLista
            .DataSource = lista
            .ClearSelection()
        End With
    End Sub
    Private Sub cargar_cbbs()
        Dim tipos As DataTable = Proyecto.documentos_asociables(m.id, dtDel.Value, dtAl.Value)
        With cbbTipo
            .DataSource = tipos
            .ValueMember = "tipo"
            .DisplayMember = "tipo"
            .SelectedValue = "< todos >"
        End With
        tipo_seleccionado = cbbTipo.SelectedValue
    End Sub
    ''' <summary>
    ''' Totals appear only when two or more rows are selected, and only if both sums are not zero.
    ''' DBNull cells are skipped, so rows of 100, (20) and an empty cell show 80.00.
    ''' </summary>
    Private Sub sumar_seleccion(ByVal filas As DataGridViewSelectedRowCollection)
        ' The strip is cleared first, so a single-row selection leaves it empty.
        StatusStrip1.Items.Clear()
        Dim total_monto As Decimal
        Dim total_asignado As Decimal
        Dim row As DataGridViewRow
        If filas.Count >= 2 Then
            total_monto = 0
            total_asignado = 0
            For Each row In filas
                If Not IsDBNull(row.Cells("monto").Value) Then total_monto += nz_decimal(row.Cells("monto").Value)
                If Not IsDBNull(row.Cells("asignado").Value) Then total_asignado += nz_decimal(row.Cells("asignado").Value)
            Next
            If Not (total_monto = 0 And total_asignado = 0) Then
                StatusStrip1.Items.Add("Suma monto selección:")
                StatusStrip1.Items.Add(total_monto.ToString("#,##0.00;(#,##0.00);0.00"))
                StatusStrip1.Items.Add("Suma asignado selección:")
                StatusStrip1.Items.Add(total_asignado.ToString("#,##0.00;(#,##0.00);0.00"))
            End If
        End If
    End Sub
    ''' <summary>
    ''' Builds one RowFilter from both controls. For example, type Factura with search A-1 gives
    ''' tipo = 'Factura' AND (numero like '*A-1*' OR serie Like '*A-1*'). An empty string removes
    ''' all filtering.
    ''' </summary>
    Private Sub filtrar()
        Dim lista As DataView = CType(dgvLista.DataSource, DataView)
        Dim cadena As String
        If CStr(cbbTipo.SelectedValue) = "< todos >" Then
            cadena = String.Empty
        Else
            ' Quotes in the type name are doubled so the filter expression stays well formed.
            cadena = "tipo = '" & CStr(cbbTipo.SelectedValue).Replace("'", "''") & "'"
        End If
        If Not String.IsNullOrEmpty(txtBuscar.Text) Then
            If Not String.IsNullOrEmpty(cadena) Then cadena = cadena & " AND "
            Dim texto As String = escapar_like(txtBuscar.Text)
            cadena = cadena & "(numero like '*" & texto & "*' OR serie Like '*" & texto & "*')"
        End If
        lista.RowFilter = cadena
    End Sub
    ''' <summary>
    ''' Wraps the LIKE wildcards and brackets in brackets so they match literally in a DataView
    ''' filter, and doubles quotes, so 50% becomes 50[%].
    ''' </summary>
    Private Shared Function escapar_like(ByVal texto As String) As String
        Dim sb As New System.Text.StringBuilder()
        For Each ch As Char In texto
            Select Case ch
                Case "*"c, "%"c, "["c, "]"c
                    sb.Append("[").Append(ch).Append("]")
                Case "'"c
                    sb.Append("''")
                Case Else
                    sb.Append(ch)
            End Select
        Next
        Return sb.ToString()
    End Function
    ''' <summary>
    ''' With one row there is a per-document confirmation showing its name and number. With several
    ''' rows there is one confirmation for all of them, and each row gets its own Try so a failed
    ''' delete does not stop the rest.
    ''' </summary>
    Private Sub eliminar(ByVal rows As DataGridViewSelectedRowCollection)
        If rows.Count = 1 Then
            Dim row As DataGridViewRow = dgvLista.SelectedRows(0)
            ' get_documento returns Nothing when the user may not handle that type, which the
            ' warning below reports.
            Dim linea As IOperable = TipoDocumento.get_documento(row.Cells("id").Value, row.Cells("tipo").Value, row.Cells("tipo_documento").Value)
            If IsNothing(linea) Then
                MessageBox.Show("No tiene permitido eliminar documentos tipo " & CStr(row.Cells("tipo").Value), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            If DialogResult.No = MessageBox.Show(String.Format("Desea eliminar {0} {1}?", linea.singular, linea.numero), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then Exit Sub
            Try
                linea.delete()
                ' The reload sits inside the Try, so the list is refreshed only when the delete
                ' succeeds.
                cargar_lista()
                filtrar()
            Catch ex As DORSANIA.Dal.Exception
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        Else
            If DialogResult.No = MessageBox.Show("Desea eliminar las líneas seleccionadas?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then Exit Sub
            For Each row As DataGridViewRow In rows
                Try
                    Dim linea As IOperable = TipoDocumento.get_documento(row.Cells("id").Value, row.Cells("tipo").Value, row.Cells("tipo_documento").Value)
                    If IsNothing(linea) Then
                        MessageBox.Show("No tiene permitido eliminar documentos tipo " & CStr(row.Cells("tipo").Value), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        ' A row that is not allowed is skipped and the loop goes on. The reload
                        ' below still runs, so rows deleted in this pass leave the list.
                        Continue For
                    End If
                    linea.delete()
                Catch ex As DORSANIA.Dal.Exception
                    MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)

                End Try
            Next
            cargar_lista()
            filtrar()
        End If
    End Sub
    ''' <summary>
    ''' Permission is checked by type name when tipo_id is zero, and otherwise by type and document
    ''' id. A cached editor for the document is reused if se_puede_abrir accepts it; otherwise a new
    ''' one comes from TipoDocumento.editar and is registered in the cache.
    ''' </summary>
    Private Sub editarDocumento(ByVal doc_id As Object, ByVal tipo_nombre As Object, ByVal tipo_id As Object)
        Dim permitido As Boolean = False
        Dim tipo As TiposDocumento = TiposDocumento.Ninguno
        Dim nombre_tipo As String = String.Empty
        If nz_integer(tipo_id) = 0 Then
            nombre_tipo = nz_string(tipo_nombre)
            permitido = TipoDocumento.permitidoNombre(tipo_nombre)
        Else
            tipo = tipo_id
            permitido = TipoDocumento.permitido(tipo, doc_id)
        End If
        If Not permitido Then
            MessageBox.Show("No tiene permiso para editar el documento seleccionado.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        Dim form As FormEdicion
        ' In the name path tipo is still Ninguno, so editar receives Ninguno together with the
        ' document id.
        If tipo = TiposDocumento.Ninguno Then
            If Not formsHijosNombre.ContainsKey(nombre_tipo) Then
                formsHijosNombre(nombre_tipo) = New Hijos(Me)
            End If
            form = formsHijosNombre(nombre_tipo).referencia(doc_id)
            If se_puede_abrir(form) = False Then
                form = TipoDocumento.editar(tipo, doc_id)
                formsHijosNombre(nombre_tipo).registrar(form)
            End If
        Else
            If Not formsHijos.ContainsKey(tipo) Then
                formsHijos(tipo) = New Hijos(Me)
            End If
            form = formsHijos(tipo).referencia(doc_id)
            If se_puede_abrir(form) = False Then
                form = TipoDocumento.editar(tipo, doc_id)
                formsHijos(tipo).registrar(form)
            End If
        End If
        ' Show and Focus bring either the reused or the new editor to the front.
        form.Show()
        form.Focus()
    End Sub
    Private Sub cbbTipo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbbTipo.SelectedIndexChanged
        If Not inicializado Then Exit Sub
        filtrar()
        ' Updated after filtering so the report parameter matches the type that was just applied.
        tipo_seleccionado = cbbTipo.SelectedValue
    End Sub
    Private Sub dgvLista_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dgvLista.Enter
        ' Clears old totals; the next selection change or mouse-up fills them again.
        StatusStrip1.Items.Clear()
    End Sub
    Private Sub dtDel_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtDel.ValueChanged
        If Not inicializado Then Exit Sub
        ' Keeps the range in order: moving Del past Al pulls Al forward. That assignment fires
        ' dtAl_ValueChanged, which saves rango_al and reloads, so the data loads twice in that
        ' case.
        If dtDel.Value > dtAl.Value Then dtAl.Value = dtDel.Value
        Sesion.rango_del = dtDel.Value
        cargar_cbbs()
        cargar_lista()
        ' filtrar goes last because cargar_lista replaces the DataView and drops the filter.
        filtrar()
    End Sub
    Private Sub dtAl_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtAl.ValueChanged
        If Not inicializado Then Exit Sub
        Sesion.rango_al = dtAl.Value
        cargar_cbbs()
        cargar_lista()
        filtrar()
    End Sub
    Private Sub dgvLista_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvLista.CellDoubleClick
        ' A double-click on the header row has RowIndex -1 and is ignored.
        If e.RowIndex = -1 Then Exit Sub
        editarDocumento(dgvLista.SelectedRows(0).Cells("id").Value, dgvLista.SelectedRows(0).Cells("tipo").Value, dgvLista.SelectedRows(0).Cells("tipo_documento").Value)
    End Sub

    Private Sub ImprimirToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImprimirToolStripMenuItem.Click

        Dim datos As DataView = dgvLista.DataSource
        ' Count is taken from the filtered view, so the report prints only the rows that are
        ' visible.
        If datos.Count = 0 Then
            MessageBox.Show("No se encontraron datos.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        ReportManager1.DataSources("Datos") = datos
        ' Prepare leads to RenderCompleted, which opens the preview.
        Historial.Prepare()

    End Sub
    Private Sub Historial_RenderCompleted(ByVal sender As Object, ByVal e As System.EventArgs) Handles Historial.RenderCompleted
        Try
            Dim rv As PreviewReport = New PreviewReport(Historial)
            ' The preview's Export action goes to exportar_excel instead of its default behaviour.
            AddHandler rv.ReportViewer.Actions("Export").Executing, AddressOf exportar_excel
            rv.Show(Me)
        Catch ex As InvalidOperationException
        End Try
    End Sub
    Private Sub Historial_GetReportParameter(ByVal sender As Object, ByVal e As PerpetuumSoft.Reporting.Components.GetReportParameterEventArgs) Handles Historial.GetReportParameter
        ' Dates are sent as dd/MM/yyyy text, and the type is the last value applied from the
        ' combo.
        e.Parameters("del").Value = dtDel.Value.ToString("dd/MM/yyyy")
        e.Parameters("al").Value = dtAl.Value.ToString("dd/MM/yyyy")
        e.Parameters("contacto").Value = m.nombre_completo
        e.Parameters("tipo").Value = tipo_seleccionado
    End Sub
    Private Sub dgvLista_CellMouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgvLista.CellMouseUp
        sumar_seleccion(dgvLista.SelectedRows)
    End Sub
    Private Sub dgvLista_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvLista.SelectionChanged
        sumar_seleccion(dgvLista.SelectedRows)
    End Sub
    Private Sub txtBuscar_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBuscar.TextChanged
        ' Filtering can change which rows are selected, so the totals are recomputed.
        filtrar()
        sumar_seleccion(dgvLista.SelectedRows)
    End Sub
    Private Sub HistorialProyecto_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Clearing the box fires TextChanged, which removes the search clause.
        If e.KeyCode = Keys.Escape Then txtBuscar.Clear()
    End Sub
    Private Sub dgvLista_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvLista.KeyDown
        If dgvLista.SelectedRows.Count = 0 Then Exit Sub
        If e.KeyCode = Keys.Enter Then
            ' Stops the grid's own Enter handling from moving to the next row before the editor
            ' opens.
            e.SuppressKeyPress = True
            editarDocumento(dgvLista.SelectedRows(0).Cells("id").Value, dgvLista.SelectedRows(0).Cells("tipo").Value, dgvLista.SelectedRows(0).Cells("tipo_documento").Value)
        ElseIf e.KeyCode = Keys.Delete Then
            eliminar(dgvLista.SelectedRows)
        End If
    End Sub
    ''' <summary>
    ''' Raised by the child editors; a reload followed by a refilter keeps the grid current after an
    ''' edit.
    ''' </summary>
    Private Sub actualizar(ByVal id As Object) Handles hijos.Actualizar
        cargar_lista()
        filtrar()
    End Sub
    ''' <summary>
    ''' The form closes together with the form assigned as padre.
    ''' </summary>
    Private Sub padre_cerrado(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles padre.FormClosed

        Me.Close()
    End Sub
    Private Sub exportar_excel(ByVal sender As Object, ByVal e As PerpetuumSoft.Reporting.Windows.Forms.ExecutingEventArgs)

        ' Marks the viewer's own export as handled, then exports the same view that was given to
        ' the report.
        e.Handled = True
        Sesion.exportar_reporte(ReportManager1.DataSources("Datos"), "Historial")

    End Sub
End Class
End Namespace
