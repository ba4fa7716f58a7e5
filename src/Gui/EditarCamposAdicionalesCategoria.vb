' Shows a category's additional fields in a grid and lets the user add, rename, delete and reorder
' them through the Dal record classes. After every change the grid is rebound to the category's
' field list, and the Actualizado event is raised. A single text box and button serve both adding
' and editing, switched by modo_agregar. Enter or double-click loads the selected row for editing,
' and Escape or leaving the row returns to add mode. The registrar_rowleave flag keeps the focus
' change that starts an edit from cancelling it at once.
Imports DORSANIA.Dal

Namespace Gui
Public Class EditarCamposAdicionalesCategoria

    Public Event Cerrado()
    Public Event Actualizado()

    Dim _categoria As Categoria
    ''' <summary>
    ''' When False, dgvLineas_RowLeave ignores the event. It is only False for the moment in
    ''' editar_linea when focus moves from the grid to the text box.
    ''' </summary>
    Dim registrar_rowleave As Boolean
    Private Inicializado As Boolean

    Public Sub New(categoria As Categoria)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Text = "Campos Adicionales " & categoria.id
        ' The category is kept because every later step uses it: reloading its list, setting the
        ' owner of new fields and moving fields up or down.
        _categoria = categoria
        ' The columns are created before the data is bound, so the list maps onto them by
        ' DataPropertyName instead of producing generated columns.
        crear_columnas()
        cargar_lineas()
        Icon = My.Resources.inventario
        ' Setting the property rather than the field runs its setter, so the label is hidden and
        ' the button reads Agregar from the start.
        modo_agregar = True
        Inicializado = True
    End Sub

    ' Si es True, el botón dice Agregar. Si es False, el botón dice Guardar
    ' y se muestra un aviso en rojo para indicar que se está editando una línea
    ' y que se puede presionar ESC para salir del modo edición.
    Private _modo_agregar As Boolean

    ''' <summary>
    ''' The setter keeps the screen in step with the mode: True hides lblEditando and shows Agregar,
    ''' False shows it and Guardar.
    ''' </summary>
    Private Property modo_agregar() As Boolean
        Get
            Return _modo_agregar
        End Get
        Set(ByVal value As Boolean)
            _modo_agregar = value
            If value Then
                lblEditando.Visible = False
                btnGuardar.Text = "Agregar"

            Else
                lblEditando.Visible = True
                btnGuardar.Text = "Guardar"
            End If
        End Set

    End Property

    Private Sub crear_columnas()
        With dgvLineas

            ' With automatic columns off, the grid shows only the three columns built here.
            .AutoGenerateColumns = False

            .Columns.AddRange({
                              New DataGridViewTextBoxColumn(),
                              New DataGridViewTextBoxColumn(),
                              New DataGridViewTextBoxColumn()
                              })

            .Columns(0).DataPropertyName = "id"
            .Columns(0).Visible = False
            ' The column is hidden but named, so other code can read Cells("id") to find which
            ' record a row holds.
            .Columns(0).Name = "id"

            .Columns(1).DataPropertyName = "nombre"
            .Columns(1).HeaderText = "Nombre del Campo"
            .Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

            .Columns(2).DataPropertyName = "orden"
            .Columns(2).Visible = False

        End With
    End Sub


    Private Sub cargar_lineas()
        ' The whole list is rebound on every call, which clears the current selection. The up and
        ' down handlers select their row again for this reason.
        dgvLineas.DataSource = _categoria.listaCamposAdicionales
    End Sub

    Private Sub editar_linea()
        Dim registro_id As Integer

        ' Count is used as a Boolean, so this branch runs only when at least one row is selected.
        ' Only the first selected row is edited.
        If dgvLineas.SelectedRows.Count Then
            modo_agregar = False
            registro_id = dgvLineas.SelectedRows(0).Cells("id").Value
            ' A record object is built from the row's id, and its nombre is read into the text
            ' box.
            Dim registro As New CampoAdicionalCategoria(registro_id)

            txtNombre.Text = registro.nombre
            ' Evita que la inserción provoque a su vez un evento RowLeave
            registrar_rowleave = False
            txtNombre.Focus()
            txtNombre.SelectAll()
            ' For example, if the user presses Enter on row 3, moving focus to txtNombre leaves
            ' the row. With the flag off, that RowLeave leaves modo_agregar False, so the next
            ' save updates row 3.
            registrar_rowleave = True
        End If
    End Sub


    Private Sub guardar()
        ' Valida el nombre del campo
        If String.IsNullOrEmpty(txtNombre.Text) Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Nombre"), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            txtNombre.Focus()
            Exit Sub
        End If


        ' Crea o actualiza segun corresponda
        If modo_agregar Then
            Dim CampoAdicionalNuevo As New CampoAdicionalCategoria(Integer.MinValue)
            With CampoAdicionalNuevo
                .categoria = _categoria.id
                .nombre = txtNombre.Text.Trim
                .insert()
            End With
        Else
            Dim registro_id As Integer

            ' In edit mode, the record to update is whichever row is selected at save time.
            registro_id = dgvLineas.SelectedRows(0).Cells("id").Value
            Dim CampoAdicionalEditar As New CampoAdicionalCategoria(registro_id)
            With CampoAdicionalEditar
                .categoria = _categoria.id
                .nombre = txtNombre.Text.Trim
                .update()
            End With
        End If

        ' The text box is cleared after a save, but the mode is kept. After an update, the mode
        ' stays on Guardar until Escape is pressed or the row is left.
        txtNombre.Text = ""
        txtNombre.Focus()
    End Sub

    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        Try
            guardar()
            ' These lines run even when guardar stopped at the empty-name check, so the list is
            ' reloaded and Actualizado is raised then too.
            cargar_lineas()
            RaiseEvent Actualizado()

        Catch exc As DORSANIA.Dal.Exception
            MessageBox.Show(exc.Message, Application.ProductName,
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub

    Private Sub EditarCamposAdicionalesCategoria_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        RaiseEvent Cerrado()
    End Sub


    Private Sub dgvLineas_KeyDown(sender As Object, e As KeyEventArgs) Handles dgvLineas.KeyDown


        If dgvLineas.SelectedRows.Count Then
            Select Case e.KeyCode
                Case Keys.Enter
                    ' Enter would otherwise move the grid to the next row before editing.
                    e.SuppressKeyPress = True
                    editar_linea()
                Case Keys.Delete  'Registro eliminado
                    e.SuppressKeyPress = True
                    If vbYes = MessageBox.Show(String.Format(My.Resources.DeseaEliminarVarios, "las líneas seleccionadas"),
                               Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then

                        ' Each selected row is deleted separately. A failure on one row shows a
                        ' message, and the loop goes on with the next row.
                        For Each fila As DataGridViewRow In dgvLineas.SelectedRows

                            Dim registro_id As Integer
                            registro_id = fila.Cells("id").Value
                            Dim registro As New CampoAdicionalCategoria(registro_id)
                            Try
                                registro.delete()
                            Catch exc As Exception
                                MessageBox.Show(exc.Message, Application.ProductName,
                                                MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            End Try

                        Next

                        cargar_lineas()
                        ' The edited row may have just been deleted, so the form returns to add
                        ' mode.
                        modo_agregar = True
                        RaiseEvent Actualizado()
                    End If
            End Select
        End If

    End Sub


    Private Sub dgvLineas_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvLineas.CellDoubleClick
        editar_linea()

    End Sub

    Private Sub dgvLineas_RowLeave(sender As Object, e As DataGridViewCellEventArgs) Handles dgvLineas.RowLeave
        If registrar_rowleave Then
            modo_agregar = True
        End If
    End Sub

    Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click
        Close()
    End Sub

    Private Sub EditarCamposAdicionalesCategoria_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            modo_agregar = True
            dgvLineas.Focus()

        End If
    End Sub


    ''' <summary>
    ''' The up and down buttons are enabled only while a row is selected, because their handlers
    ''' read SelectedRows(0).
    ''' </summary>
    Private Sub dgvLineas_SelectionChanged(sender As Object, e As EventArgs) Handles dgvLineas.SelectionChanged
        If dgvLineas.SelectedRows.Count() = 0 Then
            btnSubir.Enabled = False
            btnBajar.Enabled = False
        Else
            btnSubir.Enabled = True
            btnBajar.Enabled = True
        End If
    End Sub

    Private Sub btnSubir_Click(sender As Object, e As EventArgs) Handles btnSubir.Click
        Dim row_selected As DataGridViewRow
        Dim id As Integer

        ' The id is saved before the reload, because rebinding the list loses the selection.
        id = nz_integer(dgvLineas.SelectedRows(0).Cells("id").Value)

        _categoria.subirOrdenCampoAdicional(id)
        cargar_lineas()
        dgvLineas.ClearSelection()
        ' The moved field is found again by id, not by position. For example, if field 7 moves
        ' from the third row to the second, row two becomes selected, and the next click moves the
        ' same field again.
        For Each row_selected In dgvLineas.Rows
            If nz_integer(row_selected.Cells("id").Value) = id Then
                row_selected.Selected = True
                Exit For
            End If
        Next

    End Sub

    Private Sub btnBajar_Click(sender As Object, e As EventArgs) Handles btnBajar.Click
        Dim row_selected As DataGridViewRow
        Dim id As Integer

        id = nz_integer(dgvLineas.SelectedRows(0).Cells("id").Value)

        ' This handler mirrors btnSubir_Click, but asks the category to move the field later in
        ' the order instead of earlier.
        _categoria.bajarOrdenCampoAdicional(id)
        cargar_lineas()
        dgvLineas.ClearSelection()
        For Each row_selected In dgvLineas.Rows
            If nz_integer(row_selected.Cells("id").Value) = id Then
                row_selected.Selected = True
                Exit For
            End If
        Next
    End Sub
End Class
End Namespace
