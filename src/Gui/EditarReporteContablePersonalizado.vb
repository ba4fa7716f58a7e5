' Edits a custom accounting report: its name, description, column count and flags, its ordered
' header lines, and the ledger accounts attached to each header. The constructor builds the grid
' columns and creates or loads the ReporteContable kept in m. The Load handler copies m into the
' controls and sets inicializado only at the end, so most change handlers stay quiet while the
' form is being filled. Both grids and the account combo are reloaded from the data classes after
' every insert or delete rather than edited in place. The Ver button collects a date range and,
' when scenarios exist, a scenario choice through child dialogs; it then fills the report data
' source and prepares an inline report whose render and parameter events this form answers.
Imports PerpetuumSoft.Reporting.DOM
Imports PerpetuumSoft.Reporting.Components
Imports PerpetuumSoft.Reporting.Windows.Forms

Namespace Gui
Public Class EditarReporteContablePersonalizado

    Implements IFormHijo

    ''' <summary>
    ''' Stays False until the last line of Load; the text, selection, radio, column-count and totals
    ''' handlers check it so that control setup during construction and load neither enables Guardar
    ''' nor reloads data.
    ''' </summary>
    Private inicializado As Boolean = False
    ''' <summary>
    ''' Header-line editor dialog, declared WithEvents so its Actualizado event reaches
    ''' encabezado_actualizado; a new instance is assigned each time the dialog is opened.
    ''' </summary>
    Private WithEvents f_encabezado As EditarTituloReporteContablePersonalizado
    Private m As ReporteContable
    Public Event Actualizado As IFormHijo.ActualizadoEventHandler Implements IFormHijo.Actualizado

    ''' <summary>
    ''' Integer.MinValue is the "no record" value here, matching the constructor's default argument;
    ''' setting the id before m exists throws instead.
    ''' </summary>
    Public Property id As Integer Implements IFormHijo.id
        Get
            If IsNothing(m) Then
                Return Integer.MinValue
            End If
            Return m.id
        End Get
        Set(ByVal Value As Integer)
            If IsNothing(m) Then Throw New ArgumentNullException(paramName:="m", message:="Aún no está inicializado el ReporteContable")
            m.id = Value
        End Set
    End Property

    ''' <summary>
    ''' Decides insert versus update in btnGuardar_Click and becomes False after the first insert;
    ''' while True, adding headers stays disabled because the header editor is opened with m.id.
    ''' </summary>
    Private nuevo_registro As Boolean = True


    'Variables para las fechas:
    Private WithEvents f_rango As SeleccionarRango
    ''' <summary>
    ''' Both dates are written only by rango_seleccionado when f_rango raises Seleccion, and are
    ''' read when the data source and the report parameters are built.
    ''' </summary>
    Private fecha_inicial As Date
    Private fecha_final As Date

    Private WithEvents f_escenarios As SeleccionarCategorias    'selección de escenario
    ''' <summary>
    ''' Starts empty and is replaced by categorias_seleccionadas; if the scenario dialog is not
    ''' shown, the last selection (or the empty list) is what reaches
    ''' ReportesContables.personalizado.
    ''' </summary>
    Private seleccion_escenarios As New List(Of String)
    Private escenarioSeleccionado As String

    ''' <summary>
    ''' Omitting id (Integer.MinValue) creates a new report; any other value loads the existing one.
    ''' </summary>
    Public Sub New(Optional id As Integer = Integer.MinValue)
        InitializeComponent()
        Me.Icon = My.Resources.catalogo
        Me.Size = New Size(790, 525)
        ' Columns must exist before any binding, because AutoGenerateColumns is turned off and
        ' cells are later read by column name.
        crear_columnas()
        ' Item index is column count minus one, so index 1 shows "2"; Load replaces this default
        ' with the stored count.
        Me.cbbColumnas.Items.Add("1")
        Me.cbbColumnas.Items.Add("2")
        Me.cbbColumnas.Items.Add("3")
        Me.cbbColumnas.Items.Add("4")
        Me.cbbColumnas.SelectedIndex = 1
        nuevo_registro = (id = Integer.MinValue)
        If nuevo_registro Then
            Me.m = New ReporteContable(Integer.MinValue)
            ' A new report starts from the default format returned by
            ' ReporteContable.formatoOriginal().
            Me.m.formato_original = ReporteContable.formatoOriginal()
        Else
            Me.m = New ReporteContable(id)
        End If
    End Sub

    Private Sub EditarReporteContablePersonalizado_Load(sender As Object, e As EventArgs) _
            Handles MyBase.Load
        If nuevo_registro Then
            Me.Text = "< nuevo reporte contable >"
            Me.btnAgregarTitulo.Enabled = False
            ' For a report with 3 columns this selects index 2 ("3"); because inicializado is
            ' still False, cbbColumnas_SelectedIndexChanged does not write the value back to m.
            Me.cbbColumnas.SelectedIndex = m.cantidad_columnas - 1
            Me.chkMostrarTotalesAlInicio.Checked = m.totales_al_inicio
            Me.chkFirma.Checked = m.mostrar_firma_contador
            Me.chkFiscal.Checked = m.fiscal
        Else
            Me.txtNombre.Text = m.nombre
            Me.txtDescripcion.Text = m.descripcion
            Me.Text = String.Format("Editar Estructura {0}", m.nombre)
            Me.cbbColumnas.SelectedIndex = m.cantidad_columnas - 1
            Me.chkMostrarTotalesAlInicio.Checked = m.totales_al_inicio
            Me.chkFiscal.Checked = m.fiscal
            Me.chkFirma.Checked = m.mostrar_firma_contador
            cargar_lineas()
            ' SelectionChanged is ignored until inicializado is True, so the first header is
            ' selected and its details are loaded explicitly here.
            If dgvEncabezado.RowCount > 0 Then
                dgvEncabezado.Rows(0).Selected = True
                dgvEncabezado.CurrentCell = dgvEncabezado.SelectedRows(0).Cells(1)
                cargar_detalle()
            End If

            ' The report with id -1 is locked to the results type: name and description become
            ' read-only, and fiscal is cleared and disabled.
            If m.id = -1 Then
                Me.rbBalance.Checked = False
                Me.rbBalance.Enabled = False
                Me.rbResultados.Checked = True
                Me.rbResultados.Enabled = False
                Me.txtNombre.ReadOnly = True
                Me.txtDescripcion.ReadOnly = True
                Me.btnGuardar.Enabled = False
                Me.chkFiscal.Enabled = False
                Me.chkFiscal.Checked = False
            End If
        End If
        ' Runs after the radio buttons are set because the account query reads rbBalance.Checked.
        cargar_cuentas()
        cbbCuentas.Focus()
        ' Setting chkFiscal and chkFirma above fires handlers that enable Guardar without checking
        ' inicializado, so it is disabled again here.
        Me.btnGuardar.Enabled = False
        inicializado = True
    End Sub

    Private Sub cerrar() Implements IFormHijo.cerrar
        Me.Close()
    End Sub

    ''' <summary>
    ''' Every column is matched to the data by DataPropertyName; the hidden "id" columns are read by
    ''' name when deleting, adding and selecting rows. Fill weights split the header grid 3:1
    ''' between name and calculation, and the detail grid 35:65 between code and name.
    ''' </summary>
    Private Sub crear_columnas()

        With Me.dgvEncabezado

            .AutoGenerateColumns = False
            .Columns.AddRange(New DataGridViewColumn() {
                New DataGridViewTextBoxColumn(),
                New DataGridViewTextBoxColumn(),
                New DataGridViewTextBoxColumn(),
                New DataGridViewTextBoxColumn()})
            With .Columns(0)
                .DataPropertyName = "id"
                'Usado para los diccionarios
                .Name = "id"
                .Visible = False
            End With
            With .Columns(1)
                .DataPropertyName = "orden"
                .HeaderText = "Orden"
                .Name = "orden"
                .Width = 40
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            End With
            With .Columns(2)
                .DataPropertyName = "nombre"
                .HeaderText = "Encabezado"
                .Name = "nombre"
                .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
                Me.dgvEncabezado.Columns(2).FillWeight = 3
            End With
            With .Columns(3)
                .DataPropertyName = "operacion"
                .HeaderText = "Cálculo"
                .Name = "operacion"
                .MinimumWidth = 60
                .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
                Me.dgvEncabezado.Columns(3).FillWeight = 1
            End With
        End With

        With Me.dgvDetalle
            .AutoGenerateColumns = False
            .Columns.AddRange(New DataGridViewColumn() {
                New DataGridViewTextBoxColumn(),
                New DataGridViewTextBoxColumn(),
                New DataGridViewTextBoxColumn()})
            With .Columns(0)
                .DataPropertyName = "id"
                'Usado para los diccionarios
                .Name = "id"
                .Visible = False
            End With
            With .Columns(1)
                .DataPropertyName = "codigo"
                .HeaderText = "Código"
                .Name = "codigo"
                .FillWeight = 35
                .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            End With
            With .Columns(2)
                .DataPropertyName = "nombre"
                .HeaderText = "Nombre"
                .Name = "nombre"
                .FillWeight = 65
                .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            End With
        End With
    End Sub

    Private Sub cargar_lineas()
        ' Rebinding replaces the rows, so any previous header selection is lost.
        Me.dgvEncabezado.DataSource = ReporteTitulo.lineas(m.id)
    End Sub

    Private Sub cargar_cuentas()
        ' The account list depends on the report id, the balance/results choice and the hide
        ' option, so it is reloaded after every change to detail lines and whenever either option
        ' changes.
        Me.cbbCuentas.DataSource = New DataView(ReporteCuentaTitulo.cuentas_contables(m.id, Me.rbBalance.Checked, Me.chkOcultar.Checked))
        Me.cbbCuentas.DisplayMember = "nombre"
        Me.cbbCuentas.ValueMember = "id"
    End Sub

    Private Sub cargar_detalle()
        ' Uses the hidden id of the first selected header; with no selection the detail grid keeps
        ' whatever it showed before.
        If Me.dgvEncabezado.SelectedRows.Count <> 0 Then
            Me.dgvDetalle.DataSource = New DataView(ReporteCuentaTitulo.lista(CInt(Me.dgvEncabezado.SelectedRows(0).Cells("id").Value)))
        End If
    End Sub

    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) _
            Handles btnGuardar.Click
        ' Column count and totals-at-start are already written to m by their own handlers; only
        ' text and the two flags are copied here.
        Me.m.nombre = Me.txtNombre.Text.Trim
        Me.m.descripcion = Me.txtDescripcion.Text.Trim
        Me.m.fiscal = Me.chkFiscal.Checked
        Me.m.mostrar_firma_contador = Me.chkFirma.Checked

        If nuevo_registro Then
            ' The insert gives m its id, which is why adding headers is enabled only after this
            ' branch and why Actualizado is raised with m.id afterwards.
            Me.m.insert()
            nuevo_registro = False
            Me.btnAgregarTitulo.Enabled = True
        Else
            Me.m.update()
        End If
        Me.btnGuardar.Enabled = False
        RaiseEvent Actualizado(Me.m.id)

        cargar_cuentas()
        cbbCuentas.Focus()
    End Sub

    Private Sub cambiosTexto(sender As Object, e As EventArgs) _
            Handles txtDescripcion.TextChanged, txtNombre.TextChanged
        ' Ignores the text assignments made in Load so that opening the form does not mark it as
        ' changed.
        If inicializado Then
            Me.btnGuardar.Enabled = True
        End If
    End Sub

    Private Sub dgvEncabezado_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) _
            Handles dgvEncabezado.CellFormatting
        ' The row's operacion value decides the style: headers with a calculation are shown bold,
        ' plain headers normal. Two fonts are created on every formatting call.
        Dim LetraNegrita As New Font(e.CellStyle.Font.Name, e.CellStyle.Font.Size, FontStyle.Bold)
        Dim LetraNormal As New Font(e.CellStyle.Font.Name, e.CellStyle.Font.Size)

        ' Reads operacion from the row being formatted, so every cell of a calculated row turns
        ' bold, not just the calculation column.
        Dim operacion As String = Utilidades.nz_string(Me.dgvEncabezado.Rows(e.RowIndex).Cells("operacion").Value)
        If operacion = "" Then
            e.CellStyle.Font = LetraNormal
        Else
            e.CellStyle.Font = LetraNegrita
        End If
    End Sub

    Private Sub dgvEncabezado_SelectionChanged(sender As Object, e As EventArgs) _
            Handles dgvEncabezado.SelectionChanged
        If inicializado Then cargar_detalle()
    End Sub

    Private Sub btnCerrar_Click(sender As Object, e As EventArgs) _
            Handles btnCerrar.Click
        ' Closes the header editor first when it is still open, then the form itself.
        Utilidades.cerrar_si_se_puede(Me.f_encabezado)
        Me.Close()
    End Sub

    Private Sub rbBalance_CheckedChanged(sender As Object, e As EventArgs) _
            Handles rbBalance.CheckedChanged
        ' Reloads the accounts because the query takes rbBalance.Checked.
        If inicializado Then
            cargar_cuentas()
        End If
    End Sub

    Private Sub btnAgregar_Click(sender As Object, e As EventArgs) _
            Handles btnAgregar.Click
        ' Nothing happens unless an account is chosen; a header must also be selected, and it must
        ' have no operacion, because detail lines cannot be attached to subtotal headers.
        If Me.cbbCuentas.SelectedIndex <> -1 Then
            If Me.dgvEncabezado.SelectedRows.Count = 0 Then
                MessageBox.Show("Seleccione un encabezado para agregarle el detalle.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            ' The header is loaded again from its id so that the subtotal check uses the stored
            ' operacion rather than the grid cell.
            Dim encabezado As New ReporteTitulo(CInt(Me.dgvEncabezado.SelectedRows(0).Cells(0).Value))
            If Not String.IsNullOrEmpty(encabezado.operacion) Then
                MessageBox.Show("No puede agregarle detalles a los subtotales.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            ' Integer.MinValue as id marks a new record, which insert() then stores, linked to the
            ' chosen account and the selected header.
            Dim ele As New ReporteCuentaTitulo(Integer.MinValue) With {
                .cuenta_contable = CInt(Me.cbbCuentas.SelectedValue),
                .titulo = Utilidades.nz_integer(Me.dgvEncabezado.SelectedRows(0).Cells("id").Value)
            }
            ele.insert()
            cargar_detalle()
            cargar_cuentas()


            ' When no accounts remain, the leftover text is cleared so the combo does not show an
            ' account that can no longer be chosen.
            If cbbCuentas.Items.Count = 0 Then
                cbbCuentas.Text = String.Empty
            End If
            cbbCuentas.Focus()
            cbbCuentas.SelectAll()
        End If
    End Sub

    Private Sub dgvDetalle_KeyDown(sender As Object, e As KeyEventArgs) _
            Handles dgvDetalle.KeyDown
        If e.KeyCode = Keys.Delete Then
            If Me.dgvDetalle.SelectedRows.Count <> 0 Then
                ' Any answer except No proceeds; each selected detail line is deleted by its id,
                ' and the grid and account list are reloaded once afterwards.
                If DialogResult.No <> MessageBox.Show("Desea eliminar las líneas seleccionadas?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then
                    For Each reg As DataGridViewRow In Me.dgvDetalle.SelectedRows
                        Dim tmp As New ReporteCuentaTitulo(CInt(reg.Cells("id").Value))
                        tmp.delete()
                    Next
                    cargar_detalle()
                    cargar_cuentas()
                End If
            End If
        End If
    End Sub

    Private Sub dgvEncabezado_KeyDown(sender As Object, e As KeyEventArgs) _
            Handles dgvEncabezado.KeyDown
        If e.KeyCode = Keys.Delete Then
            If Me.dgvEncabezado.SelectedRows.Count <> 0 Then
                ' Deletes every selected header by id, then reloads headers, details and accounts
                ' in that order, since the details depend on the header selection.
                If DialogResult.No <> MessageBox.Show("Desea eliminar las líneas seleccionadas?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then
                    For Each reg As DataGridViewRow In Me.dgvEncabezado.SelectedRows
                        Dim tmp As New ReporteTitulo(CInt(reg.Cells("id").Value))
                        tmp.delete()
                    Next
                    cargar_lineas()
                    cargar_detalle()
                    cargar_cuentas()
                End If
            End If
        End If
    End Sub

    Private Sub dgvEncabezado_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) _
            Handles dgvEncabezado.CellDoubleClick
        If Me.dgvEncabezado.SelectedRows.Count <> 0 Then
            ' Opens the editor modally for the report id and the selected header; when the editor
            ' raises Actualizado, encabezado_actualizado refreshes the grids.
            Me.f_encabezado = New EditarTituloReporteContablePersonalizado(m.id, CInt(Me.dgvEncabezado.SelectedRows(0).Cells("id").Value))
            Me.f_encabezado.ShowDialog()
            Me.f_encabezado.Focus()
        End If
    End Sub

    Private Sub btnAgregarTitulo_Click(sender As Object, e As EventArgs) _
            Handles btnAgregarTitulo.Click
        ' Integer.MinValue as header id opens the editor for a new header line.
        Me.f_encabezado = New EditarTituloReporteContablePersonalizado(m.id, Integer.MinValue)
        Me.f_encabezado.ShowDialog()
        Me.f_encabezado.Focus()
    End Sub

    'Abrir las página de filtros :
    Private Sub btnVer_Click(sender As Object, e As EventArgs) Handles btnVer.Click
        ' The date dialog must return OK, and its Seleccion event fills fecha_inicial and
        ' fecha_final. The scenario dialog appears only when filter scenarios exist, and
        ' cancelling it aborts the preview.
        f_rango = New SeleccionarRango("Seleccione el rango de fechas para el reporte", True)

        If DialogResult.OK = f_rango.ShowDialog() Then
            If ReportesContables.listaEscenariosFiltro.Count > 0 Then
                f_escenarios = New SeleccionarCategorias("Seleccione el escenario contable", False, ReportesContables.listaEscenariosReportes)
                If DialogResult.OK <> f_escenarios.ShowDialog() Then
                    Exit Sub
                End If
            End If

            Dim reporte As IReportSource
            Dim slot As New InlineReportSlot
            ' Both handlers are attached before Prepare: GetReportParameter supplies the parameter
            ' values, and render shows the preview once rendering completes.
            AddHandler slot.RenderCompleted, AddressOf render
            AddHandler slot.GetReportParameter, AddressOf GetReportParameter
            slot.ReportName = m.nombre
            Try
                'prepararReporte es de la clase FORMATO
                If Me.id = -1 Then
                    ' The report with id -1 is prepared with the fixed format key 140; every other
                    ' report uses its own id.
                    Formato.prepararReporte(Me.ReportManager1, slot, CStr(140))
                Else
                    Formato.prepararReporte(Me.ReportManager1, slot, CStr(Me.id))
                End If

                'Esto es para crear la tabla con los saldos y poder mandar todos los datos al reporte.
                'Solo se crea una vez.
                Me.ReportManager1.DataSources("Datos") = ReportesContables.personalizado(seleccion_escenarios, fecha_inicial, fecha_final, Nothing, Me.id.ToString)

                reporte = slot
                If IsNothing(reporte) Then Throw New Exception("No se pudo cargar el reporte.")
            Catch ex As Exception
                MessageBox.Show(ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End Try

            ' The Finally block restores the cursor whether Prepare succeeds or fails; a failure
            ' is shown as a plain message.
            Me.Cursor = Cursors.WaitCursor
            Try
                reporte.Prepare()
            Catch ex As Exception
                MessageBox.Show(ex.Message)
                Me.Cursor = Cursors.Default
            Finally
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub


    Private Sub render(ByVal sender As Object, ByVal e As EventArgs)
        ' The preview wraps the slot that raised the event, and its Export action is redirected to
        ' exportar_excel.
        Dim preview As New PreviewReport(CType(sender, InlineReportSlot))
        AddHandler preview.ReportViewer.Actions("Export").Executing, AddressOf exportar_excel
        preview.Show(Me)
    End Sub

    Private Sub GetReportParameter(ByVal sender As Object, ByVal e As GetReportParameterEventArgs)
        ' Values are held in three dictionaries by type; each report parameter takes its value
        ' from the first dictionary that holds its name, and each unknown name produces one
        ' message box.
        Dim parametros As New Dictionary(Of String, String)

        'Parámetros string
        parametros("del") = fecha_inicial.ToString("dd ""de"" MMMM ""de"" yyyy")
        parametros("al") = fecha_final.ToString("dd ""de"" MMMM ""de"" yyyy")
        parametros("empresa") = Sesion.empresa.razon
        parametros("nit") = Sesion.empresa.nit
        parametros("escenario") = ""
        parametros("nombre_reporte") = m.nombre
        parametros("nit_contador") = Sesion.empresa.contador_nit
        parametros("nombre_contador") = Sesion.empresa.contador_nombre
        ' The certification text is built from the company's configured text, the slot's report
        ' name (set to m.nombre in btnVer_Click) and the final date.
        parametros("certificacion") = ReporteContable.actualizarTextoCertificacionContable(Sesion.parametros.texto_nic, CType(sender, InlineReportSlot).ReportName, Me.fecha_final)

        'Parámetros integer
        Dim parametros_enteros As New Dictionary(Of String, Integer)
        ' The page number always starts at 1.
        parametros_enteros("folio") = 1

        Dim parametros_booleanos As New Dictionary(Of String, Boolean)
        parametros_booleanos("mostrar") = Sesion.parametros.mostrar_administrativo_estados_financieros

        For Each par As Parameter In e.Parameters
            If parametros.ContainsKey(par.Name) Then
                par.Value = parametros(par.Name)
            ElseIf parametros_enteros.ContainsKey(par.Name) Then
                par.Value = parametros_enteros(par.Name)
            ElseIf parametros_booleanos.ContainsKey(par.Name) Then
                par.Value = parametros_booleanos(par.Name)
            Else
                MessageBox.Show("No se pudo asignar el parámetro: " & par.Name, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        Next
    End Sub

    Private Sub chkFiscal_CheckedChanged(sender As Object, e As EventArgs) _
            Handles chkFiscal.CheckedChanged
        ' Unlike the text handlers this does not check inicializado, so it also fires during Load;
        ' Load disables Guardar again at its end.
        Me.btnGuardar.Enabled = True

    End Sub

    Private Sub chkFirma_CheckedChanged(sender As Object, e As EventArgs) Handles chkFirma.CheckedChanged
        Me.btnGuardar.Enabled = True
    End Sub

    Private Sub cbbColumnas_SelectedIndexChanged(sender As Object, e As EventArgs) _
            Handles cbbColumnas.SelectedIndexChanged
        If inicializado Then
            ' Stores the count in m right away, index 3 giving 4 columns; it reaches the database
            ' only when Guardar is pressed.
            m.cantidad_columnas = Me.cbbColumnas.SelectedIndex + 1
            Me.btnGuardar.Enabled = True
        End If
    End Sub

    Private Sub chkMostrarTotalesAlInicio_CheckedChanged(sender As Object, e As EventArgs) _
            Handles chkMostrarTotalesAlInicio.CheckedChanged
        If inicializado Then
            ' Written to m immediately and saved by the next update or insert.
            m.totales_al_inicio = Me.chkMostrarTotalesAlInicio.Checked
            Me.btnGuardar.Enabled = True
        End If
    End Sub

    Private Sub chkOcultar_CheckedChanged(sender As Object, e As EventArgs) _
            Handles chkOcultar.CheckedChanged
        ' Runs even during load, since it only reloads the account list and never enables Guardar.
        cargar_cuentas()
    End Sub

    Private Sub encabezado_actualizado(id As Object) Handles f_encabezado.Actualizado
        ' Reloads both grids, then selects the header with the id the editor reported and makes
        ' its Orden cell current; that selection change loads that header's details through
        ' dgvEncabezado_SelectionChanged.
        cargar_lineas()
        cargar_detalle()
        For Each reg As DataGridViewRow In Me.dgvEncabezado.Rows
            If CInt(reg.Cells("id").Value) = CInt(id) Then
                reg.Selected = True
                Me.dgvEncabezado.CurrentCell = reg.Cells(1)
                Exit For
            End If
        Next
    End Sub

    Private Sub exportar_excel(ByVal sender As Object, ByVal e As ExecutingEventArgs)
        ' The grid export is replaced by exporting the "Datos" source table that btnVer_Click
        ' filled.
        e.Handled = True 'Cancelar la acción predeterminada
        Sesion.exportar_reporte(Me.ReportManager1.DataSources("Datos"), "Exportado")
    End Sub

    Private Sub rango_seleccionado(ByVal del As Date, ByVal al As Date) _
            Handles f_rango.Seleccion
        fecha_inicial = del
        fecha_final = al
    End Sub

    Private Sub categorias_seleccionadas(ByVal seleccion As List(Of String)) _
            Handles f_escenarios.Seleccion
        ' An empty selection leaves the "< sin escenario >" marker; otherwise the first item
        ' decides, and the marker itself maps to an empty string.
        seleccion_escenarios = seleccion

        escenarioSeleccionado = "< sin escenario >"

        If seleccion_escenarios.Count > 0 Then
            If seleccion_escenarios(0) = "< sin escenario >" Then
                escenarioSeleccionado = String.Empty
            Else
                escenarioSeleccionado = seleccion_escenarios(0)
            End If
        End If
    End Sub

End Class
End Namespace
