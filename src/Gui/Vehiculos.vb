' Lists vehicles in a grid sorted by name, filters them live from the search box, and lets the
' user add, edit or delete them through child EditarVehiculo forms. The form has two modes: in
' browse mode, double-click or Enter opens the editor; in search mode (buscar = True), picking a
' row raises Actualizado with its id and closes the form. cargar_lista replaces the grid's
' DataView, which drops any row filter, so after a delete or a child save filtrar runs right after
' it.
Namespace Gui
Public Class Vehiculos
    Inherits Form

    ''' <summary>
    ''' True when the form was opened as a picker that returns a vehicle id instead of opening
    ''' editors.
    ''' </summary>
    Private busqueda As Boolean

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' Only browse mode sets this size; search mode keeps the designer size.
        Me.Size = New Size(535, 570)
        crear_columnas()
        cargar_lista()
        AgregarToolStripMenuItem.Enabled = Permiso.permitido(Tarea.Tareas.Vehiculos)
        busqueda = False
        Me.Icon = My.Resources.clientes
    End Sub

    Public Sub New(ByVal buscar As Boolean)
        MyBase.New()
        InitializeComponent()
        crear_columnas()
        cargar_lista()
        ' A picker returns one id, so only one row may be selected.
        dgvLista.MultiSelect = False
        AgregarToolStripMenuItem.Enabled = Permiso.permitido(Tarea.Tareas.Vehiculos)
        busqueda = buscar
        Me.Icon = My.Resources.clientes
    End Sub

#Region "Métodos privados"

    Private Sub crear_columnas()
        With dgvLista
            .AutoGenerateColumns = False
            .Columns.AddRange(New DataGridViewTextBoxColumn(), _
                                New DataGridViewTextBoxColumn())

            ' The hidden column 0 holds the id that every other method reads through Cells(0).
            .Columns(0).DataPropertyName = "id"
            .Columns(0).Visible = False

            .Columns(1).HeaderText = "Nombre"
            .Columns(1).DataPropertyName = "nombre"
            .Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

        End With
    End Sub

    Private Sub cargar_lista()
        Dim dv As New DataView(Vehiculo.lista())
        dv.Sort = "nombre"
        With dgvLista
            .DataSource = dv
            .ClearSelection()
        End With
    End Sub

    Private Sub editar()
        If dgvLista.SelectedRows.Count <> 0 Then
            Dim id As Integer = CInt(dgvLista.SelectedRows(0).Cells(0).Value)
            ' An editor already open for this id is reused when se_puede_abrir accepts it.
            ' Otherwise a new one is registered in hijos, so its Actualizar event reaches this
            ' form.
            Dim frm As EditarVehiculo = hijos.referencia(id)

            If Not Utilidades.se_puede_abrir(frm) Then
                frm = New EditarVehiculo(id)
                hijos.registrar(frm)
            End If

            frm.Show()
            frm.Focus()
        End If
    End Sub

    Private Sub filtrar()
        Dim dv As DataView = dgvLista.DataSource

        Dim filtro As String = ""

        If Not String.IsNullOrEmpty(txtBuscar.Text) Then
            ' Escapes for DataView LIKE syntax: quotes are doubled, and [, * and % are bracketed
            ' so they match literally. For example, typing 50% gives " (nombre like '*50[%]*')".
            ' Empty text leaves the filter empty, which shows every row.
            filtro = " (nombre like '*" & txtBuscar.Text.Replace("'", "''").Replace("[", "[[]").Replace("*", "[*]").Replace("%", "[%]") & "*')"
        End If

        dv.RowFilter = filtro
    End Sub

    Private Sub eliminar()
        ' KeyDown calls this only with a selection, so the ElseIf branch handles two or more rows.
        If dgvLista.SelectedRows.Count = 1 Then
            Dim cliente = New Vehiculo(CInt(dgvLista.SelectedRows(0).Cells(0).Value))

            If DialogResult.Yes = MessageBox.Show(String.Format(My.Resources.DeseaEliminar, "el vehículo", cliente.nombre_completo), Application.ProductName, _
                MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then
                Try
                    cliente.delete()
                    cargar_lista()
                    filtrar()
                Catch ex As Exception
                    MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End Try
            End If

        ElseIf DialogResult.Yes = MessageBox.Show(String.Format(My.Resources.DeseaEliminarVarios, "los vehículos seleccionados"), Application.ProductName, _
                 MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then
            ' Each deletion is tried on its own, so one failure shows its message without stopping
            ' the rest. The list is reloaded once at the end.
            For Each fila As DataGridViewRow In dgvLista.SelectedRows
                Dim cliente = New Vehiculo(CInt(fila.Cells(0).Value))
                Try
                    cliente.delete()
                Catch ex As Exception
                    MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End Try
            Next
            cargar_lista()
            filtrar()
        End If
    End Sub

#End Region

#Region "Eventos del form"

    Private Sub Vehiculos_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.dgvLista.ClearSelection()
    End Sub

    Private Sub txtBuscar_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBuscar.TextChanged
        filtrar()
    End Sub

    Private Sub AgregarToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AgregarToolStripMenuItem.Click
        Dim frm = New EditarVehiculo(Integer.MinValue)
        hijos.registrar(frm)
        frm.Show()
        frm.Focus()
    End Sub

    Private Sub dgvLista_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvLista.CellDoubleClick
        ' RowIndex is -1 for the header row, so double-clicking the header does nothing.
        If e.RowIndex <> -1 Then
            If busqueda Then
                If dgvLista.SelectedRows.Count <> 0 Then
                    RaiseEvent Actualizado(dgvLista.SelectedRows(0).Cells(0).Value)
                    Me.Close()
                End If
            Else
                editar()
            End If
        End If
    End Sub

    Private Sub dgvLista_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvLista.KeyDown
        If dgvLista.SelectedRows.Count <> 0 Then
            Select Case e.KeyCode
                Case Keys.Enter
                    ' Suppressing the key stops the grid from moving down a row on Enter.
                    e.SuppressKeyPress = True
                    If busqueda Then
                        RaiseEvent Actualizado(CInt(dgvLista.SelectedRows(0).Cells(0).Value))
                        Me.Close()
                    Else
                        editar()
                    End If
                Case Keys.Delete
                    eliminar()
            End Select
        End If
    End Sub

#End Region

#Region "Hijos"
    Private Sub actualizar(ByVal id As Object) Handles hijos.Actualizar
        If busqueda Then
            RaiseEvent Actualizado(id)
            Me.Close()
        Else
            cargar_lista()
            filtrar()

            ' After the reload, reselect the saved vehicle. Column 1 is made current because the
            ' hidden id column cannot be; if the filter hides the row, nothing gets selected.
            For Each fila As DataGridViewRow In dgvLista.Rows()
                If CInt(fila.Cells(0).Value) = CInt(id) Then
                    fila.Selected = True
                    dgvLista.CurrentCell = fila.Cells(1)
                End If
            Next
        End If
    End Sub
#End Region

#Region "Eventos"

    ''' <summary>
    ''' Carries the chosen or saved vehicle id to the code that opened this form, as an Object.
    ''' </summary>
    Public Event Actualizado(ByVal id As Object)

#End Region

End Class
End Namespace
