' A Windows Forms editor for one service manager record, loaded by id into a model object whose
' fields mirror the form's controls. The constructor fills the three category combos, copies the
' model's values into the controls and only then sets inicializado, so that from then on each
' change handler writes its control's value back into the model. The contact is chosen in a search
' window or changed in a contact editor, and both report back through their Actualizado event.
' Saving inserts or updates depending on nuevo_registro, then raises Actualizado and closes.
Namespace Gui
Public Class EditarEncargadoServicio
    Inherits DORSANIA.Gui.FormEdicion
    Dim m As EncargadoServicio
    Private WithEvents f_contacto As EditarContacto
    Private WithEvents f_buscar As Contactos
    Public Sub New(id As Integer)
        Me.InitializeComponent()
        ' The combos must have their data sources before SelectedValue is assigned below, or the
        ' assignments find no item to select.
        Me.cargarCbbs()

        Me.id = id
        m = New EncargadoServicio(id)
        lblCliente.Text = m.ref_contacto.nombre_persona
        txtOrden.Numero = m.orden
        Me.chbDesactivado.Checked = m.desactivado
        cbbOrdinaria.SelectedValue = m.ordinarias
        cbbExtra.SelectedValue = m.extras
        cbbDoble.SelectedValue = m.dobles
        Me.Size = New Size(490, 400)
        ' Setting the controls above fires their change handlers, and this flag is still False at
        ' that point, so those calls do not write back into m.
        Me.inicializado = True

        Me.Text = m.titulo
        Me.Icon = My.Resources.clientes

    End Sub
    Private Sub cargarCbbs()
        ' Each combo gets its own DataView because combos bound to the same source share one
        ' position, so picking in one would change the others.
        Dim data_ordinarias As New DataView(CategoriaServicio.lista_activos)
        With cbbOrdinaria
            .DataSource = data_ordinarias
            .DisplayMember = "nombre"
            .ValueMember = "id"
        End With

        Dim data_extras As New DataView(CategoriaServicio.lista_activos)
        With cbbExtra
            .DataSource = data_extras
            .DisplayMember = "nombre"
            .ValueMember = "id"
        End With

        Dim data_dobles As New DataView(CategoriaServicio.lista_activos)
        With cbbDoble
            .DataSource = data_dobles
            .DisplayMember = "nombre"
            .ValueMember = "id"
        End With

    End Sub
    Protected Overrides Sub guardar()
        Try
            If Me.nuevo_registro Then
                m.insert()
            Else
                m.update()
            End If
            ' The form closes only after a successful insert or update.
            OnActualizado(m.id)
            Me.Close()
        Catch ex As Dal.LlaveDuplicadaException
            MessageBox.Show("El contacto seleccionado ya es encargado de servicio.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        guardar()
    End Sub

    Private Sub txtOrden_Validated(sender As Object, e As EventArgs) Handles txtOrden.Validated
        If inicializado Then
            m.orden = Me.txtOrden.Numero
        End If
    End Sub

    Private Sub btnBuscar_Click(sender As Object, e As EventArgs) Handles btnBuscar.Click
        ' The existing search window is reused, and a new one listing only employees is created
        ' only when se_puede_abrir returns False.
        If Not Utilidades.se_puede_abrir(f_buscar) Then
            f_buscar = New Gui.Contactos(True, Contactos.tipoContacto.Empleados)
        End If
        f_buscar.Show()
        f_buscar.Focus()
    End Sub

    Private Sub btnEditar_Click(sender As Object, e As EventArgs) Handles btnEditar.Click
        ' While m.contacto is Integer.MinValue, the button does nothing.
        If Not m.contacto = Integer.MinValue Then
            If Not Utilidades.se_puede_abrir(f_contacto) Then
                f_contacto = New EditarContacto(m.contacto, "")
            End If
            f_contacto.Show()
            f_contacto.Focus()
        End If
    End Sub

    Private Sub chbDesactivado_CheckedChanged(sender As Object, e As EventArgs) Handles chbDesactivado.CheckedChanged
        If inicializado Then
            m.desactivado = chbDesactivado.Checked
        End If
    End Sub

    Private Sub EditarEncargadoServicio_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Child windows are closed with this form so that none outlives it.
        Utilidades.cerrar_si_se_puede(f_buscar)
        Utilidades.cerrar_si_se_puede(f_contacto)
    End Sub

    Private Sub cbbOrdinaria_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbOrdinaria.SelectedIndexChanged
        If inicializado Then
            m.ordinarias = Utilidades.nz_integer(cbbOrdinaria.SelectedValue)
        End If
    End Sub
    Private Sub cbbExtra_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbExtra.SelectedIndexChanged
        If inicializado Then
            m.extras = Utilidades.nz_integer(cbbExtra.SelectedValue)
        End If
    End Sub
    Private Sub cbbDoble_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbDoble.SelectedIndexChanged
        If inicializado Then
            m.dobles = Utilidades.nz_integer(cbbDoble.SelectedValue)
        End If
    End Sub

    ''' <summary>
    ''' This handler serves both child windows and takes the id they report as the new contact.
    ''' </summary>
    Private Sub actualiza(id As Object) Handles f_buscar.Actualizado, f_contacto.Actualizado
        m.contacto = CInt(id)
        lblCliente.Text = m.ref_contacto.nombre_persona
        modificado = True
    End Sub

End Class
End Namespace
