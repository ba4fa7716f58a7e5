''' <summary>
''' Lists document types from a query and lets the user upload, download, clear or download the
''' original of each type's print format and detail format, stored as text in the formatos table.
''' The constructor builds the grid columns first and then binds the data. Every selection change,
''' upload and clear goes through actualizarBotones, which enables only the actions that make sense
''' for the selected row. Each click handler serves both a main button and a detail button, and it
''' tells them apart by the sender's Name. After a write, the grid cells are updated in place
''' instead of reloading the query.
''' </summary>
Public Class Formatos

    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Columns must exist before binding; with auto-generation off, binding first would show
        ' nothing.
        crearColumnas()
        cargarLista()

    End Sub

    Private Sub crearColumnas()

        With dgvLista
            ' Only the four columns below are shown, matched by DataPropertyName, so the query
            ' must return tipodoc, nombre, tiene_formato and tiene_detalle.
            .AutoGenerateColumns = False
            .Columns.AddRange(New DataGridViewColumn() {New DataGridViewTextBoxColumn(), New DataGridViewTextBoxColumn(),
                                                        New DataGridViewCheckBoxColumn(), New DataGridViewCheckBoxColumn()})

            .Columns(0).DataPropertyName = "tipodoc"
            ' Hidden but kept, because every UPDATE and SELECT below uses tipodoc in its WHERE
            ' clause.
            .Columns(0).Visible = False
            .Columns(0).Name = "tipodoc"

            .Columns(1).HeaderText = "Nombre"
            .Columns(1).DataPropertyName = "nombre"
            .Columns(1).Name = "nombre"
            .Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

            .Columns(2).DataPropertyName = "tiene_formato"
            .Columns(2).HeaderText = "Formato"
            .Columns(2).Name = "tiene_formato"
            .Columns(2).Width = 60

            .Columns(3).DataPropertyName = "tiene_detalle"
            .Columns(3).HeaderText = "Detalle"
            .Columns(3).Name = "tiene_detalle"
            .Columns(3).Width = 60

            ' Three states let a DBNull detail value show as indeterminate, which
            ' actualizarBotones reads as "this type has no detail format at all".
            CType(.Columns(3), DataGridViewCheckBoxColumn).ThreeState = True

        End With

    End Sub
    Private Sub cargarLista()
        ' Wrapped in a DataView so txtFiltrar can cast DataSource back and set RowFilter on it.
        Dim table As New DataView(Dal.Pg.Query.tabla(My.Resources.qry_formatos, "tabla"))

        With dgvLista
            .DataSource = table
            ' No row starts selected, so SelectedRows stays empty until the user picks one.
            .ClearSelection()
        End With
    End Sub

    ''' <summary>
    ''' Builds a PostgreSQL escape-string literal: backslashes are doubled because E'' strings treat
    ''' them as escapes, and quotes are doubled. For example, a'b\c becomes E'a''b\\c'.
    ''' </summary>
    Private Function textoSql(valor As String) As String
        Return "E'" & valor.Replace("\", "\\").Replace("'", "''") & "'"
    End Function

    Private Sub actualizarBotones()

        ' With nothing selected all eight buttons are disabled, because every action handler reads
        ' SelectedRows(0).
        If dgvLista.SelectedRows.Count = 0 Then
            btnSubir.Enabled = False
            btnBajar.Enabled = False
            btnQuitar.Enabled = False
            btnOriginal.Enabled = False

            btnSubirDetalle.Enabled = False
            btnBajarDetalle.Enabled = False
            btnQuitarDetalle.Enabled = False
            btnDetalleOriginal.Enabled = False
            Return
        End If

        Dim tiene_formato As Boolean = CBool(dgvLista.SelectedRows(0).Cells("tiene_formato").Value)
        Dim tiene_detalle As Boolean = Utilidades.nz_boolean(dgvLista.SelectedRows(0).Cells("tiene_detalle").Value)

        ' Upload and download-original stay available for any selected row; download and clear
        ' need a stored format.
        btnSubir.Enabled = True : btnBajar.Enabled = tiene_formato
        btnOriginal.Enabled = True : btnQuitar.Enabled = tiene_formato

        ' A DBNull detail flag turns off all four detail buttons; otherwise the detail buttons
        ' follow the same rule as the main ones.
        If IsDBNull(dgvLista.SelectedRows(0).Cells("tiene_detalle").Value) Then
            btnSubirDetalle.Enabled = False : btnBajarDetalle.Enabled = False
            btnDetalleOriginal.Enabled = False : btnQuitarDetalle.Enabled = False
        Else
            btnSubirDetalle.Enabled = True : btnBajarDetalle.Enabled = tiene_detalle
            btnDetalleOriginal.Enabled = True : btnQuitarDetalle.Enabled = tiene_detalle
        End If

    End Sub

    Private Sub dgvLista_SelectionChanged(sender As Object, e As EventArgs) Handles dgvLista.SelectionChanged
        actualizarBotones()
    End Sub

    Private Sub txtFiltrar_TextChanged(sender As Object, e As EventArgs) Handles txtFiltrar.TextChanged
        Dim tabla As DataView = dgvLista.DataSource
        Dim flt As String = ""
        ' The quote is doubled, and the bracket, asterisk and percent signs are wrapped in
        ' brackets so they match literally. For example, typing 50% gives nombre LIKE '*50[%]*'.
        ' Empty text leaves flt empty, which removes the filter.
        If Not String.IsNullOrEmpty(txtFiltrar.Text) Then flt = "nombre LIKE '*" + txtFiltrar.Text.Replace("'", "''").Replace("[", "[[]").Replace("*", "[*]").Replace("%", "[%]") + "*'"
        tabla.RowFilter = flt
    End Sub

    Private Sub subirArchivo(archivo As String, Optional detalle As Boolean = False)
        Dim row As DataGridViewRow = dgvLista.SelectedRows(0)
        ' The whole file is stored as one text value in the column.
        Dim contenido As String = System.IO.File.ReadAllText(archivo)

        If detalle = False Then
            Dal.Pg.Query.non_query(String.Format("UPDATE formatos SET formato={0} WHERE tipodoc={1}",
                        textoSql(contenido), textoSql(row.Cells("tipodoc").Value.ToString)))
            ' Setting the cell locally keeps the current filter and selection, and the call below
            ' then enables download and clear.
            row.Cells("tiene_formato").Value = True
        Else
            Dal.Pg.Query.non_query(String.Format("UPDATE formatos SET formato_detalle={0} WHERE tipodoc={1}",
                        textoSql(contenido), textoSql(row.Cells("tipodoc").Value.ToString)))
            row.Cells("tiene_detalle").Value = True
        End If

        actualizarBotones()
    End Sub

    Private Sub bajarArchivo(archivo As String, Optional detalle As Boolean = False)
        Dim row As DataGridViewRow = dgvLista.SelectedRows(0)
        Dim contenido As String

        If detalle = False Then
            ' The stored text is fetched by tipodoc; its column is chosen by the detalle flag,
            ' just as in subirArchivo.
            contenido = Dal.Pg.Query.scalar(String.Format("SELECT formato FROM formatos WHERE tipodoc={0}",
                                          textoSql(row.Cells("tipodoc").Value.ToString)))
        Else
            contenido = Dal.Pg.Query.scalar(String.Format("SELECT formato_detalle FROM formatos WHERE tipodoc={0}",
                                          textoSql(row.Cells("tipodoc").Value.ToString)))
        End If

        ' WriteAllText replaces any existing file of that name.
        System.IO.File.WriteAllText(archivo, contenido)
        MessageBox.Show("Formato guardado con éxito.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Private Sub bajarArchivoOriginal(archivo As String, Optional detalle As Boolean = False)
        Dim row As DataGridViewRow = dgvLista.SelectedRows(0)
        Dim contenido As String

        If detalle = False Then
            ' Reads the _original columns, which this form never writes, so uploads and clears do
            ' not change what is downloaded here.
            contenido = Dal.Pg.Query.scalar(String.Format("SELECT formato_original FROM formatos WHERE tipodoc={0}",
                                          textoSql(row.Cells("tipodoc").Value.ToString)))
        Else
            contenido = Dal.Pg.Query.scalar(String.Format("SELECT formato_detalle_original FROM formatos WHERE tipodoc={0}",
                                          textoSql(row.Cells("tipodoc").Value.ToString)))
        End If

        System.IO.File.WriteAllText(archivo, contenido)
        MessageBox.Show("Formato guardado con éxito.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Private Sub btnSubir_Click(sender As Object, e As EventArgs) Handles btnSubirDetalle.Click, btnSubir.Click
        Dim od As New OpenFileDialog
        od.Title = Application.ProductName
        od.InitialDirectory = Application.StartupPath
        od.Filter = "Formatos de impresión DORSANIA (*.rst)|*.rst"
        od.RestoreDirectory = True

        If od.ShowDialog = DialogResult.OK Then
            ' The detail flag comes from the sender's Name, so renaming either button silently
            ' changes which column is written.
            subirArchivo(od.FileName, CType(sender, Button).Name = "btnSubirDetalle")
        End If
    End Sub

    Private Sub btnBajar_Click(sender As Object, e As EventArgs) Handles btnBajarDetalle.Click, btnBajar.Click
        Dim sd As New SaveFileDialog()
        Dim esDetalle As Boolean = (CType(sender, Button).Name = "btnBajarDetalle")

        sd.Title = Application.ProductName
        sd.InitialDirectory = Application.StartupPath
        sd.Filter = "Formatos de impresión DORSANIA (*.rst)|*.rst"
        sd.RestoreDirectory = True

        Dim row As DataGridViewRow = dgvLista.SelectedRows(0)
        If esDetalle = False Then
            ' The suggested name is lowercased and built from the row's nombre.
            sd.FileName = String.Format("formato {0}.rst", row.Cells("nombre").Value.ToString).ToLower
        Else
            sd.FileName = String.Format("formato detalle {0}.rst", row.Cells("nombre").Value.ToString).ToLower
        End If

        ' Each invalid file-name character becomes an underscore. For example, nombre "Factura
        ' A/B" gives "formato factura a_b.rst".
        sd.FileName = String.Join("_", sd.FileName.Split(IO.Path.GetInvalidFileNameChars))

        ' Any result other than Cancel proceeds, guarded against an empty file name.
        If sd.ShowDialog(Me) <> DialogResult.Cancel Then
            If Not String.IsNullOrEmpty(sd.FileName) Then bajarArchivo(sd.FileName, esDetalle)
        End If
    End Sub

    Private Sub btnQuitar_Click(sender As Object, e As EventArgs) Handles btnQuitarDetalle.Click, btnQuitar.Click

        Dim mensaje As String = "¿Desea borrar el formato? No se podrá recuperar después. Baje antes el formato a un archivo para guardar una copia."

        ' Only an explicit Yes reaches the delete, since the cleared value cannot be restored from
        ' this form.
        If DialogResult.No = MessageBox.Show(mensaje, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) Then
            Exit Sub
        End If

        Dim row As DataGridViewRow = dgvLista.SelectedRows(0)
        ' Unlike the other handlers, this one tests for the main button, so any other sender
        ' clears the detail format.
        If CType(sender, Button).Name = "btnQuitar" Then
            Dal.Pg.Query.non_query(String.Format("UPDATE formatos SET formato=NULL WHERE tipodoc={0}",
                    textoSql(row.Cells("tipodoc").Value.ToString)))
            ' False rather than DBNull, so the row keeps a detail or main format slot and its
            ' upload button stays enabled.
            row.Cells("tiene_formato").Value = False
        Else
            Dal.Pg.Query.non_query(String.Format("UPDATE formatos SET formato_detalle=NULL WHERE tipodoc={0}",
                    textoSql(row.Cells("tipodoc").Value.ToString)))
            row.Cells("tiene_detalle").Value = False
        End If

        actualizarBotones()
    End Sub

    Private Sub btnOriginal_Click(sender As Object, e As EventArgs) Handles btnDetalleOriginal.Click, btnOriginal.Click
        Dim sd As New SaveFileDialog()
        Dim esDetalle As Boolean = (CType(sender, Button).Name = "btnDetalleOriginal")

        sd.Title = Application.ProductName
        sd.InitialDirectory = Application.StartupPath
        sd.Filter = "Formatos de impresión DORSANIA (*.rst)|*.rst"
        sd.RestoreDirectory = True

        Dim row As DataGridViewRow = dgvLista.SelectedRows(0)
        If esDetalle = False Then
            sd.FileName = String.Format("formato original {0}.rst", row.Cells("nombre").Value.ToString).ToLower
        Else
            sd.FileName = String.Format("formato detalle original {0}.rst", row.Cells("nombre").Value.ToString).ToLower
        End If

        ' Same underscore replacement as in btnBajar_Click, applied to the "original" name.
        sd.FileName = String.Join("_", sd.FileName.Split(IO.Path.GetInvalidFileNameChars))

        If sd.ShowDialog(Me) <> DialogResult.Cancel Then
            If Not String.IsNullOrEmpty(sd.FileName) Then bajarArchivoOriginal(sd.FileName, esDetalle)
        End If
    End Sub

End Class
