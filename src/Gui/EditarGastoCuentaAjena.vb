' A Windows Forms editor for one expense record, a Compra created as a purchase invoice and held
' in m, with each input control copying its value into a field of m. The constructor binds the
' combo boxes, then either builds a new Compra with defaults or loads one by id, and only then
' sets inicializado, so control handlers fired while loading skip writing into m. The amount is
' kept in two currencies: the one being edited comes from txtMonto, and the other is recomputed
' from the exchange rate whenever the amount or the rate is validated. Saving inserts or updates m
' and raises OnActualizado. Child windows for contacts, project lines and images are created on
' demand, reused while se_puede_abrir accepts them, report choices back through their Actualizado
' events, and are handed to cerrar_si_se_puede when this form closes.
#Region " Imports "

Imports DORSANIA.Dal.Pg
Imports DORSANIA.General.Controles

Imports PerpetuumSoft.Reporting.Export.Pdf
Imports System.ComponentModel

#End Region

Namespace Gui
Public Class EditarGastoCuentaAjena
    Inherits FormEdicion

#Region " Variables "

    ''' <summary>
    ''' Project distribution window for m; its Actualizado event refreshes the line count shown
    ''' here.
    ''' </summary>
    Private WithEvents f_lineas As RepartirEnProyectos
    ''' <summary>
    ''' The single-contact editor and the provider list both raise Actualizado into
    ''' proveedorSeleccionado.
    ''' </summary>
    Private WithEvents f_proveedor As EditarContacto
    Private WithEvents f_proveedores As Contactos
    ''' <summary>
    ''' The gestor list and editor raise Actualizado into gestorSeleccionado.
    ''' </summary>
    Private WithEvents f_gestores As Contactos
    Private WithEvents f_gestor As EditarContacto
    ''' <summary>
    ''' The record being edited; set by inicializar or cargarDatos before inicializado becomes true,
    ''' then read and written by every handler.
    ''' </summary>
    Private m As Compra
    ''' <summary>
    ''' Display format for txtMonto, swapped between the dollar pattern and Constantes.FMoneda
    ''' whenever the currency changes.
    ''' </summary>
    Private formatoMoneda As String = Constantes.FMoneda
    ''' <summary>
    ''' Set on every NIT text change and cleared by txtNit_Validating once a lookup has run.
    ''' </summary>
    Private nit_modificado As Boolean = False
    Private f_imagen As SeleccionarImagen
    ''' <summary>
    ''' Report slot that imprimir fills from m.impresion.
    ''' </summary>
    Private WithEvents ImpresionGasto As New PerpetuumSoft.Reporting.Components.InlineReportSlot

#End Region

#Region " Constructor, inicializadora  "

    ''' <summary>
    ''' Integer.MinValue as id means a new record; any other value is loaded from storage.
    ''' </summary>
    Public Sub New(Optional ByVal id As Integer = Integer.MinValue)
        MyBase.New()

        InitializeComponent()
        Me.Size = New Size(705, 660)

        Me.id = id
        Me.nuevo_registro = (id = Integer.MinValue)

        ' If the combo data cannot be loaded the form closes and construction stops before m is
        ' created or the title set.
        Try
            cargarCbbs()
        Catch ex As Exception
            Me.Close()
            Return
        End Try

        txtTasa.decimales = Constantes.decimales_tasa
        txtTasa.Formato = Constantes.FMonedaTasa
        ' inicializado is still false here, so setting controls while filling them does not write
        ' back into m.
        If nuevo_registro Then inicializar() Else cargarDatos()

        Me.Text = m.titulo(nuevo_registro)
        Me.Icon = My.Resources.clientes
        ' From here on, control events copy their values into m.
        Me.inicializado = True

    End Sub

    ''' <summary>
    ''' Defaults for a new record: server date as emission date, primary currency, the session
    ''' exchange rate, and whatever due term and category the bound combos currently select.
    ''' </summary>
    Private Sub inicializar()

        m = New Compra
        nuevo_registro = True
        m.tipo_documento = TiposDocumento.FacturaCompra

        With Sesion.parametros
            With m
                .fecha_emision = Pg.Servidor.fecha
                txtEmision.Fecha = .fecha_emision

                ' Index 0 is the primary currency, per the item order in cargarCbbs.
                cbbMoneda.SelectedIndex = 0

                .es_dolarizada = False
                .tasa_dolares = Sesion.parametros.tasa_dolares
                txtTasa.numero = .tasa_dolares
                formatoMoneda = Constantes.FMoneda
                txtMonto.Formato = formatoMoneda

                .vence = nz_integer(cbbVence.SelectedValue)
                .egreso = nz_integer(cbbCategoria.SelectedValue)
            End With
        End With

        txtNit.Focus()
        ' Aplicar textos
        Me.Text = m.titulo(nuevo_registro)
    End Sub

    ''' <summary>
    ''' Loads the record by id; project lines, image and view are enabled because a saved record has
    ''' an id, while save starts disabled.
    ''' </summary>
    Private Sub cargarDatos()

        m = New Compra(Me.id)
        btnLineas.Enabled = True
        btnGuardar.Enabled = False

        With m
            txtNit.Text = m.nit
            txtNombre.Text = m.nombre
            txtDireccion.Text = m.direccion
            txtTelefono.Text = m.telefono

            ' A contact reference of zero or more counts as a linked provider; btnQuitar_Click
            ' clears it to Integer.MinValue.
            If .idReferenciaContacto >= 0 Then
                lblProveedor.Text = m.ref_proveedor.nombre_completo
                btnEditar.Enabled = True
                btnQuitar.Enabled = True
            Else
                btnEditar.Enabled = False
                btnQuitar.Enabled = False
            End If

            ' Only a gestor above zero is shown; btnQuitarGestor_Click clears it to 0.
            If .gestor > 0 Then
                lblGestor.Text = m.ref_gestor.nombre_completo
                btnEditarGestor.Enabled = True
                btnQuitarGestor.Enabled = True
            Else
                btnEditarGestor.Enabled = False
                btnQuitarGestor.Enabled = False
            End If

            txtSerie.Text = .serie
            txtNumero.Text = .numero
            txtEmision.Fecha = .fecha_emision
            txtFechaEstimadaPago.Fecha = .pago_estimado
            cbbCategoria.SelectedValue = .egreso
            txtDescripcion.Text = .concepto

            txtTasa.numero = .tasa_dolares
            ' txtMonto shows the amount in the stored currency; the other amount stays only in m.
            If m.es_dolarizada Then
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
    ''' The item order in cbbMoneda gives index 0 the primary currency and index 1 dollars, which
    ''' the currency handler and cargarDatos rely on.
    ''' </summary>
    Private Sub cargarCbbs()

        With cbbMoneda
            .Items.Add(Sesion.MonedaPrimaria.plural)
            .Items.Add("Dólares")
        End With

        ' The due-term value is the number of days, so m.vence holds days, not a row id.
        With cbbVence
            .DataSource = New DataView(Vencimiento.lista)
            .DisplayMember = "nombre"
            .ValueMember = "dias"
        End With
        With cbbCategoria
            .DataSource = New DataView(Egreso.lista_todas())
            .DisplayMember = "nombre"
            .ValueMember = "id"
        End With
    End Sub

#End Region

#Region " Procedimientos de fila "

    ''' <summary>
    ''' The lines window needs a saved record, so it only opens once btnLineas has been enabled by
    ''' loading or inserting.
    ''' </summary>
    Private Sub ver_lineas()

        If btnLineas.Enabled Then

            If Not se_puede_abrir(f_lineas) Then f_lineas = New RepartirEnProyectos(m, True)

            f_lineas.Show()
            f_lineas.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Checks m rather than the controls; the first failing rule shows its message and stops. An
    ''' unset emission date equals the default Date value.
    ''' </summary>
    Private Function comprobarDatos() As Boolean

        If String.IsNullOrEmpty(m.numero) Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Número"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtNumero.Focus()
            Return False

        ElseIf m.fecha_emision = CDate(Nothing) Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Fecha"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False

        Else : Return True
        End If
    End Function

    ''' <summary>
    ''' A new record gets audit user, operation date and an accounting date equal to the emission
    ''' date, is inserted, and takes the generated id; later saves update it instead.
    ''' </summary>
    Protected Overrides Sub guardar()

        If comprobarDatos() Then
            Try
                If Me.nuevo_registro Then

                    ' Actualizar datos de auditoría y fechas contables
                    m.usuario = ConnString.usuario
                    m.fecha_operacion = Servidor.fecha
                    m.fecha_contable = m.fecha_emision

                    m.insert()
                    Me.id = m.id
                    ' Reached only when insert succeeds, so a failed insert leaves the record new
                    ' and the next save tries to insert again.
                    nuevo_registro = False
                    btnLineas.Enabled = True

                    ' Aplicar textos
                    Me.Text = m.titulo(nuevo_registro)

                    btnVer.Enabled = True
                    btnImagen.Enabled = True
                    reset(btnLineas)
                Else
                    m.update(False)
                    ' Aplicar textos
                    Me.Text = m.titulo(nuevo_registro)
                    reset(btnLineas)
                End If

                ' Raised after either insert or update so listeners can refresh the record with
                ' this id.
                OnActualizado(m.id)

            Catch mcex As MesCerradoException
                MessageBox.Show(mcex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Catch exl As DORSANIA.Dal.LlaveDuplicadaException
                MessageBox.Show("El número ya existe para el NIT ingresado, por favor ingrese uno nuevo.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtNumero.Focus()
                txtNumero.SelectAll()
            Catch exc As Exception
                MessageBox.Show(exc.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Try
        End If
    End Sub

#End Region

#Region " Eventos de captura "

    ''' <summary>
    ''' Changing currency does not convert anything; it only shows the stored amount for the chosen
    ''' currency, since both are kept in step by the Validated handlers.
    ''' </summary>
    Private Sub cbbMoneda_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbbMoneda.SelectedIndexChanged
        If inicializado Then
            m.es_dolarizada = cbbMoneda.SelectedIndex = 1
            If m.es_dolarizada Then
                formatoMoneda = "$#,##0.00;($#,##0.00)"
                txtMonto.Formato = formatoMoneda
                txtMonto.numero = m.monto_dolares
            Else
                formatoMoneda = Constantes.FMoneda
                txtMonto.Formato = formatoMoneda
                txtMonto.numero = m.monto
            End If
        End If
    End Sub

    ''' <summary>
    ''' The amount in the selected currency stays fixed and the other one is recomputed with the new
    ''' rate.
    ''' </summary>
    Private Sub txtTasa_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTasa.Validated
        If inicializado Then
            m.tasa_dolares = txtTasa.Numero
            If m.es_dolarizada Then
                m.monto = Moneda.deDolares(m.monto_dolares, m.tasa_dolares, 5)
            Else
                m.monto_dolares = Moneda.aDolares(m.monto, m.tasa_dolares, 5)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The typed value goes into the selected currency's field and the other currency's field is
    ''' derived from it with the current rate.
    ''' </summary>
    Private Sub txtMonto_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMonto.Validated
        If inicializado Then
            If m.es_dolarizada Then
                m.monto_dolares = txtMonto.Numero
                m.monto = Moneda.deDolares(m.monto_dolares, m.tasa_dolares, 5)
            Else
                m.monto = txtMonto.Numero
                m.monto_dolares = Moneda.aDolares(m.monto, m.tasa_dolares, 5)
            End If
        End If
    End Sub

    Private Sub EditarGastoCuentaAjena_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        If e.KeyCode = Keys.P And e.Control Then
        End If
    End Sub

    ''' <summary>
    ''' Also fires when the NIT is set by code, as in proveedorSeleccionado, so the next validation
    ''' runs a lookup.
    ''' </summary>
    Private Sub txtNit_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNit.TextChanged
        If inicializado Then
            m.nit = txtNit.Text.Trim
            nit_modificado = True
        End If
    End Sub

    ''' <summary>
    ''' Name, address and phone are cleared before the lookup, even if the NIT is not found.
    ''' Clearing fires their TextChanged handlers, which empties the matching fields in m. The flag
    ''' is cleared after the lookup, so a later pass keeps the fields edited by hand.
    ''' </summary>
    Private Sub txtNit_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtNit.Validating
        If nit_modificado Then
            Dim datosNit As New Nit(txtNit.Text)
            txtDireccion.Clear()
            txtNombre.Clear()
            txtTelefono.Clear()
            If datosNit.existe Then
                nit_modificado = False
                txtNombre.Text = datosNit.nombre
                txtDireccion.Text = datosNit.direccion
                txtTelefono.Text = datosNit.telefono
                ' A known NIT skips the filled-in fields; an unknown one leaves focus on the name
                ' for manual entry.
                txtSerie.Focus()
            Else
                nit_modificado = False
                txtNombre.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Each text box handler below stores its trimmed text in m, including when the box is cleared
    ''' or filled by code.
    ''' </summary>
    Private Sub txtNombre_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNombre.TextChanged
        If inicializado Then m.nombre = txtNombre.Text.Trim
    End Sub

    Private Sub txtDireccion_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDireccion.TextChanged
        If inicializado Then m.direccion = txtDireccion.Text.Trim
    End Sub

    Private Sub txtTelefono_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTelefono.TextChanged
        If inicializado Then m.telefono = txtTelefono.Text.Trim
    End Sub

    Private Sub txtSerie_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSerie.TextChanged
        If inicializado Then m.serie = txtSerie.Text.Trim
    End Sub

    Private Sub txtNumero_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNumero.TextChanged
        If inicializado Then
            m.numero = txtNumero.Text.Trim
            ' The window title follows the number as it is typed.
            Me.Text = m.titulo(nuevo_registro)
        End If
    End Sub

    ''' <summary>
    ''' The date is taken only once the control validates, not on every edit.
    ''' </summary>
    Private Sub txtEmision_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtEmision.Validated
        If inicializado Then m.fecha_emision = txtEmision.Fecha
    End Sub

    Private Sub cbbVence_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cbbVence.SelectedIndexChanged
        ' SelectedValue is the "dias" column bound in cargarCbbs.
        If inicializado Then m.vence = cbbVence.SelectedValue
    End Sub

    Private Sub cbbCategoria_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbbCategoria.SelectedIndexChanged
        ' SelectedValue is the category "id" column bound in cargarCbbs.
        If inicializado Then m.egreso = cbbCategoria.SelectedValue
    End Sub

    Private Sub txtDescripcion_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDescripcion.TextChanged
        If inicializado Then
            m.concepto = txtDescripcion.Text.Trim
        End If
    End Sub

    Private Sub btnGuardar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGuardar.Click
        guardar()
    End Sub

    Private Sub btnLineas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLineas.Click
        ver_lineas()
    End Sub

    ''' <summary>
    ''' Every child window this form may have opened is passed on for closing.
    ''' </summary>
    Private Sub EditarGastoCuentaAjena_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        cerrar_si_se_puede(f_lineas)
        cerrar_si_se_puede(f_proveedor)
        cerrar_si_se_puede(f_proveedores)
        cerrar_si_se_puede(f_gestor)
        cerrar_si_se_puede(f_gestores)
        cerrar_si_se_puede(f_imagen)
    End Sub

    Private Sub Me_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        ' F1 opens the same lines window as btnLineas, under the same enabled check.
        If e.KeyCode = Keys.F1 Then
            ver_lineas()
        End If
        If e.KeyCode = Keys.P And e.Control Then
        End If

    End Sub

    ''' <summary>
    ''' The chosen provider comes back through Actualizado into proveedorSeleccionado.
    ''' </summary>
    Private Sub btnBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBuscar.Click

        If Not se_puede_abrir(f_proveedores) Then
            f_proveedores = New Contactos(True, Contactos.tipoContacto.Proveedores)
        End If
        f_proveedores.Show()
        f_proveedores.Focus()
    End Sub

    Private Sub btnEditar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditar.Click
        ' Integer.MinValue is the value btnQuitar_Click stores for no provider.
        If m.idReferenciaContacto <> Integer.MinValue Then
            If Not se_puede_abrir(f_proveedor) Then
                f_proveedor = New EditarContacto(m.idReferenciaContacto, "")
            End If
            f_proveedor.Show()
            f_proveedor.Focus()
        End If
    End Sub

    Private Sub btnQuitar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQuitar.Click
        ' The provider link is cleared by storing Integer.MinValue, and modificado marks the form
        ' as changed.
        m.idReferenciaContacto = Integer.MinValue
        lblProveedor.Text = String.Empty
        btnEditar.Enabled = False
        modificado = True
    End Sub

    Private Sub btnBuscarGestor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBuscarGestor.Click

        ' The gestor is picked from the provider contact list; the choice arrives in
        ' gestorSeleccionado.
        If Not se_puede_abrir(f_gestores) Then
            f_gestores = New Contactos(True, Contactos.tipoContacto.Proveedores)
        End If
        f_gestores.Show()
        f_gestores.Focus()
    End Sub

    Private Sub btnEditarGestor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditarGestor.Click
        If m.gestor <> Integer.MinValue Then
            If Not se_puede_abrir(f_gestor) Then
                f_gestor = New EditarContacto(m.gestor, "")
            End If
            f_gestor.Show()
            f_gestor.Focus()
        End If
    End Sub

    Private Sub btnQuitarGestor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQuitarGestor.Click
        ' Zero is the value cargarDatos treats as no gestor.
        m.gestor = 0
        lblGestor.Text = String.Empty
        btnEditarGestor.Enabled = False
        btnQuitarGestor.Enabled = False
        modificado = True
    End Sub

    Private Sub btnImagen_Click(sender As System.Object, e As System.EventArgs) Handles btnImagen.Click
        If Not se_puede_abrir(f_imagen) Then
            ' The picker is bound to m and set to PDF images.
            f_imagen = New SeleccionarImagen(m, SeleccionarImagen.tipoImagen.PDF)
        End If
        f_imagen.Show()
        f_imagen.Focus()
    End Sub

    Private Sub btnVer_Click( sender As System.Object,  e As System.EventArgs) Handles btnVer.Click
        Try
            ' If the stored file is missing, the image picker opens instead so a file can be
            ' attached.
            Sesion.verImagen(m)

        Catch exc As System.IO.FileNotFoundException
            If Not se_puede_abrir(f_imagen) Then
                f_imagen = New SeleccionarImagen(m, SeleccionarImagen.tipoImagen.PDF)
            End If
            f_imagen.Show()
            f_imagen.Focus()
        End Try
    End Sub

    ''' <summary>
    ''' The estimated payment date is copied into m only when the control validates.
    ''' </summary>
    Private Sub txtFechaEstimadaPago_Validated(sender As System.Object, e As System.EventArgs) Handles txtFechaEstimadaPago.Validated
        If inicializado Then
            m.pago_estimado = txtFechaEstimadaPago.Fecha
        End If
    End Sub

    Private Sub btnImprimir_Click(sender As System.Object, e As System.EventArgs)
        Me.imprimir()
    End Sub

    ''' <summary>
    ''' A Nothing id is ignored. Otherwise the contact's invoice details fill the text boxes, whose
    ''' TextChanged handlers then copy them into m.
    ''' </summary>
    Public Sub proveedorSeleccionado(ByVal id As Object) Handles f_proveedor.Actualizado, f_proveedores.Actualizado
        If Not IsNothing(id) Then
            m.idReferenciaContacto = id
            Dim c = m.ref_proveedor
            lblProveedor.Text = c.nombre_completo
            txtNit.Text = c.nit
            txtNombre.Text = c.nombre_factura
            txtDireccion.Text = c.direccion_factura
            txtTelefono.Text = c.telefono_factura
            btnEditar.Enabled = True
            btnQuitar.Enabled = True
            modificado = True
        End If
    End Sub

    ''' <summary>
    ''' Stores the chosen contact id as gestor and shows its name; a Nothing id is ignored.
    ''' </summary>
    Public Sub gestorSeleccionado(ByVal id As Object) Handles f_gestores.Actualizado, f_gestor.Actualizado
        If Not IsNothing(id) Then
            m.gestor = id
            Dim c = m.ref_gestor
            lblGestor.Text = c.nombre_completo
            btnEditarGestor.Enabled = True
            btnQuitarGestor.Enabled = True
            modificado = True
        End If
    End Sub

    ''' <summary>
    ''' Refreshes the project line count after the lines window reports a change.
    ''' </summary>
    Private Sub actualizar_lineas() Handles f_lineas.Actualizado
        lblTotalLineas.numero = m.cantidad_lineas_proyectos
    End Sub

#End Region

#Region " Impresion "

    ''' <summary>
    ''' Prepares the "gastos" report from m.impresion. The wait cursor is reset both in the catch
    ''' and after the try, so it returns to normal whether or not preparation fails.
    ''' </summary>
    Private Sub imprimir()

        Me.Cursor = Cursors.WaitCursor

        Try
            Formato.preparar(ReportManager1, ImpresionGasto, m.impresion, "gastos")
            ImpresionGasto.Prepare()

        Catch exc As Exception
            MessageBox.Show(exc.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Me.Cursor = Cursors.Default
        End Try

        Me.Cursor = Cursors.Default
    End Sub

#End Region


End Class
End Namespace
