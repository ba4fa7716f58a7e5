Namespace Gui
Public Class SeleccionarListaPrecios
    ' este diálogo es para seleccionar la lista de precios a utilizar en las facturas
    Public Event Seleccion(seleccion As Integer)

    'id = -1 --> no hay selección
    Public Sub New(header_text As String)

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        Text = header_text
        Icon = My.Resources.q3

        'Cargar ComboDOS
        ' enlazar los combolist al dataview
        Dim datos_combo As New DataView(ListaPrecios.lista_combobox)

        ' configurar el combo
        With comboSeleccion
            ' Display and value members are set before DataSource, so the combo shows nombre and
            ' returns id from its first binding.
            .DisplayMember = "nombre"
            .ValueMember = "id"
            .DataSource = datos_combo
        End With

    End Sub

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        ' id pasa a ser la selección del combo
        RaiseEvent Seleccion(comboSeleccion.SelectedValue)

        Me.Close()
    End Sub

    ''' <summary>
    ''' Cancel, and Escape through CancelButton, report -1 (no selection); closing the window any
    ''' other way raises no event.
    ''' </summary>
    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        RaiseEvent Seleccion(-1)
        Me.Close()
    End Sub
End Class
End Namespace
