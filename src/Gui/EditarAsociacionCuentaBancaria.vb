Namespace Gui
Public Class EditarAsociacionCuentaBancaria : Inherits FormEdicion
    Private m_asociacion As AsociacionCuentaBancaria
    ''' <summary>
    ''' The default Integer.MinValue means a new link; any other id loads an existing one.
    ''' </summary>
    Public Sub New(Optional ByVal id As Integer = Integer.MinValue)
        'Inicializar componentes del diseñador
        InitializeComponent()

        'Salvar parámetros
        nuevo_registro = (id = Integer.MinValue)
        Me.id = id

        'Setear las listas desplegables
        cargar_cbbs()

        If nuevo_registro Then 'Se trata de una asociación nueva
            m_asociacion = New AsociacionCuentaBancaria()

            ' The combos are already bound, so a new link starts with the first listed items; the
            ' change handlers skip this because inicializado is still False.
            m_asociacion.cuenta_bancaria = cbbAsociar.SelectedValue
            m_asociacion.cuenta_contable = cbbCuenta.SelectedValue
        Else 'Desplegar asociación existente
            m_asociacion = New AsociacionCuentaBancaria(id)

            ' Setting SelectedValue raises SelectedIndexChanged; the inicializado guard keeps that
            ' from writing back into the record while it loads.
            cbbAsociar.SelectedValue = m_asociacion.cuenta_bancaria
            cbbCuenta.SelectedValue = m_asociacion.cuenta_contable
        End If

        'Setear el título de la ventana
        Me.Text = m_asociacion(nuevo_registro)

        'Cargar icono
        Me.Icon = My.Resources.Resources.catalogo

        'Marcar objeto como inicializado
        Me.inicializado = True
    End Sub

    Private Sub cargar_cbbs()
        cbbAsociar.DataSource = CuentaBancaria.lista_combobox
        cbbAsociar.DisplayMember = "nombre"
        cbbAsociar.ValueMember = "id"

        cbbCuenta.DataSource = CuentaContable.lista
        cbbCuenta.DisplayMember = "nombre_completo"
        cbbCuenta.ValueMember = "id"
    End Sub

    Protected Overrides Sub guardar()
        'Validaciones de negocio previas al guardado
        If m_asociacion.cuenta_bancaria <= 0 Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Cuenta Bancaria"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            cbbAsociar.Focus()
            Return
        End If

        If m_asociacion.cuenta_contable <= 0 Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Cuenta Contable"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            cbbCuenta.Focus()
            Return
        End If

        'Grabar en la BD
        Try
            If nuevo_registro Then ' Insert
                m_asociacion.insert()
                id = m_asociacion.id
            Else 'Update
                m_asociacion.update()
            End If

            'Modificar título de la ventana
            Me.Text = m_asociacion(nuevo_registro)

            'En la lista vista se captura el siguiente evento para refrescar el registro
            OnActualizado(m_asociacion.id)

            'Mantener los cambios efectuados en la ventana de edición
            reset(cbbAsociar)


        Catch ex As Dal.LlaveDuplicadaException
            ' A duplicate key means this bank account already has a link.
            MessageBox.Show(String.Format("La cuenta bancaria {0} ya fue asociada.", m_asociacion.ref_cuenta_bancaria.nombre_completo), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Catch ex As Dal.Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    Private Sub cbbAsociar_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbbAsociar.SelectedIndexChanged
        ' Binding in cargar_cbbs raises this event before m_asociacion exists; without the guard
        ' the assignment would hit Nothing.
        If inicializado Then
            m_asociacion.cuenta_bancaria = cbbAsociar.SelectedValue
        End If
    End Sub

    Private Sub cbbCuenta_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbbCuenta.SelectedIndexChanged
        If inicializado Then
            m_asociacion.cuenta_contable = cbbCuenta.SelectedValue
        End If
    End Sub

    Private Sub btnGuardar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGuardar.Click
        guardar()
    End Sub
End Class
End Namespace
