' Edits an existing company record: the constructor loads it by id and binds the municipality
' list, Load copies its representative, appointment and IGSS fields into the controls, and each
' control's change handler writes the edited value back into the in-memory record. The handlers
' only write once inicializado is set at the end of Load, so filling the controls does not echo
' back into the record. Saving goes through guardar, which persists the record, raises the update
' notification with its id and closes the form.
Namespace Gui
Public Class EditarEmpresa

    ''' <summary>
    ''' The record being edited; handlers change it in memory and only guardar persists it.
    ''' </summary>
    Private m As Empresa

    Public Sub New(ByVal id As Integer)
        MyBase.New()

        'Llamada necesaria para el diseñador
        Me.InitializeComponent()

        ' Editing an existing record; Load passes this flag to the record's default member to
        ' build the window title.
        Me.nuevo_registro = False
        Me.id = id
        ' The record is loaded by id here, before Load reads its fields into the controls.
        Me.m = New Empresa(id)

        ' Cargar las listas
        Dim T_Municipios As New DataView(Municipio.lista)

        ' The DataView sorts the municipality list for display only, so the combo lists names
        ' alphabetically.
        T_Municipios.Sort = "nombre ASC"

        ' Showing nombre while using id as the value lets SelectedValue be set from, and written
        ' back as, the municipality id stored on the record.
        With Me.cbbMunicipio
            .DataSource = T_Municipios
            .DisplayMember = "nombre"
            .ValueMember = "id"
        End With
    End Sub

    Private Sub EditarEmpresa_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' inicializado is still false here, so the TextChanged, SelectedIndexChanged and
        ' CheckedChanged events raised by these assignments do not write back into m.
        With Me.m
            txtRepresentante.Text = .representante
            txtDPI.Text = .dpi_representante
            ' Setting SelectedValue selects the list item whose id equals the stored municipality
            ' id.
            cbbMunicipio.SelectedValue = .municipo_dpi_representante
            txtEstadoCivil.Text = .estado_representante
            cbbSexo.SelectedItem = .sexo_representante
            txtNacimiento.Fecha = .nacimiento_representante
            txtNacionalidad.Text = .nacionalidad_representante
            txtNumeroNombramiento.Text = .numero_nombramiento
            txtFolioNombramiento.Text = .folio_nombramiento
            txtLibroNombramiento.Text = .libro_nombramiento
            txtCodigoIGSS.Text = .patronal
            txtIgssEmailPatrono.Text = .igss_email_patrono
            checkTipoAfiliado.Checked = .igss_afiliados_con_ivs

            txtIgssNombreCentro.Text = .igss_nombre_centro
            txtIgssDireccionCentro.Text = .igss_direccion_centro
            txtIgssCodigoDepartamento.Numero = .igss_departamento
            txtIgssCodigoMunicipio.Numero = .igss_municipio
            txtIgssCodigoActividad.Text = .igss_actividad_economica

            txtIgssNombreContacto.Text = .igss_nombre_contacto
            txtIgssEmailContacto.Text = .igss_email_contacto
            txtIgssTelefonoContacto.Text = .igss_telefono_contacto
            txtIgssFaxContacto.Text = .igss_fax_contacto
        End With

        ' The title comes from the record's default member indexed with nuevo_registro, which is
        ' False in this form.
        Me.Text = Me.m(Me.nuevo_registro)

        ' From here on, every handler below copies user edits into m.
        Me.inicializado = True
    End Sub

    ''' <summary>
    ''' On a Dal.Exception the message is shown and the form stays open with the edits still in m,
    ''' so the user can correct them and save again; OnActualizado and Close run only after update
    ''' returns without throwing.
    ''' </summary>
    Protected Overrides Sub guardar()
        Try
            m.update()
            Me.OnActualizado(m.id)
            Me.Close()
        Catch ex As Dal.Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        Me.guardar()
    End Sub

    Private Sub txtRepresentante_TextChanged(sender As Object, e As EventArgs) Handles txtRepresentante.TextChanged
        ' Text fields are trimmed before being stored, so leading and trailing spaces typed by the
        ' user never reach the record.
        If inicializado Then m.representante = Me.txtRepresentante.Text.Trim
    End Sub

    Private Sub txtCodigoIGSS_TextChanged(sender As Object, e As EventArgs) Handles txtCodigoIGSS.TextChanged
        If inicializado Then m.patronal = Me.txtCodigoIGSS.Text.Trim
    End Sub

    Private Sub txtDPI_TextChanged(sender As Object, e As EventArgs) Handles txtDPI.TextChanged
        If inicializado Then m.dpi_representante = Me.txtDPI.Text.Trim
    End Sub

    Private Sub cbbMunicipio_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbMunicipio.SelectedIndexChanged
        ' SelectedValue is passed through Utilidades.nz_integer before being stored as the
        ' municipality id.
        If inicializado Then m.municipo_dpi_representante = Utilidades.nz_integer(Me.cbbMunicipio.SelectedValue)
    End Sub

    Private Sub txtEstadoCivil_TextChanged(sender As Object, e As EventArgs) Handles txtEstadoCivil.TextChanged
        If inicializado Then m.estado_representante = Me.txtEstadoCivil.Text.Trim
    End Sub

    Private Sub cbbSexo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbSexo.SelectedIndexChanged
        ' The selected item's ToString is what gets stored, matching the value Load assigned to
        ' SelectedItem.
        If inicializado Then m.sexo_representante = Me.cbbSexo.SelectedItem.ToString()
    End Sub

    Private Sub txtNacimiento_Validated(sender As Object, e As EventArgs) Handles txtNacimiento.Validated
        ' The date and numeric fields use Validated instead of TextChanged, so the record only
        ' changes once the control has passed validation as focus leaves it.
        If inicializado Then m.nacimiento_representante = Me.txtNacimiento.Fecha
    End Sub

    Private Sub txtNacionalidad_TextChanged(sender As Object, e As EventArgs) Handles txtNacionalidad.TextChanged
        If inicializado Then m.nacionalidad_representante = Me.txtNacionalidad.Text.Trim
    End Sub

    Private Sub txtNumeroNombramiento_TextChanged(sender As Object, e As EventArgs) Handles txtNumeroNombramiento.TextChanged
        If inicializado Then m.numero_nombramiento = Me.txtNumeroNombramiento.Text.Trim
    End Sub

    Private Sub txtLibroNombramiento_TextChanged(sender As Object, e As EventArgs) Handles txtLibroNombramiento.TextChanged
        If inicializado Then m.libro_nombramiento = Me.txtLibroNombramiento.Text.Trim
    End Sub

    Private Sub txtFolioNombramiento_TextChanged(sender As Object, e As EventArgs) Handles txtFolioNombramiento.TextChanged
        If inicializado Then m.folio_nombramiento = Me.txtFolioNombramiento.Text.Trim
    End Sub

    Private Sub txtIgssEmailPatrono_TextChanged(sender As Object, e As EventArgs) Handles txtIgssEmailPatrono.TextChanged
        If inicializado Then m.igss_email_patrono = Me.txtIgssEmailPatrono.Text.Trim
    End Sub

    Private Sub txtIgssNombreCentro_TextChanged(sender As Object, e As EventArgs) Handles txtIgssNombreCentro.TextChanged
        If inicializado Then m.igss_nombre_centro = Me.txtIgssNombreCentro.Text.Trim
    End Sub

    Private Sub txtIgssDireccionCentro_TextChanged(sender As Object, e As EventArgs) Handles txtIgssDireccionCentro.TextChanged
        If inicializado Then m.igss_direccion_centro = Me.txtIgssDireccionCentro.Text.Trim
    End Sub

    Private Sub txtIgssCodigoDepartamento_Validated(sender As Object, e As EventArgs) Handles txtIgssCodigoDepartamento.Validated
        ' Stored from the control's Numero after validation, like the birth date.
        If inicializado Then m.igss_departamento = Me.txtIgssCodigoDepartamento.Numero
    End Sub

    Private Sub txtIgssCodigoMunicipio_Validated(sender As Object, e As EventArgs) Handles txtIgssCodigoMunicipio.Validated
        If inicializado Then m.igss_municipio = Me.txtIgssCodigoMunicipio.Numero
    End Sub

    Private Sub txtIgssCodigoActividad_TextChanged(sender As Object, e As EventArgs) Handles txtIgssCodigoActividad.TextChanged
        If inicializado Then m.igss_actividad_economica = Me.txtIgssCodigoActividad.Text.Trim
    End Sub

    Private Sub txtIgssNombreContacto_TextChanged(sender As Object, e As EventArgs) Handles txtIgssNombreContacto.TextChanged
        If inicializado Then m.igss_nombre_contacto = Me.txtIgssNombreContacto.Text.Trim
    End Sub

    Private Sub txtIgssEmailContacto_TextChanged(sender As Object, e As EventArgs) Handles txtIgssEmailContacto.TextChanged
        If inicializado Then m.igss_email_contacto = Me.txtIgssEmailContacto.Text.Trim
    End Sub

    Private Sub txtIgssTelefonoContacto_TextChanged(sender As Object, e As EventArgs) Handles txtIgssTelefonoContacto.TextChanged
        If inicializado Then m.igss_telefono_contacto = Me.txtIgssTelefonoContacto.Text.Trim
    End Sub

    Private Sub txtIgssFaxContacto_TextChanged(sender As Object, e As EventArgs) Handles txtIgssFaxContacto.TextChanged
        If inicializado Then m.igss_fax_contacto = Me.txtIgssFaxContacto.Text.Trim
    End Sub

    Private Sub checkTipoAfiliado_CheckedChanged(sender As Object, e As EventArgs) Handles checkTipoAfiliado.CheckedChanged
        ' The checkbox state is copied directly into the IVS affiliates flag.
        If inicializado Then m.igss_afiliados_con_ivs = Me.checkTipoAfiliado.Checked
    End Sub

End Class
End Namespace
