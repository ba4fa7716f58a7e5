' Shows the items missing from a quote before a warehouse movement can be created, in a grid with
' the required, available and missing quantities. The constructor builds five columns by hand,
' then binds the list passed in and shows its item count in the status bar. Each column's
' DataPropertyName must match a property name on faltanteMovimiento, or that column stays blank.
Namespace Gui
Public Class EditarCotizacionFaltanMovimiento

    Private terminado As Boolean = False
    Private lista As List(Of Cotizacion.faltanteMovimiento)
    Private numeros As New Dictionary(Of Keys, Decimal) From {
                            {Keys.D0, 0},
                            {Keys.D1, 1},
                            {Keys.D2, 2},
                            {Keys.D3, 3},
                            {Keys.D4, 4},
                            {Keys.D5, 5},
                            {Keys.D6, 6},
                            {Keys.D7, 7},
                            {Keys.D8, 8},
                            {Keys.D9, 9},
                            {Keys.NumPad0, 0},
                            {Keys.NumPad1, 1},
                            {Keys.NumPad2, 2},
                            {Keys.NumPad3, 3},
                            {Keys.NumPad4, 4},
                            {Keys.NumPad5, 5},
                            {Keys.NumPad6, 6},
                            {Keys.NumPad7, 7},
                            {Keys.NumPad8, 8},
                            {Keys.NumPad9, 9}}


    Sub New(ByVal lista As List(Of Cotizacion.faltanteMovimiento))
        InitializeComponent()
        ' This must be off before binding, or the grid would add its own column for every public
        ' property next to the five built here.
        dgvLista.AutoGenerateColumns = False
        Me.Text = "Faltantes para crear el Movimiento de Bodega"
        ' Columns are created before cargarLista assigns the DataSource, so binding fills the
        ' manual columns.
        crearColumnas()
        Me.lista = lista
        cargarLista()
        Me.Size = New Size(770, 565)
        Me.Icon = My.Resources.busqueda
    End Sub

    Private Sub crearColumnas()
        With Me.dgvLista
            .Columns.AddRange(New Windows.Forms.DataGridViewColumn() {New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn})

            .Columns(0).HeaderText = "Código"
            .Columns(0).DataPropertyName = "codigo"
            .Columns(0).Width = 150
            .Columns(0).ReadOnly = True

            .Columns(1).HeaderText = "Nombre"
            .Columns(1).DataPropertyName = "nombre"
            .Columns(1).AutoSizeMode = Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
            .Columns(1).ReadOnly = True

            .Columns(2).HeaderText = "Requerido"
            .Columns(2).DataPropertyName = "requerido"
            .Columns(2).DefaultCellStyle.Alignment = Windows.Forms.DataGridViewContentAlignment.MiddleRight
            ' The format shows whole numbers with the current culture's group separators. For
            ' example, 1234567.6 displays as 1,234,568, and negatives get a leading minus.
            .Columns(2).DefaultCellStyle.Format = "###,###,##0;-###,###,##0"
            .Columns(2).Width = 80
            ' Requerido is the only editable column, so edits go back into the bound item's
            ' requerido property.
            .Columns(2).ReadOnly = False

            .Columns(3).HeaderText = "Disponible"
            .Columns(3).DataPropertyName = "disponible"
            .Columns(3).DefaultCellStyle.Alignment = Windows.Forms.DataGridViewContentAlignment.MiddleRight
            .Columns(3).DefaultCellStyle.Format = "###,###,##0;-###,###,##0"
            .Columns(3).Width = 80
            .Columns(3).ReadOnly = True

            .Columns(4).HeaderText = "Faltante"
            .Columns(4).DataPropertyName = "faltante"
            .Columns(4).DefaultCellStyle.Alignment = Windows.Forms.DataGridViewContentAlignment.MiddleRight
            .Columns(4).DefaultCellStyle.Format = "###,###,##0;-###,###,##0"
            .Columns(4).Width = 80
            .Columns(4).ReadOnly = True
        End With
    End Sub

    Private Sub cargarLista()
        Me.Cursor = Cursors.WaitCursor

        ' A List(Of T) raises no change events, so items added to or removed from lista later do
        ' not appear in the grid.
        Me.dgvLista.DataSource = lista

        ' The count is taken from the list, so an empty list shows 0.
        Me.TotalToolStripStatusLabel.Text = lista.Count.ToString
        Me.Cursor = Cursors.Default()
    End Sub

End Class
End Namespace
