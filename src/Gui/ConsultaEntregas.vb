' A form that lists one day's deliveries in a grid, with a date picker, a type combo and a search
' box. The constructor builds the columns, loads the list, then the types, and only then sets
' inicializado, so change handlers fired during setup do nothing. Changing the date or type
' reloads data from EntregaVenta.lista_del_dia into a new DataView, while typing only narrows that
' view with a row filter. An optional id highlights one row, and the form reports date changes and
' closing through its two events.
Imports System.Windows.Forms
Imports DORSANIA.Modelo

Namespace Gui
Public Class ConsultaEntregas

    Private inicializado As Boolean

    Public Event Actualizado(fecha As Date)
    Public Event Cerrado()

    Private BACKCOLOR_ENTREGA As Color = Color.LightBlue
    Private SELBACKCOLOR_ENTREGA As Color = Color.Orange

    ''' <summary>
    ''' Integer.MinValue means no row is highlighted; any other value is the id of the row that
    ''' CellFormatting colours.
    ''' </summary>
    Private _id As Integer


    Sub New(Optional id As Integer = Integer.MinValue)

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        dgvLista.AutoGenerateColumns = False
        _id = id
        crear_columnas()
        ' The list is loaded before the types are bound, and its filtrar call does nothing yet
        ' because inicializado is still False.
        cargar_lista()
        cargar_tipos()
        Me.Icon = My.Resources.envios

        inicializado = True
    End Sub


    ''' <summary>
    ''' Column order matters: CellFormatting reads the id from index 0. With AutoGenerateColumns
    ''' off, only these columns appear, each bound through DataPropertyName.
    ''' </summary>
    Private Sub crear_columnas()
        With dgvLista
            .Columns.AddRange({New DataGridViewTextBoxColumn(),
                               New DataGridViewTextBoxColumn(),
                               New DataGridViewTextBoxColumn(),
                               New DataGridViewTextBoxColumn(),
                               New DataGridViewTextBoxColumn(),
                               New DataGridViewCheckBoxColumn(),
                               New DataGridViewTextBoxColumn()})
            .Columns(0).DataPropertyName = "id"
            .Columns(0).Name = "id"
            .Columns(0).Visible = False
            .Columns(1).HeaderText = "Número"
            .Columns(1).DataPropertyName = "numero"
            .Columns(1).Width = 60

            .Columns(2).HeaderText = "Hora"
            .Columns(2).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(2).DataPropertyName = "hora"
            .Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(2).DefaultCellStyle.Format = "HH:mm"
            .Columns(2).Width = 50

            .Columns(3).DataPropertyName = "direccion"
            .Columns(3).HeaderText = "Dirección"
            .Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .Columns(3).FillWeight = 60

            .Columns(4).DataPropertyName = "nombre"
            .Columns(4).HeaderText = "Nombre"
            .Columns(4).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .Columns(4).FillWeight = 40

            .Columns(5).HeaderText = "Entregado"
            .Columns(5).DataPropertyName = "entregado"
            .Columns(5).Width = 70

            .Columns(6).Visible = False
            .Columns(6).DataPropertyName = "tipo"

        End With
    End Sub

    Private Sub cargar_lista()

        ' Each load creates a new view; the current search text is applied to it again, so the
        ' count shown matches the rows shown for the day and type.
        Dim vista As New DataView(EntregaVenta.lista_del_dia(dtFecha.Value, cbbTipo.SelectedValue))
        With dgvLista
            .DataSource = vista
            ToolStripCuenta.Text = vista.Count.ToString()
            filtrar()
            .ClearSelection()
        End With
        Me.Text = "Entregas del " & dtFecha.Value.ToString("dd/MM/yyyy")
    End Sub

    ''' <summary>
    ''' Binding and then setting SelectedIndex to -1 leaves no type chosen; the SelectedIndexChanged
    ''' events this raises are ignored because inicializado is still False.
    ''' </summary>
    Private Sub cargar_tipos()
        Dim dataview = New DataView(TipoEntrega.lista)
        dataview.Sort = "nombre"
        With cbbTipo
            .DataSource = dataview
            .ValueMember = "id"
            .DisplayMember = "nombre"
            .SelectedIndex = -1
        End With
    End Sub

    ''' <summary>
    ''' Makes the search text literal inside a DataView LIKE pattern. Wildcard and bracket
    ''' characters are wrapped in brackets, and single quotes are doubled so the string literal
    ''' stays closed. For example, "50%" becomes "50[%]" and "O'Neil" becomes "O''Neil".
    ''' </summary>
    Private Function escapar_like(texto As String) As String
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
            Dim vista As DataView
            vista = dgvLista.DataSource

            Dim filtro_vista = ""

            If Not String.IsNullOrEmpty(txtBuscar.Text) Then
                Dim texto = escapar_like(txtBuscar.Text)
                ' Matches the text anywhere in number, address or name. An empty search leaves the
                ' filter empty, which shows every row.
                filtro_vista = "numero Like '*" & texto & "*' OR direccion Like '*" & texto & "*' OR nombre Like '*" & texto & "*'"
            End If


            vista.RowFilter = filtro_vista

            ' The count shown follows the filtered rows, not the whole day.
            ToolStripCuenta.Text = vista.Count.ToString()
        End If
    End Sub

    Private Sub txtBuscar_TextChanged(sender As Object, e As EventArgs) Handles txtBuscar.TextChanged
        filtrar()
    End Sub

    Private Sub cbbTipo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbTipo.SelectedIndexChanged, cbbTipo.SelectedIndexChanged
        If inicializado Then
            cargar_lista()
        End If
    End Sub


    ''' <summary>
    ''' Only user changes after construction reload the list and notify listeners of the new date.
    ''' </summary>
    Private Sub dtFecha_ValueChanged(sender As Object, e As EventArgs) Handles dtFecha.ValueChanged
        If inicializado Then
            Me.cargar_lista()
            RaiseEvent Actualizado(dtFecha.Value)
        End If
    End Sub

    Private Sub ConsultaEntregas_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        RaiseEvent Cerrado()
    End Sub

    Private Sub dgvLista_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles dgvLista.CellFormatting
        ' For example, if the form was opened with id 12, every cell in the row whose hidden id is
        ' 12 is painted light blue, and orange while selected.
        If _id <> Integer.MinValue Then
            If _id = CInt(dgvLista.Rows(e.RowIndex).Cells(0).Value) Then
                e.CellStyle.BackColor = BACKCOLOR_ENTREGA
                e.CellStyle.SelectionBackColor = SELBACKCOLOR_ENTREGA
            End If
        End If
    End Sub
End Class
End Namespace
