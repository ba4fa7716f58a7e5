' Edits one payroll configuration record, held in m, whose column flags map to checkboxes and
' whose numeric values map to Valor fields. The constructor loads either a fresh record or an
' existing one and copies it into the controls. Guardar copies the controls back, inserts or
' updates, raises Actualizado and closes. The print-format buttons upload, download or clear
' m.formato, or download the original format from the formatos table. Upload and clear persist at
' once through update(), separately from Guardar.
Namespace Gui
Public Class ConfigurarNomina
    Dim m As ConfiguracionNomina
    Dim nuevoRegistro As Boolean
    Public Event Actualizado(id As Integer)

    ''' <summary>
    ''' Integer.MinValue acts as the marker for "no id given", so calling New() with no argument
    ''' opens a blank record for insertion.
    ''' </summary>
    Public Sub New(Optional id As Integer = Integer.MinValue)
        InitializeComponent()

        If id = Integer.MinValue Then
            m = ConfiguracionNomina.inicial()
            nuevoRegistro = True
            Me.Text = "< nueva configuración de nómina >"
        Else
            m = New ConfiguracionNomina(id)
            Me.Text = "Configurar Nómina: " & m.nombre
            txtNombre.Text = m.nombre
            nuevoRegistro = False
        End If

        ' Must run after nuevoRegistro and m are set, because the enabled state of the buttons
        ' depends on both.
        actualizarBotones()

        ' This mapping is mirrored field for field in btnGuardar_Click, so any column added here
        ' needs the matching line there.
        chkSueldo.Checked = m.col_sueldo
        chkBonificacion.Checked = m.col_bonificacion
        chkComisiones.Checked = m.col_comisiones
        chkHorasExtra.Checked = m.col_horas_extra
        chkHorasDobles.Checked = m.col_horas_dobles
        chkBono14.Checked = m.col_bono14
        chkAguinaldo.Checked = m.col_aguinaldo
        chkOtrosIngresos.Checked = m.col_otros_ingresos
        chkDescuentos.Checked = m.col_descuentos
        chkOtrosDescuentos.Checked = m.col_otros_descuentos
        chkIgss.Checked = m.col_igss
        chkIsr.Checked = m.col_isr
        chkOtrasRetenciones.Checked = m.col_otras_retenciones
        chkIgssPatronal.Checked = m.col_igss_patronal
        chkIrtra.Checked = m.col_irtra
        chkIntecap.Checked = m.col_intecap
        chkProvisionBono14.Checked = m.col_provision_bono14
        chkProvisionAguinaldo.Checked = m.col_provision_aguinaldo
        chkPasivoLaboral.Checked = m.col_pasivo_laboral
        chkOtrosGastos.Checked = m.col_otros_gastos

        txtIgss.Valor = m.igss
        txtIrtra.Valor = m.irtra
        txtIntecap.Valor = m.intecap
        txtIgssPatronal.Valor = m.igss_patronal
        txtPasivo.Valor = m.pasivo
        txtAguinaldo.Valor = m.provision_aguinaldo
        txtBono14.Valor = m.provision_bono14
    End Sub

    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        ' Trimming first means a name made only of spaces is rejected as empty.
        Dim nombre = txtNombre.Text.Trim
        If String.IsNullOrEmpty(nombre) Then
            MessageBox.Show("El nombre no puede quedar vacío.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            txtNombre.Focus()
            Return
        End If
        ' m is changed in place before saving, so if insert or update throws, m keeps the edited
        ' values and the form stays open for another try.
        m.nombre = nombre

        m.col_sueldo = chkSueldo.Checked
        m.col_bonificacion = chkBonificacion.Checked
        m.col_comisiones = chkComisiones.Checked
        m.col_horas_extra = chkHorasExtra.Checked
        m.col_horas_dobles = chkHorasDobles.Checked
        m.col_bono14 = chkBono14.Checked
        m.col_aguinaldo = chkAguinaldo.Checked
        m.col_otros_ingresos = chkOtrosIngresos.Checked
        m.col_descuentos = chkDescuentos.Checked
        m.col_otros_descuentos = chkOtrosDescuentos.Checked
        m.col_igss = chkIgss.Checked
        m.col_isr = chkIsr.Checked
        m.col_otras_retenciones = chkOtrasRetenciones.Checked
        m.col_igss_patronal = chkIgssPatronal.Checked
        m.col_irtra = chkIrtra.Checked
        m.col_intecap = chkIntecap.Checked
        m.col_provision_bono14 = chkProvisionBono14.Checked
        m.col_provision_aguinaldo = chkProvisionAguinaldo.Checked
        m.col_pasivo_laboral = chkPasivoLaboral.Checked
        m.col_otros_gastos = chkOtrosGastos.Checked

        m.igss = txtIgss.Valor
        m.irtra = txtIrtra.Valor
        m.intecap = txtIntecap.Valor
        m.igss_patronal = txtIgssPatronal.Valor
        m.pasivo = txtPasivo.Valor
        m.provision_aguinaldo = txtAguinaldo.Valor
        m.provision_bono14 = txtBono14.Valor

        Try
            ' nuevoRegistro is set once in the constructor and not changed after an insert, which
            ' is acceptable only because a successful save closes the form.
            If nuevoRegistro Then
                m.insert()
            Else
                m.update()
            End If
            ' Raised only after a save that did not throw, passing the id m holds at that point,
            ' so listeners can refresh that record.
            RaiseEvent Actualizado(m.id)
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    Private Sub actualizarBotones()
        Dim hayFormato = Not String.IsNullOrEmpty(m.formato)
        If nuevoRegistro Then
            ' Upload saves through update() rather than insert(), so it stays disabled until the
            ' record exists.
            btnSubir.Enabled = False
        Else
            btnSubir.Enabled = True
        End If
        ' Download and clear need a stored format, while the original-format download reads from
        ' the database and is always enabled.
        btnBajar.Enabled = hayFormato
        btnOriginal.Enabled = True
        btnQuitar.Enabled = hayFormato
    End Sub

    Private Sub btnSubir_Click(sender As Object, e As EventArgs) Handles btnSubir.Click
        Dim dlg As New OpenFileDialog
        dlg.Title = Application.ProductName
        dlg.InitialDirectory = Application.StartupPath
        dlg.Filter = "Formatos de impresión Q3 (*.rst)|*.rst"
        dlg.RestoreDirectory = True
        If Windows.Forms.DialogResult.OK = dlg.ShowDialog Then
            ' update() writes all of m, but m still holds the loaded field values, because control
            ' edits are copied into m only by Guardar.
            m.formato = System.IO.File.ReadAllText(dlg.FileName)
            m.update()
            actualizarBotones()
        End If
    End Sub

    Private Sub btnBajar_Click(sender As Object, e As EventArgs) Handles btnBajar.Click
        Dim dlg As New SaveFileDialog
        dlg.Title = Application.ProductName
        dlg.InitialDirectory = Application.StartupPath
        dlg.Filter = "Formatos de impresión Q3 (*.rst)|*.rst"
        dlg.RestoreDirectory = True
        ' Example: the name "Planilla A/B" becomes "formato nómina planilla a/b.rst". Splitting on
        ' the invalid "/" and joining with "_" gives "formato nómina planilla a_b.rst".
        dlg.FileName = $"formato nómina {txtNombre.Text.Trim}.rst".ToLower
        dlg.FileName = String.Join("_", dlg.FileName.Split(System.IO.Path.GetInvalidFileNameChars()))

        ' Only Cancel exits here, and the empty-name check below catches any other outcome without
        ' a file.
        If Windows.Forms.DialogResult.Cancel = dlg.ShowDialog(Me) Then Exit Sub
        If String.IsNullOrEmpty(dlg.FileName) Then Exit Sub

        System.IO.File.WriteAllText(dlg.FileName, m.formato)
        MessageBox.Show("Formato guardado con éxito.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Private Sub btnQuitar_Click(sender As Object, e As EventArgs) Handles btnQuitar.Click
        Dim msg = "¿Desea borrar el formato? No se podrá recuperar después. Baje antes el formato a un archivo para guardar una copia."
        ' With YesNo buttons, any answer other than No goes on to delete.
        If DialogResult.No = MessageBox.Show(msg, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) Then Exit Sub
        ' An empty format makes hayFormato false, so actualizarBotones disables download and clear
        ' afterwards.
        m.formato = ""
        m.update()
        actualizarBotones()
    End Sub

    Private Sub btnOriginal_Click(sender As Object, e As EventArgs) Handles btnOriginal.Click
        Dim dlg As New SaveFileDialog
        dlg.Title = Application.ProductName
        dlg.InitialDirectory = Application.StartupPath
        dlg.Filter = "Formatos de impresión Q3 (*.rst)|*.rst"
        dlg.RestoreDirectory = True
        dlg.FileName = "formato original nómina.rst"

        If Windows.Forms.DialogResult.Cancel = dlg.ShowDialog(Me) Then Exit Sub
        If String.IsNullOrEmpty(dlg.FileName) Then Exit Sub

        ' The query does not depend on this record, so every configuration downloads the same
        ' original format text.
        System.IO.File.WriteAllText(dlg.FileName, Utilidades.nz_string(Dal.Pg.Query.scalar("SELECT formato_original FROM formatos WHERE tipodoc='nomina'")))
        MessageBox.Show("Formato guardado con éxito.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub
End Class
End Namespace
