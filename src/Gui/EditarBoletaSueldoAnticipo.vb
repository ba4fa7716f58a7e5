' Creates or edits an employee salary-advance record held in the field m. The constructor either
' fills a new BoletaSueldoAnticipo with the next number, the server date and the current user, or
' loads an existing one by id. Control handlers copy user edits into m only once inicializado is
' set. The employee arrives through the Actualizado event of either child form. guardar validates
' m, then inserts or updates it.
Namespace Gui
Public Class EditarBoletaSueldoAnticipo
    Inherits FormEdicion

    Private m As BoletaSueldoAnticipo
    Dim permisos As Permiso

    Private WithEvents f_empleado As EditarContacto
    Private WithEvents f_empleados As Contactos

    Private f_imagen As SeleccionarImagen

    ''' <summary>
    ''' Integer.MinValue as id marks a new record; any other id is loaded from storage.
    ''' </summary>
    Public Sub New(Optional id As Integer = Integer.MinValue)
        InitializeComponent()
        txtMonto.Formato = Constantes.FMoneda
        Me.id = id

        nuevo_registro = (id = Integer.MinValue)

        If nuevo_registro Then
            inicializar()
        Else
            cargar_datos()
        End If

        btnEditar.Enabled = m.empleado > Integer.MinValue
        Me.Text = m(nuevo_registro)

        Icon = My.Resources.compras

        ' Set last so that handlers fired by the Text assignments above do not touch m. In
        ' inicializar, m is still unassigned when txtNumero.Text changes.
        inicializado = True
    End Sub

    Private Sub inicializar()
        Dim b As New BoletaSueldoAnticipo()
        With b
            .numero = BoletaSueldoAnticipo.siguiente()
            txtNumero.Text = .numero
            .fecha = Dal.Pg.Servidor.fecha
            ' The operation date starts equal to the emission date; only fecha is later updated
            ' from txtEmision.
            .fecha_operacion = .fecha
            txtEmision.Fecha = .fecha
            .usuario = Dal.Pg.ConnString.usuario
            .monto = 0
            txtMonto.Text = .monto.ToString(Constantes.FMoneda)
        End With
        txtDescripcion.Clear()
        lblProveedor.Text = String.Empty
        nuevo_registro = True

        Me.Text = b(True)

        m = b
    End Sub

    Private Sub cargar_datos()
        Dim b As New BoletaSueldoAnticipo(id)

        With b
            txtNumero.Text = .numero
            txtEmision.Text = .fecha.ToString("dd/MM/yyyy")
            txtMonto.Text = .monto.ToString(Constantes.FMoneda)
            txtDescripcion.Text = .descripcion

            ' The employee's display name comes from building a Contacto from the stored employee
            ' id.
            lblProveedor.Text = (New Contacto(.empleado)).nombre_completo
        End With

        ' Image buttons are enabled only for records that already exist; new records get them
        ' after their first save in guardar.
        btnImagen.Enabled = True
        btnVer.Enabled = True

        Me.Text = b(False)
        m = b
    End Sub

    ''' <summary>
    ''' Checks run in order and stop at the first failure, focusing the control to correct; for
    ''' example a monto of 0 is rejected before the employee is checked.
    ''' </summary>
    Private Function validar() As Boolean
        If String.IsNullOrEmpty(m.numero) Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Número"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtNumero.Focus()
            Return False
        ElseIf m.fecha = Date.MinValue Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Emisión"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtEmision.Focus()
            Return False
        ElseIf m.monto <= 0 Then
            MessageBox.Show(String.Format(My.Resources.DebeSerMayorIgualA, "el monto", Constantes.Moneda & "0.00"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtMonto.Focus()
            Return False
        ElseIf m.empleado <= 0 Then
            MessageBox.Show("Debe elegir un empleado.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            btnBuscar.Focus()
            Return False
        End If

        Return True
    End Function

    Protected Overrides Sub guardar()
        If Not validar() Then Exit Sub

        Try
            ' After insert, the flag and id switch so that saving again updates the same row
            ' instead of inserting a second one.
            If nuevo_registro Then
                m.insert()
                nuevo_registro = False
                id = m.id
            Else
                m.update()
            End If

            ' Listeners receive the saved id whether the record was inserted or updated.
            OnActualizado(m.id)
            btnImagen.Enabled = True
            btnVer.Enabled = True
            reset(btnCerrar)

            Me.Text = m(nuevo_registro)

        Catch ex As MesCerradoException
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Catch ex As Dal.Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub txtNumero_TextChanged(sender As Object, e As EventArgs) Handles txtNumero.TextChanged
        If inicializado Then
            m.numero = txtNumero.Text
            Me.Text = m(nuevo_registro)
        End If
    End Sub

    ''' <summary>
    ''' Date and amount are copied when the control is validated on leaving it, while the text
    ''' fields copy on every change.
    ''' </summary>
    Private Sub txtEmision_Validated(sender As Object, e As EventArgs) Handles txtEmision.Validated
        If inicializado Then
            m.fecha = txtEmision.Fecha
        End If
    End Sub

    Private Sub txtMonto_Validated(sender As Object, e As EventArgs) Handles txtMonto.Validated
        If inicializado Then
            m.monto = txtMonto.Numero
        End If
    End Sub

    Private Sub txtDescripcion_TextChanged(sender As Object, e As EventArgs) Handles txtDescripcion.TextChanged
        If inicializado Then
            m.descripcion = txtDescripcion.Text
        End If
    End Sub

    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        Me.guardar()
    End Sub

    Private Sub btnBuscar_Click(sender As Object, e As EventArgs) Handles btnBuscar.Click
        ' An existing search window is reused when se_puede_abrir allows it; otherwise a new one
        ' limited to employees is created.
        If Not Utilidades.se_puede_abrir(f_empleados) Then
            f_empleados = New Contactos(True, Contactos.tipoContacto.Empleados)
        End If
        f_empleados.Show()
        f_empleados.Focus()
    End Sub

    Private Sub btnEditar_Click(sender As Object, e As EventArgs) Handles btnEditar.Click
        If m.empleado = Integer.MinValue Then Exit Sub

        If Not Utilidades.se_puede_abrir(f_empleado) Then
            f_empleado = New EditarContacto(m.empleado, "")
        End If
        f_empleado.Show()
        f_empleado.Focus()
    End Sub

    ''' <summary>
    ''' Clears the shown name, disables Editar and marks the form modified; m.empleado keeps its
    ''' value.
    ''' </summary>
    Private Sub btnQuitar_Click(sender As Object, e As EventArgs)
        lblProveedor.Text = String.Empty
        btnEditar.Enabled = False
        modificado = True
    End Sub

    ''' <summary>
    ''' Both child forms report the chosen contact id here; it is stored in m, and focus moves to
    ''' the amount for the next entry.
    ''' </summary>
    Private Sub empleado_actualizado(id As Object) Handles f_empleado.Actualizado, f_empleados.Actualizado
        lblProveedor.Text = New Contacto(CInt(id)).nombre_completo
        m.empleado = CInt(id)
        btnEditar.Enabled = m.empleado > Integer.MinValue
        modificado = True
        txtMonto.Focus()
        txtMonto.SelectAll()
    End Sub
End Class
End Namespace
