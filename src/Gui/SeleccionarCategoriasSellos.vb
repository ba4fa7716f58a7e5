' Dialog that lets the user choose either all categories or specific ones, and reports the choice
' through the Seleccion event before closing. The constructor picks the rows to show, Load adapts
' the layout when the "all" option is off, and Accept turns the selected rows into strings. When
' "all" is chosen, the event carries an empty list. Cancel closes without raising the event.
Namespace Gui
Public Class SeleccionarCategoriasSellos
    Dim lista As List(Of String)
    Dim categorias As DataTable
    Dim opcion_todas As Boolean
    Public Event Seleccion(seleccion As List(Of String))

    Public Sub New(headerText As String, Optional opcionTodas As Boolean = True, Optional tablaOrigen As DataTable = Nothing)
        ' Llamada necesaria para el diseñador.
        InitializeComponent()
        Me.Text = headerText
        Me.Icon = My.Resources.reportes
        Me.opcion_todas = opcionTodas
        ' With no table passed, the rows come from Categoria.listaSeleccion.
        If IsNothing(tablaOrigen) Then
            categorias = Categoria.listaSeleccion
        Else
            categorias = tablaOrigen
        End If
        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().

    End Sub
    Private Sub SeleccionarCategoriasSellos_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.lstCategorias.Sorted = True
        If Me.opcion_todas = False Then
            ' Without the "all" option, the first layout row is collapsed and the list is bound at
            ' once.
            Me.TableLayoutPanel1.RowStyles(0).Height = 0
            cargar_categorias()
            Me.lstCategorias.SelectionMode = SelectionMode.One
            ' Preselecting the first entry lets Accept return a category even if the user clicks
            ' nothing.
            Me.lstCategorias.SelectedIndex = 0
        End If
    End Sub
    Private Sub cargar_categorias()
        With Me.lstCategorias
            .Enabled = True
            .DataSource = Me.categorias
            ' The table must have an "id" column, which serves as both value and display text.
            .ValueMember = "id"
            .DisplayMember = "id"
            .Focus()
        End With
    End Sub
    Private Sub rbTodas_CheckedChanged(sender As Object, e As EventArgs) Handles rbTodas.CheckedChanged
        ' Unbinding clears the list and its selection.
        Me.lstCategorias.DataSource = Nothing
        Me.lstCategorias.Enabled = False

    End Sub
    Private Sub rbSeleccion_CheckedChanged(sender As Object, e As EventArgs) Handles rbSeleccion.CheckedChanged
        cargar_categorias()
    End Sub


    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        Dim lista_categorias = New List(Of String)
        If Me.rbSeleccion.Checked Or Me.opcion_todas = False Then
            For Each row As DataRowView In Me.lstCategorias.SelectedItems
                ' Reads the row's first column, which need not be "id".
                lista_categorias.Add(row(0).ToString)
            Next
        End If
        RaiseEvent Seleccion(lista_categorias)
        Me.Close()
    End Sub

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        Me.Close()
    End Sub
End Class
End Namespace
