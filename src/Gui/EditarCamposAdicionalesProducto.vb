' Shows a product's additional fields in a grid and saves the edited values. Either constructor
' keeps the product in m, builds the columns, binds the grid to the DataTable from
' m.listaCamposAdicionales() and enables saving only with the EditarFichaProducto permission. On
' save, only changed rows are written, each tied to the product's id and its row's id_campo.
Namespace Gui
Public Class EditarCamposAdicionalesProducto
    Private m As Producto
    Public Sub New(ByRef producto As Producto)

        ' Llamada necesaria para el Diseñador.
        InitializeComponent()
        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        m = producto
        Me.Size = New Size(550, 475)
        Me.Text = "Campos Adicionales " + m.nombre
        ' Columns are created before the data source is assigned so the binding fills these
        ' columns through their DataPropertyName.
        crear_columnas()
        cargar_lineas()
        Icon = My.Resources.inventario
        btnGuardar.Enabled = Permiso.permitido(Tarea.Tareas.EditarFichaProducto)
    End Sub
    Public Sub New(ByRef producto As ProductoLibro)

        ' Llamada necesaria para el Diseñador.
        InitializeComponent()
        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        m = producto
        Me.Size = New Size(550, 475)
        Me.Text = "Campos Adicionales " + m.nombre
        crear_columnas()
        cargar_lineas()
        Icon = My.Resources.inventario
        btnGuardar.Enabled = Permiso.permitido(Tarea.Tareas.EditarFichaProducto)
    End Sub

    ''' <summary>
    ''' The hidden id and id_campo columns keep the row keys out of view; fill weights 50 and 90
    ''' give Nombre about 36% (50/140) of the fill width and Valor about 64% (90/140).
    ''' </summary>
    Private Sub crear_columnas()
        With dgvLista
            .Columns.AddRange(New DataGridViewTextBoxColumn(),
                              New DataGridViewTextBoxColumn(),
                              New DataGridViewTextBoxColumn(),
                              New DataGridViewTextBoxColumn())
            .Columns(0).DataPropertyName = "id"
            .Columns(0).Visible = False
            .Columns(0).Name = "id"
            .Columns(1).DataPropertyName = "nombre"
            .Columns(1).HeaderText = "Nombre"
            .Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .Columns(1).FillWeight = 50
            .Columns(2).DataPropertyName = "valor"
            .Columns(2).HeaderText = "Valor"
            .Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .Columns(2).FillWeight = 90
            .Columns(3).DataPropertyName = "id_campo"
            .Columns(3).Visible = False
            .Columns(3).Name = "id_campo"
        End With
    End Sub

    Private Sub cargar_lineas()
        dgvLista.DataSource = m.listaCamposAdicionales()
    End Sub

    Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        ' GetChanges returns Nothing when no cell was edited, so the form closes without saving
        ' anything.
        Dim t As DataTable = DirectCast(dgvLista.DataSource, DataTable)
        If IsNothing(t.GetChanges()) Then
            Me.Close()
            Exit Sub
        End If
        For Each dr As DataRow In t.GetChanges().Rows
            Dim item As CampoAdicionalProducto = New CampoAdicionalProducto(Integer.MinValue)
            item.valor = nz_string(dr("valor"))
            item.producto = m.id
            item.campo = nz_integer(dr("id_campo"))

            ' A DBNull id marks a field value not yet stored for this product, so it is inserted;
            ' otherwise the row's id selects the record to update.
            If IsDBNull(dr("id")) Then
                item.insert()
            Else
                item.id = nz_integer(dr("id"))
                item.update()
            End If
        Next


        Me.Close()
    End Sub


End Class
End Namespace
