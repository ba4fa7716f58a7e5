' Lists the payment requests of one sale in a grid and lets the user open, add or delete them. The
' constructor defines the grid columns, then binds the rows. editar and the add menu open
' EditarSolicitudCobro windows that are registered in hijos, and their Actualizar event makes
' actualizar reload the grid and reselect the saved row. Each change made here or reported by a
' child raises Actualizado, and closing the form raises Cerrado, so the owner can react.
Imports Q3.Interfaces


Namespace Gui
Public Class SolicitudesCobro
    Inherits Form
    Public Event Cerrado()
    Public Event Actualizado()
    ''' <summary>
    ''' Sale whose requests are shown; its id filters the list and is handed to every editor opened
    ''' from here.
    ''' </summary>
    Private _venta As Venta
    Private inicializado As Boolean

    Sub New(venta As Venta)

        ' Llamada necesaria para el diseñador.
        InitializeComponent()


        Me._venta = venta

        ' Columns must exist before the data is bound, because AutoGenerateColumns is off and the
        ' grid would otherwise show no columns.
        crear_columnas()
        cargar_lineas()
        Me.Text = "Solicitudes de Cobro " & Me._venta.get_numero_completo(False)
        Me.Icon = My.Resources.compras
        inicializado = True
    End Sub
    Private Sub crear_columnas()
        With Me.dgvLista
            .AutoGenerateColumns = False
            .Columns.AddRange(New DataGridViewColumn() {
            New DataGridViewTextBoxColumn, ' 0 id
            New DataGridViewTextBoxColumn(), ' 1 numero
            New DataGridViewTextBoxColumn(), ' 2 fecha
            New DataGridViewTextBoxColumn,  ' 3 hora
            New DataGridViewTextBoxColumn  ' 4 monto
                          })
            ' The hidden id column sits at index 0; editar, eliminar and actualizar all read the
            ' request id through Cells(0).
            .Columns(0).DataPropertyName = "id"
            .Columns(0).Visible = False
            .Columns(0).Name = "id"


            .Columns(1).HeaderText = "Número"
            .Columns(1).DataPropertyName = "numero"
            .Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

            .Columns(2).HeaderText = "Fecha"
            .Columns(2).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(2).DataPropertyName = "fecha_cobro"
            .Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(2).DefaultCellStyle.Format = "dd/MM/yyyy"
            .Columns(2).Width = 70

            .Columns(3).HeaderText = "Hora"
            .Columns(3).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(3).DataPropertyName = "hora_cobro"
            .Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(3).DefaultCellStyle.Format = "HH:mm"
            .Columns(3).Width = 70

            .Columns(4).HeaderText = "Monto"
            .Columns(4).DataPropertyName = "monto"
            .Columns(4).DefaultCellStyle.Format = FMoneda
            .Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(4).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(4).Width = 100


        End With
    End Sub
    Private Sub cargar_lineas()
        ' Wrapping the list in a DataView gives the grid a bindable source and a row count, e.g.
        ' three requests put "3" in the status strip.
        Dim datos As DataView = New DataView(SolicitudCobro.lista(Me._venta.id))
        With Me.dgvLista
            .DataSource = datos

            Me.ToolStripCuenta.Text = datos.Count.ToString

            ' Clears the selection the grid makes on binding, so no row looks chosen after a
            ' reload.
            .ClearSelection()
        End With
    End Sub

    Private Sub editar()
        'si existe una linea seleccionado
        If Me.dgvLista.SelectedRows.Count = 0 Then Exit Sub
        Dim id As Integer = Me.dgvLista.SelectedRows(0).Cells(0).Value
        ' Looks for an editor already registered for this id, so an open request is brought
        ' forward instead of being opened a second time.
        Dim hijo As EditarSolicitudCobro = hijos.referencia(id)
        If Not se_puede_abrir(hijo) Then
            hijo = New EditarSolicitudCobro(Me._venta.id, id)
            hijos.registrar(hijo)
        End If
        hijo.Show()
        hijo.Focus()
    End Sub

    Private Sub eliminar()
        'si existe una linea seleccionada
        If Me.dgvLista.SelectedRows.Count = 1 Then
            Dim d As SolicitudCobro = New SolicitudCobro(Me.dgvLista.SelectedRows(0).Cells(0).Value)

            If DialogResult.No = MessageBox.Show("Desea eliminar la solicitud No." & d.numero & "?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then Exit Sub
            'continuar con la eliminacion
            Try
                d.delete
                Me.cargar_lineas()
                RaiseEvent Actualizado()
            Catch ex As Exception
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End Try
        Else
            ' One confirmation covers every selected row. A failed delete shows its message and
            ' the loop goes on with the rest, then the grid reloads once.
            If DialogResult.No = MessageBox.Show("Desea eliminar las líneas seleccionadas?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then Exit Sub
            For Each f As DataGridViewRow In Me.dgvLista.SelectedRows
                Dim d As SolicitudCobro = New SolicitudCobro(f.Cells(0).Value)
                Try
                    d.delete
                Catch ex As Exception
                    MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End Try
            Next
            cargar_lineas()
            RaiseEvent Actualizado()
        End If


    End Sub

    Private Sub AgregarNuevoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AgregarToolStripMenuItem.Click
        ' Integer.MinValue as the id tells the editor that there is no existing request to load.
        Dim hijo As EditarSolicitudCobro = New EditarSolicitudCobro(Me._venta.id, Integer.MinValue)
        Me.hijos.registrar(hijo)
        hijo.Show()
    End Sub

    Private Sub dgvLista_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvLista.CellDoubleClick
        'si es una fila valida
        If e.RowIndex = -1 Then Exit Sub
        editar()
    End Sub

    Private Sub dgvLista_KeyDown(sender As Object, e As KeyEventArgs) Handles dgvLista.KeyDown
        If dgvLista.SelectedRows.Count = 0 Then Exit Sub
        Select Case e.KeyCode
            Case Keys.Enter
                ' Suppressing the key stops the grid from moving to the next row before the editor
                ' opens.
                e.SuppressKeyPress = True
                editar()
            Case Keys.Delete
                eliminar()
        End Select
    End Sub

    Private Sub SolicitudesCobro_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        RaiseEvent Cerrado()
    End Sub
    Private Sub actualizar(id As Object) Handles hijos.Actualizar
        'actualizar la lista
        cargar_lineas()
        For Each fila As DataGridViewRow In dgvLista.Rows
            ' cargar_lineas cleared the selection, so only the row whose id matches the one the
            ' child reported ends up selected.
            If CInt(fila.Cells(0).Value) = CInt(id) Then
                fila.Selected = True
                ' Column 1 is used because the id column is hidden, and a hidden cell cannot
                ' become the current cell.
                dgvLista.CurrentCell = fila.Cells(1)
            End If
        Next
        RaiseEvent Actualizado()
    End Sub
End Class
End Namespace
