' Event handlers and helpers for a document search form built around the dgvLista grid: payslip
' printing, stamps (sellos) on documents, export of sales, and journal entry lines. Selected rows
' become (id, tipo_doc) pairs or (id, tipo, tipo_doc) lookups that feed the stamp, document and
' report calls. Printing loads a stored layout and prepares the report. The preview only opens
' later, from the RenderCompleted handler. Any child form's Actualizar event reruns the search,
' and the stamp list is reloaded after each stamp or removal.
Imports PerpetuumSoft.Reporting.Components

Namespace Gui
Partial Public Class Busqueda
    Inherits Form

    ''' <summary>
    ''' Report slot subclass that carries one Venta in a public field.
    ''' </summary>
    Private Class rptVenta
        Inherits InlineReportSlot
        Public venta As Venta
    End Class

    ''' <summary>
    ''' Builds the payslip report from the selected rows. A missing layout becomes an exception,
    ''' shown as a warning, and nothing is prepared.
    ''' </summary>
    Private Sub ver_reporte()
        Cursor = System.Windows.Forms.Cursors.WaitCursor
        Try
            Dim formato_doc As String

            ' COALESCE prefers formato, then formato_original, then an empty string, so a row with
            ' both columns null reaches the empty check below.
            formato_doc = Dal.Pg.Query.scalar(String.Format("SELECT COALESCE(formato, formato_original, '') FROM formatos WHERE tipodoc='{0}'", "boletas_sueldos"))
            If (String.IsNullOrEmpty(formato_doc)) Then Throw New Exception("No se encontró formato de boletas_sueldos")

            Impresion.DocumentStream = formato_doc

            With ReportManager1
                ' Clearing first leaves Impresion as the only report registered with the manager.
                .Reports.Clear()
                .Reports.Add(Impresion)
                .DataSources("Datos") = BoletaSueldo.impresion(dgvLista.SelectedRows)
                ' Prepare renders the report; the preview window is opened by
                ' Impresion_RenderCompleted, not here.
                Impresion.Prepare()
            End With

        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End Try
        ' Runs after both the success and the error path, so the wait cursor never stays.
        Cursor = System.Windows.Forms.Cursors.Default
    End Sub

    Private Sub Impresion_RenderCompleted(ByVal sender As Object, ByVal e As EventArgs) Handles Impresion.RenderCompleted
        ' The preview is shown non-modally with this form as owner, so the search form stays
        ' usable.
        Dim f As System.Windows.Forms.Form = New PreviewReport(Impresion)
        f.Icon = My.Resources.reportes
        f.Show(Me)
    End Sub

    Private Sub cargarSellosFiltro()
        Dim chk As CheckedListBox = chklstFiltrarSellos
        ' The filter offers stamps for every row in the grid, not only the selected ones.
        chk.DataSource = Sello.listaFiltro(idsLista)
        chk.DisplayMember = "nombre"
        chk.ValueMember = "id"
    End Sub

    ''' <summary>
    ''' Collapses or restores both side columns of tlpMain. When visible, both get 200 and the form
    ''' keeps at least 1120x660. Without the SellarDocs permission, column 0 is collapsed again, the
    ''' sealing group hidden and removal disabled, while column 2 stays at 200.
    ''' </summary>
    Private Sub actualizarSellos(ByVal visible As Boolean)
        If visible = False Then
            Me.MinimumSize = New Size(0, 0)
            tlpMain.ColumnStyles.Item(0).Width = 0
            tlpMain.ColumnStyles.Item(2).Width = 0
            Exit Sub
        End If
        Me.MinimumSize = New Size(1120, 660)
        tlpMain.ColumnStyles.Item(0).Width = 200
        tlpMain.ColumnStyles.Item(2).Width = 200
        If Not Sesion.permitidos.tareaPermitida(Tarea.Tareas.SellarDocs) Then
            tlpMain.ColumnStyles.Item(0).Width = 0
            grSellar.Visible = False
            btnQuitarSellos.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Each grid row becomes a pair (id, tipo_doc), so the same id under two document types stays
    ''' two entries.
    ''' </summary>
    Private Function idsLista() As List(Of Tuple(Of Integer, Integer))
        Dim ids As List(Of Tuple(Of Integer, Integer)) = New List(Of Tuple(Of Integer, Integer))

        For Each _dgvRow As DataGridViewRow In dgvLista.Rows
            ids.Add(New Tuple(Of Integer, Integer)(nz_integer(_dgvRow.Cells("id").Value), nz_integer(_dgvRow.Cells("tipo_doc").Value)))
        Next
        Return ids
    End Function

    ''' <summary>
    ''' Same pairs as idsLista but only for selected rows; these feed stamp listing, stamping and
    ''' removal.
    ''' </summary>
    Private Function idsSeleccionados() As List(Of Tuple(Of Integer, Integer))
        Dim ids As List(Of Tuple(Of Integer, Integer)) = New List(Of Tuple(Of Integer, Integer))

        For Each _dgvRow As DataGridViewRow In dgvLista.SelectedRows
            ids.Add(New Tuple(Of Integer, Integer)(nz_integer(_dgvRow.Cells("id").Value), nz_integer(_dgvRow.Cells("tipo_doc").Value)))
        Next
        Return ids
    End Function

    ''' <summary>
    ''' Ids of the stamps chosen in lstSellar, the ones to apply. Items are read as DataRowView, so
    ''' lstSellar must be bound to row views or the loop throws.
    ''' </summary>
    Private Function sellosSeleccionados() As List(Of Integer)
        Dim ids As List(Of Integer) = New List(Of Integer)
        Dim r As DataRowView

        For Each r In lstSellar.SelectedItems
            ids.Add(nz_integer(r.Item("id")))
        Next
        Return ids
    End Function

    ''' <summary>
    ''' Ids of the stamps chosen in lstSellos, which lists stamps already on the selected documents;
    ''' these are the ones to remove.
    ''' </summary>
    Private Function sellosExistentes() As List(Of Integer)
        Dim ids As List(Of Integer) = New List(Of Integer)
        Dim r As DataRowView

        For Each r In lstSellos.SelectedItems
            ids.Add(nz_integer(r.Item("id")))
        Next
        Return ids
    End Function

    ''' <summary>
    ''' Rebinds lstSellos to the stamps of the selected documents.
    ''' </summary>
    Private Sub mostrarSellosSeleccion()
        Dim l As ListBox = lstSellos
        l.DataSource = SelloDocumento.lista(idsSeleccionados)
        l.DisplayMember = "nombre"
        l.ValueMember = "id"
        ' Binding a ListBox selects its first item; clearing it keeps sellosExistentes from
        ' returning a stamp the user never picked.
        l.ClearSelected()
    End Sub

    Private Sub sellarSeleccion()
        ' Takes documents first and stamps second, the reverse of quitar below; the list is then
        ' reloaded to show the result.
        SelloDocumento.sellar(idsSeleccionados, sellosSeleccionados)
        mostrarSellosSeleccion()
    End Sub

    Private Sub quitarSellosSeleccion()
        SelloDocumento.quitar(sellosExistentes, idsSeleccionados)
        mostrarSellosSeleccion()
    End Sub

    ''' <summary>
    ''' The id argument is ignored; every child notification simply reruns buscar(False).
    ''' </summary>
    Private Sub actualizar(ByVal id As Object) Handles hijos_ajustes.Actualizar, hijos_compras.Actualizar, hijos_gastos.Actualizar, hijos_fespeciales.Actualizar, hijos_entregas_ventas.Actualizar, hijos_notas_ventas.Actualizar, hijos_recibo_caja.Actualizar, hijos_ventas.Actualizar, hijos_transacciones.Actualizar, hijos_hojas.Actualizar, hijos_salidas.Actualizar, hijos_polizas.Actualizar, hijos_movimientos.Actualizar, hijos_retenciones.Actualizar, hijos_retenciones_isr.Actualizar, hijos_retenciones_isre.Actualizar, hijos_retenciones_isr_no_residentes.Actualizar, hijos_notas_compras.Actualizar, hijos_cotizaciones.Actualizar, hijos_compras_dolares.Actualizar, hijos_recibos_consignacion.Actualizar, hijos_devoluciones_consignacion.Actualizar, hijos_conteos.Actualizar, hijos_boletas_sueldo.Actualizar, hijos_boletas_sueldo_anticipo.Actualizar, hijos_prestamos.Actualizar, hijos_recibos_prestamos.Actualizar, hijos_ausencias.Actualizar
        buscar(False)
    End Sub

    Private Sub exportar_excel(ByVal sender As Object, ByVal e As PerpetuumSoft.Reporting.Windows.Forms.ExecutingEventArgs)
        ' Marking the command handled stops the viewer's default action; the current Datos source
        ' is exported instead.
        e.Handled = True
        Sesion.exportar_reporte(ReportManager1.DataSources("Datos"), "Exportado")
    End Sub


    Private Sub btnBuscar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnBuscar.Click
        buscar()
    End Sub

    Private Sub btnLimpiar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnLimpiar.Click
        limpiar()
    End Sub

    ''' <summary>
    ''' Enter searches (in the grid it opens the row, with Shift its transactions) and Esc clears;
    ''' the base form keeps F3, F7 and Alt+C.
    ''' </summary>
    Protected Overrides Sub Form_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
        ' The base form handles its own keys first, then Enter and Esc are taken here.
        MyBase.Form_KeyDown(sender, e)
        If e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True
            buscar()
        ElseIf e.KeyCode = Keys.Escape Then
            e.SuppressKeyPress = True
            limpiar()
        End If
    End Sub

    Private Sub txtBuscar_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txtBuscar.KeyDown
        ' Down in the search box jumps to the first grid row; an empty grid leaves focus where it
        ' is.
        If e.KeyCode = Keys.Down Then
            If dgvLista.Rows.Count = 0 Then Exit Sub
            dgvLista.Rows(0).Selected = True
            dgvLista.Focus()
        End If
    End Sub

    Private Sub dgvLista_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles dgvLista.KeyDown
        Select Case e.KeyCode
            ' One selected row is deleted through eliminar_uno with its id, tipo and tipo_doc.
            ' Several rows go to eliminar_varios, and no selection does nothing.
            Case Keys.Delete
                e.SuppressKeyPress = True
                If dgvLista.SelectedRows.Count = 1 Then
                    Dim row As DataGridViewRow = dgvLista.SelectedRows(0)
                    eliminar_uno(row.Cells("id").Value, row.Cells("tipo").Value, row.Cells("tipo_doc").Value)
                ElseIf dgvLista.SelectedRows.Count > 1 Then
                    eliminar_varios()
                End If
            Case Keys.Up
                ' Up on the first row returns focus to the search box instead of staying in the
                ' grid.
                If dgvLista.CurrentCell IsNot Nothing AndAlso dgvLista.CurrentCell.RowIndex = 0 Then
                    e.SuppressKeyPress = True
                    txtBuscar.Focus()
                End If
            Case Keys.Enter
                ' The form's KeyDown already acted on Enter.
                e.SuppressKeyPress = True
        End Select
    End Sub

    Private Sub dgvLista_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dgvLista.CellDoubleClick
        ' Row index -1 is the header, so double-clicking it does not open an edit.
        If e.RowIndex = -1 Then Exit Sub
        editar()
    End Sub

    Private Sub dgvLista_CellFormatting(ByVal sender As Object, ByVal e As DataGridViewCellFormattingEventArgs) Handles dgvLista.CellFormatting
        ' Annulled documents are painted like in Operación.
        If nz_boolean(dgvLista.Rows(e.RowIndex).Cells("anulado").Value) Then
            e.CellStyle.BackColor = Color.OrangeRed
            e.CellStyle.ForeColor = Color.White
            e.CellStyle.SelectionForeColor = Color.White
            e.CellStyle.SelectionBackColor = Color.Orange
        End If
    End Sub

    Private Sub cbbDocumento_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbbDocumento.SelectedIndexChanged
        ' Payslips are printed only while the list shows payslips.
        ImprimirToolStripMenuItem.Enabled = (CStr(cbbDocumento.SelectedItem) = "Boleta de Pago de Sueldo")
        ' Before inicializado is set, only the print menu state changes; filtering and totals are
        ' skipped.
        If Not inicializado Then Exit Sub
        filtrar()
        actualizarTotales()
    End Sub

    Private Sub TransaccionesAsociadasToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles TransaccionesAsociadasToolStripMenuItem.Click
        If dgvLista.SelectedRows.Count = 0 Then Exit Sub
        Dim row As DataGridViewRow = dgvLista.SelectedRows(0)
        ' Only the first selected row is used. TryCast yields Nothing for document types without
        ' IAsociableConTransaccion, which leads to the information message.
        Dim doc As IAsociableConTransaccion = TryCast(TipoDocumento.get_documento(row.Cells("id").Value, row.Cells("tipo").Value, row.Cells("tipo_doc").Value), IAsociableConTransaccion)
        If IsNothing(doc) Then
            MessageBox.Show("El documento no se asocia con transacciones bancarias.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        mostrar_transacciones(doc)
    End Sub

    Private Sub ImprimirToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ImprimirToolStripMenuItem.Click
        ' Printing needs at least one selected row, since the report data comes from the
        ' selection.
        If dgvLista.SelectedRows.Count = 0 Then Exit Sub
        ver_reporte()
    End Sub

    ''' <summary>
    ''' Writes the selected sales to a file that Operación imports again (ImportarVentas).
    ''' </summary>
    Private Sub ExportarToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ExportarToolStripMenuItem.Click
        If dgvLista.SelectedRows.Count = 0 Then Exit Sub
        Try
            ' An empty name means the dialog was cancelled, and nothing is written.
            Dim nombreArchivo As String = General.Controles.Dialogos.get_exportar("Exportar...")
            If String.IsNullOrEmpty(nombreArchivo) Then Exit Sub
            Me.Cursor = Cursors.WaitCursor
            Dim l_exportar As New ExportarSqlite(nombreArchivo)
            l_exportar.ventas(dgvLista.SelectedRows)
            MessageBox.Show("Exportado con éxito.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As System.IO.IOException
            MessageBox.Show("No se pudo accesar el archivo." & vbCrLf & ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As System.Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub GenerarPolizasToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles GenerarPolizasToolStripMenuItem.Click
        If dgvLista.SelectedRows.Count = 0 Then Return

        ' Each selected row is resolved to its document. For example, with three rows where one
        ' already has lines and the user answers No, two get new lines and the third keeps its old
        ' ones. The success message appears either way.
        For Each fila As DataGridViewRow In dgvLista.SelectedRows
            Dim doc = TipoDocumento.get_documento(fila.Cells("id").Value, fila.Cells("tipo").Value, fila.Cells("tipo_doc").Value)
            ' Document types that have no journal entry are skipped.
            If TypeOf doc Is IPoliza Then
                Dim poliza = DirectCast(doc, IPoliza)
                If poliza.cantidad_lineas > 0 Then
                    ' Accepting deletes the entry's lines before they are generated again.
                    If MessageBox.Show(String.Format("{0} número {1} ya tiene póliza, ¿desea sobreescribirla?", StrConv(doc.singular, VbStrConv.ProperCase), doc.numero), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                        ' Removes the lines whose padre is the document's id, so generar_lineas
                        ' does not add to the old ones.
                        Dal.Pg.Query.non_query(String.Format("DELETE FROM lineas WHERE padre={0}", Utilidades.fix(doc.id, True, False)))
                        poliza.generar_lineas()
                    End If
                Else
                    poliza.generar_lineas()
                End If
            End If
        Next

        MessageBox.Show("Pólizas creadas con éxito.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Private Sub EliminarPartidasToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles EliminarPartidasToolStripMenuItem.Click
        If dgvLista.SelectedRows.Count = 0 Then Return
        ' A single confirmation covers every selected row.
        If MessageBox.Show("¿Desea eliminar la póliza de los documentos seleccionados?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Stop) = Windows.Forms.DialogResult.No Then Return

        For Each fila As DataGridViewRow In dgvLista.SelectedRows
            ' CInt throws if the id cell is empty or not numeric, which stops the loop at that
            ' row.
            Dim id = CInt(fila.Cells("id").Value)
            Dim doc = TipoDocumento.get_documento(id, fila.Cells("tipo").Value, fila.Cells("tipo_doc").Value)
            If TypeOf doc Is IPoliza Then
                ' Only documents implementing IPoliza lose their lines; other selected rows are
                ' left untouched.
                Dal.Pg.Query.non_query(String.Format("DELETE FROM lineas WHERE padre={0}", Utilidades.fix(id, True, False)))
            End If
        Next

        MessageBox.Show("Pólizas eliminadas con éxito.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

End Class
End Namespace
