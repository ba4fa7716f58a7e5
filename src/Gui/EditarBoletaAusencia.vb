' Edits one absence slip of a given kind. The constructor either builds a blank slip with the next
' number and the server's date, or loads an existing one by id, and then fills the controls.
' Control events copy each edited value into the shared slip object m, but only once the
' inicializado flag is set, so filling the controls never writes back. Saving runs validar first,
' then inserts or updates and raises Actualizado with the id. The chosen employee comes back from
' child contact forms through their Actualizado event, and vacation slips can be previewed as a
' report.
Imports DORSANIA.Dal.Pg
Imports PerpetuumSoft.Reporting.Export

Namespace Gui
Public Class EditarBoletaAusencia
    Private m As BoletaAusencia
    Private tipo As String
    Private permisos As Permiso

    ''' <summary>
    ''' Integer.MinValue as id marks a new slip, and any other value is loaded from the database.
    ''' inicializado is set last, so the change handlers fired while the controls are filled are
    ''' ignored.
    ''' </summary>
    Public Sub New(tipo As String, Optional ByVal id As Integer = Integer.MinValue)
        InitializeComponent()
        Me.id = id
        nuevo_registro = (id = Integer.MinValue)
        txtCantidad.Minimo = 0
        Me.tipo = tipo
        ' Printing exists only for the "Vacaciones" kind. For other kinds the button is hidden,
        ' and the Ctrl+P shortcut checks the same kind.
        If Me.tipo <> "Vacaciones" Then btnImprimir.Visible = False
        If nuevo_registro Then
            inicializar()
            ' A new slip has nothing stored to print, so the button stays off until the first
            ' successful save.
            btnImprimir.Enabled = False
        Else
            cargar_datos()
        End If
        btnEditar.Enabled = (m.empleado > 0)
        Me.Text = m.titulo(nuevo_registro)
        Me.Icon = My.Resources.clientes
        inicializado = True
    End Sub

    Private Sub inicializar()
        m = New BoletaAusencia()
        With m
            .tipo = tipo
            ' The number comes from BoletaAusencia.siguiente for this kind, and the user may still
            ' overwrite it in txtNumero.
            .numero = BoletaAusencia.siguiente(tipo)
            txtNumero.Text = .numero
            ' Emission and operation dates start as the server's date rather than the local clock.
            .fecha_emision = Dal.Pg.Servidor.fecha()
            .fecha_operacion = .fecha_emision
            txtEmision.fecha = .fecha_emision
            .usuario = ConnString.usuario
            .cantidad = 0
            txtCantidad.numero = 0
        End With
        txtDescripcion.Clear()

        lblEmpleado.Text = String.Empty

        nuevo_registro = True
        Me.Text = m.titulo(nuevo_registro)
    End Sub

    Private Sub cargar_datos()
        ' Loads the slip by id and mirrors its fields into the controls. The title always uses the
        ' existing-record form.
        m = New BoletaAusencia(id)
        With m
            txtNumero.Text = .numero
            txtEmision.fecha = .fecha_emision
            txtDescripcion.Text = .descripcion
            lblEmpleado.Text = .ref_empleado.nombre_completo
            txtDesde.fecha = .desde
            txtHasta.fecha = .hasta
            txtCantidad.numero = .cantidad
        End With
        Me.Text = m.titulo(False)
    End Sub

    ''' <summary>
    ''' Checks m rather than the controls, in display order, and stops at the first problem by
    ''' focusing the control to fix. Dates equal to Date.MinValue count as empty. For example, Desde
    ''' on the 10th and Hasta on the 8th fails the ordering check, while equal dates pass. Días must
    ''' be at least 1.
    ''' </summary>
    Private Function validar() As Boolean
        If String.IsNullOrEmpty(m.numero) Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Número"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtNumero.Focus()
            Return False
        End If
        If m.fecha_emision = Date.MinValue Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Emisión"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtEmision.Focus()
            Return False
        End If
        If m.desde = Date.MinValue Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Desde"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtDesde.Focus()
            Return False
        End If
        If m.hasta = Date.MinValue Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Hasta"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtHasta.Focus()
            Return False
        End If
        If m.hasta < m.desde Then
            MessageBox.Show(String.Format(My.Resources.DebeSerMayorIgualA, "Hasta", "Desde"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtHasta.Focus()
            Return False
        End If
        If m.cantidad <= 0 Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Días"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtCantidad.Focus()
            Return False
        End If

        If m.empleado <= 0 Then
            MessageBox.Show("Debe elegir un empleado.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            btnBuscar.Focus()
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' After the first insert the form switches to edit mode and keeps the new id, so a second save
    ''' updates the same row instead of inserting again. Closed-month errors and data-layer errors
    ''' are shown in a message, and the form stays open.
    ''' </summary>
    Protected Overrides Sub guardar()
        If Not validar() Then Exit Sub
        Try
            If nuevo_registro Then
                m.insert()
                nuevo_registro = False
                id = m.id
            Else
                m.update()
            End If
            OnActualizado(m.id)
            btnImprimir.Enabled = True
            reset(btnCerrar)
            Me.Text = m.titulo(nuevo_registro)
        Catch ex As MesCerradoException
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Catch ex As DORSANIA.Dal.Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
    Private Sub EditarBoletaAusencia_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.P AndAlso e.Control AndAlso Me.tipo = "Vacaciones" AndAlso btnImprimir.Enabled Then ver_reporte()
    End Sub

    Private Sub btnImprimir_Click(sender As Object, e As EventArgs) Handles btnImprimir.Click
        ver_reporte()
    End Sub

    ''' <summary>
    ''' The number and the title change together, so the caption follows the typed number.
    ''' </summary>
    Private Sub txtNumero_TextChanged(sender As Object, e As EventArgs) Handles txtNumero.TextChanged
        If inicializado Then
            m.numero = txtNumero.Text
            Me.Text = m.titulo(nuevo_registro)
        End If
    End Sub

    ''' <summary>
    ''' Date and quantity fields are copied on Validated, when focus leaves them, while text fields
    ''' are copied on every change.
    ''' </summary>
    Private Sub txtEmision_Validated(sender As Object, e As EventArgs) Handles txtEmision.Validated
        If inicializado Then m.fecha_emision = txtEmision.Fecha
    End Sub

    Private Sub txtDescripcion_TextChanged(sender As Object, e As EventArgs) Handles txtDescripcion.TextChanged
        If inicializado Then m.descripcion = txtDescripcion.Text
    End Sub

    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        guardar()
    End Sub

    Private Sub btnBuscar_Click(sender As Object, e As EventArgs) Handles btnBuscar.Click
        ' Reuses the open employee list when se_puede_abrir allows it, and otherwise creates a new
        ' one in selection mode. Its Actualizado event feeds empleado_actualizado.
        If Not Utilidades.se_puede_abrir(f_empleados) Then f_empleados = New Contactos(True, Contactos.tipoContacto.Empleados)
        f_empleados.Show()
        f_empleados.Focus()
    End Sub

    Private Sub btnEditar_Click(sender As Object, e As EventArgs) Handles btnEditar.Click
        If m.empleado <> Integer.MinValue Then
            If Not Utilidades.se_puede_abrir(f_empleado) Then f_empleado = New EditarContacto(m.empleado, "")
            f_empleado.Show()
            f_empleado.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Clears only the label and the editing button, while m.empleado keeps its value.
    ''' </summary>
    Private Sub btnQuitar_Click(sender As Object, e As EventArgs)
        lblEmpleado.Text = String.Empty
        btnEditar.Enabled = False
        modificado = True
    End Sub

    Private Sub txtDesde_Validated(sender As Object, e As EventArgs) Handles txtDesde.Validated
        If inicializado Then m.desde = txtDesde.Fecha
    End Sub

    Private Sub txthasta_Validated(sender As Object, e As EventArgs) Handles txtHasta.Validated
        If inicializado Then m.hasta = txtHasta.Fecha
    End Sub

    Private Sub txtCantidad_Validated(sender As Object, e As EventArgs) Handles txtCantidad.Validated
        If inicializado Then m.cantidad = txtCantidad.Numero
    End Sub


