Imports PerpetuumSoft.Reporting.Components

Namespace Gui
Public Class EditarReciboPrestamoEmpleado
    Private m As ReciboPrestamoTerceros
    Private permisos As Permiso
    Private WithEvents f_empleado As EditarContacto
    Private WithEvents f_empleados As Contactos
    Private f_imagen As SeleccionarImagen
    Private WithEvents f_lineas As EditarCuotasPrestamosPago

    ''' <summary>
    ''' An id of Integer.MinValue marks a new receipt, and any other value loads the stored one.
    ''' inicializado is set only at the end, so the TextChanged and Validated handlers that fire
    ''' while the controls are filled don't write back into m.
    ''' </summary>
    Public Sub New(Optional id As Int32 = Integer.MinValue)
        MyBase.New
        Me.InitializeComponent()
        Me.id = id
        nuevo_registro = (id = Integer.MinValue)
        If nuevo_registro Then
            Me.inicializar()
        Else
            Me.cargar_datos()
        End If
        ' The edit button needs a contact id above zero. A new receipt starts without one, so the
        ' button stays disabled until an employee is picked.
        btnEditar.Enabled = m.contacto > 0
        Me.Text = m.titulo(nuevo_registro)
        Me.Icon = My.Resources.compras
        Me.inicializado = True
    End Sub

    ''' <summary>
    ''' Builds an empty receipt with the next number, the server date for both the emission and
    ''' operation dates, the connection's user and a zero amount. The lines and print buttons are
    ''' not enabled here, so they first become usable after a save.
    ''' </summary>
    Private Sub inicializar()
        m = New ReciboPrestamoTerceros
        With m
            .numero = ReciboPrestamoTerceros.siguiente
            txtNumero.Text = .numero
            .fecha_emision = Dal.Pg.Servidor.fecha
            .fecha_operacion = .fecha_emision
            txtEmision.fecha = .fecha_emision
            .usuario = Dal.Pg.ConnString.usuario
            .monto = 0
        End With
        txtDescripcion.Clear()
        lblEmpleado.Text = String.Empty
        nuevo_registro = True
        Me.Text = m.titulo(True)
    End Sub

    ''' <summary>
    ''' Loads the receipt by Me.id and copies its fields into the controls. Because the record
    ''' already exists, the lines and print buttons are enabled at once.
    ''' </summary>
    Private Sub cargar_datos()
        m = New ReciboPrestamoTerceros(Me.id)
        With m
            txtNumero.Text = .numero
            txtEmision.fecha = .fecha_emision
            txtDescripcion.Text = .observaciones
            lblEmpleado.Text = New Contacto(.contacto).nombre_completo
        End With

        btnLineas.Enabled = True
        btnImprimir.Enabled = True
        lblTotalLineas.numero = m.total_lineas
        lblTotal.Text = m.total.ToString(Constantes.FMoneda)
        Me.Text = m.titulo(False)
    End Sub

    ''' <summary>
    ''' Reuses the lines window when se_puede_abrir accepts it, otherwise creates one. The second
    ''' argument passes whether the month of the emission date is still open.
    ''' </summary>
    Private Sub ver_lineas()
        If Not se_puede_abrir(f_lineas) Then f_lineas = New EditarCuotasPrestamosPago(m, MesAbierto.permitido(m.fecha_emision))
        f_lineas.Show()
        f_lineas.Focus()
    End Sub

    ''' <summary>
    ''' Checks the number, then the emission date, then the employee. It stops at the first failure
    ''' with a message and moves focus to the matching control.
    ''' </summary>
    Private Function validar() As Boolean
        If String.IsNullOrEmpty(m.numero) Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Número"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtNumero.Focus()
            Return False
        End If

        If m.fecha_emision = Nothing Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Emisión"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtEmision.Focus()
            Return False
        End If

        If m.contacto <= 0 Then
            MessageBox.Show("Debe elegir un empleado.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            btnBuscar.Focus()
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' A first save inserts, copies the new id into Me.id and clears nuevo_registro, so later saves
    ''' go through update. MesCerradoException and Dal.Exception are shown as messages and the form
    ''' stays open with its values; other exceptions propagate to the caller.
    ''' </summary>
    Protected Overrides Sub guardar()
        If Not Me.validar() Then Exit Sub
        Try
            If nuevo_registro Then
                m.insert()
                nuevo_registro = False
                Me.id = m.id
            Else
                m.update()
            End If
            OnActualizado(m.id)
            reset(btnCerrar)
            btnLineas.Enabled = True
            btnImprimir.Enabled = True
            Me.Text = m.titulo(nuevo_registro)
        Catch ex As MesCerradoException
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Catch ex As Dal.Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Closing this form also closes its lines window through cerrar_si_se_puede.
    ''' </summary>
    Private Sub EditarReciboPrestamoEmpleado_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        cerrar_si_se_puede(f_lineas)
    End Sub

    Private Sub BtnLineas_Click(sender As Object, e As EventArgs) Handles btnLineas.Click
        ver_lineas()
    End Sub

    Private Sub EditarReciboPrestamoEmpleado_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' F1 opens the lines window only while its button is enabled, that is, after the receipt
        ' has been loaded or saved.
        If e.KeyCode = Keys.F1 AndAlso btnLineas.Enabled Then ver_lineas()
    End Sub

    ''' <summary>
    ''' Number edits go straight into m and refresh the title, which m.titulo builds.
    ''' </summary>
    Private Sub txtNumero_TextChanged(sender As Object, e As EventArgs) Handles txtNumero.TextChanged
        If Not inicializado Then Exit Sub
        m.numero = txtNumero.Text
        Me.Text = m.titulo(nuevo_registro)
    End Sub

    ''' <summary>
    ''' The date is copied on Validated rather than on every change, so m receives it when the
    ''' control is left.
    ''' </summary>
    Private Sub txtEmision_Validated(sender As Object, e As EventArgs) Handles txtEmision.Validated
        If inicializado Then m.fecha_emision = txtEmision.fecha
    End Sub

    Private Sub txtDescripcion_TextChanged(sender As Object, e As EventArgs) Handles txtDescripcion.TextChanged
        If inicializado Then m.observaciones = txtDescripcion.Text
    End Sub

    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        Me.guardar()
    End Sub

    Private Sub btnBuscar_Click(sender As Object, e As EventArgs) Handles btnBuscar.Click
        ' Opens the contact list in employee mode. Its Actualizado event is handled by
        ' empleado_actualizado.
        If Not se_puede_abrir(f_empleados) Then f_empleados = New Contactos(True, Contactos.tipoContacto.Empleados)
        f_empleados.Show()
        f_empleados.Focus()
    End Sub

    Private Sub btnEditar_Click(sender As Object, e As EventArgs) Handles btnEditar.Click
        If m.contacto <> Integer.MinValue Then
            If Not se_puede_abrir(f_empleado) Then f_empleado = New EditarContacto(m.contacto, "")
            f_empleado.Show()
            f_empleado.Focus()
        End If
    End Sub

    Private Sub btnQuitar_Click(sender As Object, e As EventArgs)
        lblEmpleado.Text = String.Empty
        btnEditar.Enabled = False
        modificado = True
    End Sub

    ''' <summary>
    ''' A shared handler for both the picker and the contact editor. The incoming id is stored as
    ''' the receipt's contact, its name is shown, and the modificado flag is set.
    ''' </summary>
    Private Sub empleado_actualizado(id As Object) Handles f_empleado.Actualizado, f_empleados.Actualizado
        lblEmpleado.Text = New Contacto(id).nombre_completo
        m.contacto = id
        btnEditar.Enabled = (m.contacto > Integer.MinValue)
        modificado = True
    End Sub

    ''' <summary>
    ''' Runs when the lines window reports a changed or removed line. Totals are recalculated, the
    ''' labels are refreshed, and the update is raised again with the same id.
    ''' </summary>
    Private Sub actualizar() Handles f_lineas.actualizado, f_lineas.eliminado
        m.actualizarTotal()
        lblTotal.Text = m.monto.ToString(Constantes.FMoneda)
        lblTotalLineas.numero = m.total_lineas
        OnActualizado(m.id)
    End Sub

    Private Sub btnImprimir_Click(sender As Object, e As EventArgs) Handles btnImprimir.Click
        imprimirRecibo()
    End Sub

    Private WithEvents Impresion As New InlineReportSlot

    ''' <summary>
    ''' Reads the layout for recibos_prestamos from formatos, taking formato when it is set and
    ''' formato_original otherwise. An empty result raises an error that is shown as a message. The
    ''' report is then registered alone in ReportManager1, with m.impresion as the "Datos" source.
    ''' Prepare starts rendering, and the preview opens from RenderCompleted.
    ''' </summary>
    Private Sub imprimirRecibo()
        Cursor = Cursors.WaitCursor
        Try
            Dim format As String = CStr(Dal.Pg.Query.scalar(String.Format("SELECT COALESCE(formato, formato_original) FROM formatos WHERE tipodoc='{0}'", "recibos_prestamos")))
            If String.IsNullOrEmpty(format) Then Throw New Exception("No se encontró formato de recibos_prestamos")
            Impresion.DocumentStream = format

            With ReportManager1
                .Reports.Clear()
                .Reports.Add(Impresion)
                .DataSources("Datos") = m.impresion
            End With
            Impresion.Prepare()
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Cursor = Cursors.Default
        End Try
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Once rendering completes, the preview window is shown and owned by this form.
    ''' </summary>
    Private Sub Impresion_RenderCompleted(sender As Object, e As EventArgs) Handles Impresion.RenderCompleted
        Dim print_form As System.Windows.Forms.Form = New PreviewReport(Impresion)
        print_form.Icon = My.Resources.reportes
        print_form.Show(Me)
    End Sub
End Class
End Namespace
