' Edits one title row of a custom accounting report, keeping the form's fields in a ReporteTitulo
' held in m_encabezado. The constructor fills the combos and either prepares a new title or loads
' an existing one. It then sets inicializado, so only later user edits reach the object through
' the change handlers. guardar copies the radio-button state, inserts or updates the title, raises
' the updated notification, and shows known data errors in message boxes.
Namespace Gui
Public Class EditarTituloReporteContablePersonalizado
    Inherits DORSANIA.Gui.FormEdicion

    Private m_encabezado As ReporteTitulo

    ''' <summary>
    ''' Maps each label shown in comboAñadirAlNombre to a placeholder token; only the keys are used
    ''' here.
    ''' </summary>
    Private marcadores As Dictionary(Of String, String)


    Sub New(ByVal idReporte As Integer, Optional ByVal id As Integer = Integer.MinValue)
        ' Llamada necesaria para el diseñador.
        InitializeComponent()
        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        marcadores = New Dictionary(Of String, String) From {
            {"fecha del", "{del}"},
            {"fecha al", "{al}"}
                }
        For Each item In marcadores
            comboAñadirAlNombre.Items.Add(item.Key)
        Next
        comboAñadirAlNombre.SelectedIndex = 0
        comboTipoMonto.Items.Add("saldo")
        comboTipoMonto.Items.Add("inicial")
        comboTipoMonto.Items.Add("movimiento")
        Dim reporte As New ReporteContable(idReporte)
        ' Integer.MinValue marks "no id given", so omitting id creates a new title.
        Me.nuevo_registro = (id = Integer.MinValue)
        ' Set before loading so an existing title's flags can override it; inicializado is still
        ' False, so the radio handler does not enable saving.
        rbConMovimiento.Checked = True
        If nuevo_registro Then
            m_encabezado = New ReporteTitulo(Integer.MinValue)
            m_encabezado.reporte = idReporte
            ' A new title takes whatever order txtOrden currently shows.
            m_encabezado.orden = txtOrden.Numero
        Else
            Me.m_encabezado = New ReporteTitulo(id)
            txtNombre.Text = m_encabezado.nombre
            txtCalculo.Text = m_encabezado.operacion
            txtOrden.Numero = m_encabezado.orden
            rbTodasLasCuentas.Checked = m_encabezado.mostrar_sin_movimiento
            rbOcultarCuentas.Checked = m_encabezado.ocultar_cuentas
        End If
        ' Runs before inicializado is set, so the selection handler does not write the value back.
        comboTipoMonto.SelectedItem = m_encabezado.tipo_monto
        Me.Icon = My.Resources.catalogo
        Me.Text = String.Format("Editar Título {0}", reporte.nombre)
        Me.inicializado = True
    End Sub

    Protected Overrides Sub guardar()
        ' Radio states are read only at save time, unlike the text fields, which are pushed as
        ' they change.
        m_encabezado.mostrar_sin_movimiento = rbTodasLasCuentas.Checked
        m_encabezado.ocultar_cuentas = rbOcultarCuentas.Checked
        Try
            If (Me.nuevo_registro) Then
                m_encabezado.insert()
                ' Cleared after a successful insert so a second save updates the same row instead
                ' of inserting again.
                Me.nuevo_registro = False
            Else
                m_encabezado.update()
            End If
            MyBase.OnActualizado(m_encabezado.id)
            MyBase.reset(txtOrden)
            Me.id = m_encabezado.id

        Catch ex As CampoRequeridoException
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtNombre.Focus()
        Catch ex As DORSANIA.Dal.LlaveDuplicadaException
            MessageBox.Show("El orden elegido ya existe.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtOrden.Focus()
        Catch ex As DORSANIA.Dal.Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub txtNombre_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNombre.TextChanged
        If inicializado Then m_encabezado.nombre = txtNombre.Text
    End Sub

    Private Sub txtCalculo_TextChanged(sender As Object, e As EventArgs) Handles txtCalculo.TextChanged
        If inicializado Then
            Dim operacion As String = txtCalculo.Text
            ' Spaces are stripped, so "a + b" is stored as "a+b".
            operacion = operacion.Replace(" ", "")
            m_encabezado.operacion = operacion
        End If
    End Sub

    Private Sub txtOrden_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtOrden.Validated
        If inicializado Then
            ' The order is stored only when the field is validated, not on every keystroke.
            m_encabezado.orden = txtOrden.Numero
        End If
    End Sub

    Private Sub btnGuardar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGuardar.Click
        guardar()
    End Sub

    Private Sub comboTipoMonto_SelectedIndexChanged(sender As Object, e As EventArgs) Handles comboTipoMonto.SelectedIndexChanged
        If Me.inicializado Then
            m_encabezado.tipo_monto = comboTipoMonto.SelectedItem.ToString
        End If
    End Sub

    Private Sub rbConMovimiento_CheckedChanged(sender As Object, e As EventArgs) Handles rbTodasLasCuentas.CheckedChanged, rbOcultarCuentas.CheckedChanged, rbConMovimiento.CheckedChanged
        ' After loading, any radio change only enables saving.
        If Me.inicializado Then
            btnGuardar.Enabled = True
        End If
    End Sub
End Class
End Namespace
