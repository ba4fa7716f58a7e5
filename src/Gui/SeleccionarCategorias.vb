' Dialog that lets the user pick categories from a DataTable, either the one passed in or
' Categoria.listaSeleccion, and hands the chosen values to subscribers of Seleccion before
' closing. When the all-categories option is on, the two radio buttons switch the list between
' unbound and disabled, which yields an empty list, and bound for multiple picks. When the option
' is off, the first layout row is collapsed and the list is bound at load time in single-select
' mode with its first entry preselected.
Namespace Gui
Public Class SeleccionarCategorias
    Private lista As List(Of String)
    Private categorias As DataTable

    Private opcion_todas As Boolean

    Public Event Seleccion(seleccion As List(Of String))

    Public Sub New(headerText As String, Optional opcionTodas As Boolean = True,
                   Optional tablaOrigen As DataTable = Nothing)
        InitializeComponent()

        Me.Text = headerText
        Me.Icon = My.Resources.reportes
        Me.opcion_todas = opcionTodas

        If IsNothing(tablaOrigen) Then
            Me.categorias = Categoria.listaSeleccion
        Else
            Me.categorias = tablaOrigen
        End If
    End Sub

    Private Sub SeleccionarCategorias_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.lstCategorias.Sorted = True

        If Not Me.opcion_todas Then
            TableLayoutPanel1.RowStyles(0).Height = 0
            Me.cargar_categorias()
            Me.lstCategorias.SelectionMode = SelectionMode.One
            Me.lstCategorias.SelectedIndex = 0
        End If
    End Sub

    Private Sub cargar_categorias()

        With Me.lstCategorias
            .Enabled = True
            Me.lstCategorias.DataSource = Me.categorias
            Me.lstCategorias.ValueMember = "id"
            ' Display and value both use the "id" column, so the list shows the same text it
            ' identifies rows by.
            Me.lstCategorias.DisplayMember = "id"
            Me.lstCategorias.Focus()

        End With
    End Sub

    Private Sub rbTodas_CheckedChanged(sender As Object, e As EventArgs) Handles rbTodas.CheckedChanged
        ' Unbinding empties the list, so no stale selection can be read in btnAceptar_Click.
        Me.lstCategorias.DataSource = Nothing
        Me.lstCategorias.Enabled = False
    End Sub

    Private Sub rbSeleccion_CheckedChanged(sender As Object, e As EventArgs) Handles rbSeleccion.CheckedChanged
        Me.cargar_categorias()
    End Sub

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        Dim seleccion As New List(Of String)

        ' Without the all option no radio button is offered, so the list is read regardless of
        ' rbSeleccion.
        If Me.rbSeleccion.Checked Or Not Me.opcion_todas Then
            For Each item As DataRowView In Me.lstCategorias.SelectedItems
                ' Takes the first column of each selected row as the value returned.
                seleccion.Add(item.Item(0).ToString)
            Next
        End If

        ' Raised before Close so handlers run while the form is still open.
        RaiseEvent Seleccion(seleccion)
        Me.Close()
    End Sub

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        Me.Close()
    End Sub
End Class
End Namespace
