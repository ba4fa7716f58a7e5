Namespace Gui
Partial Public Class Busqueda
    Inherits Form

    ''' <summary>
    ''' eliminando only blocks the editor branch. The Shift check is tested first, so holding Shift
    ''' while the grid has focus still runs the transaction lookup even when eliminar_varios calls
    ''' buscar(True).
    ''' </summary>
    Private Sub buscar(Optional ByVal eliminando As Boolean = False)
        ' This routine does double duty. When the grid has focus, it acts on the selected row
        ' instead of searching: Shift shows the row's bank transactions, otherwise the row opens
        ' in its editor. Only when focus is elsewhere does it run a new search.
        If dgvLista.Focused Then
            ' Presionando shift, llevarlo de la lista de busqueda al documento.
            If My.Computer.Keyboard.ShiftKeyDown Then
                ' Bank transactions are only looked up for documents outside
                ' ContabilidadOperativa, plus the "Anticipo de Sueldo" type. Other
                ' operational-accounting rows do nothing on Shift.
                If nz_integer(dgvLista.SelectedRows(0).Cells("tipo_doc").Value) <> TiposDocumento.Ninguno _
                OrElse dgvLista.SelectedRows(0).Cells("tipo").Value.ToString = "Anticipo de Sueldo" Then
                    ' The three cell values go in unconverted, as Objects. This is the same id,
                    ' tipo and tipo_doc triple that eliminar_uno and eliminar_varios pass to
                    ' get_documento.
                    Dim row As Object = TipoDocumento.get_documento(dgvLista.SelectedRows(0).Cells("id").Value, dgvLista.SelectedRows(0).Cells("tipo").Value, dgvLista.SelectedRows(0).Cells("tipo_doc").Value)

                    ' mostrar_transacciones takes IAsociableConTransaccion, but row is passed as
                    ' Object. A document type that does not implement it fails the cast here and
                    ' is silently ignored.
                    Try
                        ' Only InvalidCastException is caught. An error raised inside
                        ' mostrar_transacciones, for example from tiene_transacciones or from an
                        ' editor it opens, goes back to the caller of buscar.
                        mostrar_transacciones(row)
                    Catch ex As InvalidCastException
                    End Try
                End If
            ElseIf Not eliminando Then
                ' editar acts on SelectedRows(0) and exits when nothing is selected, so pressing
                ' the search key on a focused grid with no selection does nothing.
                editar()
                Return
            End If
        Else
            ' If only the start date is filled in, the end date is copied from it, so the search
            ' covers that single day. Only the start date is copied, never the end date.
            If Me.txtFechaDel.Fecha > Date.MinValue And _
            Me.txtFechaAl.Fecha = Date.MinValue Then
                ' The copy has to happen before lista runs through the DataView below. lista sends
                ' a date range only when both dates are set, so without the copy a lone start date
                ' would give no date filter at all. For example, a start date of 5 March with a
                ' blank end date becomes 5 March to 5 March.
                Me.txtFechaAl.Fecha = Me.txtFechaDel.Fecha
            End If

            ' When vacio is True, the grid, the stamp list and the totals label are left exactly
            ' as they were.
            If Not vacio Then
                ' The results come from lista through a new DataView on every search. The type
                ' filter in filtrar is then applied on top of what the server returned.
                bsource.DataSource = New DataView(lista)
                ' The grid binds through bsource rather than straight to the view. eliminar_uno
                ' and eliminar_varios remove rows with bsource.Remove, and filtrar and
                ' actualizar_lista reach the DataView as bsource.DataSource.
                With dgvLista
                    .DataSource = bsource
                    ' Clearing the selection first means that only the focus block below can
                    ' select a row. When the form does not have focus, the new results show with
                    ' nothing selected.
                    .ClearSelection()
                End With
                ' filtrar must run after bsource is rebound, because it reads the view from
                ' bsource.DataSource. Called earlier, it would filter the previous search's view,
                ' or do nothing on the first search.
                filtrar()

                ' Focus moves to the first result only if the form itself has focus.
                If dgvLista.Rows.Count > 0 And Me.Focused Then
                    ' Row 0 is selected after focusing, so SelectedRows(0) exists for the next
                    ' buscar call that finds the grid focused. That call opens this row in its
                    ' editor.
                    dgvLista.Focus()
                    dgvLista.Rows(0).Selected = True
                End If

                ' The stamp list is reloaded and the totals are recounted after filtrar.
                ' actualizarTotales counts dgvLista.Rows, which holds only the rows the type
                ' filter left visible.
                cargarSellosFiltro()
                actualizarTotales()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds one call to the database function busqueda with six positional arguments, in this
    ''' order: bank permission, payroll permission, search text, start date, end date and document
    ''' type. Each argument is either a NULL literal or the output of fix. buscar calls it once per
    ''' search to build the new DataView.
    ''' </summary>
    Private Function lista() As DataTable
        ' The permission flags go to the busqueda function as arguments, so the server decides
        ' whether bank and payroll documents are included in the results.
        Dim cuenta_bancos As Boolean = _
        Sesion.permitidos.tareaPermitida(Tarea.Tareas.CuentasBancos) _
        OrElse Sesion.permitidos.tareaPermitida(Tarea.Tareas.TransaccionesBancos)

        ' Only BoletasSueldos counts here, while the bank flag accepts either of two tasks.
        Dim boletas_sueldo As Boolean = _
        Sesion.permitidos.tareaPermitida(Tarea.Tareas.BoletasSueldos)

        ' "NULL::VARCHAR" and "NULL::DATE" are SQL text that passes NULL to busqueda, meaning no
        ' filter. Any value that replaces them goes into the query text as is, so fix must return
        ' a complete SQL literal.
        Dim buscar As String = "NULL::VARCHAR"
        ' String.IsNullOrEmpty is false for text made only of spaces, so such text is still sent
        ' as a search term instead of NULL.
        If Not String.IsNullOrEmpty(txtBuscar.Text) Then
            buscar = fix(Me.txtBuscar.Text, True, False)
        End If
        ' Both dates start as NULL literals and are replaced together, never one at a time.
        Dim fecha_del As String = "NULL::DATE"
        Dim fecha_al As String = "NULL::DATE"
        ' The date range is sent only when both dates are set. With just one date, both arguments
        ' stay NULL and no date filter applies.
        If Me.txtFechaDel.Fecha > Date.MinValue And Me.txtFechaAl.Fecha > Date.MinValue Then
            ' buscar copies a lone start date into the end date before calling this, so through
            ' buscar the one-date case here comes only from an end date with no start date. That
            ' case leaves both arguments NULL.
            fecha_del = fix(Me.txtFechaDel.Fecha, True, False)
            fecha_al = fix(Me.txtFechaAl.Fecha, True, False)
        End If
        ' With CTodos selected, the type stays NULL and the server returns every type the two
        ' permission flags allow.
        Dim documento As String = "NULL::VARCHAR"
        ' This requires an item to be selected in cbbDocumento, because SelectedItem.ToString is
        ' called when the item is not CTodos. limpiar sets CTodos.
        If Not CStr(Me.cbbDocumento.SelectedItem) = CTodos Then
            ' The selected name is sent to the server here, and filtrar later applies the same
            ' name again on the client as a substring match on tipo.
            documento = fix(Me.cbbDocumento.SelectedItem.ToString, True, False)
        End If


        ' Other code reads the columns id, tipo, tipo_doc and monto from this result by name.
        Return Dal.Pg.Query.tabla( _
        String.Format("SELECT * FROM busqueda({0}, {1}, {2}, {3}, {4}, {5});", _
        fix(cuenta_bancos, True, False), fix(boletas_sueldo, True, False), buscar, fecha_del, fecha_al, documento), "tabla")
    End Function

    ''' <summary>
    ''' AddRange appends to whatever the combo already holds, so each call adds the full list of
    ''' names from Sesion.nombresDocumentos again.
    ''' </summary>
    Private Sub cargarCbbs()
        Me.cbbDocumento.Items.AddRange(Sesion.nombresDocumentos)
    End Sub

    ''' <summary>
    ''' Sets RowFilter outright to the type condition alone. Any stamp condition that
    ''' actualizar_lista added is dropped when this runs. Before the first search bsource.DataSource
    ''' is Nothing, and the method does nothing.
    ''' </summary>
    Private Sub filtrar()
        If Not IsNothing(bsource.DataSource) Then
            ' Within these files, only buscar sets bsource.DataSource, and it always assigns a
            ' DataView, so this implicit conversion holds after any search.
            Dim dv As DataView = bsource.DataSource
            If Not CStr(Me.cbbDocumento.SelectedItem) = CTodos Then
                ' This is a substring match on the tipo column, applied on the client to rows
                ' already loaded. The selected type name becomes part of the filter expression.
                dv.RowFilter = String.Format("tipo like '*{0}*'", Me.cbbDocumento.SelectedItem.ToString)
            Else
                ' An empty RowFilter shows every row that busqueda returned for the current
                ' search.
                dv.RowFilter = ""
            End If
            ' The stamp list is reloaded after every change of filter, including when filtrar is
            ' called from buscar, which then calls cargarSellosFiltro a second time.
            cargarSellosFiltro()
        End If
    End Sub

    ''' <summary>
    ''' Deletes the document behind the selected row after a permission check and a confirmation. On
    ''' success, only the first selected grid row is removed, so it must be the row these arguments
    ''' came from.
    ''' </summary>
    Private Sub eliminar_uno(ByVal id As Object, ByVal tipo As Object, ByVal tipo_doc As Object)
        Dim documento As IOperable
        ' The document object is built before the permission check, from the same raw cell values
        ' that buscar uses. Its singular and numero fill in the confirmation text.
        documento = TipoDocumento.get_documento(id, tipo, tipo_doc)

        ' permitido maps tipo_doc and tipo to the task that the matching editor asks for, so
        ' deleting needs the same task as editing. Any kind it does not list is refused.
        If Not permitido(tipo, tipo_doc) Then
            MessageBox.Show("No tiene permitido eliminar el documento.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If

        Dim msj As String = String.Format("Desea eliminar {0} {1}?", documento.singular, documento.numero)
        ' Any answer other than No goes ahead. With YesNo buttons, that is Yes.
        If DialogResult.No <> MessageBox.Show(msj, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then
            Try
                ' delete runs before the grid is touched. bsource.Remove is reached only when
                ' delete returns without throwing, so a refused delete leaves the row on screen
                ' and the totals unchanged.
                documento.delete()
                bsource.Remove(dgvLista.SelectedRows(0).DataBoundItem)
                ' The totals are recounted from the rows that remain, so the count drops by one
                ' and the sum loses the deleted monto.
                actualizarTotales()
            Catch ex As MesCerradoException
                ' Every catch branch shows the message and stops there. Nothing is rethrown, so
                ' control always comes back to the caller after a failed delete.
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Catch ex As ImpresoException
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Catch ex As Dal.Exception
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Catch ex As ProyectoCerradoException
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Catch ex As Exception
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Deletes each selected row after a single confirmation. Rows the user may not delete are
    ''' skipped with a message. MesCerradoException and ImpresoException stop the whole loop and
    ''' return before the refresh below. Every other error is reported, and the loop moves on to the
    ''' next row.
    ''' </summary>
    Private Sub eliminar_varios()
        ' One confirmation covers the whole selection, and the question does not say how many rows
        ' are selected.
        If DialogResult.No <> MessageBox.Show("Desea eliminar las líneas seleccionadas?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then
            For Each grow As DataGridViewRow In Me.dgvLista.SelectedRows
                Dim row As IOperable

                ' Each row's document is loaded before its permission check, because the refusal
                ' message names the document by its singular and numero.
                row = TipoDocumento.get_documento(grow.Cells("id").Value, grow.Cells("tipo").Value, grow.Cells("tipo_doc").Value)

                ' The permission check happens per row, so a selection that mixes kinds deletes
                ' the permitted rows and reports each refused one separately.
                If Not permitido(grow.Cells("tipo").Value, grow.Cells("tipo_doc").Value) Then
                    MessageBox.Show(String.Format("No tiene permitido eliminar {0} {1}.", row.singular, row.numero), _
                                    Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Continue For
                Else
                    Try
                        ' As in eliminar_uno, a row leaves bsource only after its delete returned
                        ' normally.
                        row.delete()
                        bsource.Remove(grow.DataBoundItem)
                    Catch ex As MesCerradoException
                        MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Return
                    Catch ex As ImpresoException
                        MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Return
                    Catch ex As Dal.Exception
                        ' Database and closed-project errors are shown with the error icon, and
                        ' the loop then continues with the next selected row.
                        MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Catch ex As ProyectoCerradoException
                        MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Catch ex As Exception
                        MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End Try
                End If
            Next
            ' eliminando is True so that a grid that still has focus does not open an editor. In
            ' that case buscar does not reload the list, and only filtrar and actualizarTotales
            ' refresh the view.
            buscar(True)
            ' filtrar resets RowFilter to the type condition alone, so any stamp filter set by
            ' actualizar_lista is cleared after a multi-row delete. The totals are then recounted
            ' from the rows left visible.
            filtrar()
            actualizarTotales()
        End If
    End Sub

    ''' <summary>
    ''' Returns the screen to its initial state.
    ''' </summary>
    Private Sub limpiar()
        ' Clearing the search text makes lista send NULL for the term on the next search.
        Me.txtBuscar.Clear()
        Me.txtFechaDel.Clear()
        ' Fecha is set back to Date.MinValue explicitly, because buscar and lista treat MinValue
        ' as "no date".
        Me.txtFechaDel.Fecha = Date.MinValue
        ' The end date is reset the same way as the start date, so neither buscar's copy step nor
        ' lista's range check sees an old date.
        Me.txtFechaAl.Clear()
        Me.txtFechaAl.Fecha = Date.MinValue

        ' Selecting CTodos makes lista send NULL for the document type and makes filtrar and
        ' actualizar_lista apply no type condition.
        Me.cbbDocumento.SelectedItem = CTodos

        ' Detaching the grid leaves zero rows, so actualizarTotales clears the label.
        Me.dgvLista.DataSource = Nothing

        ' Moving focus off the grid means the next buscar call runs a new search instead of
        ' opening the row that was selected before.
        Me.txtBuscar.Focus()
        ' With the grid detached, actualizarTotales takes its zero-row exit.
        actualizarTotales()
    End Sub

    ''' <summary>
    ''' Each associated transaction opens through editar_transaccion, which checks permission
    ''' itself. A user without bank permissions gets one refusal message per transaction.
    ''' </summary>
    Private Sub mostrar_transacciones(ByVal doc As IAsociableConTransaccion)
        Dim msj As String

        ' Documents without associated transactions end here with an information message, and the
        ' Yes/No question is never asked.
        If Not doc.tiene_transacciones Then
            msj = "El documento no tiene transacciones bancarias asociadas."
            MessageBox.Show(msj, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If

        ' The transaction list text comes from the document itself, so the dialog shows whatever
        ' mensaje_transacciones_asociadas returns.
        msj = "El documento tiene las siguientes transacciones bancarias asociadas: " & vbNewLine & _
        doc.mensaje_transacciones_asociadas & vbNewLine & "¿Desea abrir las transacciones asociadas?"
        ' Here only an explicit Yes proceeds, while the delete confirmations accept any answer
        ' other than No.
        If DialogResult.Yes = MessageBox.Show(msj, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Information) Then
            For Each row As DataRow In doc.transacciones_asociadas.Rows
                ' Each row's id is converted with CInt. editar_transaccion reuses the window
                ' already registered for that id, so running this twice opens no duplicate
                ' editors.
                editar_transaccion(CInt(row("id")))
            Next
        End If
    End Sub

    ''' <summary>
    ''' The label shows the row count and the sum of monto. The total is left out when it is zero.
    ''' For example, rows with monto 1500, -2750.5 and 0 give "3 documentos (1,250.50)", with
    ''' negatives in parentheses.
    ''' </summary>
    Private Sub actualizarTotales()

        ' dgvLista.Rows holds only the rows visible through the current RowFilter, so the label
        ' follows filtrar and actualizar_lista rather than the whole search result.
        If dgvLista.Rows.Count = 0 Then
            labelTotales.Text = ""
            Return
        End If

        Dim total As Decimal = 0

        For Each row As DataGridViewRow In dgvLista.Rows
            ' The sum is kept as a Decimal, so amounts with cents such as 1500 and -2750.5 add
            ' exactly to -1250.5.
            total = total + nz_decimal(row.Cells("monto").Value)
        Next

        ' A single row uses the singular word. Two or more rows use the plural with the count, for
        ' example "5 documentos".
        If dgvLista.Rows.Count = 1 Then
            labelTotales.Text = "1 documento"
        Else
            labelTotales.Text = String.Format("{0} documentos", dgvLista.Rows.Count)
        End If

        If total <> 0 Then
            ' The format has three sections: positive, negative and zero. A total of -2750.5 shows
            ' as "(2,750.50)", and 1250.5 shows as "1,250.50". The zero section is never reached,
            ' because of the check above. The group and decimal separators follow the current
            ' culture.
            labelTotales.Text &= " " & total.ToString("#,##0.00;(#,##0.00);0.00")
        End If

    End Sub

    ''' <summary>
    ''' Only documents outside ContabilidadOperativa get an entry editor. An editor already
    ''' registered for the id is reused. When get_documento_conta returns Nothing, nothing opens and
    ''' no message is shown.
    ''' </summary>
    Private Sub editarPartida(ByVal id As Integer, ByVal tipodoc As Object)
        ' Rows with tipo_doc equal to Ninguno are ignored without a message.
        If nz_integer(tipodoc) <> TiposDocumento.Ninguno Then
            ' Entry editors are registered by the same id as the row, in hijos_partidas,
            ' separately from the document editors.
            Dim editar As EditarLineasPoliza = hijos_partidas.referencia(id)
            If not se_puede_abrir(editar) Then
                ' get_documento_conta receives the raw tipodoc Object, not the converted integer.
                Dim doc As IPoliza = TipoDocumento.get_documento_conta(id, tipodoc)
                If Not IsNothing(doc) Then
                    editar = New EditarLineasPoliza(doc)
                    ' The new window is registered before it is shown, so a second call for the
                    ' same id finds it through referencia and reuses it.
                    hijos_partidas.registrar(editar)
                    editar.Show()
                    editar.Focus()
                End If
            Else
                editar.Show()
                editar.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens the first selected row in its editor: by tipo_doc, and by the tipo text for the
    ''' purchase kinds and for the operational documents (tipo_doc 0).
    ''' </summary>
    Private Sub editar()
        ' Checking the selection first keeps the SelectedRows(0) reads below from failing when the
        ' grid has no selected row.
        If dgvLista.SelectedRows.Count = 0 Then Exit Sub

        Dim id As Integer = nz_integer(dgvLista.SelectedRows(0).Cells("id").Value)
        Dim tipo As String = nz_string(dgvLista.SelectedRows(0).Cells("tipo").Value)

        ' A tipo_doc that no Case lists, or a Ninguno row whose tipo text matches no inner Case,
        ' opens nothing and shows no message.
        Select Case nz_integer(dgvLista.SelectedRows(0).Cells("tipo_doc").Value)
            ' "Venta en Dólares" rows with tipo_doc Ninguno also reach editar_venta, through the
            ' inner Select below.
            Case TiposDocumento.FacturaVenta, TiposDocumento.ReciboVenta, TiposDocumento.VentaDolares, TiposDocumento.FYDUCA, TiposDocumento.DTO2989
                editar_venta(id)
            Case TiposDocumento.NotaCreditoVenta
                editar_nota_venta(id)
            ' The bank transaction types share one editor and the same two tasks that lista uses
            ' for its bank flag.
            Case TiposDocumento.Cheque, TiposDocumento.Deposito, TiposDocumento.DebitoBanco, TiposDocumento.CreditoBanco
                editar_transaccion(id)
            Case TiposDocumento.Poliza
                editar_poliza(id)
            Case TiposDocumento.RetencionIvaRecibida, TiposDocumento.RetencionIvaEmitida
                editar_retencion(id)
            Case TiposDocumento.RetencionIsrRecibida
                editar_retencion_isr(id)
            Case TiposDocumento.RetencionIsrEmitida
                editar_retencion_isre(id)
            Case TiposDocumento.RetencionISRNoResidentes
                editar_retencion_isr_no_residentes(id)
            Case TiposDocumento.NotaCreditoCompra, TiposDocumento.NotaDebitoCompra
                editar_nota_compra(id)
            ' Within this group the tipo text, not tipo_doc, picks the editor: CGasto opens a
            ' gasto, CFacturaEspecial opens a factura especial, and any other text opens a compra.
            ' A row with tipo_doc FacturaEspecial but other text therefore opens a compra.
            Case TiposDocumento.FacturaCompra, TiposDocumento.ReciboCompra, TiposDocumento.PolizaImportacion, TiposDocumento.FacturaEspecial
                If tipo = CGasto Then
                    editar_gasto(id)
                ElseIf tipo = CFacturaEspecial Then
                    editar_factura_especial(id)
                Else
                    editar_compra(id)
                End If
            Case TiposDocumento.Cotizacion
                editar_cotizacion(id)
            Case TiposDocumento.CompraDolares
                editar_compra_dolares(id)
            Case TiposDocumento.OrdenCompra
                editar_orden_compra(id)
            Case TiposDocumento.BoletaSueldo
                editar_boleta_sueldo(id)
            Case TiposDocumento.HojaTrabajo
                editar_hoja(id)
            Case TiposDocumento.Ninguno
                ' These are exact, case- and accent-sensitive string matches against the tipo
                ' column. A row whose text differs even in an accent opens nothing.
                Select Case tipo
                    Case "Ajuste"
                        editar_ajuste(id)
                    Case "Recibo de Caja"
                        editar_recibo_caja(id)
                    Case "Hoja de Trabajo"
                        editar_hoja(id)
                    Case "Salida de Bodega"
                        editar_salida(id)
                    Case "Movimiento de Bodega"
                        editar_movimiento(id)
                    Case "Entrega Venta"
                        editar_entrega(id)
                    Case "Recibo de Consignación"
                        editar_recibo_consignacion(id)
                    Case "Devolución de Consignación"
                        editar_devolucion_consignacion(id)
                    Case "Conteo de Existencias"
                        editar_conteo(id)
                    Case "Venta en Dólares"
                        editar_venta(id)
                    Case "Anticipo de Sueldo"
                        editar_boleta_sueldo_anticipo(id)
                    Case "Préstamo a Empleado"
                        editar_prestamo(id)
                    Case "Recibo de Préstamo a Empleado"
                        editar_recibo_prestamo(id)
                    ' All three absence kinds share one editor. editar_ausencia reads the kind
                    ' from the loaded record, not from this text.
                    Case "Boleta de Vacaciones", "Boleta de Suspensión IGSS", "Boleta de Licencia IGSS"
                        editar_ausencia(id)
                End Select
        End Select
    End Sub

    ''' <summary>
    ''' Whether the user may delete a row of this kind: the task that its editor asks for.
    ''' </summary>
    Private Function permitido(ByVal tipo As Object, ByVal tipo_doc As Object) As Boolean
        Dim p As Permiso = Sesion.permitidos
        ' The case list matches editar's dispatch, so every kind that can be opened from the grid
        ' has its own permission rule here.
        Select Case nz_integer(tipo_doc)
            Case TiposDocumento.FacturaVenta, TiposDocumento.ReciboVenta, TiposDocumento.VentaDolares, TiposDocumento.FYDUCA, TiposDocumento.DTO2989
                Return p.tareaPermitida(Tarea.Tareas.Caja) OrElse p.tareaPermitida(Tarea.Tareas.CajaGeneral)
            Case TiposDocumento.NotaCreditoVenta
                Return p.tareaPermitida(Tarea.Tareas.NotasVentas)
            Case TiposDocumento.Cheque, TiposDocumento.Deposito, TiposDocumento.DebitoBanco, TiposDocumento.CreditoBanco
                Return p.tareaPermitida(Tarea.Tareas.TransaccionesBancos) OrElse p.tareaPermitida(Tarea.Tareas.CuentasBancos)
            Case TiposDocumento.Poliza
                Return p.tareaPermitida(Tarea.Tareas.PolizasContables)
            ' Issued IVA and ISR retentions both need RetencionesEmitidas here. editar_retencion
            ' instead decides from the loaded record's tipo_documento.
            Case TiposDocumento.RetencionIvaEmitida, TiposDocumento.RetencionIsrEmitida
                Return p.tareaPermitida(Tarea.Tareas.RetencionesEmitidas)
            Case TiposDocumento.RetencionIvaRecibida, TiposDocumento.RetencionIsrRecibida, TiposDocumento.RetencionISRNoResidentes
                Return p.tareaPermitida(Tarea.Tareas.RetencionesRecibidas)
            Case TiposDocumento.NotaCreditoCompra, TiposDocumento.NotaDebitoCompra
                Return p.tareaPermitida(Tarea.Tareas.NotasCompras)
            Case TiposDocumento.FacturaCompra, TiposDocumento.ReciboCompra, TiposDocumento.PolizaImportacion, TiposDocumento.FacturaEspecial
                ' The same tipo text split as in editar: CGasto needs Gastos, CFacturaEspecial
                ' needs FacturasEspeciales, and anything else needs Compras.
                If CStr(tipo) = CGasto Then Return p.tareaPermitida(Tarea.Tareas.Gastos)
                If CStr(tipo) = CFacturaEspecial Then Return p.tareaPermitida(Tarea.Tareas.FacturasEspeciales)
                Return p.tareaPermitida(Tarea.Tareas.Compras)
            Case TiposDocumento.Cotizacion
                Return p.tareaPermitida(Tarea.Tareas.Cotizaciones)
            Case TiposDocumento.CompraDolares
                Return p.tareaPermitida(Tarea.Tareas.ComprasDolares)
            Case TiposDocumento.OrdenCompra
                Return p.tareaPermitida(Tarea.Tareas.OrdenesCompra)
            Case TiposDocumento.BoletaSueldo
                Return p.tareaPermitida(Tarea.Tareas.BoletasSueldos)
            Case TiposDocumento.HojaTrabajo
                Return p.tareaPermitida(Tarea.Tareas.HojasTrabajo)
            Case TiposDocumento.Ninguno
                Select Case CStr(tipo)
                    Case "Ajuste"
                        Return p.tareaPermitida(Tarea.Tareas.Ajustes)
                    ' Deleting an Entrega Venta needs Caja or CajaGeneral, while editar_entrega
                    ' opens one without any task check.
                    Case "Recibo de Caja", "Entrega Venta", "Venta en Dólares"
                        Return p.tareaPermitida(Tarea.Tareas.Caja) OrElse p.tareaPermitida(Tarea.Tareas.CajaGeneral)
                    Case "Hoja de Trabajo"
                        Return p.tareaPermitida(Tarea.Tareas.HojasTrabajo)
                    Case "Salida de Bodega"
                        Return p.tareaPermitida(Tarea.Tareas.SalidasBodega)
                    Case "Movimiento de Bodega"
                        Return p.tareaPermitida(Tarea.Tareas.MovimientosBodega)
                    Case "Recibo de Consignación", "Devolución de Consignación"
                        Return p.tareaPermitida(Tarea.Tareas.RecibosConsignacion)
                    Case "Conteo de Existencias"
                        Return p.tareaPermitida(Tarea.Tareas.Conteo)
                    Case "Anticipo de Sueldo"
                        Return p.tareaPermitida(Tarea.Tareas.BoletasSueldos)
                    Case "Préstamo a Empleado"
                        Return p.tareaPermitida(Tarea.Tareas.PrestamosTerceros)
                    Case "Recibo de Préstamo a Empleado"
                        Return p.tareaPermitida(Tarea.Tareas.ReciboPrestamoTerceros)
                    Case "Boleta de Vacaciones"
                        Return p.tareaPermitida(Tarea.Tareas.BoletasVacaciones)
                    ' Both IGSS kinds need BoletasIGSS, and vacations have their own task,
                    ' although all three open in the same editor.
                    Case "Boleta de Suspensión IGSS", "Boleta de Licencia IGSS"
                        Return p.tareaPermitida(Tarea.Tareas.BoletasIGSS)
                End Select
        End Select
        ' Any tipo_doc or tipo text not listed falls through to False. Deletion needs True from
        ' here, so unlisted kinds can never be deleted from this screen.
        Return False
    End Function

    ''' <summary>
    ''' Applies the type filter and then the stamps checked in chklstFiltrarSellos: item 0 keeps the
    ''' documents without stamps, the others keep the documents that carry any of them.
    ''' </summary>
    Private Sub actualizar_lista()
        ' Unlike filtrar, this also guards against bsource itself being Nothing.
        If IsNothing(bsource) OrElse IsNothing(bsource.DataSource) Then Exit Sub
        Dim dv As DataView = bsource.DataSource
        Dim condicion As String = ""
        ' The type condition is built the same way as in filtrar, so both produce the same base
        ' filter.
        If Not CStr(Me.cbbDocumento.SelectedItem) = CTodos Then
            condicion = String.Format("tipo like '*{0}*'", Me.cbbDocumento.SelectedItem.ToString)
        End If
        ' The type condition is applied first, so with no stamp checked the view ends up exactly
        ' as filtrar would leave it.
        dv.RowFilter = condicion
        If chklstFiltrarSellos.CheckedIndices.Count = 0 Then
            actualizarTotales()
            Exit Sub
        End If

        Dim filtrar_sello As String
        ' Item 0 takes precedence: when it is checked, every other checked stamp is ignored and
        ' only documents without stamps remain.
        If chklstFiltrarSellos.GetItemChecked(0) Then
            ' idsLista supplies the ids of the listed rows. The string returned is used directly
            ' as part of the RowFilter expression.
            filtrar_sello = Sello.docsSinSellos(idsLista())
        Else
            Dim sellos As New List(Of Integer)
            For Each idx As Integer In chklstFiltrarSellos.CheckedIndices
                ' Every item after index 0 must be a DataRowView with an id column. Its id is the
                ' stamp id handed to docsConSellos.
                sellos.Add(nz_integer(CType(chklstFiltrarSellos.Items(idx), DataRowView)("id")))
            Next
            filtrar_sello = Sello.docsConSellos(idsLista(), sellos)
        End If
        ' The two conditions are joined with AND. For example, a type condition and a stamp
        ' fragment F become "tipo like '*Factura*' AND (F)".
        If condicion <> "" Then condicion &= " AND "
        If String.IsNullOrEmpty(filtrar_sello) Then
            ' An empty fragment becomes "(id is null)". This matches only rows without an id, so
            ' rows that have one are hidden rather than the stamp condition being dropped.
            condicion &= "(id is null)"
        Else
            ' The parentheses keep any OR inside the fragment from binding against the type
            ' condition.
            condicion &= String.Format("({0})", filtrar_sello)
        End If
        dv.RowFilter = condicion
        ' The totals are recounted after the final RowFilter, so the label shows only the rows
        ' that pass both the type and the stamp filters.
        actualizarTotales()
    End Sub

#Region "Editar Libro Hijo"
    ''' <summary>
    ''' Every editor below follows the same rule. Check the task permission, then reuse the window
    ''' registered for this id if se_puede_abrir accepts it. Otherwise create a new one and register
    ''' it, so one id does not end up in two open editors.
    ''' </summary>
    Private Sub editar_ajuste(ByVal id As Integer)
        ' Same task as permitido requires for deleting an Ajuste row.
        If Not Sesion.permitidos.tareaPermitida(Tarea.Tareas.Ajustes) Then
            MessageBox.Show("No tiene permitido el acceso a editar ajustes de inventario.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If

        Dim editar As EditarAjuste = hijos_ajustes.referencia(id)
        If not se_puede_abrir(editar) Then
            ' Only the id is passed to the new editor, and it is registered in hijos_ajustes under
            ' that id.
            editar = New EditarAjuste(id)
            hijos_ajustes.registrar(editar)
        End If
        editar.Show()
        editar.Focus()
    End Sub

    Private Sub editar_compra(ByVal id As Integer)
        ' Reached from editar for purchase rows whose tipo text is neither CGasto nor
        ' CFacturaEspecial.
        If Not Sesion.permitidos.tareaPermitida(Tarea.Tareas.Compras) Then
            MessageBox.Show("No tiene permitido el acceso a editar compras.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If

        Dim editar As EditarCompra = hijos_compras.referencia(id)
        If not se_puede_abrir(editar) Then
            editar = New EditarCompra(id)
            hijos_compras.registrar(editar)
        End If
        editar.Show()
        editar.Focus()
    End Sub

    Private Sub editar_gasto(ByVal id As Integer)
        If Not Sesion.permitidos.tareaPermitida(Tarea.Tareas.Gastos) Then
            MessageBox.Show("No tiene permitido el acceso a editar gastos.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If

        ' Gasto windows have their own registry, separate from hijos_compras, so reuse is looked
        ' up only among gasto editors.
        Dim editar As EditarGasto = hijos_gastos.referencia(id)
        If not se_puede_abrir(editar) Then
            editar = New EditarGasto(id)
            hijos_gastos.registrar(editar)
        End If
        editar.Show()
        editar.Focus()
    End Sub

    Private Sub editar_factura_especial(ByVal id As Integer)
        If Not Sesion.permitidos.tareaPermitida(Tarea.Tareas.FacturasEspeciales) Then
            MessageBox.Show("No tiene permitido el acceso a editar facturas especiales.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If

        ' Facturas especiales are registered in hijos_fespeciales, apart from compras and gastos.
        Dim editar As EditarFacturaEspecial = hijos_fespeciales.referencia(id)
        If not se_puede_abrir(editar) Then
            editar = New EditarFacturaEspecial(id)
            hijos_fespeciales.registrar(editar)
        End If
        editar.Show()
        editar.Focus()
    End Sub

    Private Sub editar_entrega(ByVal id As Integer)
        ' No task is checked before opening, and Nothing is passed as the editor's second
        ' constructor argument.
        Dim editar As EditarEntrega = hijos_entregas_ventas.referencia(id)
        If not se_puede_abrir(editar) Then
            editar = New EditarEntrega(id, Nothing)
            hijos_entregas_ventas.registrar(editar)
        End If
        editar.Show()
        editar.Focus()
    End Sub

    Private Sub editar_nota_venta(ByVal id As Integer)
        If Not Sesion.permitidos.tareaPermitida(Tarea.Tareas.NotasVentas) Then
            MessageBox.Show("No tiene permitido el acceso a editar notas de crédito.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If

        ' Credit notes on sales use their own task, NotasVentas, rather than Caja.
        Dim editar As EditarNotaVenta = hijos_notas_ventas.referencia(id)
        If not se_puede_abrir(editar) Then
            editar = New EditarNotaVenta(id)
            hijos_notas_ventas.registrar(editar)
        End If
        editar.Show()
        editar.Focus()
    End Sub

    Private Sub editar_recibo_caja(ByVal id As Integer)
        ' Either Caja or CajaGeneral is enough, the same pair that ventas use. The failing branch
        ' shows the message.
        If Sesion.permitidos.tareaPermitida(Tarea.Tareas.Caja) _
        OrElse Sesion.permitidos.tareaPermitida(Tarea.Tareas.CajaGeneral) Then
            Dim editar As EditarReciboCaja = hijos_recibo_caja.referencia(id)
            If not se_puede_abrir(editar) Then
                editar = New EditarReciboCaja(id)
                hijos_recibo_caja.registrar(editar)
            End If
            editar.Show()
            editar.Focus()
        Else
            MessageBox.Show("No tiene permitido el acceso a editar recibos de caja.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If
    End Sub

    ''' <summary>
    ''' hijos_ventas can hold either an EditarVenta or an EditarVentaOperacion for an id. A
    ''' registered EditarVenta that cannot be reopened is replaced by an EditarVentaOperacion.
    ''' </summary>
    Private Sub editar_venta(ByVal id As Integer)
        If Sesion.permitidos.tareaPermitida(Tarea.Tareas.Caja) _
        OrElse Sesion.permitidos.tareaPermitida(Tarea.Tareas.CajaGeneral) Then
            ' The TypeOf test picks the branch from what hijos_ventas holds for this id. When
            ' nothing is registered, the test is False and the EditarVentaOperacion branch below
            ' runs.
            If TypeOf(hijos_ventas.referencia(id)) Is EditarVenta Then
                Dim editar As EditarVenta = hijos_ventas.referencia(id)
                If not se_puede_abrir(editar) Then
                    ' A registered EditarVenta that se_puede_abrir refuses is replaced in the
                    ' registry by a new EditarVentaOperacion for the same id.
                    Dim evo As EditarVentaOperacion = _
                        New EditarVentaOperacion(id, False)
                    hijos_ventas.registrar(evo)
                    evo.Show()
                    evo.Focus()
                Else
                    editar.Show()
                    editar.Focus()
                End If
            Else
                ' With nothing registered, editar starts as Nothing, and se_puede_abrir's answer
                ' decides that a new window is created.
                Dim editar As EditarVentaOperacion = hijos_ventas.referencia(id)
                If not se_puede_abrir(editar) Then
                    editar = New EditarVentaOperacion(id, False)
                    hijos_ventas.registrar(editar)
                End If
                editar.Show()
                editar.Focus()
            End If
        Else
            MessageBox.Show("No tiene permitido el acceso a editar ventas.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If
    End Sub

    Private Sub editar_transaccion(ByVal id As Integer)
        ' Also reached from mostrar_transacciones, once per associated transaction, so each
        ' refused transaction shows this message again.
        If Sesion.permitidos.tareaPermitida(Tarea.Tareas.TransaccionesBancos) _
        OrElse Sesion.permitidos.tareaPermitida(Tarea.Tareas.CuentasBancos) Then
            Dim editar As EditarTransaccion = hijos_transacciones.referencia(id)
            If not se_puede_abrir(editar) Then
                editar = New EditarTransaccion(id)
                hijos_transacciones.registrar(editar)
            End If
            editar.Show()
            editar.Focus()
        Else
            MessageBox.Show("No tiene permitido el acceso a editar transacciones bancarias.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If
    End Sub

    Private Sub editar_hoja(ByVal id As Integer)
        If Not Sesion.permitidos.tareaPermitida(Tarea.Tareas.HojasTrabajo) Then
            MessageBox.Show("No tiene permitido el acceso a editar hojas de trabajo.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If

        ' Reached both for tipo_doc HojaTrabajo and for Ninguno rows whose tipo text is "Hoja de
        ' Trabajo", and both share hijos_hojas.
        Dim editar As EditarHojaTrabajo = hijos_hojas.referencia(id)
        If not se_puede_abrir(editar) Then
            editar = New EditarHojaTrabajo(id)
            hijos_hojas.registrar(editar)
        End If
        editar.Show()
        editar.Focus()
    End Sub

    Private Sub editar_salida(ByVal id As Integer)
        If Not Sesion.permitidos.tareaPermitida(Tarea.Tareas.SalidasBodega) Then
            MessageBox.Show("No tiene permitido el acceso a editar salidas de bodega.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If

        ' Salidas de bodega use their own SalidasBodega task and registry.
        Dim editar As EditarSalidaBodega = hijos_salidas.referencia(id)
        If not se_puede_abrir(editar) Then
            editar = New EditarSalidaBodega(id)
            hijos_salidas.registrar(editar)
        End If
        editar.Show()
        editar.Focus()
    End Sub

    Private Sub editar_poliza(ByVal id As Integer)
        If Not Sesion.permitidos.tareaPermitida(Tarea.Tareas.PolizasContables) Then
            MessageBox.Show("No tiene permitido el acceso a editar pólizas contables.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If

        ' Same task, PolizasContables, that permitido requires for deleting a Poliza row.
        Dim editar As EditarPoliza = hijos_polizas.referencia(id)
        If not se_puede_abrir(editar) Then
            editar = New EditarPoliza(id)
            hijos_polizas.registrar(editar)
        End If
        editar.Show()
        editar.Focus()
    End Sub

    Private Sub editar_movimiento(ByVal id As Integer)
        If Not Sesion.permitidos.tareaPermitida(Tarea.Tareas.MovimientosBodega) Then
            MessageBox.Show("No tiene permitido el acceso a editar movimientos de bodega.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If

        ' Movimientos de bodega keep a registry separate from salidas.
        Dim editar As EditarMovimientoBodega = hijos_movimientos.referencia(id)
        If not se_puede_abrir(editar) Then
            editar = New EditarMovimientoBodega(id)
            hijos_movimientos.registrar(editar)
        End If
        editar.Show()
        editar.Focus()
    End Sub

    ''' <summary>
    ''' The retention is loaded before the permission check because the required task depends on
    ''' whether it was issued or received.
    ''' </summary>
    Private Sub editar_retencion(ByVal id As Integer)
        ' The record is loaded on every call, even when a registered window is reused afterwards.
        Dim ret As New Retencion(id)
        Dim permitido As Boolean = False

        ' Only RetencionIvaEmitida needs RetencionesEmitidas here. Any other tipo_documento,
        ' including RetencionIvaRecibida, needs RetencionesRecibidas.
        If ret.tipo_documento = TiposDocumento.RetencionIvaEmitida Then
            permitido = Sesion.permitidos.tareaPermitida(Tarea.Tareas.RetencionesEmitidas)
        Else
            permitido = Sesion.permitidos.tareaPermitida(Tarea.Tareas.RetencionesRecibidas)
        End If

        If Not permitido Then
            MessageBox.Show("No tiene permitido el acceso a editar retenciones.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If

        Dim editar As EditarRetencion = hijos_retenciones.referencia(id)
        If not se_puede_abrir(editar) Then
            ' Unlike the other retention editors, this constructor takes a second argument, passed
            ' as False.
            editar = New EditarRetencion(id, False)
            hijos_retenciones.registrar(editar)
        End If
        editar.Show()
        editar.Focus()
    End Sub

    ''' <summary>
    ''' ISR retentions use the RetencionesRecibidas permission.
    ''' </summary>
    Private Sub editar_retencion_isr(ByVal id As Integer)
        If Not Sesion.permitidos.tareaPermitida(Tarea.Tareas.RetencionesRecibidas) Then
            MessageBox.Show("No tiene permitido el acceso a editar retenciones.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If

        Dim editar As EditarRetencionIsr = hijos_retenciones_isr.referencia(id)
        If not se_puede_abrir(editar) Then
            editar = New EditarRetencionIsr(id)
            hijos_retenciones_isr.registrar(editar)
        End If
        editar.Show()
        editar.Focus()
    End Sub

    ''' <summary>
    ''' Issued ISR retentions use the RetencionesEmitidas permission instead.
    ''' </summary>
    Private Sub editar_retencion_isre(ByVal id As Integer)
        If Not Sesion.permitidos.tareaPermitida(Tarea.Tareas.RetencionesEmitidas) Then
            MessageBox.Show("No tiene permitido el acceso a editar retenciones emitidas.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If

        ' Issued ISR retentions have their own registry, separate from received ISR retentions.
        Dim editar As EditarRetencionIsrEmitida = hijos_retenciones_isre.referencia(id)
        If not se_puede_abrir(editar) Then
            editar = New EditarRetencionIsrEmitida(id)
            hijos_retenciones_isre.registrar(editar)
        End If
        editar.Show()
        editar.Focus()
    End Sub

    Private Sub editar_retencion_isr_no_residentes(ByVal id As Integer)
        ' Non-resident ISR retentions need RetencionesRecibidas, matching permitido.
        If Not Sesion.permitidos.tareaPermitida(Tarea.Tareas.RetencionesRecibidas) Then
            MessageBox.Show("No tiene permitido el acceso a editar retenciones.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If

        Dim editar As EditarRetencionIsrNoResidentes = hijos_retenciones_isr_no_residentes.referencia(id)
        If not se_puede_abrir(editar) Then
            editar = New EditarRetencionIsrNoResidentes(id)
            hijos_retenciones_isr_no_residentes.registrar(editar)
        End If
        editar.Show()
        editar.Focus()
    End Sub

    Private Sub editar_nota_compra(ByVal id As Integer)
        ' Both credit and debit notes on purchases open in this one editor.
        If Not Sesion.permitidos.tareaPermitida(Tarea.Tareas.NotasCompras) Then
            MessageBox.Show("No tiene permitido el acceso a editar notas de proveedores.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If

        Dim editar As EditarNotaCompra = hijos_notas_compras.referencia(id)
        If not se_puede_abrir(editar) Then
            editar = New EditarNotaCompra(id)
            hijos_notas_compras.registrar(editar)
        End If
        editar.Show()
        editar.Focus()
    End Sub

    Private Sub editar_cotizacion(ByVal id As Integer)
        ' The check is written as a positive condition, and the refusal sits in the Else branch.
        If Sesion.permitidos.tareaPermitida(Tarea.Tareas.Cotizaciones) Then
            Dim editar As EditarCotizacion = hijos_cotizaciones.referencia(id)
            If not se_puede_abrir(editar) Then
                editar = New EditarCotizacion(id)
                hijos_cotizaciones.registrar(editar)
            End If
            editar.Show()
            editar.Focus()
        Else
            MessageBox.Show("No tiene permitido el acceso a editar cotizaciones.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If

    End Sub

    Private Sub editar_compra_dolares(ByVal id As Integer)
        If Not Sesion.permitidos.tareaPermitida(Tarea.Tareas.ComprasDolares) Then
            MessageBox.Show("No tiene permitido el acceso a editar compras en dólares.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If

        ' Compras en dólares use their own task and registry, separate from compras.
        Dim editar As EditarCompraDolares = hijos_compras_dolares.referencia(id)
        If not se_puede_abrir(editar) Then
            editar = New EditarCompraDolares(id)
            hijos_compras_dolares.registrar(editar)
        End If
        editar.Show()
        editar.Focus()
    End Sub

    Private Sub editar_recibo_consignacion(ByVal id As Integer)
        If Not Sesion.permitidos.tareaPermitida(Tarea.Tareas.RecibosConsignacion) Then
            MessageBox.Show("No tiene permitido el acceso a editar recibos de consignación.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If

        ' Recibos and devoluciones de consignación share the RecibosConsignacion task but keep
        ' separate registries.
        Dim editar As EditarReciboConsignacion = hijos_recibos_consignacion.referencia(id)
        If not se_puede_abrir(editar) Then
            editar = New EditarReciboConsignacion(id)
            hijos_recibos_consignacion.registrar(editar)
        End If
        editar.Show()
        editar.Focus()
    End Sub

    Private Sub editar_devolucion_consignacion(ByVal id As Integer)
        If Not Sesion.permitidos.tareaPermitida(Tarea.Tareas.RecibosConsignacion) Then
            MessageBox.Show("No tiene permitido el acceso a editar devoluciones de consignación.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If

        Dim editar As EditarDevolucionConsignacion = hijos_devoluciones_consignacion.referencia(id)
        If not se_puede_abrir(editar) Then
            editar = New EditarDevolucionConsignacion(id)
            hijos_devoluciones_consignacion.registrar(editar)
        End If
        editar.Show()
        editar.Focus()
    End Sub

    Private Sub editar_conteo(ByVal id As Integer)
        If Not Sesion.permitidos.tareaPermitida(Tarea.Tareas.Conteo) Then
            MessageBox.Show("No tiene permitido el acceso a editar conteos de existencias.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If

        ' Conteos de existencias need the Conteo task, the same one permitido requires for
        ' deleting them.
        Dim editar As EditarConteo = hijos_conteos.referencia(id)
        If not se_puede_abrir(editar) Then
            editar = New EditarConteo(id)
            hijos_conteos.registrar(editar)
        End If
        editar.Show()
        editar.Focus()
    End Sub

    Private Sub editar_orden_compra(ByVal id As Integer)
        If Not Sesion.permitidos.tareaPermitida(Tarea.Tareas.OrdenesCompra) Then
            MessageBox.Show("No tiene permitido el acceso a editar órdenes de compra.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If

        ' Órdenes de compra have their own task, OrdenesCompra, separate from Compras.
        Dim editar As EditarOrdenCompra = hijos_ordenes_compra.referencia(id)
        If not se_puede_abrir(editar) Then
            editar = New EditarOrdenCompra(id)
            hijos_ordenes_compra.registrar(editar)
        End If
        editar.Show()
        editar.Focus()
    End Sub

    Private Sub editar_boleta_sueldo(ByVal id As Integer)
        If Not Sesion.permitidos.tareaPermitida(Tarea.Tareas.BoletasSueldos) Then
            MessageBox.Show("No tiene permitido el acceso a editar boletas de sueldo.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If

        ' Boletas de sueldo need BoletasSueldos, the same task lista uses for its payroll flag.
        Dim editar As EditarBoletaSueldo = hijos_boletas_sueldo.referencia(id)
        If not se_puede_abrir(editar) Then
            editar = New EditarBoletaSueldo(id)
            hijos_boletas_sueldo.registrar(editar)
        End If
        editar.Show()
        editar.Focus()
    End Sub

    Private Sub editar_boleta_sueldo_anticipo(ByVal id As Integer)
        If Not Sesion.permitidos.tareaPermitida(Tarea.Tareas.BoletasSueldos) Then
            MessageBox.Show("No tiene permitido el acceso a editar anticipos de sueldo.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If

        ' Anticipos share the BoletasSueldos task with boletas de sueldo but are registered
        ' separately, in hijos_boletas_sueldo_anticipo.
        Dim editar As EditarBoletaSueldoAnticipo = hijos_boletas_sueldo_anticipo.referencia(id)
        If not se_puede_abrir(editar) Then
            editar = New EditarBoletaSueldoAnticipo(id)
            hijos_boletas_sueldo_anticipo.registrar(editar)
        End If
        editar.Show()
        editar.Focus()
    End Sub

    Private Sub editar_prestamo(ByVal id As Integer)
        If Not Sesion.permitidos.tareaPermitida(Tarea.Tareas.PrestamosTerceros) Then
            MessageBox.Show("No tiene permitido el acceso a editar préstamos a empleados.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If

        ' Préstamos a empleados need PrestamosTerceros.
        Dim editar As EditarPrestamoEmpleado = hijos_prestamos.referencia(id)
        If not se_puede_abrir(editar) Then
            editar = New EditarPrestamoEmpleado(id)
            hijos_prestamos.registrar(editar)
        End If
        editar.Show()
        editar.Focus()
    End Sub

    Private Sub editar_recibo_prestamo(ByVal id As Integer)
        If Not Sesion.permitidos.tareaPermitida(Tarea.Tareas.ReciboPrestamoTerceros) Then
            MessageBox.Show("No tiene permitido el acceso a editar recibos de préstamos a empleados.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If

        ' Recibos de préstamo have their own task, ReciboPrestamoTerceros, apart from
        ' PrestamosTerceros.
        Dim editar As EditarReciboPrestamoEmpleado = hijos_recibos_prestamos.referencia(id)
        If not se_puede_abrir(editar) Then
            editar = New EditarReciboPrestamoEmpleado(id)
            hijos_recibos_prestamos.registrar(editar)
        End If
        editar.Show()
        editar.Focus()
    End Sub

    Private Sub editar_ausencia(ByVal id As Integer)
        ' The editor needs the absence type, so the record is loaded first.
        Dim reg As New BoletaAusencia(id)
        ' No task is checked before opening here. Deleting an absence still goes through
        ' permitido's per-kind tasks.
        Dim editar As EditarBoletaAusencia = hijos_ausencias.referencia(id)
        If not se_puede_abrir(editar) Then
            ' reg.tipo, read from the record loaded above, tells the new editor which absence kind
            ' it is showing. The record is loaded even when an existing window is reused.
            editar = New EditarBoletaAusencia(reg.tipo, id)
            hijos_ausencias.registrar(editar)
        End If
        editar.Show()
        editar.Focus()
    End Sub
#End Region
End Class
End Namespace
