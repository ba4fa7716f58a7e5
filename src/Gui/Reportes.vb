' Hosts a searchable list of reports. When the user picks one, ver_reporte loads its definition,
' shows only the filter dialogs that definition asks for, binds the resulting data as the "Datos"
' source and prepares it. Each dialog passes its choice back through a Seleccion or respuesta
' event into a field, and GetReportParameter reads those same fields while the report is prepared.
' The render handler then opens a preview whose Export action is redirected to exportar_excel.
' Hyperlinks clicked inside a report are routed by report id to handlers that parse the link text
' and open the matching editor, reusing a window already registered in that type's Hijos registry.
Imports PerpetuumSoft.Reporting.Components

Namespace Gui
''' <summary>
''' The fields below are the shared state between the dialog event handlers, ver_reporte and
''' GetReportParameter. They are never reset between reports, so a report that skips a dialog still
''' sees the values left by an earlier one.
''' </summary>
Public Class Reportes
    ''' <summary>
    ''' Replaced as a whole by categorias_seleccionadas. Element 0 also feeds escenarioSeleccionado
    ''' and, for report 227, the print format.
    ''' </summary>
    Private seleccion_categorias As New List(Of String)
    ''' <summary>
    ''' Either date dialog sets both values, and the single-date dialog makes them equal. Until one
    ''' of them runs, both hold the Date default (Date.MinValue).
    ''' </summary>
    Private fecha_inicial, fecha_final As Date
    ''' <summary>
    ''' Keyed by report id, this holds the last definition that prepared successfully. ver_reporte
    ''' falls back to it when Formato.prepararReporte throws on a later open of the same id.
    ''' </summary>
    Private reportes_cargados As New Dictionary(Of Int32, IReportSource)
    ''' <summary>
    ''' Filled by ids_seleccionados. The first element also becomes the integer parameter id_lista.
    ''' </summary>
    Private seleccion_ids As New List(Of Integer)
    ''' <summary>
    ''' Display text for the report parameter bodega: one name, or a comma-separated list for report
    ''' 107.
    ''' </summary>
    Private bodega_seleccionada As String
    Private lista_precios_seleccionada As String
    ''' <summary>
    ''' Sent as the folio parameter. It stays 1 until the folio dialog answers.
    ''' </summary>
    Private folio_seleccionado As Int32 = 1
    ''' <summary>
    ''' Sent as the nivel parameter. It defaults to 4, which is also the upper bound of the level
    ''' dialog.
    ''' </summary>
    Private nivel_seleccionado As Int32 = 4
    ''' <summary>
    ''' These dialogs are declared WithEvents so the Handles clauses below catch their events.
    ''' Assigning a new instance to a field moves the handler to that instance.
    ''' </summary>
    Private WithEvents f_cat As SeleccionarCategorias
    Private WithEvents f_al As SeleccionarFecha
    Private WithEvents f_rango As SeleccionarRango
    Private WithEvents f_ids As SeleccionarIds
    Private WithEvents f_folios As DORSANIA.General.Controles.InputBoxNumero
    Private WithEvents f_niveles As DORSANIA.General.Controles.InputBoxNumero
    Private WithEvents f_certificacion As SeleccionarTextoCertificacionContador
    ''' <summary>
    ''' Set only for report 216 from the first selected id. Its month name is what reaches the Mes
    ''' parameter.
    ''' </summary>
    Private mesSeleccionado As Int32
    Private nombreMesSeleccionado As String
    ''' <summary>
    ''' Derived from the first category chosen, with a placeholder mapped to empty (see
    ''' categorias_seleccionadas).
    ''' </summary>
    Private escenarioSeleccionado As String
    Private texto_certificacion As String
    ''' <summary>
    ''' There is one registry per editor type, keyed by document id. A second link to the same
    ''' document can then bring the open window forward instead of opening another.
    ''' </summary>
    Private WithEvents hijos_transacciones As Hijos
    Private WithEvents hijos_compras As Hijos
    Private WithEvents hijos_ventas As Hijos
    Private WithEvents hijos_recibos As Hijos
    Private WithEvents hijos_gastos As Hijos
    Private WithEvents hijos_contactos As Hijos
    Private WithEvents hijos_polizas As Hijos
    Private WithEvents hijos_retenciones As Hijos
    Private WithEvents hijos_retenciones_isr As Hijos
    Private WithEvents hijos_retenciones_isr_emitidas As Hijos
    Private WithEvents hijos_entregas As Hijos
    Private WithEvents hijos_ordenes_compra As Hijos
    Private WithEvents hijos_notas_ventas As Hijos
    Private WithEvents hijos_notas_compras As Hijos
    Private WithEvents hijos_prestamos As Hijos
    Private WithEvents hijos_recibos_prestamos As Hijos
    Private WithEvents hijos_boletas_sueldos As Hijos
    Private WithEvents hijos_anticipos As Hijos
    Private WithEvents hijos_salidas As Hijos
    Private WithEvents hijos_hojas As Hijos
    Private WithEvents hijos_cotizaciones As Hijos
    ''' <summary>
    ''' Rebuilt on each run of report 227 with a single category. Being WithEvents, only the latest
    ''' instance stays bound to this field.
    ''' </summary>
    Private WithEvents reporteNominaUsuario As InlineReportSlot

    Private Sub Reportes_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        actualizar_titulo()
        ' Binds the list before the registries exist. That is harmless because no report can be
        ' opened until the form is shown.
        cargar_info_reportes()
        hijos_transacciones = New Hijos(Me)
        hijos_compras = New Hijos(Me)
        ' The sales registry is taken from Sesion instead of being created here. Sales editors
        ' opened from this form and from elsewhere are therefore looked up in the same registry.
        hijos_ventas = Sesion.hijosVentas
        hijos_recibos = New Hijos(Me)
        hijos_gastos = New Hijos(Me)
        hijos_contactos = New Hijos(Me)
        hijos_retenciones = New Hijos(Me)
        hijos_retenciones_isr = New Hijos(Me)
        hijos_retenciones_isr_emitidas = New Hijos(Me)
        hijos_ordenes_compra = New Hijos(Me)
        hijos_notas_ventas = New Hijos(Me)
        hijos_notas_compras = New Hijos(Me)
        hijos_prestamos = New Hijos(Me)
        hijos_recibos_prestamos = New Hijos(Me)
        hijos_boletas_sueldos = New Hijos(Me)
        hijos_anticipos = New Hijos(Me)
        hijos_polizas = New Hijos(Me)
        hijos_salidas = New Hijos(Me)
        hijos_hojas = New Hijos(Me)
        hijos_cotizaciones = New Hijos(Me)
        Me.Icon = My.Resources.reportes
        Me.Size = New Size(625, 480)
        Lista.Size = New Size(320, 324)
        ' The search box and its label copy the list's colour so the three controls read as one
        ' unit.
        Lista.ForeColor = Color.FromArgb(6, 121, 152)
        txtBuscar.ForeColor = Lista.ForeColor
        lblBuscar.ForeColor = Lista.ForeColor
    End Sub

    ''' <summary>
    ''' RenderCompleted handler. The sender is the source that just finished, and it is cast to
    ''' InlineReportSlot before being wrapped in a preview window owned by this form.
    ''' </summary>
    Private Sub render(ByVal sender As Object, ByVal e As EventArgs)
        Dim reporte As New PreviewReport(DirectCast(sender, InlineReportSlot))
        ' Replacing Export means the viewer exports the current "Datos" data source through Sesion
        ' rather than its own rendered output.
        AddHandler reporte.ReportViewer.Actions("Export").Executing, AddressOf exportar_excel
        reporte.Show(Me)
    End Sub

    ''' <summary>
    ''' Shows the dialogs in a fixed order. Cancelling any one of them leaves before anything is
    ''' bound or prepared. The choices reach the fields through each dialog's event handler, and
    ''' that is why later steps read fields instead of dialog properties.
    ''' </summary>
    Private Sub ver_reporte(ByVal id As Object)
        Dim r As New Reporte.i(id)
        Dim titulo As String = "Reporte de " & r.nombre
        If r.filtro_categorias Then
            ' Report 227 takes its categories from BoletaSueldo.categorias. When that table has no
            ' rows the dialog is skipped entirely and the previous seleccion_categorias stays in
            ' effect.
            If r.id <> 227 Then
                f_cat = New SeleccionarCategorias(titulo, True, Nothing)
                If DialogResult.OK <> f_cat.ShowDialog() Then Exit Sub
            ElseIf BoletaSueldo.categorias.Rows.Count > 0 Then
                f_cat = New SeleccionarCategorias(titulo, True, BoletaSueldo.categorias)
                If DialogResult.OK <> f_cat.ShowDialog() Then Exit Sub
            End If
        End If
        If r.filtro_ids Then
            ' The definition supplies the data, key and display columns, whether several ids may
            ' be chosen, and whether an "all" option appears. The report id travels with the
            ' dialog so ids_seleccionados can resolve names.
            f_ids = New SeleccionarIds(r.id, titulo, r.datos_ids, r.value_member_ids, r.display_member_ids, "Incluir lo siguiente en el reporte", r.multiselect_ids, r.opcion_todos_ids)
            If DialogResult.OK <> f_ids.ShowDialog() Then Exit Sub
        End If
        ' Accounting reports add a scenario picker that reuses f_cat. Its choice therefore
        ' overwrites both seleccion_categorias and escenarioSeleccionado. "And" evaluates both
        ' sides, so listaEscenariosFiltro is read for every report.
        If r.categoria = Reporte.tipo_contables And ReportesContables.listaEscenariosFiltro.Count > 0 Then
            f_cat = New SeleccionarCategorias("Seleccione el escenario contable", False, ReportesContables.listaEscenariosReportes)
            If DialogResult.OK <> f_cat.ShowDialog() Then Exit Sub
        End If
        ' A single cut-off date sets both fecha_inicial and fecha_final. If a definition also asks
        ' for a range, the range dialog that follows overwrites both.
        If r.a_la_fecha Then
            f_al = New SeleccionarFecha(titulo)
            If DialogResult.OK <> f_al.ShowDialog Then Exit Sub
        End If
        If r.rango_fechas Then
            f_rango = New SeleccionarRango(titulo, True)
            If DialogResult.OK <> f_rango.ShowDialog Then Exit Sub
        End If
        If r.texto_certificacion_contador Then
            f_certificacion = New SeleccionarTextoCertificacionContador(titulo)
            If DialogResult.OK <> f_certificacion.ShowDialog Then Exit Sub
        End If
        If r.pedir_folio Then
            f_folios = New DORSANIA.General.Controles.InputBoxNumero("Ingrese el folio inicial", Application.ProductName)
            If DialogResult.OK <> f_folios.ShowDialog Then Exit Sub
        End If
        ' Reports 131 and 139 ask for an account level limited to 1 through 4 and preset to 4. The
        ' answer reaches the nivel parameter through seleccion_nivel.
        If r.id = 131 Or r.id = 139 Then
            f_niveles = New DORSANIA.General.Controles.InputBoxNumero("Ingrese el nivel de cuentas para el reporte (1 a 4)", Application.ProductName)
            f_niveles.txtInput.Maximo = 4
            f_niveles.txtInput.Minimo = 1
            f_niveles.txtInput.Numero = 4
            If DialogResult.OK <> f_niveles.ShowDialog Then Exit Sub
        End If
        Dim fuente As IReportSource
        ' With zero categories or several, report 227 skips this branch and goes through the
        ' generic preparation below.
        If r.id = 227 And seleccion_categorias.Count = 1 Then
            'comentario al parecer el reporte InlineReportSlot se bloquea si se abre varias veces y se añade al reportManager hasta cerrar el tab, arequerido para poder imprimir datasources
            reporteNominaUsuario = New InlineReportSlot
            reporteNominaUsuario.DocumentStream = ConfiguracionNomina.formatoImpresion(seleccion_categorias(0))
            If ReportManager1.Reports.Contains(reporteNominaUsuario) Then ReportManager1.Reports.Remove(reporteNominaUsuario)
            AddHandler reporteNominaUsuario.RenderCompleted, AddressOf render
            AddHandler reporteNominaUsuario.GetReportParameter, AddressOf GetReportParameter
            ReportManager1.Reports.Add(reporteNominaUsuario)
            fuente = reporteNominaUsuario
        Else
            ' A new Reporte.i is built on every call, so each opened report carries its own
            ' subscriptions to the shared handlers.
            AddHandler r.RenderCompleted, AddressOf render
            AddHandler r.GetReportParameter, AddressOf GetReportParameter
            AddHandler r.HyperlinkClick, AddressOf Reportes_HyperlinkClick
            r.ReportName = r.nombre
            ' When administrative statements are hidden, the word is removed in both
            ' capitalizations together with its leading space. For example, "Balance
            ' Administrativo" becomes "Balance".
            If Sesion.parametros.mostrar_administrativo_estados_financieros = False Then r.ReportName = r.nombre.Replace(" Administrativo", "").Replace(" administrativo", "")
            ' If preparation throws and an earlier open of the same id succeeded, the cached
            ' definition is used without a message. Only when nothing is cached is the error
            ' shown, and fuente then stays Nothing so no data is bound.
            Try
                Formato.prepararReporte(ReportManager1, r, CStr(id))
                fuente = r
                ' The cache is updated only after prepararReporte returns without an exception.
                reportes_cargados(CInt(id)) = r
            Catch ex As Exception
                If Not reportes_cargados.TryGetValue(CInt(id), fuente) Then MessageBox.Show(ex.Message)
            End Try
        End If
        If Not IsNothing(fuente) Then
            'fix para pasar parametros de reportes tipo excel
            If r.id = 135 Then ReportManager1.DataSources("Datos2") = LibroIva.DetalleProveedores(fecha_inicial, fecha_final)
            ' datos returns either a table or Nothing. Nothing means the definition supplies a
            ' DataSet instead. Either way an empty result stops here with a message, before
            ' Prepare runs.
            Dim tabla = r.datos(seleccion_categorias, fecha_inicial, fecha_final, seleccion_ids)
            If Not IsNothing(tabla) Then
                If tabla.Rows.Count = 0 Then
                    MessageBox.Show("No se encontraron datos.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                Else
                    ReportManager1.DataSources("Datos") = tabla
                End If
            Else
                Dim dataset = r.dataset(seleccion_categorias, fecha_inicial, fecha_final, seleccion_ids)
                ' Only the first table of the DataSet is counted when deciding whether there is
                ' data.
                If dataset.Tables(0).Rows.Count = 0 Then
                    MessageBox.Show("No se encontraron datos.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                Else
                    ReportManager1.DataSources("Datos") = dataset
                End If
            End If
            ' Prepare drives GetReportParameter while the report is built. The preview window is
            ' opened by render once the source raises RenderCompleted.
            Cursor = Cursors.WaitCursor
            Try
                fuente.Prepare()
            Catch ex As Exception
                MessageBox.Show(ex.Message)
                Cursor = Cursors.Default
            Finally
                Cursor = Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Wrapping the table in a DataView lets txtBuscar_TextChanged filter the list through
    ''' RowFilter without reloading it. Column 0 of each row is what gets passed to ver_reporte as
    ''' the report id.
    ''' </summary>
    Private Sub cargar_info_reportes()
        Lista.DataSource = New DataView(Reporte.lista(True))
        Lista.ValueMember = "id"
        Lista.DisplayMember = "nombre"
    End Sub

    ''' <summary>
    ''' Builds the same preview as render, with Export redirected, but receives the source directly
    ''' instead of through an event sender.
    ''' </summary>
    Private Sub render_completed(ByVal fuente As IReportSource)
        Dim preview As New PreviewReport(fuente)
        AddHandler preview.ReportViewer.Actions("Export").Executing, AddressOf exportar_excel
        preview.Show(Me)
    End Sub

    Private Sub actualizar_titulo()
        ' The company name is added to the caption only when Empresa.unica reports that more than
        ' one company may be in use.
        If Empresa.unica() Then Me.Text = "Reportes" Else Me.Text = "Reportes - " + Sesion.empresa.nombre
    End Sub

    ''' <summary>
    ''' Lets the search box drive the list. Escape clears the filter, Enter opens the selected
    ''' report, and Up/Down move the selection without leaving the box. SuppressKeyPress stops these
    ''' keys from also acting on the text box.
    ''' </summary>
    Private Sub txtBuscar_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtBuscar.KeyDown
        Select Case e.KeyCode
            Case Keys.Escape
                e.SuppressKeyPress = True
                txtBuscar.Clear()
            Case Keys.Enter
                e.SuppressKeyPress = True
                ' A non-zero count converts to True, so Enter does nothing when the filter leaves
                ' no selection.
                If Lista.SelectedItems.Count Then
                    ver_reporte(DirectCast(Lista.SelectedItem, DataRowView)(0))
                End If
            Case Keys.Down
                e.SuppressKeyPress = True
                ' Keeps SelectedIndex within 0 to Count-1. With an empty list both sides are -1,
                ' so Down does nothing.
                If Lista.SelectedIndex <> Lista.Items.Count - 1 Then
                    Lista.SelectedIndex += 1
                End If
            Case Keys.Up
                e.SuppressKeyPress = True
                If Lista.SelectedIndex > 0 Then
                    Lista.SelectedIndex -= 1
                End If
        End Select
    End Sub

    Private Sub txtBuscar_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBuscar.TextChanged
        Dim vista As DataView = Lista.DataSource
        ' An empty search clears the filter and shows every report again.
        If String.IsNullOrEmpty(txtBuscar.Text) Then
            vista.RowFilter = ""
            Exit Sub
        End If
        ' Trims the text and collapses double spaces once. A run of three spaces still leaves an
        ' empty word, which produces the term LIKE '**' and matches any non-null row.
        Dim s As String = txtBuscar.Text.Trim.Replace("  ", " ")
        Dim filtro As String = ""
        For Each p As String In s.Split(" ")
            ' Each word becomes a "contains" test on the filtrar column, and every word must
            ' match. Quotes are doubled and [, * and % are bracketed so they match literally. For
            ' example, "caja 50%" gives filtrar LIKE '*caja*' AND filtrar LIKE '*50[%]*'.
            filtro &= "filtrar LIKE '*" & p.Replace("'", "''").Replace("[", "[[]").Replace("*", "[*]").Replace("%", "[%]") & "*' AND "
        Next
        ' Removes the final "AND " (four characters), which leaves only a trailing space that the
        ' expression parser accepts.
        vista.RowFilter = filtro.Remove(filtro.Length - 4)
    End Sub

    Private Sub Lista_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Lista.KeyDown
        ' With nothing selected, Enter is passed through to the list unchanged.
        If Lista.SelectedItems.Count = 0 Then Exit Sub
        If e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True
            ver_reporte(DirectCast(Lista.SelectedItem, DataRowView)(0))
        End If
    End Sub

    ''' <summary>
    ''' Collects the values the report may ask for into maps by type, taken from the selection
    ''' fields and the session, then fills each parameter the report declares. A name found in no
    ''' map only shows a message, and the remaining parameters are still filled.
    ''' </summary>
    Private Sub GetReportParameter(ByVal sender As Object, ByVal e As PerpetuumSoft.Reporting.Components.GetReportParameterEventArgs)
        Dim strings As New Dictionary(Of String, String) 'streings
        ' The sender is cast to InlineReportSlot to read the name set in ver_reporte, including
        ' the stripped "Administrativo" title.
        strings("nombre_reporte") = DirectCast(sender, InlineReportSlot).ReportName
        ' The quoted "de" is literal text, and MMMM gives the month name in the current culture.
        strings("del") = fecha_inicial.ToString("dd ""de"" MMMM ""de"" yyyy")
        strings("al") = fecha_final.ToString("dd ""de"" MMMM ""de"" yyyy")
        strings("empresa") = Sesion.empresa.razon
        strings("nit") = Sesion.empresa.nit
        strings("Mes") = nombreMesSeleccionado
        strings("escenario") = escenarioSeleccionado
        strings("bodega") = bodega_seleccionada
        strings("lista") = lista_precios_seleccionada
        ' The chosen certification text is passed through ReporteContable together with the report
        ' name and end date before it becomes a parameter.
        strings("certificacion") = ReporteContable.actualizarTextoCertificacionContable(texto_certificacion, DirectCast(sender, InlineReportSlot).ReportName, fecha_final)
        strings("nit_contador") = Sesion.empresa.contador_nit
        strings("nombre_contador") = Sesion.empresa.contador_nombre
        Dim enteros As New Dictionary(Of String, Int32) 'enteros
        enteros("folio") = folio_seleccionado
        enteros("nivel") = nivel_seleccionado
        enteros("año_al") = fecha_final.Year
        ' id_lista exists only when ids were chosen. Without ids, a report that declares it
        ' reaches the "could not assign" message instead.
        If seleccion_ids.Count > 0 Then enteros("id_lista") = seleccion_ids(0)
        Dim decimales As New Dictionary(Of String, Decimal) 'decimales
        decimales("tasaIva") = Sesion.iva
        Dim bools As New Dictionary(Of String, Boolean) 'bools
        bools("mostrar") = Sesion.parametros.mostrar_administrativo_estados_financieros
        ' Every key appears in exactly one map, so the order of the checks does not change which
        ' value a parameter receives.
        For Each parameter As PerpetuumSoft.Reporting.DOM.Parameter In e.Parameters
            If strings.ContainsKey(parameter.Name) Then
                parameter.Value = strings(parameter.Name)
            ElseIf enteros.ContainsKey(parameter.Name) Then
                parameter.Value = enteros(parameter.Name)
            ElseIf decimales.ContainsKey(parameter.Name) Then
                parameter.Value = decimales(parameter.Name)
            ElseIf bools.ContainsKey(parameter.Name) Then
                parameter.Value = bools(parameter.Name)
            Else
                MessageBox.Show("No se pudo asignar el parámetro: " + parameter.Name, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Next
    End Sub

    Private Sub Lista_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Lista.DoubleClick
        ' Double-click opens the same report that Enter would.
        If Lista.SelectedItems.Count Then ver_reporte(DirectCast(Lista.SelectedItem, DataRowView)(0))
    End Sub

    ''' <summary>
    ''' Marks the viewer action as handled so its built-in export does not run. It then passes
    ''' whatever object "Datos" holds to Sesion.exportar_reporte: a DataTable or a DataSet,
    ''' depending on the report.
    ''' </summary>
    Private Sub exportar_excel(ByVal sender As Object, ByVal e As PerpetuumSoft.Reporting.Windows.Forms.ExecutingEventArgs)
        e.Handled = True
        Sesion.exportar_reporte(ReportManager1.DataSources("Datos"), "Exportado")
    End Sub

    ''' <summary>
    ''' Mirrors the first choice into escenarioSeleccionado. ["&lt; sin escenario &gt;"] gives an
    ''' empty scenario, ["X"] gives "X", and an empty list keeps the placeholder text itself.
    ''' </summary>
    Private Sub categorias_seleccionadas(ByVal seleccion As List(Of String)) Handles f_cat.Seleccion
        seleccion_categorias = seleccion
        escenarioSeleccionado = "< sin escenario >"
        If seleccion_categorias.Count > 0 Then
            If seleccion_categorias(0) = escenarioSeleccionado Then
                escenarioSeleccionado = String.Empty
            Else
                escenarioSeleccionado = seleccion_categorias(0)
            End If
        End If
    End Sub

    Private Sub rango_seleccionado(ByVal del As Date, ByVal al As Date) Handles f_rango.Seleccion
        fecha_inicial = del
        fecha_final = al
    End Sub

    Private Sub fecha_seleccionada(ByVal al As Date) Handles f_al.Seleccion
        ' A single date is stored as a range of one day, so reports that read del and al still get
        ' valid bounds.
        fecha_inicial = al
        fecha_final = al
    End Sub

    ''' <summary>
    ''' Stores the ids, then resolves display names for a few report ids. An empty selection returns
    ''' right after storing, so names from an earlier report are left untouched.
    ''' </summary>
    Private Sub ids_seleccionados(ByVal seleccion As List(Of Int32), ByVal id_reporte As Int32) Handles f_ids.Seleccion
        seleccion_ids = seleccion
        If seleccion.Count = 0 Then Exit Sub
        ' Reports 106 and 236 show only the first warehouse, even if several ids are allowed.
        If id_reporte = 106 Or id_reporte = 236 Then
            Dim b As New Bodega(seleccion(0))
            bodega_seleccionada = b.nombre
        ElseIf id_reporte = 39 Then 'reporte de lista de precios
            Dim lp As New ListaPrecios(seleccion(0))
            lista_precios_seleccionada = lp.nombre
        ElseIf id_reporte = 107 Then 'reporte de inventario real
            bodega_seleccionada = String.Empty
            If seleccion.Count Then
                ' Each id is loaded as a Bodega so its name can be appended.
                For Each s In seleccion
                    Dim b As New Bodega(s)
                    bodega_seleccionada += b.nombre + ", "
                Next
                ' Removes the trailing ", ". For example, warehouses A and B give "A, B".
                bodega_seleccionada = bodega_seleccionada.Remove(bodega_seleccionada.Length - 2, 2)
            End If
        ElseIf id_reporte = 216 Then 'Boletas de Sueldos a detalle
            ' The selected id is used directly as the key into Utilidades.Meses() to obtain the
            ' month name.
            mesSeleccionado = seleccion(0)
            nombreMesSeleccionado = Utilidades.Meses()(mesSeleccionado)
        End If
    End Sub

    Private Sub empresa_actualizada() Handles f_empresa.Actualizado
        ' Keeps the caption's company name current after the company data changes.
        actualizar_titulo()
    End Sub

    Private Sub seleccion_folio(ByVal folio As Int32) Handles f_folios.respuesta
        folio_seleccionado = folio
    End Sub

    Private Sub seleccion_nivel(ByVal nivel As Int32) Handles f_niveles.respuesta
        nivel_seleccionado = nivel
    End Sub

    Private Sub seleccion_texto_certificacion(ByVal texto As String) Handles f_certificacion.Seleccion
        ' Maps the option to text. Empty or "< ninguno >" clears it, and NIC or NIIF load text
        ' from session parameters. Any other value leaves the previous text in place.
        If String.IsNullOrEmpty(texto) Or texto = "< ninguno >" Then
            texto_certificacion = ""
        ElseIf texto = "NIC" Then
            texto_certificacion = Sesion.parametros.texto_nic
        ElseIf texto = "NIIF" Then
            texto_certificacion = Sesion.parametros.texto_niif
        End If
    End Sub

    Private Sub Reportes_HyperlinkClick(ByVal sender As Object, ByVal e As PerpetuumSoft.Reporting.Components.HyperlinkEventArgs)
        ' Dispatches on the id of the report that raised the click. Ids listed without a body, and
        ' any unknown id, return without setting e.Handled.
        Select Case CType(sender, Reporte.i).id

            Case 81 'INFORME DE DIFERENCIAS
                AbrirVentas(sender, e)
            ' Both report groups share one parser that accepts "type,id" with an optional third
            ' part for documents without a type.
            Case 150, 159, 188 'DOCUMENTOS SIN TRANSACCION
                DocumentosSinTransaccion_HyperlinkClick(sender, e)
            Case 226, 245, 265 'TRANSACCIONES SIN DOCUMENTOS
                DocumentosSinTransaccion_HyperlinkClick(sender, e)
            Case 158, 247, 264 'ANTICIPOS DE PROVEEDOR SIN TIPO DE COMPRA
                ' These reports put a bare transaction id in the link instead of a "type,id" pair.
                TransaccionesSinDocumentos_HyperlinkClick(sender, e)
            Case 161 ' CLIENTES POR CATEGORIA
                ClientesPorCategoria_HyperlinkClick(sender, e)
            Case 160, 244, 246, 253, 254, 255, 256, 257, 258, 263
            Case 223
                EstadoOrdenesCompra_HyperlinkClick(sender, e)
            Case 243, 251, 252, 259, 260, 261
                AbrirVentas(sender, e)
            Case 262 'resumen por tipo de documento
                AbrirTipoDoc(sender, e)
            Case 195 'utilidad por factura
                AbrirVentas(sender, e)
            Case Else
                Exit Sub
        End Select
    End Sub

    Private Sub BalanceSaldos_HyperlinkClick(ByVal sender As Object, ByVal e As PerpetuumSoft.Reporting.Components.HyperlinkEventArgs)

    End Sub

    ''' <summary>
    ''' The link text is converted implicitly to Int32 when it is passed to editar_transaccion, so
    ''' it must be purely numeric.
    ''' </summary>
    Private Sub TransaccionesSinDocumentos_HyperlinkClick(ByVal sender As Object, ByVal e As PerpetuumSoft.Reporting.Components.HyperlinkEventArgs)
        e.Handled = True
        editar_transaccion(e.Hyperlink)
    End Sub

    ''' <summary>
    ''' Expects "type,id". The first part is converted to TiposDocumento and the second to the
    ''' document id. Types that are not listed are marked handled and ignored.
    ''' </summary>
    Private Sub AbrirVentas(ByVal sender As Object, ByVal e As PerpetuumSoft.Reporting.Components.HyperlinkEventArgs)
        e.Handled = True
        Dim s() = e.Hyperlink.Split(",")
        Dim tdoc As TiposDocumento = CInt(s(0))
        Dim d_id As Int32 = CInt(s(1))
        Select Case tdoc
            Case TiposDocumento.FacturaVenta, TiposDocumento.ReciboVenta
                editar_venta(d_id)
            Case TiposDocumento.Cheque, TiposDocumento.Deposito, TiposDocumento.DebitoBanco
                editar_transaccion(d_id)
            ' Bank credits open the same transaction editor as cheques, deposits and debits.
            Case TiposDocumento.CreditoBanco
                editar_transaccion(d_id)
            Case TiposDocumento.EntregaVenta
                editar_entrega(d_id)
            Case TiposDocumento.ReciboCaja
                editar_recibo_caja(d_id)
        End Select
    End Sub

    Private Sub AbrirTipoDoc(ByVal sender As Object, ByVal e As PerpetuumSoft.Reporting.Components.HyperlinkEventArgs)
        e.Handled = True
        ' The link "," means the row has no document, and it is treated as a no-op.
        If e.Hyperlink = "," Then Exit Sub
        Dim s() = e.Hyperlink.Split(",")
        Dim tdoc As TiposDocumento = CInt(s(0))
        Dim d_id As Int32 = CInt(s(1))
        Select Case tdoc
            ' Purchase-side documents may be either a purchase or an expense. Compra.esCompra
            ' decides which editor owns the id.
            Case TiposDocumento.ReciboCompra, TiposDocumento.FacturaCompra, TiposDocumento.PolizaImportacion, TiposDocumento.FacturaEspecial
                If Compra.esCompra(d_id) = True Then
                    editar_compra(d_id)
                Else
                    editar_egreso(d_id)
                End If
            Case TiposDocumento.FacturaVenta, TiposDocumento.ReciboVenta
                editar_venta(d_id)
            Case TiposDocumento.Cheque, TiposDocumento.Deposito, TiposDocumento.DebitoBanco, TiposDocumento.CreditoBanco
                editar_transaccion(d_id)
            Case TiposDocumento.Poliza
                editar_poliza(d_id)
            ' Both IVA retention directions go to editar_retencion, which checks permission by the
            ' retention's own direction.
            Case TiposDocumento.RetencionIvaRecibida, TiposDocumento.RetencionIvaEmitida
                editar_retencion(d_id)
            Case TiposDocumento.RetencionIsrRecibida
                editar_retencion_isr(d_id)
            Case TiposDocumento.RetencionIsrEmitida
                editar_retencion_isr_emitida(d_id)
            Case TiposDocumento.NotaCreditoVenta
                editar_nota_venta(d_id)
            Case TiposDocumento.NotaCreditoCompra
                editar_nota_compra(d_id)
            Case TiposDocumento.BoletaSueldo
                editar_boletas_sueldos(d_id)
            Case TiposDocumento.HojaTrabajo
                editar_hoja_trabajo(d_id)
            Case TiposDocumento.Cotizacion
                editar_cotizacion(d_id)
        End Select
    End Sub

    ''' <summary>
    ''' Accepts "type,id[,kind]". The kind part is read only when the type is Ninguno, to tell apart
    ''' documents that have no TiposDocumento.
    ''' </summary>
    Private Sub DocumentosSinTransaccion_HyperlinkClick(ByVal sender As Object, ByVal e As PerpetuumSoft.Reporting.Components.HyperlinkEventArgs)
        e.Handled = True
        Dim s() = e.Hyperlink.Split(",")
        Dim tdoc As TiposDocumento = CInt(s(0))
        Dim tipo As String = ""
        ' Links with only two parts leave tipo empty, so a Ninguno link without a kind matches no
        ' case.
        If s.Length > 2 Then
            tipo = s(2)
        End If
        Dim d_id As Int32 = CInt(s(1))
        Select Case tdoc
            Case TiposDocumento.ReciboCompra, TiposDocumento.FacturaCompra, TiposDocumento.PolizaImportacion
                If Compra.esCompra(d_id) = True Then
                    editar_compra(d_id)
                Else
                    editar_egreso(d_id)
                End If
            Case TiposDocumento.FacturaVenta, TiposDocumento.ReciboVenta
                editar_venta(d_id)
            Case TiposDocumento.Cheque, TiposDocumento.Deposito, TiposDocumento.DebitoBanco, TiposDocumento.CreditoBanco
                editar_transaccion(d_id)
            Case TiposDocumento.Poliza
                editar_poliza(d_id)
            Case TiposDocumento.RetencionIvaRecibida
                editar_retencion(d_id)
            Case TiposDocumento.RetencionIsrRecibida
                editar_retencion_isr(d_id)
            Case TiposDocumento.RetencionIsrEmitida
                editar_retencion_isr_emitida(d_id)
            Case TiposDocumento.NotaCreditoVenta
                editar_nota_venta(d_id)
            Case TiposDocumento.NotaCreditoCompra, TiposDocumento.NotaDebitoCompra
                editar_nota_compra(d_id)
            Case TiposDocumento.BoletaSueldo
                editar_boletas_sueldos(d_id)
            Case TiposDocumento.HojaTrabajo
                editar_hoja_trabajo(d_id)
            Case TiposDocumento.Ninguno
                Select Case tipo
                    ' Each kind is compared with the tipo of a throwaway instance built with
                    ' Integer.MinValue. The third part of the link must therefore equal that exact
                    ' text.
                    Case New ReciboCaja(Integer.MinValue).tipo
                        editar_recibo_caja(d_id)
                    Case New BoletaSueldoAnticipo(Integer.MinValue).tipo
                        editar_anticipos(d_id)
                    Case New ReciboPrestamoTerceros(Integer.MinValue).tipo
                        editar_recibos_prestamo(d_id)
                    Case New PrestamoTerceros(Integer.MinValue).tipo
                        editar_prestamo(d_id)
                    Case New SalidaBodega(Integer.MinValue).tipo
                        editar_salida_bodega(d_id)
                End Select
        End Select
    End Sub

    ''' <summary>
    ''' This is the pattern every editor opener below follows. It checks permission, asks the
    ''' registry for a window already registered under the id, and uses it if se_puede_abrir accepts
    ''' it. Otherwise it builds a new editor and registers it. Show followed by Focus brings
    ''' whichever window results to the front.
    ''' </summary>
    Private Sub editar_transaccion(ByVal id As Int32)
        ' Either permission is enough: bank transactions or bank accounts.
        If Permiso.permitido(Tarea.Tareas.TransaccionesBancos) OrElse Permiso.permitido(Tarea.Tareas.CuentasBancos) Then
            Dim i As EditarTransaccion = hijos_transacciones.referencia(id)
            If Not Utilidades.se_puede_abrir(i) Then
                i = New EditarTransaccion(id)
                hijos_transacciones.registrar(i)
            End If
            i.Show()
            i.Focus()
        Else
            MessageBox.Show("No tiene permitido el acceso a editar transacciones bancarias.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub editar_entrega(ByVal id As Int32)
        If Permiso.permitido(Tarea.Tareas.Caja) OrElse Permiso.permitido(Tarea.Tareas.CajaGeneral) Then
            ' Deliveries have no registry, so each click opens a new window even for the same id.
            Dim i As New EditarEntrega(id, Nothing)
            i.Show()
            i.Focus()
        Else
            MessageBox.Show("No tiene permitido el acceso a editar entregas.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub editar_recibo_caja(ByVal id As Int32)
        If Permiso.permitido(Tarea.Tareas.Caja) OrElse Permiso.permitido(Tarea.Tareas.CajaGeneral) Then
            Dim i As EditarReciboCaja = hijos_recibos.referencia(id)
            If Not Utilidades.se_puede_abrir(i) Then
                i = New EditarReciboCaja(id)
                hijos_recibos.registrar(i)
            End If
            i.Show()
            i.Focus()
        Else
            MessageBox.Show("No tiene permitido el acceso a editar recibos de caja.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub editar_venta(ByVal id As Int32)
        If Permiso.permitido(Tarea.Tareas.Caja) OrElse Permiso.permitido(Tarea.Tareas.CajaGeneral) Then
            ' Uses the registry shared through Sesion, so an invoice already open from another
            ' screen is brought forward instead of being opened again.
            Dim f As EditarVentaOperacion = hijos_ventas.referencia(id)
            If Not Utilidades.se_puede_abrir(f) Then
                f = New EditarVentaOperacion(id, False)
                hijos_ventas.registrar(f)
            End If
            f.Show()
            f.Focus()
        Else
            MessageBox.Show("No tiene permitido el acceso a editar ventas.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub editar_nota_venta(ByVal id As Int32)
        If Permiso.permitido(Tarea.Tareas.NotasVentas) Then
            Dim n As EditarNotaVenta = hijos_notas_ventas.referencia(id)
            If Not Utilidades.se_puede_abrir(n) Then
                n = New EditarNotaVenta(id)
                hijos_notas_ventas.registrar(n)
            End If
            n.Show()
            n.Focus()
        Else
            MessageBox.Show("No tiene permitido el acceso a editar notas de ventas.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub editar_nota_compra(ByVal id As Int32)
        If Permiso.permitido(Tarea.Tareas.NotasCompras) Then
            Dim n As EditarNotaCompra = hijos_notas_compras.referencia(id)
            If Not Utilidades.se_puede_abrir(n) Then
                n = New EditarNotaCompra(id)
                hijos_notas_compras.registrar(n)
            End If
            n.Show()
            n.Focus()
        Else
            MessageBox.Show("No tiene permitido el acceso a editar notas de compras.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>
    ''' Reached both from compra/egreso links and from non-"OC" links in the purchase-order report.
    ''' </summary>
    Private Sub editar_compra(ByVal id As Int32)
        If Permiso.permitido(Tarea.Tareas.Compras) Then
            Dim c As EditarCompra = hijos_compras.referencia(id)
            If Not Utilidades.se_puede_abrir(c) Then
                c = New EditarCompra(id)
                hijos_compras.registrar(c)
            End If
            c.Show()
            c.Focus()
        Else
            MessageBox.Show("No tiene permitido el acceso a editar compras.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub editar_egreso(ByVal id As Int32)
        If Permiso.permitido(Tarea.Tareas.Gastos) Then
            Dim g As EditarGasto = hijos_gastos.referencia(id)
            If Not Utilidades.se_puede_abrir(g) Then
                g = New EditarGasto(id)
                hijos_gastos.registrar(g)
            End If
            g.Show()
            g.Focus()
        Else
            MessageBox.Show("No tiene permitido el acceso a editar gastos.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub editar_poliza(ByVal id As Int32)
        If Permiso.permitido(Tarea.Tareas.PolizasContables) Then
            Dim p As EditarPoliza = hijos_polizas.referencia(id)
            If Not Utilidades.se_puede_abrir(p) Then
                p = New EditarPoliza(id)
                hijos_polizas.registrar(p)
            End If
            p.Show()
            p.Focus()
        Else
            MessageBox.Show("No tiene permitido el acceso a editar pólizas contables.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub editar_retencion(ByVal id As Int32)
        ' The retention is loaded first only to learn its direction. Emitted IVA retentions
        ' require a different permission from received ones.
        Dim r As New Retencion(id)
        Dim permitido As Boolean
        If r.tipo_documento = TiposDocumento.RetencionIvaEmitida Then
            permitido = Permiso.permitido(Tarea.Tareas.RetencionesEmitidas)
        Else
            permitido = Permiso.permitido(Tarea.Tareas.RetencionesRecibidas)
        End If
        If permitido Then
            Dim r2 As EditarRetencion = hijos_retenciones.referencia(id)
            If Not Utilidades.se_puede_abrir(r2) Then
                r2 = New EditarRetencion(id, False)
                hijos_retenciones.registrar(r2)
            End If
            r2.Show()
            r2.Focus()
        Else
            MessageBox.Show("No tiene permitido el acceso a editar retenciones.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub editar_retencion_isr(ByVal id As Int32)
        ' Received ISR retentions use the same permission as received IVA retentions.
        If Permiso.permitido(Tarea.Tareas.RetencionesRecibidas) Then
            Dim r As EditarRetencionIsr = hijos_retenciones_isr.referencia(id)
            If Not Utilidades.se_puede_abrir(r) Then
                r = New EditarRetencionIsr(id)
                hijos_retenciones_isr.registrar(r)
            End If
            r.Show()
            r.Focus()
        Else
            MessageBox.Show("No tiene permitido el acceso a editar retenciones.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub editar_retencion_isr_emitida(ByVal id As Int32)
        If Permiso.permitido(Tarea.Tareas.RetencionesEmitidas) Then
            Dim r As EditarRetencionIsrEmitida = hijos_retenciones_isr_emitidas.referencia(id)
            If Not Utilidades.se_puede_abrir(r) Then
                r = New EditarRetencionIsrEmitida(id)
                hijos_retenciones_isr_emitidas.registrar(r)
            End If
            r.Show()
            r.Focus()
        Else
            MessageBox.Show("No tiene permitido el acceso a editar retenciones emitidas.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>
    ''' The link text is the contact id. 0 marks sales rows that have no contact, and these get a
    ''' message instead of an editor.
    ''' </summary>
    Private Sub ClientesPorCategoria_HyperlinkClick(ByVal sender As Object, ByVal e As PerpetuumSoft.Reporting.Components.HyperlinkEventArgs)
        e.Handled = True
        If CInt(e.Hyperlink) = 0 Then
            MessageBox.Show("No hay contacto asociado a las ventas.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        Try
            editar_contacto(CInt(e.Hyperlink))
        Catch ex As System.InvalidCastException
            MessageBox.Show("No se encontró el cliente seleccionado.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    Private Sub editar_contacto(ByVal id As Int32)
        If Permiso.permitido(Tarea.Tareas.Contactos) Then
            Dim c As EditarContacto = hijos_contactos.referencia(id)
            If Not Utilidades.se_puede_abrir(c) Then
                c = New EditarContacto(id, "")
                hijos_contactos.registrar(c)
            End If
            c.Show()
            c.Focus()
        Else
            MessageBox.Show("No tiene permitido el acceso a editar contactos.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>
    ''' Expects "prefix/id". A prefix starting with "OC" opens a purchase order and anything else
    ''' opens a purchase, so "OC/12" opens order 12.
    ''' </summary>
    Private Sub EstadoOrdenesCompra_HyperlinkClick(ByVal sender As Object, ByVal e As PerpetuumSoft.Reporting.Components.HyperlinkEventArgs)
        e.Handled = True
        Try
            Dim id As Int32 = Utilidades.nz_integer(e.Hyperlink.Split("/")(1))
            If e.Hyperlink.StartsWith("OC") Then
                editar_orden_compra(id)
            Else
                editar_compra(id)
            End If
        Catch ex As System.InvalidCastException
            MessageBox.Show("No se encontró la orden de compra seleccionada.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    Private Sub editar_orden_compra(ByVal id As Int32)
        If Permiso.permitido(Tarea.Tareas.OrdenesCompra) Then
            Dim o As EditarOrdenCompra = hijos_ordenes_compra.referencia(id)
            If Not Utilidades.se_puede_abrir(o) Then
                o = New EditarOrdenCompra(id)
                hijos_ordenes_compra.registrar(o)
            End If
            o.Show()
            o.Focus()
        Else
            MessageBox.Show("No tiene permitido el acceso a editar órdenes de compra.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>
    ''' Third-party loans open in the employee-loan editor under the PrestamosTerceros permission.
    ''' </summary>
    Private Sub editar_prestamo(ByVal id As Int32)
        If Permiso.permitido(Tarea.Tareas.PrestamosTerceros) Then
            Dim p As EditarPrestamoEmpleado = hijos_prestamos.referencia(id)
            If Not Utilidades.se_puede_abrir(p) Then
                p = New EditarPrestamoEmpleado(id)
                hijos_prestamos.registrar(p)
            End If
            p.Show()
            p.Focus()
        Else
            MessageBox.Show("No tiene permitido el acceso a editar préstamos a empleados.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub editar_recibos_prestamo(ByVal id As Int32)
        If Permiso.permitido(Tarea.Tareas.ReciboPrestamoTerceros) Then
            Dim r As EditarReciboPrestamoEmpleado = hijos_recibos_prestamos.referencia(id)
            If Not Utilidades.se_puede_abrir(r) Then
                r = New EditarReciboPrestamoEmpleado(id)
                hijos_recibos_prestamos.registrar(r)
            End If
            r.Show()
            r.Focus()
        Else
            MessageBox.Show("No tiene permitido el acceso a editar recibos de préstamos a empleados.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub editar_anticipos(ByVal id As Int32)
        ' Salary advances share the payroll-slip permission with editar_boletas_sueldos but keep a
        ' separate registry.
        If Permiso.permitido(Tarea.Tareas.BoletasSueldos) Then
            Dim a As EditarBoletaSueldoAnticipo = hijos_anticipos.referencia(id)
            If Not Utilidades.se_puede_abrir(a) Then
                a = New EditarBoletaSueldoAnticipo(id)
                hijos_anticipos.registrar(a)
            End If
            a.Show()
            a.Focus()
        Else
            MessageBox.Show("No tiene permitido el acceso a editar boletas de sueldo.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub editar_boletas_sueldos(ByVal id As Int32)
        If Permiso.permitido(Tarea.Tareas.BoletasSueldos) Then
            Dim b As EditarBoletaSueldo = hijos_boletas_sueldos.referencia(id)
            If Not Utilidades.se_puede_abrir(b) Then
                b = New EditarBoletaSueldo(id)
                hijos_boletas_sueldos.registrar(b)
            End If
            b.Show()
            b.Focus()
        Else
            MessageBox.Show("No tiene permitido el acceso a editar boletas de sueldo.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub editar_salida_bodega(ByVal id As Int32)
        ' Reached only from links of type Ninguno whose kind matches SalidaBodega's tipo.
        If Permiso.permitido(Tarea.Tareas.SalidasBodega) Then
            Dim b As EditarSalidaBodega = hijos_salidas.referencia(id)
            If Not Utilidades.se_puede_abrir(b) Then
                b = New EditarSalidaBodega(id)
                hijos_salidas.registrar(b)
            End If
            b.Show()
            b.Focus()
        Else
            MessageBox.Show("No tiene permitido el acceso a editar salidas de bodega.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub editar_hoja_trabajo(ByVal id As Int32)
        If Permiso.permitido(Tarea.Tareas.HojasTrabajo) Then
            Dim h As EditarHojaTrabajo = hijos_hojas.referencia(id)
            If Not Utilidades.se_puede_abrir(h) Then
                h = New EditarHojaTrabajo(id)
                hijos_hojas.registrar(h)
            End If
            h.Show()
            h.Focus()
        Else
            MessageBox.Show("No tiene permitido el acceso a editar hojas de trabajo.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>
    ''' Reached only through AbrirTipoDoc, the summary-by-document-type handler.
    ''' </summary>
    Private Sub editar_cotizacion(ByVal id As Int32)
        If Permiso.permitido(Tarea.Tareas.Cotizaciones) Then
            Dim c As EditarCotizacion = hijos_cotizaciones.referencia(id)
            If Not Utilidades.se_puede_abrir(c) Then
                c = New EditarCotizacion(id)
                hijos_cotizaciones.registrar(c)
            End If
            c.Show()
            c.Focus()
        Else
            MessageBox.Show("No tiene permitido el acceso a editar cotizaciones.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub


End Class
End Namespace
