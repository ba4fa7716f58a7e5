' Lists a worker's employment contracts in a grid bound to ContratoTrabajo.lista_principal, and
' lets the user open editors, delete one or many contracts, print the selected one, and upload,
' download or clear its custom print format. Editors are tracked through hijos: editar and the
' Nuevo button register them, deletions close any registered editor for the removed id, and the
' hijos.Actualizar handler reloads the grid and reselects the affected row. Actions that change
' contracts raise Actualizado so the owner can refresh its own data. The format buttons follow the
' tiene_formato cell of the first selected row, which actualizarBotones rereads on each selection
' change and after each upload or clear. Printing goes through the inline report slot: imprimir
' prepares it, the parameter handler fills ubicacion, and render completion opens the preview.
Namespace Gui
Partial Public Class ContratosTrabajo
    Private WithEvents f_contrato As EditarContratoTrabajo
    Private m_trabajador As Contacto
    Public Event Actualizado()

    ''' <summary>
    ''' Columns are built before the first load because AutoGenerateColumns is turned off, so
    ''' binding depends on each column's DataPropertyName.
    ''' </summary>
    Public Sub New(ByVal trabajador As Contacto)
        InitializeComponent()
        Me.Size = New Size(675, 365)
        m_trabajador = trabajador
        Me.Text = "Contratos de trabajo de " & m_trabajador.nombre_completo
        crear_columnas()
        cargar_lista()
        actualizar_status_strip()
        Me.Icon = My.Resources.compras
    End Sub
    Private Sub crear_columnas()
        ' The seven columns are addressed by position here, but other methods read cells by the
        ' Name given below ("id", "tiene_formato") or, in the delete methods, by index 0, so the
        ' id column must stay first.
        With dgvLista
            .AutoGenerateColumns = False
            .Columns.AddRange(New DataGridViewColumn() _
                        {New DataGridViewTextBoxColumn(), New DataGridViewTextBoxColumn(), New DataGridViewTextBoxColumn(), New DataGridViewTextBoxColumn(), New DataGridViewTextBoxColumn(), New DataGridViewTextBoxColumn(), New DataGridViewCheckBoxColumn()})

            ' The hidden id column carries the contract key that editing, deleting, printing and
            ' the format handlers read from the selected row.
            .Columns(0).DataPropertyName = "id"
            'Para que no sea visible:
            .Columns(0).Visible = False
            .Columns(0).Name = "id"

            .Columns(1).HeaderText = "Puesto"
            .Columns(1).DataPropertyName = "puesto"
            ' Puesto is the only column that fills leftover width; the others keep fixed pixel
            ' widths.
            .Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .Columns(1).FillWeight = 30

            .Columns(2).HeaderText = "Inicio"
            .Columns(2).DataPropertyName = "inicio"
            .Columns(2).Name = "inicio"
            .Columns(2).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(2).DefaultCellStyle.Format = "dd/MM/yyyy"
            .Columns(2).Width = 70

            .Columns(3).HeaderText = "Fin"
            .Columns(3).DataPropertyName = "fin"
            .Columns(3).Name = "fin"
            .Columns(3).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(3).DefaultCellStyle.Format = "dd/MM/yyyy"
            .Columns(3).Width = 70

            .Columns(4).HeaderText = "Sueldo Base"
            .Columns(4).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(4).DataPropertyName = "sueldo_base"
            .Columns(4).Name = "sueldo"
            .Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            ' Three sections cover positive, negative and zero values: 1234.5 shows as 1,234.50,
            ' -1234.5 as (1,234.50), and 0 as 0.00, with separators taken from the current
            ' culture.
            .Columns(4).DefaultCellStyle.Format = "#,##0.00;(#,##0.00);0.00"
            .Columns(4).Width = 100


            .Columns(5).HeaderText = "Bonificación"
            .Columns(5).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(5).DataPropertyName = "bonificacion"
            .Columns(5).Name = "bonificacion"
            .Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(5).DefaultCellStyle.Format = "#,##0.00;(#,##0.00);0.00"
            .Columns(5).Width = 100

            ' Check box bound to tiene_formato; actualizarBotones reads this cell to decide
            ' whether the stored format can be downloaded or removed.
            .Columns(6).DataPropertyName = "tiene_formato"
            .Columns(6).HeaderText = "Formato"
            .Columns(6).Name = "tiene_formato"
            .Columns(6).Width = 60
        End With
    End Sub
    Private Sub cargar_lista()
        With dgvLista
            ' Each reload binds a fresh DataView over the current list, then clears the selection
            ' so no row starts selected.
            .DataSource = New DataView(ContratoTrabajo.lista_principal(m_trabajador.id))
            .ClearSelection()
        End With
        actualizar_status_strip()
    End Sub

    Private Sub actualizar_status_strip()
        Me.StatusStrip1.Items.Clear()
        ' The trailing 0 in the pattern makes an empty list show "0" instead of a blank; 1234 rows
        ' show as 1,234 under a culture that groups with commas.
        Me.StatusStrip1.Items.Add("Contratos en la lista: " & Me.dgvLista.RowCount.ToString("###,###,##0;-###,###,##0"))
    End Sub
    Private Sub editar()
        ' The row count is used as a condition, so any nonzero count passes; only the first
        ' selected row is edited.
        If dgvLista.SelectedRows.Count Then
            Dim id As Integer = dgvLista.SelectedRows(0).Cells("id").Value

            ' The editor hijos returns for this id is reused unless Utilidades.se_puede_abrir
            ' rejects it, in which case a new editor is created and registered under hijos.
            Dim f_contrato As EditarContratoTrabajo = hijos.referencia(id)
            If Not Utilidades.se_puede_abrir(f_contrato) Then
                f_contrato = New EditarContratoTrabajo(id)
                hijos.registrar(f_contrato)
            End If
            f_contrato.Show()
            f_contrato.Focus()
        End If
    End Sub
    Private Sub eliminar()
        ' Reads the key from column 0 of the first selected row; the key handler calls this only
        ' when exactly one row is selected.
        Dim contrato_trabajo = New ContratoTrabajo(CInt(dgvLista.SelectedRows(0).Cells(0).Value))
        If DialogResult.Yes = MessageBox.Show($"Desea eliminar el contrato: {vbCrLf}{contrato_trabajo.numero}?",
                       Application.ProductName,
                       MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then
            Try
                ' The grid is reloaded only after a successful delete; if delete throws, the
                ' message below is shown and the list is left as it was.
                contrato_trabajo.delete()
                cargar_lista()

                ' Looks up the deleted contract's id in hijos so an editor still open for it is
                ' closed.
                Dim f_contrato = hijos.referencia(contrato_trabajo.id)
                If Not IsNothing(f_contrato) Then f_contrato.cerrar()
                RaiseEvent Actualizado()

            Catch ex As Exception
                MessageBox.Show("No se pudo eliminar el contrato: " & vbCrLf & contrato_trabajo.numero & vbCrLf & ex.Message,
                                Application.ProductName,
                                MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Deletes each selected contract on its own; only Dal.Exception is caught, and the user may
    ''' then stop or go on with the rest.
    ''' </summary>
    Private Sub eliminar_varios()
        If MessageBox.Show("Desea eliminar los contratos seleccionadas?",
                           Application.ProductName,
                           MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
            Exit Sub
        End If

        Dim f_contrato As EditarContratoTrabajo
        ' The grid is not reloaded inside the loop, so SelectedRows stays unchanged while it is
        ' walked.
        For Each row As DataGridViewRow In dgvLista.SelectedRows
            Dim contrato_trabajo = New ContratoTrabajo(CInt(row.Cells(0).Value))
            Try
                contrato_trabajo.delete()
                f_contrato = hijos.referencia(contrato_trabajo.id)
                If Not IsNothing(f_contrato) Then f_contrato.Close()
            Catch dex As Dal.Exception
                If MessageBox.Show($"No se puede eliminar el contrato {vbCrLf}{contrato_trabajo.numero}{vbCrLf}{dex.Message}{vbCrLf}¿Desea continuar eliminando el resto de la selección?",
                                   Application.ProductName,
                                   MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.No Then
                    ' Stopping reloads the grid so already deleted contracts disappear, and leaves
                    ' the method before Actualizado is raised.
                    cargar_lista()
                    Exit Sub
                End If
            End Try
        Next
        RaiseEvent Actualizado()
        cargar_lista()

    End Sub

    Private Sub btnNuevo_Click(sender As Object, e As EventArgs) Handles btnNuevo.Click
        ' The new editor is built from the worker and registered in hijos so its updates reach
        ' contratosActualizados.
        Dim editor = New EditarContratoTrabajo(m_trabajador)
        hijos.registrar(editor)
        editor.Show()
    End Sub

    Private Sub btnImprimir_Click(sender As Object, e As EventArgs) Handles btnImprimir.Click
        If dgvLista.SelectedRows.Count Then
            imprimir()
        End If
    End Sub

    Private Sub dgvLista_SelectionChanged(sender As Object, e As EventArgs) Handles dgvLista.SelectionChanged
        actualizarBotones()
    End Sub
    Private Sub dgvLista_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvLista.CellDoubleClick
        ' A row index of -1 means the header was double-clicked, which is not a row to edit.
        If e.RowIndex = -1 Then Exit Sub
        editar()
    End Sub

    Private Sub dgvLista_KeyDown(sender As Object, e As KeyEventArgs) Handles dgvLista.KeyDown
        If dgvLista.SelectedRows.Count = 0 Then Exit Sub
        Select Case e.KeyCode
            Case Keys.Enter
                ' Suppressing the key stops the grid from also acting on Enter or Delete itself.
                e.SuppressKeyPress = True
                editar()
            Case Keys.Delete
                e.SuppressKeyPress = True
                If dgvLista.SelectedRows.Count = 1 Then
                    eliminar()
                Else
                    eliminar_varios()
                End If
        End Select
    End Sub
    ''' <summary>
    ''' The reload clears the selection, so after the loop only the row whose id matches the one
    ''' sent by hijos is selected; if none matches, nothing is.
    ''' </summary>
    Private Sub contratosActualizados(ByVal id As Object) Handles hijos.Actualizar
        Me.cargar_lista()
        For Each fila As DataGridViewRow In dgvLista.Rows
            If nz_integer(fila.Cells("id").Value) = CInt(id) Then
                dgvLista.Rows(fila.Index).Selected = True
                Exit For
            End If
        Next


        RaiseEvent Actualizado()
    End Sub

    ''' <summary>
    ''' With no selection all four format buttons are off; for example, a selected row with
    ''' tiene_formato False enables upload and original but disables download and remove.
    ''' </summary>
    Private Sub actualizarBotones()
        If dgvLista.SelectedRows.Count = 0 Then
            btnSubir.Enabled = False
            btnBajar.Enabled = False
            btnQuitar.Enabled = False
            btnOriginal.Enabled = False
        Else
            Dim tiene_formato As Boolean = dgvLista.SelectedRows(0).Cells("tiene_formato").Value
            btnSubir.Enabled = True
            btnBajar.Enabled = tiene_formato
            btnOriginal.Enabled = True
            btnQuitar.Enabled = tiene_formato
        End If
    End Sub

    ''' <summary>
    ''' Reads the whole file as text and stores it as the contract's print format, then marks the
    ''' grid cell in place instead of reloading the list.
    ''' </summary>
    Private Sub subirArchivo(ByVal archivo As String)
        Dim row As DataGridViewRow = dgvLista.SelectedRows(0)

        Dim formato As String = System.IO.File.ReadAllText(archivo)
        Dim contratoEditar As ContratoTrabajo = New ContratoTrabajo(nz_integer(row.Cells("id").Value))
        contratoEditar.formato_impresion = formato
        row.Cells("tiene_formato").Value = True
        contratoEditar.update()
        actualizarBotones()

    End Sub
    Private Sub bajarArchivo(ByVal archivo As String, Optional ByVal otros As Boolean = False)
        Dim row As DataGridViewRow = dgvLista.SelectedRows(0)
        Dim contratoEditar As ContratoTrabajo = New ContratoTrabajo(nz_integer(row.Cells("id").Value))
        ' Writes whatever format text the contract currently holds in storage to the chosen file.
        Dim formato As String = contratoEditar.formato_impresion
        System.IO.File.WriteAllText(archivo, formato)
        MessageBox.Show("Formato guardado con éxito.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)

    End Sub
    Private Sub bajarArchivoOriginal(ByVal archivo As String)
        Dim row As DataGridViewRow = dgvLista.SelectedRows(0)
        Dim tipodoc As String = "contratos_trabajo"
        ' The original format is read from the formatos table for tipodoc contratos_trabajo, so it
        ' is the same for every contract, not the selected row's; the result goes through
        ' nz_string before writing.
        Dim formato_original As String = nz_string(DORSANIA.Dal.Pg.Query.scalar(String.Format("SELECT formato_original FROM formatos WHERE tipodoc='{0}'", tipodoc)))
        System.IO.File.WriteAllText(archivo, formato_original)
        MessageBox.Show("Formato guardado con éxito.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub


    Private Sub btnSubir_Click(sender As Object, e As EventArgs) Handles btnSubir.Click
        'Subir el formato del cliente
        Dim dlg = New OpenFileDialog

        With dlg
            .Title = Application.ProductName
            .InitialDirectory = Application.StartupPath
            .Filter = "Formatos de impresión Q3 (*.rst)|*.rst"
            .RestoreDirectory = True
            If .ShowDialog() = DialogResult.OK Then
                subirArchivo(.FileName)
            End If
        End With

    End Sub

    Private Sub btnBajar_Click(sender As Object, e As EventArgs) Handles btnBajar.Click
        'Bajar el formato del cliente
        Dim dlg = New SaveFileDialog

        With dlg
            .Title = Application.ProductName
            .InitialDirectory = Application.StartupPath
            .Filter = "Formatos de impresión Q3 (*.rst)|*.rst"
            .RestoreDirectory = True

            Dim row As DataGridViewRow = dgvLista.SelectedRows(0)
            ' The default name is lowercased from the worker's name, and invalid file-name
            ' characters are replaced by underscores: a name containing "a/b" becomes "a_b".
            .FileName = String.Format("formato contrato de trabajo {0}.rst", Me.m_trabajador.nombre_persona).ToLower()
            .FileName = String.Join("_", .FileName.Split(IO.Path.GetInvalidFileNameChars()))
            ' Nothing is written when the dialog is cancelled or returns an empty name.
            If .ShowDialog(Me) <> DialogResult.Cancel AndAlso Not String.IsNullOrEmpty(.FileName) Then

                bajarArchivo(.FileName)
            End If
        End With

    End Sub
    Private Sub btnQuitar_Click(sender As Object, e As EventArgs) Handles btnQuitar.Click
        Dim mensaje As String = "¿Desea borrar el formato? No se podrá recuperar después. Baje antes el formato a un archivo para guardar una copia."
        If MessageBox.Show(mensaje, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.No Then Exit Sub

        Dim row As DataGridViewRow = dgvLista.SelectedRows(0)
        Dim contratoEditar As ContratoTrabajo = New ContratoTrabajo(nz_integer(row.Cells("id").Value))
        ' Clearing sets the stored format to an empty string and unticks the cell, which turns off
        ' download and remove in actualizarBotones.
        contratoEditar.formato_impresion = ""
        row.Cells("tiene_formato").Value = False
        contratoEditar.update()
        actualizarBotones()
    End Sub

    Private Sub btnOriginal_Click(sender As Object, e As EventArgs) Handles btnOriginal.Click
        Dim dlg = New SaveFileDialog

        With dlg
            .Title = Application.ProductName
            .InitialDirectory = Application.StartupPath
            .Filter = "Formatos de impresión Q3 (*.rst)|*.rst"
            .RestoreDirectory = True
            ' Fixed default name, since the original format is not tied to any worker.
            .FileName = "formato-original-contrato-trabajo.rst"

            If .ShowDialog(Me) <> DialogResult.Cancel AndAlso Not String.IsNullOrEmpty(.FileName) Then
                bajarArchivoOriginal(.FileName)
            End If
        End With

    End Sub
    'Obligar a crear y regenerar el slot:
    Private WithEvents Impresion As New PerpetuumSoft.Reporting.Components.InlineReportSlot

    ''' <summary>
    ''' Loads the selected contract and lets templateImpresion set up the slot with ReportManager1;
    ''' Prepare starts rendering, and the preview opens in the RenderCompleted handler.
    ''' </summary>
    Private Sub imprimir()

        Try
            Dim doc As New ContratoTrabajo(CInt(dgvLista.SelectedRows(0).Cells("id").Value))
            doc.templateImpresion(ReportManager1, Impresion)

            Impresion.Prepare()

        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Hand)
            ' Restores the default cursor after a failure so the form does not stay in a busy
            ' state.
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    'Permite asignarle el valor al parámtro "ubicacion" del informe y no mande a pedirlo
    Private Sub Impresion_GetReportParameter(sender As Object, e As PerpetuumSoft.Reporting.Components.GetReportParameterEventArgs) Handles Impresion.GetReportParameter
        e.Parameters("ubicacion").Value = Sesion.empresa.ubicacion
    End Sub
    Private Sub ImpresionTransaccionRenderCompleted(sender As Object, e As EventArgs) Handles Impresion.RenderCompleted
        Try
            ' The preview is given the same report slot and shown with this form as owner; an
            ' InvalidOperationException while showing it is ignored.
            Dim f As New PreviewReport(Me.Impresion)
            f.Show(Me)

        Catch ex As InvalidOperationException

        End Try
    End Sub

End Class
End Namespace
