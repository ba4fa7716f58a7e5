' Shows the advances of one contact in a grid, narrows them by number as the user types, and
' reports the ids of the selected rows through the seleccionado event before closing. The
' constructor sets the mode and contact, builds the columns, loads the data into a DataView, and
' only then sets inicializado. Salary-advance mode lets the number column fill the width; the
' other mode fixes it at 100 and adds a filling project column.
Imports System.Text.RegularExpressions

Namespace Gui
Public Class BusquedaAnticipos

    ''' <summary>
    ''' Stays False until the constructor has finished, so filtrar does nothing while the form is
    ''' still being built.
    ''' </summary>
    Private inicializado As Boolean
    Public Event seleccionado(seleccion As List(Of Integer))
    Private id_contacto As Integer

    Private deSueldos As Boolean

    ''' <summary>
    ''' deSueldos must be set before crear_columnas and id_contacto before cargar_lista, because
    ''' both read them.
    ''' </summary>
    Public Sub New(contacto As Integer, anticiposDeSueldo As Boolean)
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        dgvLista.AutoGenerateColumns = False

        deSueldos = anticiposDeSueldo

        Dim usuario As New Contacto(contacto)
        Me.Text = "Anticipos de " & usuario.nombre_completo
        id_contacto = contacto

        crear_columnas()
        cargar_lista()

        Me.Size = New Size(550, 475)
        Me.Icon = My.Resources.busqueda
        inicializado = True
    End Sub

    Private Sub crear_columnas()
        With dgvLista
            .Columns.AddRange({
                             New DataGridViewTextBoxColumn,
                             New DataGridViewTextBoxColumn,
                             New DataGridViewTextBoxColumn,
                             New DataGridViewTextBoxColumn
                              })

            With .Columns(0)
                .DataPropertyName = "id"
                .Visible = False
                .Name = "id"
            End With

            With .Columns(1)
                .DataPropertyName = "numero"
                .HeaderText = "Número"
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                If deSueldos Then
                    .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
                End If
            End With

            With .Columns(2)
                .DataPropertyName = "fecha"
                .HeaderText = "Fecha"
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Format = "dd/MM/yyyy"
                .Width = 70
            End With

            With .Columns(3)
                .DataPropertyName = "monto"
                .HeaderText = "Monto"
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .DefaultCellStyle.Format = Constantes.FMoneda
                .Width = 80
            End With

            ' A fifth column (index 4) exists only outside salary mode.
            If Not deSueldos Then
                With .Columns(1)
                    .Width = 100
                End With

                .Columns.Add(New DataGridViewTextBoxColumn)
                With .Columns(4)
                    .DataPropertyName = "proyecto"
                    .HeaderText = "Proyecto"
                    .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
                End With

            End If

        End With
    End Sub

    Private Sub cargar_lista()
        Cursor = Cursors.WaitCursor

        ' Wrapped in a DataView so that filtrar can cast DataSource back and set its RowFilter.
        dgvLista.DataSource = New DataView(Contacto.lista_anticipos(id_contacto, deSueldos))
        TotalToolStripStatusLabel.Text = dgvLista.RowCount.ToString

        Cursor = Cursors.Default
    End Sub

    Private Sub filtrar()
        If Not inicializado Then
            Exit Sub
        End If

        Dim data As DataView = dgvLista.DataSource
        If IsNothing(data) Then
            Exit Sub
        End If

        Dim filtro As String = String.Empty

        If Not String.IsNullOrEmpty(txtBuscar.Text) Then
            ' Single quotes are doubled to keep the text inside the filter literal, and [, ], *
            ' and % are put in brackets so LIKE matches them as plain characters. For example,
            ' 5*A' becomes 5[*]A'' and gives the filter numero LIKE '*5[*]A''*'. Empty text leaves
            ' filtro empty, which clears the filter.
            Dim texto As String = Regex.Replace(txtBuscar.Text.Replace("'", "''"), "[\[\]\*%]", "[$0]")
            filtro &= " numero LIKE '*" & texto & "*'"
        End If

        data.RowFilter = filtro
        TotalToolStripStatusLabel.Text = dgvLista.RowCount.ToString
    End Sub

    ''' <summary>
    ''' Reads the hidden id column of every selected row, so a multi-row selection returns several
    ''' ids in SelectedRows order.
    ''' </summary>
    Private Function get_seleccion() As List(Of Integer)
        get_seleccion = New List(Of Integer)
        For Each row As DataGridViewRow In dgvLista.SelectedRows
            get_seleccion.Add(CInt(row.Cells("id").Value))
        Next
    End Function

    Private Sub dgvLista_CellDoubleClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvLista.CellDoubleClick
        ' A RowIndex of -1 is the header row, so double-clicking it selects nothing.
        If e.RowIndex = -1 Then
            Exit Sub
        End If

        RaiseEvent seleccionado(get_seleccion())
        Me.Close()
    End Sub

    Private Sub dgvLista_KeyDown(sender As Object, e As KeyEventArgs) Handles dgvLista.KeyDown
        If dgvLista.SelectedRows.Count = 0 Then
            Exit Sub
        End If

        If e.KeyCode = Keys.Enter Then
            ' Suppressing the key press keeps the grid from moving to the next row before the
            ' event is raised.
            e.SuppressKeyPress = True
            RaiseEvent seleccionado(get_seleccion())
            Me.Close()
        End If
    End Sub

    Private Sub txtBuscar_TextChanged(sender As Object, e As EventArgs) Handles txtBuscar.TextChanged
        filtrar()
    End Sub

End Class
End Namespace
