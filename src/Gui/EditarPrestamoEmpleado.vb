' Creates or edits an employee loan held in the PrestamoTerceros field m. The constructor either
' fills m with defaults (inicializar) or loads it by id (cargar_datos), shows its values in the
' controls, and then sets inicializado so the control handlers start copying user edits back into
' m. guardar checks m, inserts or updates it and raises OnActualizado. The employee picker and
' contact editor return a contact id through empleado_actualizado. The lines form works on the
' same m and reports changes through actualizar, which copies them back into the controls.
Namespace Gui
Public Class EditarPrestamoEmpleado
    Inherits FormEdicion


    ''' <summary>
    ''' The one record every handler reads and writes. It is replaced whenever inicializar or
    ''' cargar_datos runs, so open child forms keep the instance they were given.
    ''' </summary>
    Private m As PrestamoTerceros
    Private permisos As Permiso

    Public Sub New(Optional id As Integer = Integer.MinValue)

        InitializeComponent()

        txtMonto.Formato = Constantes.FMoneda

        Me.id = id
        ' Integer.MinValue, the constructor's default, means no stored record, so a form opened
        ' without an id starts a new loan.
        Me.nuevo_registro = (id = Integer.MinValue)
        If nuevo_registro Then
            inicializar()
        Else
            cargar_datos()
        End If
        ' Both branches above assign m, so m is set here.
        btnEditar.Enabled = m.contacto > 0

        Me.Text = m(nuevo_registro)
        Me.Icon = My.Resources.compras
        ' Set last because the handlers below check this flag; filling the controls during
        ' construction therefore does not write back into m.
        Me.inicializado = True

    End Sub
    Private Sub inicializar()
        m = New PrestamoTerceros(Integer.MinValue)

        With m
            .numero = PrestamoTerceros.siguiente
            txtNumero.Text = .numero
            .fecha = Dal.Pg.Servidor.fecha
            .fecha_operacion = .fecha
            txtEmision.Fecha = .fecha
            .usuario = Dal.Pg.ConnString.usuario
            .monto = 0D
            txtMonto.Text = .monto.ToString(Constantes.FMoneda)
            ' The first of next month; from December that is January of the next year.
            .primera_cuota = New Date(.fecha.AddMonths(1).Year, .fecha.AddMonths(1).Month, 1)
            txtPrimerPago.Fecha = .primera_cuota
            ' A new loan defaults to three installments, and payroll deduction is switched on.
            .cuotas = 3
            txtCuotas.Numero = .cuotas
            .descontar_nomina = True
            chkDescontar.Checked = .descontar_nomina
        End With
        txtDescripcion.Clear()
        lblEmpleado.Text = String.Empty

        nuevo_registro = True
        Me.Text = m(nuevo_registro)
    End Sub

    Private Sub cargar_datos()

        m = New PrestamoTerceros(id)

        With m
            txtNumero.Text = .numero
            txtEmision.Fecha = .fecha
            txtMonto.Text = .monto.ToString(Constantes.FMoneda)
            txtDescripcion.Text = .descripcion
            lblEmpleado.Text = New Contacto(.contacto).nombre_completo
            txtPrimerPago.Fecha = .primera_cuota
            txtCuotas.Numero = .cuotas
            chkDescontar.Checked = .descontar_nomina
        End With

        ' A loaded record can open its lines at once; a new one only after its first successful
        ' save.
        btnLineas.Enabled = True
        lblTotalLineas.Text = m.total_lineas.ToString
        Me.Text = m(False)
    End Sub

    Private Sub ver_lineas()
        ' Reuses the lines form while se_puede_abrir allows it. Otherwise it builds a new one on
        ' the same m, so edits in either form act on one object.
        If Not se_puede_abrir(f_lineas) Then f_lineas = New EditarLineasPrestamoEmpleado(m)
        f_lineas.Show()
        f_lineas.Focus()
    End Sub

    ''' <summary>
    ''' Checks the fields in a fixed order and stops at the first failure, showing a message and
    ''' focusing the related control. An unset date equals CDate(Nothing), i.e. Date.MinValue.
    ''' </summary>
    Private Function validar() As Boolean
        If String.IsNullOrEmpty(m.numero) Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Número"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtNumero.Focus()
            Return False
        ElseIf m.fecha = CDate(Nothing) Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Emisión"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtEmision.Focus()
            Return False
        ElseIf m.monto <= 0 Then
            MessageBox.Show(String.Format(My.Resources.DebeSerMayorQue, "el monto", "Q0.00"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtMonto.Focus()
            Return False

        ElseIf m.contacto <= 0 Then
            MessageBox.Show("Debe elegir un empleado.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            btnBuscar.Focus()
            Return False
        ElseIf m.primera_cuota = CDate(Nothing) Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Primera cuota"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtPrimerPago.Focus()
            Return False
        ElseIf m.cuotas < 1 Then
            MessageBox.Show(String.Format(My.Resources.DebeSerMayorIgualA, "Cuotas", "1"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtCuotas.Focus()
            Return False
        Else
            Return True
        End If

    End Function

    Protected Overrides Sub guardar()
        ' Nothing reaches the database unless every check passes.
        If Not validar() Then Exit Sub
        Try
            If nuevo_registro Then
                m.insert()
                nuevo_registro = False
                Me.id = id
            Else
                m.update()
            End If
            ' Listeners get m.id after either an insert or an update.
            OnActualizado(m.id)
            reset(btnCerrar)
            btnLineas.Enabled = True
            Me.Text = m(nuevo_registro)
        Catch ex As MesCerradoException
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Catch ex As Dal.Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    Private Sub EditarPrestamoEmpleado_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' The lines form shares m, so it is closed along with this form.
        cerrar_si_se_puede(f_lineas)
    End Sub

    Private Sub BtnLineas_Click(sender As Object, e As EventArgs) Handles btnLineas.Click
        ver_lineas()
    End Sub

    Private Sub EditarPrestamoEmpleado_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F1 Then
            ' F1 follows the same rule as the button: lines open only once the loan is loaded or
            ' saved.
            If btnLineas.Enabled Then
                ver_lineas()
            End If
        End If
    End Sub

    Private Sub txtNumero_TextChanged(sender As Object, e As EventArgs) Handles txtNumero.TextChanged
        ' Text fields copy to m on every change, and the number also refreshes the title. The date
        ' and numeric fields copy only on Validated, when focus leaves them.
        If inicializado Then
            m.numero = txtNumero.Text
            Me.Text = m(nuevo_registro)
        End If
    End Sub

    Private Sub txtEmision_Validated(sender As Object, e As EventArgs) Handles txtEmision.Validated
        If inicializado Then
            m.fecha = txtEmision.Fecha
        End If
    End Sub

    Private Sub txtPrimerPago_Validated(sender As Object, e As EventArgs) Handles txtPrimerPago.Validated
        If inicializado Then
            m.primera_cuota = txtPrimerPago.Fecha
        End If
    End Sub

    Private Sub txtMonto_Validated(sender As Object, e As EventArgs) Handles txtMonto.Validated
        If inicializado Then
            m.monto = txtMonto.Numero
        End If
    End Sub

    Private Sub txtCuotas_Validated(sender As Object, e As EventArgs) Handles txtCuotas.Validated
        If inicializado Then
            m.cuotas = txtCuotas.Numero
        End If
    End Sub

    Private Sub txtDescripcion_TextChanged(sender As Object, e As EventArgs) Handles txtDescripcion.TextChanged
        If inicializado Then
            m.descripcion = txtDescripcion.Text
        End If
    End Sub

    Private Sub chkDescontar_CheckedChanged(sender As Object, e As EventArgs) Handles chkDescontar.CheckedChanged
        If inicializado Then
            m.descontar_nomina = chkDescontar.Checked
        End If
    End Sub

    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        guardar()
    End Sub

    Private WithEvents f_empleado As EditarContacto
    Private WithEvents f_empleados As Contactos
    Private f_imagen As SeleccionarImagen

    Private Sub btnBuscar_Click(sender As Object, e As EventArgs) Handles btnBuscar.Click

        ' Opens the contact list filtered to employees. The chosen id comes back through its
        ' Actualizado event to empleado_actualizado.
        If Not se_puede_abrir(f_empleados) Then f_empleados = New Contactos(True, Contactos.tipoContacto.Empleados)
        f_empleados.Show()
        f_empleados.Focus()

    End Sub
    Private Sub btnEditar_Click(sender As Object, e As EventArgs) Handles btnEditar.Click

        ' Opens the contact editor only when an employee is set.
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
    ''' Handles both the picker and the contact editor. The id arrives as Object and is converted
    ''' with CInt. The handler stores it in m, marks the form modified, and moves focus to the
    ''' amount as the next field to fill.
    ''' </summary>
    Private Sub empleado_actualizado(id As Object) Handles f_empleado.Actualizado, f_empleados.Actualizado

        lblEmpleado.Text = New Contacto(CInt(id)).nombre_completo
        m.contacto = CInt(id)
        btnEditar.Enabled = m.contacto > Integer.MinValue
        modificado = True
        txtMonto.Focus()
        txtMonto.SelectAll()

    End Sub
    Private WithEvents f_lineas As EditarLineasPrestamoEmpleado

    ''' <summary>
    ''' The lines form may have changed cuotas, primera_cuota or monto in the shared m. Those values
    ''' are copied back into the controls, the line total is refreshed, and the update is passed on
    ''' to this form's own listeners.
    ''' </summary>
    Private Sub actualizar() Handles f_lineas.Actualizado
        txtCuotas.Numero = m.cuotas
        txtPrimerPago.Fecha = m.primera_cuota
        txtMonto.Numero = m.monto
        reset(txtNumero)
        lblTotalLineas.Text = m.total_lineas.ToString
        OnActualizado(m.id)
    End Sub
End Class
End Namespace
