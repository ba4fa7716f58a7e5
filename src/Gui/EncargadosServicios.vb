' Lists service managers in a grid bound to a DataView over EncargadoServicio.lista, and lets the
' user filter that list by name and active state, add entries, edit them and delete them. The
' constructor builds the columns, fills the filter combo and binds the list, and only then sets
' inicializado, so filter events raised during setup are ignored. Every reload creates a fresh
' DataView, so each reload is followed by filtrar to reapply the current filter. New managers come
' from a Contactos picker whose Actualizado event inserts the chosen contact. hijos.Actualizar
' events reload the list and reselect the affected row.
Imports DORSANIA.Dal

Namespace Gui
Public Class EncargadosServicios

    ''' <summary>
    ''' Stays False until the constructor finishes, and until then filtrar and cbbFiltro_TextUpdate
    ''' do nothing; setting SelectedIndex in cargar_cbb raises SelectedIndexChanged while the grid
    ''' still has no DataSource.
    ''' </summary>
    Private inicializado As Boolean

    Sub New()
        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        dgvLista.AutoGenerateColumns = False
        crear_columnas()
        cargar_cbb()
        cargar_lista()
        Me.Icon = My.Resources.clientes
        inicializado = True
    End Sub


    Private Sub crear_columnas()
        With dgvLista

            .Columns.AddRange(New DataGridViewColumn() {
                              New DataGridViewTextBoxColumn,
                              New DataGridViewTextBoxColumn,
                              New DataGridViewTextBoxColumn})

            ' This hidden id column is what editar, the delete keys and the reselection loops read
            ' through Cells(0).
            With .Columns.Item(0)
                .DataPropertyName = "id"
                .Visible = False
            End With

            With .Columns.Item(1)
                .HeaderText = "Orden"
                .DataPropertyName = "orden"
                .Width = 70
            End With

            With .Columns.Item(2)
                .HeaderText = "Nombre"
                .DataPropertyName = "nombre"
                .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            End With
        End With
    End Sub

    Private Sub cargar_lista()
        ' A new DataView starts with no RowFilter, so callers reapply the filter with filtrar
        ' afterwards.
        Dim dv As DataView = New DataView(EncargadoServicio.lista)

        With dgvLista
            .DataSource = dv
            ToolStripCuenta.Text = dv.Count.ToString
            .ClearSelection()
        End With

    End Sub

    Private Sub cargar_cbb()
        With cbbFiltro.Items
            .Add("Todos")
            .Add("Activos")
            .Add("Inactivos")
        End With
        cbbFiltro.SelectedIndex = 0
    End Sub

    Private Sub filtrar()
        If inicializado Then
            Dim dv As DataView = dgvLista.DataSource
            Dim str As String = ""

            ' The search text is escaped for the RowFilter expression: a quote is doubled, and
            ' each wildcard or bracket is wrapped in brackets. Typing 50% gives nombre Like
            ' '*50[%]*', which matches a literal percent sign.
            If Not String.IsNullOrEmpty(txtBuscar.Text) Then
                Dim texto As New System.Text.StringBuilder()
                For Each caracter As Char In txtBuscar.Text
                    Select Case caracter
                        Case "'"c
                            texto.Append("''")
                        Case "*"c, "%"c, "["c, "]"c
                            texto.Append("[").Append(caracter).Append("]")
                        Case Else
                            texto.Append(caracter)
                    End Select
                Next
                ' The trailing ' AND ' is always appended here and is removed below when no state
                ' condition follows.
                str = "nombre Like '*" & texto.ToString() & "*' AND "
            End If
            If cbbFiltro.SelectedIndex = -1 OrElse CStr(cbbFiltro.SelectedItem) = "Todos" Then
                ' Removes the last five characters, exactly ' AND ', so nombre Like '*ab*' AND
                ' becomes nombre Like '*ab*'. With no search text the filter stays empty and all
                ' rows show.
                If Not String.IsNullOrEmpty(str) Then str = str.Remove(str.Length - 5, 5)
            Else
                ' Inactivos yields desactivado = True and Activos yields desactivado = False,
                ' because the Boolean is written into the expression as text.
                Dim estado As Boolean = CStr(cbbFiltro.SelectedItem) = "Inactivos"
                str &= " desactivado = " & estado
            End If
            dv.RowFilter = str
            ToolStripCuenta.Text = dv.Count.ToString
        End If
    End Sub

    Private Sub editar()
        ' Any nonzero count of selected rows converts to True, and only the first selected row is
        ' opened.
        If dgvLista.SelectedRows.Count Then
            Dim encargado As Gui.EditarEncargadoServicio
            Dim id_seleccionado As Integer = CInt(dgvLista.SelectedRows(0).Cells(0).Value)

            ' An editor already registered in hijos for this id is reused when se_puede_abrir
            ' accepts it; otherwise a new one is created and registered.
            encargado = hijos.referencia(id_seleccionado)

            If Not se_puede_abrir(encargado) Then
                encargado = New EditarEncargadoServicio(id_seleccionado)

                hijos.registrar(encargado)
            End If

            encargado.Show()
            encargado.Focus()
        End If
    End Sub
    Private Sub txtBuscar_TextChanged(sender As Object, e As EventArgs) Handles txtBuscar.TextChanged
        filtrar()
    End Sub

    Private Sub AgregarNuevoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AgregarToolStripMenuItem.Click
        ' The same Contactos picker is reused while se_puede_abrir accepts it, and its Actualizado
        ' event is handled by contacto_seleccionado.
        If Not se_puede_abrir(f_buscar) Then
            f_buscar = New Contactos(True, Contactos.tipoContacto.Empleados)
        End If

        f_buscar.Show()
        f_buscar.Focus()
    End Sub

    Private Sub cbbFiltro_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbFiltro.SelectedIndexChanged
        filtrar()
    End Sub

    Private Sub cbbFiltro_TextUpdate(sender As Object, e As EventArgs) Handles cbbFiltro.TextUpdate
        If inicializado AndAlso String.IsNullOrEmpty(cbbFiltro.Text) Then
            cbbFiltro.SelectedIndex = -1
            filtrar()
        End If
    End Sub

    Private Sub dgvLista_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvLista.CellDoubleClick
        ' RowIndex -1 is the column header row, so double-clicking a header does not open an
        ' editor.
        If Not e.RowIndex = -1 Then
            editar()
        End If
    End Sub

    Private Sub dgvLista_KeyDown(sender As Object, e As KeyEventArgs) Handles dgvLista.KeyDown
        If dgvLista.SelectedRows.Count Then
            Select Case e.KeyCode
                Case Keys.Enter
                    ' Suppressing the key stops the grid from moving to the next row before the
                    ' editor opens.
                    e.SuppressKeyPress = True

                    editar()
                Case Keys.Delete
                    If dgvLista.SelectedRows.Count = 1 Then
                        ' The record is loaded by id so that the confirmation message can show the
                        ' contact's name.
                        Dim encargado As New EncargadoServicio(CInt(dgvLista.SelectedRows(0).Cells(0).Value))

                        If DialogResult.Yes = MessageBox.Show(
                            String.Format(My.Resources.DeseaEliminar, "el encargado ", encargado.ref_contacto.nombre_persona),
                            Application.ProductName,
                            MessageBoxButtons.YesNo,
                            MessageBoxIcon.Question) Then

                            Try
                                encargado.delete()

                                cargar_lista()
                                filtrar()
                            Catch ex As Exception
                                MessageBox.Show(ex.Message, Application.ProductName,
                                    MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            End Try
                        End If
                    Else
                        If DialogResult.Yes = MessageBox.Show(
                            String.Format(My.Resources.DeseaEliminarVarios, "los encargados seleccionados"),
                            Application.ProductName,
                            MessageBoxButtons.YesNo,
                            MessageBoxIcon.Question) Then

                            ' Each row is deleted on its own: a failure shows its message and the
                            ' loop goes on with the remaining rows. The list is reloaded once, at
                            ' the end.
                            For Each eli As DataGridViewRow In dgvLista.SelectedRows
                                Dim encargado As New EncargadoServicio(CInt(eli.Cells(0).Value))

                                Try
                                    encargado.delete()
                                Catch ex As Exception
                                    MessageBox.Show(ex.Message, Application.ProductName,
                                                    MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                End Try

                            Next

                            cargar_lista()
                            filtrar()
                        End If
                    End If
            End Select
        End If
    End Sub

    Private Sub EncargadosServicios_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Closes the picker this form opened, together with this form.
        cerrar_si_se_puede(f_buscar)
    End Sub

    Private Sub actualizar_producto(id As Object) Handles hijos.Actualizar
        cargar_lista()
        filtrar()

        ' After reloading, rows whose hidden id equals the received id are selected and made
        ' current. Column 1 is used because a cell in the hidden column cannot become the current
        ' cell.
        For Each row As DataGridViewRow In dgvLista.Rows
            If CInt(row.Cells(0).Value) = CInt(id) Then
                row.Selected = True
                dgvLista.CurrentCell = row.Cells(1)
            End If
        Next
    End Sub

    Private WithEvents f_buscar As Gui.Contactos

    Private Sub contacto_seleccionado(id As Object) Handles f_buscar.Actualizado
        ' The new manager is placed at the end of the ordering through siguiente_orden and points
        ' at the chosen contact before the insert.
        Dim _encargado As New EncargadoServicio(Integer.MinValue)
        _encargado.orden = EncargadoServicio.siguiente_orden
        _encargado.contacto = CInt(id)

        Try
            _encargado.insert()
        Catch ex As LlaveDuplicadaException
            MessageBox.Show("El contacto seleccionado ya es encargado de servicio.",
                            Application.ProductName,
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Warning)

            Exit Sub
        End Try


        cargar_lista()
        filtrar()

        ' Rows whose hidden id column equals the received contact id are selected and made
        ' current.
        For Each row As DataGridViewRow In dgvLista.Rows
            If CInt(row.Cells(0).Value) = CInt(id) Then
                row.Selected = True
                dgvLista.CurrentCell = row.Cells(1)
            End If
        Next
    End Sub
End Class
End Namespace
