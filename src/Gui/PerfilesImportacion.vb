' Lists import profiles and lets the user filter, edit, delete, duplicate, export them to a SQLite
' file, and import them from one into PostgreSQL. Cargar_Lista binds the list to a fresh DataView,
' which drops any filter. Every action that reloads therefore calls Filtrar afterwards to reapply
' the search text. Edit windows are registered with hijos, and its Actualizar event comes back
' through actualizar to reload and reselect a profile. Importing copies three tables inside one
' PostgreSQL transaction and remaps profile ids with a dictionary.
Imports Q3.Bibliotecas

Namespace Gui
Public Class PerfilesImportacion
    Inherits Form

    Public Sub New()
        InitializeComponent()
        Me.Icon = My.Resources.parametros
        ' Created before the list loads, since Editar, btnNuevo_Click and the Actualizar handler
        ' all depend on it.
        Me.hijos = New Hijos(Me)
        Cargar_Lista()
        Me.Size = New Size(535, 435)
    End Sub
    Private Sub Cargar_Lista()
        ' Profiles for every destination are wrapped in a DataView so Filtrar can later set
        ' RowFilter on this same view instead of querying again.
        Dim vw As New DataView(PerfilImportacion.lista(PerfilImportacion.Destinos.Todos))
        With lstPerfiles
            ' DisplayMember and ValueMember are set before DataSource so the binding uses them at
            ' once, and BeginUpdate/EndUpdate hold back repainting during the rebind.
            .BeginUpdate()
            .DisplayMember = "descripcion"
            .ValueMember = "id"
            .DataSource = vw
            .EndUpdate()
        End With
    End Sub

    Private Sub Filtrar()
        ' Takes the view bound by the last Cargar_Lista; after a reload its filter is empty, so
        ' the filter is always rebuilt from txtBuscar.
        Dim vw As DataView = lstPerfiles.DataSource
        ' The asterisks on both sides make this a contains match, e.g. typing 50% gives
        ' descripcion like '*50[%]*'.
        vw.RowFilter = "descripcion like '*" & EscaparFiltro(txtBuscar.Text) & "*'"
        lstPerfiles.DataSource = vw
        ' The visible rows have just changed, so the old selection is cleared rather than left
        ' pointing at rows the user may no longer see.
        lstPerfiles.ClearSelected()
    End Sub
    ''' <summary>
    ''' Single quotes are doubled so the text cannot end the string literal of the filter, and *, %,
    ''' [ and ] are bracketed so they match literally, e.g. O'Brien* becomes O''Brien[*].
    ''' </summary>
    Private Function EscaparFiltro(texto As String) As String
        Dim sb As New System.Text.StringBuilder()
        For Each ch As Char In texto
            Select Case ch
                Case "'"c
                    sb.Append("''")
                Case "*"c, "%"c, "["c, "]"c
                    sb.Append("[").Append(ch).Append("]")
                Case Else
                    sb.Append(ch)
            End Select
        Next
        Return sb.ToString()
    End Function
    Private Sub Editar()
        ' Looks for a window already registered for the selected id; when
        ' Utilidades.se_puede_abrir returns False for it, a new window is built and registered,
        ' otherwise the found one is shown and focused.
        Dim frm As EditarPerfilImportacion = hijos.referencia(lstPerfiles.SelectedValue)
        If Utilidades.se_puede_abrir(frm) = False Then
            frm = New EditarPerfilImportacion(lstPerfiles.SelectedValue)
            hijos.registrar(frm)
        End If
        frm.Show()
        frm.Focus()
    End Sub
    Private Sub Eliminar()
        ' The profile is loaded first so its description can appear in the prompt and in the error
        ' message.
        Dim item As New PerfilImportacion(lstPerfiles.SelectedValue)
        If DialogResult.Yes = MessageBox.Show(String.Format("Desea eliminar el perfil '{0}'?", item.descripcion), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then
            Try
                item.delete()
                Cargar_Lista()
                Filtrar()
            Catch ex As Exception
                ' On failure the list is left as it was, since nothing was deleted.
                MessageBox.Show("No se pudo eliminar el perfil " & item.descripcion & vbCrLf + ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End Try
        End If
    End Sub
    Private Sub Eliminar_Varios()
        ' Any answer other than No proceeds. Each profile is deleted on its own, so profiles
        ' deleted before a failure stay deleted.
        If DialogResult.No <> MessageBox.Show("Desea eliminar los perfiles seleccionados?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then
            ' The list is not reloaded inside the loop, so SelectedItems stays the same while rows
            ' are deleted. Each profile is taken from the first column of the row.
            For Each row As DataRowView In lstPerfiles.SelectedItems
                Dim item As New PerfilImportacion(row.Item(0))
                Try
                    item.delete()
                Catch ex As Exception
                    ' Answering No stops the loop and reloads so the list shows what was actually
                    ' deleted. Yes skips this profile and carries on.
                    If DialogResult.No = MessageBox.Show("No se puede eliminar el perfil " & item.descripcion & vbCrLf + ex.Message + vbCrLf + "¿Desea continuar eliminando el resto de la selección?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) Then
                        Cargar_Lista()
                        Filtrar()
                        Exit Sub
                    End If
                End Try
            Next
            Cargar_Lista()
            Filtrar()
        End If
    End Sub

    Private Sub txtBuscar_TextChanged(sender As Object, e As EventArgs) Handles txtBuscar.TextChanged
        Filtrar()
    End Sub

    Private Sub PerfilesImportacion_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        ' Clearing the text raises TextChanged, which reruns Filtrar and shows every profile
        ' again.
        If e.KeyCode = Keys.Escape Then
            txtBuscar.Text = String.Empty
            txtBuscar.Focus()
        End If
    End Sub

    Private Sub lstPerfiles_KeyDown(sender As Object, e As KeyEventArgs) Handles lstPerfiles.KeyDown
        If lstPerfiles.SelectedIndex = -1 Then Exit Sub
        Select Case e.KeyCode
            Case Keys.Enter
                Editar()
            Case Keys.Delete
                ' A single selection gets a prompt naming the profile, and several get one shared
                ' prompt.
                If lstPerfiles.SelectedItems.Count = 1 Then
                    Eliminar()
                Else
                    Eliminar_Varios()
                End If
        End Select
    End Sub

    Private Sub lstPerfiles_DoubleClick(sender As Object, e As EventArgs) Handles lstPerfiles.DoubleClick
        If lstPerfiles.SelectedIndex = -1 Then Exit Sub
        Editar()
    End Sub

    Private Sub btnNuevo_Click(sender As Object, e As EventArgs) Handles btnNueva.Click
        ' No lookup in hijos here, so each click opens another window, always with
        ' Integer.MinValue as its id.
        Dim frm As New EditarPerfilImportacion(Integer.MinValue)
        hijos.registrar(frm)
        frm.Show()
        frm.Focus()
    End Sub

    Private Sub btnDuplicar_Click(sender As Object, e As EventArgs) Handles btnDuplicar.Click
        If lstPerfiles.SelectedItems.Count = 0 Then Exit Sub
        ' duplicar returns the id of the copy. The selection is cleared, the list reloaded and
        ' refiltered, and the copy then selected by that id.
        Dim id As Integer = PerfilImportacion.duplicar(Utilidades.nz_integer(lstPerfiles.SelectedValue))
        lstPerfiles.ClearSelected()
        Cargar_Lista()
        Filtrar()
        lstPerfiles.SelectedValue = id
    End Sub

    Private Sub btnExportar_Click(sender As Object, e As EventArgs) Handles btnExportar.Click
        If lstPerfiles.SelectedItems.Count = 0 Then Exit Sub
        Try
            Dim path As String = DORSANIA.General.Controles.Dialogos.get_exportar("Exportar...")
            If String.IsNullOrEmpty(path) Then Exit Sub

            Me.Cursor = Cursors.WaitCursor

            ' The ids come from the id column of every selected row and are written in one call.
            Dim sqlite As New ExportarSqlite(path)
            Dim ids As New List(Of Integer)
            For Each item As DataRowView In lstPerfiles.SelectedItems
                ids.Add(item("id"))
            Next
            sqlite.perfilesImportacion(ids)

            MessageBox.Show("Exportado con éxito.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As IO.IOException
            ' File access problems get their own message, and any other error shows its raw
            ' message. Finally restores the cursor on every path, including the early Exit Sub.
            MessageBox.Show("No se pudo accesar el archivo." + vbCrLf + ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub btnImportar_Click(sender As Object, e As EventArgs) Handles btnImportar.Click
        Try
            Dim path As String = DORSANIA.General.Controles.Dialogos.open_exportar("Importar...")
            If String.IsNullOrEmpty(path) Then Exit Sub

            Me.Cursor = Cursors.WaitCursor

            Dim con_sqlite As New SQLite.SQLiteConnection("Data Source=" + path)
            con_sqlite.Open()

            ' Maps each profile id in the file to the id PostgreSQL assigns on insert. Profiles
            ' are read first so the column and action rows can point at the new profiles. A child
            ' row whose perfil is not a key throws, lands in the general Catch, and the
            ' transaction is never committed.
            Dim hash As New Dictionary(Of Integer, Integer)

            Using con_pg As New Npgsql.NpgsqlConnection(Dal.Pg.ConnString.ConString)
                con_pg.Open()
                ' All inserts into the three tables share this transaction, so the import is
                ' committed only as a whole.
                Dim tran_pg As Npgsql.NpgsqlTransaction = con_pg.BeginTransaction


                Dim sqlite_command As New SQLite.SQLiteCommand(con_sqlite)
                sqlite_command.CommandText = "select id, descripcion, destino, tipo_archivo, codificacion, delimitador, delimitador_texto, fila_encabezado, fila_inicio_datos, columnas_por_fila, numero_hoja from perfiles order by id"
                Dim sqlite_reader As SQLite.SQLiteDataReader = sqlite_command.ExecuteReader

                Using NpgsqlCommand As New Npgsql.NpgsqlCommand("insert into importar.perfiles (descripcion, destino, tipo_archivo, codificacion, delimitador, delimitador_texto, fila_encabezado, fila_inicio_datos, columnas_por_fila, numero_hoja) VALUES(@descripcion, @destino, @tipo_archivo, @codificacion, @delimitador, @delimitador_texto, @fila_encabezado, @fila_inicio_datos, @columnas_por_fila, @numero_hoja) returning id")
                    NpgsqlCommand.Connection = con_pg
                    NpgsqlCommand.Transaction = tran_pg
                    While sqlite_reader.Read()
                        'sqlite_reader,NO USA Using ()
                        NpgsqlCommand.Parameters.Clear()
                        With NpgsqlCommand.Parameters
                            .AddWithValue("@descripcion", sqlite_reader(1))
                            .AddWithValue("@destino", sqlite_reader(2))
                            .AddWithValue("@tipo_archivo", sqlite_reader(3))
                            .AddWithValue("@codificacion", sqlite_reader(4))
                            .AddWithValue("@delimitador", sqlite_reader(5))
                            .AddWithValue("@delimitador_texto", sqlite_reader(6))
                            .AddWithValue("@fila_encabezado", Utilidades.nz_integer(sqlite_reader(7)))
                            .AddWithValue("@fila_inicio_datos", Utilidades.nz_integer(sqlite_reader(8)))
                            .AddWithValue("@columnas_por_fila", Utilidades.nz_integer(sqlite_reader(9)))
                            .AddWithValue("@numero_hoja", Utilidades.nz_integer(sqlite_reader(10)))
                        End With
                        ' ExecuteScalar returns the id from the returning clause. An id repeated
                        ' in the file would make Add throw and abort the import.
                        hash.Add(Utilidades.nz_integer(sqlite_reader.GetValue(0)), Utilidades.nz_integer(NpgsqlCommand.ExecuteScalar))
                    End While
                End Using
                ' Closed before the same command is reused for the next table's query.
                sqlite_reader.Close()
                sqlite_reader = Nothing

                sqlite_command.CommandText = "select perfil, columna_origen, columna_destino, columna_destino_descripcion, indice_columna from perfiles_columnas order by id"
                sqlite_reader = sqlite_command.ExecuteReader

                Using NpgsqlCommand As New Npgsql.NpgsqlCommand("INSERT INTO importar.perfiles_columnas (perfil, columna_origen, columna_destino, columna_destino_descripcion, indice_columna) VALUES (@perfil, @columna_origen, @columna_destino, @columna_destino_descripcion, @indice_columna )")
                    NpgsqlCommand.Connection = con_pg
                    NpgsqlCommand.Transaction = tran_pg
                    While sqlite_reader.Read()
                        'sqlite_reader,NO USA Using ()
                        NpgsqlCommand.Parameters.Clear()
                        With NpgsqlCommand.Parameters
                            .AddWithValue("@perfil", hash(sqlite_reader(0)))
                            .AddWithValue("@columna_origen", sqlite_reader(1))
                            .AddWithValue("@columna_destino", sqlite_reader(2))
                            .AddWithValue("@columna_destino_descripcion", sqlite_reader(3))
                            .AddWithValue("@indice_columna", Utilidades.nz_integer(sqlite_reader(4)))
                        End With
                        NpgsqlCommand.ExecuteNonQuery()
                    End While
                    ' Runs in the same transaction and turns every indice_columna of 0 in the
                    ' table to NULL, not only the rows just imported.
                    NpgsqlCommand.CommandText = "UPDATE importar.perfiles_columnas SET indice_columna=NULL WHERE indice_columna=0"
                    NpgsqlCommand.ExecuteNonQuery()
                End Using
                sqlite_reader.Close()
                sqlite_reader = Nothing

                sqlite_command.CommandText = "select perfil, orden, descripcion, comando from perfiles_acciones order by id"
                sqlite_reader = sqlite_command.ExecuteReader()

                Using NpgsqlCommand As New Npgsql.NpgsqlCommand("INSERT INTO importar.perfiles_acciones ( perfil, orden, descripcion, comando) VALUES ( @perfil, @orden, @descripcion, @comando );")
                    NpgsqlCommand.Connection = con_pg
                    NpgsqlCommand.Transaction = tran_pg
                    While sqlite_reader.Read()
                        'sqlite_reader,NO USA Using ()
                        NpgsqlCommand.Parameters.Clear()
                        With NpgsqlCommand.Parameters
                            .AddWithValue("@perfil", hash(sqlite_reader(0)))
                            .AddWithValue("@orden", Utilidades.nz_integer(sqlite_reader(1)))
                            .AddWithValue("@descripcion", sqlite_reader(2))
                            .AddWithValue("@comando", sqlite_reader(3))
                        End With
                        NpgsqlCommand.ExecuteNonQuery()
                    End While
                End Using

                ' Reached only if all three tables copied without an exception.
                tran_pg.Commit()
            End Using

            con_sqlite.Close()

            MessageBox.Show("Importado con éxito.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' Reloads and refilters so the imported profiles appear under the current search text.
            Cargar_Lista()
            Filtrar()
        Catch ex As IO.IOException
            MessageBox.Show("No se pudo accesar el archivo." + vbCrLf + ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Handler for the Actualizar event of hijos: it reloads, reapplies the filter and selects the
    ''' profile whose id it receives.
    ''' </summary>
    Public Sub actualizar(id As Object) Handles hijos.Actualizar
        Cargar_Lista()
        Filtrar()
        lstPerfiles.SelectedValue = id
    End Sub
End Class
End Namespace
