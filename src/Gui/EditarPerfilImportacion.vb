' Edits one import profile: its file settings (destination, file type, encoding, delimiters,
' sheet, header and data rows), the mapping of destination columns to source columns, and an
' ordered list of actions. The constructor fills the controls from a PerfilImportacion or from
' defaults, and while inicializado is True the control handlers copy each change into m. Nothing
' reaches storage until guardar runs, which inserts or updates m and writes back the grid cells
' listed in colsModificadas. Action windows are opened through hijos, whose Actualizar event
' reloads the action grid and reselects the affected row.
Imports System.Collections.Generic
Imports DORSANIA.General

Namespace Gui
Public Class EditarPerfilImportacion
    Implements IFormPadre

    ''' <summary>
    ''' Profile being edited. The control handlers keep it in step with the form, but it is
    ''' persisted only by insert or update in guardar.
    ''' </summary>
    Private m As PerfilImportacion

    ''' <summary>
    ''' Edited cells of dgvColumnas, keyed by grid row index, each holding the set of edited column
    ''' indexes. It is recreated on every grid reload because row indexes from an earlier binding no
    ''' longer match the rows.
    ''' </summary>
    Dim colsModificadas As Dictionary(Of Integer, HashSet(Of Integer))
    ''' <summary>
    ''' Declared WithEvents so actualizar can handle its Actualizar event.
    ''' </summary>
    Private WithEvents hijos As Hijos

    Public Event FormCerrado() Implements IFormPadre.FormCerrado

    Public Sub New(Optional ByVal id As Int32 = Int32.MinValue)
        InitializeComponent()
        hijos = New Hijos(Me) 'No puedo poner esto en el diseñador por alguna razón que no me explico
        Me.id = id
        Me.MaximizeBox = True
        Me.Icon = My.Resources.parametros
        ' Int32.MinValue is the marker for "no record yet", both here and for new actions.
        nuevo_registro = (id = Int32.MinValue)

        ' The grids are built and the combos bound before m exists. inicializado is still False,
        ' so the SelectedIndexChanged handlers fired by cargar_cbbs return before reading m.
        Me.Size = Me.MinimumSize
        crear_columnas()
        cargar_cbbs()
        ' Defaults for a new profile: header row 1, data row 2, one column per row. m then takes
        ' whatever the combos selected in cargar_cbbs.
        If nuevo_registro Then
            txtFilaEncabezado.Numero = 1
            txtFilaDatos.Numero = 2
            txtColumnasPorFila.Numero = 1
            m = New PerfilImportacion(Int32.MinValue)
            txtDescripcion.Text = String.Empty
            m.destino = nz_string(cbbDestino.SelectedValue)
            m.tipo_archivo = nz_string(cbbTipoArchivo.SelectedValue)
            m.codificacion = nz_string(cbbCodificacion.SelectedValue)
            m.delimitador = txtDelimitador.Text
            m.delimitador_texto = String.Empty
            m.columnas_por_fila = txtColumnasPorFila.Numero
            m.numero_hoja = txtHoja.Numero

            m.fila_encabezado = txtFilaEncabezado.Numero
            m.fila_inicio_datos = txtFilaDatos.Numero
        Else
            ' The column and action grids are loaded only for a stored profile. For a new one they
            ' are loaded and enabled in guardar, after the first insert.
            m = New PerfilImportacion(id)
            txtDescripcion.Text = m.descripcion
            cbbDestino.SelectedValue = m.destino
            cbbTipoArchivo.SelectedValue = m.tipo_archivo
            cbbCodificacion.SelectedValue = m.codificacion
            txtDelimitador.Text = m.delimitador
            txtDelimitadorTexto.Text = m.delimitador_texto
            txtColumnasPorFila.Numero = m.columnas_por_fila
            txtHoja.Numero = m.numero_hoja
            txtFilaEncabezado.Numero = m.fila_encabezado
            txtFilaDatos.Numero = m.fila_inicio_datos

            cargarListaColumnas()
            cargarListaAcciones()
            dgvAcciones.Enabled = True
            dgvColumnas.Enabled = True
            btnAgregarAccion.Enabled = True
            btnSubir.Enabled = True
            btnBajar.Enabled = True
            btnEliminarAccion.Enabled = True
            btnDuplicarAccion.Enabled = True
            ' Save stays disabled until something changes.
            btnGuardar.Enabled = False
        End If
        actualizarSegunTipoArchivo()
        Me.Text = m(nuevo_registro)
        Me.Icon = My.Resources.caja
        ' From here on, the control handlers write into m.
        inicializado = True
    End Sub

    ''' <summary>
    ''' Binds each combo to its list with descripcion displayed and codigo as the value. The
    ''' defaults are the first destination, "utf8" and "csv", which the constructor copies into m
    ''' for a new profile.
    ''' </summary>
    Private Sub cargar_cbbs()
        With cbbDestino
            .DataSource = PerfilImportacion.lista_destinos()
            .DisplayMember = "descripcion"
            .ValueMember = "codigo"
            .SelectedIndex = 0
        End With

        With cbbCodificacion
            .DataSource = PerfilImportacion.lista_codificaciones()
            .DisplayMember = "descripcion"
            .ValueMember = "codigo"
            .SelectedValue = "utf8"
        End With

        With cbbTipoArchivo
            .DataSource = PerfilImportacion.lista_tipos_archivo()
            .DisplayMember = "descripcion"
            .ValueMember = "codigo"
            .SelectedValue = "csv"
        End With

    End Sub

    ''' <summary>
    ''' Defines the grid columns by hand, with AutoGenerateColumns off. Each DataPropertyName must
    ''' match a field of the lists from lista_columnas and lista_acciones. The hidden "id" columns
    ''' are read by name throughout the form, and guardar chooses what to save from the
    ''' DataPropertyName.
    ''' </summary>
    Private Sub crear_columnas()

        Dim c As Color = SystemColors.Control


        With dgvColumnas
            .AutoGenerateColumns = False
            .Columns.AddRange(New DataGridViewColumn() {New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn,
                                                        New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn})
            With .Columns(0)
                .DataPropertyName = "id"
                .Name = "id"
                .Visible = False
            End With
            With .Columns(1)
                .DataPropertyName = "columna_destino_descripcion"
                .Name = "columna_destino_descripcion"
                .HeaderText = "Destino"
                ' The Destino column is read-only and painted in the control background colour.
                ' Only the two origin columns can be edited.
                .DefaultCellStyle.BackColor = c
                .ReadOnly = True
                .Width = 200
            End With

            With .Columns(2)
                .DataPropertyName = "indice_columna"
                .Name = "indice_columna"
                .HeaderText = "Índice Columna Origen"
                .Width = 120
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            End With

            With .Columns(3)
                .DataPropertyName = "columna_origen"
                .Name = "columna_origen"
                .HeaderText = "Columna de Origen"
                .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
                .FillWeight = 1
            End With
        End With

        With Me.dgvAcciones
            .AutoGenerateColumns = False
            .Columns.AddRange(New DataGridViewColumn() {New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn,
                                                        New DataGridViewTextBoxColumn})
            With .Columns(0)
                .DataPropertyName = "id"
                .Name = "id"
                .Visible = False
            End With
            With .Columns(1)
                .DataPropertyName = "orden"
                .Name = "orden"
                .HeaderText = "Orden"
                .Width = 120
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            End With

            With .Columns(2)
                .DataPropertyName = "descripcion"
                .Name = "descripcion"
                .HeaderText = "Descripción"
                .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
                .FillWeight = 1
            End With
        End With
    End Sub

    ''' <summary>
    ''' Rebinds the column grid to the profile's current columns and discards all pending cell
    ''' edits.
    ''' </summary>
    Private Sub cargarListaColumnas()
        dgvColumnas.Rows.Clear()
        dgvColumnas.DataSource = Nothing
        dgvColumnas.DataSource = m.lista_columnas()
        colsModificadas = New Dictionary(Of Integer, HashSet(Of Integer))
    End Sub

    Private Sub cargarListaAcciones()
        dgvAcciones.DataSource = Nothing
        dgvAcciones.DataSource = m.lista_acciones()
    End Sub

    ''' <summary>
    ''' Opens an editor for each selected action. It reuses the window already registered in hijos
    ''' under that action id, unless se_puede_abrir rejects it, in which case a new window is
    ''' created and registered.
    ''' </summary>
    Private Sub editarAccion()
        If dgvAcciones.SelectedRows.Count = 0 Then Exit Sub
        For Each r As DataGridViewRow In dgvAcciones.SelectedRows
            Dim idAccion As Integer = nz_integer(r.Cells("id").Value)
            Dim p As EditarPerfilAccion = CType(hijos.referencia(idAccion), EditarPerfilAccion)
            If Not se_puede_abrir(p) Then
                p = New EditarPerfilAccion(m, idAccion)
                hijos.registrar(p)
            End If
            p.Show()
            p.Focus()
        Next
    End Sub

    ''' <summary>
    ''' Asks once for confirmation, then deletes each selected action through its own
    ''' AccionPerfilImportacion object and reloads the grid.
    ''' </summary>
    Private Sub eliminarAcciones()
        If DialogResult.No = MessageBox.Show(String.Format(My.Resources.DeseaEliminarVarios, "las acciones seleccionadas"),
                                             My.Application.Info.Title,
                                             MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then
            Exit Sub
        End If

        For Each r As DataGridViewRow In dgvAcciones.SelectedRows
            Dim obj As New AccionPerfilImportacion(CInt(r.Cells("id").Value))
            obj.delete()
        Next
        cargarListaAcciones()
    End Sub

    ''' <summary>
    ''' Copies only the first selected action and appends the copy at the end of its profile. For
    ''' example, if the last action has orden 5, the copy gets 6. After the reload, the copy is
    ''' found by its new id, then selected and scrolled into view.
    ''' </summary>
    Private Sub duplicarAccion()
        If dgvAcciones.SelectedRows.Count = 0 Then Exit Sub
        Dim a As New AccionPerfilImportacion(nz_integer(dgvAcciones.SelectedRows(0).Cells("id").Value))
        Dim nueva As New AccionPerfilImportacion(Int32.MinValue)
        nueva.orden = PerfilImportacion.orden_ultima_accion(a.perfil) + 1
        nueva.perfil = a.perfil
        nueva.descripcion = a.descripcion
        nueva.comando = a.comando
        nueva.insert()
        cargarListaAcciones()
        dgvAcciones.ClearSelection()
        For Each r As DataGridViewRow In dgvAcciones.Rows
            If nz_integer(r.Cells("id").Value) = nueva.id Then
                r.Selected = True
                dgvAcciones.FirstDisplayedScrollingRowIndex = r.Index
                Exit For
            End If
        Next
    End Sub

    Private Sub nuevaAccion()
        Dim p As New EditarPerfilAccion(m, Int32.MinValue)
        hijos.registrar(p)
        p.Show()
        p.Focus()
    End Sub

    ''' <summary>
    ''' A "csv" type shows the delimiter panel with the group 170 high. Any other type shows the
    ''' Excel panel with the group 120 high.
    ''' </summary>
    Private Sub actualizarSegunTipoArchivo()
        If nz_string(cbbTipoArchivo.SelectedValue) = "csv" Then
            panelCSV.Visible = True
            panelExcel.Visible = False
            grArchivo.Height = 170
        Else
            panelCSV.Visible = False
            panelExcel.Visible = True
            grArchivo.Height = 120
        End If
    End Sub


    ''' <summary>
    ''' For a new profile this inserts m, enables the grids and action buttons, loads the columns
    ''' for the chosen destination, and from then on treats the form as editing that id. It returns
    ''' early, so no column edits are written on the first save. For a stored profile it updates m
    ''' and then writes each edited grid row.
    ''' </summary>
    Protected Overrides Sub guardar()
        If nuevo_registro Then
            m.insert()
            dgvAcciones.Enabled = True
            dgvColumnas.Enabled = True

            reset(dgvColumnas)
            btnAgregarAccion.Enabled = True
            btnSubir.Enabled = True
            btnBajar.Enabled = True
            btnEliminarAccion.Enabled = True
            btnDuplicarAccion.Enabled = True

            dgvColumnas.DataSource = Nothing
            dgvColumnas.Rows.Clear()
            ' Columns are loaded only after the insert. Until then,
            ' cbbDestino_SelectedIndexChanged only records the destination.
            m.cargarColumnas(cbbDestino.SelectedValue.ToString)
            cargarListaColumnas()
            id = m.id
            nuevo_registro = False
            OnActualizado(id)
            Exit Sub
        End If

        m.update()

        reset(btnCerrar)
        OnActualizado(id)

        If Not IsNothing(colsModificadas) Then
            For Each pareja As KeyValuePair(Of Integer, HashSet(Of Integer)) In colsModificadas
                ' pareja.Key is a row index from the current binding. This is valid because every
                ' rebind also resets colsModificadas.
                Dim idCol As Integer = nz_integer(dgvColumnas.Rows(pareja.Key).Cells("id").Value)

                Dim c As New ColumnaPerfilImportacion(idCol)
                For Each col As Integer In pareja.Value
                    Select Case dgvColumnas.Rows(pareja.Key).Cells(col).OwningColumn.DataPropertyName
                        Case "indice_columna"
                            c.indice_columna = nz_integer(dgvColumnas.Rows(pareja.Key).Cells(col).Value)
                            ' An index of 0 is saved as Int32.MinValue, matching CellEndEdit,
                            ' which turns 0 into DBNull in the grid.
                            If c.indice_columna = 0 Then
                                c.indice_columna = Int32.MinValue
                            End If
                        Case "columna_origen"
                            c.columna_origen = nz_string(dgvColumnas.Rows(pareja.Key).Cells(col).Value).Trim
                    End Select
                Next
                c.update()
            Next
            ' Clears the pending edits once they are written, so the next save does not write them
            ' again.
            colsModificadas = Nothing
            colsModificadas = New Dictionary(Of Integer, HashSet(Of Integer))
        End If
    End Sub

    ''' <summary>
    ''' Rejects a source-column index that does not convert to a positive integer. For example, "-3"
    ''' converts to -3, fails the v &lt;= 0 test, and cancels the edit with the text selected. Empty
    ''' text, a clean cell or no selection pass without checks, so an index can be cleared.
    ''' </summary>
    Private Sub dgvColumnas_CellValidating(ByVal sender As Object, ByVal e As DataGridViewCellValidatingEventArgs) _
    Handles dgvColumnas.CellValidating
        If dgvColumnas.SelectedCells.Count = 0 OrElse
                Not dgvColumnas.IsCurrentCellDirty OrElse
                String.IsNullOrEmpty(e.FormattedValue.ToString) Then Exit Sub
        If dgvColumnas.Rows(e.RowIndex).Cells(e.ColumnIndex).OwningColumn.Name = "indice_columna" Then
            Dim v As Integer = 0
            Try
                ' If the conversion raises InvalidCastException, the cell shows an error and the
                ' edit is cancelled.
                v = nz_integer(e.FormattedValue.ToString)
            Catch ex As InvalidCastException
                dgvColumnas.Rows(e.RowIndex).Cells(e.ColumnIndex).ErrorText = "Ingrese un número mayor a 0."
                CType(dgvColumnas.EditingControl, TextBox).SelectAll()
                e.Cancel = True
                Exit Sub
            End Try

            If v <= 0 Then
                dgvColumnas.Rows(e.RowIndex).Cells(e.ColumnIndex).ErrorText = "Ingrese un número mayor a 0."
                CType(dgvColumnas.EditingControl, TextBox).SelectAll()
                e.Cancel = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Normalises the committed index: a value that converts to 0 becomes DBNull, and any other
    ''' value is stored as an Integer. It also clears the error text left by CellValidating.
    ''' </summary>
    Private Sub dgvColumnas_CellEndEdit(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) _
    Handles dgvColumnas.CellEndEdit
        If dgvColumnas.Rows(e.RowIndex).Cells(e.ColumnIndex).OwningColumn.Name = "indice_columna" Then
            Dim v As Integer = nz_integer(dgvColumnas.Rows(e.RowIndex).Cells(e.ColumnIndex).Value)
            If v = 0 Then
                dgvColumnas.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = DBNull.Value
            Else
                dgvColumnas.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = v
            End If

            dgvColumnas.Rows(e.RowIndex).Cells(e.ColumnIndex).ErrorText = ""
        End If
    End Sub

    Private Sub btnGuardar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles btnGuardar.Click
        guardar()
    End Sub

    ''' <summary>
    ''' Records which cell changed, so guardar writes only the edited rows and columns. Each column
    ''' index appears at most once per row.
    ''' </summary>
    Private Sub dgvColumnas_CellValueChanged(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) _
    Handles dgvColumnas.CellValueChanged
        ' Ignores changes fired while the grid is empty.
        If dgvColumnas.RowCount = 0 Then Exit Sub
        If Not colsModificadas.ContainsKey(e.RowIndex) Then
            colsModificadas.Add(e.RowIndex, New HashSet(Of Integer) From {e.ColumnIndex})
        Else
            Dim s As HashSet(Of Integer) = colsModificadas(e.RowIndex)
            If s.Contains(e.ColumnIndex) Then s.Remove(e.ColumnIndex)
            s.Add(e.ColumnIndex)
        End If
        modificado = True
    End Sub

    ''' <summary>
    ''' Enter opens the selected actions and Delete removes them. SuppressKeyPress keeps the grid
    ''' from also handling the key, for example moving to the next row on Enter.
    ''' </summary>
    Private Sub dgvAcciones_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles dgvAcciones.KeyDown
        If Not inicializado Then Exit Sub
        If dgvAcciones.SelectedRows.Count = 0 Then Exit Sub
        Select Case e.KeyCode
            Case Keys.Enter
                e.SuppressKeyPress = True
                editarAccion()

            Case Keys.Delete
                e.SuppressKeyPress = True
                eliminarAcciones()
        End Select
    End Sub

    Private Sub dgvAcciones_CellDoubleClick(ByVal sender As System.Object,
                                            ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) _
    Handles dgvAcciones.CellDoubleClick
        editarAccion()
    End Sub

    Private Sub btnEliminarAccion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles btnEliminarAccion.Click
        eliminarAcciones()
    End Sub

    Private Sub btnDuplicarAccion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles btnDuplicarAccion.Click
        duplicarAccion()
    End Sub

    Private Sub btnAgregarAccion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles btnAgregarAccion.Click
        nuevaAccion()
    End Sub

    ''' <summary>
    ''' Notifies whoever listens through IFormPadre that this window has closed.
    ''' </summary>
    Private Sub EditarPerfilImportacion_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) _
    Handles Me.FormClosed
        RaiseEvent FormCerrado()
    End Sub

    ''' <summary>
    ''' After m.subirAccion reorders the actions, the grid is reloaded. The moved action is found
    ''' again by id, because its row index has changed.
    ''' </summary>
    Private Sub btnSubir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSubir.Click
        If dgvAcciones.SelectedRows.Count = 0 Then Exit Sub
        Dim a As New AccionPerfilImportacion(nz_integer(dgvAcciones.SelectedRows(0).Cells("id").Value))
        m.subirAccion(a)
        cargarListaAcciones()
        dgvAcciones.ClearSelection()
        For Each r As DataGridViewRow In dgvAcciones.Rows
            If nz_integer(r.Cells("id").Value) = a.id Then
                r.Selected = True
                dgvAcciones.FirstDisplayedScrollingRowIndex = r.Index
            End If
        Next
    End Sub

    ''' <summary>
    ''' Same pattern as btnSubir_Click, through m.bajarAccion.
    ''' </summary>
    Private Sub btnBajar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBajar.Click
        If dgvAcciones.SelectedRows.Count = 0 Then Exit Sub
        Dim a As New AccionPerfilImportacion(nz_integer(dgvAcciones.SelectedRows(0).Cells("id").Value))
        m.bajarAccion(a)
        cargarListaAcciones()
        dgvAcciones.ClearSelection()
        For Each r As DataGridViewRow In dgvAcciones.Rows
            If nz_integer(r.Cells("id").Value) = a.id Then
                r.Selected = True
                dgvAcciones.FirstDisplayedScrollingRowIndex = r.Index
            End If
        Next
    End Sub

    ''' <summary>
    ''' Ignores the change during construction and when the value already equals m.destino. For a
    ''' stored profile, a new destination replaces the column mapping with that destination's
    ''' columns and drops any unsaved cell edits. For a new profile it only records the destination
    ''' until the first save.
    ''' </summary>
    Private Sub cbbDestino_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) _
    Handles cbbDestino.SelectedIndexChanged
        If Not inicializado OrElse
                cbbDestino.SelectedValue.ToString = m.destino Then Exit Sub
        m.destino = cbbDestino.SelectedValue.ToString
        If nuevo_registro Then Exit Sub
        dgvColumnas.DataSource = Nothing
        dgvColumnas.Rows.Clear()
        m.cargarColumnas(cbbDestino.SelectedValue.ToString)
        cargarListaColumnas()
    End Sub

    ''' <summary>
    ''' Trimmed text is stored, so leading and trailing spaces never reach the profile.
    ''' </summary>
    Private Sub txtDescripcion_TextChanged(ByVal sender As Object, ByVal e As EventArgs) _
    Handles txtDescripcion.TextChanged
        If Not inicializado Then Exit Sub
        m.descripcion = txtDescripcion.Text.Trim
    End Sub

    ''' <summary>
    ''' Also switches between the CSV and Excel panels.
    ''' </summary>
    Private Sub cbbTipoArchivo_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) _
    Handles cbbTipoArchivo.SelectedIndexChanged
        If Not inicializado Then Exit Sub
        m.tipo_archivo = nz_string(cbbTipoArchivo.SelectedValue)
        actualizarSegunTipoArchivo()
    End Sub

    Private Sub cbbCodificacion_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) _
    Handles cbbCodificacion.SelectedIndexChanged
        If Not inicializado Then Exit Sub
        m.codificacion = nz_string(cbbCodificacion.SelectedValue)
    End Sub

    Private Sub txtDelimitador_TextChanged(ByVal sender As Object, ByVal e As EventArgs) _
    Handles txtDelimitador.TextChanged
        If Not inicializado Then Exit Sub
        m.delimitador = txtDelimitador.Text
    End Sub

    Private Sub txtDelimitadorTexto_TextChanged(ByVal sender As Object, ByVal e As EventArgs) _
    Handles txtDelimitadorTexto.TextChanged
        If Not inicializado Then Exit Sub
        m.delimitador_texto = txtDelimitadorTexto.Text.Trim
    End Sub

    ''' <summary>
    ''' The numeric boxes update m on Validated rather than on every keystroke, so m gets the value
    ''' only after the box passes validation.
    ''' </summary>
    Private Sub txtFilaEncabezado_Validated(ByVal sender As Object, ByVal e As EventArgs) _
    Handles txtFilaEncabezado.Validated
        If Not inicializado Then Exit Sub
        m.fila_encabezado = txtFilaEncabezado.Numero
    End Sub

    Private Sub txtFilaDatos_Validated(ByVal sender As Object, ByVal e As EventArgs) _
    Handles txtFilaDatos.Validated
        If Not inicializado Then Exit Sub
        m.fila_inicio_datos = txtFilaDatos.Numero
    End Sub

    Private Sub txtHoja_Validated(sender As Object, e As EventArgs) Handles txtHoja.Validated
        If Not inicializado Then Exit Sub
        m.numero_hoja = txtHoja.Numero
    End Sub

    Private Sub txtColumnasPorFila_Validated(sender As Object, e As EventArgs) Handles txtColumnasPorFila.Validated
        If Not inicializado Then Exit Sub
        m.columnas_por_fila = txtColumnasPorFila.Numero
    End Sub

    ''' <summary>
    ''' Raised through hijos by an action editor. It reloads the action list and selects and scrolls
    ''' to the action whose id is passed in.
    ''' </summary>
    Private Sub actualizar(id As Object) _
    Handles hijos.Actualizar
        cargarListaAcciones()
        dgvAcciones.ClearSelection()
        For Each r As DataGridViewRow In dgvAcciones.Rows
            If nz_integer(r.Cells("id").Value) = nz_integer(id) Then
                r.Selected = True
                dgvAcciones.FirstDisplayedScrollingRowIndex = r.Index
            End If
        Next
    End Sub
End Class
End Namespace
