' Edit form for a FondoBanco record, used both to create a new one and to change an existing one.
' The constructor fills the currency combo, then either builds a blank entity with the next code
' or loads one by id. Only after that does it set inicializado, so the change handlers start
' copying edits into the shared entity m. A chosen contact comes back through the Actualizado
' events of the child contact windows. guardar validates m, inserts or updates it, raises
' OnActualizado with the id and closes the form.
Option Explicit On

Imports DORSANIA.Dal
Imports DORSANIA.General.Controles.Edicion


Namespace Gui
Public Class EditarFondoBanco
    Inherits FormEdicion
    ''' <summary>
    ''' Entity being edited, created by inicializar or cargar_datos. Every control handler writes
    ''' into it, and guardar persists it.
    ''' </summary>
    Private m As FondoBanco

    ''' <summary>
    ''' Child windows whose Actualizado event is routed to cliente_seleccionado.
    ''' </summary>
    Private WithEvents f_contactos As Contactos
    Private WithEvents f_contacto As EditarContacto

    ''' <summary>
    ''' Integer.MinValue is the marker for a new record, and it is also the default when no id is
    ''' passed.
    ''' </summary>
    Public Sub New(Optional id As Integer = Integer.MinValue)
        InitializeComponent()
        Me.Size = New System.Drawing.Size(500, 430)

        Me.id = id


        'Se ponen aquí y no en el diseñador para que las cargue
        'despues de cargar los ID
        Me.nuevo_registro = id = Integer.MinValue
        ' The combos must be filled before inicializar, because it reads cbbMoneda.SelectedValue
        ' for the default currency.
        cargar_cbbs()
        If Me.nuevo_registro Then
            inicializar()
        Else
            cargar_datos()
        End If

        Me.id = id
        Me.Text = m(Me.nuevo_registro)
        Me.Icon = My.Resources.inventario

        ' Set last, so the TextChanged and SelectedIndexChanged events fired while the controls
        ' are filled do not write back into m.
        Me.inicializado = True
    End Sub

    Private Sub inicializar()
        m = New FondoBanco(Integer.MinValue)
        nuevo_registro = True
        ' The code is suggested from FondoBanco.siguiente, but the user can overwrite it through
        ' txtCodigo.
        m.codigo = FondoBanco.siguiente
        txtCodigo.Text = m.codigo
        m.moneda = nz_integer(cbbMoneda.SelectedValue)
        Me.Text = m(Me.nuevo_registro)
    End Sub

    Private Sub cargar_datos()
        m = New FondoBanco(id)
        ' For an existing record, saving starts disabled until something changes it.
        btnGuardar.Enabled = False

        With m
            txtCodigo.Text = .codigo
            txtFechaInicio.set_fecha(.fecha_inicio)
            txtFechaEstimadaFin.set_fecha(.fecha_estimada_fin)
            txtFechaFin.set_fecha(.fecha_fin)
            txtDescripcion.Text = .nombre
            lblCliente.Text = .ref_contacto.nombre_completo
            txtNotas.Text = .observaciones
            cbbMoneda.SelectedValue = .moneda
        End With
    End Sub

    Private Sub cargar_cbbs()

        With cbbMoneda
            .DataSource = Moneda.lista
            .DisplayMember = "nombre"
            .ValueMember = "id"
        End With
    End Sub

    Protected Overrides Sub guardar()
        If String.IsNullOrEmpty(m.codigo) Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Código"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtCodigo.Focus()
            Return
        ElseIf m.fecha_fin > DateTime.MinValue And m.fecha_inicio > m.fecha_fin Then
            MessageBox.Show("La fecha final no puede ser menor que la inicial.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtFechaFin.Focus()
        ElseIf m.contacto = Integer.MinValue Or m.contacto = 0 Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Contacto"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            btnBuscar.Focus()
        Else

            Try
                If Me.nuevo_registro Then
                    m.insert()
                    ' After the insert, the form takes on the new id and is no longer new, so the
                    ' title and any later save refer to the stored record.
                    Me.nuevo_registro = False
                    Me.id = m.id
                Else
                    m.update()
                End If

                Me.OnActualizado(m.id)
                Me.Text = m(Me.nuevo_registro)
                Me.cerrar()
            Catch ex As LlaveDuplicadaException
                MessageBox.Show("El código ya existe, por favor ingrese uno nuevo.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtCodigo.Focus()
                txtCodigo.SelectAll()
            End Try

        End If
    End Sub

    Private Sub txtCodigo_TextChanged(sender As Object, e As EventArgs) Handles txtCodigo.TextChanged
        If Me.inicializado Then
            m.codigo = txtCodigo.Text
            Me.Text = m(Me.nuevo_registro)
        End If
    End Sub

    ''' <summary>
    ''' The date fields are copied to m on Validated, that is, when focus leaves the control, not on
    ''' every keystroke.
    ''' </summary>
    Private Sub txtFechaInicio_Validated(sender As Object, e As EventArgs) Handles txtFechaInicio.Validated
        If Me.inicializado Then
            m.fecha_inicio = txtFechaInicio.Fecha
        End If
    End Sub

    Private Sub txtDescripcion_TextChanged(sender As Object, e As EventArgs) Handles txtDescripcion.TextChanged
        If Me.inicializado Then
            m.nombre = txtDescripcion.Text
        End If
    End Sub

    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        Me.guardar()
    End Sub

    Private Sub EditarFondoBanco_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Closes the contact windows opened from this form so they do not outlive it.
        cerrar_si_se_puede(Me.f_contacto)
        cerrar_si_se_puede(Me.f_contactos)
    End Sub

    Private Sub btnEditar_Click(sender As Object, e As EventArgs) Handles btnEditar.Click
        If m.contacto <> Integer.MinValue Then
            ' Reuses the open contact editor unless se_puede_abrir reports it is not usable; in
            ' that case a new editor is created.
            If Not se_puede_abrir(Me.f_contacto) Then
                Me.f_contacto = New EditarContacto(m.contacto, "")
            End If
            Me.f_contacto.Show()
            Me.f_contacto.Focus()
        End If
    End Sub

    Private Sub btnBuscar_Click(sender As Object, e As EventArgs) Handles btnBuscar.Click
        If Not se_puede_abrir(Me.f_contactos) Then
            Me.f_contactos = New Contactos(True, Contactos.tipoContacto.Todos)
        End If
        Me.f_contactos.Show()
        Me.f_contactos.Focus()
    End Sub

    Private Sub txtFechaFin_Validated(sender As Object, e As EventArgs) Handles txtFechaFin.Validated
        If Me.inicializado Then
            m.fecha_fin = txtFechaFin.Fecha
        End If
    End Sub

    Private Sub txtFechaEstimadaFin_Validated(sender As Object, e As EventArgs) Handles txtFechaEstimadaFin.Validated
        If Me.inicializado Then
            m.fecha_estimada_fin = txtFechaEstimadaFin.Fecha
        End If
    End Sub

    Private Sub txtNotas_TextChanged(sender As Object, e As EventArgs) Handles txtNotas.TextChanged
        If Me.inicializado Then
            m.observaciones = txtNotas.Text
        End If
    End Sub


    Private Sub cbbMoneda_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbMoneda.SelectedIndexChanged
        If Me.inicializado Then
            m.moneda = cbbMoneda.SelectedValue
        End If
    End Sub


    ''' <summary>
    ''' Serves both the contact search list and the contact editor. It stores the returned id,
    ''' refreshes the contact label from the entity, and marks the form as modified.
    ''' </summary>
    Public Sub cliente_seleccionado(id As Object) Handles f_contactos.Actualizado,
        f_contacto.Actualizado
        m.contacto = id
        lblCliente.Text = m.ref_contacto.nombre_completo
        modificado = True
    End Sub

End Class
End Namespace
