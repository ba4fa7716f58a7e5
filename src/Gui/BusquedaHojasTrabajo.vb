' Lists one customer's work sheets, either those pending collection or those still to be linked to
' quotations, depending on the constructor flag. The constructor builds the columns and binds a
' DataView to the grid. It sets inicializado last, so text filtering only runs once data is
' loaded. Typing narrows the view through RowFilter, and Escape clears and reloads it.
' Double-click or Enter raises seleccionado for one row or seleccionados for several, with each
' HojaTrabajo built from the hidden id column, then closes the form.
Imports DORSANIA.Gui

Namespace Gui
Public Class BusquedaHojasTrabajo

    ''' <summary>
    ''' Keeps filtrar from acting on TextChanged events raised before the constructor has bound the
    ''' grid.
    ''' </summary>
    Private inicializado As Boolean
    Private paraCotizacion As Boolean = False
    ''' <summary>
    ''' Stored so limpiar can reload the same customer's list later.
    ''' </summary>
    Private _id_cliente As Integer

#Region "Eventos"
    Public Event seleccionado(ByVal documento As HojaTrabajo)
    Public Event seleccionados(ByVal docs As List(Of HojaTrabajo))
#End Region

    Public Sub New(cliente As Contacto, Optional ByVal paraCotizacion As Boolean = False)
        InitializeComponent()

        ' Turned off so only the columns created in crear_columnas show, each bound by its
        ' DataPropertyName.
        dgvLista.AutoGenerateColumns = False

        Me.paraCotizacion = paraCotizacion
        If Not paraCotizacion Then
            Me.Text = "Hojas de Trabajo por Cobrar " & cliente.nombre_completo
        Else
            Me.Text = "Hojas de Trabajo por Asociar a Cotizaciones " & cliente.nombre_completo
        End If

        crear_columnas()

        cargar_lista(cliente.id)

        _id_cliente = cliente.id

        Me.Size = New Size(840, 540)
        Me.Icon = My.Resources.busqueda

        inicializado = True
    End Sub

    Private Sub crear_columnas()

        With dgvLista
            ' Column 0 carries the id that the selection handlers read by index, so it must stay
            ' first.
            .Columns.AddRange(New DataGridViewColumn() {New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn})
            .Columns(0).DataPropertyName = "id"
            .Columns(0).Visible = False


            .Columns(1).HeaderText = "Fecha"
            .Columns(1).DataPropertyName = "fecha"
            .Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(1).DefaultCellStyle.Format = "dd/MM/yyyy"
            .Columns(1).Width = 70

            .Columns(2).HeaderText = "Número"
            .Columns(2).DataPropertyName = "numero"
            .Columns(2).Width = 70

            .Columns(3).HeaderText = "Encargado"
            .Columns(3).DataPropertyName = "encargado"
            .Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .Columns(3).FillWeight = 40

            .Columns(4).HeaderText = "Descripción"
            .Columns(4).DataPropertyName = "descripcion"
            .Columns(4).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .Columns(4).FillWeight = 60

            .Columns(5).HeaderText = "Cantidad"
            .Columns(5).DataPropertyName = "horas"
            .Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(5).Width = 70

            .Columns(6).HeaderText = "Servicio"
            .Columns(6).DataPropertyName = "servicio"
            .Columns(6).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .Columns(6).FillWeight = 40

        End With

    End Sub

    Private Sub cargar_lista(id As Integer)
        Cursor = Cursors.WaitCursor
        Dim lista As DataView
        If Not paraCotizacion Then
            ' Wrapping the result in a DataView lets filtrar narrow rows with RowFilter without
            ' querying again.
            lista = New DataView(HojaTrabajo.hojas_por_cobrar(id))
        Else
            lista = New DataView(HojaTrabajo.hojas_por_asociar_cotizaciones(id))
        End If


        dgvLista.DataSource = lista

        ' Shows how many rows are currently in the grid.
        TotalToolStripStatusLabel.Text = dgvLista.RowCount.ToString
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Escapes text for a DataView expression. Wildcards and brackets are wrapped in brackets so
    ''' they match literally, and single quotes are doubled so they cannot end the string literal.
    ''' For example, "50%" becomes "50[%]" and "O'Neil" becomes "O''Neil".
    ''' </summary>
    Private Function escapar_filtro(texto As String) As String
        Dim sb As New System.Text.StringBuilder()
        For Each ch As Char In texto
            Select Case ch
                Case "*"c, "%"c, "["c, "]"c
                    sb.Append("[").Append(ch).Append("]")
                Case "'"c
                    sb.Append("''")
                Case Else
                    sb.Append(ch)
            End Select
        Next
        Return sb.ToString()
    End Function

    Private Sub filtrar()
        If inicializado Then
            Dim lista As DataView = dgvLista.DataSource

            If Not IsNothing(lista) Then
                ' An empty filter clears RowFilter and brings back every row.
                Dim filtro As String = String.Empty

                If Not String.IsNullOrEmpty(txtBuscar.Text) Then
                    Dim texto As String = escapar_filtro(txtBuscar.Text)
                    ' Stars on both sides give a contains match, and the three clauses are joined
                    ' with OR. For example, typing "abc" keeps any row whose descripcion, numero
                    ' or encargado contains "abc".
                    filtro &= " descripcion LIKE '*" & texto & "*'"
                    filtro &= " OR numero LIKE '*" & texto & "*'"
                    filtro &= " OR encargado LIKE '*" & texto & "*'"
                End If

                lista.RowFilter = filtro
                TotalToolStripStatusLabel.Text = dgvLista.RowCount.ToString
            End If
        End If
    End Sub

    Private Sub limpiar()
        txtBuscar.Clear()
        txtBuscar.Focus()

        ' Reloads from the source and then applies the now empty search text.
        cargar_lista(_id_cliente)
        filtrar()
    End Sub

    Private Sub dgvLista_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvLista.CellDoubleClick
        ' Index -1 is the header row, so double-clicking a header selects nothing.
        If e.RowIndex <> -1 Then
            '- Cargar entidad
            RaiseEvent seleccionado(New HojaTrabajo(CInt(dgvLista.SelectedRows(0).Cells(0).Value)))
            Me.Close()
        End If
    End Sub

    Private Sub dgvLista_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvLista.KeyDown
        ' With no selected row there is no id to read, so the key is ignored.
        If dgvLista.SelectedRows.Count = 0 Then
            Exit Sub
        End If

        If e.KeyCode = Keys.Enter Then
            ' Suppressing the key stops the grid's own Enter handling, which would move the
            ' selection down a row.
            e.SuppressKeyPress = True

            If dgvLista.SelectedRows.Count = 1 Then
                RaiseEvent seleccionado(New HojaTrabajo(CInt(dgvLista.SelectedRows(0).Cells(0).Value)))
            Else
                Dim list As New List(Of HojaTrabajo)
                For Each row As DataGridViewRow In dgvLista.SelectedRows
                    list.Add(New HojaTrabajo(CInt(row.Cells(0).Value)))
                Next
                RaiseEvent seleccionados(list)
            End If

            Me.Close()
        End If
    End Sub

    Private Sub btnLimpiar_Click(sender As Object, e As EventArgs)
        limpiar()
    End Sub

    Private Sub BusquedaHojasTrabajo_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Escape resets the search and reloads the list rather than closing the form.
        If e.KeyCode = Keys.Escape Then
            limpiar()
        End If
    End Sub

    Private Sub txtBuscar_TextChanged(sender As Object, e As EventArgs) Handles txtBuscar.TextChanged
        filtrar()
    End Sub
End Class
End Namespace