#Region "Impresion"
    Private Sub ver_reporte()
        Cursor = Cursors.WaitCursor
        Try
            ' Reads the stored layout for vacation slips, preferring formato over formato_original
            ' when both are set.
            Dim formato As String = Query.scalar(String.Format("SELECT COALESCE(formato, formato_original) FROM formatos WHERE tipodoc='{0}'", "boletas_vacaciones"))
            If String.IsNullOrEmpty(formato) Then Throw New Exception("No se encontró formato de boletas_vacaciones")
            Impresion.DocumentStream = formato
            With ReportManager1
                .Reports.Clear()
                .Reports.Add(Impresion)
                ' The report reads its data from m.impresion under the source name Datos. The
                ' preview opens only when rendering completes.
                .DataSources("Datos") = m.impresion
                Impresion.Prepare()
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Cursor = Cursors.Default
        End Try
        ' Restores the cursor on both the success path and the error path.
        Cursor = Cursors.Default
    End Sub
    WithEvents Impresion As New PerpetuumSoft.Reporting.Components.InlineReportSlot
    ''' <summary>
    ''' Shows the finished report in a preview window owned by this form.
    ''' </summary>
    Private Sub Impresion_RenderCompleted(sender As Object, e As EventArgs) Handles Impresion.RenderCompleted
        Dim reportForm As New PreviewReport(Impresion)
        reportForm.Icon = My.Resources.reportes
        reportForm.Show(Me)
    End Sub
#End Region

#Region "Formularios hijos"
    Private WithEvents f_empleado As EditarContacto
    Private WithEvents f_empleados As Contactos
    Private f_imagen As SeleccionarImagen
    ''' <summary>
    ''' Handles both the single-contact form and the list form. The chosen id becomes the slip's
    ''' employee, and the label shows that contact's full name. The change is stored only when
    ''' guardar runs.
    ''' </summary>
    Private Sub empleado_actualizado(id As Object) Handles f_empleado.Actualizado, f_empleados.Actualizado
        lblEmpleado.Text = New Contacto(id).nombre_completo
        m.empleado = id
        btnEditar.Enabled = (m.empleado > Integer.MinValue)
        modificado = True
    End Sub
#End Region


End Class
End Namespace
