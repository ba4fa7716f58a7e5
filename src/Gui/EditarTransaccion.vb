' A Windows Forms editor that loads or creates a bank transaction and shows it in its fields,
' writing each edit back into m once the form is initialized. Data comes into the controls on
' Load, flows back into m through change and validation handlers, and reaches the database only in
' guardar, which inserts or updates. Child forms for associated lines, journal lines, project and
' fund distributions and the attached image are opened from here, and their Actualizado events
' refresh the counts and totals shown. Two printouts, one for associated lines and one for the
' transaction, go through ReportManager1.
Namespace Gui
Public Class EditarTransaccion
    Inherits FormEdicion

#Region "Propiedades"
    ''' <summary>
    ''' Child editors are kept in fields so each is reused while still open and its update events
    ''' can be handled here.
    ''' </summary>
    Private WithEvents f_lineas As EditarLineasTransacciones
    Private WithEvents f_partida As EditarLineasPoliza
    Private WithEvents f_lineas_proyecto As RepartirEnProyectos
    Private WithEvents f_lineas_fondos As RepartirEnFondos
    ''' <summary>
    ''' The transaction being edited; every field handler writes into it and guardar saves it.
    ''' </summary>
    Dim m As Transaccion
    ''' <summary>
    ''' Raised after each successful save so listeners can refresh amounts that depend on this
    ''' transaction.
    ''' </summary>
    Public Event MontoActualizado()
    ''' <summary>
    ''' Set by imprimir_transaccion just before the report is prepared and read back when the report
    ''' asks for its parameters.
    ''' </summary>
    Private _no_negociable As Boolean
    Dim f_imagen As SeleccionarImagen
    Dim formatoMoneda As String
    ''' <summary>
    ''' Sum of the associated lines; when it differs from m.monto the warning label is shown.
    ''' </summary>
    Public totalAsociado As Decimal = 0D
    ''' <summary>
    ''' Debit, credit and line totals of the journal entry, reloaded from the database after the
    ''' journal editor reports a change.
    ''' </summary>
    Dim total_partida As TotalPartida
    ''' <summary>
    ''' The bank account's currency, passed to the associated-lines editor.
    ''' </summary>
    Dim moneda As Moneda

#End Region

#Region "Contructores"

    ''' <summary>
    ''' Integer.MinValue is the marker for a new transaction; any other id loads an existing one on
    ''' Load.
    ''' </summary>
    Public Sub New(Optional id As Integer = Integer.MinValue)

        ' Llamada necesaria para el diseñador.
        InitializeComponent()
        txtMonto.Formato = "#,##0.00;(#,##0.00);0.00"

        txtTasa.decimales = Constantes.decimales_tasa
        txtTasa.Formato = FMonedaTasa


        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        aplicar_permisos()

        ' Suggests names already used on earlier transactions as the user types.
        txtNombre.AutoCompleteMode = AutoCompleteMode.SuggestAppend
        txtNombre.AutoCompleteSource = AutoCompleteSource.CustomSource
        txtNombre.AutoCompleteCustomSource = Transaccion.lista_nombres

        nuevo_registro = id = Integer.MinValue
        If Not nuevo_registro Then
            Me.id = id
        End If


        ' Fixed after InitializeComponent so it overrides whatever size the designer set.
        Me.Size = New Size(755, 525)
        Me.Icon = My.Resources.compras
    End Sub

#End Region

#Region "Métodos"
    ''' <summary>
    ''' Field handlers ignore events until inicializado is set at the end, so filling the controls
    ''' here does not write back into m.
    ''' </summary>
    Private Sub EditarTransaccion_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Both combo lists are filled first because inicializar and the edit branch read or set
        ' their SelectedValue.
        cargar_tipos()
        cargar_cuentas()
        If nuevo_registro Then
            inicializar()
        Else
            m = New Transaccion(id)
            With m
                txtNombre.Text = .nombre
                cbbTipo.SelectedValue = .tipo_documento
                ' The category list depends on the document type, and it resets the selection to
                ' the unassociated category, so the stored category is set only after this call.
                actualizarCategorias()
                txtNumero.Text = .numero
                txtEmision.Fecha = .emision
                txtConcepto.Text = .concepto
                txtMonto.Numero = .monto
                cbbTipo.SelectedValue = .tipo_documento
                cbbCuenta.SelectedValue = .cuenta_bancaria
                chbConciliada.Checked = .conciliada
                chbImpresa.Checked = .impresa
                chbanulado.Checked = .anulado
                cbbCategoria.SelectedValue = .categoria
                txtTasa.Numero = .tasa_dolares

                btnLineas.Enabled = True
                lblLineas.numero = .total_lineas

                btnLineasPartida.Enabled = True
                btnLineasFondos.Enabled = True
                btnImagen.Enabled = True
                btnVer.Enabled = True
                ' Comparing the stored amount with the stored associated total decides whether the
                ' mismatch warning starts out visible.
                totalAsociado = .total_asociado
                total_partida = New TotalPartida(.id)
                comparar_montos()
                actualizar_totales_partida()
                btnLineasProyectos.Enabled = True
            End With

        End If

        ' Runs for both branches, since m has been created either by the constructor call above or
        ' by inicializar.
        lblProyectos.numero = m.cantidad_lineas_proyectos
        lblFondos.numero = m.cantidad_lineas_fondos
        formatoMoneda = FMoneda
        ' The currency comes from the transaction's bank account; dollar accounts get a
        ' dollar-sign format.
        moneda = New CuentaBancaria(m.cuenta_bancaria).ref_moneda
        If moneda.id = Monedas.Dolares Then
            formatoMoneda = "$#,##0.00;($#,##0.00)"
        End If

        ' If the currency lookup fails with IdNoEncontradoException, the user is told to create a
        ' bank account first and the form closes.
        Try
            lblMoneda.Text = moneda.plural
        Catch ex As Dal.IdNoEncontradoException
            MessageBox.Show("No se encontraron cuentas bancarias, por favor cree una nueva antes de ingresar transacciones.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.Close()
        End Try
        ' m's default member, given whether the record is new, supplies the window title.
        Me.Text = m(nuevo_registro)

        inicializado = True
    End Sub

    ''' <summary>
    ''' Prepares a blank transaction, both on first open and after a save-and-new.
    ''' </summary>
    Private Sub inicializar()
        nuevo_registro = True
        Dim no_tran As String = String.Empty
        ' After a save-and-new, the previous number is incremented with inc_correl; on first open
        ' m is still Nothing, so the number comes from Transaccion.siguiente for the selected type
        ' and account.
        If Not IsNothing(m) Then
            no_tran = Utilidades.inc_correl(m.numero)
        End If
        m = New Transaccion()
        total_partida = New TotalPartida()
        actualizar_totales_partida()
        With m
            .tipo_documento = cbbTipo.SelectedValue
            actualizarCategorias()
            .cuenta_bancaria = cbbCuenta.SelectedValue
            If String.IsNullOrEmpty(no_tran) Then
                no_tran = Transaccion.siguiente(m.tipo_documento, m.cuenta_bancaria)
            End If
            txtNumero.Text = no_tran
            .numero = txtNumero.Text

            .nombre = txtNombre.Text.Trim()
            .emision = txtEmision.Fecha
            .concepto = txtConcepto.Text.Trim()
            .monto = txtMonto.Numero
            ' A new transaction starts with the associated total equal to its amount, so no
            ' mismatch warning appears.
            totalAsociado = .monto
            .categoria = Utilidades.nz_integer(cbbCategoria.SelectedValue)
            ' The exchange rate defaults to the session parameter and can then be edited in
            ' txtTasa.
            .tasa_dolares = Sesion.parametros.tasa_dolares
            txtTasa.Numero = .tasa_dolares

            Me.chbConciliada.Checked = False
            .conciliada = Me.chbConciliada.Checked
            Me.chbanulado.Checked = False
            .anulado = Me.chbanulado.Checked
            Me.chbImpresa.Checked = False
            .impresa = Me.chbImpresa.Checked
            .usuario = Dal.Pg.ConnString.usuario
            ' Emission and accounting dates both take the server's date, replacing the value read
            ' from txtEmision a few lines above.
            .fecha_operacion = Dal.Pg.Servidor.fecha()
            .emision = .fecha_operacion
            txtEmision.Fecha = m.emision
            .fecha_contable = .fecha_operacion
            lblLineas.numero = 0
        End With
        ' Associated and journal lines need a saved id, so these stay disabled until guardar
        ' succeeds.
        btnLineas.Enabled = False
        btnLineasPartida.Enabled = False
    End Sub

    ''' <summary>
    ''' Users without the journal-entries task do not see the journal totals group at all.
    ''' </summary>
    Private Sub aplicar_permisos()
        If Not Sesion.permitidos.tareaPermitida(Tarea.Tareas.PartidasContables) Then
            flpDerecha.Controls.Remove(grTotalesPartida)
        End If
    End Sub

    Private Sub cargar_tipos()
        With cbbTipo
            .DataSource = Sesion.lista_tipos_transacciones()
            .ValueMember = "id"
            .DisplayMember = "nombre"
        End With
    End Sub

    Private Sub cargar_cuentas()
        With cbbCuenta
            .DataSource = CuentaBancaria.lista_combobox()
            .ValueMember = "id"
            .DisplayMember = "nombre"
        End With
    End Sub

    ''' <summary>
    ''' A document type with a positive saldo lists income categories; zero or negative lists
    ''' expense categories. In both cases the matching unassociated category is preselected.
    ''' </summary>
    Private Sub actualizarCategorias()
        Dim tipo As String = Transaccion.CategoriaTipo.Egresos
        Dim id As Integer = Transaccion.CategoriaNoAsociada.Egresos
        Dim tipo_doc As New TipoDocumento(Utilidades.nz_integer(cbbTipo.SelectedValue))
        If tipo_doc.saldo > 0 Then
            tipo = Transaccion.CategoriaTipo.Ingresos
            id = Transaccion.CategoriaNoAsociada.Ingresos
        End If
        With cbbCategoria
            .DataSource = Transaccion.lista_categorias(tipo)
            .ValueMember = "id"
            .DisplayMember = "nombre"
            .SelectedValue = id
        End With
    End Sub

    ''' <summary>
    ''' Opens the associated-lines editor with the current transaction, its associated total and
    ''' currency, or brings the existing one to the front.
    ''' </summary>
    Private Sub ver_lineas()
        If Not Utilidades.se_puede_abrir(f_lineas) Then
            f_lineas = New EditarLineasTransacciones(m, totalAsociado, moneda, True, Me)
        End If
        f_lineas.Show()
        f_lineas.Focus()
    End Sub

    ''' <summary>
    ''' Example: associated lines totalling 150 against an amount of 100 show the warning;
    ''' corregir_monto then sets the amount to 150 and hides it.
    ''' </summary>
    Private Sub comparar_montos()
        lblAviso.Visible = totalAsociado <> m.monto
    End Sub

    Private Sub corregir_monto()
        m.monto = totalAsociado
        txtMonto.Numero = m.monto
        comparar_montos()
    End Sub

    Private Sub actualizar_totales_partida()
        With total_partida
            lblDebe.Moneda = total_partida.debe
            lblHaber.Moneda = total_partida.haber
            ' The journal's balance, as in the other editors; m.saldo is the sign of the document
            ' type, not an amount.
            lblSaldo.Moneda = .debe - .haber
            lblLineasPartida.numero = total_partida.lineas
        End With
    End Sub

    ''' <summary>
    ''' Checks the journal permission again before opening, since the F2 shortcut reaches here as
    ''' well as the button.
    ''' </summary>
    Private Sub ver_lineas_partida()
        If Permiso.permitido(Tarea.Tareas.PartidasContables) Then
            If Not Utilidades.se_puede_abrir(f_partida) Then
                f_partida = New EditarLineasPoliza(m)
            End If
            f_partida.Show()
            f_partida.Focus()
        End If
    End Sub

    ''' <summary>
    ''' The button's state is the guard here, so the F4 shortcut does nothing before the transaction
    ''' is saved.
    ''' </summary>
    Private Sub ver_lineas_proyecto()
        If btnLineasProyectos.Enabled Then
            If Not Utilidades.se_puede_abrir(f_lineas_proyecto) Then
                f_lineas_proyecto = New RepartirEnProyectos(m, True)
            End If
            f_lineas_proyecto.Show()
            f_lineas_proyecto.Focus()
        End If
    End Sub

    Private Sub ver_lineas_fondos()
        If btnLineasFondos.Enabled Then
            If Not Utilidades.se_puede_abrir(f_lineas_fondos) Then
                f_lineas_fondos = New RepartirEnFondos(m, True)
            End If
            f_lineas_fondos.Show()
            f_lineas_fondos.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Checks that the number and emission date are filled in, then inserts or updates. Afterwards
    ''' it enables the dependent buttons, refreshes the totals of open distribution editors, and
    ''' either starts a fresh transaction or stays on this one.
    ''' </summary>
    Protected Overrides Sub guardar(nuevo As Boolean)
        If String.IsNullOrEmpty(m.numero) Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Número"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtNumero.Focus()
            Exit Sub
        End If
        If m.emision = Nothing Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Emisión"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtEmision.Focus()
            Exit Sub
        End If


        Try
            ' The series is set from the bank account on every save, so a change of account is
            ' reflected.
            m.serie = Transaccion.numeroCuentaParaSerie(m.cuenta_bancaria)
            If nuevo_registro Then
                m.insert()
                Me.id = m.id
                Me.Text = m(nuevo_registro)
            Else
                m.update()
            End If
            ' OnActualizado and MontoActualizado both fire after the save succeeds.
            OnActualizado(m.id)
            RaiseEvent MontoActualizado()
            btnLineasPartida.Enabled = True
            btnImagen.Enabled = True
            btnVer.Enabled = True
            btnLineasProyectos.Enabled = True
            btnLineasFondos.Enabled = True
            ' Open distribution editors get the amount still to be assigned, which may have
            ' changed with the saved amount.
            If Utilidades.se_puede_abrir(f_lineas_proyecto) Then
                f_lineas_proyecto.lblTotal.Moneda = m.por_asignar_a_proyectos
            End If
            If Utilidades.se_puede_abrir(f_lineas_fondos) Then
                f_lineas_fondos.lblTotal.Moneda = m.por_asignar_a_fondos
            End If
            ' Only edits of a transaction that already has journal lines offer to review the
            ' journal; the message box is shown only when both conditions hold.
            If Not nuevo_registro And total_partida.lineas > 0 AndAlso
                DialogResult.Yes = MessageBox.Show("El documento ha cambiado ¿desea revisar la partida?", Application.ProductName, MessageBoxButtons.YesNo) Then
                ver_lineas_partida()
            End If
            ' Cleared only after the review prompt, because that prompt depends on whether the
            ' record was new.
            nuevo_registro = False
            If nuevo Then
                inicializar()
                reset(cbbTipo)
                ' An open associated-lines editor is pointed at the new blank transaction so it no
                ' longer edits the saved one.
                If Not IsNothing(f_lineas) Then
                    f_lineas.inicializar(m, totalAsociado, moneda, True, Me)
                End If
            Else
                reset(btnLineas)
            End If
        Catch ex As MesCerradoException
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Catch ex As Dal.LlaveDuplicadaException
            ' A duplicate key means the number is already taken; focus returns to the number with
            ' its text selected for correction.
            MessageBox.Show("El número ya existe.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtNumero.Focus()
            txtNumero.SelectAll()
        Catch ex As Dal.Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Reconciliation goes through m.conciliar instead of setting a field directly.
    ''' </summary>
    Private Sub chbConciliada_CheckedChanged(sender As Object, e As EventArgs) Handles chbConciliada.CheckedChanged
        If inicializado Then
            m.conciliar(chbConciliada.Checked, True)
        End If
    End Sub

    Private Sub txtNombre_TextChanged(sender As Object, e As EventArgs) Handles txtNombre.TextChanged
        If inicializado Then
            m.nombre = txtNombre.Text
        End If
    End Sub

    ''' <summary>
    ''' The title also shows the number, so it is rebuilt on each keystroke.
    ''' </summary>
    Private Sub txtNumero_TextChanged(sender As Object, e As EventArgs) Handles txtNumero.TextChanged
        If inicializado Then
            m.numero = txtNumero.Text
            Me.Text = m(nuevo_registro)
        End If
    End Sub

    Private Sub txtEmision_Validated(sender As Object, e As EventArgs) Handles txtEmision.Validated
        If inicializado Then
            m.emision = txtEmision.Fecha
        End If
    End Sub

    Private Sub txtConcepto_TextChanged(sender As Object, e As EventArgs) Handles txtConcepto.TextChanged
        If inicializado Then
            m.concepto = txtConcepto.Text
        End If
    End Sub

    ''' <summary>
    ''' Amount and rate are taken on Validated, after the formatted text box has finished parsing,
    ''' not on every keystroke.
    ''' </summary>
    Private Sub txtMonto_Validated(sender As Object, e As EventArgs) Handles txtMonto.Validated
        If inicializado Then
            m.monto = txtMonto.Numero
            comparar_montos()
        End If
    End Sub

    Private Sub txtTasa_Validated(sender As Object, e As EventArgs) Handles txtTasa.Validated
        If inicializado Then
            m.tasa_dolares = txtTasa.Numero
        End If
    End Sub

    ''' <summary>
    ''' Changing the type assigns a new suggested number and reloads the categories, which discards
    ''' the current category choice.
    ''' </summary>
    Private Sub cbbTipo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbTipo.SelectedIndexChanged
        If inicializado Then
            m.tipo_documento = cbbTipo.SelectedValue
            Me.Text = m(nuevo_registro)
            txtNumero.Text = Transaccion.siguiente(m.tipo_documento, m.cuenta_bancaria)
            actualizarCategorias()
        End If
    End Sub

    ''' <summary>
    ''' Changing the account updates the currency label and the suggested number, since
    ''' Transaccion.siguiente takes the account as well as the type.
    ''' </summary>
    Private Sub cbbCuenta_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbCuenta.SelectedIndexChanged
        If inicializado Then
            m.cuenta_bancaria = cbbCuenta.SelectedValue
            Dim cuenta As CuentaBancaria = New CuentaBancaria(m.cuenta_bancaria)
            lblMoneda.Text = cuenta.ref_moneda.plural
            txtNumero.Text = Transaccion.siguiente(m.tipo_documento, m.cuenta_bancaria)
        End If
    End Sub

    ''' <summary>
    ''' Voiding a transaction with no name fills in "ANULADO"; an existing name is kept.
    ''' </summary>
    Private Sub chbanulado_CheckedChanged(sender As Object, e As EventArgs) Handles chbanulado.CheckedChanged
        If inicializado Then
            m.anulado = chbanulado.Checked
            If m.anulado And String.IsNullOrEmpty(m.nombre) Then
                m.nombre = "ANULADO"
                txtNombre.Text = m.nombre
            End If
        End If
    End Sub

    Private Sub chbImpresa_CheckedChanged(sender As Object, e As EventArgs) Handles chbImpresa.CheckedChanged
        If inicializado Then
            m.impresa = chbImpresa.Checked
        End If
    End Sub

    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        guardar(False)
    End Sub

    Private Sub btnGuardarNuevo_Click(sender As Object, e As EventArgs) Handles btnGuardarNuevo.Click
        guardar(True)
    End Sub

    Private Sub btnLineas_Click(sender As Object, e As EventArgs) Handles btnLineas.Click
        ver_lineas()
    End Sub

    Private Sub EditarTransaccion_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Utilidades.cerrar_si_se_puede(f_lineas)
        Utilidades.cerrar_si_se_puede(f_partida)
        Utilidades.cerrar_si_se_puede(f_imagen)
        Utilidades.cerrar_si_se_puede(f_lineas_proyecto)
        Utilidades.cerrar_si_se_puede(f_lineas_fondos)
    End Sub

    ''' <summary>
    ''' F1 associated lines, F2 journal, F4 projects, F6 funds, Ctrl+Enter corrects the amount,
    ''' Ctrl+P prints; each opener except F4 checks its button here.
    ''' </summary>
    Private Sub EditarTransaccion_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.F1 And btnLineas.Enabled Then
            ver_lineas()
        End If
        If e.KeyCode = Keys.F2 And btnLineasPartida.Enabled Then
            ver_lineas_partida()
        End If
        ' F4 is marked handled, and its button check is inside ver_lineas_proyecto.
        If e.KeyCode = Keys.F4 Then
            e.Handled = True
            ver_lineas_proyecto()
        End If
        If e.KeyCode = Keys.F6 And btnLineasFondos.Enabled Then
            ver_lineas_fondos()
        End If
        If e.KeyCode = Keys.Enter And e.Control Then
            corregir_monto()
        End If
        If e.KeyCode = Keys.P And e.Control Then
            imprimir_transaccion()
        End If
    End Sub

    Private Sub lblAviso_Click(sender As Object, e As EventArgs) Handles lblAviso.Click
        corregir_monto()
    End Sub

    Private Sub btnLineasPartida_Click(sender As Object, e As EventArgs) Handles btnLineasPartida.Click
        ver_lineas_partida()
    End Sub


    Private Sub btnLineasFondos_Click(sender As Object, e As EventArgs) Handles btnLineasFondos.Click
        ver_lineas_fondos()
    End Sub


    Private Sub btnImprimir_Click(sender As Object, e As EventArgs) Handles btnImprimir.Click
        imprimir_transaccion()
    End Sub
    ''' <summary>
    ''' Fills an empty concept with the one returned by Transaccion.ultimo_concepto for this name; a
    ''' concept the user has typed is never replaced.
    ''' </summary>
    Private Sub txtNombre_Validated(sender As Object, e As EventArgs) Handles txtNombre.Validated
        If inicializado Then
            If String.IsNullOrEmpty(txtConcepto.Text) Then
                txtConcepto.Text = Transaccion.ultimo_concepto(m.nombre)
            End If
        End If
    End Sub

    Private Sub btnAsociados_Click(sender As Object, e As EventArgs) Handles btnAsociados.Click
        imprimir_asociados()
    End Sub
    Private Sub btnImagen_Click(sender As Object, e As EventArgs) Handles btnImagen.Click
        If Not Utilidades.se_puede_abrir(f_imagen) Then
            f_imagen = New SeleccionarImagen(m, SeleccionarImagen.tipoImagen.PDF)
        End If
        f_imagen.Show()
        f_imagen.Focus()
    End Sub
    ''' <summary>
    ''' If the attached file is not found, the image selector opens so one can be attached; other
    ''' errors are only shown.
    ''' </summary>
    Private Sub btnVer_Click(sender As Object, e As EventArgs) Handles btnVer.Click
        Try
            Sesion.verImagen(m)
        Catch ex As IO.FileNotFoundException
            If Not Utilidades.se_puede_abrir(f_imagen) Then
                f_imagen = New SeleccionarImagen(m, SeleccionarImagen.tipoImagen.PDF)
            End If
            f_imagen.Show()
            f_imagen.Focus()
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub btnLineasProyectos_Click(sender As Object, e As EventArgs) Handles btnLineasProyectos.Click
        ver_lineas_proyecto()
    End Sub

    ''' <summary>
    ''' Bound to SelectedValueChanged, despite the handler's name.
    ''' </summary>
    Private Sub cbbCategoria_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbCategoria.SelectedValueChanged
        If inicializado Then
            m.categoria = Utilidades.nz_integer(cbbCategoria.SelectedValue)
        End If
    End Sub

    ''' <summary>
    ''' The associated-lines editor changed the lines, so the count and total are read again from m
    ''' and the warning is rechecked.
    ''' </summary>
    Private Sub lineas_actualizadas() Handles f_lineas.actualizado
        lblLineas.numero = m.total_lineas
        totalAsociado = m.total_asociado
        comparar_montos()
    End Sub

    ''' <summary>
    ''' Journal totals are reloaded from the database by transaction id, not adjusted in memory.
    ''' </summary>
    Private Sub partida_actualizada() Handles f_partida.Actualizado
        total_partida = New TotalPartida(m.id)
        actualizar_totales_partida()
    End Sub


    Private Sub proyectosActualizado() Handles f_lineas_proyecto.Actualizado
        lblProyectos.numero = m.cantidad_lineas_proyectos
    End Sub

    Private Sub fondosActualizado() Handles f_lineas_fondos.Actualizado
        lblFondos.numero = m.cantidad_lineas_fondos
    End Sub

    ''' <summary>
    ''' Prints the associated lines from m.lineas(); with no rows it stops with a message. Prepare
    ''' starts rendering, and the preview is shown in AsociadosRenderCompleted.
    ''' </summary>
    Private Sub imprimir_asociados()
        Dim dtdatos As DataTable = m.lineas().Table

        If dtdatos.Rows.Count = 0 Then
            MessageBox.Show("No se encontraron datos.", Application.ProductName, MessageBoxButtons.OK)
            Exit Sub
        End If
        ReportManager1.DataSources("Datos") = dtdatos
        If Not IsNothing(Asociados) Then
            Try

                Asociados.Prepare()
            Catch ex As Exception
                MessageBox.Show(ex.Message)
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Supplies the transaction number to the associated-lines report.
    ''' </summary>
    Private Sub Asociados_GetReportParameter(sender As Object, e As PerpetuumSoft.Reporting.Components.GetReportParameterEventArgs) Handles Asociados.GetReportParameter
        e.Parameters("transaccion").Value = m.numero
    End Sub

    Private Sub AsociadosRenderCompleted(sender As Object, e As EventArgs) Handles Asociados.RenderCompleted
        Try
            Dim vista As New PreviewReport(Asociados)
            vista.Show(Me)
        Catch ex As InvalidOperationException

        End Try
    End Sub

    Private WithEvents ImpresionTransaccion As New PerpetuumSoft.Reporting.Components.InlineReportSlot
    ''' <summary>
    ''' Only cheques ask about printing as non-negotiable; the flag is reset first so other document
    ''' types always print with it off.
    ''' </summary>
    Private Sub imprimir_transaccion()
        _no_negociable = False
        If m.tipo_documento = TiposDocumento.Cheque Then
            If DialogResult.Yes = MessageBox.Show("¿Imprimir como no negociable?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then
                _no_negociable = True
            End If
        End If
        Try
            ' Clearing the data sources drops whatever another printout left under "Datos" before
            ' this transaction's data is added.
            ReportManager1.DataSources.Clear()
            ReportManager1.DataSources.Add("Datos", CuentaBancaria.imprimirTransacciones(m.id))
            Dim cuenta_bancaria As New CuentaBancaria(m.cuenta_bancaria)
            ' The report template comes from the bank account: one format for cheques and another
            ' for every other document type.
            If m.tipo_documento = TiposDocumento.Cheque Then
                ImpresionTransaccion.DocumentStream = cuenta_bancaria.formato_cheques
            Else
                ImpresionTransaccion.DocumentStream = cuenta_bancaria.formato_otros
            End If

            ReportManager1.Reports.Add(ImpresionTransaccion)
            ImpresionTransaccion.Prepare()
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Each parameter is set in its own Try so that a template lacking one is reported by name
    ''' while the others are still set.
    ''' </summary>
    Private Sub Al_Contables_GetReportParameter(sender As Object, e As PerpetuumSoft.Reporting.Components.GetReportParameterEventArgs) Handles ImpresionTransaccion.GetReportParameter
        ' Set the report parameter value.
        Try
            e.Parameters("no_negociable").Value = _no_negociable
        Catch ex As NullReferenceException
            MessageBox.Show("Falta el parámetro: no_negociable", My.Application.Info.Title,
               MessageBoxButtons.OK,
               MessageBoxIcon.Information)
        End Try
        Try
            e.Parameters("ubicacion").Value = Sesion.empresa.ubicacion
        Catch ex As NullReferenceException
            MessageBox.Show("Falta el parámetro: ubicacion", My.Application.Info.Title,
               MessageBoxButtons.OK,
               MessageBoxIcon.Information)
        End Try

        Try
            e.Parameters("imprimir_partidas_asociados_transaccion").Value = Sesion.parametros.imprimir_partidas_asociados_transaccion
        Catch ex As NullReferenceException
            MessageBox.Show("Falta el parámetro: imprimir_partidas_asociados_transaccion", My.Application.Info.Title,
               MessageBoxButtons.OK,
               MessageBoxIcon.Information)
        End Try
    End Sub

    ''' <summary>
    ''' The preview opens only once rendering has finished, owned by this form.
    ''' </summary>
    Private Sub ImpresionTransaccionRenderCompleted(sender As Object, e As EventArgs) Handles ImpresionTransaccion.RenderCompleted
        Try
            Dim vista As New PreviewReport(ImpresionTransaccion)
            vista.Show(Me)
        Catch ex As InvalidOperationException

        End Try
    End Sub
#End Region
End Class
End Namespace
