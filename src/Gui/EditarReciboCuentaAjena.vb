' Provides a window for creating or editing a Recibo, and keeps that receipt object in step with
' the form's fields as the user types. The constructor first fills the currency combo, then either
' builds a blank receipt or loads an existing one, and only at the end sets inicializado, so
' change handlers ignore the values written during loading. Amounts are held in both the primary
' currency and dollars, with one side recomputed from the other through the exchange rate. Saving
' checks the data, then inserts or updates and raises OnActualizado. Client, project-line and
' image child windows are opened on demand, reused while open, and closed with this form.
Imports System.ComponentModel
Imports System.IO
Imports PerpetuumSoft.Reporting.Components

Namespace Gui
Public Class EditarReciboCuentaAjena

    ''' <summary>
    ''' The receipt being edited; the field handlers write into it directly, and guardar persists
    ''' it.
    ''' </summary>
    Private m As Recibo
    Private formatoMoneda As String = Constantes.FMoneda
    ''' <summary>
    ''' Set when the NIT text changes after loading, and cleared once a lookup has run, so the
    ''' lookup runs only on real edits.
    ''' </summary>
    Private nit_modificado As Boolean = False
    ''' <summary>
    ''' Declared WithEvents so that the Actualizado events of these child windows reach
    ''' actualizar_lineas and clienteSeleccionado.
    ''' </summary>
    Private WithEvents f_lineas As RepartirEnProyectos
    Private WithEvents f_cliente As EditarContacto
    Private WithEvents f_clientes As Contactos
    Private f_imagen As SeleccionarImagen

    ''' <summary>
    ''' Integer.MinValue is the marker for a new receipt; any other id loads an existing record.
    ''' </summary>
    Public Sub New(Optional ByVal id As Integer = Integer.MinValue)

        MyBase.New()

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' The size is set after InitializeComponent, so it takes precedence over the designer's
        ' size.
        Size = New Size(705, 510)

        Me.id = id
        Me.nuevo_registro = id = Integer.MinValue

        Try
            ' The combo must have its items before inicializar or cargarDatos sets SelectedIndex,
            ' or setting index 0 or 1 would fail.
            cargarCbbs()
        Catch ex As Exception
            Close()
            Exit Sub
        End Try
        txtTasa.decimales = Constantes.decimales_tasa
        txtTasa.Formato = Constantes.FMonedaTasa

        If nuevo_registro Then
            ' While inicializado is still False, the SelectedIndexChanged and TextChanged events
            ' fired here return early, so m is set directly instead of through the handlers.
            inicializar()
        Else
            cargarDatos()
        End If
        Text = m.titulo(nuevo_registro)

        Icon = My.Resources.clientes
        inicializado = True
    End Sub

    ''' <summary>
    ''' The document type, emission date (the server's date) and dollar rate (from the session
    ''' parameters) are preset, and the primary currency is selected.
    ''' </summary>
    Private Sub inicializar()
        m = New Recibo
        nuevo_registro = True

        m.tipodoc = 33
        Dim g = Sesion.parametros
        With m
            .fecha_emision = Dal.Pg.Servidor.fecha
            txtEmision.fecha = .fecha_emision
            cbbMoneda.SelectedIndex = 0
            .es_dolarizado = False
            .tasa_dolares = g.tasa_dolares
            txtTasa.numero = .tasa_dolares
            formatoMoneda = Constantes.FMoneda
            txtMonto.Formato = formatoMoneda
        End With

        txtNit.Focus()
        Text = m.titulo(nuevo_registro)
    End Sub

    ''' <summary>
    ''' Setting txtNit.Text here does not mark the NIT as modified, because inicializado is still
    ''' False, so leaving the field does not trigger a lookup and the stored name is kept.
    ''' </summary>
    Private Sub cargarDatos()
        m = New Recibo(id)
        btnLineas.Enabled = True
        btnGuardar.Enabled = False
        With m
            txtNit.Text = .nit
            txtNombre.Text = .nombre

            ' A negative client id means no client is linked, so edit and remove stay disabled.
            If .cliente >= 0 Then
                lblCliente.Text = .ref_cliente.nombre_completo
                btnEditar.Enabled = True
                btnQuitar.Enabled = True
            Else
                btnEditar.Enabled = False
                btnQuitar.Enabled = False
            End If

            txtSerie.Text = .serie
            txtNumero.Text = .numero
            txtEmision.fecha = .fecha_emision
            txtDescripcion.Text = .concepto
            txtTasa.numero = .tasa_dolares

            ' Selecting combo index 1 means dollars, so the dollar amount is shown with a dollar
            ' format; otherwise the local amount is shown.
            If m.es_dolarizado Then
                cbbMoneda.SelectedIndex = 1
                formatoMoneda = "$#,##0.00;($#,##0.00)"
                txtMonto.Formato = formatoMoneda
                txtMonto.numero = .monto_dolares
            Else
                cbbMoneda.SelectedIndex = 0
                formatoMoneda = Constantes.FMoneda
                txtMonto.Formato = formatoMoneda
                txtMonto.numero = .monto
            End If
            lblTotalLineas.numero = m.cantidad_lineas_proyectos
            btnImagen.Enabled = True
            btnVer.Enabled = True
        End With
    End Sub

    ''' <summary>
    ''' The index order matters: 0 is the primary currency and 1 is dollars, and the index is read
    ''' that way wherever the currency is chosen.
    ''' </summary>
    Private Sub cargarCbbs()
        With cbbMoneda
            .Items.Add(Sesion.MonedaPrimaria.plural)
            .Items.Add("Dólares")
        End With
    End Sub

    Private Sub ver_lineas()
        If btnLineas.Enabled Then

            If Not se_puede_abrir(f_lineas) Then
                f_lineas = New RepartirEnProyectos(m, True)
            End If
            f_lineas.Show()
            f_lineas.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Checks the number, then the date, then the client, and stops at the first missing one,
    ''' putting focus on that field. A date of #12:00:00 AM# is the default Date (day 1/1/0001), so
    ''' it means no date was entered. A client of 0 or Integer.MinValue counts as none.
    ''' </summary>
    Private Function comprobarDatos() As Boolean
        If String.IsNullOrEmpty(m.numero) Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Número"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            txtNumero.Focus()
            Return False
        ElseIf m.fecha_emision = #12:00:00 AM# Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Fecha"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            txtEmision.Focus()
            Return False
        ElseIf m.cliente = 0 Or m.cliente = Integer.MinValue Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Cliente"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            btnBuscar.Focus()
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' For a new receipt the user, operation date and accounting date are filled in before insert.
    ''' The id it returns turns the form into edit mode and enables the lines, view and image
    ''' buttons, as cargarDatos does for existing records.
    ''' </summary>
    Protected Overrides Sub guardar()
        If Not comprobarDatos() Then Exit Sub

        Try
            If nuevo_registro Then
                m.usuario = Dal.Pg.ConnString.usuario
                m.fecha_operacion = Dal.Pg.Servidor.fecha
                m.fecha_contable = m.fecha_emision
                m.insert()
                id = m.id
                nuevo_registro = False
                btnLineas.Enabled = True
                Text = m.titulo(nuevo_registro)
                btnVer.Enabled = True
                btnImagen.Enabled = True
                reset(btnLineas)
            Else
                m.update()
                Text = m.titulo(nuevo_registro)
                reset(btnLineas)
            End If
            ' Raised after a successful insert or update, but not when one of the exceptions below
            ' is caught.
            OnActualizado(m.id)
        Catch ex As MesCerradoException
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)

        Catch ex As Dal.LlaveDuplicadaException
            MessageBox.Show("El número ya existe para el NIT ingresado, por favor ingrese uno nuevo.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            txtNumero.Focus()
            txtNumero.SelectAll()
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)

        End Try
    End Sub

    Private Sub cbbMoneda_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbMoneda.SelectedIndexChanged
        If Not inicializado Then Exit Sub
        ' Only the display changes; both stored amounts are kept, and the selected one is shown in
        ' its matching format.
        m.es_dolarizado = cbbMoneda.SelectedIndex = 1
        If m.es_dolarizado Then
            formatoMoneda = "$#,##0.00;($#,##0.00)"
            txtMonto.Formato = formatoMoneda
            txtMonto.numero = m.monto_dolares
        Else
            formatoMoneda = Constantes.FMoneda
            txtMonto.Formato = formatoMoneda
            txtMonto.numero = m.monto
        End If
    End Sub

    ''' <summary>
    ''' The amount in the selected currency is kept as entered and the other one is recomputed with
    ''' the new rate.
    ''' </summary>
    Private Sub txtTasa_Validated(sender As Object, e As EventArgs) Handles txtTasa.Validated
        If Not inicializado Then Exit Sub
        m.tasa_dolares = txtTasa.Numero

        If m.es_dolarizado Then
            m.monto = Moneda.deDolares(m.monto_dolares, m.tasa_dolares, 5)
        Else
            m.monto_dolares = Moneda.aDolares(m.monto, m.tasa_dolares, 5)
        End If
    End Sub

    ''' <summary>
    ''' The entered number becomes the amount in the selected currency, and the other amount is
    ''' derived from it with the current rate.
    ''' </summary>
    Private Sub txtMonto_Validated(sender As Object, e As EventArgs) Handles txtMonto.Validated
        If Not inicializado Then Exit Sub
        If m.es_dolarizado Then
            m.monto_dolares = txtMonto.numero
            m.monto = Moneda.deDolares(m.monto_dolares, m.tasa_dolares, 5)
        Else
            m.monto = txtMonto.numero
            m.monto_dolares = Moneda.aDolares(m.monto, m.tasa_dolares, 5)
        End If
    End Sub

    Private Sub EditarReciboCuentaAjena_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.P And e.Control Then
        End If
    End Sub

    Private Sub txtNit_TextChanged(sender As Object, e As EventArgs) Handles txtNit.TextChanged
        If Not inicializado Then Exit Sub
        m.nit = txtNit.Text.Trim
        nit_modificado = True
    End Sub

    Private Sub txtNit_Validating(sender As Object, e As CancelEventArgs) Handles txtNit.Validating
        ' A lookup runs only after the NIT text changed. The flag is cleared after each lookup,
        ' so leaving the field again without changes keeps the name.
        If Not nit_modificado Then Exit Sub
        ' The NIT lookup clears the name first. A match fills the name and moves to the series;
        ' otherwise the user is sent to type the name.
        Dim datosNit As New Nit(txtNit.Text)
        txtNombre.Clear()
        If datosNit.existe Then
            nit_modificado = False
            txtNombre.Text = datosNit.nombre
            txtSerie.Focus()
        Else
            nit_modificado = False
            txtNombre.Focus()
        End If
    End Sub

    Private Sub txtNombre_TextChanged(sender As Object, e As EventArgs) Handles txtNombre.TextChanged
        If Not inicializado Then Exit Sub
        m.nombre = txtNombre.Text.Trim
    End Sub

    Private Sub txtSerie_TextChanged(sender As Object, e As EventArgs) Handles txtSerie.TextChanged
        If Not inicializado Then Exit Sub
        m.serie = txtSerie.Text.Trim
    End Sub

    Private Sub txtNumero_TextChanged(sender As Object, e As EventArgs) Handles txtNumero.TextChanged
        If Not inicializado Then Exit Sub
        m.numero = txtNumero.Text.Trim
        ' The title is refreshed because m.titulo takes the receipt's number into account.
        Text = m.titulo(nuevo_registro)
    End Sub

    Private Sub txtEmision_Validated(sender As Object, e As EventArgs) Handles txtEmision.Validated
        If Not inicializado Then Exit Sub
        m.fecha_emision = txtEmision.Fecha
    End Sub

    Private Sub txtDescripcion_TextChanged(sender As Object, e As EventArgs) Handles txtDescripcion.TextChanged
        If Not inicializado Then Exit Sub
        m.concepto = txtDescripcion.Text.Trim
    End Sub

    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        guardar()
    End Sub

    Private Sub btnLineas_Click(sender As Object, e As EventArgs) Handles btnLineas.Click
        ver_lineas()
    End Sub

    ''' <summary>
    ''' Closes any open child windows so they do not outlive the receipt they refer to.
    ''' </summary>
    Private Sub EditarReciboCuentaAjena_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        cerrar_si_se_puede(f_lineas)
        cerrar_si_se_puede(f_cliente)
        cerrar_si_se_puede(f_clientes)
        cerrar_si_se_puede(f_imagen)
    End Sub

    Private Sub Me_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' F1 is a shortcut for the lines button and follows the same enabled check in ver_lineas.
        If e.KeyCode = Keys.F1 Then
            ver_lineas()
        End If

        If e.KeyCode = Keys.P And e.Control Then
        End If
    End Sub

    Private Sub btnBuscar_Click(sender As Object, e As EventArgs) Handles btnBuscar.Click
        If Not se_puede_abrir(f_clientes) Then
            f_clientes = New Contactos(True, Contactos.tipoContacto.Clientes)
        End If
        f_clientes.Show()
        f_clientes.Focus()
    End Sub

    Private Sub btnEditar_Click(sender As Object, e As EventArgs) Handles btnEditar.Click
        ' Does nothing when no client is linked.
        If m.cliente = Integer.MinValue Then Exit Sub

        If Not se_puede_abrir(f_cliente) Then
            f_cliente = New EditarContacto(m.cliente, "")
        End If
        f_cliente.Show()
        f_cliente.Focus()
    End Sub

    ''' <summary>
    ''' Clears the link to the client, but leaves the NIT and name that were copied from it.
    ''' </summary>
    Private Sub btnQuitar_Click(sender As Object, e As EventArgs) Handles btnQuitar.Click
        m.cliente = Integer.MinValue
        lblCliente.Text = String.Empty
        btnEditar.Enabled = False
        modificado = True
    End Sub

    Private Sub btnImagen_Click(sender As Object, e As EventArgs) Handles btnImagen.Click
        If Not se_puede_abrir(f_imagen) Then
            f_imagen = New SeleccionarImagen(m, SeleccionarImagen.tipoImagen.PDF)
        End If
        f_imagen.Show()
        f_imagen.Focus()
    End Sub

    ''' <summary>
    ''' When the viewer raises FileNotFoundException for the receipt's file, the image selection
    ''' window opens instead so a PDF can be attached.
    ''' </summary>
    Private Sub btnVer_Click(sender As Object, e As EventArgs) Handles btnVer.Click
        Try
            Sesion.verImagen(m)
        Catch ex As FileNotFoundException
            If Not se_puede_abrir(f_imagen) Then
                f_imagen = New SeleccionarImagen(m, SeleccionarImagen.tipoImagen.PDF)
            End If
            f_imagen.Show()
            f_imagen.Focus()
        End Try
    End Sub

    Private Sub btnImprimir_Click(sender As Object, e As EventArgs)
        imprimir()
    End Sub

    ''' <summary>
    ''' Handles both the client search window and the client editor. Writing the client's NIT into
    ''' txtNit marks it as modified, so leaving that field later runs the NIT lookup again and may
    ''' replace the name with the one it finds.
    ''' </summary>
    Public Sub clienteSeleccionado(ByVal id As Object) Handles f_cliente.Actualizado, f_clientes.Actualizado
        If Not IsNothing(id) Then
            m.cliente = CInt(id)
            Dim c = m.ref_cliente
            lblCliente.Text = c.nombre_completo
            txtNit.Text = c.nit
            txtNombre.Text = c.nombre_factura
            btnEditar.Enabled = True
            btnQuitar.Enabled = True
            modificado = True
        End If
    End Sub

    ''' <summary>
    ''' Refreshes the count of project lines after the distribution window reports changes.
    ''' </summary>
    Private Sub actualizar_lineas() Handles f_lineas.Actualizado
        lblTotalLineas.numero = m.cantidad_lineas_proyectos
    End Sub

    'Printing
    Private WithEvents ImpresionGasto As New InlineReportSlot
    ''' <summary>
    ''' Prepares the receipt's print data with the "gastos" format and shows a wait cursor while it
    ''' runs. Errors are shown as warnings instead of being passed on.
    ''' </summary>
    Private Sub imprimir()
        Cursor = Cursors.WaitCursor
        Try
            Formato.preparar(ReportManager1, ImpresionGasto, m.impresion, "gastos")
            ImpresionGasto.Prepare()
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Cursor = Cursors.Default
        End Try
        Cursor = Cursors.Default
    End Sub
End Class
End Namespace
