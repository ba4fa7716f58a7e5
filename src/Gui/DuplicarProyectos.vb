' Form for duplicating projects picked in another grid. Each picked row is copied into dgvLineas
' with its id, code, description and dates, and the user types a new code, description and dates
' beside it. Edits to the new date cells are checked and normalized through Utilidades.nz_date.
' Saving validates every row, then calls the database function duplicar_proyecto once per row
' inside a single transaction. The returned ids are published through Actualizado before the form
' closes.
Imports DORSANIA.Dal

Namespace Gui
Public Class DuplicarProyectos

    ''' <summary>
    ''' Raised only after the transaction commits, carrying the ids returned by duplicar_proyecto in
    ''' grid row order.
    ''' </summary>
    Public Event Actualizado(ByVal nuevos_ids As List(Of Integer))

    ''' <summary>
    ''' Columns must exist before agregarOrigen runs, because it addresses cells by column name. The
    ''' source rows must have cells named id, codigo, descripcion, fecha_inicio and fecha_vence.
    ''' </summary>
    Public Sub New(ByVal origen As DataGridViewSelectedRowCollection)

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        Me.Icon = My.Resources.reportes
        Me.Text = "Duplicar Proyectos"
        crearColumnas()

        agregarOrigen(origen)

    End Sub

    ''' <summary>
    ''' Configura los datos necesarios en dgvLineas para que facilie al usuario la adicion de conceptos.
    ''' </summary>
    Public Sub crearColumnas()
        With dgvLineas
            ' The column Name values set below are the keys that agregarOrigen, both edit handlers
            ' and btnGuardar_Click use to look up cells, so renaming a column means changing those
            ' lookups too.
            .AutoGenerateColumns = False
            .Columns.AddRange(New DataGridViewTextBoxColumn(),
                              New DataGridViewTextBoxColumn(),
                              New DataGridViewTextBoxColumn(),
                              New DataGridViewTextBoxColumn(),
                              New DataGridViewTextBoxColumn(),
                              New DataGridViewTextBoxColumn(),
                              New DataGridViewTextBoxColumn(),
                              New DataGridViewTextBoxColumn(),
                              New DataGridViewTextBoxColumn())
            .Columns(0).Name = "id"
            .Columns(0).DataPropertyName = "id"
            .Columns(0).Visible = False
            ' Columns 1 to 4 show the source project read-only on the control background colour,
            ' while columns 5 to 8 stay editable for the new data.
            Dim color_fondo_solo_lectura_columnas As Color = System.Drawing.SystemColors.Control
            .Columns(1).Name = "codigo"
            .Columns(1).DataPropertyName = "codigo"
            .Columns(1).HeaderText = "Código"
            ' The four Fill columns share the free width by weight: 15+35+15+35 = 100, so codigo
            ' gets 15% of it and descripcion 35%. The date columns keep their own width.
            .Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .Columns(1).FillWeight = 15.0
            .Columns(1).ReadOnly = True
            .Columns(1).DefaultCellStyle.BackColor = color_fondo_solo_lectura_columnas
            .Columns(2).Name = "descripcion"
            .Columns(2).DataPropertyName = "descripcion"
            .Columns(2).HeaderText = "Descripción"
            .Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .Columns(2).FillWeight = 35.0
            .Columns(2).ReadOnly = True
            .Columns(2).DefaultCellStyle.BackColor = color_fondo_solo_lectura_columnas
            .Columns(3).Name = "inicio"
            .Columns(3).DataPropertyName = "inicio"
            ' The format only affects display when the cell holds a Date, which is why CellEndEdit
            ' stores a converted Date back into the new date cells.
            .Columns(3).DefaultCellStyle.Format = "dd/MM/yyyy"
            .Columns(3).HeaderText = "Inicio"
            .Columns(3).ReadOnly = True
            .Columns(3).DefaultCellStyle.BackColor = color_fondo_solo_lectura_columnas
            .Columns(4).Name = "vence"
            .Columns(4).DataPropertyName = "vence"
            .Columns(4).DefaultCellStyle.Format = "dd/MM/yyyy"
            .Columns(4).ReadOnly = True
            .Columns(4).HeaderText = "Vence"
            .Columns(4).DefaultCellStyle.BackColor = color_fondo_solo_lectura_columnas
            .Columns(5).Name = "codigo_nuevo"
            .Columns(5).DataPropertyName = "codigo_nuevo"
            .Columns(5).HeaderText = "Nuevo Código"
            .Columns(5).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .Columns(5).FillWeight = 15.0
            .Columns(6).Name = "descripcion_nueva"
            .Columns(6).DataPropertyName = "descripcion_nueva"
            .Columns(6).HeaderText = "Nueva Descripción"
            .Columns(6).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .Columns(6).FillWeight = 35.0
            .Columns(7).Name = "inicio_nuevo"
            .Columns(7).DataPropertyName = "inicio_nuevo"
            .Columns(7).DefaultCellStyle.Format = "dd/MM/yyyy"
            .Columns(7).HeaderText = "Nuevo Inicio"
            .Columns(8).Name = "vence_nuevo"
            .Columns(8).DataPropertyName = "vence_nuevo"
            .Columns(8).DefaultCellStyle.Format = "dd/MM/yyyy"
            .Columns(8).HeaderText = "Nuevo Vence"
        End With
    End Sub

    ''' <summary>
    ''' Appends one grid row per source row and copies five values, mapping fecha_inicio and
    ''' fecha_vence onto inicio and vence. The four new columns start empty. Rows are not checked
    ''' for repeats, so the same source row added twice gives two rows, each duplicated on save.
    ''' </summary>
    Private Sub agregarOrigen(lista As DataGridViewSelectedRowCollection)
        For Each fila As DataGridViewRow In lista
            ' Rows.Add with no arguments returns the index of the row it created.
            Dim index As Integer = Me.dgvLineas.Rows.Add
            With Me.dgvLineas.Rows(index)
                .Cells("id").Value = fila.Cells("id").Value
                .Cells("codigo").Value = fila.Cells("codigo").Value
                .Cells("descripcion").Value = fila.Cells("descripcion").Value
                .Cells("inicio").Value = fila.Cells("fecha_inicio").Value
                .Cells("vence").Value = fila.Cells("fecha_vence").Value
            End With
        Next
    End Sub

    ''' <summary>
    ''' Lets the caller append more projects to an open form, using the same copying as the
    ''' constructor.
    ''' </summary>
    Public Sub añadirProyectos(origen As DataGridViewSelectedRowCollection)
        agregarOrigen(origen)
    End Sub

    Private Sub dgvLineas_CellValidating(sender As Object, e As DataGridViewCellValidatingEventArgs) Handles dgvLineas.CellValidating
        ' Nothing is checked when no cell is selected, the cell was not edited, or the text is
        ' empty. An empty date therefore passes here and CellEndEdit clears it to Nothing.
        If dgvLineas.SelectedCells.Count = 0 OrElse
                Not dgvLineas.IsCurrentCellDirty OrElse
                String.IsNullOrEmpty(e.FormattedValue.ToString()) Then
            Return
        End If

        Dim columna As DataGridViewColumn = dgvLineas.Rows(e.RowIndex).Cells(e.ColumnIndex).OwningColumn
        ' Only the two new date columns are validated; every other column is accepted as typed.
        Select Case True
            Case {"inicio_nuevo", "vence_nuevo"}.Contains(columna.Name)
                Try
                    ' The result is discarded; the call only tests whether the text converts, and
                    ' only an InvalidCastException is treated as a bad date.
                    Utilidades.nz_date(e.FormattedValue.ToString)
                Catch ex As InvalidCastException
                    dgvLineas.Rows(e.RowIndex).Cells(e.ColumnIndex).ErrorText = "Fecha inválida."
                    ' The cast relies on the column being a DataGridViewTextBoxColumn. Selecting
                    ' the text lets the user retype at once, and e.Cancel keeps focus in the cell.
                    DirectCast(dgvLineas.EditingControl, TextBox).SelectAll()
                    e.Cancel = True
                End Try
        End Select
    End Sub
    Private Sub dgvLineas_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dgvLineas.CellEndEdit
        Dim columna As DataGridViewColumn = dgvLineas.Rows(e.RowIndex).Cells(e.ColumnIndex).OwningColumn
        Select Case True
            Case {"inicio_nuevo", "vence_nuevo"}.Contains(columna.Name)
                ' A Date.MinValue result is treated as no date and stored as Nothing so the cell
                ' shows blank. Any other result is stored as a Date so the dd/MM/yyyy format
                ' applies.
                Dim fecha As Date = Utilidades.nz_date(dgvLineas.Rows(e.RowIndex).Cells(e.ColumnIndex).Value)
                If fecha = Date.MinValue Then
                    dgvLineas.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = Nothing
                Else
                    dgvLineas.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = fecha
                End If
                ' Clears an error left by CellValidating or by a failed save on this cell.
                dgvLineas.Rows(e.RowIndex).Cells(e.ColumnIndex).ErrorText = ""
        End Select
    End Sub

    Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click
        ' Answering No keeps the form and its unsaved rows open.
        If Windows.Forms.DialogResult.No = MessageBox.Show("¿Desea cerrar la ventana y perder los cambios?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then
            Return
        End If
        Me.Close()
    End Sub

    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        Cursor = Cursors.WaitCursor

        ' This first pass only validates, so every missing code, description or start date is
        ' marked at once before the database is touched. An empty due date does not block saving.
        Dim hay_errores As Boolean = False
        For Each fila As DataGridViewRow In dgvLineas.Rows
            If fila.IsNewRow Then
                Continue For
            End If

            Dim id As Integer = Utilidades.nz_integer(fila.Cells("id").Value)
            Dim codigo_nuevo As String = Utilidades.nz_string(fila.Cells("codigo_nuevo").Value)
            Dim descripcion_nueva As String = Utilidades.nz_string(fila.Cells("descripcion_nueva").Value)
            Dim inicio_nuevo As Date = Utilidades.nz_date(fila.Cells("inicio_nuevo").Value)
            Dim vence_nuevo As Date = Utilidades.nz_date(fila.Cells("vence_nuevo").Value)

            If codigo_nuevo = String.Empty Then
                fila.Cells("codigo_nuevo").ErrorText = "No puede dejar vacío el código."
                hay_errores = True
            End If
            If descripcion_nueva = String.Empty Then
                fila.Cells("descripcion_nueva").ErrorText = "No puede dejar vacía la descripción."
                hay_errores = True
            End If
            If inicio_nuevo = Date.MinValue Then
                fila.Cells("inicio_nuevo").ErrorText = "No puede dejar vacía la fecha de inicio."
                hay_errores = True
            End If
            If vence_nuevo = Date.MinValue Then

            End If
        Next

        If hay_errores Then
            Cursor = Cursors.Default
            Exit Sub
        End If

        ' Second pass: one connection and one transaction cover all rows, so either every project
        ' is duplicated or none is.
        Dim conn As New Npgsql.NpgsqlConnection(Pg.ConnString.ConString)
        Dim tx As Npgsql.NpgsqlTransaction = Nothing
        Dim nuevos_ids As New List(Of Integer)
        Try
        conn.Open()

        'Abrimos una transacción
        tx = conn.BeginTransaction()
        For Each fila As DataGridViewRow In dgvLineas.Rows
            If fila.IsNewRow Then
                Continue For
            End If

            Dim id As Integer = Utilidades.nz_integer(fila.Cells("id").Value)
            If id = 0 Then
                id = Integer.MinValue
            End If
            Dim codigo_nuevo As String = Utilidades.nz_string(fila.Cells("codigo_nuevo").Value)
            Dim descripcion_nueva As String = Utilidades.nz_string(fila.Cells("descripcion_nueva").Value)
            Dim inicio_nuevo As Date = Utilidades.nz_date(fila.Cells("inicio_nuevo").Value)
            Dim vence_nuevo As Date = Utilidades.nz_date(fila.Cells("vence_nuevo").Value)

            ' The id and both dates are formatted into the SQL text by Utilidades.fix, while the
            ' code and description go in as parameters. The function's scalar result is taken as
            ' the new project id.
            Using comando As New Npgsql.NpgsqlCommand(String.Format("select duplicar_proyecto({0}, @codigo_nuevo, @descripcion_nueva, {1}, {2})",
                                                                  Utilidades.fix(id, True, False),
                                                                  Utilidades.fix(inicio_nuevo, True, False), Utilidades.fix(vence_nuevo, True, False)), conn, tx)
            comando.Parameters.AddWithValue("codigo_nuevo", codigo_nuevo)
            comando.Parameters.AddWithValue("descripcion_nueva", descripcion_nueva)
            Dim nuevo_id As Integer = Utilidades.nz_integer(comando.ExecuteScalar())

            nuevos_ids.Add(nuevo_id)
            End Using
        Next
        'Hacemos commit de la transacción
        tx.Commit()
        Catch
            ' Any failure rolls back every row, restores the cursor and rethrows, so Actualizado
            ' is not raised and the form stays open. The Finally block disposes the transaction
            ' and closes the connection on both paths.
            If tx IsNot Nothing Then tx.Rollback()
            Cursor = Cursors.Default
            Throw
        Finally
            If tx IsNot Nothing Then tx.Dispose()
            conn.Close()
        End Try

        ' Reached only after a successful commit; listeners receive one id per saved grid row.
        RaiseEvent Actualizado(nuevos_ids)

        Cursor = Cursors.Default

        Me.Close()
    End Sub
End Class
End Namespace
