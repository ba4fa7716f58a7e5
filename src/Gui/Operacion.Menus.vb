' Handles the Operacion form's menus, keys and buttons. They open and reuse child windows, build
' or delete pólizas for the documents selected in dgvLista, apply and remove stamps (sellos), and
' print the selected pólizas. Each child window lives in a form-level field that is reused through
' se_puede_abrir and closed by cerrar_si_se_puede when Operacion closes. Selected rows supply id,
' tipo and tipo_doc, which TipoDocumento.get_documento turns into a document. imprimir_polizas
' stores its table as data source "Datos", and exportar_excel later exports that same table. Child
' windows signal changes through Actualizar and Actualizado events, which reload and refilter the
' list.
Imports DORSANIA.ModuloSQLite
Imports DORSANIA.LibExcel.ExcelLibrary
Imports DORSANIA.ReportesContables
Imports PerpetuumSoft.Reporting.DOM
Imports DORSANIA.Dal
Imports PerpetuumSoft.Reporting.Providers
Imports DORSANIA.Reportes

Namespace Gui
Partial Public Class Operacion
    Inherits Form

#Region "Variables"
#End Region

#Region "Handles MenuContextual"
    ''' <summary>
    ''' Each of these context menu entries passes straight to a creation routine that takes no
    ''' arguments, so the handler itself holds no logic.
    ''' </summary>
    Private Sub RetenciónDeISRNoResidentesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ISRNoResidentesToolStripMenuItem.Click
        nueva_retencion_isr_no_residentes()
    End Sub

    Private Sub PréstamoAEmpleadoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PréstamoAEmpleadoToolStripMenuItem.Click
        nuevoPrestamoEmpleado()
    End Sub

    Private Sub BoletaDeVacacionesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VacacionesToolStripMenuItem.Click
        nuevaBoletaVacaciones()
    End Sub

    Private Sub LicenciaIGSSToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LicenciaIGSSToolStripMenuItem.Click
        nuevaBoletaLicenciaIGSS()
    End Sub

    Private Sub SuspensiónIGSSToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SuspensiónIGSSToolStripMenuItem.Click
        nuevaBoletaSuspensionIGSS()
    End Sub

    Private Sub ReciboPréstamoAEmpleadoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ReciboPréstamoEmpleadoToolStripMenuItem.Click
        nuevoReciboPrestamoEmpleado()
    End Sub

    Private Sub NotaDeVentaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NotaDeVentaToolStripMenuItem.Click
        nuevaNotaVentaDTE()
    End Sub

    ''' <summary>
    ''' Window reuse pattern used throughout: a new instance goes into the field only when
    ''' se_puede_abrir returns False. Otherwise the instance already held is shown and focused
    ''' again, so repeated clicks bring one window forward instead of opening copies.
    ''' </summary>
    Private Sub CategoriasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CategoriasToolStripMenuItem.Click
        If Not se_puede_abrir(f_gastos) Then
            f_gastos = New Egresos
        End If

        f_gastos.Show()
        f_gastos.Focus()
    End Sub

    Private Sub MotivosDeAjustesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MotivosDeAjustesToolStripMenuItem.Click
        If Not se_puede_abrir(f_motivos) Then
            f_motivos = New MotivosAjustes
        End If

        f_motivos.Show()
        f_motivos.Focus()
    End Sub

    Private Sub ProveedoresTarjetasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ProveedoresTarjetasToolStripMenuItem.Click
        If Not se_puede_abrir(f_proveedores) Then
            f_proveedores = New ProveedoresTarjeta
        End If

        f_proveedores.Show()
        f_proveedores.Focus()
    End Sub

    Private Sub EncargadosServiciosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EncargadosServiciosToolStripMenuItem.Click
        If Not se_puede_abrir(f_encargados) Then
            f_encargados = New EncargadosServicios
        End If

        f_encargados.Show()
        f_encargados.Focus()
    End Sub

    Private Sub CategoriasDeServicioToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CategoriasDeServicioToolStripMenuItem.Click
        If Not se_puede_abrir(f_categorias) Then
            f_categorias = New CategoriasServicios
        End If

        f_categorias.Show()
        f_categorias.Focus()
    End Sub

    Private Sub BodegasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BodegasToolStripMenuItem.Click
        If Not se_puede_abrir(f_bodegas) Then
            f_bodegas = New Bodegas
        End If

        f_bodegas.Show()
        f_bodegas.Focus()
    End Sub

    Private Sub CotizacionToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CotizacionToolStripMenuItem.Click
        nueva_cotizacion()
    End Sub

    Private Sub MesesAbiertosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MesesAbiertosToolStripMenuItem.Click
        If Not se_puede_abrir(f_meses) Then
            f_meses = New MesesAbiertos
        End If

        f_meses.Show()
        f_meses.Focus()
    End Sub

    Private Sub SeriesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SeriesToolStripMenuItem.Click
        If Not se_puede_abrir(f_series) Then
            f_series = New Series
        End If

        f_series.Show()
        f_series.Focus()
    End Sub

    Private Sub FormatosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FormatosToolStripMenuItem.Click
        If Not se_puede_abrir(f_formatos) Then
            f_formatos = New Formatos
        End If

        f_formatos.Show()
        f_formatos.Focus()
    End Sub
#End Region

    ''' <summary>
    ''' Closes the child windows held in these fields together with Operacion. Each field goes
    ''' through cerrar_si_se_puede, so fields that were never opened are passed in without special
    ''' handling here.
    ''' </summary>
    Private Sub Operacion_FormClosed(sender As System.Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        cerrar_si_se_puede(f_encargados)
        cerrar_si_se_puede(f_proveedores)
        cerrar_si_se_puede(f_motivos)
        cerrar_si_se_puede(f_gastos)
        cerrar_si_se_puede(f_categorias)
        cerrar_si_se_puede(f_bodegas)
        cerrar_si_se_puede(f_meses)
        cerrar_si_se_puede(f_importar)
        cerrar_si_se_puede(f_series)
        cerrar_si_se_puede(f_importar_excel)
        cerrar_si_se_puede(f_importar_excel_fe)
        cerrar_si_se_puede(f_importar_excel_dv)
        cerrar_si_se_puede(f_importar_excel_gt)
        cerrar_si_se_puede(f_formatos)
        cerrar_si_se_puede(f_vencimientos)
        cerrar_si_se_puede(f_generar_boletas)
        cerrar_si_se_puede(f_generar_igss)
        cerrar_si_se_puede(f_generar_benlinea)
        cerrar_si_se_puede(f_generar_informe_empleador)
        cerrar_si_se_puede(f_importar_hojas)
        cerrar_si_se_puede(f_generar_isr_empleados)
        cerrar_si_se_puede(f_generar_isr_retenido_empleados)
        cerrar_si_se_puede(f_sellos)
    End Sub

    ''' <summary>
    ''' Only documents that implement IPoliza are processed, and other selected rows are skipped
    ''' without notice. A document that already has lines (cantidad_lineas &gt; 0) is regenerated
    ''' only if the user answers Yes. For example, with three rows selected (one not IPoliza, one
    ''' with 4 lines where the user declines, one with 0 lines), only the third gets lines, and the
    ''' success message still appears.
    ''' </summary>
    Private Sub GenerarPolizasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GenerarPolizasToolStripMenuItem.Click
        If dgvLista.SelectedRows.Count = 0 Then Return

        For Each fila As DataGridViewRow In dgvLista.SelectedRows
            Dim doc = TipoDocumento.get_documento(fila.Cells("id").Value, fila.Cells("tipo").Value, fila.Cells("tipo_doc").Value)

            If TypeOf doc Is IPoliza Then
                Dim poliza = DirectCast(doc, IPoliza)

                If poliza.cantidad_lineas > 0 Then
                    If MessageBox.Show(String.Format("{0} número {1} ya tiene póliza, ¿desea sobreescribirla?", StrConv(doc.singular, VbStrConv.ProperCase), doc.numero), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                        ' The old lines, whose padre is the document id, are deleted before
                        ' generar_lineas runs so that the regenerated póliza replaces them rather
                        ' than sitting beside them.
                        Pg.Query.non_query(String.Format("DELETE FROM lineas WHERE padre={0}", Utilidades.fix(doc.id, True, False)))
                        poliza.generar_lineas()
                    End If
                Else
                    poliza.generar_lineas()
                End If
            End If
        Next

        MessageBox.Show("Pólizas creadas con éxito.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' A single confirmation covers the whole selection. The id cell is converted with CInt, so a
    ''' value that cannot convert throws before any row is processed. Deletion targets only lineas
    ''' rows whose padre equals the id of a document that resolves to IPoliza.
    ''' </summary>
    Private Sub EliminarPartidasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EliminarPartidasToolStripMenuItem.Click
        If dgvLista.SelectedRows.Count = 0 Then Return

        If MessageBox.Show("¿Desea eliminar la póliza de los documentos seleccionados?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Stop) = Windows.Forms.DialogResult.No Then Return

        For Each fila As DataGridViewRow In dgvLista.SelectedRows
            Dim id = CInt(fila.Cells("id").Value)

            Dim doc = TipoDocumento.get_documento(id, fila.Cells("tipo").Value, fila.Cells("tipo_doc").Value)

            If TypeOf doc Is IPoliza Then
                Pg.Query.non_query(String.Format("DELETE FROM lineas WHERE padre={0}", Utilidades.fix(id, True, False)))
            End If
        Next

        MessageBox.Show("Pólizas eliminadas con éxito.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Private Sub txtBuscar_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtBuscar.TextChanged
        filtrar()
    End Sub

    ''' <summary>
    ''' The Down arrow in the search box moves to the first grid row so keyboard navigation
    ''' continues from the search. An empty grid leaves focus in the box.
    ''' </summary>
    Private Sub txtBuscar_KeyDown(sender As Object, e As KeyEventArgs) Handles txtBuscar.KeyDown
        If e.KeyCode = Keys.Down Then
            If dgvLista.Rows.Count = 0 Then Exit Sub

            dgvLista.Rows(0).Selected = True
            dgvLista.Focus()
        End If
    End Sub

    ''' <summary>
    ''' F3 opens the product search, Escape clears the search and reapplies the filter, F7 opens the
    ''' current-company window, and Alt+C closes the form. Setting Handled and SuppressKeyPress
    ''' keeps F3, F7 and Escape from also reaching the focused control. F7 does nothing when
    ''' Empresa.unica is True.
    ''' </summary>
    Protected Overrides Sub Form_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F3 Then
            If Not se_puede_abrir(f_busqueda) Then
                f_busqueda = New BusquedaProductos(False, True, False, 0)
            End If
            f_busqueda.Show()
            f_busqueda.Focus()

            e.Handled = True
            e.SuppressKeyPress = True

        ElseIf e.KeyCode = Keys.Escape Then
            e.SuppressKeyPress = True
            e.Handled = True

            txtBuscar.Clear()
            filtrar()

            txtBuscar.Focus()

        ElseIf e.KeyCode = Keys.F7 Then
            If Empresa.unica Then Exit Sub

            If Not se_puede_abrir(f_empresa) Then
                f_empresa = New EmpresaActual
            End If
            f_empresa.Show()
            f_empresa.Focus()

            e.Handled = True
            e.SuppressKeyPress = True
        ElseIf e.KeyCode = Keys.C AndAlso e.Alt Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' The event fires for every cell, so all cells of a row whose anulado value passes nz_boolean
    ''' as True are painted orange-red with white text. Selected cells of such rows use orange so
    ''' the selection still shows.
    ''' </summary>
    Private Sub dgvLista_CellFormatting(sender As Object, e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles dgvLista.CellFormatting
        If nz_boolean(dgvLista.Rows(e.RowIndex).Cells("anulado").Value) Then
            e.CellStyle.BackColor = Color.OrangeRed
            e.CellStyle.ForeColor = Color.White
            e.CellStyle.SelectionForeColor = Color.White
            e.CellStyle.SelectionBackColor = Color.Orange
        End If
    End Sub

    ''' <summary>
    ''' Unlike the reuse pattern above, every click assigns a new ImportarVentas to f_importar. That
    ''' field's Actualizado event is handled by importado.
    ''' </summary>
    Private Sub ImportarToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ImportarToolStripMenuItem.Click
        f_importar = New ImportarVentas
        f_importar.Show()
    End Sub

    ''' <summary>
    ''' The importer's constructor can raise CampoRequeridoException. When it does, the message is
    ''' shown as a warning and f_importar_excel keeps whatever instance it held before. The other
    ''' Excel importers below follow the same pattern with their own fields.
    ''' </summary>
    Private Sub ExcelToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExcelToolStripMenuItem.Click
        Try
            f_importar_excel = New ImportarExcelVentas
            f_importar_excel.Show()
        Catch ex As CampoRequeridoException
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    Private Sub VencimientosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VencimientosToolStripMenuItem.Click
        If Not se_puede_abrir(f_vencimientos) Then
            f_vencimientos = New Vencimientos
        End If

        f_vencimientos.Show()
        f_vencimientos.Focus()
    End Sub

    Private Sub ExcelDeDetalleDeVentasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExcelDeDetalleDeVentasToolStripMenuItem.Click
        Try
            f_importar_excel_dv = New ImportarExcelDetalleVentas
            f_importar_excel_dv.Show()
        Catch ex As CampoRequeridoException
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    Private Sub ExcelDeComprasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExcelDeFacturasEspecialesToolStripMenuItem.Click
        Try
            f_importar_excel_fe = New ImportarExcelFacturasEspeciales
            f_importar_excel_fe.Show()
        Catch ex As CampoRequeridoException
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

    End Sub

    Private Sub BoletasDeSueldoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BoletasDeSueldoToolStripMenuItem.Click
        If Not se_puede_abrir(f_generar_boletas) Then
            f_generar_boletas = New GenerarBoletasSueldos
        End If

        f_generar_boletas.Show()
        f_generar_boletas.Focus()
    End Sub

    Private Sub ArchivoDeCargaIGSSToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ArchivoDeCargaIGSSToolStripMenuItem.Click
        If Not se_puede_abrir(f_generar_igss) Then
            f_generar_igss = New GenerarArchivoIGSS
        End If

        f_generar_igss.Show()
        f_generar_igss.Focus()
    End Sub

    Private Sub ArchivoDeCargaBancaEnLíneaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ArchivoDeCargaBancaEnLíneaToolStripMenuItem.Click
        If Not se_puede_abrir(f_generar_benlinea) Then
            f_generar_benlinea = New GenerarBancaEnLinea
        End If

        f_generar_benlinea.Show()
        f_generar_benlinea.Focus()
    End Sub

    Private Sub ArchivoDeCargaInformeDelEmpleadorToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ArchivoDeCargaInformeDelEmpleadorToolStripMenuItem.Click
        If Not se_puede_abrir(f_generar_informe_empleador) Then
            f_generar_informe_empleador = New GenerarInformeEmpleador
        End If

        f_generar_informe_empleador.Show()
        f_generar_informe_empleador.Focus()
    End Sub

    ''' <summary>
    ''' The wait cursor covers both building and showing the window and goes back to the default
    ''' after Focus.
    ''' </summary>
    Private Sub HojasDeTrabajoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ImportarHojasDeTrabajoToolStripMenuItem.Click
        Cursor = Cursors.WaitCursor

        If Not se_puede_abrir(f_importar_hojas) Then
            f_importar_hojas = New ImportarHojas
        End If

        f_importar_hojas.Show()
        f_importar_hojas.Focus()
        Cursor = Cursors.Default
    End Sub

    Private Sub SellosDeDocumentosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SellosDeDocumentosToolStripMenuItem.Click
        Cursor = Cursors.WaitCursor

        If Not se_puede_abrir(f_sellos) Then
            f_sellos = New Sellos
        End If

        f_sellos.Show()
        f_sellos.Focus()
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' The same GenerarISREmpleados class serves both projection and withholding. Each Tipo gets
    ''' its own field, so the two windows can be open at the same time.
    ''' </summary>
    Private Sub ArchivoDeCargaProyecciónISREmpleadosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ArchivoDeCargaProyecciónISREmpleadosToolStripMenuItem.Click
        Cursor = Cursors.WaitCursor

        If Not se_puede_abrir(f_generar_isr_empleados) Then
            f_generar_isr_empleados = New GenerarISREmpleados(GenerarISREmpleados.Tipo.Proyeccion)
        End If

        f_generar_isr_empleados.Show()
        f_generar_isr_empleados.Focus()
        Cursor = Cursors.Default
    End Sub

    Private Sub ArchivoDeCargaRetencionesISREmpleadosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ArchivoDeCargaRetencionesISREmpleadosToolStripMenuItem.Click
        Cursor = Cursors.WaitCursor

        If Not se_puede_abrir(f_generar_isr_retenido_empleados) Then
            f_generar_isr_retenido_empleados = New GenerarISREmpleados(GenerarISREmpleados.Tipo.Retenciones)
        End If

        f_generar_isr_retenido_empleados.Show()
        f_generar_isr_retenido_empleados.Focus()
        Cursor = Cursors.Default
    End Sub

    Private Sub ExcelDeGastosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExcelDeComprasDeAgenciaVirtualToolStripMenuItem.Click
        Try
            f_importar_excel_gt = New ImportarExcelGastos
            f_importar_excel_gt.Show()
        Catch ex As CampoRequeridoException
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Import profile windows are kept in hijos_importar and looked up by destination through
    ''' referencia. A newly built profile is registered so the next click finds it. Registration
    ''' also puts it among the sources whose Actualizar event reaches actualizar.
    ''' </summary>
    Private Sub ImportarTransaccionesBancariasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ImportarTransaccionesBancariasToolStripMenuItem.Click
        Dim perfil = DirectCast(hijos_importar.referencia(PerfilImportacion.Destinos.TransaccionesBancarias), DORSANIA.Gui.ImportarPerfil)
        If Not se_puede_abrir(Of DORSANIA.Gui.ImportarPerfil)(perfil) Then
            perfil = New ImportarPerfil(PerfilImportacion.Destinos.TransaccionesBancarias)
            hijos_importar.registrar(perfil)
        End If
        perfil.Show()
        perfil.Focus()
    End Sub

    Private Sub DocumentosSATToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DocumentosSATToolStripMenuItem.Click
        Dim perfil = DirectCast(hijos_importar.referencia(PerfilImportacion.Destinos.DocumentosSAT), DORSANIA.Gui.ImportarPerfil)
        If Not se_puede_abrir(Of DORSANIA.Gui.ImportarPerfil)(perfil) Then
            perfil = New ImportarPerfil(PerfilImportacion.Destinos.DocumentosSAT)
            hijos_importar.registrar(perfil)
        End If
        perfil.Show()
        perfil.Focus()
    End Sub


#Region "Sellos"
    ''' <summary>
    ''' The menu item's Checked state decides whether the stamp side panels are shown;
    ''' actualizarSellos applies the layout.
    ''' </summary>
    Private Sub SellosDeDocumentosToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles VerSellosDeDocumentosToolStripMenuItem.Click
        actualizarSellos(VerSellosDeDocumentosToolStripMenuItem.Checked)
    End Sub

    ''' <summary>
    ''' Stamps the selected documents with the stamps chosen in lstSellar. With no rows selected
    ''' nothing happens.
    ''' </summary>
    Private Sub btnSellar_Click(sender As Object, e As EventArgs) Handles btnSellar.Click
        If dgvLista.SelectedRows.Count = 0 Then Exit Sub
        sellarSeleccion()
    End Sub


    Private Sub btnQuitarSellos_Click(sender As Object, e As EventArgs) Handles btnQuitarSellos.Click
        If dgvLista.SelectedRows.Count = 0 Then Exit Sub
        quitarSellosSeleccion()
    End Sub

#End Region

#Region "Imprimir"
    ''' <summary>
    ''' Users without the PartidasContables task permission get no message; the click simply does
    ''' nothing. With permission, editarPartida is called once per selected row, using its id and
    ''' tipo_doc.
    ''' </summary>
    Private Sub AbrirEnSelecciónToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AbrirEnSelecciónToolStripMenuItem.Click
        If dgvLista.SelectedRows.Count = 0 Then Exit Sub

        If Not Sesion.permitidos.tareaPermitida(Tarea.Tareas.PartidasContables) Then Exit Sub

        For Each fila As DataGridViewRow In dgvLista.SelectedRows
            Dim id = CInt(fila.Cells("id").Value)

            editarPartida(id, fila.Cells("tipo_doc").Value)
        Next
    End Sub


    ''' <summary>
    ''' Declared WithEvents so the RenderCompleted and GetReportParameter handlers below attach to
    ''' this report slot.
    ''' </summary>
    Private WithEvents ImpresionPolizas As New PerpetuumSoft.Reporting.Components.InlineReportSlot
    ''' <summary>
    ''' Builds the report table from the selected rows, using the index of the id column to read
    ''' each row. The table is stored as data source "Datos" before preparing, and exportar_excel
    ''' reads it from there later. Formato.preparar sets up the slot with the "polizas_diario"
    ''' format, then Prepare renders it, and the preview opens in ImprimirPolizasRenderCompleted.
    ''' Errors from either step are shown as a warning.
    ''' </summary>
    Private Sub imprimir_polizas()
        Dim tabla = ReportesContables.impresion_polizas(dgvLista.SelectedRows, dgvLista.Columns("id").Index)

        If tabla.Rows.Count = 0 Then
            MessageBox.Show("No se encontraron datos.", Application.ProductName, MessageBoxButtons.OK)
            Exit Sub
        End If

        Me.ReportManager1.DataSources("Datos") = tabla
        Me.Cursor = Cursors.WaitCursor

        'Imprimir
        Try
            Formato.preparar(Me.ReportManager1, ImpresionPolizas, tabla, "polizas_diario")
            Me.ImpresionPolizas.Prepare()
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Me.Cursor = Cursors.Default
        End Try

        Me.Cursor = Cursors.Default
    End Sub

    Private Sub ImprimirPolizasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ImprimirSeleccionToolStripMenuItem.Click
        If dgvLista.SelectedRows.Count = 0 Then Exit Sub
        imprimir_polizas()
    End Sub

    ''' <summary>
    ''' Opens the preview owned by this form and sends the viewer's Export action to exportar_excel
    ''' instead of the viewer's own export.
    ''' </summary>
    Private Sub ImprimirPolizasRenderCompleted(ByVal sender As Object, ByVal e As EventArgs) Handles ImpresionPolizas.RenderCompleted
        Try
            Dim w As New PerpetuumSoft.Reporting.View.PreviewForm(ImpresionPolizas)
            AddHandler w.ReportViewer.Actions("Export").Executing, AddressOf exportar_excel
            w.Show(Me)
        Catch ex As InvalidOperationException
            'cancelar imprimir
        End Try
    End Sub

    ''' <summary>
    ''' Fills the report's empresa and nit parameters from the session's company each time the
    ''' report asks for them.
    ''' </summary>
    Private Sub ImprimirPolizas_GetReportParameter(sender As Object, e As PerpetuumSoft.Reporting.Components.GetReportParameterEventArgs) Handles ImpresionPolizas.GetReportParameter
        e.Parameters("empresa").Value = Sesion.empresa.razon
        e.Parameters("nit").Value = Sesion.empresa.nit
    End Sub
#End Region

#Region "Funciones"
    ''' <summary>
    ''' The filter list gets an extra placeholder row with id 0, inserted at the top. lstSellar is
    ''' bound to a second Sello.lista() call with no row added, so only real stamps can be applied.
    ''' Both lists show nombre and use id as their value.
    ''' </summary>
    Private Sub cargarSellosFiltro()
        With chklstFiltrarSellos
            ' Item 0 is "no stamp" for chklstFiltrarSellos_ItemCheck, as in the search's stamp filter.
            Dim sellos = Sello.lista()
            Dim sinSello = sellos.NewRow()
            sinSello("id") = 0 : sinSello("nombre") = "< sin sello >"
            sellos.Rows.InsertAt(sinSello, 0)
            .DataSource = sellos
            .DisplayMember = "nombre"
            .ValueMember = "id"
        End With

        With lstSellar
            .DataSource = Sello.lista()
            .DisplayMember = "nombre"
            .ValueMember = "id"
        End With
    End Sub

    ''' <summary>
    ''' Columns 0 and 2 of tlpLista hold the stamp panels. Hiding them sets both widths to 0 and
    ''' removes the minimum size. Showing them sets each to 200 and raises the minimum size to
    ''' 1120×660 so both panels and the list fit.
    ''' </summary>
    Private Sub actualizarSellos(visible As Boolean)
        If Not visible Then
            tlpLista.ColumnStyles(0).Width = 0
            tlpLista.ColumnStyles(2).Width = 0
            Me.MinimumSize = New Size(0, 0)
            Exit Sub
        End If

        Me.MinimumSize = New Size(1120, 660)

        tlpLista.ColumnStyles(0).Width = 200
        tlpLista.ColumnStyles(2).Width = 200

        'Permisos
        If Not Sesion.permitidos.tareaPermitida(Tarea.Tareas.SellarDocs) Then
            tlpSellosIzq.RowStyles(0).SizeType = SizeType.Percent
            tlpSellosIzq.RowStyles(0).Height = 100
            tlpSellosIzq.RowStyles(1).Height = 0
            grSellar.Visible = False
            btnQuitarSellos.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Returns one (id, tipo_doc) pair per grid row, in grid order, with each value passed through
    ''' nz_integer. For example, a row with id 15 and tipo_doc 3 gives (15, 3).
    ''' </summary>
    Private Function idsLista() As List(Of Tuple(Of Integer, Integer))
        Dim ids As New List(Of Tuple(Of Integer, Integer))

        For Each row As DataGridViewRow In dgvLista.Rows
            ids.Add(New Tuple(Of Integer, Integer)(nz_integer(row.Cells("id").Value), nz_integer(row.Cells("tipo_doc").Value)))
        Next

        Return ids
    End Function

    ''' <summary>
    ''' Same pairs as idsLista, but only for the selected rows. These pairs identify the documents
    ''' that the stamp operations act on.
    ''' </summary>
    Private Function idsSeleccionados() As List(Of Tuple(Of Integer, Integer))
        Dim ids As New List(Of Tuple(Of Integer, Integer))

        For Each row As DataGridViewRow In dgvLista.SelectedRows
            ids.Add(New Tuple(Of Integer, Integer)(nz_integer(row.Cells("id").Value), nz_integer(row.Cells("tipo_doc").Value)))
        Next

        Return ids
    End Function

    ''' <summary>
    ''' lstSellar is bound to a DataTable, so its selected items are DataRowView objects. The ids
    ''' returned are the stamps to apply.
    ''' </summary>
    Private Function sellosSeleccionados() As List(Of Integer)
        Dim r As New List(Of Integer)

        For Each row As DataRowView In lstSellar.SelectedItems
            r.Add(nz_integer(row("id")))
        Next

        Return r
    End Function

    ''' <summary>
    ''' Reads the stamps selected in lstSellos, which lists stamps already on the selected
    ''' documents. These ids are the ones to remove.
    ''' </summary>
    Private Function sellosExistentes() As List(Of Integer)
        Dim r As New List(Of Integer)

        For Each row As DataRowView In lstSellos.SelectedItems
            r.Add(nz_integer(row("id")))
        Next

        Return r
    End Function

    ''' <summary>
    ''' Rebinds lstSellos to the stamps of the currently selected documents. ClearSelected leaves
    ''' nothing preselected, so a removal needs an explicit choice.
    ''' </summary>
    Private Sub mostrarSellosSeleccion()
        With lstSellos
            .DataSource = SelloDocumento.lista(idsSeleccionados)
            .DisplayMember = "nombre"
            .ValueMember = "id"
            .ClearSelected()
        End With
    End Sub

    ''' <summary>
    ''' SelloDocumento.sellar takes documents first and stamps second. The list is refreshed
    ''' afterwards so the new stamps appear.
    ''' </summary>
    Private Sub sellarSeleccion()
        SelloDocumento.sellar(idsSeleccionados, sellosSeleccionados)
        mostrarSellosSeleccion()
    End Sub

    ''' <summary>
    ''' SelloDocumento.quitar takes stamps first and documents second, the reverse of sellar. Keep
    ''' this order when editing either call.
    ''' </summary>
    Private Sub quitarSellosSeleccion()
        SelloDocumento.quitar(sellosExistentes, idsSeleccionados)
        mostrarSellosSeleccion()
    End Sub
#End Region

#Region "Actualizadores"
    ''' <summary>
    ''' Any child collection's Actualizar event reloads the list and then reapplies the current
    ''' search. cargar_lista runs first so that filtrar works on fresh data.
    ''' </summary>
    Private Sub actualizar(id As Object) Handles hijos_ajustes.Actualizar, hijos_transacciones.Actualizar, hijos_compras.Actualizar,
          hijos_gastos.Actualizar,
          hijos_notas_ventas.Actualizar, hijos_recibo_caja.Actualizar, hijos_ventas.Actualizar,
          hijos_polizas.Actualizar, hijos_entregas.Actualizar, hijos_cotizaciones.Actualizar, hijos_compras_dolares.Actualizar,
          hijos_recibos_consignacion.Actualizar, hijos_devoluciones_consignacion.Actualizar, hijos_fespeciales.Actualizar,
          hijos_ordenes_compra.Actualizar, hijos_hojas.Actualizar, hijos_salidas.Actualizar,
          hijos_movimientos.Actualizar, hijos_retenciones.Actualizar, hijos_retenciones_isr.Actualizar,
          hijos_retenciones_isre.Actualizar, hijos_retenciones_isr_no_residentes.Actualizar, hijos_notas_compras.Actualizar,
          hijos_conteos.Actualizar, hijos_boletas_sueldos.Actualizar, hijos_boletas_sueldos_anticipos.Actualizar, hijos_prestamos.Actualizar,
          hijos_recibos_prestamos.Actualizar, hijos_boletas_ausencias.Actualizar, hijos_importar.Actualizar

        cargar_lista()
        filtrar()
    End Sub

    ''' <summary>
    ''' After the active company changes, the window title is updated to match.
    ''' </summary>
    Private Sub cambio_empresa() Handles f_empresa.Actualizado
        actualizar_titulo()
    End Sub

    ''' <summary>
    ''' Same reload-then-filter sequence as actualizar, for the importer and generator windows that
    ''' raise Actualizado.
    ''' </summary>
    Private Sub importado() Handles f_importar.Actualizado, f_importar_excel.Actualizado,
        f_importar_excel_fe.Actualizado, f_importar_excel_dv.Actualizado, f_generar_boletas.Actualizado, f_importar_excel_gt.Actualizado,
        f_importar_hojas.Actualizado
        cargar_lista()
        filtrar()
    End Sub
#End Region

    ''' <summary>
    ''' Setting Handled stops the viewer's built-in export. The "Datos" table that imprimir_polizas
    ''' stored is exported instead, under the name "Exportado".
    ''' </summary>
    Private Sub exportar_excel(sender As Object, e As PerpetuumSoft.Reporting.Windows.Forms.ExecutingEventArgs)
        e.Handled = True

        'Exportar
        Sesion.exportar_reporte(Me.ReportManager1.DataSources("Datos"), "Exportado")
    End Sub
End Class
End Namespace
